''' <summary>
''' A small dialog form whose close button closes it and whose link label passes a fixed web address
''' to Process.Start; each handler catches any exception and shows its message in a message box
''' instead of letting it propagate.
''' </summary>
Public Class frmVersion

    Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub llbHomePage_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbHomePage.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.author-site.example/~author")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmVersion_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
