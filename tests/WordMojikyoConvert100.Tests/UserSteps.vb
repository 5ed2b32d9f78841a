' What a user does with Form1: windows and modal dialogs share one desktop, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module UserSteps
    Friend Const ANY As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
    Friend ReadOnly Messages As New List(Of String)
    Friend ReadOnly Answers As New Queue(Of Object)
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Friend Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, ANY).GetValue(target)
    End Function

    Friend Function StartForm() As Form1
        Messages.Clear()
        Answers.Clear()
        Dim f As New Form1()
        Ticker.Start()
        f.Show()
        Ticker.Stop()
        Return f
    End Function

    Friend Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ' Clicks a button and answers the modal dialogs it shows in turn, from a timer that ticks inside
    ' their modal loop: a DialogResult presses that button of a message box (its caption and text are
    ' kept in Messages); a path is typed into a file dialog's name box and confirmed. A dialog left
    ' without a reply is cancelled.
    Friend Sub Click(f As Form, button As String, ParamArray replies() As Object)
        Array.ForEach(replies, AddressOf Answers.Enqueue)
        Ticker.Start()
        Dim target As Object = Ctl(Of Control)(f, button)
        target.PerformClick()
        Ticker.Stop()
        Assert.Empty(Answers)
    End Sub

    Private Sub Reply() Handles Ticker.Tick
        For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            Dim reply As Object = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Cancel)
            If d.GetType().Name = "MessageBoxForm" Then
                Messages.Add(d.Text & ":" & CStr(Field(d, "msgbox_text")))
                d.DialogResult = CType(reply, DialogResult)
            ElseIf TypeOf reply Is String Then
                Dim dialog As Object = Field(d, "owner")
                CType(GetType(FileDialog).GetField("fileNameComboBox", ANY).GetValue(dialog), ComboBox).Text = CStr(reply)
                CType(GetType(FileDialog).GetField("openSaveButton", ANY).GetValue(dialog), Button).PerformClick()
            Else
                d.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    Friend Function TempFile(name As String, Optional text As String = Nothing) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName(), name)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        If text IsNot Nothing Then IO.File.WriteAllText(path, text)
        Return path
    End Function

    ' A .docx of one paragraph from (text, font) pairs, the font as both rFonts ascii and eastAsia.
    Friend Function MakeDocx(ParamArray runs() As String) As String
        Dim path As String = TempFile("test.docx")
        Using pkg = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Create(path, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            Dim para As New W.Paragraph()
            For i As Integer = 0 To runs.Length - 1 Step 2
                para.Append(New W.Run(New W.RunProperties(New W.RunFonts With {.Ascii = runs(i + 1), .EastAsia = runs(i + 1)}), New W.Text(runs(i))))
            Next
            pkg.AddMainDocumentPart().Document = New W.Document(New W.Body(para))
        End Using
        Return path
    End Function

    Friend Function Open(path As String) As Form1
        Dim f As Form1 = StartForm()
        Click(f, "btWordOpenFileDialog", path)
        Return f
    End Function

    Friend Function App(f As Form1) As Word.Application
        Return CType(Field(f, "wdApp"), Word.Application)
    End Function

    ' The open document read through Word's own API: its text, with "[Name/NameFarEast]" wherever the
    ' fonts change.
    Friend Function Describe(f As Form1) As String
        App(f).Selection.WholeStory()
        Dim r As Word.Range = App(f).Selection.Range
        Dim s As String = "", fonts As String = ""
        For i As Integer = 1 To r.Characters.Count
            Dim c As Word.Range = r.Characters(i)
            Dim now As String = "[" & c.Font.Name & "/" & c.Font.NameFarEast & "]"
            If now <> fonts Then s = s & now
            fonts = now
            s = s & c.Text
        Next
        Return s
    End Function
End Module
