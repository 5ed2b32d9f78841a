' Stand-in for Microsoft Word (Microsoft.Office.Interop.Word): Word does not run here and there is
' no COM. It keeps only what Form1 calls: a document is a list of characters, each with its own fonts,
' read from and written to .txt and .docx files; ranges and the selection follow its edits as Word's do.

Public Enum WdSaveOptions
    wdDoNotSaveChanges = 0
    wdSaveChanges = -1
End Enum

Public Enum WdFindWrap
    wdFindStop = 0
    wdFindContinue = 1
End Enum

Public Enum WdUnits
    wdLine = 5
    wdStory = 6
End Enum

Public Class Application
    Private ReadOnly mDocuments As Documents
    Private ReadOnly mSelection As New Selection()
    Friend IsVisible As Boolean

    Public Sub New()
        mDocuments = New Documents(Me)
    End Sub

    Public ReadOnly Property Documents As Documents
        Get
            Return mDocuments
        End Get
    End Property

    ' The selection belongs to the last opened document, or to the window in which the user selected.
    Public ReadOnly Property Selection As Selection
        Get
            Return mSelection
        End Get
    End Property

    Public WriteOnly Property Visible As Boolean
        Set(value As Boolean)
            IsVisible = value
            If value Then Activate()
        End Set
    End Property

    Public Sub Quit()
        For Each d As Document In mDocuments.Items.ToArray()
            d.Close(WdSaveOptions.wdDoNotSaveChanges)
        Next
    End Sub

    ' Shows each document's window with its current text and the selection.
    Public Sub Activate()
        mDocuments.Items.ForEach(Sub(d) d.ShowWindow())
    End Sub
End Class

Public Class Documents
    Private ReadOnly mApp As Application
    Friend ReadOnly Items As New List(Of Document)

    Friend Sub New(app As Application)
        mApp = app
    End Sub

    Public Function Open(FileName As String) As Document
        Dim doc As New Document(mApp, FileName)
        Items.Add(doc)
        mApp.Selection.SetRange(doc, 0, 0)
        If mApp.IsVisible Then doc.ShowWindow()
        Return doc
    End Function
End Class

Public Class Document
    Friend ReadOnly App As Application
    Private mChars As List(Of WdChar)
    Private mPath As String
    Private ReadOnly mRanges As New List(Of WeakReference(Of Range))
    Private mWindow As DocumentWindow

    Friend Sub New(app As Application, path As String)
        Me.App = app
        mPath = path
        mChars = DocumentFile.Load(path)
    End Sub

    ' Like Word's, a closed document throws on every use.
    Private Sub CheckOpen()
        If Not IsOpen Then Throw New InvalidOperationException("文書は既に閉じられています。")
    End Sub

    Friend ReadOnly Property Chars As List(Of WdChar)
        Get
            CheckOpen()
            Return mChars
        End Get
    End Property

    Friend ReadOnly Property IsOpen As Boolean
        Get
            Return mChars IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            CheckOpen()
            Return IO.Path.GetFileName(mPath)
        End Get
    End Property

    Public Sub Close(SaveChanges As WdSaveOptions)
        CheckOpen()
        If SaveChanges = WdSaveOptions.wdSaveChanges Then DocumentFile.Save(mPath, mChars)
        mChars = Nothing
        App.Documents.Items.Remove(Me)
        If mWindow IsNot Nothing Then mWindow.Close()
        mWindow = Nothing
    End Sub

    Public Sub SaveAs2(FileName As String)
        DocumentFile.Save(FileName, Chars)
        mPath = FileName
        ShowWindow()
    End Sub

    Friend Function TextOf(start As Integer, [end] As Integer) As String
        Return New String(Chars.GetRange(start, [end] - start).Select(Function(c) c.C).ToArray())
    End Function

    Friend Sub Track(r As Range)
        mRanges.Add(New WeakReference(Of Range)(r))
    End Sub

    ' Replaces the range's text; the new text takes the fonts of the first replaced character and the
    ' range then spans it. Other ranges of this document move with the edit, as in Word.
    Friend Sub Replace(r As Range, text As String)
        Dim s As Integer = r.Start, e As Integer = r.End
        Dim model As WdChar = Chars(Math.Min(s, Chars.Count - 1))
        Chars.RemoveRange(s, e - s)
        Chars.InsertRange(s, WdChar.Run(text, model.Name, model.NameFarEast))
        Dim delta As Integer = text.Length - (e - s)
        For i As Integer = mRanges.Count - 1 To 0 Step -1
            Dim o As Range = Nothing
            If Not mRanges(i).TryGetTarget(o) Then
                mRanges.RemoveAt(i)
            ElseIf o IsNot r AndAlso o.Doc Is Me Then
                o.Start = If(o.Start >= e, o.Start + delta, If(o.Start > s, s, o.Start))
                o.End = If(o.End >= e, o.End + delta, If(o.End > s, s + text.Length, o.End))
            End If
        Next
        r.End = s + text.Length
    End Sub

    ' Shows the document in its window (when Word is visible), with the current selection.
    Friend Sub ShowWindow()
        If Not App.IsVisible OrElse Not IsOpen Then Return
        If mWindow Is Nothing Then mWindow = New DocumentWindow(Me)
        mWindow.ShowDocument()
    End Sub
End Class

Friend Class WdChar
    Public C As Char
    Public Name As String
    Public NameFarEast As String

    ' The characters of text, each with these fonts.
    Friend Shared Function Run(text As String, name As String, nameFarEast As String) As IEnumerable(Of WdChar)
        Return text.Select(Function(c) New WdChar With {.C = c, .Name = name, .NameFarEast = nameFarEast})
    End Function
End Class

Public Class Range
    Friend Doc As Document
    Friend Start As Integer
    Friend [End] As Integer

    Friend Sub New(doc As Document, start As Integer, [end] As Integer)
        If doc IsNot Nothing Then doc.Track(Me)
        Me.Doc = doc
        Me.Start = start
        Me.End = [end]
    End Sub

    Public Property Text As String
        Get
            Return Doc.TextOf(Start, [End])
        End Get
        Set(value As String)
            Doc.Replace(Me, value)
        End Set
    End Property

    Public ReadOnly Property Font As Font
        Get
            Return New Font(Me)
        End Get
    End Property

    Public ReadOnly Property Characters As Characters
        Get
            Return New Characters(Me)
        End Get
    End Property

    Public Sub [Select]()
        Doc.App.Selection.SetRange(Doc, Start, [End])
    End Sub
End Class

Public Class Characters
    Private ReadOnly mRange As Range

    Friend Sub New(r As Range)
        mRange = r
    End Sub

    ' A collapsed range counts the one character after it, as in Word.
    Public ReadOnly Property Count As Integer
        Get
            Return Math.Max(mRange.End - mRange.Start, 1)
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Integer) As Range
        Get
            If Index < 1 OrElse Index > Count Then Throw New ArgumentOutOfRangeException("Index")
            Return New Range(mRange.Doc, mRange.Start + Index - 1, mRange.Start + Index)
        End Get
    End Property
End Class

Public Class Font
    Private ReadOnly mRange As Range

    Friend Sub New(r As Range)
        mRange = r
    End Sub

    ' Reads the first character's font (the one after a collapsed range); sets every character's.
    Private Function Chars() As List(Of WdChar)
        Dim all As List(Of WdChar) = mRange.Doc.Chars
        If mRange.End > mRange.Start Then Return all.GetRange(mRange.Start, mRange.End - mRange.Start)
        Return all.GetRange(Math.Min(mRange.Start, all.Count - 1), 1)
    End Function

    Public Property Name As String
        Get
            Return Chars()(0).Name
        End Get
        Set(value As String)
            Chars().ForEach(Sub(c) c.Name = value)
        End Set
    End Property

    Public Property NameFarEast As String
        Get
            Return Chars()(0).NameFarEast
        End Get
        Set(value As String)
            Chars().ForEach(Sub(c) c.NameFarEast = value)
        End Set
    End Property
End Class

Public Class Selection
    Inherits Range

    Private ReadOnly mFind As New Find(Me)

    Friend Sub New()
        MyBase.New(Nothing, 0, 0)
    End Sub

    Friend Sub SetRange(doc As Document, start As Integer, [end] As Integer)
        If doc IsNot Me.Doc Then doc.Track(Me)
        Me.Doc = doc
        Me.Start = start
        Me.End = [end]
    End Sub

    Public ReadOnly Property Find As Find
        Get
            Return mFind
        End Get
    End Property

    Public ReadOnly Property Range As Range
        Get
            Return New Range(Doc, Start, [End])
        End Get
    End Property

    ' With Extend 1 the end moves right; otherwise a selection collapses to its end (the first step)
    ' and the cursor moves. Nothing moves past the document's end.
    Public Sub MoveRight(Optional Count As Integer = 1, Optional Extend As Integer = 0)
        Dim last As Integer = Doc.Chars.Count
        If Extend = 1 Then
            [End] = Math.Min([End] + Count, last)
            Return
        End If
        If Start < [End] Then Count = Count - 1
        Start = Math.Min([End] + Count, last)
        [End] = Start
    End Sub

    ' wdLine: the start of the current paragraph; wdStory: the document's start.
    Public Sub HomeKey(Optional Unit As WdUnits = WdUnits.wdLine)
        Dim p As Integer = 0
        If Unit = WdUnits.wdLine AndAlso Start > 0 Then p = Doc.Chars.FindLastIndex(Start - 1, Function(c) c.C = vbCr) + 1
        SetRange(Doc, p, p)
    End Sub

    ' wdLine: the end of the current paragraph, before its mark; wdStory: the document's end.
    Public Sub EndKey(Optional Unit As WdUnits = WdUnits.wdLine)
        Dim p As Integer = Doc.Chars.Count
        If Unit = WdUnits.wdLine Then p = Doc.Chars.FindIndex(Math.Min([End], p - 1), Function(c) c.C = vbCr)
        SetRange(Doc, p, p)
    End Sub

    Public Sub WholeStory()
        SetRange(Doc, 0, Doc.Chars.Count)
    End Sub
End Class

Public Class Find
    Private ReadOnly mSelection As Selection

    Friend Sub New(selection As Selection)
        mSelection = selection
    End Sub

    Public Property Text As String = ""
    Public Property Forward As Boolean = True
    Public Property Wrap As WdFindWrap = WdFindWrap.wdFindStop
    Public Property Format As Boolean
    Public Property MatchCase As Boolean
    Public Property MatchWholeWord As Boolean
    Public Property MatchWildcards As Boolean
    Public Property MatchSoundsLike As Boolean
    Public Property MatchAllWordForms As Boolean
    Public Property MatchByte As Boolean
    Public Property MatchFuzzy As Boolean

    Public Sub ClearFormatting()
        Format = False
    End Sub

    ' Searches forward from the selection's end; ^# matches one digit. A match becomes the selection.
    Public Function Execute() As Boolean
        Dim re As New Regex(Regex.Escape(Text).Replace("\^\#", "[0-9]"), If(MatchCase, RegexOptions.None, RegexOptions.IgnoreCase))
        Dim all As String = mSelection.Doc.TextOf(0, mSelection.Doc.Chars.Count)
        Dim m As Match = re.Match(all, mSelection.End)
        If Not m.Success AndAlso Wrap = WdFindWrap.wdFindContinue Then m = re.Match(all)
        If m.Success Then mSelection.SetRange(mSelection.Doc, m.Index, m.Index + m.Length)
        Return m.Success
    End Function
End Class
