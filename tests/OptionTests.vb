Imports Microsoft.Win32
Imports Xam07M_S

' Options, the user registration page and the version dialog.
Public Class OptionTests

    ' MenuTOption shows the settings; OK with no year ticked says so and brings the year page
    ' to the front; OK then saves, reads back and, the years having changed, offers the restart.
    <Fact>
    Public Sub OptionShowsSavesAndOffersRestart()
        Try
            Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
                Dim shown As String = Nothing, iTabAfterNone As Integer = -1
                w.Answer = "No"
                ' the dialog is worked from a posted call, so that the watcher's timer is free to
                ' answer the message boxes OK shows
                w.OnForm = Sub(o As Form)
                               w.OnForm = Nothing
                               o.BeginInvoke(New MethodInvoker(
                                   Sub()
                                       Dim opt As frmOption = CType(o, frmOption)
                                       shown = opt.chk2003.Checked & "," & opt.chk2006.Checked & "," & opt.chk2005.Checked & "," &
                                               opt.rdoKougo.Checked & "," & opt.lboxSelectFormat.Items.Count & "," & (opt.rchJunjoSample.Text <> "")
                                       opt.chk2003.Checked = False
                                       opt.chk2006.Checked = False
                                       opt.btnOK.PerformClick()
                                       iTabAfterNone = opt.TabControl1.SelectedIndex
                                       opt.chk2003.Checked = True
                                       opt.rdoBetubetu.Checked = True
                                       opt.btnOK.PerformClick()
                                   End Sub))
                           End Sub
                f.MenuTOption.PerformClick()
                Assert.Equal("True,True,False,True,1,True", shown)
                Assert.Equal(1, iTabAfterNone)
                Assert.Equal({mdlCommon.MSG_ERRYEARNONE,
                              "検索対象年度を反映するにはプログラムを一旦終了する必要があります。" & vbCrLf & "今すぐ終了してプログラムを再起動しますか？"}, w.Messages)
                Using k As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\LANRILOR\XAM2007\Mathematics")
                    Assert.Equal("1,true,false", k.GetValue("TestMondaiOrder") & "," & k.GetValue("Select03") & "," & k.GetValue("Select06"))
                End Using
                Assert.Equal(1, mdlCommon.strctMySubject.iTestMakeOrder)
                Assert.True(f.Visible)
            End Using
        Finally
            Sandbox.Install()
        End Try
    End Sub

    ' The user registration page InstallDirMain\HtmlFiles\regist.htm is started.
    <Fact>
    Public Sub UserRegistStartsThePage()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            Dim sPage As String = Path.Combine(Sandbox.InstallDir, "HtmlFiles", "regist.htm")
            Dim sMark As String = Path.Combine(Sandbox.Root, "regist.started")
            Directory.CreateDirectory(Path.GetDirectoryName(sPage))
            File.WriteAllText(sPage, "#!/bin/sh" & vbLf & "touch '" & sMark & "'" & vbLf)
            Process.Start("chmod", "+x """ & sPage & """").WaitForExit()
            f.MenuHUserRegist.PerformClick()
            Dim until As Date = Now.AddSeconds(5)
            Do Until File.Exists(sMark) Or Now > until
                Threading.Thread.Sleep(50)
            Loop
            Assert.True(File.Exists(sMark))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' The version dialog shows the subject's name, the user and the company from the settings.
    <Fact>
    Public Sub VersionShowsSubjectUserAndCompany()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            Dim shown As String = Nothing
            w.OnForm = Sub(o As Form)
                           Dim v As frmVersion = CType(o, frmVersion)
                           shown = v.lblSubject.Text & "|" & v.lblName.Text & "|" & v.lblHoujin.Text
                           v.btnOK.PerformClick()
                       End Sub
            f.MenuHVersion.PerformClick()
            Assert.Equal("Xam2007 数学|Sample User|Sample School", shown)
        End Using
    End Sub

End Class
