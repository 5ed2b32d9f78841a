''' <summary>
''' Checks the number arithmetic of Mojikyo both ways, number to font and character and back, and
''' the inputs that give an empty string.
''' </summary>
Public Class MojikyoTests

    ''' <summary>
    ''' 95 is row 1 (ku 17, ten 1); 2820 is ku 45, ten 94 and 2821 jumps to ku 48, ten 1; 5640 fills
    ''' M101 and 5641 starts M102.
    ''' </summary>
    <Theory>
    <InlineData("000001", "101", "亜")>
    <InlineData("000095", "101", "院")>
    <InlineData("002820", "101", "璃")>
    <InlineData("002821", "101", "弌")>
    <InlineData("005640", "101", "迸")>
    <InlineData("005641", "102", "亜")>
    Public Sub NumbersMapToFontAndCharacterAndBack(number As String, font As String, glyph As String)
        Dim m As New Mojikyo()
        Assert.Equal(font, m.F_MojikyoFontName(number))
        Assert.Equal(glyph, m.F_NumberChar(number))
        Assert.Equal(number, m.F_CharNumber("Mojikyo M" & font, glyph))
    End Sub

    <Fact>
    Public Sub NumbersOutsideTheFontsAndCharactersOutsideTheLayoutGiveNothing()
        Dim m As New Mojikyo()
        ' (118441 - 1) \ 5640 = 21, so the name is 101 + 21.
        Assert.Equal("122", m.F_MojikyoFontName("118441"))
        Assert.Equal("", m.F_MojikyoFontName("000000"))
        ' Outside ku 16-45 and 48-77: ASCII, a symbol (ku 1), ku 46, ku 84, a character that Shift_JIS
        ' lacks, two characters.
        For Each c As String In {"A", "■", "痢", "熙", "丂", "亜亜"}
            Assert.Equal("", m.F_CharNumber("Mojikyo M101", c))
        Next
        ' The text after the "Mojikyo M" prefix is "incho", which does not parse as a number.
        Assert.Equal("", m.F_CharNumber("Mojikyo Mincho", "亜"))
    End Sub

End Class
