Imports Xam07M_S

' The condition trail, browsing, checking, preview, memo and panes of the main window.
Public Class MainViewTests

    ' A click on a trail column jumps to that step (after a click on the empty tray; the clicks
    ' reach the grids as real clicks do); back, forward, and back from the second page.
    <Fact>
    Public Sub BackForwardAndJumpInTheTrail()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            SendClick(f.dgWel, New Point(f.dgWel.Width \ 2, f.dgWel.Height \ 2))
            f.btnJKNendo2006.PerformClick()
            f.btnJKKousyuKouritu.PerformClick()
            Assert.Equal(2, mdlCommon.pb_iSearchTreeIndex)
            Dim x As Integer = 0
            Do Until f.grdSearchTree.HitTest(x, 5).Column = 1 Or x > f.grdSearchTree.Width
                x += 1
            Loop
            SendClick(f.grdSearchTree, New Point(x + 2, 5))
            Assert.Equal(1, mdlCommon.pb_iSearchTreeIndex)
            Assert.Equal(11, Sandbox.GridRows(f.dgResult).Rows.Count)
            f.btnJKBack.PerformClick()
            Assert.Equal(20, Sandbox.GridRows(f.dgResult).Rows.Count)
            f.btnJKForward.PerformClick()
            Assert.Equal("11", f.lblMaxRecCount.Text)
            f.btnJKBack2.PerformClick()
            Assert.Equal(0, mdlCommon.pb_iSearchTreeIndex)
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' Both clear buttons return to all records with the trail at its root.
    <Fact>
    Public Sub ClearConditions()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.btnJKNendo2006.PerformClick()
            f.btnClearJoken.PerformClick()
            Assert.Equal(20, Sandbox.GridRows(f.dgResult).Rows.Count)
            Assert.Equal(0, mdlCommon.pb_iSearchTreeIndex)
            f.btnJKNendo2006.PerformClick()
            f.btnClearJoken2.PerformClick()
            Assert.Equal(0, mdlCommon.pb_iSearchTreeIndex)
            Assert.Equal("20", f.lblMaxRecCount.Text)
        End Using
    End Sub

    ' The browse buttons move the current row and show its number.
    <Fact>
    Public Sub BrowseResults()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.btnNext.PerformClick()
            Assert.Equal("2", f.txtRecCount.Text)
            f.btnLast.PerformClick()
            Assert.Equal("20", f.txtRecCount.Text)
            f.btnMovePre.PerformClick()
            Assert.Equal("19", f.txtRecCount.Text)
            f.btnMoveFirst.PerformClick()
            Assert.Equal("1", f.txtRecCount.Text)
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' All rows checked and unchecked, one row by a click on its box, and one by the context menu.
    <Fact>
    Public Sub CheckRows()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            Dim rows As DataTable = Sandbox.GridRows(f.dgResult)
            f.btnAllChecked.PerformClick()
            Assert.All(rows.Rows.Cast(Of DataRow), Sub(r) Assert.True(CBool(r(0))))
            f.btnAllUnChecked.PerformClick()
            Assert.All(rows.Rows.Cast(Of DataRow), Sub(r) Assert.False(CBool(r(0))))
            SendClick(f.dgResult, CellPoint(f.dgResult, 2, 0))
            Assert.True(CBool(rows.Rows(2)(0)))
            Assert.True(CheckShown(f.dgResult, 2, 0))
            ClickCell(f, "dgResult", 3, 5, MouseButtons.Right)
            f.conMenuResult_CheckOn.PerformClick()
            Assert.True(CBool(rows.Rows(3)(0)))
            f.conMenuResult_CheckOff.PerformClick()
            Assert.False(CBool(rows.Rows(3)(0)))
            ' A row without a year stops 全選択 with a message, and the window is usable again.
            rows.Rows(0)(3) = DBNull.Value
            f.btnAllChecked.PerformClick()
            Assert.Single(w.Messages)
            Assert.True(f.dgResult.Enabled And f.btnGo.Enabled)
        End Using
    End Sub

    ' The preview shows the current row's schedule, faculty, difficulty, format, categories,
    ' memo, remark and short text.
    <Fact>
    Public Sub PreviewOfCurrentRow()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.dgResult.CurrentRowIndex = 3
            Sandbox.Pump(200)
            Assert.Equal("2/14 A方式", f.txtNittei.Text)
            Assert.Equal("理工学部", f.txtGakubu.Text)
            Assert.Equal("接線", f.txtBunrui1.Text)
            Assert.Equal("微分の応用", f.txtMemo.Text)
            Assert.Equal("授業で使用", f.txtBikou.Text)
            Assert.Equal("曲線 y=x^3 の接線の方程式を求めよ。", f.txtKaniHyouji.Text)
            Assert.False(String.IsNullOrEmpty(f.txtNanido.Text))
            Assert.False(String.IsNullOrEmpty(f.txtKaitoHousiki.Text))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' An unlocked memo is saved on LostFocus into the index, the master database and the grid
    ' row, here after the grid was sorted by a click on a column header.
    <Fact>
    Public Sub MemoIsSavedInBothDatabases()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            Dim r As Rectangle = f.dgResult.GetCellBounds(0, 5)
            SendClick(f.dgResult, New Point(r.X + r.Width \ 2, r.Y - 5))
            Dim iRow As Integer = 0
            Do Until CStr(f.dgResult.Item(iRow, 21)) = "D001M12"
                iRow += 1
            Loop
            Assert.NotEqual(RowOf(f.dgResult, "D001M12"), iRow)
            f.dgResult.CurrentRowIndex = iRow
            f.btnSizeKaniHyouji.PerformClick()
            f.TabCtrPreview.SelectedTab = f.TabPage10
            Sandbox.Pump(200)
            f.btnLockMemo.PerformClick()
            f.txtMemo.Text = "確率の基本"
            Run(f, "txtMemo_LostFocus", f.txtMemo, EventArgs.Empty)
            Assert.Equal("確率の基本", Sandbox.Sql("Index.mdb", "SELECT MainMemo FROM MainIndex WHERE DaimonNo='D001M12'"))
            Assert.Equal("確率の基本", Sandbox.Sql("Index_Master.mdb", "SELECT MainMemo FROM MainIndex WHERE DaimonNo='D001M12'"))
            Assert.Equal("確率の基本", Sandbox.GridRows(f.dgResult).Rows(1)(20))
            Assert.Empty(w.Messages)
        End Using
        Sandbox.Install()
    End Sub

    ' The preview and search panes hide and show again, and the short text grows.
    <Fact>
    Public Sub PanesHideAndShow()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.btnPreviewControl.PerformClick()
            Assert.False(f.PanelRight.Visible Or f.MenuEPreView.Checked)
            f.MenuEPreView.PerformClick()
            Assert.True(f.PanelRight.Visible And f.MenuEPreView.Checked)
            f.btnHistoryControl.PerformClick()
            Assert.False(f.PanelLeftTop.Visible Or f.MenuESearchCommand.Checked)
            f.MenuESearchCommand.PerformClick()
            Assert.True(f.PanelLeftTop.Visible)
            Dim iHeight As Integer = f.txtKaniHyouji.Height
            f.btnSizeKaniHyouji.PerformClick()
            Assert.Equal(f.TabCtrPreview.Visible, f.txtKaniHyouji.Height < iHeight)
            Run(f, "txtKaniHyouji_DoubleClick", f.txtKaniHyouji, EventArgs.Empty)
            Assert.Equal(iHeight, f.txtKaniHyouji.Height)
            Assert.Empty(w.Messages)
        End Using
    End Sub

End Class
