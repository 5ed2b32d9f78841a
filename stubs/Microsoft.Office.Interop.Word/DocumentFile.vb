' Stand-in for Microsoft Word (Microsoft.Office.Interop.Word): how the stand-in reads and writes a
' document's file, and the plain window that shows a document while Word is visible.

Friend Class DocumentFile

    ' .txt as UTF-8 lines; .docx, .docm and .dotm through Open XML (a run's rFonts ascii is Name,
    ' eastAsia NameFarEast). Every paragraph ends in Chr(13), the last one too.
    Friend Shared Function Load(path As String) As List(Of WdChar)
        Dim chars As New List(Of WdChar)
        Select Case IO.Path.GetExtension(path).ToLowerInvariant()
            Case ".txt"
                For Each line As String In IO.File.ReadAllLines(path, Text.Encoding.UTF8)
                    chars.AddRange(WdChar.Run(line & vbCr, "", ""))
                Next
            Case ".docx", ".docm", ".dotm"
                Using pkg As DocumentFormat.OpenXml.Packaging.WordprocessingDocument = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Open(path, False)
                    For Each p As W.Paragraph In pkg.MainDocumentPart.Document.Body.Descendants(Of W.Paragraph)()
                        For Each r As W.Run In p.Descendants(Of W.Run)()
                            Dim f As W.RunFonts = If(r.RunProperties Is Nothing, Nothing, r.RunProperties.RunFonts)
                            Dim name As String = If(f Is Nothing OrElse f.Ascii Is Nothing, "", f.Ascii.Value)
                            Dim farEast As String = If(f Is Nothing OrElse f.EastAsia Is Nothing, "", f.EastAsia.Value)
                            chars.AddRange(WdChar.Run(String.Concat(r.Elements(Of W.Text)().Select(Function(t) t.Text)), name, farEast))
                        Next
                        chars.AddRange(WdChar.Run(vbCr, "", ""))
                    Next
                End Using
            Case Else
                Throw New NotSupportedException("この形式の文書は開けません（" & IO.Path.GetFileName(path) & "）。.txt と .docx、.docm、.dotm を開けます。")
        End Select
        If chars.Count = 0 Then chars.AddRange(WdChar.Run(vbCr, "", ""))
        Return chars
    End Function

    ' .txt: the text, one line a paragraph; any other name: a .docx package, one run per stretch of
    ' equal fonts (rFonts ascii and hAnsi = Name, eastAsia = NameFarEast, left out where empty).
    Friend Shared Sub Save(path As String, chars As List(Of WdChar))
        Dim text As New String(chars.Select(Function(c) c.C).ToArray())
        If IO.Path.GetExtension(path).ToLowerInvariant() = ".txt" Then
            IO.File.WriteAllText(path, text.Replace(vbCr, Environment.NewLine))
            Return
        End If
        Dim body As New W.Body()
        Dim para As New W.Paragraph()
        Dim i As Integer = 0
        Do While i < chars.Count
            If chars(i).C = vbCr Then
                body.Append(para)
                para = New W.Paragraph()
                i = i + 1
                Continue Do
            End If
            Dim j As Integer = i
            Do While j < chars.Count AndAlso chars(j).C <> vbCr AndAlso chars(j).Name = chars(i).Name AndAlso chars(j).NameFarEast = chars(i).NameFarEast
                j = j + 1
            Loop
            Dim fonts As New W.RunFonts With {.Ascii = Font(chars(i).Name), .HighAnsi = Font(chars(i).Name), .EastAsia = Font(chars(i).NameFarEast)}
            para.Append(New W.Run(New W.RunProperties(fonts), New W.Text(text.Substring(i, j - i)) With {.Space = DocumentFormat.OpenXml.SpaceProcessingModeValues.Preserve}))
            i = j
        Loop
        If para.HasChildren Then body.Append(para)
        Using pkg As DocumentFormat.OpenXml.Packaging.WordprocessingDocument = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Create(path, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            pkg.AddMainDocumentPart().Document = New W.Document(body)
        End Using
    End Sub

    Private Shared Function Font(name As String) As DocumentFormat.OpenXml.StringValue
        Return If(name = "", Nothing, New DocumentFormat.OpenXml.StringValue(name))
    End Function
End Class

' The document's window: its name as title and its text in a read-only box, one position a character.
' What the user selects there becomes Word's Selection; closing it closes the document unsaved.
Friend Class DocumentWindow
    Inherits Form

    Private ReadOnly mDoc As Document
    Private ReadOnly mBox As New TextBox With {.Multiline = True, .ReadOnly = True, .HideSelection = False, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}

    Friend Sub New(doc As Document)
        mDoc = doc
        Size = New Drawing.Size(480, 360)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(mBox)
        AddHandler mBox.MouseUp, Sub() TakeSelection()
        AddHandler mBox.KeyUp, Sub() TakeSelection()
        Show()
    End Sub

    Friend Sub ShowDocument()
        Text = mDoc.Name
        mBox.Text = mDoc.TextOf(0, mDoc.Chars.Count).Replace(vbCr, vbLf)
        Dim sel As Selection = mDoc.App.Selection
        If sel.Doc Is mDoc Then mBox.Select(sel.Start, sel.End - sel.Start)
    End Sub

    Private Sub TakeSelection()
        mDoc.App.Selection.SetRange(mDoc, mBox.SelectionStart, mBox.SelectionStart + mBox.SelectionLength)
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        If mDoc.IsOpen Then mDoc.Close(WdSaveOptions.wdDoNotSaveChanges)
    End Sub
End Class
