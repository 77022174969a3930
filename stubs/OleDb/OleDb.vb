' Stand-in for Jet/OleDb (System.Data.OleDb with the Microsoft.Jet.OLEDB.4.0 provider): Mono has no
' working OleDb and Jet can't be had, so these classes hand the program's Jet SQL on to SQLite
' through Mono.Data.Sqlite. The file named by "Data Source=" in the Jet connection string is an
' SQLite database (a missing file is an error, as in Jet); the password part is ignored.
' Only the members the program calls are here. The SQL is rewritten where Jet and SQLite differ
' (JetSql.Translate); every result comes from the SQL and the file.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private m_oConn As SqliteConnection
        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal sConnectionString As String)
            ConnectionString = sConnectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(m_oConn Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                If m_oConn Is Nothing Then Throw New InvalidOperationException("接続が開かれていません。")
                Return m_oConn
            End Get
        End Property

        Public Sub Open()
            If m_oConn IsNot Nothing Then Throw New InvalidOperationException("接続は既に開かれています。")
            Dim sFile As String = JetSql.DataSource(ConnectionString)
            If Not IO.File.Exists(sFile) Then
                ' A missing file throws FileNotFoundException here, where the real
                ' OleDbConnection.Open raises an OleDbException, so a Catch for OleDbException
                ' does not see it.
                Throw New IO.FileNotFoundException("ファイル '" & sFile & "' が見つかりません。", sFile)
            End If
            JetSql.RegisterFunctions()
            Dim oConn As New SqliteConnection("Data Source=" & sFile)
            oConn.Open()
            m_oConn = oConn
        End Sub

        Public Sub Close()
            If m_oConn IsNot Nothing Then
                m_oConn.Close()
                m_oConn.Dispose()
                m_oConn = Nothing
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal sName As String, ByVal oValue As Object)
            ParameterName = sName
            Value = oValue
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits Collections.ObjectModel.Collection(Of OleDbParameter)

        Public Overloads Function Add(ByVal oParam As OleDbParameter) As OleDbParameter
            MyBase.Add(oParam)
            Return oParam
        End Function

        Public Function AddWithValue(ByVal sName As String, ByVal oValue As Object) As OleDbParameter
            Return Add(New OleDbParameter(sName, oValue))
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal sSql As String)
            CommandText = sSql
        End Sub

        Public Sub New(ByVal sSql As String, ByVal oConn As OleDbConnection)
            CommandText = sSql
            Connection = oConn
        End Sub

        ' Jet binds "?" markers by position, whatever the parameters' names.
        Friend Function MakeSqliteCommand() As SqliteCommand
            Dim oCmd As SqliteCommand = Connection.Sqlite.CreateCommand()
            oCmd.CommandText = JetSql.Translate(CommandText, Connection.Sqlite)
            For i As Integer = 0 To Parameters.Count - 1
                oCmd.Parameters.Add(New SqliteParameter("@p" & i, If(Parameters(i).Value, DBNull.Value)))
            Next
            Return oCmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using oCmd As SqliteCommand = MakeSqliteCommand()
                Return oCmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' This Dispose does nothing; each call makes its SQLite command and disposes it itself.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public Property SelectCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal sSql As String, ByVal oConn As OleDbConnection)
            SelectCommand = New OleDbCommand(sSql, oConn)
        End Sub

        ' Opens and closes a closed connection itself; an open one is left open.
        Public Function Fill(ByVal oDataSet As DataSet, ByVal sTable As String) As Integer
            Dim oConn As OleDbConnection = SelectCommand.Connection
            Dim bOpened As Boolean = (oConn.State = ConnectionState.Closed)
            If bOpened Then oConn.Open()
            Try
                Using oCmd As SqliteCommand = SelectCommand.MakeSqliteCommand()
                    Using oAdapter As New SqliteDataAdapter(oCmd)
                        Return oAdapter.Fill(oDataSet, sTable)
                    End Using
                End Using
            Finally
                If bOpened Then oConn.Close()
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Rewrites Jet SQL into SQLite SQL, and the Jet functions SQLite lacks.</summary>
    Friend Module JetSql

        Private m_bRegistered As Boolean

        ' "Provider=...;Data Source=C:\x\Index.mdb;Jet OLEDB:Database Password=...;" -> the file
        Friend Function DataSource(ByVal sConnectionString As String) As String
            Dim m As Match = Regex.Match(sConnectionString & "", "Data Source=([^;]*)", RegexOptions.IgnoreCase)
            If Not m.Success OrElse m.Groups(1).Value.Trim() = "" Then
                Throw New ArgumentException("接続文字列に Data Source がありません。")
            End If
            Return m.Groups(1).Value.Trim().Replace("\", "/")
        End Function

        Friend Sub RegisterFunctions()
            If m_bRegistered Then Exit Sub
            SqliteFunction.RegisterFunction(GetType(JetLeft))
            SqliteFunction.RegisterFunction(GetType(JetRight))
            SqliteFunction.RegisterFunction(GetType(JetIsNull))
            SqliteFunction.RegisterFunction(GetType(JetStr))
            SqliteFunction.RegisterFunction(GetType(JetRound))
            SqliteFunction.RegisterFunction(GetType(JetCollation))
            m_bRegistered = True
        End Sub

        Friend Function Translate(ByVal sSql As String, ByVal oConn As SqliteConnection) As String
            Dim bWrite As Boolean = Regex.IsMatch(sSql, "^\s*(INSERT|UPDATE)\b", RegexOptions.IgnoreCase)
            Dim oOut As New Text.StringBuilder
            Dim iParam As Integer = 0
            Dim iPos As Integer = 0
            ' String literals are kept as they are; only the text between them is rewritten.
            While iPos < sSql.Length
                Dim iQuote As Integer = sSql.IndexOf("'"c, iPos)
                If iQuote < 0 Then iQuote = sSql.Length
                oOut.Append(TranslatePart(sSql.Substring(iPos, iQuote - iPos), iParam, oConn))
                If iQuote >= sSql.Length Then Exit While
                Dim iEnd As Integer = iQuote + 1
                Do
                    iEnd = sSql.IndexOf("'"c, iEnd)
                    If iEnd < 0 Then iEnd = sSql.Length : Exit Do
                    If iEnd + 1 < sSql.Length AndAlso sSql(iEnd + 1) = "'"c Then
                        iEnd += 2
                    Else
                        Exit Do
                    End If
                Loop
                Dim sLiteral As String = sSql.Substring(iQuote, Math.Min(iEnd + 1, sSql.Length) - iQuote)
                ' A date and time written into a Date column is stored as Jet stores it.
                Dim dDate As DateTime
                If bWrite AndAlso sLiteral.Contains(":") AndAlso _
                    DateTime.TryParse(sLiteral.Trim("'"c), CultureInfo.CurrentCulture, DateTimeStyles.None, dDate) Then
                    sLiteral = "'" & dDate.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
                End If
                oOut.Append(sLiteral)
                iPos = iEnd + 1
            End While
            Return oOut.ToString()
        End Function

        Private Function TranslatePart(ByVal s As String, ByRef iParam As Integer, ByVal oConn As SqliteConnection) As String
            ' #date# literals
            s = Regex.Replace(s, "#([^#]*)#", AddressOf DateLiteral)
            ' positional parameters
            Dim oSb As New Text.StringBuilder
            For Each c As Char In s
                If c = "?"c Then
                    oSb.Append("@p" & iParam)
                    iParam += 1
                Else
                    oSb.Append(c)
                End If
            Next
            s = oSb.ToString()
            s = Regex.Replace(s, "\b(LEFT|RIGHT|ISNULL|STR|ROUND)\s*\(", Function(m) "JET" & m.Groups(1).Value.ToUpperInvariant() & "(", RegexOptions.IgnoreCase)
            ' Jet stores True as -1, but after this rewrite a True written here is stored as 1,
            ' and comparing a column with True matches 1, not -1.
            s = Regex.Replace(s, "\bTrue\b", "1", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bFalse\b", "0", RegexOptions.IgnoreCase)
            ' Jet's "/" is always real division (not a "/" in a quoted #date# literal made above)
            s = Regex.Replace(s, "'[^']*'|/", Function(m) If(m.Value = "/", "*1.0/", m.Value))
            s = CompareAsNumber(s)
            ' A saved query (view) named in FROM: its own FROM clause stands in its place, so the
            ' names of its tables can be used in the SELECT list and WHERE.
            s = Regex.Replace(s, "\bFROM\s+([^\s,()]+)", Function(m) ViewFrom(m, oConn), RegexOptions.IgnoreCase)
            ' Jet sorts text in the Japanese order: every ORDER BY term gets the JET collation.
            s = Regex.Replace(s, "\bORDER\s+BY\s+(.+)$", AddressOf OrderCollate, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Return s
        End Function

        Private Function OrderCollate(ByVal m As Match) As String
            Dim sTerms As New Collections.Generic.List(Of String)
            Dim iDepth As Integer = 0
            Dim iStart As Integer = 0
            Dim sList As String = m.Groups(1).Value & ","
            For i As Integer = 0 To sList.Length - 1
                If sList(i) = "("c Then iDepth += 1
                If sList(i) = ")"c Then iDepth -= 1
                If sList(i) = ","c AndAlso iDepth = 0 Then
                    sTerms.Add(Regex.Replace(sList.Substring(iStart, i - iStart), "^(.*?)(\s+(ASC|DESC))?(\s*)$", "$1 COLLATE JET$2$4", RegexOptions.IgnoreCase Or RegexOptions.Singleline))
                    iStart = i + 1
                End If
            Next
            Return "ORDER BY " & String.Join(",", sTerms)
        End Function

        Private Function DateLiteral(ByVal m As Match) As String
            Dim dDate As DateTime
            If Not DateTime.TryParse(m.Groups(1).Value, CultureInfo.CurrentCulture, DateTimeStyles.None, dDate) Then
                dDate = DateTime.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)
            End If
            If dDate.TimeOfDay = TimeSpan.Zero Then
                Return "'" & dDate.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture) & "'"
            End If
            Return "'" & dDate.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Function

        ' Jet converts a string function's result to a number when it is compared with a number.
        Private Function CompareAsNumber(ByVal s As String) As String
            Dim oRe As New Regex("\bJET(LEFT|RIGHT)\(")
            Dim iStart As Integer = 0
            Do
                Dim m As Match = oRe.Match(s, iStart)
                If Not m.Success Then Exit Do
                Dim iDepth As Integer = 0
                Dim iClose As Integer = -1
                For i As Integer = m.Index + m.Length - 1 To s.Length - 1
                    If s(i) = "("c Then iDepth += 1
                    If s(i) = ")"c Then
                        iDepth -= 1
                        If iDepth = 0 Then iClose = i : Exit For
                    End If
                Next
                If iClose < 0 Then Exit Do
                If Regex.IsMatch(s.Substring(iClose + 1), "^\s*(=|<>|<=|>=|<|>)\s*-?\d") Then
                    s = s.Substring(0, m.Index) & "CAST(" & s.Substring(m.Index, iClose + 1 - m.Index) & " AS NUMERIC)" & s.Substring(iClose + 1)
                    iStart = m.Index + 5 + m.Length
                Else
                    iStart = m.Index + m.Length
                End If
            Loop
            Return s
        End Function

        Private Function ViewFrom(ByVal m As Match, ByVal oConn As SqliteConnection) As String
            Using oCmd As SqliteCommand = oConn.CreateCommand()
                oCmd.CommandText = "SELECT sql FROM sqlite_master WHERE type='view' AND name=@name"
                oCmd.Parameters.Add(New SqliteParameter("@name", m.Groups(1).Value))
                Dim oView As Object = oCmd.ExecuteScalar()
                If oView Is Nothing OrElse IsDBNull(oView) Then Return m.Value
                Dim mFrom As Match = Regex.Match(CStr(oView), "\bFROM\b", RegexOptions.IgnoreCase)
                Return "FROM (" & CStr(oView).Substring(mFrom.Index + 4).Trim().TrimEnd(";"c) & ")"
            End Using
        End Function

        Private Function JetText(ByVal o As Object) As String
            If TypeOf o Is Double Then Return CDbl(o).ToString(CultureInfo.InvariantCulture)
            Return Convert.ToString(o, CultureInfo.InvariantCulture)
        End Function

        <SqliteFunction(Name:="JETLEFT", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Friend Class JetLeft
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                If IsDBNull(args(0)) OrElse args(0) Is Nothing Then Return DBNull.Value
                Dim s As String = JetText(args(0))
                Return s.Substring(0, Math.Min(s.Length, CInt(args(1))))
            End Function
        End Class

        <SqliteFunction(Name:="JETRIGHT", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Friend Class JetRight
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                If IsDBNull(args(0)) OrElse args(0) Is Nothing Then Return DBNull.Value
                Dim s As String = JetText(args(0))
                Dim n As Integer = Math.Min(s.Length, CInt(args(1)))
                Return s.Substring(s.Length - n)
            End Function
        End Class

        <SqliteFunction(Name:="JETISNULL", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetIsNull
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                ' Jet's IsNull gives -1 for True; this gives 1, the same value the True rewrite in
                ' TranslatePart produces.
                Return If(IsDBNull(args(0)) OrElse args(0) Is Nothing, 1, 0)
            End Function
        End Class

        ' Str(): a leading space for a number that is not negative
        <SqliteFunction(Name:="JETSTR", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetStr
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                If IsDBNull(args(0)) OrElse args(0) Is Nothing Then Return DBNull.Value
                Dim s As String = JetText(args(0))
                Return If(s.StartsWith("-"), s, " " & s)
            End Function
        End Class

        ' Round(): Jet rounds a half to the even number
        <SqliteFunction(Name:="JETROUND", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Friend Class JetRound
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                If IsDBNull(args(0)) OrElse args(0) Is Nothing Then Return DBNull.Value
                Return Math.Round(Convert.ToDouble(args(0), CultureInfo.InvariantCulture), CInt(args(1)), MidpointRounding.ToEven)
            End Function
        End Class

        ' Text in the Japanese sort order of Jet: kana in 50音 order, kanji by reading (JIS order).
        <SqliteFunction(Name:="JET", FuncType:=FunctionType.Collation)>
        Friend Class JetCollation
            Inherits SqliteFunction
            Public Overrides Function Compare(ByVal s1 As String, ByVal s2 As String) As Integer
                Return CultureInfo.GetCultureInfo("ja-JP").CompareInfo.Compare(s1, s2)
            End Function
        End Class

    End Module

End Namespace
