' Handles the main form's search buttons and its free-word keyword history. Each filter button
' first checks whether its ">" label is already in the search tree, then calls a JK* function that
' builds a condition through a MakeJoken* helper, fills dgResult through GetRecords, shows the
' rows and moves pb_iSearchTreeIndex forward only when rows were found. The handler then adds the
' label to the tree when the count is nonzero, or calls RollbackSQLHistory when it is zero. Free
' words typed in cboFreeWord are kept in the KeyIndex table: InsertKeyWord inserts a new row or
' refreshes an existing row's date, Del_KeyIndex trims the table to 20 rows and SetKeyWord reloads
' up to 20 of them into the combo. Option Strict Off allows the late-bound arithmetic on DataRow
' values used below.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports SearchTreeLib

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form


    '     2003.01.16  FreeWordキーワード検索
    Private Function JKFreeWord(ByVal iCase As Integer, ByRef sFreeWord As String) As Integer

        ' Runs a free-word search and returns the number of matching records. It returns 0 when an
        ' exception is caught, because the function value is only assigned at the end of the Try
        ' block.
        Dim iRecordsCnt As Integer

        Try
            ' The wait cursor is reset on both the normal path and the Catch path, so it never
            ' stays on after this function returns.
            Cursor = Cursors.WaitCursor

            ' Putting iCase in parentheses makes VB pass a temporary copy, so iCase cannot change
            ' here even if MakeJokenWord's parameter is ByRef; sFreeWord is passed straight
            ' through.
            Call MakeJokenWord((iCase), sFreeWord)      ' 2004.03.02

            ' This count decides three things: whether the "no data" warning is shown, whether the
            ' search tree index advances, and what the function returns.
            iRecordsCnt = GetRecords(dgResult)

            Call ShowRecords()

            ' A zero count leaves pb_iSearchTreeIndex unchanged. SetColorSearchTree is then called
            ' with that unchanged index, whichever branch ran.
            If iRecordsCnt = 0 Then
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If

            ' 2004.08.31
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            Cursor = Cursors.Default

            JKFreeWord = iRecordsCnt

        Catch oExcept As Exception

            Cursor = Cursors.Default
            ' Err is VB's legacy error object, and it is filled from the exception caught here.
            ' The message joins its number and description with a CR LF pair.
            MessageBox.Show("エラー番号：" & CStr(Err.Number) & Chr(13) & Chr(10) & Err.Description, "エラー")

        End Try


    End Function


    '         2003.02.03
    Private Sub InsertKeyWord()

        ' Records the trimmed combo text in KeyIndex. A keyword that is not yet present gets a new
        ' row with the next KeyID; a keyword already present only has its KeyDate refreshed, so
        ' this path does not store the same keyword twice.
        Dim GsConnection As New OleDbConnection
        Dim GsDataSet As New DataSet("DS_RESULT")
        Dim GsAdapter As OleDbDataAdapter
        Dim GsDataTable As DataTable
        Dim GsErrMsg As String
        Dim GsRet As String

        Try
            GsConnection.ConnectionString = CreateDBConnStr()

            ' OleDb binds ? placeholders by position, so the "?" name given to AddWithValue is
            ' only a label; the order in which parameters are added is what matters.
            Dim GsQuery$ = "SELECT KeyID "
            GsQuery = GsQuery & "FROM KeyIndex "
            GsQuery = GsQuery & "WHERE KeyWord= ?"

            GsAdapter = New OleDbDataAdapter(GsQuery, GsConnection)
            ' The same Trim is applied here and in Set_KeyDate and Set_KeyIndex, so the lookup,
            ' update and insert all use the same keyword text.
            GsAdapter.SelectCommand.Parameters.AddWithValue("?", Trim(cboFreeWord.Text))
            ' Fill opens a closed connection itself and closes it again afterwards, so the
            ' explicit Close that follows has nothing left to close.
            GsAdapter.Fill(GsDataSet, "t_DataSet")
            GsDataTable = GsDataSet.Tables("t_DataSet")
            GsConnection.Close()

            'GsDataTable.Rows.Countで、
            '該当行の数を返します。

            '該当なし 
            If GsDataTable.Rows.Count = 0 Then
                ' GsErrMsg is passed ByRef, so on failure the setter leaves the error description
                ' in it for the message below.
                GsRet = Set_KeyIndex(GsErrMsg)
            Else
                GsRet = Set_KeyDate(GsErrMsg)
            End If
            ' On success both setters return sErrMsg as it was passed in, and here that is an
            ' unassigned String. VB's <> treats Nothing as equal to "", so success shows no
            ' message. On failure they return the Err number as text.
            If GsRet <> "" Then
                MessageBox.Show("(InsertKeyWord)エラー番号：" & GsRet & Chr(13) & Chr(10) & GsErrMsg, "エラー")
            End If
        Catch oExcept As Exception
            MessageBox.Show("(GetDataTable)エラー番号：" & CStr(Err.Number) _
                    & Chr(13) & Chr(10) & Err.Description, "エラー")

        End Try

    End Sub


    '         2003.02.03
    '               KeyIndex 今の時刻をセット
    Public Function Set_KeyDate(ByRef sErrMsg As String) As String

        ' Sets KeyDate to the current time for the KeyIndex row whose KeyWord equals the trimmed
        ' combo text. On success it returns sErrMsg unchanged; on failure it returns the Err
        ' number as a string and puts the description into sErrMsg.
        Dim GsSQL As String
        Dim GsConnection As New OleDbConnection
        Dim GsCommand As OleDbCommand

        Dim GsStr As String

        Try

            GsSQL = "UPDATE KeyIndex "
            ' The timestamp is written into the SQL text as a quoted literal built with
            ' Format(Now, ""), while the keyword is bound through the ? parameter.
            GsSQL = GsSQL & "SET KeyDate = '" & Format(Now, "") & "' "
            GsSQL = GsSQL & "WHERE KeyWord = ?"

            GsConnection.ConnectionString = CreateDBConnStr()
            ' ExecuteNonQuery needs an open connection, unlike Fill, so the connection is opened
            ' explicitly here.
            GsConnection.Open()

            GsCommand = New OleDbCommand(GsSQL, GsConnection)
            GsCommand.Parameters.AddWithValue("?", Trim(cboFreeWord.Text))
            GsCommand.ExecuteNonQuery()
            GsConnection.Close()
            Return sErrMsg

        Catch oExcept As Exception

            ' Closing in the Catch block releases the connection when the UPDATE fails; Close on a
            ' connection that never opened does nothing.
            GsConnection.Close()
            GsStr = CStr(Err.Number)
            sErrMsg = Err.Description
            Return GsStr

        End Try

    End Function

    '         2003.02.03
    '               KeyIndex 最小もしくは空いているKeyIDを取得
    Public Function Set_KeyIndex(ByRef sErrMsg As String) As String

        ' Inserts a new KeyIndex row for the trimmed combo text, using the next free-from-the-top
        ' KeyID and the current time. Its return convention matches Set_KeyDate.
        Dim GsSQL As String
        Dim GsConnection As New OleDbConnection
        Dim GsCommand As OleDbCommand

        Dim GsKEYID As Integer
        Dim GsStr As String

        Try
            ' The new ID is the current maximum plus one. For example, with IDs 3 and 7 present
            ' the new row gets 8, and with an empty table it gets 1; IDs below the maximum that
            ' were freed by Del_KeyIndex are not picked.
            GsKEYID = Get_MaxKeyID()

            GsSQL = "INSERT INTO KeyIndex "
            ' The INSERT has no column list, so the values must follow the table's column order,
            ' here ID, keyword and date. Only the keyword is parameterised.
            GsSQL = GsSQL & "VALUES(" & CStr(GsKEYID) & ",?,'" & Format(Now, "") & "')"

            GsConnection.ConnectionString = CreateDBConnStr()
            GsConnection.Open()

            GsCommand = New OleDbCommand(GsSQL, GsConnection)
            GsCommand.Parameters.AddWithValue("?", Trim(cboFreeWord.Text))
            GsCommand.ExecuteNonQuery()
            GsConnection.Close()
            Return sErrMsg

        Catch oExcept As Exception

            GsConnection.Close()
            GsStr = CStr(Err.Number)
            sErrMsg = Err.Description
            Return GsStr

        End Try

    End Function


    '         2003.02.03
    '               KeyIndex 最小もしくは空いているKeyIDを取得
    Public Function Get_MaxKeyID() As Integer

        ' Returns one more than the largest KeyID in KeyIndex. If an exception is caught, it shows
        ' a message and falls through, returning Integer's default of 0.
        Dim GsConnection As New OleDbConnection
        Dim GsDataSet As New DataSet("DS_RESULT")
        Dim GsAdapter As OleDbDataAdapter
        Dim GsDataTable As DataTable

        Try
            GsConnection.ConnectionString = CreateDBConnStr()

            ' MAX over an empty table still returns one row, whose single value is DBNull, so
            ' Rows(0) below exists even when KeyIndex is empty.
            Dim GsQuery$ = "SELECT MAX(KeyID) "
            GsQuery = GsQuery & "FROM KeyIndex "

            GsAdapter = New OleDbDataAdapter(GsQuery, GsConnection)
            GsAdapter.Fill(GsDataSet, "t_DataSet")
            GsDataTable = GsDataSet.Tables("t_DataSet")
            GsConnection.Close()

            ' Concatenating DBNull with "" gives "", so the empty-table case returns 1.
            If GsDataTable.Rows(0).Item(0) & "" = "" Then
                Return 1
            Else
                ' This addition is late-bound under Option Strict Off. For example, a stored
                ' maximum of 12 yields 13.
                Return (GsDataTable.Rows(0)(0) + 1)
            End If

        Catch oExcept As Exception
            MessageBox.Show("(GetDataTable)エラー番号：" & CStr(Err.Number) _
                    & Chr(13) & Chr(10) & Err.Description, "エラー")

        End Try


    End Function

    '         2003.02.03
    '              キーワードを削除
    Private Function Del_KeyIndex(ByRef sErrMsg As String) As String

        ' Cuts KeyIndex down to its 20 most recent rows by deleting from the oldest KeyDate
        ' upward. It returns "" on success, or the Err number with the description in sErrMsg on
        ' failure.
        Dim GsSQL As String

        Dim GsDataRow As DataRow
        Dim GsConnection As New OleDbConnection
        Dim GsCommand As OleDbCommand
        Dim GsDataSet As New DataSet("DS_RESULT")
        Dim GsAdapter As OleDbDataAdapter
        Dim GsDataTable As DataTable

        Dim iCnt As Integer
        Dim iRowCount As Integer

        Dim GsStr As String

        Try

            ' Starting GsStr as "" gives the success result the same empty-string meaning that
            ' InsertKeyWord checks for.
            GsStr = ""

            GsConnection.ConnectionString = CreateDBConnStr()
            ' The connection is opened once and kept open across Fill and every DELETE. Fill
            ' leaves a connection it did not open still open.
            GsConnection.Open()
            Dim GsQuery$ = "SELECT KeyID "
            GsQuery = GsQuery & "FROM KeyIndex "
            ' Sorting by KeyDate in ascending order puts the oldest keywords first, so they are
            ' the ones deleted.
            GsQuery = GsQuery & "ORDER BY KeyDate"

            GsAdapter = New OleDbDataAdapter(GsQuery, GsConnection)
            GsAdapter.Fill(GsDataSet, "t_DataSet")
            GsDataTable = GsDataSet.Tables("t_DataSet")

            iRowCount = GsDataTable.Rows.Count

            ' With 20 rows or fewer nothing is deleted. This guard is what makes the Do…Loop
            ' While, which only tests its condition at the bottom, safe on its first pass.
            If iRowCount > 20 Then
                iCnt = 0
                Do

                    ' The DataTable is an in-memory snapshot and the DELETEs do not change it, so
                    ' iCnt keeps indexing the original oldest-first order.
                    GsDataRow = GsDataTable.Rows(iCnt)

                    GsQuery = "DELETE FROM KeyIndex WHERE KeyID = ?"
                    GsCommand = New OleDbCommand(GsQuery, GsConnection)
                    GsCommand.Parameters.AddWithValue("?", GsDataRow(0))
                    GsCommand.ExecuteNonQuery()

                    ' For example, with 23 rows the loop deletes rows 0, 1 and 2, which are the
                    ' three oldest, and stops when iRowCount reaches 20.
                    iRowCount = iRowCount - 1
                    iCnt = iCnt + 1

                Loop While iRowCount > 20

            End If

            GsConnection.Close()
            Return GsStr

        Catch oExcept As Exception

            GsConnection.Close()
            GsStr = CStr(Err.Number)
            sErrMsg = Err.Description
            Return GsStr

        End Try


    End Function
    '         2003.02.03
    '               最新数件のキーワードをセット
    Private Sub SetKeyWord()

        ' Refills cboFreeWord from KeyIndex with at most 20 keywords. They are sorted newest first
        ' when rdoHidukeJun is checked, and by keyword otherwise.
        Dim GsConnection As New OleDbConnection
        Dim GsDataSet As New DataSet("DS_RESULT")
        Dim GsAdapter As OleDbDataAdapter
        Dim GsDataTable As DataTable

        Dim GsDataRow As DataRow

        Dim iCnt As Integer
        Dim iRowCount As Integer

        Try

            ' When pb_sIndexFilePath is still Nothing, SetDBFileName runs first, so it always
            ' comes before CreateDBConnStr is called.
            If IsNothing(pb_sIndexFilePath) Then
                Call SetDBFileName()
            End If


            GsConnection.ConnectionString = CreateDBConnStr()

            Dim GsQuery$ = "SELECT KeyWord "
            GsQuery = GsQuery & "FROM KeyIndex "

            If rdoHidukeJun.Checked = True Then
                GsQuery = GsQuery & "ORDER BY KeyDate DESC"
            Else
                GsQuery = GsQuery & "ORDER BY KeyWord"
            End If

            GsAdapter = New OleDbDataAdapter(GsQuery, GsConnection)
            GsAdapter.Fill(GsDataSet, "t_KeyWord")
            GsDataTable = GsDataSet.Tables("t_KeyWord")

            iRowCount = GsDataTable.Rows.Count

            ' The list is cleared before filling because this method runs again on every ordering
            ' change; without the clear, entries would be appended a second time.
            cboFreeWord.Items.Clear()

            If iRowCount > 0 Then
                For iCnt = 0 To iRowCount - 1

                    GsDataRow = GsDataTable.Rows(iCnt)

                    cboFreeWord.Items.Add(GsDataRow(0))

                    '   件数は２０件に制限する
                    If iCnt = 19 Then
                        Exit For
                    End If

                Next
            End If

            GsConnection.Close()

        Catch oExcept As Exception
            MessageBox.Show("(SetKeyWord)エラー番号：" & CStr(Err.Number) _
                    & Chr(13) & Chr(10) & Err.Description, "エラー")

        End Try

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a button is checked and when it is unchecked. SetKeyWord
    ''' reads rdoHidukeJun.Checked itself, so every call reloads the list with the current choice.
    ''' </summary>
    Private Sub rdoHidukeJun_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoHidukeJun.CheckedChanged

        Call SetKeyWord()

    End Sub

    Private Sub rdo50OnJun_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdo50OnJun.CheckedChanged

        ' Same reload as the handler above, so a change on either ordering button refreshes the
        ' keyword list.
        Call SetKeyWord()

    End Sub

    Private Sub btnJKNendo2007_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKNendo2007.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：年度検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "2007年度"

        ' JKNendo plays Click4.wav again, so the 2004–2007 buttons play it twice while the
        ' 2000–2003 buttons play it once.
        Call PlaySound("Click4.wav")

        ' A filter whose label is already in the search tree is not applied again. The check runs
        ' before any query.
        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' A zero result means either no rows or an exception caught inside JKNendo. In both cases
        ' RollbackSQLHistory is called and nothing is added to the tree.
        If JKNendo(2007) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKNendo2006_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKNendo2006.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：年度検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "2006年度"

        Call PlaySound("Click4.wav")

        ' Same flow as the 2007 handler, with 2006 as both the year argument and the label.
        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        If JKNendo(2006) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKNendo2005_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKNendo2005.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：年度検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "2005年度"

        Call PlaySound("Click4.wav")

        ' The label ">2005年度" must match exactly for the duplicate check to stop the search.
        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        If JKNendo(2005) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKNendo2004_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKNendo2004.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：年度検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "2004年度"

        Call PlaySound("Click4.wav")

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' The year is passed to JKNendo as a plain integer and reaches MakeJokenNendo unchanged.
        If JKNendo(2004) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKNendo2003_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKNendo2003.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：年度検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "2003年度"

        ' This handler has no sound call of its own; the click sound comes only from JKNendo.
        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        If JKNendo(2003) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If

    End Sub

    Private Sub btnJKNendo2002_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKNendo2002.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：年度検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "2002年度"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' Same duplicate check, search, then add-or-rollback sequence, for 2002.
        If JKNendo(2002) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKNendo2001_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKNendo2001.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：年度検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "2001年度"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' Same sequence for 2001; only the year and the label differ.
        If JKNendo(2001) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKNendo2000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKNendo2000.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：年度検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "2000年度"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' Same sequence for 2000.
        If JKNendo(2000) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Function JKNendo(ByVal iYear As Integer) As Integer
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：年度検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim iRecordsCnt As Integer

        ' Sets up a year filter through MakeJokenNendo and returns the record count. A caught
        ' exception shows its number and description, then returns 0, which makes the caller roll
        ' back.
        Try
            DelFocus()
            Call PlaySound("Click4.wav")

            Cursor = Cursors.WaitCursor

            ' The year arrives exactly as the handler passed it, for example 2005.
            Call MakeJokenNendo(iYear)

            iRecordsCnt = GetRecords(dgResult)

            Call ShowRecords()

            If iRecordsCnt = 0 Then
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If

            ' 2004.08.31
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            Cursor = Cursors.Default

            JKNendo = iRecordsCnt

        Catch oExcept As Exception

            Cursor = Cursors.Default
            MessageBox.Show("エラー番号：" & CStr(Err.Number) & Chr(13) & Chr(10) & Err.Description, "エラー")

        End Try
    End Function

    Private Sub btnJKKousyuSiritu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKKousyuSiritu.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：高校種類検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "私立"

        ' The type codes used by the four buttons are 1 for 私立, 0 for センター, 2 for 国立 and 3 for 公立;
        ' MakeJokenKousyu turns a code into the condition.
        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        If JKKousyu(1) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKKousyuCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKKousyuCenter.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：高校種類検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "センター"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' Passing 0 selects the センター condition.
        If JKKousyu(0) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKKousyuKokuritu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKKousyuKokuritu.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：高校種類検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "国立"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' Passing 2 selects the 国立 condition.
        If JKKousyu(2) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKKousyuKouritu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKKousyuKouritu.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：高校種類検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "公立"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' Passing 3 selects the 公立 condition.
        If JKKousyu(3) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Function JKKousyu(ByVal iKousyuCode As Integer) As Integer
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：高校種類検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim iRecordsCnt As Integer

        ' Works like JKNendo but filters by school-type code. Its Catch only restores the cursor
        ' and shows no message, so a failure reaches the caller silently as 0 and leads to a
        ' rollback.
        Try
            DelFocus()
            Call PlaySound("Click4.wav")

            Cursor = Cursors.WaitCursor

            Call MakeJokenKousyu(iKousyuCode)

            iRecordsCnt = GetRecords(dgResult)

            Call ShowRecords()

            If iRecordsCnt = 0 Then
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If

            ' 2004.08.31
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            Cursor = Cursors.Default

            JKKousyu = iRecordsCnt

        Catch oExcept As Exception

            Cursor = Cursors.Default

        End Try
    End Function

    Private Sub btnJKHensyuAri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKHensyuAri.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：編集有無検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "編集あり"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' The Boolean argument selects the JKKousyu overload declared with a Boolean parameter,
        ' which filters on the edit flag through MakeJokenHensyuUmu rather than on a school-type
        ' code.
        If JKKousyu(True) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKHensyuNasi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKHensyuNasi.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：編集有無検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "編集なし"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' False goes to the same Boolean overload and selects the "編集なし" condition.
        If JKKousyu(False) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Function JKKousyu(ByVal bUmu As Boolean) As Integer
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：編集有無検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim iRecordsCnt As Integer

        ' Overloads the Integer version by parameter type alone. It differs only in calling
        ' MakeJokenHensyuUmu, and it also returns 0 silently when an exception is caught.
        Try
            DelFocus()
            Call PlaySound("Click4.wav")

            Cursor = Cursors.WaitCursor

            Call MakeJokenHensyuUmu(bUmu)

            iRecordsCnt = GetRecords(dgResult)

            Call ShowRecords()

            If iRecordsCnt = 0 Then
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If

            ' 2004.08.31
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            Cursor = Cursors.Default

            JKKousyu = iRecordsCnt

        Catch oExcept As Exception

            Cursor = Cursors.Default

        End Try
    End Function

    Private Sub btnJKKaitouAri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKKaitouAri.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：解答有無検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "解答あり"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' True asks JKKaitou for records that have an answer; the label ">解答あり" is added only if
        ' at least one row came back.
        If JKKaitou(True) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKKaitouNasi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKKaitouNasi.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：解答有無検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "解答なし"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' False selects the records without an answer.
        If JKKaitou(False) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Function JKKaitou(ByVal bUmu As Boolean) As Integer
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：解答有無検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim iRecordsCnt As Integer

        ' Same search sequence as the other JK* functions, with MakeJokenKaitouUmu building the
        ' condition. A caught exception restores the cursor and returns 0.
        Try
            DelFocus()
            Call PlaySound("Click4.wav")

            Cursor = Cursors.WaitCursor

            Call MakeJokenKaitouUmu(bUmu)

            iRecordsCnt = GetRecords(dgResult)

            Call ShowRecords()

            If iRecordsCnt = 0 Then
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If

            ' 2004.08.31
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            Cursor = Cursors.Default

            JKKaitou = iRecordsCnt

        Catch oExcept As Exception

            Cursor = Cursors.Default

        End Try
    End Function

    Private Sub btnJKMemoAri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKMemoAri.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：ユーザーメモ有無検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "メモあり"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' True selects records that have a user memo.
        If JKMemo(True) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Sub btnJKMemoNasi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKMemoNasi.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：ユーザーメモ有無検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim sJKMsg As String = "メモなし"

        If IsExistSearchTree(">" & sJKMsg) Then
            Exit Sub
        End If

        ' False selects records without a user memo.
        If JKMemo(False) <> 0 Then
            Call AddSearchTree(">" & sJKMsg)
        Else
            Call RollbackSQLHistory()
        End If
    End Sub

    Private Function JKMemo(ByVal bUmu As Boolean) As Integer
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：ユーザーメモ有無検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim iRecordsCnt As Integer

        ' Same search sequence, using MakeJokenMemoUmu. A caught exception returns 0 without a
        ' message.
        Try

            DelFocus()
            Call PlaySound("Click4.wav")

            Cursor = Cursors.WaitCursor

            Call MakeJokenMemoUmu(bUmu)

            iRecordsCnt = GetRecords(dgResult)

            Call ShowRecords()

            If iRecordsCnt = 0 Then
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If

            ' 2004.08.31
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            Cursor = Cursors.Default

            JKMemo = iRecordsCnt

        Catch oExcept As Exception

            Cursor = Cursors.Default

        End Try
    End Function

    Private Sub btnJKGakubu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKGakubu.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：学部検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If cmbJKKeitou.Text <> "" Then

            ' Nothing happens while cmbJKKeitou is empty. When only cmbJKKeitou is filled, the
            ' search uses bFlag True and the tree label comes from cmbJKKeitou. When cmbJKBunya is
            ' also filled, it uses bFlag False and the label comes from cmbJKBunya instead.
            If cmbJKBunya.Text = "" Then
                If IsExistSearchTree(">" & cmbJKKeitou.Text) Then
                    Exit Sub
                End If

                If JKGakubu(True) <> 0 Then
                    Call AddSearchTree(">" & cmbJKKeitou.Text)
                Else
                    Call RollbackSQLHistory()
                End If

            Else
                If IsExistSearchTree(">" & cmbJKBunya.Text) Then
                    Exit Sub
                End If

                If JKGakubu(False) <> 0 Then
                    Call AddSearchTree(">" & cmbJKBunya.Text)
                Else
                    Call RollbackSQLHistory()
                End If

            End If

        End If
    End Sub

    Private Function JKGakubu(ByVal bFlag As Boolean) As Integer
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '　処理概要   ：学部検索クリック時処理
        '     変更履歴 ： 2003.01.16  FreeWordキーワード検索
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim iRecordsCnt As Integer
        Dim GsRecords As DataTable

        ' Builds a faculty condition from a lookup table, then runs the same search sequence as
        ' the other JK* functions. A caught exception returns 0 silently.
        Try
            DelFocus()
            Call PlaySound("Click4.wav")

            Cursor = Cursors.WaitCursor

            ' bFlag reaches both GetKeitouCode and MakeJokenGakubu, so the code lookup and the
            ' condition builder work from the same choice of level. The DataTable that
            ' GetDataTable returns is handed straight to MakeJokenGakubu.
            GsRecords = GetDataTable(GetKeitouCode(bFlag))

            Call MakeJokenGakubu(GsRecords, bFlag)

            iRecordsCnt = GetRecords(dgResult)

            Call ShowRecords()

            If iRecordsCnt = 0 Then
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If

            ' 2004.08.31
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            Cursor = Cursors.Default

            JKGakubu = iRecordsCnt

        Catch oExcept As Exception

            Cursor = Cursors.Default

        End Try
    End Function

End Class
