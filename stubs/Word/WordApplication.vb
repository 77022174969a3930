' Stand-in for the word processor Microsoft Word (Word.Application, a whole host program that is
' not rebuilt here). CreateObject("Word.Application") makes this class through its ProgId.
' Plain model: a document is the text of its file (UTF-8); a bookmark is the place where its name
' (【１】, 【解答１】, 【問題】, 【解答】, ...) stands in that text; the selection is a range of that
' text; Copy and Paste go through one clipboard string. Opening a missing file throws. When the
' application is made visible it prints each open document (its path or template, and its text)
' and the line at the cursor to standard output; Activate prints the line at the cursor again.
' Only the members the program calls are here.

<Runtime.InteropServices.ProgId("Word.Application")>
Public Class WordApplication

    ''' <summary>One open document: its text, where it came from and its selection.</summary>
    Public Class WordDocument
        Public Source As String
        Public Text As String
        Public SelStart As Integer
        Public SelEnd As Integer
    End Class

    Public ReadOnly Docs As New List(Of WordDocument)
    Public Clipboard As String = ""
    Private pv_bVisible As Boolean

    Public ReadOnly Property Application() As WordApplication
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Documents() As WordDocuments
        Get
            Return New WordDocuments(Me)
        End Get
    End Property

    Public ReadOnly Property Selection() As WordSelection
        Get
            Return New WordSelection(Me, Docs(Docs.Count - 1))
        End Get
    End Property

    Public ReadOnly Property ActiveWindow() As WordWindow
        Get
            Return New WordWindow(Me)
        End Get
    End Property

    Public Property Visible() As Boolean
        Get
            Return pv_bVisible
        End Get
        Set(ByVal value As Boolean)
            If value And Not pv_bVisible Then
                For Each d As WordDocument In Docs
                    Console.WriteLine("Word: " & d.Source)
                    Console.WriteLine(d.Text)
                Next
                PrintCursor()
            End If
            pv_bVisible = value
        End Set
    End Property

    Public Sub Activate()
        If pv_bVisible Then PrintCursor()
    End Sub

    Public Sub Quit()
        Docs.Clear()
    End Sub

    Private Sub PrintCursor()
        If Docs.Count = 0 Then Exit Sub
        Dim d As WordDocument = Docs(Docs.Count - 1)
        Dim iEnd As Integer = d.Text.IndexOf(vbLf, d.SelStart)
        If iEnd < 0 Then iEnd = d.Text.Length
        Console.WriteLine("Word: cursor at: " & d.Text.Substring(d.SelStart, iEnd - d.SelStart).TrimEnd(vbCr))
    End Sub

    Public Class WordDocuments
        Private ReadOnly pv_App As WordApplication

        Public Sub New(ByVal app As WordApplication)
            pv_App = app
        End Sub

        ''' <summary>A new document holding the template's text.</summary>
        Public Function Add(Optional ByVal Template As String = Nothing) As WordDocument
            Dim d As New WordDocument
            d.Source = "new document from template " & Template
            d.Text = If(Template Is Nothing, "", ReadText(Template))
            pv_App.Docs.Add(d)
            Return d
        End Function

        Public Function Open(ByVal FileName As String, Optional ByVal ConfirmConversions As Object = Nothing, _
                             Optional ByVal [ReadOnly] As Object = Nothing) As WordDocument
            Dim d As New WordDocument
            d.Source = FileName & If(CBool(If([ReadOnly], False)), " (read-only)", "")
            d.Text = ReadText(FileName)
            pv_App.Docs.Add(d)
            Return d
        End Function

        Private Shared Function ReadText(ByVal sPath As String) As String
            Return IO.File.ReadAllText(sPath.Replace("\"c, IO.Path.DirectorySeparatorChar), Text.Encoding.UTF8)
        End Function
    End Class

    Public Class WordWindow
        Private ReadOnly pv_App As WordApplication

        Public Sub New(ByVal app As WordApplication)
            pv_App = app
        End Sub

        Public Sub Close()
            pv_App.Docs.RemoveAt(pv_App.Docs.Count - 1)
        End Sub
    End Class

    ''' <summary>The active document's selection. Units: 5 line, 6 whole document.</summary>
    Public Class WordSelection
        Private ReadOnly pv_App As WordApplication
        Private ReadOnly pv_Doc As WordDocument

        Public Sub New(ByVal app As WordApplication, ByVal doc As WordDocument)
            pv_App = app
            pv_Doc = doc
        End Sub

        Public ReadOnly Property Start() As Integer
            Get
                Return pv_Doc.SelStart
            End Get
        End Property

        ''' <summary>What -1: to the bookmark Name (throws when it is not there). What 3: to a line,
        ''' Which 3 (previous) Count lines up, otherwise line Count from the top.</summary>
        Public Sub [GoTo](Optional ByVal What As Object = Nothing, Optional ByVal Which As Object = Nothing, _
                          Optional ByVal Count As Object = Nothing, Optional ByVal Name As Object = Nothing)
            Dim iPos As Integer
            Dim iCount As Integer = CInt(If(Count, 1))
            If CInt(What) = -1 Then
                iPos = pv_Doc.Text.IndexOf(CStr(Name))
                If iPos < 0 Then Throw New ArgumentException("ブックマークが存在しません: " & CStr(Name))
            ElseIf CInt(What) = 3 And CInt(If(Which, 1)) = 3 Then
                iPos = LineStart(pv_Doc.SelStart)
                For i As Integer = 1 To iCount
                    If iPos > 0 Then iPos = LineStart(iPos - 1)
                Next
            Else
                iPos = 0
                For i As Integer = 2 To iCount
                    Dim iNext As Integer = pv_Doc.Text.IndexOf(vbLf, iPos)
                    If iNext >= 0 Then iPos = iNext + 1
                Next
            End If
            SetRange(iPos, iPos)
        End Sub

        Public Sub SetRange(ByVal iStart As Integer, ByVal iEnd As Integer)
            pv_Doc.SelStart = Math.Min(iStart, iEnd)
            pv_Doc.SelEnd = Math.Max(iStart, iEnd)
        End Sub

        Public Sub Copy()
            pv_App.Clipboard = pv_Doc.Text.Substring(pv_Doc.SelStart, pv_Doc.SelEnd - pv_Doc.SelStart)
        End Sub

        ''' <summary>Replaces the selection with the clipboard; the cursor ends after it.</summary>
        Public Sub Paste()
            pv_Doc.Text = pv_Doc.Text.Remove(pv_Doc.SelStart, pv_Doc.SelEnd - pv_Doc.SelStart).Insert(pv_Doc.SelStart, pv_App.Clipboard)
            SetRange(pv_Doc.SelStart + pv_App.Clipboard.Length, pv_Doc.SelStart + pv_App.Clipboard.Length)
        End Sub

        ''' <summary>Inserts after the selection, which then takes in the new text.</summary>
        Public Sub InsertAfter(ByVal sText As String)
            pv_Doc.Text = pv_Doc.Text.Insert(pv_Doc.SelEnd, sText)
            pv_Doc.SelEnd += sText.Length
        End Sub

        Public Sub EndKey(Optional ByVal Unit As Integer = 5)
            Dim iPos As Integer = pv_Doc.Text.Length
            If Unit <> 6 Then
                iPos = pv_Doc.Text.IndexOf(vbLf, pv_Doc.SelStart)
                If iPos < 0 Then iPos = pv_Doc.Text.Length
            End If
            SetRange(iPos, iPos)
        End Sub

        Public Sub HomeKey(Optional ByVal Unit As Integer = 5)
            Dim iPos As Integer = 0
            If Unit <> 6 Then iPos = LineStart(pv_Doc.SelStart)
            SetRange(iPos, iPos)
        End Sub

        ''' <summary>Direction 0: to the end of the selection; otherwise to its start.</summary>
        Public Sub Collapse(Optional ByVal Direction As Integer = 1)
            If Direction = 0 Then SetRange(pv_Doc.SelEnd, pv_Doc.SelEnd) Else SetRange(pv_Doc.SelStart, pv_Doc.SelStart)
        End Sub

        Private Function LineStart(ByVal iPos As Integer) As Integer
            If iPos <= 0 Then Return 0
            Return pv_Doc.Text.LastIndexOf(vbLf, iPos - 1) + 1
        End Function
    End Class

End Class
