Imports System.Reflection
Imports Microsoft.Win32
Imports Xam07M_S

Public Class RegistTests

    ' Help > キー登録 stores the ID and key where ReadRegistry reads them; an empty key is refused.
    <Fact>
    Public Sub KeyRegistrationStoresIdAndKey()
        Dim f As frmMain = Sandbox.OpenMain()
        Try
            Using w As New DialogWatcher
                w.OnForm = Sub(d As Form)
                               Ctl(Of TextBox)(d, "txtUserID").Text = "USER01"
                               Ctl(Of TextBox)(d, "txtKey").Text = "KEY01"
                               Ctl(Of Button)(d, "btnOK").PerformClick()
                           End Sub
                Ctl(Of MenuItem)(f, "MenuHUserKey").PerformClick()
            End Using
            Assert.Equal("USER01", Subject("sUserID"))
            Assert.Equal("KEY01", Subject("sRegKey"))

            Using d As New frmUsrRegist, w As New DialogWatcher
                d.Show()
                Ctl(Of TextBox)(d, "txtUserID").Text = "USER02"
                Ctl(Of Button)(d, "btnOK").PerformClick()
                Assert.Equal({"キーが入力されていません。"}, w.Messages)
                Assert.True(d.Visible)
            End Using
        Finally
            f.Close()
            Sandbox.Install()
        End Try
    End Sub

    ' Clicks the control without a stored key, then with one (the stand-in key scheme accepts none).
    Private Function ClickWithoutAndWithKey(ByVal f As frmMain, ByVal click As Action) As List(Of String)
        Try
            Using w As New DialogWatcher
                click()
                CallCommon("WriteRegistInfo", "USER01", "KEY01")
                CallCommon("Set_SubjectCode")
                click()
                Return w.Messages
            End Using
        Finally
            f.Close()
            Sandbox.Install()
        End Try
    End Function

    ' The question-info page refuses without a valid registration and opens nothing.
    <Fact>
    Public Sub InfoPageRefusesWithoutValidKey()
        Dim f As frmMain = Sandbox.OpenMain()
        Assert.Equal({"キー登録をすませてから実行してください。", "キー登録をすませてから実行してください。"},
                     ClickWithoutAndWithKey(f, Sub() Ctl(Of Button)(f, "btnDispInfo").PerformClick()))
    End Sub

    ' Tools > Webアップデート refuses like the Options key tab and records no update time.
    <Fact>
    Public Sub WebUpdateRefusesWithoutValidKey()
        Dim f As frmMain = Sandbox.OpenMain()
        Assert.Equal({"キー登録が必要です。", "キー登録が必要です。"},
                     ClickWithoutAndWithKey(f, Sub()
                                                   Ctl(Of MenuItem)(f, "MenuTWebUpdate").PerformClick()
                                                   Assert.Null(Registry.CurrentUser.OpenSubKey("SOFTWARE\LANRILOR\XAM2007\Mathematics").GetValue("WebUpdateTime"))
                                               End Sub))
    End Sub

End Class
