''' <summary>
''' Walks Form1 through its buttons as a user would, answering each click's message boxes and file
''' dialogs from queued replies. The checks look at which controls are enabled, whether the Word
''' object exists, the messages shown and the files written. Most tests open a document first and
''' end by quitting Word and closing the form.
''' </summary>
Public Class FormJobsTests

    <Fact>
    Public Sub StartFindsTheMojikyoFontsAndWaitsForADocument()
        Dim f As Form1 = StartForm()
        ' MojikyoFont is a non-public field read by reflection; the test expects M101 and M102
        ' among the fonts found.
        Dim fonts As String() = CType(Field(f, "MojikyoFont"), String())
        Assert.Contains("Mojikyo M101", fonts)
        Assert.Contains("Mojikyo M102", fonts)
        Assert.Empty(Messages)
        Assert.True(Ctl(Of Button)(f, "btWordOpenFileDialog").Enabled)
        Assert.False(Ctl(Of GroupBox)(f, "gbxConvert").Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub OpenTakesAWordFileAndIgnoresOtherExtensions()
        Dim f As Form1 = StartForm()
        ' A .pdf typed into the open dialog leaves Word unstarted and the open button still
        ' enabled.
        Click(f, "btWordOpenFileDialog", TempFile("a.pdf", "x"))
        Assert.True(Ctl(Of Button)(f, "btWordOpenFileDialog").Enabled)
        Assert.Null(App(f))

        ' A run with no fonts shows as "[/]x" plus the paragraph mark; opening disables open and
        ' exit and enables saving and both conversion groups.
        Click(f, "btWordOpenFileDialog", MakeDocx("x", ""))
        Assert.Equal("[/]x" & vbCr, Describe(f))
        Assert.False(Ctl(Of Button)(f, "btWordOpenFileDialog").Enabled)
        Assert.False(Ctl(Of Button)(f, "btAppClose").Enabled)
        Assert.True(Ctl(Of Button)(f, "btWordSaveFileDialog").Enabled)
        Assert.True(Ctl(Of GroupBox)(f, "gbxConvert").Enabled)
        Assert.True(Ctl(Of GroupBox)(f, "gbxSelection").Enabled)
        App(f).Quit()
        f.Close()
    End Sub

    <Fact>
    Public Sub CloseCancelsDiscardsOrSavesAsChosen()
        Dim source As String = TempFile("c.txt", "&M000001;")
        Dim saved As String = TempFile("saved.docx")
        Dim f As Form1 = Open(source)
        Click(f, "btMojikyoNumToChar")
        ' Cancel on the save question keeps the document open and the button usable.
        Click(f, "btWordSaveFileDialog", DialogResult.Cancel)
        Assert.Equal("Word文書の保存:c.txt を保存しますか？", Messages.Single())
        Assert.True(Ctl(Of Button)(f, "btWordSaveFileDialog").Enabled)

        ' No closes Word without saving, so the .txt still holds the notation.
        Click(f, "btWordSaveFileDialog", DialogResult.No)
        Assert.Null(App(f))
        Assert.Equal("&M000001;", IO.File.ReadAllText(source))
        Assert.True(Ctl(Of Button)(f, "btAppClose").Enabled)

        Click(f, "btWordOpenFileDialog", source)
        Click(f, "btMojikyoNumToChar")
        ' Yes plus a path saves the converted document as .docx; reopened, it shows 亜 in M101 and
        ' a paragraph mark without fonts.
        Click(f, "btWordSaveFileDialog", DialogResult.Yes, saved)
        Assert.Null(App(f))
        Assert.True(Ctl(Of Button)(f, "btWordOpenFileDialog").Enabled)
        Assert.False(Ctl(Of Button)(f, "btWordSaveFileDialog").Enabled)
        Assert.False(Ctl(Of GroupBox)(f, "gbxConvert").Enabled)
        Click(f, "btWordOpenFileDialog", saved)
        Assert.Equal("[Mojikyo M101/Mojikyo M101]亜[/]" & vbCr, Describe(f))
        App(f).Quit()
        f.Close()
    End Sub

    <Fact>
    Public Sub CloseAfterWordClosedTheDocumentShowsTheErrorAndAllowsExit()
        Dim f As Form1 = Open(TempFile("w.txt", "x"))
        ' Closing the window titled w.txt closes the document unsaved, so Form1's next use of it
        ' meets the closed-document exception and reports it.
        Application.OpenForms.Cast(Of Form)().Single(Function(w) w.Text = "w.txt").Close()
        Click(f, "btWordSaveFileDialog")
        Assert.StartsWith("[閉じる] エラー:Wordの機能で文書が閉じられてしまいました。", Messages.Single())
        Assert.True(Ctl(Of Button)(f, "btAppClose").Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExitClosesTheFormAndSelectionRangeShowsItsHint()
        Dim f As Form1 = StartForm()
        Click(f, "rbtSelectionRange", DialogResult.OK)
        ' Messages.Single shows that only rbtSelectionRange shows a hint; going back to the whole
        ' story asks nothing.
        Click(f, "rbtWholeStory")
        Assert.StartsWith("選択範囲:Word文書の選択されている範囲が変換の対象となります。", Messages.Single())
        Click(f, "btAppClose")
        Assert.True(f.IsDisposed)
    End Sub

    <Theory>
    <InlineData("btWordClose", "&M000001;")>
    <InlineData("btWordCloseNotSave", "&M000001;")>
    <InlineData("btWordCloseSave", "亜")>
    Public Sub OffScreenCloseButtonsCloseWordSavingOrNot(button As String, expected As String)
        Dim source As String = TempFile("c.txt", "&M000001;")
        Dim f As Form1 = Open(source)
        Click(f, "btMojikyoNumToChar")
        ' btWordClose and btWordCloseNotSave are expected to leave the notation in the file;
        ' btWordCloseSave writes 亜.
        Click(f, button)
        Assert.Null(App(f))
        Assert.True(Ctl(Of Button)(f, "btWordOpenFileDialog").Enabled)
        Assert.True(Ctl(Of Button)(f, "btAppClose").Enabled)
        ' TrimEnd drops the line break a .txt save puts in place of the paragraph mark.
        Assert.Equal(expected, IO.File.ReadAllText(source).TrimEnd())
        f.Close()
    End Sub

    <Fact>
    Public Sub OffScreenSaveButtonsWriteTheDocument()
        Dim source As String = TempFile("s.txt", "&M000001;")
        Dim one As String = TempFile("one.docx"), two As String = TempFile("two.docx")
        Dim saveAsPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(source), "MyWP.docx")
        Dim f As Form1 = Open(source)
        Click(f, "btMojikyoNumToChar")
        ' btWordSave only shows the hint to save from Word, btWordSaveFileDialog1 takes its path
        ' with no message box, and btWordSaveFileDialog2 answers a message naming the source
        ' folder, then the path, then a message naming the saved file.
        Click(f, "btWordSave", DialogResult.OK)
        Click(f, "btWordSaveFileDialog1", one)
        Click(f, "btWordSaveFileDialog2", DialogResult.OK, two, DialogResult.OK)
        Assert.Equal({"Word文書の保存:Word文書の保存(名前を付けて保存)が必要な場合には、" & vbCrLf & "Wordの保存機能で保存をしてください。",
                      ":" & IO.Path.GetDirectoryName(source), ":" & two}, Messages)
        ' btWordCloseSaveAs is expected to write MyWP.docx beside the source and close Word, so
        ' all three files then hold 亜.
        Click(f, "btWordCloseSaveAs")
        Assert.Null(App(f))
        For Each saved As String In {one, two, saveAsPath}
            Using pkg = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Open(saved, False)
                Assert.Equal("亜", pkg.MainDocumentPart.Document.Body.InnerText)
            End Using
        Next
        IO.File.Delete(saveAsPath)
        f.Close()
    End Sub

    <Fact>
    Public Sub VersionLinkShowsTheAboutBoxAndItsCloseButtonClosesIt()
        Dim f As Form1 = StartForm()
        Dim link As LinkLabel = Ctl(Of LinkLabel)(f, "llbVersionInfo")
        ' The link must lie wholly inside the form's client area.
        Assert.True(f.ClientRectangle.Contains(link.Bounds))
        ' OnLinkClicked is protected, so it is called by reflection with the first link, as a
        ' click on it would.
        GetType(LinkLabel).GetMethod("OnLinkClicked", ANY).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        Dim about As frmVersion = Application.OpenForms.OfType(Of frmVersion)().Single()
        Click(about, "btClose")
        Assert.True(about.IsDisposed)
        f.Close()
    End Sub

End Class
