''' <summary>
''' Runs Form1's two conversion buttons on real files and reads the result back through Describe,
''' which marks each change of Name/NameFarEast in brackets. A test may first narrow the job to a
''' span picked by SelectChars and answer the rbtSelectionRange hint with OK.
''' </summary>
Public Class ConversionTests
    Private Const M101 As String = "Mojikyo M101"
    Private Const M102 As String = "Mojikyo M102"

    ' Selects count characters after the first skip, as a user does in Word's window.
    Private Shared Sub SelectChars(f As Form1, skip As Integer, count As Integer)
        ' HomeKey to the story's start collapses the selection at 0, so the first MoveRight moves
        ' the cursor exactly skip characters; the second, with Extend 1, stretches only the end by
        ' count.
        With App(f).Selection
            .HomeKey(Unit:=Word.WdUnits.wdStory)
            .MoveRight(Count:=skip)
            .MoveRight(Count:=count, Extend:=1)
        End With
    End Sub

    <Fact>
    Public Sub NumberToCharWholeStoryConvertsInstalledFontsAndEnds()
        Dim f As Form1 = Open(TempFile("n.txt", "a&M000001;b&m005641;c&M118441;d&M000000;"))
        Click(f, "btMojikyoNumToChar")
        ' &M000001; and the lowercase &m005641; become 亜 in M101 and M102, since 5641 is one past
        ' a font's 5640 cells; &M118441; and &M000000; are expected to stay as text.
        Assert.Equal("[/]a[" & M101 & "/" & M101 & "]亜[/]b[" & M102 & "/" & M102 & "]亜[/]c&M118441;d&M000000;" & vbCr, Describe(f))
        App(f).Quit()
        f.Close()
    End Sub

    <Fact>
    Public Sub NumberToCharSelectionConvertsOnlyTheSelectedSpan()
        Dim f As Form1 = Open(TempFile("n.txt", "&M000095; x&M002821;y &M000001;"))
        ' Skipping 10 passes "&M000095;" (nine characters) and the space; the 11 selected are "x",
        ' the nine of "&M002821;" and "y".
        SelectChars(f, 10, 11)
        Click(f, "rbtSelectionRange", DialogResult.OK)
        Click(f, "btMojikyoNumToChar")
        Assert.Equal("x弌y", App(f).Selection.Text)
        Assert.Equal("[/]&M000095; x[" & M101 & "/" & M101 & "]弌[/]y &M000001;" & vbCr, Describe(f))
        App(f).Quit()
        f.Close()
    End Sub

    <Fact>
    Public Sub CharToNumberWholeStoryWritesNotationsInTheNumberFont()
        Dim f As Form1 = Open(MakeDocx("a", "", "亜", M101, "A", M101, "院亜", M102))
        Click(f, "btMojikyoCharToNum")
        ' "A" has no glyph number and keeps its fonts; 院 and 亜 in M102 give 95 + 5640 = 5735 and 1
        ' + 5640 = 5641.
        Assert.Equal("[/]a[Century/" & M101 & "]&M000001;[" & M101 & "/" & M101 & "]A[Century/" & M102 & "]&M005735;&M005641;[/]" & vbCr, Describe(f))
        App(f).Quit()
        f.Close()
    End Sub

    <Fact>
    Public Sub CharToNumberSelectionConvertsOnlyTheSelectedGlyphs()
        Dim f As Form1 = Open(MakeDocx("迸", M101, "弌院", M101, "璃", M101))
        SelectChars(f, 1, 2)
        Click(f, "rbtSelectionRange", DialogResult.OK)
        Click(f, "btMojikyoCharToNum")
        Assert.Equal("&M002821;&M000095;", App(f).Selection.Text)
        Assert.Equal("[" & M101 & "/" & M101 & "]迸[Century/" & M101 & "]&M002821;&M000095;[" & M101 & "/" & M101 & "]璃[/]" & vbCr, Describe(f))
        App(f).Quit()
        f.Close()
    End Sub

End Class
