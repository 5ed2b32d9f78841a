Public Class Mojikyo

    '文字鏡フォント：Mojikyo M101～M121、各フォント 94 × 60 = 5640 文字（Shift_JIS）
    Private Const FONT_FIRST As Integer = 101
    Private Const FONT_CHARS As Integer = 94 * 60

    Public Function F_MojikyoFontName(ByVal strNumber As String) As String
        '
        '文字鏡番号 => フォント名称の "Mojikyo M" の後ろ（例 "101"）
        '
        Dim intNumber As Integer = CInt(strNumber)
        ' A number below 1 names no font; "Mojikyo M" alone matches no installed family.
        If intNumber < 1 Then Return ""
        Return CStr(FONT_FIRST + (intNumber - 1) \ FONT_CHARS)
    End Function

    Public Function F_NumberChar(ByVal strNumber As String) As String
        '
        '文字鏡番号 => 文字鏡フォントで字形を表す文字
        '
        Dim intNumber As Integer = CInt(strNumber)
        If intNumber < 1 Then Return ""
        Dim k As Integer = (intNumber - 1) Mod FONT_CHARS
        Dim intRow As Integer = k \ 94
        ' Rows 0-29 are JIS rows (ku) 16-45 and rows 30-59 are ku 48-77; the cell is ten - 1.
        Dim ku As Integer = If(intRow < 30, intRow + 16, intRow + 18)
        Dim ten As Integer = k Mod 94 + 1
        'JIS 区点 => Shift_JIS
        Dim s1 As Integer = (ku - 1) \ 2 + If(ku <= 62, &H81, &HC1)
        Dim s2 As Integer
        If ku Mod 2 = 0 Then
            s2 = ten + &H9E
        Else
            s2 = ten + &H3F + If(ten >= 64, 1, 0)
        End If
        Return System.Text.Encoding.GetEncoding(932).GetString(New Byte() {CByte(s1), CByte(s2)})
    End Function

    Public Function F_CharNumber(ByVal strFontName As String, ByVal strChar As String) As String
        '
        '文字鏡フォント名称と文字 => 文字鏡番号（6桁）、文字鏡の字形でなければ ""
        '
        Dim intFont As Integer
        If Not Integer.TryParse(strFontName.Substring("Mojikyo M".Length), intFont) OrElse intFont < FONT_FIRST Then Return ""
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim bytes() As Byte = sjis.GetBytes(strChar)
        ' Only one character that Shift_JIS holds as two bytes (and gives back unchanged) is a glyph.
        If bytes.Length <> 2 OrElse sjis.GetString(bytes) <> strChar Then Return ""
        'Shift_JIS => JIS 区点
        Dim ku As Integer = (bytes(0) - If(bytes(0) >= &HE0, &HC1, &H81)) * 2 + 1
        Dim ten As Integer
        If bytes(1) >= &H9F Then
            ku = ku + 1
            ten = bytes(1) - &H9E
        Else
            ten = bytes(1) - &H3F - If(bytes(1) >= &H80, 1, 0)
        End If
        Dim intRow As Integer
        If ku >= 16 And ku <= 45 Then
            intRow = ku - 16
        ElseIf ku >= 48 And ku <= 77 Then
            intRow = ku - 18
        Else
            Return ""
        End If
        Return ((intFont - FONT_FIRST) * FONT_CHARS + intRow * 94 + ten).ToString("000000")
    End Function

End Class
