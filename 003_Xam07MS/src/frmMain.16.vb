' Handles the condition-search buttons of the main form. Each click handler turns the current
' list, combo or fixed choice into a display label, stops if IsExistSearchTree already holds ">"
' plus that label, and then calls a matching JK function. Each JK function builds the SQL
' condition through a MakeJoken routine, runs GetRecords against dgResult, refreshes the grid and
' returns the hit count. On zero it warns; otherwise it advances the shared pb_iSearchTreeIndex
' before recoloring the tree. The handler treats a nonzero count as True and appends the label
' with AddSearchTree, or calls RollbackSQLHistory on zero, while helpers at the end fill combo
' boxes from index tables and build code-lookup SQL.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Win32.Registry
Imports System.Drawing.Printing


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prefix for a negated label; the handlers close it with ")", so a choice X with NOT checked
    ''' shows as "NOT(X)".
    ''' </summary>
    Private Const STR_TREENOT As String = "NOT("       ' ツリー表示(NOTの場合)作成用(2012/02/16)
    ''' <summary>
    ''' Placed between OR-joined choices but never after the last one, so three items A, B and C
    ''' give "A + B + C".
    ''' </summary>
    Private Const STR_TREEORSEP As String = " + "      ' ツリー表示(OR区分の場合)作成用(2012/02/22)

    '================================================
    ' 問題内容
    '================================================
    Private Sub btnJKMondaiNaiyou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKMondaiNaiyou.Click
        ' Read once before branching, so whichever branch runs wraps its label and passes the same
        ' NOT flag to the search.
        Dim bNot As Boolean = Me.chkJKMondaiNaiyouNot.Checked   ' NOT条件
        Dim i As Integer            ' Workカウンター
        Dim sSearchTree As String   ' セットするSearchTree
        Dim sWord() As String       ' 単語

        ' Only the deepest level reached through single selections is used. Selecting several
        ' major categories ignores the middle and minor lists, and selecting several middle
        ' categories ignores the minor list. The first argument to JKMondaiNaiyou is the level the
        ' words came from: 1 major, 2 middle, 3 minor.
        Select Case Me.lboxJKDaibunrui.SelectedIndices.Count
            Case 0          ' 大分類の指定なし
                ' With no major category chosen nothing is searched and the tree is left
                ' unchanged.
                Exit Sub

            Case 1          ' 大分類単一指定
                Select Case Me.lboxJKCyubunrui.SelectedIndices.Count
                    Case 0  ' 中分類の指定なし
                        ' A single word still goes through an array because JKMondaiNaiyou takes a
                        ' list and looks up one code per entry.
                        ReDim sWord(0)
                        sWord(0) = Me.lboxJKDaibunrui.SelectedItem
                        If bNot Then
                            sSearchTree = STR_TREENOT & sWord(0) & ")"
                        Else
                            sSearchTree = sWord(0)
                        End If
                        ' Checked before any query, so a condition already in the tree is not
                        ' applied twice; the check uses the same ">" prefix that AddSearchTree
                        ' receives.
                        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
                        ' The Integer count converts to Boolean here: any nonzero count such as 12
                        ' counts as success. Zero, including the 0 returned after an exception,
                        ' takes the rollback branch.
                        If JKMondaiNaiyou(1, sWord, bNot) Then
                            Call AddSearchTree(">" & sSearchTree)      ' 検索条件追加(2013/01/06)
                        Else
                            ' 0件の場合は何もしない(2013/01/06)
                            ' 直前のSQL文を削除
                            Call RollbackSQLHistory()
                        End If

                    Case 1  ' 中分類単一指定
                        Select Case Me.lboxJKSyoubunrui.SelectedIndices.Count
                            Case 0  ' 小分類の指定なし
                                ReDim sWord(0)
                                sWord(0) = Me.lboxJKCyubunrui.SelectedItem
                                If bNot Then
                                    sSearchTree = STR_TREENOT & sWord(0) & ")"
                                Else
                                    sSearchTree = sWord(0)
                                End If
                                If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
                                ' Level 2 tells MakeJokenBunrui that this code is a middle
                                ' category.
                                If JKMondaiNaiyou(2, sWord, bNot) Then
                                    Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
                                Else
                                    ' 0件の場合は何もしない(2013/01/06)
                                    ' 直前のSQL文を削除
                                    Call RollbackSQLHistory()
                                End If

                            Case 1  ' 小分類単一指定
                                ReDim sWord(0)
                                sWord(0) = Me.lboxJKSyoubunrui.SelectedItem
                                If bNot Then
                                    sSearchTree = STR_TREENOT & sWord(0) & ")"
                                Else
                                    sSearchTree = sWord(0)
                                End If
                                If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
                                ' Level 3 marks the code as a minor category, the most specific
                                ' level.
                                If JKMondaiNaiyou(3, sWord, bNot) Then
                                    Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
                                Else
                                    ' 0件の場合は何もしない(2013/01/06)
                                    ' 直前のSQL文を削除
                                    Call RollbackSQLHistory()
                                End If

                            Case Else  ' 小分類複数指定
                                ' The array is sized from the selection count, e.g. three selected
                                ' minor categories give indices 0 to 2.
                                ReDim sWord(Me.lboxJKSyoubunrui.SelectedIndices.Count - 1)
                                sSearchTree = ""
                                ' With "A" and "B" selected the loop yields "A + B". With NOT
                                ' checked the label becomes "NOT(A + B)", stored in the tree as
                                ' ">NOT(A + B)".
                                For i = LBound(sWord) To UBound(sWord)
                                    sWord(i) = Me.lboxJKSyoubunrui.SelectedItems(i)
                                    sSearchTree = sSearchTree & sWord(i)
                                    ' ">"の間はOR区分(2012/02/22)
                                    If i < UBound(sWord) Then
                                        sSearchTree = sSearchTree & STR_TREEORSEP
                                    End If
                                Next
                                ' NOT wraps the whole joined list, not each word, so the negation
                                ' covers the OR group as one.
                                If bNot Then
                                    sSearchTree = STR_TREENOT & sSearchTree & ")"
                                End If
                                If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
                                ' Same level 3 as the single minor case; several codes only widen
                                ' the set the condition accepts.
                                If JKMondaiNaiyou(3, sWord, bNot) Then
                                    Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
                                Else
                                    ' 0件の場合は何もしない(2013/01/06)
                                    ' 直前のSQL文を削除
                                    Call RollbackSQLHistory()
                                End If
                        End Select

                    Case Else  ' 中分類複数指定
                        ' Several middle categories are selected, so the minor list is not
                        ' consulted even if it has selections.
                        ReDim sWord(Me.lboxJKCyubunrui.SelectedIndices.Count - 1)
                        sSearchTree = ""
                        For i = LBound(sWord) To UBound(sWord)
                            sWord(i) = Me.lboxJKCyubunrui.SelectedItems(i)
                            sSearchTree = sSearchTree & sWord(i)
                            ' ">"の間はOR区分(2012/02/22)
                            If i < UBound(sWord) Then
                                sSearchTree = sSearchTree & STR_TREEORSEP
                            End If
                        Next
                        If bNot Then
                            sSearchTree = STR_TREENOT & sSearchTree & ")"
                        End If
                        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
                        If JKMondaiNaiyou(2, sWord, bNot) Then
                            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
                        Else
                            ' 0件の場合は何もしない(2013/01/06)
                            ' 直前のSQL文を削除
                            Call RollbackSQLHistory()
                        End If
                End Select

            Case Else  ' 大分類複数指定
                ' Several major categories are selected, so both lower lists are ignored.
                ReDim sWord(Me.lboxJKDaibunrui.SelectedIndices.Count - 1)
                sSearchTree = ""
                For i = LBound(sWord) To UBound(sWord)
                    sWord(i) = Me.lboxJKDaibunrui.SelectedItems(i)
                    sSearchTree = sSearchTree & sWord(i)
                    ' ">"の間はOR区分(2012/02/22)
                    If i < UBound(sWord) Then
                        sSearchTree = sSearchTree & STR_TREEORSEP
                    End If
                Next
                If bNot Then
                    sSearchTree = STR_TREENOT & sSearchTree & ")"
                End If
                If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
                ' Level 1 tells MakeJokenBunrui these codes are major categories.
                If JKMondaiNaiyou(1, sWord, bNot) Then
                    Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
                Else
                    ' 0件の場合は何もしない(2013/01/06)
                    ' 直前のSQL文を削除
                    Call RollbackSQLHistory()
                End If
        End Select
    End Sub

    '''' 問題内容検索
    Private Function JKMondaiNaiyou(ByVal iCase As Integer, ByRef sWord() As String, ByRef bNot As Boolean) As Integer
        ' Resolves each display name in sWord to a BunruiCode and hands the codes, the level iCase
        ' and the NOT flag to MakeJokenBunrui. It then runs the search and returns the hit count,
        ' which the caller uses to choose between adding the tree entry and rolling back.
        Dim dTable As DataTable         ' テーブル情報格納用
        Dim i As Integer                ' カウンター
        Dim iRecords As Integer         ' 取得件数
        Dim sCode() As String           ' 問題内容コード格納用
        Dim sSql As String

        ' The feedback steps (focus removal, sound, wait cursor) come before any database work, so
        ' they happen even when a lookup then fails.
        Try
            ' フォーカスを外す(2013/01/13)
            Call DelFocus()

            ' クリック音を鳴らす(2013/01/11)
            Call PlaySound("Click4.wav")

            ' カーソルを砂時計にする(2012/03/11)
            Me.Cursor = Cursors.WaitCursor

            ' sCode gets the same bounds as sWord, so code i stays paired with word i.
            ReDim sCode(UBound(sWord))
            ' One lookup query runs per word, so N selected items cost N round trips before the
            ' search itself.
            For i = LBound(sCode) To UBound(sCode)
                ' 問題内容コードの取得
                sSql = "SELECT BunruiCode "
                sSql = sSql & "FROM BunruiIndex "
                ' Single quotes in the name are doubled, so a name containing an apostrophe stays
                ' inside the SQL string literal.
                sSql = sSql & "WHERE BunruiName2 = '" & Replace(sWord(i), "'", "''") & "'"
                dTable = GetDataTable(sSql)
                ' Only the first matching row is used. If the name matches no row, Rows(0) throws
                ' and the catch below reports it and returns 0. If GetDataTable itself failed, it
                ' has already shown its own message and returned Nothing, so this line throws and
                ' a second message follows.
                sCode(i) = dTable.Rows(0).Item(0)
            Next

            ' 問題内容からの検索条件を作成
            Call MakeJokenBunrui(sCode, iCase, bNot)
            ' 検索実行
            iRecords = GetRecords(dgResult)
            ' 検索結果をデータグリッドにセット
            Call ShowRecords()

            ' 該当件数が0件の場合
            If iRecords = 0 Then
                ' メッセージを表示し、大学絞込みを中止
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' SearchTree の連番を＋１する(2013/01/06)
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If
            ' Runs whether or not records matched, with the index already advanced on a hit: index
            ' 3 becomes 4 when records are found and stays 3 on zero.
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default

            Return iRecords

        Catch exp As Exception
            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default
            ' Exit Function returns the default 0, so after the message the caller treats any
            ' failure as an empty result. SetColorSearchTree is skipped.
            MessageBox.Show("エラー番号：" & CStr(Err.Number) & Chr(13) & Chr(10) & Err.Description, "エラー")
            Exit Function
        End Try
    End Function

    '================================================
    ' 大学
    '================================================
    Private Sub btnJKDaigaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKDaigaku.Click
        ' The row combo is required; without a row nothing is searched.
        If Me.cmbJKKanaGyou.Text = "" Then Exit Sub

        ' With only a row chosen, the whole row is searched (flag True) and the row text becomes
        ' the label. When a single kana is also chosen, the search narrows to that kana and its
        ' text is the label.
        If Me.cmbJKKana.Text = "" Then
            ' 行のみが選択された時（2011/10/20）
            If IsExistSearchTree(">" & Me.cmbJKKanaGyou.Text) Then Exit Sub
            If JKDaigaku(True) Then
                Call AddSearchTree(">" & Me.cmbJKKanaGyou.Text)  ' 検索条件追加(2013/01/06)
            Else
                ' 0件の場合は何もしない(2013/01/06)
                ' 直前のSQL文を削除
                Call RollbackSQLHistory()
            End If
        Else
            ' ひらがなが選択された場合
            If IsExistSearchTree(">" & Me.cmbJKKana.Text) Then Exit Sub
            ' A nonzero count means success, and the kana text is stored as the tree entry.
            If JKDaigaku(False) Then
                Call AddSearchTree(">" & Me.cmbJKKana.Text)  ' 検索条件追加(2013/01/06)
            Else
                ' 0件の場合は何もしない(2013/01/06)
                ' 直前のSQL文を削除
                Call RollbackSQLHistory()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gets the kana codes by running the SQL from GetAiueoCode. MakeJokenDaigaku receives both the
    ''' code table and the same flag, so the flag must mean the same thing in both calls.
    ''' </summary>
    Private Function JKDaigaku(ByVal bFlag As Boolean) As Integer
        Dim dTable As DataTable     ' テーブル情報格納用
        Dim iRecords As Integer     ' 取得件数

        Try
            ' フォーカスを外す(2013/01/13)
            Call DelFocus()

            ' クリック音を鳴らす(2013/01/11)
            Call PlaySound("Click4.wav")

            ' カーソルを砂時計にする(2012/03/11)
            Me.Cursor = Cursors.WaitCursor

            ' 50音コードの取得
            dTable = GetDataTable(GetAiueoCode(bFlag))
            ' 50音からの検索条件を作成
            Call MakeJokenDaigaku(dTable, bFlag)
            ' 検索実行
            iRecords = GetRecords(dgResult)
            ' 検索結果をデータグリッドにセット
            Call ShowRecords()

            ' 該当件数が0件の場合
            If iRecords = 0 Then
                ' メッセージを表示し、大学絞込みを中止
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' SearchTree の連番を＋１する(2013/01/06)
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default

            Return iRecords

        Catch exp As Exception
            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default
            ' Err.Number and Err.Description reflect the caught exception here; afterwards the
            ' function returns its default 0, which the caller treats as a failed search.
            MessageBox.Show("エラー番号：" & CStr(Err.Number) & Chr(13) & Chr(10) & Err.Description, "エラー")
            Exit Function
        End Try
    End Function

    '================================================
    ' 解答形式
    '================================================
    Private Sub btnJKKaitou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKKaitou.Click
        Dim bNot As Boolean = Me.chkJKKaitouNot.Checked   ' NOT条件
        Dim iKaihouCode() As Integer  ' 解答形式コード格納用
        Dim i As Integer            ' Counter
        Dim sSearchTree As String   ' セットするSearchTree

        ' 選択されていない場合は処理を中止(2013/11/19)
        If Me.lboxJKKaitou.SelectedIndices.Count = 0 Then Exit Sub

        ' One code per selected row. ListBox SelectedIndices and SelectedItems are both ordered by
        ' list position, so code i and label i refer to the same row.
        ReDim iKaihouCode(Me.lboxJKKaitou.SelectedIndices.Count - 1)
        sSearchTree = ""
        For i = LBound(iKaihouCode) To UBound(iKaihouCode)

            ' 解答形式コードの取得(2013/11/19)
            iKaihouCode(i) = Me.lboxJKKaitou.SelectedIndices(i) + 1
            ' The list order differs from the stored code order, so each one-based position is
            ' remapped: positions 1 to 5 become codes 1, 4, 2, 5, 3. For example the third row
            ' (index 2) gives position 3 and code 2. Any position above 5 keeps its own value.
            Select Case iKaihouCode(i)
                Case 1  ' 記無2択
                    iKaihouCode(i) = 1
                Case 2  ' 記有4択
                    iKaihouCode(i) = 4
                Case 3  ' 記有5択
                    iKaihouCode(i) = 2
                Case 4  ' 記無3択
                    iKaihouCode(i) = 5
                Case 5  ' 記無5択
                    iKaihouCode(i) = 3
            End Select

            ' The label uses the row text, not the code, so the tree shows what the user picked.
            sSearchTree = sSearchTree & Me.lboxJKKaitou.SelectedItems(i)
            ' ">"の間はOR区分(2012/02/22)
            If i < UBound(iKaihouCode) Then
                sSearchTree = sSearchTree & STR_TREEORSEP
            End If
        Next
        ' As with the categories, NOT wraps the whole OR group.
        If bNot Then
            sSearchTree = STR_TREENOT & sSearchTree & ")"
        End If
        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
        If JKKaitou(iKaihouCode, bNot) Then
            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
        Else
            ' 0件の場合は何もしない(2013/01/06)
            ' 直前のSQL文を削除
            Call RollbackSQLHistory()
        End If
    End Sub

    ''' <summary>
    ''' Builds the answer-format condition from the already-remapped codes and the NOT flag, runs
    ''' the search and returns the hit count. It follows the same flow and error handling as the
    ''' other JK functions.
    ''' </summary>
    Private Function JKKaitou(ByRef iKaihouCode() As Integer, ByRef bNot As Boolean) As Integer
        Dim iRecords As Integer     ' 取得件数

        Try
            ' フォーカスを外す(2013/01/13)
            Call DelFocus()

            ' クリック音を鳴らす(2013/01/11)
            Call PlaySound("Click4.wav")

            ' カーソルを砂時計にする(2012/03/11)
            Me.Cursor = Cursors.WaitCursor

            ' 解答形式からの検索条件を作成
            Call MakeJokenKaitou(iKaihouCode, bNot)
            ' 検索実行
            iRecords = GetRecords(dgResult)
            ' 検索結果をデータグリッドにセット
            Call ShowRecords()

            ' 該当件数が0件の場合
            If iRecords = 0 Then
                ' メッセージを表示し、解答形式絞込みを中止
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' SearchTree の連番を＋１する(2013/01/06)
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default

            Return iRecords

        Catch exp As Exception
            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default
            MessageBox.Show("エラー番号：" & CStr(Err.Number) & Chr(13) & Chr(10) & Err.Description, "エラー")
            Exit Function
        End Try
    End Function

    '================================================
    ' 難易度
    '================================================
    Private Sub btnJKNanido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKNanido.Click
        Dim bNot As Boolean = Me.chkJKNanidoNot.Checked   ' NOT条件
        Dim iNanidoCode() As Integer  ' 難易度コード格納用 
        Dim i As Integer            ' Counter
        Dim sSearchTree As String   ' セットするSearchTree

        ' 選択されていない場合は処理を中止(2013/11/18)
        If Me.lboxJKNanido.SelectedIndices.Count = 0 Then Exit Sub

        ReDim iNanidoCode(Me.lboxJKNanido.SelectedIndices.Count - 1)
        sSearchTree = ""
        For i = LBound(iNanidoCode) To UBound(iNanidoCode)

            ' 難易度コードの取得(2013/11/18)
            iNanidoCode(i) = Me.lboxJKNanido.SelectedIndices(i) + 1
            ' Positions 1 to 4 are reversed into codes 4, 3, 2, 1: the first row becomes code 4
            ' and the fourth becomes code 1. Any later position keeps its position value.
            Select Case iNanidoCode(i)
                Case 1  ' 易しい
                    iNanidoCode(i) = 4
                Case 2  ' 標準
                    iNanidoCode(i) = 3
                Case 3  ' やや難
                    iNanidoCode(i) = 2
                Case 4  ' 難しい
                    iNanidoCode(i) = 1
            End Select

            ' The row text, not the reversed code, goes into the label.
            sSearchTree = sSearchTree & Me.lboxJKNanido.SelectedItems(i)
            ' ">"の間はOR区分(2012/02/22)
            If i < UBound(iNanidoCode) Then
                sSearchTree = sSearchTree & STR_TREEORSEP
            End If
        Next
        If bNot Then
            sSearchTree = STR_TREENOT & sSearchTree & ")"
        End If
        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
        If JKNanido(iNanidoCode, bNot) Then
            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
        Else
            ' 0件の場合は何もしない(2013/01/06)
            ' 直前のSQL文を削除
            Call RollbackSQLHistory()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as JKKaitou, with the reversed difficulty codes passed to MakeJokenNanido.
    ''' </summary>
    Private Function JKNanido(ByRef iNanidoCode() As Integer, ByRef bNot As Boolean) As Integer
        Dim iRecords As Integer     ' 取得件数

        Try
            ' フォーカスを外す(2013/01/13)
            Call DelFocus()

            ' クリック音を鳴らす(2013/01/11)
            Call PlaySound("Click4.wav")

            ' カーソルを砂時計にする(2012/03/11)
            Me.Cursor = Cursors.WaitCursor

            ' 難易度からの検索条件を作成
            Call MakeJokenNanido(iNanidoCode, bNot)
            ' 検索実行
            iRecords = GetRecords(dgResult)
            ' 検索結果をデータグリッドにセット
            Call ShowRecords()

            ' 該当件数が0件の場合
            If iRecords = 0 Then
                ' メッセージを表示し、難易度絞込みを中止
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' SearchTree の連番を＋１する(2013/01/06)
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default

            Return iRecords

        Catch exp As Exception
            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default
            MessageBox.Show("エラー番号：" & CStr(Err.Number) & Chr(13) & Chr(10) & Err.Description, "エラー")
            Exit Function
        End Try
    End Function

    '================================================
    ' 地域
    '================================================
    Private Sub btnTiiki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTiiki.Click
        ' A region must be chosen; a prefecture is optional.
        If Me.cmbJKchiiki.Text = "" Then Exit Sub

        ' Without a prefecture, the whole region is searched (flag True) and labeled with the
        ' region text. Otherwise the prefecture alone gives both the search and the label.
        If Me.cmbJKTodoufuken.Text = "" Then
            If IsExistSearchTree(">" & Me.cmbJKchiiki.Text) Then Exit Sub
            If JKChiiki(True) Then
                Call AddSearchTree(">" & Me.cmbJKchiiki.Text)  ' 検索条件追加(2013/01/06)
            Else
                ' 0件の場合は何もしない(2013/01/06)
                ' 直前のSQL文を削除
                Call RollbackSQLHistory()
            End If
        Else
            If IsExistSearchTree(">" & Me.cmbJKTodoufuken.Text) Then Exit Sub
            ' Flag False narrows the lookup to the chosen prefecture.
            If JKChiiki(False) Then
                Call AddSearchTree(">" & Me.cmbJKTodoufuken.Text)  ' 検索条件追加(2013/01/06)
            Else
                ' 0件の場合は何もしない(2013/01/06)
                ' 直前のSQL文を削除
                Call RollbackSQLHistory()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gets the SQL for prefecture codes from GetPrefCode(bFlag) and runs it, then passes the
    ''' resulting table with the same flag to MakeJokenChiiki.
    ''' </summary>
    Private Function JKChiiki(ByVal bFlag As Boolean) As Integer
        Dim dTable As DataTable     ' テーブル情報格納用
        Dim iRecords As Integer     ' 取得件数

        Try
            ' フォーカスを外す(2013/01/13)
            Call DelFocus()

            ' クリック音を鳴らす(2013/01/11)
            Call PlaySound("Click4.wav")

            ' カーソルを砂時計にする(2012/03/11)
            Me.Cursor = Cursors.WaitCursor

            ' 都道府県コードの取得
            dTable = GetDataTable(GetPrefCode(bFlag))
            ' 都道府県からの検索条件を作成
            Call MakeJokenChiiki(dTable, bFlag)
            ' 検索実行
            iRecords = GetRecords(dgResult)
            ' 検索結果をデータグリッドにセット
            Call ShowRecords()

            ' 該当件数が0件の場合
            If iRecords = 0 Then
                ' メッセージを表示し、解答形式絞込みを中止
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' SearchTree の連番を＋１する(2013/01/06)
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default

            Return iRecords

        Catch exp As Exception
            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default
            MessageBox.Show("エラー番号：" & CStr(Err.Number) & Chr(13) & Chr(10) & Err.Description, "エラー")
            Exit Function
        End Try
    End Function

    '================================================
    ' 日程 １月
    '================================================
    Private Sub btnJKJan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKJan.Click
        ' Fixed label. The month number passed to JKNittei is 1 here and 2 and 3 in the next two
        ' handlers.
        Dim sSearchTree As String = "１月試験"   ' セットするSearchTree

        ' The label never changes, so each fixed button can add its condition only once.
        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
        If JKNittei(1) Then
            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
        Else
            ' 0件の場合は何もしない(2013/01/06)
            ' 直前のSQL文を削除
            Call RollbackSQLHistory()
        End If
    End Sub

    '================================================
    ' 日程 ２月
    '================================================
    Private Sub btnJKFeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKFeb.Click
        Dim sSearchTree As String = "２月試験"   ' セットするSearchTree

        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
        If JKNittei(2) Then
            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
        Else
            ' 0件の場合は何もしない(2013/01/06)
            ' 直前のSQL文を削除
            Call RollbackSQLHistory()
        End If
    End Sub

    '================================================
    ' 日程 ３月
    '================================================
    Private Sub btnJKMar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKMar.Click
        Dim sSearchTree As String = "３月試験"   ' セットするSearchTree

        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
        If JKNittei(3) Then
            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
        Else
            ' 0件の場合は何もしない(2013/01/06)
            ' 直前のSQL文を削除
            Call RollbackSQLHistory()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the other JK functions, with the month number as the only input to
    ''' MakeJokenNittei.
    ''' </summary>
    Private Function JKNittei(ByVal iNittei As Integer) As Integer
        Dim iRecords As Integer     ' 取得件数

        Try
            ' フォーカスを外す(2013/01/13)
            Call DelFocus()

            ' クリック音を鳴らす(2013/01/11)
            Call PlaySound("Click4.wav")

            ' カーソルを砂時計にする(2012/03/11)
            Me.Cursor = Cursors.WaitCursor

            ' 日程からの検索条件を作成
            Call MakeJokenNittei(iNittei)
            ' 検索実行
            iRecords = GetRecords(dgResult)
            ' 検索結果をデータグリッドにセット
            Call ShowRecords()

            ' 該当件数が0件の場合
            If iRecords = 0 Then
                ' メッセージを表示し、解答形式絞込みを中止
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' SearchTree の連番を＋１する(2013/01/06)
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default

            Return iRecords

        Catch exp As Exception
            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default
            MessageBox.Show("エラー番号：" & CStr(Err.Number) & Chr(13) & Chr(10) & Err.Description, "エラー")
            Exit Function
        End Try
    End Function

    '================================================
    ' 方式 Ａ
    '================================================
    Private Sub btnJK_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJK_A.Click
        ' The full-width label is only for display; the search receives the half-width letter "A"
        ' passed to JKHoushiki.
        Dim sSearchTree As String = "Ａ方式/Ａ日程"   ' セットするSearchTree

        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
        If JKHoushiki("A") Then
            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
        Else
            ' 0件の場合は何もしない(2013/01/06)
            ' 直前のSQL文を削除
            Call RollbackSQLHistory()
        End If
    End Sub

    '================================================
    ' 方式 Ｂ
    '================================================
    Private Sub btnJK_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJK_B.Click
        Dim sSearchTree As String = "Ｂ方式/Ｂ日程"   ' セットするSearchTree

        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
        If JKHoushiki("B") Then
            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
        Else
            ' 0件の場合は何もしない(2013/01/06)
            ' 直前のSQL文を削除
            Call RollbackSQLHistory()
        End If
    End Sub

    '================================================
    ' 方式 Ｃ
    '================================================
    Private Sub btnJK_C_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJK_C.Click
        Dim sSearchTree As String = "Ｃ方式/Ｃ日程"   ' セットするSearchTree

        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
        If JKHoushiki("C") Then
            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
        Else
            ' 0件の場合は何もしない(2013/01/06)
            ' 直前のSQL文を削除
            Call RollbackSQLHistory()
        End If
    End Sub

    ''' <summary>
    ''' The letter goes straight to MakeJokenHoushiki; the rest matches the other JK functions.
    ''' </summary>
    Private Function JKHoushiki(ByVal sHoushiki As String) As Integer
        Dim iRecords As Integer     ' 取得件数

        Try
            ' フォーカスを外す(2013/01/13)
            Call DelFocus()

            ' クリック音を鳴らす(2013/01/11)
            Call PlaySound("Click4.wav")

            ' カーソルを砂時計にする(2012/03/11)
            Me.Cursor = Cursors.WaitCursor

            ' 方式からの検索条件を作成
            Call MakeJokenHoushiki(sHoushiki)
            ' 検索実行
            iRecords = GetRecords(dgResult)
            ' 検索結果をデータグリッドにセット
            Call ShowRecords()

            ' 該当件数が0件の場合
            If iRecords = 0 Then
                ' メッセージを表示し、解答形式絞込みを中止
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' SearchTree の連番を＋１する(2013/01/06)
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default

            Return iRecords

        Catch exp As Exception
            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default
            MessageBox.Show("エラー番号：" & CStr(Err.Number) & Chr(13) & Chr(10) & Err.Description, "エラー")
            Exit Function
        End Try
    End Function

    '================================================
    ' 前/1次 期
    '================================================
    Private Sub btnJKZenki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKZenki.Click
        ' Term 1 here; the next handler passes 2.
        Dim sSearchTree As String = "前期/Ⅰ期/1次"   ' セットするSearchTree

        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
        If JKTerm(1) Then
            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
        Else
            ' 0件の場合は何もしない(2013/01/06)
            ' 直前のSQL文を削除
            Call RollbackSQLHistory()
        End If
    End Sub

    '================================================
    ' 後/2次 期
    '================================================
    Private Sub btnJKKouki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJKKouki.Click
        Dim sSearchTree As String = "後期/Ⅱ期/2次"   ' セットするSearchTree

        If IsExistSearchTree(">" & sSearchTree) Then Exit Sub
        If JKTerm(2) Then
            Call AddSearchTree(">" & sSearchTree)  ' 検索条件追加(2013/01/06)
        Else
            ' 0件の場合は何もしない(2013/01/06)
            ' 直前のSQL文を削除
            Call RollbackSQLHistory()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the other JK functions, with the term number as the only input to
    ''' MakeJokenTerm.
    ''' </summary>
    Private Function JKTerm(ByVal iTerm As Integer) As Integer
        Dim iRecords As Integer     ' 取得件数

        Try
            ' フォーカスを外す(2013/01/13)
            Call DelFocus()

            ' クリック音を鳴らす(2013/01/11)
            Call PlaySound("Click4.wav")

            ' カーソルを砂時計にする(2012/03/11)
            Me.Cursor = Cursors.WaitCursor

            ' 期からの検索条件を作成
            Call MakeJokenTerm(iTerm)
            ' 検索実行
            iRecords = GetRecords(dgResult)
            ' 検索結果をデータグリッドにセット
            Call ShowRecords()

            ' 該当件数が0件の場合
            If iRecords = 0 Then
                ' メッセージを表示し、解答形式絞込みを中止
                MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' SearchTree の連番を＋１する(2013/01/06)
                pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1
            End If
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default

            Return iRecords

        Catch exp As Exception
            ' カーソルを元に戻す(2012/03/11)
            Me.Cursor = Cursors.Default
            MessageBox.Show("エラー番号：" & CStr(Err.Number) & Chr(13) & Chr(10) & Err.Description, "エラー")
            Exit Function
        End Try
    End Function

    '================================================
    ' コンボボックスに内容を設定
    '================================================
    Private Sub SetCmbWord(ByVal sSql As String, ByVal cmbName As Object)
        ' Fills any combo-like control passed as Object, so its Text and Items members are
        ' resolved at run time. Each result row adds the value of its first column.
        Dim OledbConn As New OleDbConnection
        Dim DS As New DataSet("DS_RESULT")
        Dim DataTable As DataTable

        Try
            ' データベース接続列の作成
            OledbConn.ConnectionString = CreateDBConnStr()  ' ConnectionString プロパティの設定

            ' The adapter runs sSql as given, so callers escape values themselves; the callers
            ' here do so by doubling quotes.
            Dim OleDbAdapter As New OleDbDataAdapter(sSql, OledbConn)
            OleDbAdapter.Fill(DS, "t_CmbWord")

            DataTable = DS.Tables("t_CmbWord")
            Dim iRowCnt As Integer = DataTable.Rows.Count
            Dim Row As DataRow
            Dim i As Integer

            ' Clearing the text has its own Try, so a failure there does not stop the items from
            ' being cleared and refilled.
            Try
                cmbName.text = ""
            Catch exp As Exception
            End Try
            cmbName.Items.Clear()

            ' コンボボックスに内容を表示
            If iRowCnt > 0 Then
                ' An empty result leaves the list empty rather than keeping the old items, since
                ' Items was already cleared.
                For i = 0 To iRowCnt - 1
                    Row = DataTable.Rows(i)
                    cmbName.Items.Add(Row.Item(0))
                Next
            End If
            OledbConn.Close()

        Catch Exp As Exception
            ' The message names this routine. The combo keeps whatever state it had reached before
            ' the error.
            MessageBox.Show("(SetCmbWord)エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
            Exit Sub
        End Try
    End Sub

    ' 系統のセット
    Private Sub SetKeitouWord()
        Dim sSql As String

        ' GROUP BY together with ORDER BY MAX(KeitouCode) lists each system name once, ordered by
        ' its highest code.
        sSql = "SELECT KeitouName "
        sSql = sSql & "FROM KeitouIndex "
        sSql = sSql & "GROUP BY KeitouName "
        sSql = sSql & "ORDER BY MAX(KeitouCode)"
        Call SetCmbWord(sSql, Me.cmbJKKeitou)
    End Sub

    ' 系統コンボボックスの選択
    Private Sub cmbJKKeitou_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbJKKeitou.SelectedIndexChanged
        Dim sSql As String

        ' Lists the fields of the chosen system in code order, leaving out the row whose field
        ' name equals the system name itself.
        sSql = "SELECT BunyaName "
        sSql = sSql & "FROM KeitouIndex "
        sSql = sSql & "WHERE KeitouName = '" & Replace(cmbJKKeitou.Text, "'", "''") & "'"
        sSql = sSql & "  AND BunyaName <> '" & Replace(cmbJKKeitou.Text, "'", "''") & "'"
        sSql = sSql & " ORDER BY KeitouCode"
        Call SetCmbWord(sSql, Me.cmbJKBunya)

        ' Cleared after refilling, so no field from the previously chosen system stays shown.
        Me.cmbJKBunya.Text = ""
    End Sub

    ' データテーブルの取得
    Private Function GetDataTable(ByVal sSql As String) As DataTable
        ' Runs sSql into a fresh DataSet and returns its single table. On failure it shows the
        ' error with the routine name and returns Nothing, so a caller that reads Rows then gets
        ' an exception of its own.
        Dim OledbConn As New OleDbConnection
        Dim DS As New DataSet("DS_RESULT")
        Dim DataTable As DataTable

        Try
            ' データベース接続列の作成
            OledbConn.ConnectionString = CreateDBConnStr()  ' ConnectionString プロパティの設定

            Dim OleDbAdapter As New OleDbDataAdapter(sSql, OledbConn)
            OleDbAdapter.Fill(DS, "t_DataSet")

            DataTable = DS.Tables("t_DataSet")
            OledbConn.Close()

            Return DataTable
        Catch Exp As Exception
            MessageBox.Show("(GetDataTable)エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
            Exit Function
        End Try
    End Function

    ' 系統コードの取得
    '   引数bFlag：True → 分野指定無しで取得　False → 分野指定有で取得
    Private Function GetKeitouCode(ByVal bFlag As Boolean) As String
        Dim sSql As String      ' SQL文

        ' Returns SQL text rather than a code; the caller runs it. With bFlag True every code of
        ' the chosen system is selected; with False only those of the chosen field within it.
        sSql = "SELECT KeitouCode "
        sSql = sSql & "FROM KeitouIndex "
        If bFlag Then
            sSql = sSql & "WHERE KeitouName = '" & Replace(Me.cmbJKKeitou.Text, "'", "''") & "'"
        Else
            sSql = sSql & "WHERE KeitouName = '" & Replace(Me.cmbJKKeitou.Text, "'", "''") & "'"
            sSql = sSql & " AND BunyaName = '" & Replace(Me.cmbJKBunya.Text, "'", "''") & "'"
        End If
        sSql = sSql & " ORDER BY KeitouCode"

        Return sSql
    End Function

    ' 行のセット
    Private Sub SetGyouWord()
        Dim sSql As String

        ' Same grouping as the system list: each row name appears once, ordered by its highest
        ' kana code.
        sSql = "SELECT GyouName "
        sSql = sSql & "FROM AiueoIndex "
        sSql = sSql & "GROUP BY GyouName "
        sSql = sSql & "ORDER BY MAX(AiueoCode)"
        Call SetCmbWord(sSql, Me.cmbJKKanaGyou)  ' 行のセット
    End Sub

    ' 行コンボボックス選択
    Private Sub cmbJKKanaGyou_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbJKKanaGyou.SelectedIndexChanged
        Dim sSql As String

        ' Fills the kana combo with the kana of the chosen row in code order. Clearing its text
        ' afterwards means a following search covers the whole row until a kana is picked.
        sSql = "SELECT AiueoName "
        sSql = sSql & "FROM AiueoIndex "
        sSql = sSql & "WHERE GyouName = '" & Replace(cmbJKKanaGyou.Text, "'", "''") & "'"
        sSql = sSql & " ORDER BY AiueoCode"
        Call SetCmbWord(sSql, Me.cmbJKKana)

        Me.cmbJKKana.Text = ""
    End Sub

    ' 50音コードの取得
    '   引数bFlag：True → 行のみで取得　False → ひらがな指定有で取得
    Private Function GetAiueoCode(ByVal bFlag As Boolean) As String
        Dim sSql As String      ' SQL文

        ' Returns SQL, not a code. bFlag True selects every kana code of the chosen row; False
        ' selects only the chosen kana. The row condition appears in both branches, so the kana
        ' name is matched only within that row.
        sSql = "SELECT AiueoCode "
        sSql = sSql & "FROM AiueoIndex "
        If bFlag Then
            sSql = sSql & "WHERE GyouName = '" & Replace(Me.cmbJKKanaGyou.Text, "'", "''") & "'"
        Else
            sSql = sSql & "WHERE GyouName = '" & Replace(Me.cmbJKKanaGyou.Text, "'", "''") & "'"
            sSql = sSql & " AND AiueoName = '" & Replace(Me.cmbJKKana.Text, "'", "''") & "'"
        End If
        sSql = sSql & " ORDER BY AiueoCode"

        Return sSql
    End Function

End Class
