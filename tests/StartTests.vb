Imports Xam07M_S

Public Class StartTests

    ' S0: the main window starts on the sample install with every sample record, the condition
    ' trail at its root, the lists and the history tree filled, and no message.
    <Fact>
    Public Sub MainWindowStartsOnSampleData()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            Assert.Empty(w.Messages)
            Assert.Equal(20, Sandbox.GridRows(f.dgResult).Rows.Count)
            Assert.Equal("20", f.lblMaxRecCount.Text)
            Assert.Equal(0, mdlCommon.pb_iSearchTreeIndex)
            Assert.True(f.cmbJKKeitou.Items.Count > 0)
            Assert.True(f.cmbJKKanaGyou.Items.Count > 0)
            Assert.True(f.cmbJKchiiki.Items.Count > 0)
            Assert.Equal(3, f.cboFreeWord.Items.Count)
            Assert.Equal(0, Sandbox.GridRows(f.dgWel).Rows.Count)
            Assert.True(f.tvHistory.Nodes.Count > 0)
            Assert.True(f.MenuEPreView.Checked And f.MenuESearchCommand.Checked)
        End Using
    End Sub

End Class
