Imports System.Threading
Imports Microsoft.Win32
Imports XamMenu2007

''' <summary>
''' The start menu on the sample install. btnExit and a successful subject launch end the process
''' with End, so they cannot run inside the test process; the tests reach what comes before it.
''' </summary>
Public Class MenuTests

    ' M1: while another copy holds the mutex "Xam2007Menu", the menu says so and does not start.
    <Fact>
    Public Sub SecondCopyIsRefused()
        Dim held As New ManualResetEvent(False), done As New ManualResetEvent(False)
        Dim other As New Thread(Sub()
                                    Using m As New Mutex(True, "Xam2007Menu")
                                        held.Set() : done.WaitOne() : m.ReleaseMutex()
                                    End Using
                                End Sub)
        other.Start() : held.WaitOne()
        Try
            Using w As New DialogWatcher
                clsBoot.main()
                Assert.Equal({"Xam2007起動メニューは２つ同時には起動できません。"}, w.Messages)
                Assert.Empty(Application.OpenForms.OfType(Of frmMenu)())
            End Using
        Finally
            done.Set() : other.Join()
        End Try
    End Sub

    ' M2: Mathematics is installed, so its "on" button shows; every other subject shows "off".
    <Fact>
    Public Sub OnlyInstalledSubjectIsOn()
        Sandbox.Ensure()
        Using w As New DialogWatcher, f As New frmMenu
            f.Show() : Application.DoEvents()
            For Each code As String In "EMPCBJHWGVTZ"
                Assert.Equal(code = "M", f.Controls("btn_" & code & "_on").Visible)
                Assert.Equal(code <> "M", f.Controls("btn_" & code & "_off").Visible)
            Next
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' M3: a subject program that cannot be started: message, InstallDir deleted, button off.
    <Fact>
    Public Sub FailedLaunchTurnsSubjectOff()
        Sandbox.Ensure()
        Dim exe As String = Path.Combine(Sandbox.InstallDir, "Mathematics", "Xam07M_S.exe")
        File.Move(exe, exe & ".bak")
        Try
            Using w As New DialogWatcher, f As New frmMenu
                f.Show() : Application.DoEvents()
                CType(f.Controls("btn_M_on"), Button).PerformClick()
                Assert.Equal({"起動プログラムが見つかりません"}, w.Messages)
                Assert.False(f.Controls("btn_M_on").Visible)
                Assert.True(f.Controls("btn_M_off").Visible)
                Assert.Null(Registry.LocalMachine.OpenSubKey("SOFTWARE\LANRILOR\XAM2007\Mathematics").GetValue("InstallDir"))
            End Using
        Finally
            ' Mono keeps registry keys cached in the process, so the value is put back through it.
            Registry.LocalMachine.CreateSubKey("SOFTWARE\LANRILOR\XAM2007\Mathematics").SetValue("InstallDir", Path.Combine(Sandbox.InstallDir, "Mathematics") & "/")
            Sandbox.Install()
        End Try
    End Sub

    ' M4: btnAtFirst opens the tutorial page of the install.
    <Fact>
    Public Sub AtFirstOpensTutorial()
        Assert.True(ClickStarts("btnAtFirst", Path.Combine("HtmlFiles", "tutorial", "index.htm")))
    End Sub

    ' M5: btnPDFManual opens the PDF manual of the install.
    <Fact>
    Public Sub PDFManualOpensManual()
        Assert.True(ClickStarts("btnPDFManual", "ManualXam07.pdf"))
    End Sub

    ''' <summary>
    ''' Makes the install's file an executable script that leaves a mark when started, clicks the
    ''' menu button and says whether the file was started (without any message).
    ''' </summary>
    Private Function ClickStarts(button As String, file As String) As Boolean
        Sandbox.Ensure()
        Dim target As String = Path.Combine(Sandbox.InstallDir, file)
        Dim mark As String = Path.Combine(Sandbox.Root, "started")
        IO.File.Delete(mark)
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        IO.File.WriteAllText(target, "#!/bin/sh" & vbLf & "touch """ & mark & """" & vbLf)
        Process.Start("chmod", "+x """ & target & """").WaitForExit()
        Try
            Using w As New DialogWatcher, f As New frmMenu
                f.Show() : Application.DoEvents()
                CType(f.Controls(button), Button).PerformClick()
                For i As Integer = 1 To 50
                    If IO.File.Exists(mark) Then Exit For
                    Thread.Sleep(100)
                Next
                Return IO.File.Exists(mark) AndAlso w.Messages.Count = 0
            End Using
        Finally
            IO.File.Delete(target)
        End Try
    End Function

End Class
