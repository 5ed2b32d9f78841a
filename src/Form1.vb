''' <summary>
''' Drives a visible Word instance through COM interop to convert between Mojikyo number notation
''' and the character it stands for. The notation is "&amp;M", six digits and ";"; the character is
''' drawn in the matching installed Mojikyo font. On load the form records which font families named
''' "Mojikyo M…" are installed. The open handler starts or reuses one Word application and keeps the
''' opened document in wdDoc, and the close and save handlers quit Word and reset the button states.
''' The two convert buttons dispatch on the radio buttons to a whole-document or a selection-only
''' routine for each direction, all working through wdApp.Selection, so a document must be open
''' first.
''' </summary>
Public Class Form1

    '文字鏡関連
    Private wdApp As Microsoft.Office.Interop.Word.Application
    ''' <summary>
    ''' Kept so that a second open reuses the running Word through this collection instead of
    ''' starting another instance.
    ''' </summary>
    Private wdDocs As Microsoft.Office.Interop.Word.Documents
    ''' <summary>
    ''' Most recently opened document; the close and save handlers act only on this one.
    ''' </summary>
    Private wdDoc As Microsoft.Office.Interop.Word.Document
    Private wdDoc1 As Microsoft.Office.Interop.Word.Document
    ''' <summary>
    ''' True while a Word instance started by this form is running; the open handler branches on it
    ''' and each close path sets it back to False.
    ''' </summary>
    Private blWdApp As Boolean = False
    ''' <summary>
    ''' Full path chosen in the open dialog; the save dialogs and the fixed-name save take its
    ''' folder.
    ''' </summary>
    Private strFileName As String = ""

    'フォント関連
    Private MojikyoFont() As String
    ''' <summary>
    ''' Accumulator that MojikyoFont is split from; each name is appended followed by a comma.
    ''' </summary>
    Private strMojikyoFonts As String = ""  '文字鏡フォント

    '文字鏡 数字表記列  2017/09/01
    Private Const MJFONT As String = "IPAmj明朝"
    Private Const PUPFONT As String = "IPAmjPUP"
    Private Const NUMFONT As String = "Century"
    Public NumToCharFontName As String = MJFONT
    Public CharToNumFontName As String = MJFONT
    ''' <summary>
    ''' Font given to the "&amp;M…;" text written by the character-to-number routines, so the
    ''' notation no longer shows in the Mojikyo font of the character it replaced.
    ''' </summary>
    Public NumberFontName As String = NUMFONT   'デフォールト

    ''' <summary>
    ''' Builds the installed-font list first, then puts the controls in the no-document state, where
    ''' only open and exit are enabled.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'フォント関連
            InstalledMojikyoFontCheck()               '文字鏡フォントインストール確認

            btWordOpenFileDialog.Enabled = True     '開く
            btWordSaveFileDialog.Enabled = False    '閉じる
            btWordClose.Enabled = False             '閉じる
            btAppClose.Enabled = True               '終了
            gbxConvert.Enabled = False              '変換 Group
            gbxSelection.Enabled = False            '選択 Group
            rbtWholeStory.Checked = True            '選択：文書全体 大括弧付数字
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Scans every installed font family and keeps those whose name begins with "Mojikyo M"
    ''' (IndexOf returning 0 means a prefix match); the conversion routines later test candidate
    ''' font names against this list.
    ''' </summary>
    Private Sub InstalledMojikyoFontCheck()
        Try
            Dim myFonts As New System.Drawing.Text.InstalledFontCollection()
            Dim ff As FontFamily
            For Each ff In myFonts.Families                   'foreach文で最初から順番に取り出していく
                If ff.Name.IndexOf("Mojikyo M") = 0 Then
                    strMojikyoFonts = strMojikyoFonts & ff.Name & ","
                End If
            Next
            ' Two matching families give "name1,name2,", which Split turns into three elements,
            ' the last one empty; the lookup loops stop one element early for that reason.
            If strMojikyoFonts <> "" Then
                MojikyoFont = strMojikyoFonts.Split(","c)
            Else
                MessageBox.Show("文字鏡フォントがありません。" & vbCrLf &
                                "このアプリケーションには、文字鏡フォントが必要です。",
                                "文字鏡フォント",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a file and opens it in Word. The first open starts Word and makes it
    ''' visible; later opens reuse it. The buttons then switch to the document-open state.
    ''' </summary>
    Private Sub btWordOpenFileDialog_Click(sender As Object, e As EventArgs) Handles btWordOpenFileDialog.Click
        '
        '文書を開く：btWordOpenFileDialog
        '
        Try
            With OpenFileDialog1
                .FileName = ""
                .Filter = "Wordファイル(*.docx;*.docm;*.doc;*.dotm;*.txt;*.odt)|*.docx;*.docm;*.doc;*.dotm;*.txt;*.odt|すべてのファイル(*.*)|*.*"
                .FilterIndex = 0
                .Title = "開くファイルを選択してください"
                .RestoreDirectory = True            '前回開いたディレクトリを再表示する
                .CheckFileExists = True             '存在しないファイル名が指定されたとき警告する
                .CheckPathExists = True             '存在しないパスが指定されたとき警告する

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    strFileName = .FileName

                    Dim period As Integer
                    ' For "report.docx", period is 6 and Substring(7) yields "docx"; a name
                    ' without a period gives -1, so the whole name is compared.
                    period = strFileName.LastIndexOf("."c)
                    Dim strTemp As String
                    strTemp = strFileName.Substring(period + 1)
                    ' Case-sensitive comparison, so only these lowercase extensions lead to
                    ' opening; any other choice leaves Word and the buttons unchanged.
                    If strTemp = "docx" Or strTemp = "docm" Or strTemp = "doc" Or strTemp = "dotm" Or strTemp = "txt" Or strTemp = "odt" Then
                        ' The first open creates the Word application and keeps its Documents
                        ' collection for later opens.
                        If blWdApp = False Then
                            wdApp = New Microsoft.Office.Interop.Word.Application()
                            wdDocs = wdApp.Documents
                            wdDoc = wdDocs.Open(strFileName)
                            ' Word is shown so the user can see the document and make selections
                            ' for the selection-range conversions.
                            wdApp.Visible = True
                            blWdApp = True
                        Else
                            ' Word is already running, so wdDoc is replaced by the newly opened
                            ' document and the earlier one stays open in Word.
                            wdDoc = wdDocs.Open(strFileName)
                        End If
                        ' With a document open, opening again and exiting are disabled until a
                        ' close path resets them.
                        btWordOpenFileDialog.Enabled = False    '開く
                        btWordSaveFileDialog.Enabled = True     '閉じる
                        btWordClose.Enabled = True              'WordClose
                        btAppClose.Enabled = False              '終了
                        btMojikyoNumToChar.Enabled = True       '文字鏡番号=>文字　ボタン
                        btMojikyoCharToNum.Enabled = True       '文字鏡文字=>番号　ボタン
                        gbxConvert.Enabled = True               '変換 Group
                        gbxSelection.Enabled = True             '選択 Group
                    End If
                End If
            End With
            ' Brings this form back to the front after Word's window has been shown.
            Activate()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '
    '=================================================================
    '
    Public Shared Function GetAppPath() As String
        ' Returns the folder containing the running assembly; GetAppPath1 returns the same value.
        Return System.IO.Path.GetDirectoryName(
            System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function
    Public Shared Function GetAppPath1() As String
        Return System.IO.Path.GetDirectoryName(
        System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    '
    '================================================================
    '
    Private Sub btWordSave_Click(sender As Object, e As EventArgs) Handles btWordSave.Click
        '
        '文書に保存： btWordSave
        '
        Try
            ' Saving is left to Word itself; this button only shows guidance.
            MessageBox.Show("Word文書の保存(名前を付けて保存)が必要な場合には、" & vbCrLf &
                            "Wordの保存機能で保存をしてください。",
                            "Word文書の保存",
                            MessageBoxButtons.OK, MessageBoxIcon.Information,
                            MessageBoxDefaultButton.Button1)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the document without saving, quits Word and returns the buttons to the no-document
    ''' state.
    ''' </summary>
    Private Sub btWordClose_Click(sender As Object, e As EventArgs) Handles btWordClose.Click
        '
        '文書を閉じる：btWordClose
        '
        Try
            If wdApp IsNot Nothing Then
                ' Discards any conversions made since the last save.
                wdDoc.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges) '文書を閉じる
                wdApp.Quit()  'Word終了
                wdApp = Nothing
            End If
            btWordOpenFileDialog.Enabled = True     '開く
            btWordSaveFileDialog.Enabled = False    '閉じる
            btWordClose.Enabled = False             '閉じる
            btAppClose.Enabled = True               '終了
            btMojikyoNumToChar.Enabled = False      '文字鏡番号=>文字　ボタン
            btMojikyoCharToNum.Enabled = False      '文字鏡文字=>番号　ボタン
            blWdApp = False
        Catch ex As Exception
            ' Any failure while closing shows this warning and re-enables exiting, since the app
            ' expects documents it opened to be closed only from here.
            MessageBox.Show("本アプリケーションでは、アプリケーションから開いた文書はアプリケーションから" & vbCrLf &
                            "閉じることになっています。" & vbCrLf & vbCrLf &
                            "作業を続ける場合に、アプリケーションを終了して再起動してください。",
                            "エラー対応",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning,
                            MessageBoxDefaultButton.Button1)
            btAppClose.Enabled = True     '終了
        End Try
    End Sub

    Private Sub btAppClose_Click(sender As Object, e As EventArgs) Handles btAppClose.Click
        '
        'アプリケーション終了：btAppClose
        '
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the discard close except that changes are saved first, and the buttons are reset
    ''' only when Word was running.
    ''' </summary>
    Private Sub btWordCloseSave_Click(sender As Object, e As EventArgs) Handles btWordCloseSave.Click
        '
        '文書を閉じる：btWordCloseSave
        '
        Try
            If wdApp IsNot Nothing Then
                ' Saves changes to the document's current file before closing.
                wdDoc.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdSaveChanges)      '文書を閉じる
                wdApp.Quit()       'Word終了
                wdApp = Nothing
                btWordOpenFileDialog.Enabled = True     '開く
                btWordCloseSave.Enabled = False                '閉じる
                btWordCloseNotSave.Enabled = False                '閉じる
                btAppClose.Enabled = True               '終了
                btMojikyoNumToChar.Enabled = False      '文字鏡番号=>文字　ボタン
                btMojikyoCharToNum.Enabled = False      '文字鏡文字=>番号　ボタン
                blWdApp = False
            End If
        Catch ex As Exception
            MessageBox.Show("本アプリケーションでは、アプリケーションから開いた文書はアプリケーションから" & vbCrLf &
                            "閉じることになっています。" & vbCrLf & vbCrLf &
                            "作業を続ける場合に、アプリケーションを終了して再起動してください。",
                            "エラー対応",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning,
                            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without saving and quits Word; nothing is reset when wdApp is already Nothing.
    ''' </summary>
    Private Sub btWordCloseNotSave_Click(sender As Object, e As EventArgs) Handles btWordCloseNotSave.Click
        '
        '文書を閉じる：btWordCloseNotSave
        '
        Try
            If wdApp IsNot Nothing Then
                wdDoc.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)  '文書を閉じる
                wdApp.Quit()   'Word終了
                wdApp = Nothing
                btWordOpenFileDialog.Enabled = True     '開く
                btWordCloseSave.Enabled = False         '閉じる
                btWordCloseNotSave.Enabled = False         '閉じる
                btAppClose.Enabled = True               '終了
                btMojikyoNumToChar.Enabled = False      '文字鏡番号=>文字　ボタン
                btMojikyoCharToNum.Enabled = False      '文字鏡文字=>番号　ボタン
                blWdApp = False
            End If
        Catch ex As Exception
            MessageBox.Show("本アプリケーションでは、アプリケーションから開いた文書はアプリケーションから" & vbCrLf &
                            "閉じることになっています。" & vbCrLf & vbCrLf &
                            "作業を続ける場合に、アプリケーションを終了して再起動してください。",
                            "エラー対応",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning,
                            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the document under a fixed file name and then quits Word.
    ''' </summary>
    Private Sub btWordCloseSaveAs_Click(sender As Object, e As EventArgs) Handles btWordCloseSaveAs.Click
        '
        '名前を付けて保存：btWordCloseSaveAs
        '
        Try
            If wdApp IsNot Nothing Then
                ' The target is "MyWP.docx" in the same folder as the file chosen at open,
                ' whatever that file was called.
                wdDoc.SaveAs2(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(strFileName), "MyWP.docx"))
                wdApp.Quit()    'Word終了
                wdApp = Nothing
                btWordOpenFileDialog.Enabled = True     '開く
                btWordCloseSave.Enabled = False         '閉じる
                btWordCloseNotSave.Enabled = False         '閉じる
                btAppClose.Enabled = True               '終了
                btMojikyoNumToChar.Enabled = False      '文字鏡番号=>文字　ボタン
                btMojikyoCharToNum.Enabled = False      '文字鏡文字=>番号　ボタン
                blWdApp = False
            End If
        Catch ex As Exception
            MessageBox.Show("本アプリケーションでは、アプリケーションから開いた文書はアプリケーションから" & vbCrLf &
                            "閉じることになっています。" & vbCrLf & vbCrLf &
                            "作業を続ける場合に、アプリケーションを終了して再起動してください。",
                            "エラー対応",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning,
                            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub llbVersionInfo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbVersionInfo.LinkClicked
        'VersionInfoForm
        Try
            ' Shows the default instance of frmVersion.
            frmVersion.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The two checks are independent; with neither radio button checked nothing happens.
    ''' </summary>
    Private Sub btMojikyoNumToChar_Click(sender As Object, e As EventArgs) Handles btMojikyoNumToChar.Click
        Try
            If rbtWholeStory.Checked = True Then
                MojikyoNumToCharFind()
            End If
            If rbtSelectionRange.Checked = True Then
                MojikyoNumToChar()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Whole document goes to MojikyoCharToNumWhole, the current selection to MojikyoCharToNum.
    ''' </summary>
    Private Sub btMojikyoCharToNum_Click(sender As Object, e As EventArgs) Handles btMojikyoCharToNum.Click
        Try
            If rbtWholeStory.Checked = True Then
                MojikyoCharToNumWhole()
            End If
            If rbtSelectionRange.Checked = True Then
                MojikyoCharToNum()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    'in Aizuchi==============================================================================
    Private Sub MojikyoNumToCharFind()
        ' Whole-document number-to-character conversion driven by Word's Find. Each hit is
        ' selected, replaced, and stepped past before the next search.
        Try
            Dim flg As Boolean
            Dim myMojikyo As Mojikyo
            Dim strFontName, strFontNum As String
            Dim intIndex As Integer
            Dim strMojiChar As String
            ' The search runs once from the document's start to its end (wdFindStop): a notation
            ' written back unchanged is not found again.
            wdApp.Selection.HomeKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
            ' Find on the Selection moves the selection onto each match, so the loop body can read
            ' and replace the match through wdApp.Selection.
            With wdApp.Selection.Find 'Find オブジェクトの用意
                .ClearFormatting()                              '検索パラメータのリセット
                ' With wildcards off, ^# matches any single digit, so this finds exactly "&M", six
                ' digits and ";", nine characters in all.
                .Text = "&M^#^#^#^#^#^#;"                           '検索文字列の指定:文字列置換ならば該当の文字列を指定
                .Forward = True
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindStop
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False                         'ワイルドカードで検索するには,　[wdFindStop]にすること
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
                .MatchByte = False
                .MatchFuzzy = False
                ' Execute returns False once no further match exists before the document's end,
                ' which ends the loop.
                Do While .Execute()                             'for 文で書くより，この方がベター 
                    With wdApp.Selection
                        strFontNum = .Text                      '検索されたテキスト　文字鏡番号表記
                        ' Skips "&M" and keeps the six digits, e.g. "&M123456;" gives "123456".
                        strFontNum = strFontNum.Substring(2, 6) '抜き取り
                        myMojikyo = New Mojikyo()
                        flg = False
                        ' The Mojikyo helper maps the digits to a font-name suffix; the result is
                        ' only used if that name is in the installed list.
                        strFontName = "Mojikyo M" & myMojikyo.F_MojikyoFontName(strFontNum)     '文字鏡フォント名称
                        '文字鏡フォントがインストールされているか確認
                        For intIndex = 0 To MojikyoFont.Length - 1 - 1  '配列の要素数 - 1
                            ' The bound stops before the empty last element of MojikyoFont.
                            If strFontName = MojikyoFont(intIndex) Then flg = True : Exit For
                        Next
                        If flg Then                             'フォントがインストールされている場合
                            ' Both the East Asian and the Latin font are set, so the character
                            ' renders in the Mojikyo font whichever script Word assigns to it.
                            .Font.NameFarEast = strFontName     '漢字フォント
                            .Font.Name = strFontName            '半角文字のフォント
                            strMojiChar = myMojikyo.F_NumberChar(strFontNum)    '文字鏡の文字
                            .Text = strMojiChar                 '文字鏡文字に変換
                        Else                                    'フォントがインストールされていない場合
                            .Text = "&M" & strFontNum & ";"     '文字鏡番号表記に変換
                        End If
                        ' Collapses the selection past the text just written, so the next Execute
                        ' continues after it.
                        .MoveRight()
                    End With
                Loop
            End With '保存すべきオブジェクトを解放
            With wdApp.Selection
                ' Leaves the cursor at the end of the document after conversion.
                .EndKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
            End With
            wdApp.Activate()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Whole-document character-to-number conversion: selects the entire story and walks its
    ''' characters. Each character in a Mojikyo font that the helper can number is replaced by its
    ''' nine-character notation.
    ''' </summary>
    Private Sub MojikyoCharToNumWhole()
        Try
            Dim myMojikyo As Mojikyo
            Dim intCharCount, intCount, intIndex, intIndex1 As Integer
            Dim strChar, strFontName As String
            With wdApp.Selection
                ' WholeStory makes Selection.Range span the entire document, which the walk below
                ' iterates over.
                .HomeKey() 'まず全体選択
                .WholeStory()
            End With
            myMojikyo = New Mojikyo()
            With wdApp.Selection.Range
                ' Count is taken once before any replacement; the loop runs that many times over
                ' the original characters while intIndex1 tracks the shifting position in the
                ' growing range.
                intCharCount = .Characters.Count        '全体の文字数
                intCount = 0
                intIndex1 = 0
                For intIndex = 0 To intCharCount - 1
                    strChar = .Characters(intIndex1 + 1).Text           '抜き取る
                    strFontName = .Characters(intIndex1 + 1).Font.Name  '抜き取る
                    If strFontName.IndexOf("Mojikyo M") = 0 Then        '文字鏡フォント
                        ' An empty result from F_CharNumber means the helper has no number for
                        ' this character, which is then left as it is.
                        If myMojikyo.F_CharNumber(strFontName, strChar) <> "" Then
                            .Characters(intIndex1 + 1).Font.Name = NumberFontName
                            .Characters(intIndex1 + 1).Text = "&M" & myMojikyo.F_CharNumber(strFontName, strChar) & ";"
                            ' intCount tracks the length of the rewritten text: nine for each
                            ' converted character, one for each other.
                            intCount = intCount + 9
                            ' With the +1 below, the position jumps 9 ahead, past the notation
                            ' just written and onto the next original character.
                            intIndex1 = intIndex1 + 8
                        Else
                            intCount = intCount + 1
                        End If
                    Else
                        intCount = intCount + 1
                    End If
                    intIndex1 = intIndex1 + 1
                Next
            End With
            With wdApp.Selection
                ' Collapses the whole-document selection to its end.
                .EndKey(Unit:=Microsoft.Office.Interop.Word.WdUnits.wdStory)
            End With
            wdApp.Activate()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Selection-only number-to-character conversion that scans character by character for "&amp;"
    ''' with ";" eight positions later, since Find is not used here.
    ''' </summary>
    Private Sub MojikyoNumToChar()
        Try
            Dim myMojikyo As Mojikyo
            Dim intCharCount, intCount, intIndex1 As Integer
            Dim checkChar1, checkChar2, strFontName, strFontNum As String
            Dim flg As Boolean
            Dim intIndex As Integer
            Dim strMojiChar As String
            myMojikyo = New Mojikyo()
            With wdApp.Selection.Range
                intCharCount = .Characters.Count
                intCount = 0
                intIndex1 = 0
                ' At least nine characters must remain from the current position, so that the ";"
                ' probe at +9 stays inside the range; a shorter tail is never examined.
                Do While intCharCount > 8
                    checkChar1 = .Characters(intIndex1 + 1).Text
                    ' A nine-character window "&M######;" has "&" at offset 1 and ";" at offset 9;
                    ' the middle characters are not checked before the digits are taken.
                    checkChar2 = .Characters(intIndex1 + 9).Text
                    If checkChar1 = "&" And checkChar2 = ";" Then
                        .Characters(intIndex1 + 1).Select()
                        With wdApp.Selection
                            ' Extends the one-character selection by eight, covering the whole
                            ' nine-character notation.
                            .MoveRight(Count:=8, Extend:=1)
                            strFontNum = .Text
                            ' Takes the six characters after "&M", as in the whole-document
                            ' routine.
                            strFontNum = strFontNum.Substring(2, 6)
                            flg = False
                            strFontName = "Mojikyo M" & myMojikyo.F_MojikyoFontName(strFontNum)
                            '文字鏡フォントがインストールされているか確認
                            For intIndex = 0 To MojikyoFont.Length - 1 - 1  '配列の要素数 - 1
                                ' The bound skips the empty last element of MojikyoFont.
                                If strFontName = MojikyoFont(intIndex) Then flg = True : Exit For
                            Next
                            If flg Then
                                .Font.NameFarEast = strFontName
                                .Font.Name = strFontName
                                strMojiChar = myMojikyo.F_NumberChar(strFontNum)
                                .Text = strMojiChar
                                ' Nine characters became one, so eight fewer remain to be scanned;
                                ' the shared decrement below accounts for the ninth.
                                intCharCount = intCharCount - 8
                            Else
                                ' Without the font, the notation is written back unchanged and
                                ' scanning resumes at its next character.
                                .Text = "&M" & strFontNum & ";"
                            End If
                        End With
                    End If
                    ' Example for "a&M123456;b" (11 characters): step 1 finds no match, leaving
                    ' 10; step 2 converts and leaves 10-8-1=1, so the loop stops with intCount 2.
                    intCharCount = intCharCount - 1
                    intCount = intCount + 1
                    intIndex1 = intIndex1 + 1
                Loop
                .Characters(1).Select()
                With wdApp.Selection
                    ' Reselects the result: for the example, intCount 2 + intCharCount 1 - 1 = 2
                    ' extends the first character to cover all three characters "a", the new
                    ' character and "b".
                    .MoveRight(Count:=intCount + intCharCount - 1, Extend:=1)
                End With
            End With
            wdApp.Activate()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Selection-only character-to-number conversion, using the same walk as MojikyoCharToNumWhole,
    ''' then reselecting the rewritten range.
    ''' </summary>
    Private Sub MojikyoCharToNum()
        Try
            Dim myMojikyo As Mojikyo
            Dim intCharCount, intCount, intIndex, intIndex1 As Integer
            Dim strChar, strFontName As String
            myMojikyo = New Mojikyo()
            With wdApp.Selection.Range
                intCharCount = .Characters.Count
                intCount = 0
                intIndex1 = 0
                For intIndex = 0 To intCharCount - 1
                    strChar = .Characters(intIndex1 + 1).Text
                    strFontName = .Characters(intIndex1 + 1).Font.Name
                    If strFontName.IndexOf("Mojikyo M") = 0 Then
                        ' Characters the helper returns no number for are counted as one and left
                        ' unchanged.
                        If myMojikyo.F_CharNumber(strFontName, strChar) <> "" Then
                            .Characters(intIndex1 + 1).Font.Name = NumberFontName
                            .Characters(intIndex1 + 1).Text = "&M" & myMojikyo.F_CharNumber(strFontName, strChar) & ";"
                            ' Nine characters of notation replace one, so the range length grows
                            ' by nine for this position.
                            intCount = intCount + 9
                            intIndex1 = intIndex1 + 8
                        Else
                            intCount = intCount + 1
                        End If
                    Else
                        intCount = intCount + 1
                    End If
                    intIndex1 = intIndex1 + 1
                Next
                ' Example: a selection of "A" plus one convertible Mojikyo character ends with
                ' intCount 1+9=10, and extending the first character by 9 selects all ten.
                .Characters(1).Select()
                With wdApp.Selection
                    .MoveRight(Count:=intCount - 1, Extend:=1)        'Word8省略可：1
                End With
            End With
            wdApp.Activate()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows guidance only when the selection-range option becomes checked, not when it is cleared.
    ''' </summary>
    Private Sub rbtSelectionRange_CheckedChanged(sender As Object, e As EventArgs) Handles rbtSelectionRange.CheckedChanged
        Try
            If rbtSelectionRange.Checked = True Then
                MessageBox.Show("Word文書の選択されている範囲が変換の対象となります。" & vbCrLf & vbCrLf &
                                "※ Word文書上で二度ほどクリックすると選択できるようになります。",
                                "選択範囲",
                                MessageBoxButtons.OK, MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Asks whether to save, then quits Word and returns to the no-document state; Cancel leaves
    ''' everything as it is.
    ''' </summary>
    Private Sub btWordSaveFileDialog_Click(sender As Object, e As EventArgs) Handles btWordSaveFileDialog.Click
        Try
            Dim dr As DialogResult

            dr = MessageBox.Show(wdDoc.Name & " を保存しますか？",
            "Word文書の保存",
            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation,
            MessageBoxDefaultButton.Button1)

            ' Yes shows the save dialog; Word is quit afterwards even if that dialog is cancelled.
            If dr = System.Windows.Forms.DialogResult.Yes Then
                'はい、のとき
                SaveFileDialogShow()
            ElseIf dr = System.Windows.Forms.DialogResult.No Then
                'いいえ、のとき
                wdDoc.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)  '文書を閉じる
            ElseIf dr = System.Windows.Forms.DialogResult.Cancel Then
                'キャンセル、のとき
                Exit Sub
            End If

            ' Reached after Yes or No; Cancel has already left the method.
            If wdApp IsNot Nothing Then
                wdApp.Quit()  'Word終了
                wdApp = Nothing
            End If

            btWordOpenFileDialog.Enabled = True     '開く
            btWordSaveFileDialog.Enabled = False    '閉じる
            btWordClose.Enabled = False             '閉じる
            btAppClose.Enabled = True               '終了
            gbxConvert.Enabled = False              '変換 Group
            gbxSelection.Enabled = False            '選択 Group
            blWdApp = False
        Catch ex As Exception
            ' Any exception here lands in this catch, which disables this button and leaves
            ' exiting as the way to restart.
            MessageBox.Show("Wordの機能で文書が閉じられてしまいました。" & vbCrLf & vbCrLf &
            "本アプリケーションでは、アプリケーションから開いた文書はアプリケーションから" & vbCrLf &
            "閉じることになっています。" & vbCrLf &
            "作業を続ける場合には、アプリケーションを終了して再度起動してください。",
            "[閉じる] エラー",
            MessageBoxButtons.OK, MessageBoxIcon.Warning,
            MessageBoxDefaultButton.Button1)
            btWordSaveFileDialog.Enabled = False    '閉じる
            btAppClose.Enabled = True               '終了
        End Try
    End Sub

    ''' <summary>
    ''' Save-as dialog prefilled with the document's name and the folder of the opened file; the
    ''' document is saved under the chosen name only on OK.
    ''' </summary>
    Private Sub SaveFileDialogShow()
        Try
            With SaveFileDialog1
                ' Uses Word's document name, so the suggestion matches the name Word currently
                ' shows.
                .FileName = wdDoc.Name
                .InitialDirectory = System.IO.Path.GetDirectoryName(strFileName)
                .Filter = "Wordファイル(*.docx;*.docm;*.doc;*.dotm;*.txt;*.odt)|*.docx;*.docm;*.doc;*.dotm;*.txt;*.odt|すべてのファイル(*.*)|*.*"
                .FilterIndex = 0
                .Title = "名前を付けて保存"
                .RestoreDirectory = True            '前回開いたディレクトリを再表示する
                .OverwritePrompt = True             '既存のファイル名を指定した時に上書き確認メッセージを表示する
                .CheckPathExists = True             '存在しないパスを指定した時に警告する
                .CheckFileExists = False            '存在しないファイルの名前が指定されたとき警告を表示する

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' SaveAs2 makes the chosen file the document's file from now on.
                    wdDoc.SaveAs2(FileName:=.FileName)
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Save-as through a fresh dialog that reports the initial folder and the chosen name in
    ''' message boxes before saving.
    ''' </summary>
    Private Sub btWordSaveFileDialog2_Click(sender As Object, e As EventArgs) Handles btWordSaveFileDialog2.Click
        Try
            Dim sdlg As New System.Windows.Forms.SaveFileDialog()
            sdlg.FileName = wdDoc.Name
            sdlg.InitialDirectory = System.IO.Path.GetDirectoryName(strFileName)
            MessageBox.Show(sdlg.InitialDirectory)
            sdlg.Filter =
                "Wordファイル(*.docx;*.docm;*.doc;*.dotm;*.txt;*.odt)|*.docx;*.docm;*.doc;*.dotm;*.txt;*.odt|すべてのファイル(*.*)|*.*"
            ' Index 2 preselects the "すべてのファイル" filter.
            sdlg.FilterIndex = 2
            sdlg.Title = "保存先のファイルを選択してください"
            sdlg.RestoreDirectory = True
            ' With overwrite prompting and path checks off, the dialog accepts any name, including
            ' an existing file.
            sdlg.OverwritePrompt = False
            sdlg.CheckPathExists = False
            sdlg.CheckFileExists = False
            If (sdlg.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                MessageBox.Show(sdlg.FileName)
                wdDoc.SaveAs2(FileName:=sdlg.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same as SaveFileDialogShow except that the dialog opens with the all-files filter selected.
    ''' </summary>
    Private Sub btWordSaveFileDialog1_Click(sender As Object, e As EventArgs) Handles btWordSaveFileDialog1.Click
        Try
            With SaveFileDialog1
                .FileName = wdDoc.Name
                .InitialDirectory = System.IO.Path.GetDirectoryName(strFileName)
                .Filter = "Wordファイル(*.docx;*.docm;*.doc;*.dotm;*.txt;*.odt)|*.docx;*.docm;*.doc;*.dotm;*.txt;*.odt|すべてのファイル(*.*)|*.*"
                .FilterIndex = 2
                .Title = "名前を付けて保存"
                .RestoreDirectory = True            '前回開いたディレクトリを再表示する
                .OverwritePrompt = True             '既存のファイル名を指定した時に上書き確認メッセージを表示する
                .CheckPathExists = True             '存在しないパスを指定した時に警告する
                .CheckFileExists = False            '存在しないファイルの名前が指定されたとき警告を表示する

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    wdDoc.SaveAs2(FileName:=.FileName)
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
