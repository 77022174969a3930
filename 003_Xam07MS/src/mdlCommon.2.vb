' Builds a search condition step by step in the shared string pb_sSQLstringWhere, keeps a history
' of whole search statements, edits rows of a grid's bound table, and reads, renames and deletes
' entries of the TestLogIndex table through OleDb. Each MakeJoken* routine adds one parenthesised
' condition to pb_sSQLstringWhere, joined by AND to whatever is already there, and then calls
' MakeBaseSQL. Successive calls therefore narrow the search. AddSQLhistory saves pb_sSQLstring at
' position pb_iSearchTreeIndex + 1. RollbackSQLHistory restores the entry at pb_iSearchTreeIndex
' and uses SetWhereHistory to rebuild pb_sSQLstringWhere from it, so later MakeJoken* calls
' continue from the restored state. The history routines return an empty string on success, or the
' error number with the description in sErrMsg.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Math

Partial Module mdlCommon

#Region "変数"


#End Region

#Region "SQL 文字列組立関連"
    '------------------------------------------------------------------------------------------------------
    '   名称：地域での検索SQL文組立関数
    '   機能：検索地域を取得する
    '   引数：T_Chiiki - 検索地域
    '　　  ：bFlag    - True:関西・関東   False:大学
    '------------------------------------------------------------------------------------------------------
    Public Sub MakeJokenChiiki(ByVal T_Chiiki As DataTable, _
                               ByVal bFlag As Boolean)

        ' The AND separator is added only when earlier conditions exist, so the first condition of
        ' a search starts the string cleanly and every later one narrows it.
        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "
        End If

        ' Only the first cell of the first row of T_Chiiki is used, and it is inserted without
        ' quotes. With bFlag True, the second-to-last character of PrefCode is compared with the
        ' first character of that cell. For PrefCode "1234", RIGHT(...,2) gives "34" and
        ' LEFT(...,1) gives "3". With bFlag False, the whole PrefCode must equal the cell. An
        ' empty table raises an error here.
        If bFlag Then
            pb_sSQLstringWhere = pb_sSQLstringWhere & "LEFT(RIGHT(PrefIndex.PrefCode,2),1) = " & Left(T_Chiiki.Rows(0).Item(0), 1)
        Else
            pb_sSQLstringWhere = pb_sSQLstringWhere & "PrefIndex.PrefCode = " & T_Chiiki.Rows(0).Item(0)
        End If

        ' MakeBaseSQL runs after the condition is appended, so whatever it builds sees the
        ' condition just added.
        MakeBaseSQL()

    End Sub

    '------------------------------------------------------------------------------------------------------
    '   名称：日程での検索SQL文組立関数
    '   機能：検索日程を取得する
    '   引数：iNittei - 検索日程
    '------------------------------------------------------------------------------------------------------
    Public Sub MakeJokenNittei(ByVal iNittei As Integer)

        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "
        End If

        ' LEFT(...,2) compares the first two characters of NitteiInfo with the number followed by
        ' a slash. That value is two characters long only for a single digit: iNittei 3 gives '3/'
        ' and matches NitteiInfo values beginning "3/".
        pb_sSQLstringWhere = pb_sSQLstringWhere _
                              & "LEFT(FileIndex.NitteiInfo,2) = '" _
                              & CStr(iNittei) & "/'"

        MakeBaseSQL()

    End Sub

    '------------------------------------------------------------------------------------------------------
    '   名称：方式での検索SQL文組立関数
    '   機能：検索方式を取得する
    '   引数：sHoushiki - 検索方式
    '------------------------------------------------------------------------------------------------------
    Public Sub MakeJokenHoushiki(ByVal sHoushiki As String)

        Dim sHoushiki_ZEN As String

        '--------------ハンカク 　→　ゼンカク--------------
        If sHoushiki = "A" Then
            sHoushiki_ZEN = "Ａ"
        ElseIf sHoushiki = "B" Then
            sHoushiki_ZEN = "Ｂ"
        ElseIf sHoushiki = "C" Then
            sHoushiki_ZEN = "Ｃ"
        End If

        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "
        End If

        ' The two LIKE tests on NitteiInfo and the two on GakubuInfo are ORed together. The whole
        ' group sits inside an outer pair of parentheses so the ORs stay inside one term of the
        ' AND chain.
        pb_sSQLstringWhere = pb_sSQLstringWhere _
                              & "((" _
                              & "FileIndex.NitteiInfo" _
                              & " LIKE '%" _
                              & sHoushiki & "%'" _
                              & " OR " _
                              & "FileIndex.NitteiInfo" _
                              & " LIKE '%" _
                              & sHoushiki_ZEN & "%') OR "

        pb_sSQLstringWhere = pb_sSQLstringWhere _
                              & "(" _
                              & "FileIndex.GakubuInfo" _
                              & " LIKE '%" _
                              & sHoushiki & "%'" _
                              & " OR " _
                              & "FileIndex.GakubuInfo" _
                              & " LIKE '%" _
                              & sHoushiki_ZEN & "%'))"

        MakeBaseSQL()

    End Sub


    '------------------------------------------------------------------------------------------------------
    '   名称：追加レベルでの検索SQL文組立関数
    '   機能：追加レベルを取得する
    '   引数：iTerm
    '------------------------------------------------------------------------------------------------------
    Public Sub MakeJokenTerm(ByVal iTerm As Integer)
        ' Five spellings of the same term (kanji, half-width digit, full-width digit, kanji
        ' numeral, Roman numeral) are searched so that differently written source text still
        ' matches.
        Dim sTerm(4) As String

        ' Only iTerm 1 selects the first set of spellings; any other value selects the second set.
        If iTerm = 1 Then
            sTerm(0) = "前期"
            sTerm(1) = "1次"
            sTerm(2) = "１次"
            sTerm(3) = "一次"
            sTerm(4) = "Ⅰ期"
        Else
            sTerm(0) = "後期"
            sTerm(1) = "2次"
            sTerm(2) = "２次"
            sTerm(3) = "二次"
            sTerm(4) = "Ⅱ期"
        End If

        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "
        End If

        ' The result is ten LIKE tests: five spellings on NitteiInfo ORed with the same five on
        ' GakubuInfo. The double opening parenthesis here and the double closing one at the end
        ' make the whole group a single AND term.
        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                "((" & "FileIndex.NitteiInfo" & " LIKE '%" & _
                                        sTerm(0) & "%'" & " OR "

        pb_sSQLstringWhere = pb_sSQLstringWhere & "FileIndex.NitteiInfo" & " LIKE '%" & _
                                        sTerm(1) & "%'" & " OR "
        pb_sSQLstringWhere = pb_sSQLstringWhere & "FileIndex.NitteiInfo" & " LIKE '%" & _
                                        sTerm(2) & "%'" & " OR "
        pb_sSQLstringWhere = pb_sSQLstringWhere & "FileIndex.NitteiInfo" & " LIKE '%" & _
                                        sTerm(3) & "%'" & " OR "
        pb_sSQLstringWhere = pb_sSQLstringWhere & "FileIndex.NitteiInfo" & " LIKE '%" & _
                                        sTerm(4) & "%') OR "

        pb_sSQLstringWhere = pb_sSQLstringWhere & "(" & "FileIndex.GakubuInfo" & " LIKE '%" & _
                                        sTerm(0) & "%'" & " OR "

        pb_sSQLstringWhere = pb_sSQLstringWhere & "FileIndex.GakubuInfo" & " LIKE '%" & _
                                        sTerm(1) & "%'" & " OR "
        pb_sSQLstringWhere = pb_sSQLstringWhere & "FileIndex.GakubuInfo" & " LIKE '%" & _
                                        sTerm(2) & "%'" & " OR "
        pb_sSQLstringWhere = pb_sSQLstringWhere & "FileIndex.GakubuInfo" & " LIKE '%" & _
                                        sTerm(3) & "%'" & " OR "
        pb_sSQLstringWhere = pb_sSQLstringWhere & "FileIndex.GakubuInfo" & " LIKE '%" & _
                                        sTerm(4) & "%'))"

        MakeBaseSQL()

    End Sub

    '------------------------------------------------------------------------------------------------------
    '   名称：分類での検索SQL文組立関数
    '   機能：検索分類を取得する
    '   引数：sCode - 検索分類
    '　　　：iCase - 検索レベル
    '       ：bNot　- 検索スタイル
    '------------------------------------------------------------------------------------------------------
    Public Sub MakeJokenBunrui(ByRef sCode() As String, _
                               ByRef iCase As Integer, ByRef bNot As Boolean)
        ' The codes in sCode are ORed with one another, and the whole group is ANDed to the
        ' existing condition. When bNot is True, NOT is placed in front, so the group then
        ' excludes matching rows.
        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "
        End If

        Dim iLeftCount As Integer = 2
        Dim iLeftCount_2 As Integer = 3
        Dim iCount As Integer
        Dim sRight_00 As String = "00"
        Dim sRight_0 As String = "0"

        ' For a single code there is no outer parenthesis. NOT then applies to that code's own
        ' parenthesised group, which MakeJokenBunrui2 or the branches below always open and close.
        If bNot Then
            pb_sSQLstringWhere = pb_sSQLstringWhere & " NOT"
        End If
        ' Outer parentheses are added only when the array holds more than one code (UBound above
        ' 0), so the ORed codes bind together under AND and NOT.
        If 0 < UBound(sCode) Then
            pb_sSQLstringWhere = pb_sSQLstringWhere & "("
        End If

        '--------検索条件のセット--------
        For iCount = LBound(sCode) To UBound(sCode)

            ' Codes are treated as four-character strings, and each is inserted without quotes.
            ' The iCase value sets how much of a code is significant. Case 3 always compares whole
            ' codes.
            Select Case iCase
                Case 1
                    ' In case 1, a code ending in "00" stands for its whole group. Any of the
                    ' eight Bunrui columns whose first two characters match is accepted: "1200"
                    ' gives LEFT(MainIndex.Bunrui1,2)=12. Other codes fall through to an exact
                    ' match.
                    If Right(sCode(iCount), 4 - iLeftCount) = sRight_00 Then
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "(" & "(NOT ISNULL(MainIndex.Bunrui1))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui1," & iLeftCount & ")" & "=" & Left(sCode(iCount), iLeftCount)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui2))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui2," & iLeftCount & ")" & "=" & Left(sCode(iCount), iLeftCount)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui3))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui3," & iLeftCount & ")" & "=" & Left(sCode(iCount), iLeftCount)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui4))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui4," & iLeftCount & ")" & "=" & Left(sCode(iCount), iLeftCount)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui5))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui5," & iLeftCount & ")" & "=" & Left(sCode(iCount), iLeftCount)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui6))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui6," & iLeftCount & ")" & "=" & Left(sCode(iCount), iLeftCount)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui7))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui7," & iLeftCount & ")" & "=" & Left(sCode(iCount), iLeftCount)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui8))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui8," & iLeftCount & ")" & "=" & Left(sCode(iCount), iLeftCount) & ")"
                    Else
                        Call MakeJokenBunrui2(sCode(iCount))
                    End If
                Case 2
                    ' In case 2, a code ending in "0" matches on its first three characters:
                    ' "1230" gives LEFT(MainIndex.Bunrui1,3)=123. Otherwise the exact code is
                    ' required.
                    If Right(sCode(iCount), 4 - iLeftCount_2) = sRight_0 Then
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "(" & "(NOT ISNULL(MainIndex.Bunrui1))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui1," & iLeftCount_2 & ")" & "=" & Left(sCode(iCount), iLeftCount_2)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui2))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui2," & iLeftCount_2 & ")" & "=" & Left(sCode(iCount), iLeftCount_2)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui3))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui3," & iLeftCount_2 & ")" & "=" & Left(sCode(iCount), iLeftCount_2)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui4))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui4," & iLeftCount_2 & ")" & "=" & Left(sCode(iCount), iLeftCount_2)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui5))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui5," & iLeftCount_2 & ")" & "=" & Left(sCode(iCount), iLeftCount_2)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui6))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui6," & iLeftCount_2 & ")" & "=" & Left(sCode(iCount), iLeftCount_2)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui7))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui7," & iLeftCount_2 & ")" & "=" & Left(sCode(iCount), iLeftCount_2)
                        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui8))" & "AND " & _
                                        "LEFT(MainIndex.Bunrui8," & iLeftCount_2 & ")" & "=" & Left(sCode(iCount), iLeftCount_2) & ")"
                    Else
                        Call MakeJokenBunrui2(sCode(iCount))
                    End If
                Case 3
                    Call MakeJokenBunrui2(sCode(iCount))
            End Select


            ' "OR" is written between codes but not after the last one. No spaces are needed,
            ' because each code's group begins and ends with a parenthesis.
            If iCount < UBound(sCode) Then
                pb_sSQLstringWhere = pb_sSQLstringWhere & "OR"
            End If
        Next iCount

        ' This closes the parenthesis opened above for the multi-code case, keeping the
        ' parentheses balanced.
        If 0 < UBound(sCode) Then
            pb_sSQLstringWhere = pb_sSQLstringWhere & ")"
        End If

        MakeBaseSQL()
    End Sub

    '　検索分類用の条件式の追記をする関数
    Private Sub MakeJokenBunrui2(ByRef sCode As String)

        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "(" & "(NOT ISNULL(MainIndex.Bunrui1))" & "AND " & _
                                        "MainIndex.Bunrui1" & "=" & sCode
        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui2))" & "AND " & _
                                        "MainIndex.Bunrui2" & "=" & sCode
        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui3))" & "AND " & _
                                        "MainIndex.Bunrui3" & "=" & sCode
        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui4))" & "AND " & _
                                        "MainIndex.Bunrui4" & "=" & sCode
        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui5))" & "AND " & _
                                        "MainIndex.Bunrui5" & "=" & sCode
        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui6))" & "AND " & _
                                        "MainIndex.Bunrui6" & "=" & sCode
        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui7))" & "AND " & _
                                        "MainIndex.Bunrui7" & "=" & sCode
        pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        " " & "OR" & "(NOT ISNULL(MainIndex.Bunrui8))" & "AND " & _
                                        "MainIndex.Bunrui8" & "=" & sCode & ")"
    End Sub

    '------------------------------------------------------------------------------------------------------
    '   名称：キーワードでの検索SQL文組立関数（１次関数）
    '   機能：検索キーワードを取得する
    '   引数：iCase - 検索対象
    '       ：sFreeWord - 検索キーワード
    '------------------------------------------------------------------------------------------------------
    Public Sub MakeJokenWord(ByVal iCase As Integer, ByVal sFreeWord As String)

        ' As in the other builders, the keyword condition is ANDed onto any existing one.
        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere = pb_sSQLstringWhere & " AND "
        End If

        ' Single quotes are doubled so a quote in the keyword stays inside the LIKE literal. For
        ' example, O'Neil becomes O''Neil.
        sFreeWord = Replace(sFreeWord, "'", "''")

        ' The iCase value picks which text columns are searched. Case 1 searches the two memo
        ' columns, case 2 the entrance and faculty information, and case 3 the exam text. Case 4
        ' searches the category names under the aliases BunruiIndex through BunruiIndex_7, so the
        ' query using this condition must expose all eight aliases.
        Select Case iCase
            Case 1
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "(MainIndex.MainMemo LIKE '%" & sFreeWord & "%' OR " & _
                                        "MainIndex.ExtraMemo LIKE '%" & sFreeWord & "%')"
            Case 2
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "(FileIndex.NyushiInfo LIKE '%" & sFreeWord & "%' OR " & _
                                        "FileIndex.GakubuInfo LIKE '%" & sFreeWord & "%')"
            Case 3
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "MainIndex.ExamText LIKE '%" & sFreeWord & "%'"
            Case 4
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "(BunruiIndex.BunruiName" & " LIKE '%" & sFreeWord & "%' OR "
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "BunruiIndex_1.BunruiName" & " LIKE '%" & sFreeWord & "%' OR "
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "BunruiIndex_2.BunruiName" & " LIKE '%" & sFreeWord & "%' OR "
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "BunruiIndex_3.BunruiName" & " LIKE '%" & sFreeWord & "%' OR "
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "BunruiIndex_4.BunruiName" & " LIKE '%" & sFreeWord & "%' OR "
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "BunruiIndex_5.BunruiName" & " LIKE '%" & sFreeWord & "%' OR "
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "BunruiIndex_6.BunruiName" & " LIKE '%" & sFreeWord & "%' OR "
                pb_sSQLstringWhere = pb_sSQLstringWhere & _
                                        "BunruiIndex_7.BunruiName" & " LIKE '%" & sFreeWord & "%')"
        End Select

        MakeBaseSQL()
    End Sub

    ''' <summary>
    ''' The full statement stored at the current tree position becomes current again. Its WHERE part
    ''' is then copied back into pb_sSQLstringWhere, so further conditions build on the restored
    ''' search. pb_iSearchTreeIndex must be within the bounds of pb_sSQLHistory.
    ''' </summary>
    Public Sub RollbackSQLHistory()

        pb_sSQLstring = pb_sSQLHistory(pb_iSearchTreeIndex)
        SetWhereHistory(pb_sSQLstring)

    End Sub
    ''' <summary>
    ''' The statement is stored one position past the current tree index, and the array is resized
    ''' to end at that position. ReDim Preserve with a smaller bound drops entries beyond it. Saving
    ''' after a rollback therefore discards the later history.
    ''' </summary>
    Public Sub AddSQLhistory()

        pb_iSQLHistoryCount = pb_iSearchTreeIndex + 1
        ReDim Preserve pb_sSQLHistory(pb_iSQLHistoryCount)
        pb_sSQLHistory(pb_iSQLHistoryCount) = pb_sSQLstring
    End Sub
    ''' <summary>
    ''' Extracts the text between "WHERE" and "ORDER" from a full statement. IndexOf is
    ''' case-sensitive and finds the first occurrence of each word.
    ''' </summary>
    Public Sub SetWhereHistory(ByVal sSql As String)

        Dim iStartpos As Integer
        Dim iEndpos As Integer
        Dim sWhereWord As String

        Try
            iStartpos = sSql.IndexOf("WHERE")
            ' IndexOf is zero-based but Mid is one-based. Adding Len("WHERE")+1 = 6 lands on the
            ' space after WHERE. For "SELECT x WHERE a=1 ORDER BY y", WHERE is at index 9, so the
            ' start is 15 and ORDER is at 19. Mid(sSql, 15, 4) gives " a=1", with a leading space
            ' and without the space before ORDER.
            iStartpos = iStartpos + (Len("WHERE") + 1)
            iEndpos = sSql.IndexOf("ORDER")

            ' If either word is missing, the length or start is invalid and Mid throws. The Catch
            ' shows a message and leaves pb_sSQLstringWhere as it was.
            sWhereWord = Mid(sSql, iStartpos, iEndpos - iStartpos)

            pb_sSQLstringWhere = sWhereWord
        Catch ex As Exception
            MessageBox.Show("(SetWhereHistory)エラー番号：" & CStr(Err.Number) & vbNewLine & Err.Description, MSGTTL_ERR)
        End Try
    End Sub
    '  機能：２つの指定行を入れ替える
    '   引数：iFrom(入れ替え元参照行)
    '       ：iTo(入れ替え先参照行)
    '　　　：grdData(操作対象DataGrid)
    '       ：iCol(対象列インデックス)
    '   定型：    SwapRecord 1, 2, Me.grdTest_Chiiki,0
    '------------------------------------------------------------------------------------------------------
    Public Sub SwapRecord(ByVal iFrom As Integer, ByVal iTo As Integer, _
                          ByRef grdData As DataGrid, ByVal iCol As Integer)
        Dim iRow As Integer
        Dim iCount As Integer
        Dim DS_Sql As DataSet       '整序を行うデータテーブルのデータセット
        Dim T_Sql As DataTable      '整序を行うデータテーブル / 操作対象テーブル

        ' The grid's DataSource must be a DataSet and its DataMember the name of a table in it.
        ' This lookup is outside the Try, so a failure here reaches the caller.
        DS_Sql = CType(grdData.DataSource, DataSet)
        T_Sql = DS_Sql.Tables(grdData.DataMember)

        Try
            '入れ替えのない場合は処理しない
            If iFrom = iTo Then
                Exit Sub
            End If

            ' sWork(iCol) has iCol + 1 elements, covering columns 0 to iCol. The values are kept
            ' as strings (& "" turns nulls into empty text), so the written-back cells receive
            ' text.
            Dim sWork(iCol) As String
            For iCount = LBound(sWork) To UBound(sWork)        'sWork(iCol)
                sWork(iCount) = T_Sql.Rows(iFrom)(iCount) & ""
            Next
            ' When moving upward, rows are shifted down starting from just above iFrom. When
            ' moving downward, rows are shifted up starting from just below iFrom. Either way,
            ' each row is read before it is overwritten.
            If iTo < iFrom Then
                For iRow = iFrom - 1 To iTo Step -1
                    For iCount = LBound(sWork) To UBound(sWork)
                        T_Sql.Rows(iRow + 1)(iCount) = T_Sql.Rows(iRow)(iCount) & ""
                    Next
                Next
            Else
                For iRow = iFrom + 1 To iTo
                    For iCount = LBound(sWork) To UBound(sWork)
                        T_Sql.Rows(iRow - 1)(iCount) = T_Sql.Rows(iRow)(iCount) & ""
                    Next
                Next
            End If
            ' The saved copy of the original iFrom row is written last into the freed position
            ' iTo.
            For iCount = LBound(sWork) To UBound(sWork)
                T_Sql.Rows(iTo)(iCount) = sWork(iCount)
            Next
        Catch ex As Exception
            MessageBox.Show("mdlCommon:SwapRecord：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------
    '   機能：DataGrid の以外を String で返す
    '   引数：oDataGrid(対象DataGrid)
    '       ：iRow(対象行インデックス)
    '　　　：iCol(対象列インデックス)
    '   定型：Dim sStr as String
    ' 　　      sStr = GetStringFromDataGrid(grdClient,0,2)
    '------------------------------------------------------------------------------------------------------
    Public Function GetStringFromDataGrid(ByVal oDataGrid As DataGrid, ByVal iRow As Integer, ByVal iCol As Integer) As String

        Try
            ' Appending "" turns a null cell into an empty string. On an exception, a message is
            ' shown and the function returns Nothing, because no value is assigned.
            Return oDataGrid.Item(iRow, iCol) & ""
        Catch ex As Exception
            MessageBox.Show("(GetStringFromDataGrid)エラー番号：" & CStr(Err.Number) & vbNewLine & Err.Description, MSGTTL_ERR)
        End Try

    End Function
#End Region

#Region "履歴関連"
    '------------------------------------------------------------------------------------------------------
    '   名称：検索履歴取得関数
    '------------------------------------------------------------------------------------------------------
    Public Function GetAllHistory(ByRef strctHistory() As HISTORYINDEX, ByRef sErrMsg As String) As String
        Dim iCount As Integer
        Dim iRows_count As Integer
        Dim sError As String
        Dim sSql As String
        Dim T_HistoryIndex As DataTable
        Dim DR_HistoryIndex As DataRow
        Dim OLDBConn As New OleDbConnection
        Dim S_History As New DataSet("DS_HISTORY")
        Dim OLDBData As OleDbDataAdapter

        Try
            sError = ""
            sErrMsg = ""

            '-----------------SQL文-----------------
            sSql = "SELECT "
            sSql = sSql & "TestKey,"
            sSql = sSql & "TestID,"
            sSql = sSql & "Date,"
            sSql = sSql & "FileNo,"
            sSql = sSql & "NendoCode,"
            sSql = sSql & "Daigakumei,"
            sSql = sSql & "NitteiHoushiki,"
            sSql = sSql & "GakubuGakka,"
            sSql = sSql & "MondaiNo,"
            sSql = sSql & "FindItems,"
            sSql = sSql & "TestMemo,"
            sSql = sSql & "DaimonNo,"
            sSql = sSql & "KousyuName,"
            sSql = sSql & "PrefName,"
            sSql = sSql & "SetName "
            sSql = sSql & "FROM TestLogIndex "
            sSql = sSql & "ORDER BY Date DESC,TestID,TestKey"
            '---------------------------------------

            OLDBConn.ConnectionString = CreateDBConnStr()
            ' The adapter opens and closes the connection itself during Fill.
            OLDBData = New OleDbDataAdapter(sSql, OLDBConn)
            OLDBData.Fill(S_History, "t_History")
            T_HistoryIndex = S_History.Tables("t_History")
            iRows_count = T_HistoryIndex.Rows.Count
            ' The array is sized to the row count. With zero rows, ReDim(-1) yields an empty array
            ' and the loop does not run.
            ReDim strctHistory(iRows_count - 1)

            '読み込み開始
            For iCount = 0 To iRows_count - 1
                ' Fields are read by position, so the order must match the SELECT list above. Only
                ' SetName is protected against null with & "". A null in any other converted
                ' column makes CStr, CInt or CDate throw, which returns the error number and
                ' leaves strctHistory partly filled.
                DR_HistoryIndex = T_HistoryIndex.Rows(iCount)

                '取得した情報を構造体に設定
                strctHistory(iCount).iTestKey = CInt(DR_HistoryIndex(0))
                strctHistory(iCount).iTestID = CInt(DR_HistoryIndex(1))
                strctHistory(iCount).dateDate = CDate(DR_HistoryIndex(2))
                strctHistory(iCount).sFileNo = CStr(DR_HistoryIndex(3))
                strctHistory(iCount).sNendoCode = CStr(DR_HistoryIndex(4))
                strctHistory(iCount).sDaigakumei = CStr(DR_HistoryIndex(5))
                strctHistory(iCount).sNitteiHoushiki = CStr(DR_HistoryIndex(6))
                strctHistory(iCount).sGakubuGakka = CStr(DR_HistoryIndex(7))
                strctHistory(iCount).iMondaiNo = CInt(DR_HistoryIndex(8))
                strctHistory(iCount).sFindItems = CStr(DR_HistoryIndex(9))
                strctHistory(iCount).sDaimonNo = CStr(DR_HistoryIndex(11))
                strctHistory(iCount).sKousyuName = CStr(DR_HistoryIndex(12))
                strctHistory(iCount).sPrefName = CStr(DR_HistoryIndex(13))
                strctHistory(iCount).sSetName = CStr(DR_HistoryIndex(14) & "")

            Next

            OLDBConn.Close()

            Return sError

        Catch ex As Exception
            sError = CStr(Err.Number)
            sErrMsg = Err.Description
            Return sError
        End Try
    End Function

    ''' <summary>
    ''' Renames a set label. Every TestLogIndex row is changed whose Date text starts with the
    ''' record's date, formatted with FORMAT_DATE, and whose SetName equals the old label. Both
    ''' labels are trimmed and their quotes doubled. It returns "" on success or the error number,
    ''' with the description in sErrMsg.
    ''' </summary>
    Public Function Set_SetName(ByVal strctHistory As HISTORYINDEX, ByVal sOrgLabel As String, ByRef sErrMsg As String) As String
        Dim sErrString As String        'エラーメッセージ
        Dim oleCommand As OleDbCommand  'ステートメント
        Dim OLDBConn As New OleDbConnection     'コネクション
        Dim sSql As String

        Try
            sSql = "UPDATE TestLogIndex "

            '----Update文と条件式----
            sSql = sSql & "SET SetName = '" & Replace(Trim(strctHistory.sSetName), "'", "''", , , CompareMethod.Text) & "' "
            ' Only the first ten characters of Date are compared, so entries from any time on that
            ' day are matched.
            sSql = sSql & "WHERE LEFT(Date,10) = '" & strctHistory.dateDate.ToString(FORMAT_DATE) & "'"
            sSql = sSql & "  AND SetName = '" & Replace(Trim(sOrgLabel), "'", "''", , , CompareMethod.Text) & "'"
            '------------------------

            OLDBConn.ConnectionString = CreateDBConnStr()
            OLDBConn.Open()

            'SQL文で更新
            oleCommand = New OleDbCommand(sSql, OLDBConn)
            oleCommand.ExecuteNonQuery()

            OLDBConn.Close()

            Return ""

        Catch ex As Exception
            ' The connection is closed on the failure path as well, because it may already have
            ' been opened before the error.
            OLDBConn.Close()
            sErrString = CStr(Err.Number)
            sErrMsg = Err.Description
            Return sErrString
        End Try
    End Function

    ''' <summary>
    ''' Deletes every TestLogIndex row whose Date text starts with sDate and whose DaimonNo and
    ''' SetName match exactly. Quotes are doubled in all three values. It returns "" on success, or
    ''' the error number with the description in sErrMsg.
    ''' </summary>
    Public Function Del_TestLogIndex(ByVal sDate As String, ByVal sDaimonNo As String, ByVal sSetName As String, ByRef sErrMsg As String) As String
        Dim sError As String            'エラーメッセージ
        Dim oleCommand As OleDbCommand  'ステートメント
        Dim OLDBConn As New OleDbConnection     'コネクション
        Dim sSql As String

        Try
            sSql = "DELETE FROM TestLogIndex "

            '----Delete文の条件式----
            sSql = sSql & "WHERE LEFT(Date,10) = '" & Replace(sDate, "'", "''") & "'"
            sSql = sSql & "  AND DaimonNo = '" & Replace(sDaimonNo, "'", "''") & "'"
            sSql = sSql & "  AND SetName = '" & Replace(sSetName, "'", "''") & "'"
            '------------------------

            OLDBConn.ConnectionString = CreateDBConnStr()
            OLDBConn.Open()

            'SQL文で更新
            oleCommand = New OleDbCommand(sSql, OLDBConn)
            oleCommand.ExecuteNonQuery()

            OLDBConn.Close()

            Return ""

        Catch ex As Exception
            OLDBConn.Close()
            sError = CStr(Err.Number)
            sErrMsg = Err.Description
            Return sError
        End Try
    End Function

#End Region

End Module
