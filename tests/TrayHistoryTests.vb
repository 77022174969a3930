Imports System.Reflection
Imports Xam07M_S

' The test tray and the history tree.
Public Class TrayHistoryTests

    ' A mouse press on a cell of a row, and its release on upRow, through the grid's handlers.
    Private Shared Sub ClickRow(ByVal f As frmMain, ByVal grid As DataGrid, ByVal iRow As Integer, ByVal button As MouseButtons, Optional ByVal upRow As Integer = -1)
        Dim r As Rectangle = grid.GetCellBounds(iRow, 2)
        Run(f, grid.Name & "_MouseDown", grid, New MouseEventArgs(button, 1, r.X + 3, r.Y + 3, 0))
        If upRow >= 0 Then r = grid.GetCellBounds(upRow, 2)
        Run(f, grid.Name & "_MouseUp", grid, New MouseEventArgs(button, 1, r.X + 3, r.Y + 3, 0))
    End Sub

    Private Shared Sub PressNode(ByVal f As frmMain, ByVal node As TreeNode, ByVal button As MouseButtons)
        Dim b As Rectangle = node.Bounds
        Run(f, "tvHistory_MouseDown", f.tvHistory, New MouseEventArgs(button, 1, b.X + 2, b.Y + 2, 0))
    End Sub

    ' Checked rows go to the tray through btnPutTray; an unedited row is refused with its
    ' message, and column 24 holds the current condition.
    <Fact>
    Public Sub PutTrayAddsCheckedEditedRows()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            For Each s As String In {"D001M11", "G005M12", "D002M12"}
                f.dgResult.Item(RowOf(f.dgResult, s), 0) = True
            Next
            f.btnPutTray.PerformClick()
            Assert.Equal({mdlCommon.pb_csMsg_13}, w.Messages)
            Assert.Equal("D001M11,G005M12", Codes(f.dgWel))
            Dim sNowJK As String = CStr(GetType(frmMain).GetField("pv_sNowJK", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
            Assert.Equal(If(Trim(sNowJK) = "", " ", sNowJK), CStr(Sandbox.GridRows(f.dgWel).Rows(0)(24)))
        End Using
    End Sub

    ' A row dragged from dgResult onto dgWel with the real pointer, a double click on a row
    ' header and the context menu each add that row; a question already in the tray and an
    ' unedited one are refused.
    <Fact>
    Public Sub DropDoubleClickAndMenuPutRowsIntoTray()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            Dim tray As New Point(f.dgWel.Width \ 2, f.dgWel.Height \ 2)
            RealDrag(f.dgResult, CellPoint(f.dgResult, RowOf(f.dgResult, "G005M11"), 2), f.dgWel, tray)
            Dim r As Rectangle = f.dgResult.GetCellBounds(RowOf(f.dgResult, "G005M13"), 0)
            SendClick(f.dgResult, New Point(r.X \ 2, r.Y + r.Height \ 2), 2)
            ClickRow(f, f.dgResult, RowOf(f.dgResult, "D001M12"), MouseButtons.Right)
            f.conMenuResult_TrayIn.PerformClick()
            Assert.Equal("G005M11,G005M13,D001M12", Codes(f.dgWel))
            Assert.Empty(w.Messages)
            RealDrag(f.dgResult, CellPoint(f.dgResult, RowOf(f.dgResult, "G005M11"), 2), f.dgWel, tray)
            ClickRow(f, f.dgResult, RowOf(f.dgResult, "G006M12"), MouseButtons.Right)
            f.conMenuResult_TrayIn.PerformClick()
            Assert.Equal({mdlCommon.MSG_ERREXISTWEL, mdlCommon.pb_csMsg_12}, w.Messages)
            Assert.Equal(3, Sandbox.GridRows(f.dgWel).Rows.Count)
            ' A double click on a row of a year whose data is not set up is refused as a drop is.
            Dim dirs() As String = mdlCommon.strctMySubject.sDataDir
            Dim sDir As String = dirs(3)
            dirs(3) = ""
            r = f.dgResult.GetCellBounds(RowOf(f.dgResult, "D001M11"), 0)
            SendClick(f.dgResult, New Point(r.X \ 2, r.Y + r.Height \ 2), 2)
            dirs(3) = sDir
            Assert.Equal("セットアップされていない年度のデータはトレイに入れることはできません", w.Messages.Last())
            Assert.Equal(3, Sandbox.GridRows(f.dgWel).Rows.Count)
        End Using
    End Sub

    ' btnDown and a drag inside the tray reorder it; btnClearAll empties it
    ' after asking.
    <Fact>
    Public Sub TrayReorderAndClear()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            For Each s As String In {"D001M11", "G005M11", "G005M12"}
                f.dgResult.Item(RowOf(f.dgResult, s), 0) = True
            Next
            f.btnPutTray.PerformClick()
            ClickRow(f, f.dgWel, 0, MouseButtons.Left)
            f.btnDown.PerformClick()
            Assert.Equal("G005M11,D001M11,G005M12", Codes(f.dgWel))
            Assert.Equal(1, f.dgWel.CurrentRowIndex)
            f.btnUp.PerformClick()
            Assert.Equal("D001M11,G005M11,G005M12", Codes(f.dgWel))
            ClickRow(f, f.dgWel, 2, MouseButtons.Left, 0)
            Assert.Equal("G005M12,D001M11,G005M11", Codes(f.dgWel))
            w.Answers.Enqueue("No")
            f.btnClearAll.PerformClick()
            Assert.Equal(3, Sandbox.GridRows(f.dgWel).Rows.Count)
            w.Answers.Enqueue("Yes")
            f.btnClearAll.PerformClick()
            Assert.Equal(0, Sandbox.GridRows(f.dgWel).Rows.Count)
            Assert.Equal(2, w.Messages.Count)
        End Using
    End Sub

    ' The history tree shows date -> set -> question from TestLogIndex; a set goes back
    ' into the tray through the context menu with its memo, a question through a double click.
    <Fact>
    Public Sub HistoryTreeAndBackIntoTray()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            Dim tv As TreeView = f.tvHistory
            tv.ExpandAll()
            Assert.Equal("2006/11/05", tv.Nodes(0).Text)
            Assert.Equal("2006/11/05\復習テスト\D001M11|2003|センター|全国|大学入試センター|本試験|1/18", tv.Nodes(0).Nodes(0).Nodes(0).FullPath)
            Assert.Equal("2006/11/01\積分テスト", tv.Nodes(1).Nodes(0).FullPath)
            Assert.Equal(2, tv.Nodes(1).Nodes(0).Nodes.Count)
            PressNode(f, tv.Nodes(1).Nodes(0), MouseButtons.Right)
            f.conMenuTrVw_Kakunou.PerformClick()
            Assert.Equal("G005M11,G007M11", Codes(f.dgWel))
            Assert.Equal({"積分の計算", ">2006年"}, {CStr(Sandbox.GridRows(f.dgWel).Rows(0)(20)), CStr(Sandbox.GridRows(f.dgWel).Rows(0)(24))})
            PressNode(f, tv.Nodes(0).Nodes(0).Nodes(0), MouseButtons.Left)
            Run(f, "tvHistory_DoubleClick", tv, EventArgs.Empty)
            Assert.Equal("G005M11,G007M11,D001M11", Codes(f.dgWel))
            Assert.Equal("有", CStr(Sandbox.GridRows(f.dgWel).Rows(2)(1)))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' A history set dragged onto the tray with the real pointer puts its questions there.
    <Fact>
    Public Sub HistorySetDraggedIntoTray()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.tvHistory.Nodes(0).Expand()
            Application.DoEvents()
            Dim b As Rectangle = f.tvHistory.Nodes(0).Nodes(0).Bounds
            RealDrag(f.tvHistory, New Point(b.X + 5, b.Y + b.Height \ 2), f.dgWel, New Point(f.dgWel.Width \ 2, f.dgWel.Height \ 2))
            Assert.Equal("D001M11", Codes(f.dgWel))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' A set renamed in the tree's own label edit to a name that its date already holds is
    ' refused with its message, and the tree keeps the old name.
    <Fact>
    Public Sub RefusedRenameKeepsTheOldLabel()
        Sandbox.Ensure()
        Sandbox.Sql("Index.mdb", "INSERT INTO TestLogIndex VALUES (4, 3, '2006/11/01 10:00:00', 'D001M10', '2003', '大学入試センター', '1/18', '本試験', '1', '', '', 'D001M12', 'センター', '全国', '図形テスト')")
        Try
            Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
                f.tvHistory.ExpandAll()
                Dim node As TreeNode = f.tvHistory.Nodes(1).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "積分テスト")
                PressNode(f, node, MouseButtons.Left)
                node.BeginEdit()
                f.tvHistory.Controls.OfType(Of TextBox).First().Text = "図形テスト"
                node.EndEdit(False)
                Application.DoEvents()
                Assert.Equal({"同日、同名の名前がすでに登録されています"}, w.Messages)
                Assert.Equal("積分テスト", node.Text)
            End Using
        Finally
            Sandbox.Install()
        End Try
    End Sub

    ' A set is renamed through the label edit, then a question and a whole date are
    ' deleted through the menu; TestLogIndex follows and the tree is redrawn.
    <Fact>
    Public Sub HistoryRenameAndDelete()
        Try
            Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
                Dim tv As TreeView = f.tvHistory
                tv.ExpandAll()
                Dim node As TreeNode = tv.Nodes(1).Nodes(0)
                PressNode(f, node, MouseButtons.Right)
                Run(f, "tvHistory_BeforeLabelEdit", tv, New NodeLabelEditEventArgs(node))
                Run(f, "tvHistory_AfterLabelEdit", tv, New NodeLabelEditEventArgs(node, "微積テスト"))
                node.Text = "微積テスト"    ' the tree takes the new label once the edit event has passed
                Assert.Equal("2", Sandbox.Sql("Index.mdb", "SELECT COUNT(*) FROM TestLogIndex WHERE SetName='微積テスト'"))
                PressNode(f, tv.Nodes(1).Nodes(0).Nodes(1), MouseButtons.Right)
                f.conMenuTrVw_DeleteNode.PerformClick()
                Assert.Equal("1", Sandbox.Sql("Index.mdb", "SELECT TestKey FROM TestLogIndex WHERE SetName='微積テスト'"))
                Assert.Equal(1, tv.Nodes(1).Nodes(0).Nodes.Count)
                PressNode(f, tv.Nodes(0), MouseButtons.Right)
                f.conMenuTrVw_DeleteNode.PerformClick()
                Assert.Equal("1", Sandbox.Sql("Index.mdb", "SELECT COUNT(*) FROM TestLogIndex"))
                Assert.Equal("2006/11/01\微積テスト", tv.Nodes(0).Nodes(0).FullPath)
                Assert.Equal(1, tv.Nodes.Count)
                Assert.Equal(2, w.Messages.Count)
            End Using
        Finally
            Sandbox.Install()
        End Try
    End Sub

End Class
