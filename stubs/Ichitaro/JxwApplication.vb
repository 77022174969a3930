' Stand-in for the word processor Ichitaro (一太郎, JXW.Application, a whole host program that is
' not rebuilt here). CreateObject("JXW.Application") makes this class through its ProgId.
' Plain model: a document is the text of its file (UTF-8; opening a template .jtt gives a new
' document holding its text); a bookmark is the place where its name (【１】, 【解答１】, 【問題】,
' 【解答】, ...) stands in that text; the cursor is a place in the text and RangeStart/RangeEnd
' mark a range; Clip and Paste go through one clipboard string. Opening a missing file throws.
' When the application is made visible it prints each open document (its path or template, and
' its text) and the line at the cursor to standard output.
' Only the members the program calls are here.

<Runtime.InteropServices.ProgId("JXW.Application")>
Public Class JxwApplication

    ''' <summary>One open document: its text, where it came from, its cursor and range.</summary>
    Public Class JxwDocument
        Public Source As String
        Public Text As String
        Public Cursor As Integer
        Public RangeStart As Integer = -1
        Public RangeEnd As Integer = -1
    End Class

    Public ReadOnly Docs As New List(Of JxwDocument)
    Public Clipboard As String = ""
    Private pv_bVisible As Boolean

    Public ReadOnly Property Documents() As JxwDocuments
        Get
            Return New JxwDocuments(Me)
        End Get
    End Property

    Public ReadOnly Property TaroLibrary() As JxwTaroLibrary
        Get
            Return New JxwTaroLibrary(Me)
        End Get
    End Property

    Public Property Visible() As Boolean
        Get
            Return pv_bVisible
        End Get
        Set(ByVal value As Boolean)
            If value And Not pv_bVisible Then
                For Each d As JxwDocument In Docs
                    Console.WriteLine("Ichitaro: " & d.Source)
                    Console.WriteLine(d.Text)
                Next
                If Docs.Count > 0 Then
                    Dim d As JxwDocument = Docs(Docs.Count - 1)
                    Dim iEnd As Integer = d.Text.IndexOf(vbLf, d.Cursor)
                    If iEnd < 0 Then iEnd = d.Text.Length
                    Console.WriteLine("Ichitaro: cursor at: " & d.Text.Substring(d.Cursor, iEnd - d.Cursor).TrimEnd(vbCr))
                End If
            End If
            pv_bVisible = value
        End Set
    End Property

    Public Sub Activate()
    End Sub

    Public Sub Quit()
        Docs.Clear()
    End Sub

    Public Class JxwDocuments
        Private ReadOnly pv_App As JxwApplication

        Public Sub New(ByVal app As JxwApplication)
            pv_App = app
        End Sub

        Public Function Open(ByVal FileName As String, Optional ByVal a2 As Object = Nothing, Optional ByVal a3 As Object = Nothing, _
                             Optional ByVal a4 As Object = Nothing, Optional ByVal a5 As Object = Nothing, Optional ByVal a6 As Object = Nothing, _
                             Optional ByVal a7 As Object = Nothing, Optional ByVal a8 As Object = Nothing) As JxwDocument
            Dim d As New JxwDocument
            d.Text = IO.File.ReadAllText(FileName.Replace("\"c, IO.Path.DirectorySeparatorChar), Text.Encoding.UTF8)
            d.Source = If(FileName.ToLower().EndsWith(".jtt"), "new document from template " & FileName, FileName)
            pv_App.Docs.Add(d)
            Return d
        End Function
    End Class

    ''' <summary>Editing commands on the active document.</summary>
    Public Class JxwTaroLibrary
        Private ReadOnly pv_App As JxwApplication
        Private ReadOnly pv_Doc As JxwDocument

        Public Sub New(ByVal app As JxwApplication)
            pv_App = app
            If app.Docs.Count > 0 Then pv_Doc = app.Docs(app.Docs.Count - 1)
        End Sub

        Public Property RangeMode() As Integer

        ''' <summary>Moves the cursor to the bookmark; throws when it is not there.</summary>
        Public Sub JumpBookmark(ByVal sName As String)
            Dim iPos As Integer = pv_Doc.Text.IndexOf(sName)
            If iPos < 0 Then Throw New ArgumentException("ブックマークが存在しません: " & sName)
            pv_Doc.Cursor = iPos
        End Sub

        ''' <summary>Moves the cursor to the first place of the text; throws when it is not there.</summary>
        Public Sub JumpSearchString(ByVal sText As String, Optional ByVal a2 As Object = Nothing, Optional ByVal a3 As Object = Nothing)
            JumpBookmark(sText)
        End Sub

        Public Sub ErrorBreakMode(Optional ByVal a1 As Object = Nothing, Optional ByVal a2 As Object = Nothing, Optional ByVal a3 As Object = Nothing)
        End Sub

        Public Sub JumpStart()
            pv_Doc.Cursor = 0
        End Sub

        Public Sub JumpEnd()
            pv_Doc.Cursor = pv_Doc.Text.Length
        End Sub

        Public Sub StartOfLine(Optional ByVal a1 As Object = Nothing)
            pv_Doc.Cursor = LineStart(pv_Doc.Cursor)
        End Sub

        Public Sub CursorUp()
            Dim iStart As Integer = LineStart(pv_Doc.Cursor)
            If iStart = 0 Then Exit Sub
            Dim iPrev As Integer = LineStart(iStart - 1)
            pv_Doc.Cursor = Math.Min(iPrev + pv_Doc.Cursor - iStart, iStart - 1)
        End Sub

        Public Sub NextLine()
            Dim iNext As Integer = pv_Doc.Text.IndexOf(vbLf, pv_Doc.Cursor)
            If iNext >= 0 Then pv_Doc.Cursor = iNext + 1
        End Sub

        Public Sub RangeStart()
            pv_Doc.RangeStart = pv_Doc.Cursor
        End Sub

        Public Sub RangeEnd()
            pv_Doc.RangeEnd = pv_Doc.Cursor
        End Sub

        Public Sub CancelAllRange()
            pv_Doc.RangeStart = -1
            pv_Doc.RangeEnd = -1
        End Sub

        Public Sub Clip()
            Dim iFrom As Integer = Math.Min(pv_Doc.RangeStart, pv_Doc.RangeEnd)
            pv_App.Clipboard = pv_Doc.Text.Substring(iFrom, Math.Abs(pv_Doc.RangeEnd - pv_Doc.RangeStart))
        End Sub

        ''' <summary>Closes the active document.</summary>
        Public Sub Quit()
            pv_App.Docs.Remove(pv_Doc)
        End Sub

        Public Sub Insert(ByVal sText As String, Optional ByVal a2 As Object = Nothing)
            pv_Doc.Text = pv_Doc.Text.Insert(pv_Doc.Cursor, sText)
            pv_Doc.Cursor += sText.Length
        End Sub

        ''' <summary>Deletes the character after the cursor.</summary>
        Public Sub Delete()
            If pv_Doc.Cursor < pv_Doc.Text.Length Then pv_Doc.Text = pv_Doc.Text.Remove(pv_Doc.Cursor, 1)
        End Sub

        Public Sub InsertReturn()
            Insert(vbCrLf)
        End Sub

        Public Sub Paste()
            Insert(pv_App.Clipboard)
        End Sub

        Private Function LineStart(ByVal iPos As Integer) As Integer
            If iPos <= 0 Then Return 0
            Return pv_Doc.Text.LastIndexOf(vbLf, iPos - 1) + 1
        End Function
    End Class

End Class
