Imports Microsoft.Win32
Imports Xam07M_S

Public Class OptionTests

    ' S39: MenuTOption shows the settings; OK with no year ticked says so and brings the year page
    ' to the front; OK then saves, reads back and, the years having changed, offers the restart.
    <Fact>
    Public Sub OptionShowsSavesAndOffersRestart()
        Try
            Using w As New DialogWatcher, f As frmMain = StartMain()
                Dim shown As String = Nothing, tabAfterNone As Integer = -1
                w.Answer = "No"
                w.OnForm = Sub(o As Form)
                               w.OnForm = Nothing
                               shown = Ctl(Of CheckBox)(o, "chk2003").Checked & "," & Ctl(Of CheckBox)(o, "chk2006").Checked & "," &
                                       Ctl(Of CheckBox)(o, "chk2005").Checked & "," & Ctl(Of RadioButton)(o, "rdoKougo").Checked & "," &
                                       Ctl(Of ListBox)(o, "lboxSelectFormat").Items.Count & "," & (Ctl(Of RichTextBox)(o, "rchJunjoSample").Text <> "")
                               Ctl(Of CheckBox)(o, "chk2003").Checked = False
                               Ctl(Of CheckBox)(o, "chk2006").Checked = False
                               Ctl(Of Button)(o, "btnOK").PerformClick()
                               tabAfterNone = Ctl(Of TabControl)(o, "TabControl1").SelectedIndex
                               Ctl(Of CheckBox)(o, "chk2003").Checked = True
                               Ctl(Of RadioButton)(o, "rdoBetubetu").Checked = True
                               Ctl(Of Button)(o, "btnOK").PerformClick()
                           End Sub
                Ctl(Of MenuItem)(f, "MenuTOption").PerformClick()
                Assert.Equal("True,True,False,True,1,True", shown)
                Assert.Equal(1, tabAfterNone)
                Assert.Equal({"検索対象とする年度が選択されていません。" & vbCrLf & "いずれかの年度にチェックを入れてください。",
                              "検索対象年度を反映するにはプログラムを一旦終了する必要があります。" & vbCrLf & "今すぐ終了してプログラムを再起動しますか？"}, w.Messages)
                Using k As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\LANRILOR\XAM2007\Mathematics")
                    Assert.Equal("1,true,false", k.GetValue("TestMondaiOrder") & "," & k.GetValue("Select03") & "," & k.GetValue("Select06"))
                End Using
                Dim subject As Object = GetType(frmMain).Assembly.GetType("Xam07M_S.mdlCommon").GetField("strctMySubject").GetValue(Nothing)
                Assert.Equal(1, CInt(Fld(subject, "iTestMakeOrder")))
                Assert.True(f.Visible)
            End Using
        Finally
            Sandbox.Install()
        End Try
    End Sub

    ' S41: the user registration page InstallDirMain\HtmlFiles\regist.htm is started.
    <Fact>
    Public Sub UserRegistStartsThePage()
        Using w As New DialogWatcher, f As frmMain = StartMain()
            Dim dir As String = Path.Combine(Sandbox.InstallDir, "HtmlFiles")
            Dim mark As String = Path.Combine(Sandbox.Root, "regist.started")
            Directory.CreateDirectory(dir)
            File.WriteAllText(Path.Combine(dir, "regist.htm"), "#!/bin/sh" & vbLf & "touch '" & mark & "'" & vbLf)
            Process.Start("chmod", "+x """ & Path.Combine(dir, "regist.htm") & """").WaitForExit()
            Ctl(Of MenuItem)(f, "MenuHUserRegist").PerformClick()
            Dim until As Date = Now.AddSeconds(5)
            Do Until File.Exists(mark) Or Now > until
                Threading.Thread.Sleep(50)
            Loop
            Assert.True(File.Exists(mark))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' S42: the version dialog shows the subject's name, the user and the company from the settings.
    <Fact>
    Public Sub VersionShowsSubjectUserAndCompany()
        Using w As New DialogWatcher, f As frmMain = StartMain()
            Dim shown As String = Nothing
            w.OnForm = Sub(o As Form)
                           shown = Ctl(Of Label)(o, "lblSubject").Text & "|" & Ctl(Of Label)(o, "lblName").Text & "|" & Ctl(Of Label)(o, "lblHoujin").Text
                           Ctl(Of Button)(o, "btnOK").PerformClick()
                       End Sub
            Ctl(Of MenuItem)(f, "MenuHVersion").PerformClick()
            Assert.Equal("Xam2007 数学|Sample User|Sample School", shown)
        End Using
    End Sub

End Class
