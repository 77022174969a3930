' Handles mouse, keyboard and button input for the main form's two grids, the result grid dgResult
' and the test tray dgWel, and copies rows from the first into the second. A press on dgResult
' records the hit row and column in the shared text fields pv_sDropDownRow and pv_sDropDownCol.
' The MouseUp, MouseMove and DoubleClick handlers and the tray's DragDrop read these back, so the
' press handler must run before them. A left press outside the check column arms
' pv_bAllowDragDrop, and the next move starts a text drag of the row index. Dropping that on the
' tray runs the same chain of checks as a double-click: IsDataSetup on column 3, an edited row, a
' word-processor file found, and then SetTestTrayFromResult, which refuses a problem code already
' in the tray. Rows ticked in column 0 can be moved in one batch by PutTray_All, the ticks can be
' set or cleared in bulk, and each pane's press switches which grid counts as active and recolours
' both selections.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " 変数定義 "

    '-------------------------------------------------------------
    '   ＳＴ：テストトレイへのドラッグ＆ドロップ
    '-------------------------------------------------------------
    '-------------------------------------------------------------
    '   ＥＮＤ
    '-------------------------------------------------------------

    '----------------------
    '   編集状況：1：履歴なし問題、3：編集あり問題
    '----------------------

    '----------------------
    '   テストトレイ列定数
    '----------------------

#End Region

#Region " 関数:dgResult_MouseDown（編集結果ペインにてマウスのボタンが押されたときに発生する） "

    '**********************************************************************************
    '   関数名      ：dgResult_MouseDown（ＭｏｕｓｅＤｏｗｎイベント）
    '   機能        ：編集結果ペインにてマウスのボタンが押されたときに発生する
    '   備考        ：右クリックの場合：
    '             ：左クリックの場合：ドラッグドロップの開始時刻設定のみ
    '   引数        ：Ｂｕｔｔｏｎ：右、左、中央ボタンのどれが押されたかを意味する定数
    '             ：Ｘ，Ｙ：押されたときのマウスポインタの水平座標（を表す数値）
    '   戻り値      ：
    '   補足        ：
    '   作成・修正日・内容
    '               ：8.  8.12　：ドロップダウン対応
    '               ：10.03.31    10.02ADD 次期対応（オプション取込み）
    '***********************************************************************************
    Private Sub dgResult_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgResult.MouseDown
        Dim iNowRow As Integer                              '   8.8.12
        Dim iMaxRow As Integer                              '   8.8.12
        Dim oMyHitTestInfo As System.Windows.Forms.DataGrid.HitTestInfo
        Dim bReturn As Boolean                              '   8.8.12
        Dim iJKNo As Integer                                '   10.02ADD
        Dim oMyCell As System.Windows.Forms.DataGridCell    '   10.02ADD
        Try

            ' Nothing is done while GetMaxRow reports fewer than one row, so the hit test and the
            ' column 3 read below never run on an empty grid.
            If Not 1 <= GetMaxRow(dgResult) Then Exit Sub
            ' Hit-tests the press position. Row and Column come back as -1 when the point is off
            ' the rows or columns. Both are kept as text in shared fields that MouseUp, MouseMove,
            ' DoubleClick and dgWel_DragDrop convert back with CInt or CDbl.
            oMyHitTestInfo = CType(sender, System.Windows.Forms.DataGrid).HitTest(e.X, e.Y)
            pv_sDropDownRow = CStr(oMyHitTestInfo.Row)
            pv_sDropDownCol = CStr(oMyHitTestInfo.Column)
            oMyCell = dgResult.CurrentCell                 '10.02ADD
            ' Row of the current cell before the press. It is unselected before CurrentRowIndex
            ' jumps to the hit row, so the old row's highlight is cleared.
            iNowRow = oMyCell.RowNumber                     '10.02ADD
            iMaxRow = GetMaxRow(dgResult)

            '-------------------------------------------------------------
            '   ＳＴ：表示データの校種判定
            '       10.02ADD 
            '-------------------------------------------------------------
            '   校種(1～6 = 小１～中３、1001～ = 高１～)確定
            '-------------------------------------------------------------
            If -1 <> CInt(pv_sDropDownRow) Then
                ' Column 3 of the hit row holds the number passed to IsDataSetup. A press off the
                ' rows gives 0, which does not match the 2000 test below.
                iJKNo = CInt(dgResult.Item(CInt(pv_sDropDownRow), 3))
            Else
                iJKNo = 0
            End If
            '-------------------------------------------------------------
            '   ＥＮＤ
            '-------------------------------------------------------------

            '  右クリックの場合
            Select Case e.Button    'e は System.Windows.Forms.MouseEventArgs
                ' Right button: sets the enabled state of the seven context menu entries. Example:
                ' a hit row that passes IsDataSetup but whose column 1 is not pv_sHensyu_Exist
                ' enables TrayIn, CheckOn, CheckOff and PDF, while Text, WpTan and WpAll are
                ' turned off again below. A press off the rows disables all seven.
                Case System.Windows.Forms.MouseButtons.Right
                    '-------------------------------------------------------------
                    '   ＳＴ：メニューコントロール
                    '       10.02ADD 
                    '-------------------------------------------------------------
                    If -1 = CInt(pv_sDropDownRow) Then
                        ' No row was hit, so every entry is disabled and the current row is left
                        ' where it was.
                        bReturn = False
                    Else
                        If IsDataSetup(iJKNo) = False Then
                            bReturn = False
                        Else
                            bReturn = True
                        End If
                        ' The current row moves to the row the menu was opened on, after the
                        ' previous current row is unselected.
                        With dgResult
                            .UnSelect(iNowRow)
                            .CurrentRowIndex = CInt(pv_sDropDownRow)
                        End With
                    End If
                    '***** ver8.11.5追加 START ******
                    conMenuResult_TrayIn.Enabled = bReturn
                    conMenuResult_CheckOn.Enabled = bReturn
                    conMenuResult_CheckOff.Enabled = bReturn
                    conMenuResult_PDF.Enabled = bReturn
                    conMenuResult_Text.Enabled = bReturn
                    conMenuResult_WpTan.Enabled = bReturn
                    conMenuResult_WpAll.Enabled = bReturn
                    '***** ver8.11.5追加 E N D ******
                    '   小学の場合は文字ファイルはない
                    If iJKNo = 2000 Then
                        ' Text is turned off for a row whose column 3 holds 2000, whatever its
                        ' edit state.
                        conMenuResult_Text.Enabled = False
                    ElseIf -1 <> CInt(pv_sDropDownRow) Then
                        '   表示されている行が編集ありの場合は文字ファイルを捜す
                        If GetStringFromDataGrid(dgResult, CInt(pv_sDropDownRow), 1) <> pv_sHensyu_Exist Then
                            ' In every other case, Text stays enabled only when column 1 of the
                            ' hit row equals pv_sHensyu_Exist.
                            conMenuResult_Text.Enabled = False
                        End If
                    End If
                    '-------------------------------------------------------------
                    '   ＳＴ：メニュー
                    '       10.02ADD 
                    '-------------------------------------------------------------
                    '   編集なしの場合は、問題ファイルを捜す
                    If -1 <> CInt(pv_sDropDownRow) Then
                        ' The same column 1 test applies to the two word-processor entries. An
                        ' unedited row keeps them disabled even when IsDataSetup passed.
                        If GetStringFromDataGrid(dgResult, CInt(pv_sDropDownRow), 1) <> pv_sHensyu_Exist Then
                            conMenuResult_WpTan.Enabled = False
                            conMenuResult_WpAll.Enabled = False
                        End If
                    End If
                    '-------------------------------------------------------------
                    '   ＥＮＤ
                    '-------------------------------------------------------------
                    '-------------------------------------------------------------
                    '   ＳＴ：（始点にする）ドラッグドロップ、選択されたドラッグオブジェクトを参照
                Case System.Windows.Forms.MouseButtons.Left
                    ' Left button: a press off the rows exits here, before grdResultActive, so the
                    ' active pane is not switched.
                    If -1 = CInt(pv_sDropDownRow) Then Exit Sub
                    ' Only columns after the check column arm the drag. A press in column 0 does
                    ' not arm it, so MouseUp can toggle the check box without a drag starting.
                    If 0 < CInt(pv_sDropDownCol) Then
                        ' Read by the next MouseMove, which either starts the drag or clears the
                        ' flag.
                        pv_bAllowDragDrop = True
                        With dgResult
                            .UnSelect(iNowRow)                  '   8.8.12
                            .CurrentRowIndex = CInt(pv_sDropDownRow) '   8.8.12
                        End With
                    End If
                    '-------------------------------------------------------------
                    '   ＥＮＤ
                    '-------------------------------------------------------------
            End Select
            ' Runs for the right button and the middle button, and for a left press on a row,
            ' switching the active pane to the results.
            grdResultActive()
        Catch ex As Exception
            ' The handler reports the caught error from Err.Number and Err.Description and returns
            ' without rethrowing.
            MessageBox.Show("frmMain:dgResult_MouseDown：" & CStr(Err.Number) _
                      & ControlChars.CrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region " 関数:dgResult_MouseUp（結果ペインにてのマウスのボタンの解放された時を表す  ） "

    ''' <summary>
    ''' Toggles the check box in column 0 when the press and the release fall on the same row, then
    ''' disarms the drag armed by the press.
    ''' </summary>
    Private Sub dgResult_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgResult.MouseUp
        Dim iCol As Integer
        Dim iRow As Integer
        Dim oMyHitTestInfo As System.Windows.Forms.DataGrid.HitTestInfo
        Dim iJKNo As Integer                '   10.02ADD
        Try
            '   データグリッドが空の場合
            If Not 1 <= GetMaxRow(dgResult) Then Exit Sub
            '-------------------------------------------------------------
            '   ＳＴ：編集結果ペインのチェックボックス対応
            '-------------------------------------------------------------
            oMyHitTestInfo = CType(sender, System.Windows.Forms.DataGrid).HitTest(e.X, e.Y)
            ' The release position is hit-tested again and compared with the row stored by
            ' dgResult_MouseDown. A release on another row, or off the rows, leaves every check
            ' box unchanged.
            iRow = oMyHitTestInfo.Row
            iCol = oMyHitTestInfo.Column
            If iRow < 0 Then Exit Sub                     '   /*** マウスがデータグリッドの外にある場合は終了 ***/
            '***マウスアップが指定行上以外で行われたときは、処理を中断

            If iRow <> CDbl(pv_sDropDownRow) Then
                '   同一行ではない
                Exit Sub
            End If
            '-------------------------------------------------------------
            '   チェックボックス設定
            '-------------------------------------------------------------
            iJKNo = CInt(dgResult.Item(iRow, 3))          '校種(1～6 = 小１～中３、1001～ = 高１～)確定
            ' Only a release in column 0 changes the value. Example: a press and release on row 4,
            ' column 0, with IsDataSetup true flips True to False or back. With IsDataSetup false,
            ' the release sets the cell to False.
            If 0 = iCol Then                              '   クリックされた列がチェックボックス列か(行は判っている)
                If IsDataSetup(iJKNo) = True Then
                    ' Not is applied to the cell's Object value, which relies on the check column
                    ' holding a Boolean.
                    dgResult.Item(iRow, 0) = Not dgResult.Item(iRow, 0)
                Else
                    dgResult.Item(iRow, 0) = False
                End If
                ' Ends the check column's edit of this cell, so the box shows the new value.
                dgResult.EndEdit(dgResult.TableStyles(0).GridColumnStyles(0), iRow, True)
            End If
            ' Cleared after a release on the pressed row. The earlier exits leave the flag to be
            ' cleared by dgResult_MouseMove.
            pv_bAllowDragDrop = False
            '-------------------------------------------------------------
            '   ＥＮＤ
            '-------------------------------------------------------------
        Catch ex As Exception
            MessageBox.Show("frmMain:dgResult_MouseUp：" & CStr(Err.Number) _
                      & ControlChars.CrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region " 関数:dgResult_MouseMove（マウスのポインタがコントロール内を移動するときに発生する   ） "

    '   ＳＴ：テストトレイへのドラッグ＆ドロップ以降の処理を追加
    Private Sub dgResult_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgResult.MouseMove
        Try
            If Not 1 <= GetMaxRow(dgResult) Then Exit Sub
            ' A drag starts only on the first move after an armed press on a row.
            ' pv_sWhichDragFrom tells dgWel_DragDrop that the text payload is a result row index.
            If pv_bAllowDragDrop And (0 <= CInt(pv_sDropDownRow)) Then
                pv_sWhichDragFrom = "Result"
                ' The flag is reset before DoDragDrop, which blocks until the drop or cancel
                ' finishes: a mouse move that arrives while it ends starts no second drag. The
                ' payload is the hit-test row index as text.
                pv_bAllowDragDrop = False
                dgResult.DoDragDrop(pv_sDropDownRow, System.Windows.Forms.DragDropEffects.Move)
            End If
            ' Reached on every move that passes the row-count check, including after DoDragDrop
            ' returns, so the flag is False whenever the handler gets this far.
            pv_bAllowDragDrop = False
        Catch ex As Exception
            MessageBox.Show("frmMain:dgResult_MouseMove：" & CStr(Err.Number) _
                      & ControlChars.CrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '   ＥＮＤ

#End Region

#Region "　関数:dgWel_DragEnter（テストトレイにドラッグデータが入った場合に発生する）"

    '**********************************************************************************
    '   関数名      ：dgWel_DragEnter
    '   機能        ：テストトレイにドラッグデータが入った場合に発生する
    '   備考        ：ドラッグしてきたデータがコントロール（テストトレイ）に入った場合に発生
    '   引数        ：
    '   戻り値      ：
    '   補足        ：
    '   作成・修正日・内容
    '               ：08.08.12　：結果ペイン追加により修正
    '***********************************************************************************
    '   ＳＴ：テストトレイへのドラッグ＆ドロップ以降の処理を追加
    Private Sub dgWel_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgWel.DragEnter
        ' Any drag carrying text is accepted as a move, whichever control it came from. The source
        ' is only checked on drop, through pv_sWhichDragFrom.
        Try
            'ドラッグされてきたデータ（e）がテキスト形式かどうか調べる
            If e.Data.GetDataPresent(DataFormats.Text) Then
                'テキスト形式なら移動するものとする
                e.Effect = DragDropEffects.Move
            Else
                'テキストのようでなければ無効
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:dgWel_DragEnter：" & CStr(Err.Number) _
                      & ControlChars.CrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '   ＥＮＤ

#End Region

#Region " 関数:dgWel_KeyDown   "

    '   ＳＴ：テストトレイに入った問題を削除するＤｅｌキーを受け付けず（理由：SPD-25)
    Private Sub dgWel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgWel.KeyDown
        Try
            ' Only Delete is intercepted and marked handled so it is not processed further. Every
            ' other key passes through.
            If e.KeyCode = Keys.Delete Then
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:dgWel_KeyDown：" & CStr(Err.Number) _
                      & ControlChars.CrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '   ＥＮＤ

#End Region


#Region " 関数:dgWel_DragDrop  "

    'ドラッグデータがコンロールに入りマウスボタンが開放された場合に発生します。 
    Private Sub dgWel_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgWel.DragDrop
        Dim iGetRow As Integer  ' データグリッドに表示されている行
        Dim iJkNo As Integer
        Try
            ' pv_sWhichDragFrom is set when a drag begins, to "Result" by dgResult_MouseMove. A
            ' "History" source goes to SetTestTrayFromHistory, and any other value is refused with
            ' a message.
            If pv_sWhichDragFrom = "Result" Then
                ' 結果ペインからのデータの受け渡しの場合
                iGetRow = CInt(e.Data.GetData(DataFormats.Text))
                ' Checks run in a fixed order, and each failure shows its own message and leaves
                ' the tray unchanged. Column 3 must pass IsDataSetup, column 1 must equal
                ' pv_sHensyu_Exist, DispWpFile must succeed, and the problem code must be new.
                If 0.0# <= CDbl(pv_sDropDownRow) Then                 '   8.8.12
                    iJkNo = CInt(dgResult.Item(CInt(pv_sDropDownRow), 3))
                    If IsDataSetup(iJkNo) = False Then
                        '-------  小中高設定確認 MyWork('06.8.21)  -------
                        MsgBox("セットアップされていない年度のデータはトレイに入れることはできません", MsgBoxStyle.Exclamation, "エラー")
                        '--------------------------------------
                        Exit Sub
                    End If
                End If

                '-------------------------------------------------------------
                '   ＳＴ：ワープロファイルが参照先にない場合の処理
                '-------------------------------------------------------------
                If GetStringFromDataGrid(dgResult, CInt(pv_sDropDownRow), 1) <> pv_sHensyu_Exist Then
                    ' An unedited row is refused before the file lookup, so DispWpFile only runs
                    ' for edited rows.
                    MessageBox.Show("編集なしの問題はテストトレイに入れられません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' DispWpFile takes the grid, not a row index. The dragged row is already the
                ' current row, because dgResult_MouseDown moves CurrentRowIndex whenever it arms a
                ' drag.
                If DispWpFile(False, dgResult, True, True) = False Then
                    MessageBox.Show("ワープロファイルが参照先にないためテストトレイに入れられません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' False means either the problem code is already in the tray, or
                ' SetTestTrayFromResult hit an exception it has already reported.
                If SetTestTrayFromResult(iGetRow) = False Then
                    MessageBox.Show("すでに追加されています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                '-------------------------------------------------------------
                '   ＥＮＤ
                '-------------------------------------------------------------
            ElseIf pv_sWhichDragFrom = "History" Then
                ' Drops that started from the other source are handled entirely by
                ' SetTestTrayFromHistory.
                SetTestTrayFromHistory(False)
            Else
                MsgBox("ドラッグ＆ドロップのコピー先が不正です", MsgBoxStyle.Exclamation, "エラー")
            End If
            ' Cleared once a drop has been handled or refused as an unknown source. The earlier
            ' Exit Sub paths return before this line.
            pv_sWhichDragFrom = ""
        Catch ex As Exception
            MessageBox.Show("frmMain:dgWel_DragDrop：" & CStr(Err.Number) _
                      & ControlChars.CrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '*********************************************************************************************

#End Region

#Region " 関数: dgResult_DoubleClick「ダブルクリックされた」イベントで追加 "
    ''' <summary>
    ''' Adds the current row of dgResult to the tray on a double-click, with the same checks as a
    ''' drop.
    ''' </summary>
    Private Sub dgResult_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResult.DoubleClick
        Dim oMyCell As System.Windows.Forms.DataGridCell    '   10.02ADD
        Try
            If Not 1 <= GetMaxRow(dgResult) Then Exit Sub

            '-------------------------------------------------------------
            '   ＳＴ：編集結果ペインから行がクリックされていないとき、
            '-------------------------------------------------------------
            If -1 = CInt(pv_sDropDownRow) Or -1 < CInt(pv_sDropDownCol) Then
                ' Lets pending window messages be processed before leaving.
                Application.DoEvents()      '   8.8.12
                Exit Sub
            End If
            '-------------------------------------------------------------
            '   ＥＮＤ
            '-------------------------------------------------------------

            '-------------------------------------------------------------
            '   ＳＴ：ワープロファイルが参照先にない場合の処理
            '-------------------------------------------------------------
            oMyCell = dgResult.CurrentCell                 '10.02ADD
            ' Unlike the drop path, these checks read the row of the current cell, not
            ' pv_sDropDownRow.
            If IsDataSetup(CInt(dgResult.Item(oMyCell.RowNumber, 3))) = False Then
                MsgBox("セットアップされていない年度のデータはトレイに入れることはできません", MsgBoxStyle.Exclamation, "エラー")
                Exit Sub
            End If
            If GetStringFromDataGrid(dgResult, oMyCell.RowNumber, 1) <> pv_sHensyu_Exist Then
                MessageBox.Show("編集なしの問題はテストトレイに入れられません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If DispWpFile(False, dgResult, True, True) = False Then
                MessageBox.Show("ワープロファイルが参照先にないためテストトレイに入れられません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' A False result shows a duplicate notice. An exception inside SetTestTrayFromResult
            ' gives the same notice after its own error box.
            If SetTestTrayFromResult(dgResult.CurrentCell.RowNumber) = False Then
                MsgBox("すでに追加されています。", MsgBoxStyle.Exclamation, "メッセージ")
            End If
            '-------------------------------------------------------------
            '   ＥＮＤ
            '-------------------------------------------------------------
        Catch ex As Exception
            MessageBox.Show("frmMain:dgResult_DoubleClick：" & CStr(Err.Number) _
                      & ControlChars.CrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " 関数:btnPutTray_Click「トレイに入る」ボタンが押されたときに発生する  "

    '**********************************************************************************
    '   関数名      ：btnPutTray_Click
    '   機能        ：トレイに入るボタンが押されたときに発生する
    '   備考        ：問題検索のみ使用可能
    '   引数        ：ByVal sender As System.Object. ByVal e As System.EventArgs 
    '   戻り値      ：なし
    '   補足        ：
    '   作成・修正日・内容
    '               ：08.08.12　：結果ペイン追加により修正
    '               : 2010.01.09 他スレッドから操作できないコントロールは、マルチスレッドから操作できない
    '**********************************************************************************
    Private Sub btnPutTray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPutTray.Click, MenuTAddTest.Click

        ' Both the button and the MenuTAddTest menu item land here. The sound plays before the
        ' batch insert.
        PlaySound("Click4.wav")
        PutTray_All()

    End Sub
    ''' <summary>
    ''' Copies every row ticked in column 0 of dgResult into the tray. After the loop, one message
    ''' reports which kinds of ticked rows could not be copied.
    ''' </summary>
    Private Sub PutTray_All()

        Dim iRow As Integer
        Dim iRowCount As Integer
        Dim bAllEditFlg As Boolean
        Dim bEditFlg As Boolean
        Dim bWpFileErrFlg As Boolean
        Dim oDataset As DataSet
        Dim oDataTable As DataTable

        Try
            Call DelFocus()

            Me.Cursor = Cursors.WaitCursor
            ' The row count comes from the bound DataTable, while the loop reads cells through
            ' dgResult.Item by the same index.
            oDataset = dgResult.DataSource
            oDataTable = oDataset.Tables(dgResult.DataMember)

            iRowCount = oDataTable.Rows.Count

            bAllEditFlg = True
            bEditFlg = False
            bWpFileErrFlg = False
            '***結果一覧の一行目から最後まで処理を繰り返す
            For iRow = 0 To iRowCount - 1
                ' For each ticked row: an edited row is inserted when DispWpFileWithLine succeeds
                ' for that row index, and otherwise sets bWpFileErrFlg. An unedited ticked row
                ' sets bEditFlg.
                If dgResult.Item(iRow, 0) = True Then
                    If dgResult.Item(iRow, 1) = pv_sHensyu_Exist Then
                        '-------------------------------------------------------------
                        '   ＳＴ：ワープロファイルが参照先にない場合の処理
                        '-------------------------------------------------------------
                        If DispWpFileWithLine(False, dgResult, iRow, True) Then '/* *MyWork('06.9.1)ADDDispWpFile単体テスト */
                            ' The Boolean result is discarded, so a row whose problem code is
                            ' already in the tray is skipped without any message.
                            Call SetTestTrayFromResult(iRow)
                        Else
                            bWpFileErrFlg = True
                        End If
                        '-------------------------------------------------------------
                        '   ＥＮＤ
                        '-------------------------------------------------------------
                    Else
                        bEditFlg = True
                    End If
                End If
            Next

            Me.Cursor = Cursors.Default
            ' The two flags pick one of three warnings. Example: three ticked rows, one edited
            ' with its file found, one unedited and one edited without a file, set both flags and
            ' give the combined message. If every ticked row was edited and found, no message
            ' appears.
            If bEditFlg And Not bWpFileErrFlg Then
                '編集なしの問題のみ含まれている場合
                MessageBox.Show("編集なしの問題が含まれています。" _
               & ControlChars.CrLf & "これをテストトレイに入れられませんでした。" _
                 , "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf Not bEditFlg And bWpFileErrFlg Then
                '-------------------------------------------------------------
                '   ＳＴ：ワープロファイルが参照先にない場合の処理
                '-------------------------------------------------------------
                'ワープロファイルが参照先にない問題のみ含まれている時
                MessageBox.Show("ワープロファイルが参照先にない問題が含まれています。" _
                & ControlChars.CrLf & "これをテストトレイに入れられませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                '-------------------------------------------------------------
                '   ＥＮＤ
                '-------------------------------------------------------------
            ElseIf bEditFlg And bWpFileErrFlg Then
                '-------------------------------------------------------------
                '   ＳＴ：ワープロファイルが参照先にない場合の処理
                '-------------------------------------------------------------
                '編集なしの問題とワープロファイルが参照先にない問題が含まれている時
                MessageBox.Show("ワープロファイルが参照先にない問題や編集なしの問題が含まれています。" _
                & ControlChars.CrLf & "これをテストトレイに入れられませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                '-------------------------------------------------------------
            End If
            '-------------------------------------------------------------
            '   ＥＮＤ
            '-------------------------------------------------------------
        Catch ex As Exception
            ' The wait cursor is restored before the error box. Rows inserted before the exception
            ' stay in the tray.
            Me.Cursor = Cursors.Default
            MessageBox.Show("(PutTray_All)エラー番号：" & CStr(Err.Number) _
                                    & ControlChars.CrLf & Err.Description, "エラー")
        End Try

    End Sub
#End Region

#Region "  関数：SetTestTrayFromResult トレイイン（大問中問追加版）（結果ペインからテストトレイにデータを移す）"

    '**********************************************************************************
    '   関数名    : SetTestTrayFromResult
    '   機能        : SetTestTrayFromResult
    '   補足        ：
    '   作成・修正日・内容
    '               ：07.12.1　：全体的に修正（テストトレイに入れる方法について）
    '   コメント    ：
    '**********************************************************************************
    Private Function SetTestTrayFromResult(ByVal iRow As Integer) As Boolean

        ' Builds one tray row from row iRow of dgResult and appends it to the tray table unless
        ' its column 21 code is already there. Returns True only after a row was added.
        Dim oResultDataset As DataSet           '※004L
        Dim oResultDataTable As DataTable       '※004L
        Dim oTrayDateSet As DataSet             '※004L
        Dim oTrayDataTable As DataTable         '※004L

        Dim idx As Integer                      '※004L
        Dim bReturn As Boolean = False          '8.8.12 初期値を設定

        ' These four reads sit outside the Try, so a failure here reaches the caller's handler
        ' rather than this one.
        oResultDataset = dgResult.DataSource
        oResultDataTable = oResultDataset.Tables(dgResult.DataMember)
        oTrayDateSet = dgWel.DataSource
        oTrayDataTable = oTrayDateSet.Tables(dgWel.DataMember)

        Try

            ' sFiles is sized from the upper bound of pb_sMappingNameTbl1. Index 0 is not filled,
            ' and index n holds the text of column n of the result row.
            Dim sFiles(UBound(pb_sMappingNameTbl1)) As String

            '値を格納します。
            For idx = LBound(sFiles) + 1 To UBound(sFiles)
                sFiles(idx) = GetStringFromDataGrid(dgResult, iRow, idx)
            Next idx

            '   小１～中3の場合
            '-------------------------------------------------------------
            '   ＳＴ：現在の校種をＮｏ確定
            '       10.02.ADD
            '-------------------------------------------------------------
            If Trim(pv_sNowJK) = "" Then
                ' The column at pb_ciKensakuJokenColNum is replaced by pv_sNowJK as it stands at
                ' insertion time, or by a single space when that is blank.
                sFiles(pb_ciKensakuJokenColNum) = " "
            Else
                sFiles(pb_ciKensakuJokenColNum) = pv_sNowJK
            End If
            '-------------------------------------------------------------
            '   ＥＮＤ
            '-------------------------------------------------------------
            '-------------------------------------------------------------
            '   ＳＴ：問題コード重複チェック
            '-------------------------------------------------------------
            If Me.CheckDoubleBooking(sFiles(21)) Then       '重複なしの時
                '********************************************************
                '   ・テストトレイのテーブルに、指定の問題を追加
                '********************************************************
                ' 行の追加中はグリッドから外しておき、追加後に結び直す
                dgWel.SetDataBinding(Nothing, "")
                ' The value order matches the tray table. True comes first, so the new row is
                ' ticked. Then come result columns 1 to 22, the column at pv_ciColumnFileID in
                ' position 23, and column 24 last. sFiles needs an upper bound of at least 24, or
                ' the index error is caught below and False is returned.
                oTrayDataTable.Rows.Add(New Object() {True,
                                                         sFiles(1),
                                                         sFiles(2),
                                                         sFiles(3),
                                                         sFiles(4),
                                                         sFiles(5),
                                                         sFiles(6),
                                                         sFiles(7),
                                                         sFiles(8),
                                                         sFiles(9),
                                                         sFiles(10),
                                                         sFiles(11),
                                                         sFiles(12),
                                                         sFiles(13),
                                                         sFiles(14),
                                                         sFiles(15),
                                                         sFiles(16),
                                                         sFiles(17),
                                                         sFiles(18),
                                                         sFiles(19),
                                                         sFiles(20),
                                                         sFiles(21),
                                                         sFiles(22),
                                                         sFiles(pv_ciColumnFileID),
                                                         sFiles(24)})            '   Ａドロップダウン対応

                '-------------------------------------------------------------
                '   ＥＮＤ
                '-------------------------------------------------------------
                dgWel.SetDataBinding(oTrayDateSet, "t_Wel")
                ' Reached only when CheckDoubleBooking found no tray row with the same code in
                ' column 21. The grid is rebound under the fixed name t_Wel before this, and a
                ' duplicate leaves bReturn at its initial False.
                bReturn = True

            End If

        Catch ex As System.Exception
            '   M001 Add
            System.Windows.Forms.MessageBox.Show("frmMain:SetTestTrayFromResult：" & CStr(Err.Number) _
                                    & System.Environment.NewLine & Err.Description, "Error", _
                                        System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        ' Returned on every path, including after a caught exception.
        Return bReturn

    End Function
#End Region

    '******* Ver8.11.5    Topメニュー追加  '06.10.17 ADD START *******
#Region " 関数:btnAllChecked_Click「全チェック」ボタンがクリックされたときに発生する "

    '**********************************************************************************
    '   関数名      ：btnAllChecked_Click
    '   機能        ：「全チェック」ボタンがクリックされたときに発生する
    '   備考        ：全てにチェックマークを付ける
    '   引数        ：ByVal sender As System.Object, ByVal e As System.EventArgs
    '   戻り値      ：
    '   補足        ：
    '   作成・修正日・内容
    '               ：06.10.05　:Top07.11.8作成
    '**********************************************************************************
    Private Sub btnAllChecked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllChecked.Click

        ' Calls the same routine as the clear button, with True. Rows failing IsDataSetup are
        ' skipped, so they are not ticked.
        PlaySound("Click4.wav")
        AllRowCheckControl(True)    '全てのチェックマークプロシージャ

    End Sub

#End Region
    '******* ver8.11.5追加 E N D*******

#Region " 関数:btnAllUnChecked_Click「全解除」ボタンがクリックされたときに発生する  "

    '**********************************************************************************
    '   関数名      ：btnAllUnChecked_Click
    '   機能        ：「全解除」ボタンがクリックされたときに発生する
    '   備考        ：全てのチェックマークを解除する
    '   引数        ：ByVal sender As System.Object, ByVal e As System.EventArgs
    '   戻り値      ：
    '   補足        ：
    '   作成・修正日・内容
    '               ：08.08.12　：結果ペイン追加により修正
    '               ：2010.01.09 他スレッドから操作できないコントロールは、マルチスレッドから操作できない
    '**********************************************************************************
    Private Sub btnAllUnChecked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllUnChecked.Click

        ' Calls the routine with False. Rows failing IsDataSetup are skipped here too, so any tick
        ' they hold stays.
        PlaySound("Click4.wav")
        AllRowCheckControl(False)       '全てのチェックマークを解除プロシージャ

    End Sub

    ''' <summary>
    ''' Writes bFlg into column 0 of each row of the bound table whose column 3 passes IsDataSetup,
    ''' leaving other rows as they are.
    ''' </summary>
    Private Sub AllRowCheckControl(ByVal bFlg As Boolean)

        Dim iRow As Integer
        Dim iRowCount As Integer
        Dim oDataset As DataSet
        Dim oDataTable As DataTable
        Dim iJKNo As Integer            ' 結果行に着目し、その行の校種の設定状況を示す

        Try
            Call DelFocus()
            ' Form controls and the grid are disabled for the loop, then re-enabled on both the
            ' normal path and the error path.
            Call EnabledFormControl(False)

            Me.Cursor = Cursors.WaitCursor
            oDataset = dgResult.DataSource
            oDataTable = oDataset.Tables(dgResult.DataMember)

            iRowCount = oDataTable.Rows.Count
            dgResult.Enabled = False    'dataGridViewロックへ変更　Ver8.11.5
            '***結果一覧の一行目から最後まで処理を繰り返す
            For iRow = 0 To iRowCount - 1
                ''-------------------------------------------------------------
                ''   ＳＴ：ドロップダウン対応
                ''-------------------------------------------------------------
                iJKNo = CInt(oDataTable.Rows(iRow).Item(3))     '校種(1～6 = 小１～中３、1001～ = 高１～)確定
                ''-------------------------------------------------------------
                ''   ＥＮＤ
                ''-------------------------------------------------------------

                If IsDataSetup(iJKNo) = True Then               ' データがあった場合のみチェック
                    ' The value is written only when it differs. Example: with bFlg False, a
                    ' ticked row whose column 3 passes IsDataSetup is cleared, while a ticked row
                    ' that fails it stays ticked.
                    If oDataTable.Rows(iRow).Item(0) <> (bFlg) Then    '同じだったら飛ばす
                        oDataTable.Rows(iRow).Item(0) = (bFlg)         '違ったら取り替える。
                    End If
                End If
            Next

            ' Rebinding to t_MainIndex by name refreshes the grid after the table was changed
            ' directly rather than through dgResult.Item.
            dgResult.SetDataBinding(oDataset, "t_MainIndex")
            dgResult.Enabled = True        'dataGridViewロック解除　Ver8.11.5追加　
            Me.Cursor = Cursors.Default
            Call EnabledFormControl(True)
        Catch ex As Exception
            ' Restores the cursor, the grid and the form controls before the error box, so the
            ' form is not left locked.
            Me.Cursor = Cursors.Default
            dgResult.Enabled = True
            Call EnabledFormControl(True)
            MessageBox.Show("(btnAllChecked_Click)エラー番号：" & CStr(Err.Number) _
                        & ControlChars.CrLf & Err.Description, "エラー")
        End Try

    End Sub
#End Region

    '******* ver8.11.5 追加　START ******
#Region " 関数:grdResultActive 「結果ペインがアクティブ（ボタン等でフォーカスが当たった状態）に変更する」　マウスクリックは関数:dgWel_MouseDown, dgWel_MouseDown "

    '**********************************************************************************
    '   関数名      ：grdResultActive
    '   機能        ：「結果ペインがアクティブ（ボタン等でフォーカスが当たった状態）に変更する」　マウスクリックは関数:dgWel_MouseDown, dgWel_MouseDown
    '   備考        ：非アクティブになったテストトレイは薄グレーで反転表示
    '   引数        ：
    '   戻り値      ：Boolean         ：アクティブに切り替えた場合TRUE
    '   補足        ：
    '   作成・修正日・内容
    '               ：09.07.21　：新規作成
    '               : 2010.01.09 他スレッドから操作できないコントロールは、マルチスレッドから操作できない
    '**********************************************************************************
    Private Function grdResultActive() As Boolean

        '-------------------------------------------------------------
        '   初期設定
        '-------------------------------------------------------------
        '   戻り値
        grdResultActive = False

        ' Returns True only when the active pane actually changes to the results pane. The preview
        ' refresh and the focus call after the If run on every call.
        Try

            '-------------------------------------------------------------
            '   ＳＴ：フォーカス情報を初期化:結果ペインを編集ペインに設定
            '-------------------------------------------------------------
            If pv_iActiveGrid <> tpcNum.dpResults Then
                ' pv_iActiveGrid is the shared record of the active pane. Switching it here sets
                ' the tray selection to light grey with black text and the result selection to
                ' royal blue with white text.
                pv_iActiveGrid = tpcNum.dpResults

                With dgWel
                    .TableStyles(0).SelectionBackColor = Color.LightGray
                    .TableStyles(0).SelectionForeColor = Color.Black
                End With

                '-------------------------------------------------------------
                '   ＳＴ：反転表示
                '-------------------------------------------------------------
                With dgResult
                    .TableStyles(0).SelectionBackColor = Color.RoyalBlue
                    .TableStyles(0).SelectionForeColor = Color.White
                End With

                grdResultActive = True
            End If

            '-------------------------------------------------------------
            '   ＳＴ：プレビュー表示
            '       10.02ADD
            '-------------------------------------------------------------
            ShowCurrentPreview(dgResult)
            '-------------------------------------------------------------
            '   ＥＮＤ
            '-------------------------------------------------------------
            dgResult.Focus()      'Ver.8.11.6　フォーカス外れでボタン選択時の選択対象コントロール認識用

        Catch ex As Exception
            MessageBox.Show("frmMain:grdResultActive：" & CStr(Err.Number) _
                      & ControlChars.CrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
    '******* ver8.11.5 追加　E N D ******

#Region "  関数:CheckDoubleBooking「列[21].問題コードに重複がない事をチェックする)」: テストトレイに新たに追加する問題の問題コードがテストトレイに登録されていないか調べる"

    '**********************************************************************************
    '   関数名        : CheckDoubleBooking
    '   機能        : テストトレイに新たに追加する問題の問題コードがテストトレイに登録されていないか調べる
    '   補足        ：
    '   作成・修正日・内容
    '               ：09.07.21　：マルチページ処理向けに新規作成
    '   コメント    ：
    '**********************************************************************************
    Private Function CheckDoubleBooking(ByVal sMondaiCode As String) As Boolean

        Dim oDataset As DataSet
        Dim oDataTable As DataTable
        Dim iRow As Integer
        Dim iRowCount As Integer

        ' Returns True when no tray row holds sMondaiCode in column 21, so an empty tray always
        ' allows the add. The first match returns False at once.
        oDataset = dgWel.DataSource
        oDataTable = oDataset.Tables(dgWel.DataMember)

        Try
            iRowCount = oDataTable.Rows.Count

            For iRow = 0 To iRowCount - 1
                If oDataTable.Rows(iRow).Item(21) = sMondaiCode Then            '問題コードが一致する
                    Return False
                End If
            Next

            '該当問題を追加してよい
            Return True

        Catch ex As Exception
            ' After the error box the function ends without a Return, so it yields Boolean's
            ' default False and the caller adds nothing.
            MessageBox.Show("(CheckDoubleBooking)エラー番号：" & CStr(Err.Number) _
                            & ControlChars.CrLf & Err.Description, "エラー")
        End Try

    End Function
#End Region

#Region " 関数:dgWel_MouseDown（テストトレイにてマウスのボタンが押されたときに発生する） "

    '**********************************************************************************
    '   関数名      ：dgWel_MouseDown（ＭｏｕｓｅＤｏｗｎイベント）
    '   機能        ：テストトレイにてマウスのボタンが押されたときに発生する
    '   備考        ：右クリックの場合：
    '             ：左クリックの場合：ドラッグドロップの開始時刻設定のみ
    '   引数        ：Ｂｕｔｔｏｎ：右、左、中央ボタンのどれが押されたかを意味する定数
    '             ：Ｘ，Ｙ：押されたときのマウスポインタの水平座標（を表す数値）
    '   戻り値      ：
    '   補足        ：
    '   作成・修正日・内容
    '               ：09.07.16 M003 ADD マルチページ対応
    '**********************************************************************************
    Private Sub dgWel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgWel.MouseDown
        Dim bReturn As Boolean                              '8.8.12
        Dim iNowRow As Integer                              '   8.8.12
        Dim iMaxRow As Integer                              '   8.8.12
        Dim oMyHitTestInfo As System.Windows.Forms.DataGrid.HitTestInfo

        Try
            ' Ｍ003 ADD
            '------------------------------
            ' 初期画面
            '------------------------------
            If 0 = GetMaxRow(dgWel) Then
                conMenuTray_TrayDel.Enabled = False                 '*** Ver8.11.5追加  ******
                conMenuTray_PDF.Enabled = False                     '   08.08.12
                conMenuTray_Text.Enabled = False                    '   08.08.12
                conMenuTray_WpTan.Enabled = False                   '   08.08.12
                conMenuTray_WpAll.Enabled = False                   '   08.08.12
                Exit Sub
            End If

            oMyHitTestInfo = CType(sender, System.Windows.Forms.DataGrid).HitTest(e.X, e.Y)
            ' Unlike the result grid, the tray's hit row and column are stored as Integers.
            pv_iWelMouseDownRow = oMyHitTestInfo.Row
            pv_iWelMouseDownCol = oMyHitTestInfo.Column

            iNowRow = dgWel.CurrentCell.RowNumber
            iMaxRow = GetMaxRow(dgWel)

            '************************************************
            '  右クリックの場合
            Select Case e.Button    'e は System.Windows.Forms.MouseEventArgs
                ' Right button: TrayDel, PDF, WpTan and WpAll follow whether a row was hit, while
                ' Text depends only on column 3. Example: a hit row with 2000 in column 3 enables
                ' four entries and disables Text. A press off the rows disables all five.
                Case System.Windows.Forms.MouseButtons.Right
                    '-------------------------------------------------------------
                    '   ＳＴ：メニューコントロール
                    '-------------------------------------------------------------
                    If -1 = pv_iWelMouseDownRow Then
                        bReturn = False
                    Else
                        bReturn = True
                        With dgWel
                            .UnSelect(iNowRow)
                            ' The right-clicked row becomes the current row, after the previous
                            ' current row is unselected.
                            .CurrentRowIndex = pv_iWelMouseDownRow
                        End With
                    End If

                    conMenuTray_TrayDel.Enabled = bReturn           '*** Ver8.11.5追加  ******
                    conMenuTray_PDF.Enabled = bReturn
                    If -1 <> pv_iWelMouseDownRow Then
                        If CInt(dgWel.Item(pv_iWelMouseDownRow, 3)) = 2000 Then
                            conMenuTray_Text.Enabled = False
                        Else
                            conMenuTray_Text.Enabled = True
                        End If
                    Else
                        conMenuTray_Text.Enabled = False
                    End If
                    conMenuTray_WpTan.Enabled = bReturn
                    conMenuTray_WpAll.Enabled = bReturn
                    '-------------------------------------------------------------
                    '   ＥＮＤ
                    '-------------------------------------------------------------
                    '-------------------------------------------------------------
                    '   ＳＴ：（始点にする）ドラッグドロップ、選択されたドラッグオブジェクトを参照
                Case System.Windows.Forms.MouseButtons.Left '89.01.09　２行目追加

                    ' Left button: a press off the rows exits before grdWelActive. For columns
                    ' after 0 only the current row moves; no drag is armed from the tray.
                    If -1 = pv_iWelMouseDownRow Then Exit Sub
                    If 0 < pv_iWelMouseDownCol Then
                        With dgWel
                            .UnSelect(iNowRow)  '   8.8.12
                            '   8.8.12
                            .CurrentRowIndex = pv_iWelMouseDownRow
                        End With
                    End If
                    '-------------------------------------------------------------
                    '   ＥＮＤ
                    '-------------------------------------------------------------
            End Select
            ' Switches the active pane to the tray. It is not reached when the tray is empty or a
            ' left press misses the rows.
            grdWelActive()
        Catch ex As Exception
            MessageBox.Show("frmMain:dgWel_MouseDown：" & CStr(Err.Number) _
                      & ControlChars.CrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
