Imports Xam07M_S

Public Class StartTests

    ' The main window starts on the sample install with every sample record, the condition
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

    ' The splash is drawn before the main window's long load.
    <Fact>
    Public Sub SplashIsDrawnDuringTheLoad()
        Sandbox.Ensure()
        Using f As New frmMain
            Dim splash As Form = CType(Fld(f, "pv_frmStartUp"), Form)
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                g.CopyFromScreen(splash.PointToScreen(New Point(splash.ClientSize.Width \ 2, 10)), Point.Empty, New Size(1, 1))
                Assert.Equal(splash.BackColor.ToArgb(), bmp.GetPixel(0, 0).ToArgb())
            End Using
            splash.Close()
        End Using
    End Sub

    ' With a selected year's data folder missing, キャンセル in frmDataRef ends the program
    ' cleanly (the installed program in a process of its own, clicked with the real pointer).
    <Fact>
    Public Sub DataFolderCancelEndsTheProgram()
        Sandbox.Ensure()
        Dim sDir As String = Path.Combine(Sandbox.InstallDir, "Data2003")
        Directory.Move(sDir, sDir & ".away")
        Try
            Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Sandbox.InstallDir, "Mathematics", "Xam07M_S.exe") & """")
            psi.UseShellExecute = False
            psi.RedirectStandardError = True
            Using p As Process = Process.Start(psi)
                Dim sWindow As String = ""
                For i As Integer = 1 To 150
                    sWindow = XWindow("キャンセル")
                    If sWindow <> "" Then Exit For
                    Threading.Thread.Sleep(200)
                Next
                Xdo("mousemove --window " & sWindow & " 5 5 click 1")
                Dim bEnded As Boolean = p.WaitForExit(30000)
                If Not bEnded Then p.Kill()
                Assert.True(bEnded)
                Dim sErr As String = p.StandardError.ReadToEnd()
                Assert.Equal(0, p.ExitCode)
                Assert.DoesNotContain("Exception", sErr)
            End Using
        Finally
            Directory.Move(sDir & ".away", sDir)
        End Try
    End Sub

End Class
