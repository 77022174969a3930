Imports System.Reflection
Imports Xam07M_S

Public Class TrayHistoryTests

    ' S28: checked rows go to the tray through btnPutTray; an unedited row is refused with its
    ' message, and column 24 holds the current condition.
    <Fact>
    Public Sub PutTrayAddsCheckedEditedRows()
        Using w As New DialogWatcher, f As frmMain = StartMain()
            Dim dgResult As DataGrid = Ctl(Of DataGrid)(f, "dgResult")
            Dim dgWel As DataGrid = Ctl(Of DataGrid)(f, "dgWel")
            dgResult.Item(RowOf(dgResult, "D001M11"), 0) = True
            dgResult.Item(RowOf(dgResult, "G005M12"), 0) = True
            dgResult.Item(RowOf(dgResult, "D002M12"), 0) = True
            Ctl(Of Button)(f, "btnPutTray").PerformClick()
            Assert.Equal({"編集なしの問題が含まれています。" & vbCrLf & "これをテストトレイに入れられませんでした。"}, w.Messages)
            Assert.Equal("D001M11,G005M12", Codes(dgWel))
            Dim sNowJK As String = CStr(Fld(f, "pv_sNowJK"))
            Assert.Equal(If(Trim(sNowJK) = "", " ", sNowJK), CStr(GridRows(dgWel).Rows(0)(24)))
        End Using
    End Sub

    ' S28: a drag from dgResult dropped on dgWel, the row-header double click and the context
    ' menu each add the row under the pointer; a second add of the same question is refused.
    <Fact>
    Public Sub DropDoubleClickAndMenuPutRowsIntoTray()
        Using w As New DialogWatcher, f As frmMain = StartMain()
            Dim dgResult As DataGrid = Ctl(Of DataGrid)(f, "dgResult")
            Dim dgWel As DataGrid = Ctl(Of DataGrid)(f, "dgWel")
            ' drag: press on a cell, then the drop the move starts
            Dim iRow As Integer = RowOf(dgResult, "G005M11")
            Dim r As Rectangle = dgResult.GetCellBounds(iRow, 2)
            Run(f, "dgResult_MouseDown", dgResult, New MouseEventArgs(MouseButtons.Left, 1, r.X + 3, r.Y + 3, 0))
            SetFld(f, "pv_sWhichDragFrom", "Result")
            Dim drop As New DragEventArgs(New DataObject(DataFormats.Text, CStr(iRow)), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)
            Run(f, "dgWel_DragDrop", dgWel, drop)
            ' double click on the row header of another row
            iRow = RowOf(dgResult, "G005M13")
            r = dgResult.GetCellBounds(iRow, 0)
            Run(f, "dgResult_MouseDown", dgResult, New MouseEventArgs(MouseButtons.Left, 1, r.X - 5, r.Y + 3, 0))
            Run(f, "dgResult_DoubleClick", dgResult, EventArgs.Empty)
            ' context menu on a third row
            ClickCell(f, "dgResult", RowOf(dgResult, "D001M12"), 2, MouseButtons.Right)
            Ctl(Of MenuItem)(f, "conMenuResult_TrayIn").PerformClick()
            Assert.Equal("G005M11,G005M13,D001M12", Codes(dgWel))
            Assert.Empty(w.Messages)
            ' the same question again, and an unedited one
            Run(f, "dgWel_DragDrop", dgWel, drop)
            ClickCell(f, "dgResult", RowOf(dgResult, "G006M12"), 2, MouseButtons.Right)
            Ctl(Of MenuItem)(f, "conMenuResult_TrayIn").PerformClick()
            Assert.Equal({"すでに追加されています。", "編集なしの問題はテストトレイに入れられません。"}, w.Messages)
            Assert.Equal(3, GridRows(dgWel).Rows.Count)
        End Using
    End Sub

    ' S29, S30: btnUp / btnDown and a drag inside the tray reorder it; btnClearAll empties it
    ' after asking.
    <Fact>
    Public Sub TrayReorderAndClear()
        Using w As New DialogWatcher, f As frmMain = StartMain()
            Dim dgResult As DataGrid = Ctl(Of DataGrid)(f, "dgResult")
            Dim dgWel As DataGrid = Ctl(Of DataGrid)(f, "dgWel")
            For Each s As String In {"D001M11", "G005M11", "G005M12"}
                dgResult.Item(RowOf(dgResult, s), 0) = True
            Next
            Ctl(Of Button)(f, "btnPutTray").PerformClick()
            Assert.Equal("D001M11,G005M11,G005M12", Codes(dgWel))
            ClickCell(f, "dgWel", 0, 2)
            Ctl(Of Button)(f, "btnDown").PerformClick()
            Assert.Equal("G005M11,D001M11,G005M12", Codes(dgWel))
            Ctl(Of Button)(f, "btnUp").PerformClick()
            Assert.Equal("D001M11,G005M11,G005M12", Codes(dgWel))
            ClickCell(f, "dgWel", 2, 2, upRow:=0)
            Assert.Equal("G005M12,D001M11,G005M11", Codes(dgWel))
            w.Answers.Enqueue("No")
            Ctl(Of Button)(f, "btnClearAll").PerformClick()
            Assert.Equal(3, GridRows(dgWel).Rows.Count)
            w.Answers.Enqueue("Yes")
            Ctl(Of Button)(f, "btnClearAll").PerformClick()
            Assert.Equal(0, GridRows(dgWel).Rows.Count)
            Assert.Equal(2, w.Messages.Count)
        End Using
    End Sub

    ' S32, S33: the history tree shows date -> set -> question from TestLogIndex; a set goes back
    ' into the tray through the context menu, a question through a double click.
    <Fact>
    Public Sub HistoryTreeAndBackIntoTray()
        Using w As New DialogWatcher, f As frmMain = StartMain()
            Dim tv As TreeView = Ctl(Of TreeView)(f, "tvHistory")
            Dim dgWel As DataGrid = Ctl(Of DataGrid)(f, "dgWel")
            Dim until As Date = Now.AddSeconds(5)
            Do While tv.Nodes.Count = 0 And Now < until
                Application.DoEvents()
            Loop
            Assert.Equal("2006/11/05", tv.Nodes(0).Text)
            Assert.Equal("復習テスト", tv.Nodes(0).Nodes(0).Text)
            Assert.Equal("D001M11|2003|センター|全国|大学入試センター|数学Ⅰ・数学A|1/18", tv.Nodes(0).Nodes(0).Nodes(0).Text)
            Assert.Equal("2006/11/01\積分テスト", tv.Nodes(1).Nodes(0).FullPath)
            Assert.Equal(2, tv.Nodes(1).Nodes(0).Nodes.Count)
            ' set -> tray (context menu)
            Dim b As Rectangle = tv.Nodes(1).Nodes(0).Bounds
            Run(f, "tvHistory_MouseDown", tv, New MouseEventArgs(MouseButtons.Right, 1, b.X + 2, b.Y + 2, 0))
            Ctl(Of MenuItem)(f, "conMenuTrVw_Kakunou").PerformClick()
            Assert.Equal("G005M11,G007M11", Codes(dgWel))
            ' question -> tray (double click)
            b = tv.Nodes(0).Nodes(0).Nodes(0).Bounds
            Run(f, "tvHistory_MouseDown", tv, New MouseEventArgs(MouseButtons.Left, 2, b.X + 2, b.Y + 2, 0))
            Run(f, "tvHistory_DoubleClick", tv, EventArgs.Empty)
            Assert.Equal("G005M11,G007M11,D001M11", Codes(dgWel))
            Assert.Equal("有", CStr(GridRows(dgWel).Rows(2)(1)))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' S34, S35: a set is renamed through the label edit and a question deleted through the menu;
    ' TestLogIndex follows and the tree is redrawn.
    <Fact>
    Public Sub HistoryRenameAndDelete()
        Try
            Using w As New DialogWatcher, f As frmMain = StartMain()
                Dim tv As TreeView = Ctl(Of TreeView)(f, "tvHistory")
                Run(f, "SetHistoryTree")
                Dim node As TreeNode = tv.Nodes(1).Nodes(0)
                Dim b As Rectangle = node.Bounds
                Run(f, "tvHistory_MouseDown", tv, New MouseEventArgs(MouseButtons.Right, 1, b.X + 2, b.Y + 2, 0))
                Run(f, "tvHistory_BeforeLabelEdit", tv, New NodeLabelEditEventArgs(node))
                Run(f, "tvHistory_AfterLabelEdit", tv, New NodeLabelEditEventArgs(node, "微積テスト"))
                Assert.Equal("2", Sandbox.Sql("Index.mdb", "SELECT COUNT(*) FROM TestLogIndex WHERE SetName='微積テスト'"))
                node = tv.Nodes(1).Nodes(0).Nodes(1)
                b = node.Bounds
                Run(f, "tvHistory_MouseDown", tv, New MouseEventArgs(MouseButtons.Right, 1, b.X + 2, b.Y + 2, 0))
                w.Answer = "OK"
                Ctl(Of MenuItem)(f, "conMenuTrVw_DeleteNode").PerformClick()
                Assert.Equal("1", Sandbox.Sql("Index.mdb", "SELECT TestKey FROM TestLogIndex WHERE SetName='微積テスト'"))
                Assert.Equal(1, tv.Nodes(1).Nodes(0).Nodes.Count)
                ' the whole other date
                b = tv.Nodes(0).Bounds
                Run(f, "tvHistory_MouseDown", tv, New MouseEventArgs(MouseButtons.Right, 1, b.X + 2, b.Y + 2, 0))
                Ctl(Of MenuItem)(f, "conMenuTrVw_DeleteNode").PerformClick()
                Assert.Equal("1", Sandbox.Sql("Index.mdb", "SELECT COUNT(*) FROM TestLogIndex"))
                Assert.Equal(1, tv.Nodes.Count)
                Assert.Equal({"指定した履歴を削除してよろしいですか？", "指定した履歴を削除してよろしいですか？"}, w.Messages)
            End Using
        Finally
            Sandbox.Install()
        End Try
    End Sub

End Class
