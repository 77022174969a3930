' Moves history-tree entries into the test tray grid, runs free-word searches, and handles the
' result-grid navigation buttons and the restart offered by the options menu. A history path has
' the form date\set name\problem text, where the date is ten characters and the problem text holds
' seven pipe-separated fields. GetNodeLevel, GetNodeItem and SetHisFromNode split that path,
' GetHistoryETC_Info fills in the rest of a HISTORYINDEX from the database, and
' SetTestTrayFromHistory adds the result as a row of the table bound to dgWel. The form fields
' pv_sTvFullPath and pv_TvnSelectedNode carry the selected history node and must be set before
' SetTestTrayFromHistory runs. A free-word search is labelled with one of the STR_TREEFREE
' prefixes and added to the search tree only when it succeeds.
Option Explicit On
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prefixes for search-tree labels, which ZenbunKensaku builds as "&gt;" + prefix + word + "]";
    ''' the checked radio button decides which prefix is used.
    ''' </summary>
    Private Const STR_TREEFREEDAIGAKU As String = "大学・学部 ["
    Private Const STR_TREEFREEMONDAI As String = "問題文 ["
    Private Const STR_TREEFREEMEMO As String = "メモ・備考 ["
    Private Const STR_TREEFREEBUNRUI As String = "検索分類名 ["

    ''' <summary>
    ''' A leaf (level 2) adds one problem. A date or set node (level 0 or 1) adds every leaf under
    ''' it, unless bOnlyItem is True, in which case nothing is added. Each entry is completed from
    ''' the database first, and a lookup error stops the whole run, including any entries still left
    ''' in the loop.
    ''' </summary>
    Private Sub SetTestTrayFromHistory(Optional ByVal bOnlyItem As Boolean = False)
        Dim iCount As Integer
        Dim sFullPath() As String
        Dim sMsgErr As String
        Dim sDaimonNo As String
        Dim dtDate As Date
        Dim strctHis As HISTORYINDEX
        Dim sNodePath As String
        Dim iLevel As Integer
        Dim ds As DataSet
        Dim dtTray As DataTable
        Dim bSameItem As Boolean
        Dim crsBeforeCur As Cursor

        ' The tray table is found through the grid's own binding, so dgWel must already be bound
        ' to a DataSet.
        ds = CType(dgWel.DataSource, DataSet)
        dtTray = ds.Tables(dgWel.DataMember) 'テストトレイ用テーブル
        bSameItem = False

        ' The previous cursor is saved so that every exit can restore it, including the early Exit
        ' Sub after a lookup error. DoEvents lets the wait cursor appear before the database work
        ' starts.
        crsBeforeCur = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Try
            sNodePath = pv_sTvFullPath
            iLevel = GetNodeLevel(sNodePath)
            Select Case iLevel
                Case 0, 1
                    If bOnlyItem Then Exit Select
                    ' sFullPath receives only leaf paths, one per problem. It stays unassigned if
                    ' the selected node has no leaves beneath it.
                    Call GetAllNodes(pv_TvnSelectedNode, iLevel, sFullPath)
                    For iCount = LBound(sFullPath) To UBound(sFullPath)
                        ' Item 2 is the last path segment (the pipe-separated problem text), item
                        ' 0 is the leading ten-character date, and item 1 is the set name.
                        sDaimonNo = GetNodeItem(sFullPath(iCount), 2)
                        dtDate = CDate(GetNodeItem(sFullPath(iCount), 0))
                        strctHis = SetHisFromNode(sDaimonNo, dtDate, GetNodeItem(sFullPath(iCount), 1))
                        sMsgErr = GetHistoryETC_Info(strctHis)
                        If sMsgErr <> "" Then
                            ' The cursor is restored here because Exit Sub skips the restore at
                            ' the end of the method.
                            Cursor.Current = crsBeforeCur
                            MsgBox(sMsgErr, MsgBoxStyle.Exclamation, "エラー")
                            Exit Sub
                        End If
                        If CheckDoubleBooking(strctHis.sDaimonNo) Then
                            With strctHis
                                dgWel.SetDataBinding(Nothing, "")
                                ' The argument order must match the column order of the tray
                                ' table: a leading True, then the HISTORYINDEX members as listed.
                                ' Because the grid is rebound by the name t_Wel, the tray table
                                ' must carry that name.
                                dtTray.Rows.Add(True, .sHenshu, .sKaitou, .sNendoCode, .sKousyuName, .sPrefName, .sDaigakumei, .sGakubuGakka, .sNitteiHoushiki, .iDaimonID, .sBunrui(0), .sBunrui(1), .sBunrui(2), .sBunrui(3), .sBunrui(4), .sBunrui(5), .sBunrui(6), .sBunrui(7), .sNannido, .sHoshiki, .sMemo, .sDaimonNo, .sNyushiInfo, .sFileID, .sFindItems)
                                dgWel.SetDataBinding(ds, "t_Wel")
                            End With
                        ElseIf LBound(sFullPath) < UBound(sFullPath) Then
                            If bSameItem = False Then
                                MsgBox("重複している問題があります。" & vbCrLf & "重複していない問題のみ追加します。", MsgBoxStyle.Exclamation, "メッセージ")
                                bSameItem = True
                            End If
                        Else
                            MsgBox("すでに追加されています。", MsgBoxStyle.Exclamation, "メッセージ")
                        End If
                    Next
                ' At level 2 the selected path is itself a leaf, so it is split directly.
                Case 2
                    sDaimonNo = GetNodeItem(sNodePath, 2)
                    dtDate = CDate(GetNodeItem(sNodePath, 0))
                    strctHis = SetHisFromNode(sDaimonNo, dtDate, GetNodeItem(sNodePath, 1))
                    sMsgErr = GetHistoryETC_Info(strctHis)
                    If sMsgErr <> "" Then
                        Cursor.Current = crsBeforeCur
                        MsgBox(sMsgErr, MsgBoxStyle.Exclamation, "エラー")
                        Exit Sub
                    End If
                    If CheckDoubleBooking(strctHis.sDaimonNo) Then
                        With strctHis
                            dgWel.SetDataBinding(Nothing, "")
                            dtTray.Rows.Add(True, .sHenshu, .sKaitou, .sNendoCode, .sKousyuName, .sPrefName, .sDaigakumei, .sGakubuGakka, .sNitteiHoushiki, .iDaimonID, .sBunrui(0), .sBunrui(1), .sBunrui(2), .sBunrui(3), .sBunrui(4), .sBunrui(5), .sBunrui(6), .sBunrui(7), .sNannido, .sHoshiki, .sMemo, .sDaimonNo, .sNyushiInfo, .sFileID, .sFindItems)
                            dgWel.SetDataBinding(ds, "t_Wel")
                        End With
                    Else
                        MsgBox("すでに追加されています。", MsgBoxStyle.Exclamation, "メッセージ")
                    End If
            End Select
        Catch ex As Exception
            Cursor.Current = crsBeforeCur
            MessageBox.Show("frmMain:SetTestTrayFromHistory：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = crsBeforeCur
    End Sub

    '概要　　:ノードのレベルを取得する
    Private Function GetNodeLevel(ByVal sFullPath As String) As Integer
        Dim iRet As Integer = 0
        Dim sTarget As String
        Dim iPos As Integer
        Try
            ' The level is always measured on pv_sTvFullPath, because the argument is replaced
            ' with it. No backslash gives 0, exactly one gives 1, and two or more give 2. For
            ' example, in "D\S\P" the first separator is at index 1, and the remainder "S\P" still
            ' contains one, so the result is 2.
            sFullPath = pv_sTvFullPath
            iPos = sFullPath.IndexOf("\")
            If iPos <> -1 Then
                ' Mid is one-based, so iPos + 2 starts just after the separator found at the
                ' zero-based index iPos.
                sTarget = Mid(sFullPath, iPos + 2, Len(sFullPath))
                iPos = sTarget.IndexOf("\")
                If iPos <> -1 Then
                    iRet = 2
                Else
                    iRet = 1
                End If
            Else
                iRet = 0
            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:GetNodeLevel：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return iRet
    End Function


    'ﾘﾀｰﾝ値    : ノードに設定されているもの
    Private Function GetNodeItem(ByVal sPath As String, ByVal iLevel As Integer) As String
        ' Level 0 needs at least ten characters. A shorter path throws, shows the message, and
        ' returns Nothing. Any iLevel other than 0 to 2 also returns Nothing.
        Dim iPosF As Integer, iPosL As Integer
        Dim sReturn As String
        Try
            Select Case iLevel
                Case 0
                    '履歴に登録した日時を返す
                    sReturn = sPath.Substring(0, 10)
                Case 1
                    '履歴に登録したセット名を返す
                    iPosF = sPath.IndexOf("\")
                    iPosL = sPath.LastIndexOf("\")
                    ' With two or more separators, the set name lies between the first and the
                    ' last one. For example, "dddddddddd\Set1\P" gives iPosF 10 and iPosL 15, so
                    ' Substring(11, 4) returns "Set1". With exactly one separator the name is
                    ' everything after it. With none, both indexes are -1 and the whole path is
                    ' returned.
                    If iPosF <> iPosL Then
                        sReturn = sPath.Substring(iPosF + 1, iPosL - iPosF - 1)
                    Else
                        sReturn = Microsoft.VisualBasic.Right(sPath, Len(sPath) - iPosF - 1)
                    End If
                Case 2
                    ' The result is everything after the last separator; in the example above,
                    ' Right(path, 17 - 15 - 1) returns "P".
                    iPosL = sPath.LastIndexOf("\")
                    sReturn = Microsoft.VisualBasic.Right(sPath, Len(sPath) - iPosL - 1)
            End Select
            Return sReturn
        Catch ex As Exception
            MessageBox.Show("frmMain:GetNodeItem：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Only the first seven pipe-separated fields are mapped, and anything after the seventh is
    ''' ignored. For example, "N|Y|K|P|D|G|H" gives sDaimonNo "N", sNendoCode "Y", and so on up to
    ''' sNitteiHoushiki "H".
    ''' </summary>
    Private Function SetHisFromNode(ByVal sNode As String, ByVal dDate As Date, ByVal sSetName As String) As HISTORYINDEX
        Dim ii As Integer
        Dim j As Integer
        Dim v As Integer
        Dim aryS(6) As String
        Dim sThisHistory As HISTORYINDEX

        Try
            v = -1
            For ii = 0 To 6
                j = v
                ' j holds the previous separator's index. When no separator is left, v moves to
                ' the string's end so the last field runs to the end. With fewer than seven
                ' fields, the next start index goes past the end, IndexOf throws, and the function
                ' returns without its result being set.
                v = sNode.IndexOf("|", j + 1)
                If v = -1 Then
                    v = sNode.Length
                End If
                aryS(ii) = sNode.Substring(j + 1, v - j - 1)
            Next ii

            With sThisHistory
                .sDaimonNo = aryS(0)
                .sNendoCode = aryS(1)
                .sKousyuName = aryS(2)
                .sPrefName = aryS(3)
                .sDaigakumei = aryS(4)
                .sGakubuGakka = aryS(5)
                .sNitteiHoushiki = aryS(6)
                .dateDate = dDate
                .sSetName = sSetName
            End With
            SetHisFromNode = sThisHistory
        Catch ex As Exception
            MessageBox.Show("(SetHisFromNode)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
        End Try
    End Function

    ''' <summary>
    ''' Collects the full paths of nodes two levels below a date: the children of a set node when
    ''' iLebel is 1, or the grandchildren of a date node when iLebel is 0. The array grows by one
    ''' element per node through ReDim Preserve. Any other level leaves sFullPath as it was passed.
    ''' </summary>
    Private Sub GetAllNodes(ByVal node As TreeNode, ByVal iLebel As Integer, ByRef sFullPath() As String)
        Dim n As TreeNode
        Dim nP As TreeNode
        Dim iIdx As Integer

        Try
            iIdx = -1
            If iLebel = 1 Then
                For Each n In node.Nodes
                    iIdx = iIdx + 1
                    ReDim Preserve sFullPath(iIdx)
                    sFullPath(iIdx) = n.FullPath
                Next n
            ElseIf iLebel = 0 Then
                For Each n In node.Nodes
                    For Each nP In n.Nodes
                        iIdx = iIdx + 1
                        ReDim Preserve sFullPath(iIdx)
                        sFullPath(iIdx) = nP.FullPath
                    Next nP
                Next n
            End If
        Catch ex As Exception
            MessageBox.Show("(GetAllNodes)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Prunes the history tree from the bottom up. A second-level node with no children is removed,
    ''' and a top-level node is removed once none of its second-level nodes remain.
    ''' </summary>
    Private Sub TreeViewReset()
        Dim iCount2 As Integer
        Dim iCount3 As Integer
        Dim fir As TreeNode
        Dim sec As TreeNode
        Dim thi As TreeNode
        Try
            ' The loops walk copies, so a removal does not make them skip the next node.
            For Each fir In New ArrayList(tvHistory.Nodes)
                iCount2 = 0
                For Each sec In New ArrayList(fir.Nodes)
                    iCount3 = 0
                    For Each thi In sec.Nodes
                        iCount3 = iCount3 + 1
                    Next
                    If iCount3 = 0 Then
                        sec.Remove()
                    Else
                        iCount2 = iCount2 + 1
                    End If
                Next
                If iCount2 = 0 Then
                    fir.Remove()
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("frmMain:TreeViewReset：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Completes strctHis in place. On success it returns an empty string, because sMsgErr is never
    ''' changed; on any exception it returns "number:description", which the caller treats as
    ''' failure. sDaimonNo, dateDate and sSetName must already be set.
    ''' </summary>
    Private Function GetHistoryETC_Info(ByRef strctHis As HISTORYINDEX) As String
        Dim sReturn As String
        Dim sMsgErr As String = ""
        Dim drOneMain As DataRow

        Dim dsWork As DataSet
        Dim dtWork As DataTable
        Dim iWorkCount As Integer
        Dim iColumnCount As Integer
        Dim objAdapter As OleDb.OleDbDataAdapter
        Dim objConnection As OleDb.OleDbConnection = New OleDb.OleDbConnection()
        Dim OleDbCmdSel As String
        dsWork = New DataSet("DS_RESULT_TV")

        Dim crsBeforeCur As Cursor

        crsBeforeCur = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        Try
            ' Ensures eight classification slots exist before the loops write indexes 0 to 7.
            ReDim Preserve strctHis.sBunrui(7)

            ' The order of this SELECT fixes the ordinals read below: 0 is FileID, 1 to 8 are the
            ' classification names, 9 and 10 are the two ExistName columns, 11 is NanidoName, 12
            ' is KaihouName, 13 is DaimonID and 14 is NyushiInfo.
            OleDbCmdSel = "SELECT MainIndex.FileID"
            OleDbCmdSel = OleDbCmdSel & ",BunruiIndex.bunruiName"
            OleDbCmdSel = OleDbCmdSel & ",BunruiIndex_1.bunruiName"
            OleDbCmdSel = OleDbCmdSel & ",BunruiIndex_2.bunruiName"
            OleDbCmdSel = OleDbCmdSel & ",BunruiIndex_3.bunruiName"
            OleDbCmdSel = OleDbCmdSel & ",BunruiIndex_4.bunruiName"
            OleDbCmdSel = OleDbCmdSel & ",BunruiIndex_5.bunruiName"
            OleDbCmdSel = OleDbCmdSel & ",BunruiIndex_6.bunruiName"
            OleDbCmdSel = OleDbCmdSel & ",BunruiIndex_7.bunruiName"
            OleDbCmdSel = OleDbCmdSel & ",ExistIndex.ExistName"
            OleDbCmdSel = OleDbCmdSel & ",ExistIndex_1.ExistName"
            OleDbCmdSel = OleDbCmdSel & ",NanidoIndex.NanidoName"
            OleDbCmdSel = OleDbCmdSel & ",KaihouIndex.KaihouName"
            OleDbCmdSel = OleDbCmdSel & ",MainIndex.DaimonID"
            OleDbCmdSel = OleDbCmdSel & ",FileIndex.NyushiInfo "
            OleDbCmdSel = OleDbCmdSel & "FROM 検索結果表示用クエリ "
            OleDbCmdSel = OleDbCmdSel & "WHERE MainIndex.DaimonNo=?"

            objConnection.ConnectionString = CreateDBConnStr()
            objAdapter = New OleDb.OleDbDataAdapter(OleDbCmdSel, objConnection)
            ' OleDb matches parameters to the ? marks by position, not by name. Appending "" turns
            ' a Nothing problem number into an empty string.
            objAdapter.SelectCommand.Parameters.Add(New OleDb.OleDbParameter("@DaimonNo", strctHis.sDaimonNo & ""))
            objAdapter.Fill(dsWork, ("t_MainIndex_TV"))
            dtWork = dsWork.Tables("t_MainIndex_TV")
            iWorkCount = dtWork.Rows.Count
            ' Only the first matching row is used. When no row matches, every looked-up member is
            ' set to an empty string or 0.
            If iWorkCount > 0 Then
                drOneMain = dtWork.Rows(0)

                ' Appending "" makes a DBNull column read as an empty string.
                strctHis.sFileID = drOneMain(0) & ""

                For iColumnCount = 0 To 7
                    strctHis.sBunrui(iColumnCount) = drOneMain(iColumnCount + 1) & ""
                Next
                strctHis.sHenshu = drOneMain(9) & ""
                strctHis.sKaitou = drOneMain(10) & ""
                strctHis.sNannido = drOneMain(11) & ""
                strctHis.sHoshiki = drOneMain(12) & ""
                ' A DBNull DaimonID becomes "", CInt("") then throws, and the exception becomes
                ' the returned error text.
                strctHis.iDaimonID = CInt(drOneMain(13) & "")
                strctHis.sNyushiInfo = drOneMain(14) & ""
            Else
                strctHis.sFileID = ""
                For iColumnCount = 0 To 7
                    strctHis.sBunrui(iColumnCount) = ""
                Next
                strctHis.sHenshu = ""
                strctHis.sKaitou = ""
                strctHis.sNannido = ""
                strctHis.sHoshiki = ""
                strctHis.iDaimonID = 0
                strctHis.sNyushiInfo = ""
            End If
            ' Fill opens and closes a closed connection by itself. Closing here keeps the
            ' connection closed so its connection string can be set again for the second query.
            objConnection.Close()

            OleDbCmdSel = "SELECT TestMemo,"
            OleDbCmdSel = OleDbCmdSel & "FindItems "
            OleDbCmdSel = OleDbCmdSel & "FROM TestLogIndex "
            ' The date goes into the SQL text as a #...# literal in CStr's current-culture format
            ' and is compared with the first ten characters of the stored Date. SetName and
            ' DaimonNo are passed as parameters, added in the same order as their ? marks.
            OleDbCmdSel = OleDbCmdSel & "WHERE LEFT(Date,10)=#" & CStr(strctHis.dateDate) & "# "
            OleDbCmdSel = OleDbCmdSel & "AND SetName=? "
            OleDbCmdSel = OleDbCmdSel & "AND DaimonNo=? "

            objConnection.ConnectionString = CreateDBConnStr()
            objAdapter = New OleDb.OleDbDataAdapter(OleDbCmdSel, objConnection)
            objAdapter.SelectCommand.Parameters.Add(New OleDb.OleDbParameter("@SetName", strctHis.sSetName & ""))
            objAdapter.SelectCommand.Parameters.Add(New OleDb.OleDbParameter("@DaimonNo", strctHis.sDaimonNo & ""))
            objAdapter.Fill(dsWork, ("t_TestLogIndex"))
            dtWork = dsWork.Tables("t_TestLogIndex")
            iWorkCount = dtWork.Rows.Count
            If iWorkCount > 0 Then
                drOneMain = dtWork.Rows(0)

                strctHis.sMemo = drOneMain(0) & ""
                strctHis.sFindItems = drOneMain(1) & ""
            Else
                strctHis.sMemo = ""
                strctHis.sFindItems = ""
            End If
            objConnection.Close()
            Cursor.Current = crsBeforeCur
            sReturn = sMsgErr
        Catch ex As Exception

            Cursor.Current = crsBeforeCur
            sReturn = CStr(Err.Number) & ":" & Err.Description
        End Try

        Return sReturn
    End Function

    ''' <summary>
    ''' Shows the options dialog modally. If pb_bChangeConfigFlag is set afterwards, the user is
    ''' offered a restart so the new search years take effect.
    ''' </summary>
    Private Sub MenuTOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTOption.Click
        Dim ofrmOption As New frmOption()

        ofrmOption.ShowDialog()
        Me.Activate()
        If pb_bChangeConfigFlag Then
            ' DefaultButton2 makes No the default answer, so pressing Enter does not restart the
            ' program.
            If MsgBoxResult.Yes = MsgBox("検索対象年度を反映するにはプログラムを一旦終了する必要があります。" & vbCrLf & "今すぐ終了してプログラムを再起動しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "確認") Then
                Dim args As String()
                args = System.Environment.GetCommandLineArgs()
                Dim i As Integer
                Dim CmdLine As String

                ' The new instance receives REBOOT first, followed by this instance's arguments.
                ' Index 0, the executable path, is skipped, and any existing REBOOT is dropped so
                ' it appears only once. For example, the arguments exe, A, REBOOT give "REBOOT A".
                CmdLine = "REBOOT"
                If args.GetUpperBound(0) > 0 Then
                    For i = LBound(args) + 1 To UBound(args)
                        If "REBOOT" <> Trim(args(i)) Then
                            CmdLine = CmdLine & " " & Trim(args(i))
                        End If
                    Next
                End If
                System.Diagnostics.Process.Start(System.Windows.Forms.Application.ExecutablePath, CmdLine)
                ' The new process is started before the exit menu's handler closes this one.
                Me.MenuExit.PerformClick()
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the current search-tree condition from GetSearchTreeJK in pv_sNowJK.
    ''' </summary>
    Private Sub SetJokenColumn()
        Try
            pv_sNowJK = GetSearchTreeJK()
        Catch ex As Exception
            MessageBox.Show("(SetJokenColumn)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub btnMoveFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveFirst.Click
        Dim iSetRow As Integer
        Try
            Call DelFocus()
            ' Each navigation handler unselects the currently selected row before moving, so the
            ' old highlight does not stay behind.
            iSetRow = GetSelectedLine_dbResult(Me.dgResult)
            Me.dgResult.UnSelect(iSetRow)
            iSetRow = 0
            Me.dgResult.Select(iSetRow)
            Me.dgResult.CurrentRowIndex = iSetRow
        Catch ex As Exception
            MessageBox.Show("(btnMoveFirst_Click)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click
        Dim iSetRow As Integer
        Dim ds As DataSet, dt As DataTable
        Try
            Call DelFocus()
            ds = CType(Me.dgResult.DataSource, DataSet)
            dt = ds.Tables(Me.dgResult.DataMember)
            iSetRow = GetSelectedLine_dbResult(Me.dgResult)
            Me.dgResult.UnSelect(iSetRow)
            ' The last index is Count - 1. On an empty table that is -1, and the grid call that
            ' uses it ends in the handler's message.
            iSetRow = dt.Rows.Count - 1
            Me.dgResult.Select(iSetRow)
            Me.dgResult.CurrentRowIndex = iSetRow
        Catch ex As Exception
            MessageBox.Show("(btnMoveFirst_Click)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub btnMovePre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovePre.Click
        Dim iSetRow As Integer
        Try
            Call DelFocus()
            iSetRow = GetSelectedLine_dbResult(Me.dgResult)
            Me.dgResult.UnSelect(iSetRow)
            ' Moving up stops at row 0. Only CurrentRowIndex is set here, and Select is not
            ' called.
            iSetRow = iSetRow - 1
            If iSetRow < 0 Then
                iSetRow = 0
            End If
            Me.dgResult.CurrentRowIndex = iSetRow
        Catch ex As Exception
            MessageBox.Show("(btnMoveFirst_Click)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim iSetRow As Integer
        Dim ds As DataSet, dt As DataTable
        Try
            Call DelFocus()
            ds = CType(Me.dgResult.DataSource, DataSet)
            dt = ds.Tables(Me.dgResult.DataMember)
            iSetRow = GetSelectedLine_dbResult(Me.dgResult)
            Me.dgResult.UnSelect(iSetRow)
            ' Moving down stops at the table's last row, Count - 1.
            iSetRow = iSetRow + 1
            If iSetRow >= dt.Rows.Count Then
                iSetRow = dt.Rows.Count - 1
            End If
            Me.dgResult.CurrentRowIndex = iSetRow
        Catch ex As Exception
            MessageBox.Show("(btnMoveFirst_Click)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        Call ZenbunKensaku()
    End Sub

    Private Sub cboFreeWord_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboFreeWord.KeyPress
        Try
            ' Asc of the Enter character is 13, the same value as Keys.Enter. Setting Handled to
            ' True stops the default key processing before the search runs.
            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    e.Handled = True
                    Call ZenbunKensaku()
            End Select
        Catch ex As Exception
            MessageBox.Show("(cboFreeWord_KeyPress)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    '概要　　:全文検索を実行する
    Private Sub ZenbunKensaku()
        Dim sMsgErr As String, sKey As String
        Dim sFreeWord As String
        Dim sFreeWordTreeJK As String
        Try
            Call DelFocus()
            Call PlaySound("Click4.wav")

            ' Blank or whitespace-only input ends the method, with no search run and nothing
            ' recorded.
            sFreeWord = Trim(Me.cboFreeWord.Text)
            If sFreeWord = "" Then
                Exit Sub
            End If
            ' For example, with rdoMondai checked and the word abc, the label is ">問題文 [abc]". If
            ' no radio button is checked, the label is ">abc]" and none of the search branches
            ' below runs.
            sFreeWordTreeJK = ">"
            If rdoDaigaku.Checked Then
                sFreeWordTreeJK = sFreeWordTreeJK & STR_TREEFREEDAIGAKU
            ElseIf rdoMondai.Checked Then
                sFreeWordTreeJK = sFreeWordTreeJK & STR_TREEFREEMONDAI
            ElseIf rdoMemo.Checked Then
                sFreeWordTreeJK = sFreeWordTreeJK & STR_TREEFREEMEMO
            ElseIf rdoBunrui.Checked Then
                sFreeWordTreeJK = sFreeWordTreeJK & STR_TREEFREEBUNRUI
            End If
            sFreeWordTreeJK = sFreeWordTreeJK & sFreeWord & "]"
            ' If this label is already in the search tree, the same search was run before and is
            ' not repeated.
            If IsExistSearchTree(sFreeWordTreeJK) Then
                Exit Sub
            End If

            ' These keyword calls run before the search, whatever its outcome.
            Call InsertKeyWord()
            sMsgErr = Del_KeyIndex(sKey)
            Call SetKeyWord()

            ' JKFreeWord takes a target code: 1 for memo, 2 for university and faculty, 3 for
            ' problem text and 4 for classification. On True the label is added to the search
            ' tree; on False RollbackSQLHistory runs instead.
            If rdoMemo.Checked Then
                If JKFreeWord(1, sFreeWord) Then
                    '履歴
                    Call AddSearchTree(sFreeWordTreeJK)
                Else
                    Call RollbackSQLHistory()
                End If
            ElseIf rdoDaigaku.Checked Then
                If JKFreeWord(2, sFreeWord) Then
                    '履歴
                    Call AddSearchTree(sFreeWordTreeJK)
                Else
                    Call RollbackSQLHistory()
                End If

            ElseIf rdoMondai.Checked Then
                If JKFreeWord(3, sFreeWord) Then
                    '履歴
                    Call AddSearchTree(sFreeWordTreeJK)
                Else
                    Call RollbackSQLHistory()
                End If
            ElseIf rdoBunrui.Checked Then
                If JKFreeWord(4, sFreeWord) Then
                    '履歴
                    Call AddSearchTree(sFreeWordTreeJK)
                Else
                    Call RollbackSQLHistory()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("(btnGo_Click)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

End Class
