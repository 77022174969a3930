Imports System.Reflection
Imports Microsoft.Win32
Imports Xam07M_S

''' <summary>
''' Starts the mathematics program's main window on the sample install and reaches its members
''' (controls, mdlCommon) by name.
''' </summary>
Friend Module RegMenuSupport

    Public Const BF As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    Public ReadOnly Common As Type = GetType(frmMain).Assembly.GetType("Xam07M_S.mdlCommon")

    Public Function StartMain() As frmMain
        Sandbox.Ensure()
        Dim f As New frmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Function Ctl(Of T)(ByVal o As Object, ByVal sName As String) As T
        Dim p As PropertyInfo = o.GetType().GetProperty(sName, BF)
        If p IsNot Nothing Then Return CType(p.GetValue(o), T)
        Dim oType As Type = o.GetType()
        Do While oType.GetField(sName, BF) Is Nothing
            oType = oType.BaseType
        Loop
        Return CType(oType.GetField(sName, BF).GetValue(o), T)
    End Function

    Public Function CallCommon(ByVal sName As String, ByVal ParamArray args() As Object) As Object
        Return Common.GetMethod(sName, BF).Invoke(Nothing, args)
    End Function

    Public Function Subject(ByVal sField As String) As Object
        Dim s As Object = Common.GetField("strctMySubject", BF).GetValue(Nothing)
        Return s.GetType().GetField(sField, BF).GetValue(s)
    End Function

End Module

Public Class RegistTests

    ' S40: Help > キー登録 stores the ID and key where ReadRegistry reads them; an empty key is refused.
    <Fact>
    Public Sub KeyRegistrationStoresIdAndKey()
        Dim f As frmMain = StartMain()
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

    ' S27: the question-info page refuses without a valid registration and opens nothing.
    <Fact>
    Public Sub InfoPageRefusesWithoutValidKey()
        Dim f As frmMain = StartMain()
        Assert.Equal({"キー登録をすませてから実行してください。", "キー登録をすませてから実行してください。"},
                     ClickWithoutAndWithKey(f, Sub() Ctl(Of Button)(f, "btnDispInfo").PerformClick()))
    End Sub

    ' Tools > Webアップデート refuses like the Options key tab and records no update time.
    <Fact>
    Public Sub WebUpdateRefusesWithoutValidKey()
        Dim f As frmMain = StartMain()
        Assert.Equal({"キー登録が必要です。", "キー登録が必要です。"},
                     ClickWithoutAndWithKey(f, Sub()
                                                   Ctl(Of MenuItem)(f, "MenuTWebUpdate").PerformClick()
                                                   Assert.Null(Registry.CurrentUser.OpenSubKey("SOFTWARE\LANRILOR\XAM2007\Mathematics").GetValue("WebUpdateTime"))
                                               End Sub))
    End Sub

End Class
