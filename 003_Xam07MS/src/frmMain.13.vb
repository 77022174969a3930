' Handles two areas of the main form: reordering and selecting rows in dgWel, and showing stored
' history as a tree. In dgWel, a mouse release, the up button or the down button passes two row
' indexes to SwapRecord. grdWelActive then gives dgWel the active highlight colours and refreshes
' the preview. The history tree is built from GetAllHistory in three levels: a date node, a set
' node, and a leaf holding one record's fields joined with "|". Renaming a set, deleting nodes and
' dragging all work on pv_TvnSelectedNode, which tvHistory_MouseDown stores, so the menu and drag
' handlers depend on that event having run first.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

#End Region
#Region "変数定義"


#End Region

#Region "集合WindowsのEvent処理"
    ''' <summary>
    ''' A left-button release is treated as a click or as a row move, by comparing the release row r
    ''' with pv_iWelMouseDownRow. Releasing on that same row in column 0 toggles the check cell.
    ''' Releasing on any other row hands both row indexes to SwapRecord and makes r the current row.
    ''' </summary>
    Private Sub dgWel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgWel.MouseUp
        Dim r As Integer
        Dim c As Integer
        Dim hti As System.Windows.Forms.DataGrid.HitTestInfo

        Try
            ' When the grid is empty it returns before HitTest, so r and c are never read.
            If 0 = GetMaxRow(Me.dgWel) Then Exit Sub
            hti = CType(sender, DataGrid).HitTest(e.X, e.Y)
            r = hti.Row
            c = hti.Column

            If e.Button <> MouseButtons.Left Then Exit Sub

            ' HitTest gives a negative row when the pointer is not over a data row, such as on a
            ' header or blank area.
            If r < 0 Then Exit Sub

            If r = pv_iWelMouseDownRow Then
                ' Column 0 holds a Boolean, so Not flips it; a release on any other column of the
                ' pressed row does nothing.
                If 0 = c Then dgWel.Item(r, 0) = Not dgWel.Item(r, 0)
            Else
                ' The upper bound of pb_sMappingNameTbl1 is passed as the last column index that
                ' SwapRecord should handle.
                SwapRecord(pv_iWelMouseDownRow, r, dgWel, UBound(pb_sMappingNameTbl1))
                dgWel.UnSelect(pv_iWelMouseDownRow)
                ' The old row's highlight is cleared first, then the cursor moves to the release
                ' row, so only one row looks selected.
                dgWel.CurrentRowIndex = r

            End If

        Catch ex As Exception
            MessageBox.Show("frmMain:dgWel_MouseUp：" & CStr(Err.Number) _
                     & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub dgWel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgWel.Paint
        Try
            ' Every repaint reselects the current row so the highlight stays visible; any
            ' exception, such as having no current cell, is ignored here.
            Me.dgWel.Select(Me.dgWel.CurrentCell.RowNumber)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub dgWel_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgWel.CurrentCellChanged
        Try
            ' Any column index above 8 is sent back to column 0 of the same row, so the cursor
            ' never rests past column 8.
            If dgWel.CurrentCell.ColumnNumber > 8 Then
                Me.dgWel.CurrentCell = New DataGridCell(dgWel.CurrentCell.RowNumber, 0)
            End If
            ''セルが変化
            If Not grdWelActive() Then
                ShowCurrentPreview(dgWel)
            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:dgWel_CurrentCellChanged：" & CStr(Err.Number) & vbCrLf & Err.Description _
              , "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub dgWel_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgWel.DataSourceChanged
        Try
            ' These are reset whenever dgWel is rebound, so values held for the previous data
            ' source are not carried over.
            Me.pv_grdPrevDataBef = Nothing
            Me.pv_iPrevRowBef = 0
        Catch ex As Exception
            MessageBox.Show("frmMain:dgWel_DataSourceChanged：" & CStr(Err.Number) & vbCrLf & Err.Description _
             , "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns True only when the active grid switches from another grid to dgWel. In that case
    ''' dgResult's selection turns gray on black and dgWel's turns royal blue on white. Either way
    ''' it then shows dgWel's preview and focuses dgWel. On an exception it shows a message and
    ''' returns False.
    ''' </summary>
    Private Function grdWelActive() As Boolean
        grdWelActive = False
        Try
            If Me.pv_iActiveGrid <> tpcNum.dpWel Then
                Me.pv_iActiveGrid = tpcNum.dpWel
                With Me.dgResult
                    ' Both grids need at least one table style; if not, the catch below reports
                    ' the error.
                    .TableStyles(0).SelectionBackColor = System.Drawing.Color.LightGray
                    .TableStyles(0).SelectionForeColor = System.Drawing.Color.Black
                End With
                With Me.dgWel
                    .TableStyles(0).SelectionBackColor = System.Drawing.Color.RoyalBlue
                    .TableStyles(0).SelectionForeColor = System.Drawing.Color.White
                End With
                grdWelActive = True
            End If
            ShowCurrentPreview(dgWel)
            Me.dgWel.Focus()
        Catch ex As Exception
            MessageBox.Show("frmMain:grdWelActive：" & CStr(Err.Number) & vbCrLf & Err.Description _
             , "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim i As Integer
        Dim RowCnt As Integer
        ' Moving focus to txtDummy and pumping messages lets the grid leave any cell edit before
        ' rows are swapped.
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        Try
            If GetMaxRow(Me.dgWel) = 0 Then Exit Sub
            RowCnt = GetMaxRow(Me.dgWel)
            i = dgWel.CurrentCell.RowNumber

            ' Row 0 cannot move up. For example, if the current row is 3, rows 3 and 2 go to
            ' SwapRecord and the cursor follows to row 2.
            If RowCnt > 0 And i > 0 Then
                PlaySound("Click4.wav")
                SwapRecord(i, i - 1, dgWel, UBound(pb_sMappingNameTbl1))
                dgWel.UnSelect(i)
                dgWel.CurrentRowIndex = dgWel.CurrentRowIndex - 1
            End If
            ' It is called even when nothing moved, so the button click still returns the active
            ' highlight and focus to dgWel.
            grdWelActive()

        Catch ex As Exception
            MessageBox.Show("frmMain:btnUp_Click：" & CStr(Err.Number) _
                       & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim i As Integer
        Dim RowCnt As Integer
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        Try
            If GetMaxRow(Me.dgWel) = 0 Then Exit Sub
            RowCnt = GetMaxRow(Me.dgWel)
            i = dgWel.CurrentCell.RowNumber

            ' The last row (index RowCnt-1) cannot move down. For example, with 5 rows and the
            ' current row at 4, nothing is swapped.
            If RowCnt > 0 And i < RowCnt - 1 Then
                PlaySound("Click4.wav")
                SwapRecord(i, i + 1, dgWel, UBound(pb_sMappingNameTbl1))
                dgWel.UnSelect(i)
                dgWel.CurrentRowIndex = dgWel.CurrentRowIndex + 1
            End If
            grdWelActive()
        Catch ex As Exception
            MessageBox.Show("frmMain:btnDown_Click：" & CStr(Err.Number) _
                & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#Region "履歴処理"

    Private Sub CleartvHistory()
        Me.tvHistory.Nodes.Clear()
    End Sub

    ''' <summary>
    ''' Builds the tree in one pass, opening a new date node or set node only when the value differs
    ''' from the previous record. This assumes the records come grouped by date and then by test ID.
    ''' sDaymon and sTestId hold the indexes of the latest date node and set node. For example,
    ''' records (A,7), (A,7), (B,9) give node A with set 7 holding two leaves, then node B with set
    ''' 9 holding one.
    ''' </summary>
    Private Sub SetHistoryTree()
        Try
            Dim i As Integer
            Dim sDate As String
            Dim UboundOfsAllHistory As Integer
            Dim sDaymon As String
            Dim iTestId As Integer
            Dim iOkId As Integer
            Dim sTestId As String

            Dim sPrevDate As String
            Dim sErrNo As String
            Dim sHistoryMsg As String
            Dim ahiHistoryIndexes() As HISTORYINDEX

            Call CleartvHistory()
            Me.tvHistory.Refresh()
            sErrNo = GetAllHistory(ahiHistoryIndexes, sHistoryMsg)
            ' A non-empty error number means the read failed, and the tree is left cleared.
            If sErrNo <> "" Then 'エラー
                MessageBox.Show("(SetHistoryTree)エラー番号：" & sErrNo _
                    & vbCrLf & sHistoryMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            UboundOfsAllHistory = UBound(ahiHistoryIndexes)

            ' Starting at -1 makes the first date node index 0.
            sDaymon = CStr(-1)
            For i = 0 To UboundOfsAllHistory
                sDate = Mid(ahiHistoryIndexes(i).dateDate.ToString("yyyy/MM/dd"), 1, 10)
                If sPrevDate <> sDate Then
                    Me.tvHistory.Nodes.Add(sDate)
                    sPrevDate = sDate
                    sDaymon = CStr(CDbl(sDaymon) + 1)
                    ' The set counter restarts for each date, so set indexes begin at 0 under
                    ' every date node.
                    iTestId = 0
                    sTestId = CStr(-1)
                End If
                iOkId = ahiHistoryIndexes(i).iTestID
                If (iTestId <> iOkId) Then
                    ' A set is labelled with its trimmed set name, or with its test ID number when
                    ' the name is blank.
                    If Trim(ahiHistoryIndexes(i).sSetName) = "" Then
                        Me.tvHistory.Nodes(CInt(sDaymon)).Nodes.Add(CStr(iOkId))

                    Else

                        Me.tvHistory.Nodes(CInt(sDaymon)).Nodes.Add(Trim(ahiHistoryIndexes(i).sSetName))

                    End If
                    iTestId = iOkId
                    sTestId = CStr(CDbl(sTestId) + 1)
                End If


                ' The leaf joins seven fields with "|". The delete handler later reads fields back
                ' out of this node's path with GetNodeItem.
                Me.tvHistory.Nodes(CInt(sDaymon)).Nodes(CInt(sTestId)).Nodes.Add( _
                ahiHistoryIndexes(i).sDaimonNo & "|" _
                & ahiHistoryIndexes(i).sNendoCode & "|" _
                & ahiHistoryIndexes(i).sKousyuName & "|" _
                & ahiHistoryIndexes(i).sPrefName & "|" _
                & ahiHistoryIndexes(i).sDaigakumei & "|" _
                & ahiHistoryIndexes(i).sGakubuGakka & "|" _
                & ahiHistoryIndexes(i).sNitteiHoushiki)
            Next
        Catch ex As Exception
            MessageBox.Show("(SetHistoryTree)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub tvHistory_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvHistory.MouseDown
        Try
            ' The node under the pointer becomes the target for the context menu, rename and drag.
            ' When there is no node there, all three menu items are disabled.
            Me.pv_TvnSelectedNode = Me.tvHistory.GetNodeAt(e.X, e.Y)
            If IsNothing(Me.pv_TvnSelectedNode) Then
                Me.conMenuTrVw_NameChg.Enabled = False
                Me.conMenuTrVw_Kakunou.Enabled = False
                Me.conMenuTrVw_DeleteNode.Enabled = False
                Exit Sub
            End If
            Me.pv_sTvFullPath = Me.pv_TvnSelectedNode.FullPath
            '選択したノードは日時か？セットか？
            Dim iNodeLevel As Integer
            iNodeLevel = GetNodeLevel(pv_sTvFullPath)
            ' Only set nodes (level 1) allow in-place renaming; dates and leaves allow just store
            ' and delete.
            If iNodeLevel = 1 Then ' セットか？
                Me.tvHistory.LabelEdit = True
                Me.conMenuTrVw_NameChg.Enabled = True
                Me.conMenuTrVw_Kakunou.Enabled = True
                Me.conMenuTrVw_DeleteNode.Enabled = True
            Else '日付か院生名の、
                Me.tvHistory.LabelEdit = False
                Me.conMenuTrVw_NameChg.Enabled = False
                Me.conMenuTrVw_Kakunou.Enabled = True
                Me.conMenuTrVw_DeleteNode.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:tvHistory_MouseDown：" & CStr(Err.Number) _
                     & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tvHistory_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvHistory.BeforeLabelEdit
        ' Nodes with empty text are not stored, so pv_TvnBeforeEditNode keeps the previous node.
        If e.Node.Text <> "" Then
            '編集直前のNodeを保存
            Me.pv_TvnBeforeEditNode = e.Node
        End If
    End Sub
    ''' <summary>
    ''' Checks the new set name and saves it. sDate is the text before the first backslash of the
    ''' edited node's path. sOrgLabel is the text after that backslash. For the path "D\Set1",
    ''' IndexOf gives 1, so Mid starts at 1+2=3 and yields "Set1".
    ''' </summary>
    Private Sub tvHistory_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvHistory.AfterLabelEdit
        Dim objNode As System.Windows.Forms.TreeNode
        Dim sGetTpath As String
        Dim sErrMsg As String
        Dim sOrgLabel As String
        Dim hiKeep As HISTORYINDEX
        '編集後
        Dim sAftername As String   '編集後Node 名
        Dim sNewLabelMae As String '編集後ラベル  自分だけ
        Dim sDate As String
        Try

            '編集直前のNodeをとりだす
            sGetTpath = Me.pv_TvnBeforeEditNode.FullPath
            '編集直後にこの部分にreturnされる

            sDate = Mid(sGetTpath, 1, sGetTpath.IndexOf("\"))
            sAftername = e.Node.Text  '編集後Node 名

            sNewLabelMae = e.Label    '編集後ラベル  自分だけ

            ' e.Label is Nothing when the edit ends with no change, and Trim turns that into "".
            ' So both a blank name and an unchanged edit are cancelled.
            If Trim(sNewLabelMae) = "" Then
                Try
                    Me.pv_TvnSelectedNode.EndEdit(True)
                Catch
                End Try
                e.CancelEdit = True
                Me.tvHistory.LabelEdit = False

                Exit Sub
            End If


            ' Each top-level node's children are checked as "date\name". A clash with any set
            ' under the same date rejects the name.
            sAftername = sDate & "\" & sNewLabelMae '編集後Node 名
            For Each objNode In Me.tvHistory.Nodes
                If Not ActRecursive(objNode, sAftername) Then
                    MsgBox("同日、同名の名前がすでに登録されています", MsgBoxStyle.Exclamation, "エラー")
                    Try
                        Me.pv_TvnSelectedNode.EndEdit(True)
                    Catch
                    End Try
                    e.CancelEdit = True
                    Me.tvHistory.LabelEdit = False

                    Exit Sub
                End If
            Next

            '過去の名前を変えたい場合
            '変更後のパス名をつくる
            hiKeep.dateDate = (sDate)
            sOrgLabel = Mid(sGetTpath, sGetTpath.IndexOf("\") + 2, Len(sGetTpath))
            hiKeep.sSetName = sNewLabelMae
            Try
                ' The edit is committed to the tree before the new name is saved through
                ' Set_SetName.
                Me.pv_TvnSelectedNode.EndEdit(False)
            Catch
            End Try
            Set_SetName(hiKeep, sOrgLabel, sErrMsg)
        Catch ex As Exception
            MessageBox.Show("frmMain:tvHistory_AfterLabelEdit：" & CStr(Err.Number) _
                     & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False as soon as a direct child's "parent\child" text equals sEditedPath, otherwise
    ''' True. Only one level below nodeTemp is checked.
    ''' </summary>
    Private Function ActRecursive(ByVal nodeTemp As TreeNode, ByVal sEditedPath As String) As Boolean

        Dim node2 As TreeNode
        '子Nodeを探索する
        For Each node2 In nodeTemp.Nodes

            If nodeTemp.Text & "\" & node2.Text = sEditedPath Then
                Return False

            End If

        Next

        Return True

    End Function
    ''' <summary>
    ''' The tree is built on the first tick, and then the timer is switched off so it does not
    ''' rebuild again.
    ''' </summary>
    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        Call SetHistoryTree()
        Me.Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' After the user confirms, it deletes every record under the selected node through
    ''' Del_TestLogIndex. It handles a date node (every leaf of every set), a set node (its leaves)
    ''' or a single leaf. The first failure shows a message and stops; deletions already done stay
    ''' done.
    ''' </summary>
    Private Sub conMenuTrVw_DeleteNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuTrVw_DeleteNode.Click
        Try
            If MsgBoxResult.Cancel = MsgBox("指定した履歴を削除してよろしいですか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "確認") Then
                Exit Sub
            End If
            Dim i As Integer
            Dim j As Integer
            Dim nodes() As TreeNode
            Dim sDate As String
            Dim nodeTemp As TreeNode
            Dim nodeSetName As TreeNode
            Dim sNodepath As String
            Dim iNodeLevel As Integer
            Dim sDaimonNo As String
            Dim sSetName As String
            Dim sRetMsg As String
            Dim sDelMsg As String
            sNodepath = Me.pv_TvnSelectedNode.FullPath
            iNodeLevel = GetNodeLevel(sNodepath)
            If iNodeLevel > 0 Then
                ' sDate holds the first path segment, which is the date node text for every
                ' level above 0.
                sDate = Mid(sNodepath, 1, sNodepath.IndexOf("\"))
            Else
                sDate = sNodepath
            End If

            If iNodeLevel = 0 Then

                For Each nodeTemp In Me.pv_TvnSelectedNode.Nodes '各日付のコレクション
                    i = -1
                    For Each nodeSetName In nodeTemp.Nodes ' 各セットのコレクション
                        i = i + 1
                        sNodepath = nodeSetName.FullPath
                        ' The record key is the first seven characters of path item 2, and the set
                        ' name is path item 1.
                        sDaimonNo = GetNodeItem(sNodepath, 2).Substring(0, 7)
                        sSetName = GetNodeItem(sNodepath, 1)
                        sRetMsg = Del_TestLogIndex(sDate, sDaimonNo, sSetName, sDelMsg)
                        If sRetMsg <> "" Then
                            MsgBox("履歴の削除に失敗しました。", MsgBoxStyle.Exclamation, "エラー")
                            Exit Sub
                        End If
                        ' Nodes are collected and removed only after the loop, because removing
                        ' them while For Each walks the same collection would break the loop.
                        ReDim Preserve nodes(i)
                        nodes(i) = nodeSetName

                    Next
                    For j = 0 To i
                        nodes(j).Remove()
                    Next

                Next
            ElseIf iNodeLevel = 1 Then

                i = -1
                For Each nodeTemp In Me.pv_TvnSelectedNode.Nodes
                    i = i + 1
                    sNodepath = nodeTemp.FullPath
                    sDaimonNo = GetNodeItem(sNodepath, 2).Substring(0, 7)
                    sSetName = GetNodeItem(sNodepath, 1)
                    sRetMsg = Del_TestLogIndex(sDate, sDaimonNo, sSetName, sDelMsg)
                    If sRetMsg <> "" Then
                        MsgBox("履歴の削除に失敗しました。", MsgBoxStyle.Exclamation, "エラー")
                        Exit Sub
                    End If
                    ReDim Preserve nodes(i)
                    nodes(i) = nodeTemp

                Next
                For j = 0 To i
                    nodes(j).Remove()
                Next

            ElseIf iNodeLevel = 2 Then
                sDaimonNo = GetNodeItem(sNodepath, 2).Substring(0, 7)
                sSetName = GetNodeItem(sNodepath, 1)

                sRetMsg = Del_TestLogIndex(sDate, sDaimonNo, sSetName, sDelMsg)
                If sRetMsg <> "" Then
                    MsgBox("履歴の削除に失敗しました。", MsgBoxStyle.Exclamation, "エラー")
                    Exit Sub
                End If
                Me.pv_TvnSelectedNode.Remove()

            End If
            ' After a date delete the whole tree is rebuilt from storage; other levels use
            ' TreeViewReset.
            If iNodeLevel <> 0 Then
                Call TreeViewReset()
            Else
                Call SetHistoryTree()
            End If
            Me.tvHistory.Refresh()

        Catch ex As Exception
            MessageBox.Show("frmMain:conMenuTrVw_DeleteNode_Click：" & CStr(Err.Number) _
                     & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub conMenuTrVw_Kakunou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuTrVw_Kakunou.Click
        ' The store menu calls SetTestTrayFromHistory with False, while a double-click on the tree
        ' calls it with True.
        Call SetTestTrayFromHistory(False)
    End Sub

    Private Sub conMenuTrVw_NameChg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuTrVw_NameChg.Click
        Try
            Dim iNodeLevel As Integer
            iNodeLevel = GetNodeLevel(pv_sTvFullPath)
            ' BeginEdit only works here because MouseDown set LabelEdit to True for set nodes.
            If iNodeLevel = 1 Then '選択したのはセットである。
                Me.pv_TvnSelectedNode.BeginEdit()

            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:conMenuTrVw_NameChg_Click：" & CStr(Err.Number) _
                     & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub tvHistory_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvHistory.DoubleClick
        Call SetTestTrayFromHistory(True)
    End Sub
    Private Sub tvHistory_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvHistory.MouseMove
        Try

            '移動できるオブジェクト（名前表示のTextBox）が選択された場合
            If e.Button = MouseButtons.Left Then
                If IsNothing(Me.pv_TvnSelectedNode) Then Exit Sub
                pv_sWhichDragFrom = "History"
                pv_sDropDownRow = "0"
                '名前表示のTextBoxがComboBoxにドロップされた時の効果を指定
                Me.dgResult.DoDragDrop(Me.pv_sDropDownRow, DragDropEffects.Move)

            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:tvHistory_MouseMove：" & CStr(Err.Number) _
                     & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
