Imports System.Threading
Imports Microsoft.Win32
Imports XamMenu2007

''' <summary>
''' The start menu on the sample install. btnExit and a successful subject launch end the process
''' with End, so those two run the menu in a process of its own.
''' </summary>
Public Class MenuTests

    ' While another copy holds the mutex "Xam2007Menu", the menu says so and does not start.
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

    ' Mathematics is installed, so its "on" button shows; every other subject shows "off".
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

    ' A subject program that cannot be started: message, InstallDir deleted, button off.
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

    ' btnAtFirst opens the tutorial page of the install.
    <Fact>
    Public Sub AtFirstOpensTutorial()
        Assert.True(ClickStarts("btnAtFirst", Path.Combine("HtmlFiles", "tutorial", "index.htm")))
    End Sub

    ' btnPDFManual opens the PDF manual of the install.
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

    ' btnExit closes the menu and ends its process (run in a process of its own, since End
    ' ends the process that runs it).
    <Fact>
    Public Sub ExitEndsTheMenu()
        Assert.Equal("", ClickInOwnProcess("btnExit"))
    End Sub

    ' btn_M_on starts the installed DIR/Mathematics/Xam07M_S.exe and the menu ends; the
    ' started program is still running its main window some seconds later.
    <Fact>
    Public Sub LaunchStartsSubjectAndEnds()
        Dim sPid As String = Nothing, sLater As String = Nothing
        Assert.Equal("", ClickInOwnProcess("btn_M_on", Sub()
                                                             For i As Integer = 1 To 100
                                                                 sPid = SubjectPid()
                                                                 If sPid IsNot Nothing Then Exit For
                                                                 Thread.Sleep(100)
                                                             Next
                                                             Thread.Sleep(10000)
                                                             sLater = SubjectPid()
                                                             If sLater IsNot Nothing Then Process.GetProcessById(CInt(sLater)).Kill()
                                                         End Sub))
        Assert.NotNull(sPid)
        Assert.Equal(sPid, sLater)
    End Sub

    ''' <summary>The id of a live process running the installed Xam07M_S.exe, or Nothing.</summary>
    Private Function SubjectPid() As String
        For Each d As String In Directory.GetDirectories("/proc")
            Try
                If IO.File.ReadAllText(Path.Combine(d, "cmdline")).Contains("Xam07M_S.exe") Then Return Path.GetFileName(d)
            Catch ex As IOException
            End Try
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a small driver beside the installed menu (mcs, with the menu's own config), shows the
    ''' menu in its own process, clicks the button and returns what the process printed after the
    ''' click: nothing when the menu ended the process. afterExit runs once the menu has ended.
    ''' </summary>
    Private Function ClickInOwnProcess(button As String, Optional afterExit As Action = Nothing) As String
        Sandbox.Ensure()
        Dim driver As String = Path.Combine(Sandbox.InstallDir, "menuclick")
        If Not IO.File.Exists(driver & ".exe") Then
            IO.File.WriteAllText(driver & ".cs", "class D { static void Main(string[] a) { var f = new XamMenu2007.frmMenu(); f.Show();" &
                " System.Windows.Forms.Application.DoEvents(); ((System.Windows.Forms.Button)f.Controls[a[0]]).PerformClick();" &
                " System.Console.Write(""still running""); } }")
            Process.Start("mcs", "-out:""" & driver & ".exe"" -r:""" & Path.Combine(Sandbox.InstallDir, "XamMenu2007.exe") & """ -r:System.Windows.Forms """ & driver & ".cs""").WaitForExit()
            IO.File.Copy(Path.Combine(Sandbox.InstallDir, "XamMenu2007.exe.config"), driver & ".exe.config", True)
        End If
        Dim psi As New ProcessStartInfo("mono", """" & driver & ".exe"" " & button)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Using p As Process = Process.Start(psi)
            If Not p.WaitForExit(30000) Then
                p.Kill()
                Return "did not end"
            End If
            Assert.Equal(0, p.ExitCode)
            If afterExit IsNot Nothing Then afterExit()
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

End Class
