' Presents a menu with an on and off button pair for each subject. On load it fills a twelve-row
' subject table from parallel arrays, reads the main install directory and each subject's settings
' from the registry, and shows the on button only where an install directory was found. Clicking
' an on button builds that subject's executable path from the main directory, starts it and ends
' the process; if the start fails, the subject's InstallDir value is deleted and the table and
' buttons are rebuilt. Other buttons open a tutorial page, a PDF manual, a copy tool or a
' registration page under the same main directory. strctSubject and pv_sInitInstallDirMain are
' shared state written by ReadRegistry and read by the handlers, so ReadRegistry must run after
' the table is filled and before any button is used.
Imports Microsoft.Win32

Public Class frmMenu
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    'Xam2007起動メニュー
    'レジストリキー情報
    Dim pv_ciSubjectNum As Integer = 12

    ''' <summary>
    ''' Base key for every read and delete; each subject's values sit in a subkey named by its
    ''' English name, e.g. pv_csRegPath &amp; "\Physics" for index 2.
    ''' </summary>
    Const pv_csRegPath As String = "SOFTWARE\LANRILOR\XAM2007"
    Const pv_csYear As String = "07"
    ''' <summary>
    ''' Root names compared as plain strings in GetRegValue, SetRegValue and DelReg to pick
    ''' Registry.CurrentUser or Registry.LocalMachine; any other string is rejected with a message.
    ''' </summary>
    Const pv_csHKEY_CURRENT_USER As String = "HKEY_CURRENT_USER"
    Const pv_csHKEY_LOCAL_MACHINE = "HKEY_LOCAL_MACHINE"

    ''' <summary>
    ''' Main install directory from HKEY_LOCAL_MACHINE. ExecXam and btnAtFirst append to it with no
    ''' separator, while btnRegistration adds a backslash only when one is missing.
    ''' </summary>
    Dim pv_sInitInstallDirMain As String

    ''' <summary>
    ''' One row per subject; code and names come from frmMenu_Load's arrays, the remaining fields
    ''' from ReadRegistry. Of these, MakeSubjectBtn and ExecXam read only sInitInstallDir,
    ''' sSubjectNameEN and sSubjectCode.
    ''' </summary>
    Private Structure SUBJECT
        Dim sSubjectCode As String
        Dim sSubjectNameEN As String
        Dim sSubjectNameJP As String
        Dim sInitInstallDir As String
        Dim sInitTempDir As String
        Dim sInitTempDrive As String
        Dim sInitWpApp As String
        Dim sInstallFlag As String
    End Structure

    ''' <summary>
    ''' Indexed 0 to 11 in the same order as the Case numbers in MakeSubjectBtn and the ExecXam
    ''' arguments, e.g. index 2 is code P, Physics.
    ''' </summary>
    Dim strctSubject() As SUBJECT

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Close followed by End stops the whole process at once instead of letting the message
        ' loop wind down.
        Me.Close()
        End
    End Sub


    Private Sub frmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim sSubjectNameEN() As String
        Dim sSubjectNameJP() As String
        Dim sSubjectCode() As String
        Dim objResources As System.Resources.ResourceManager
        Dim c As Integer

        ' The three arrays are parallel: position c of each belongs to the same subject, so an
        ' entry added to one must be added to all three at the same index, with pv_ciSubjectNum
        ' raised to match.
        sSubjectNameJP = New String() {"英語", "数学", _
                                        "物理", "化学", "生物", "国語", "日本史", "世界史", _
                                        "地理", "公民", "地学", "総合"}
        sSubjectNameEN = New String() {"English", "Mathematics", _
                                        "Physics", "Chemistry", "Biology", "Japanese", "History", "WorldHistory", _
                                        "Geography", "Civics", "Earth", "General"}
        sSubjectCode = New String() {"E", "M", _
                                        "P", "C", "B", "J", "H", "W", _
                                        "G", "V", "T", "Z"}

        Try
            ' Loads the background image from the embedded resource set; if the set cannot be
            ' found the exception skips the table, registry read and button setup below and only
            ' the error message appears.
            objResources = New System.Resources.ResourceManager("XamMenu2007.XamMenuBI", _
                System.Reflection.Assembly.GetExecutingAssembly())
            Me.BackgroundImage = CType(objResources.GetObject("BI_Normal"), System.Drawing.Image)

            ' ReDim with pv_ciSubjectNum - 1 gives indexes 0 to 11, twelve rows; each array above
            ' must be at least that long or the copy loop throws.
            ReDim strctSubject(pv_ciSubjectNum - 1)
            For c = 0 To pv_ciSubjectNum - 1
                strctSubject(c).sSubjectCode = sSubjectCode(c)
                strctSubject(c).sSubjectNameEN = sSubjectNameEN(c)
                strctSubject(c).sSubjectNameJP = sSubjectNameJP(c)
            Next

            ' Order matters: ReadRegistry finds each subkey through sSubjectNameEN, so the table
            ' must be filled first, and MakeSubjectBtn depends on the install directories
            ' ReadRegistry stores.
            ReadRegistry()

            MakeSubjectBtn()

            Me.Show()
            ' Focus goes to txtDummy so no subject button starts out focused; the other handlers
            ' do the same before acting.
            txtDummy.Focus()

        Catch ex As Exception
            MsgBox("エラー：" & Err.Number & ControlChars.CrLf & Err.Description)
        End Try
    End Sub

    Private Sub frmMenu_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Static keeps the flag across calls, so the DPI check runs on the first activation only,
        ' not each time the window regains focus.
        Static blnFirstActivate As Boolean = True
        Try
            If blnFirstActivate Then
                blnFirstActivate = False

                ' The leading space makes InStr return 2 or more when the tag contains the word
                ' and 0 otherwise, including for an empty or unset Tag; LCase makes the match
                ' ignore case.
                If InStr(LCase(" " & Me.Tag), "nodpicheck") <= 0 Then
                    Dim grfxThis As System.Drawing.Graphics = Me.CreateGraphics
                    ' Any axis other than 96 DPI, e.g. 120 at 125% scaling, hides the form and
                    ' asks; OK exits the application, Cancel shows and reactivates the form.
                    If (grfxThis.DpiX <> 96.0) Or (grfxThis.DpiY <> 96.0) Then
                        Me.Visible = False
                        If vbOK = MsgBox("Xam2007起動メニューは標準の画面サイズ（96DPI）以外には対応していません。" & _
                                            vbCrLf & "画面のプロパティで画面サイズを標準（96DPI）に設定してから実行してください。" & _
                                            vbCrLf & "[キャンセル]をクリックするとこのままプログラムを起動します。", _
                                          MsgBoxStyle.OKCancel Or MsgBoxStyle.DefaultButton1 Or MsgBoxStyle.Information, _
                                          "確認") Then
                            System.Windows.Forms.Application.Exit()
                            End
                        End If
                        Me.Visible = True
                        Me.Activate()
                    End If
                    grfxThis.Dispose()

                End If
            End If
        Catch ex As Exception
            MessageBox.Show("frmMenu:frmMenu_Activated：" & Err.Number & ControlChars.CrLf & Err.Description, "Error", _
                     System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Exactly one button of each pair ends up visible: the on button when sInitInstallDir is
    ''' non-empty. A Nothing string compares equal to "" in VB, so a subject whose registry value
    ''' was missing shows its off button.
    ''' </summary>
    Private Sub MakeSubjectBtn()
        Dim iSubjectNum As Integer

        For iSubjectNum = 0 To pv_ciSubjectNum - 1
            If strctSubject(iSubjectNum).sInitInstallDir <> "" Then
                Select Case iSubjectNum
                    Case 0 'E
                        btn_E_on.Visible = True
                        btn_E_off.Visible = False
                    Case 1 'M
                        btn_M_on.Visible = True
                        btn_M_off.Visible = False
                    Case 2 'P
                        btn_P_on.Visible = True
                        btn_P_off.Visible = False
                    Case 3 'C
                        btn_C_on.Visible = True
                        btn_C_off.Visible = False
                    Case 4 'B
                        btn_B_on.Visible = True
                        btn_B_off.Visible = False
                    Case 5 'J
                        btn_J_on.Visible = True
                        btn_J_off.Visible = False
                    Case 6 'H
                        btn_H_on.Visible = True
                        btn_H_off.Visible = False
                    Case 7 'W
                        btn_W_on.Visible = True
                        btn_W_off.Visible = False
                    Case 8 'G
                        btn_G_on.Visible = True
                        btn_G_off.Visible = False
                    Case 9 'V
                        btn_V_on.Visible = True
                        btn_V_off.Visible = False
                    Case 10 'T
                        btn_T_on.Visible = True
                        btn_T_off.Visible = False
                    Case 11 'Z
                        btn_Z_on.Visible = True
                        btn_Z_off.Visible = False
                End Select
            Else
                Select Case iSubjectNum
                    Case 0 'E
                        btn_E_on.Visible = False
                        btn_E_off.Visible = True
                    Case 1 'M
                        btn_M_on.Visible = False
                        btn_M_off.Visible = True
                    Case 2 'P
                        btn_P_on.Visible = False
                        btn_P_off.Visible = True
                    Case 3 'C
                        btn_C_on.Visible = False
                        btn_C_off.Visible = True
                    Case 4 'B
                        btn_B_on.Visible = False
                        btn_B_off.Visible = True
                    Case 5 'J
                        btn_J_on.Visible = False
                        btn_J_off.Visible = True
                    Case 6 'H
                        btn_H_on.Visible = False
                        btn_H_off.Visible = True
                    Case 7 'W
                        btn_W_on.Visible = False
                        btn_W_off.Visible = True
                    Case 8 'G
                        btn_G_on.Visible = False
                        btn_G_off.Visible = True
                    Case 9 'V
                        btn_V_on.Visible = False
                        btn_V_off.Visible = True
                    Case 10 'T
                        btn_T_on.Visible = False
                        btn_T_off.Visible = True
                    Case 11 'Z
                        btn_Z_on.Visible = False
                        btn_Z_off.Visible = True
                End Select
            End If
        Next

    End Sub

    ''' <summary>
    ''' Install and temp directories come from HKEY_LOCAL_MACHINE, WpApp and InstallFlag from
    ''' HKEY_CURRENT_USER, all under pv_csRegPath plus the subject's English name. A failure partway
    ''' leaves later rows with their earlier values.
    ''' </summary>
    Private Sub ReadRegistry()
        Dim tmpRes As Object
        Dim iSubjectNum As Integer

        Try
            '科目別情報
            tmpRes = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath, "InstallDirMain")
            ' A missing value arrives from GetRegValue as Nothing and is stored as Nothing; the
            ' string checks elsewhere then treat it as empty.
            pv_sInitInstallDirMain = tmpRes
            For iSubjectNum = 0 To pv_ciSubjectNum - 1
                tmpRes = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctSubject(iSubjectNum).sSubjectNameEN, "InstallDir")
                strctSubject(iSubjectNum).sInitInstallDir = tmpRes
                tmpRes = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctSubject(iSubjectNum).sSubjectNameEN, "TempDir")
                strctSubject(iSubjectNum).sInitTempDir = tmpRes
                ' Left takes the first character, e.g. a TempDir of D:\Temp gives D; Nothing or an
                ' empty value gives an empty string.
                strctSubject(iSubjectNum).sInitTempDrive = Microsoft.VisualBasic.Left(strctSubject(iSubjectNum).sInitTempDir, 1)

                tmpRes = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctSubject(iSubjectNum).sSubjectNameEN, "WpApp")
                strctSubject(iSubjectNum).sInitWpApp = tmpRes
                tmpRes = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctSubject(iSubjectNum).sSubjectNameEN, "InstallFlag")
                strctSubject(iSubjectNum).sInstallFlag = tmpRes
            Next


        Catch ex As Exception
            MsgBox("エラー：" & Err.Number & ControlChars.CrLf & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the value as stored, or Nothing when the key or value is absent: OpenSubKey returns
    ''' Nothing for a missing key, the following GetValue call throws, the empty Catch swallows it
    ''' and tmpRes stays Nothing. An unknown root name shows a message and returns an empty string
    ''' instead.
    ''' </summary>
    Private Function GetRegValue(ByVal sRootKey As String, ByVal sKey As String, _
                             ByVal sName As String) As Object

        Dim oSubKey As RegistryKey
        Dim tmpRes As Object

        Try
            'レジストリキー取得
            'オープンしてから変数に返す（この方が早い）
            If (sRootKey = pv_csHKEY_CURRENT_USER) Then
                oSubKey = Registry.CurrentUser
            ElseIf (sRootKey = pv_csHKEY_LOCAL_MACHINE) Then
                oSubKey = Registry.LocalMachine
            Else
                MsgBox("レジストリのルートキーが無効です：" & sRootKey)
                GetRegValue = ""
                Exit Function
            End If
            ' OpenSubKey with one argument opens the key read-only, which is all GetValue needs.
            oSubKey = oSubKey.OpenSubKey(sKey)
            tmpRes = oSubKey.GetValue(sName)
            oSubKey.Close()
        Catch ex As Exception
        End Try
        GetRegValue = tmpRes

    End Function

    ''' <summary>
    ''' CreateSubKey opens the key writable and creates any missing part of the path, so SetValue
    ''' works whether or not the key existed; unlike GetRegValue, errors here are shown to the user.
    ''' </summary>
    Private Sub SetRegValue(ByVal sRootKey As String, ByVal sKey As String, _
                             ByVal sName As String, ByVal oValue As Object)

        Dim oSubKey As RegistryKey

        Try
            'レジストリキー設定
            If (sRootKey = pv_csHKEY_CURRENT_USER) Then
                oSubKey = Registry.CurrentUser
            ElseIf (sRootKey = pv_csHKEY_LOCAL_MACHINE) Then
                oSubKey = Registry.LocalMachine
            Else
                MsgBox("レジストリのルートキーが無効です：" & sRootKey)
                Return
            End If
            oSubKey = oSubKey.CreateSubKey(sKey)

            oSubKey.SetValue(sName, oValue)
            oSubKey.Close()
        Catch ex As Exception
            MsgBox("エラー：" & Err.Number & ControlChars.CrLf & Err.Description)
        End Try

    End Sub

    Private Sub btnAtFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtFirst.Click
        txtDummy.Focus()
        Dim sMnlFile As String

        ' Appended directly, e.g. a main directory of C:\App\ gives
        ' C:\App\HtmlFiles\tutorial\index.htm.
        sMnlFile = pv_sInitInstallDirMain & "HtmlFiles\tutorial\index.htm"

        ' Dir returns an empty string when the file does not exist, so the page is opened only
        ' after it is found; Process.Start hands it to the shell's associated program.
        If Dir(sMnlFile) = "" Then
            MsgBox("ファイル(index.htm)が見つかりません")
            Exit Sub
        Else
            System.Diagnostics.Process.Start(sMnlFile)

        End If
    End Sub

    Private Sub btnPDFManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPDFManual.Click
        txtDummy.Focus()

        Dim sPDFFile As String

        sPDFFile = pv_sInitInstallDirMain & "\ManualXam07.pdf"
        ' Checked with Dir before opening, as for the tutorial page, so a missing manual gives a
        ' message instead of an exception.
        If Dir(sPDFFile) = "" Then
            MsgBox("マニュアルファイル(ManualXam07.pdf)が見つかりません")
            Exit Sub
        Else
            System.Diagnostics.Process.Start(sPDFFile)
        End If
    End Sub

    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click
        Try
            txtDummy.Focus()

            Dim sExePath As String = pv_sInitInstallDirMain & "\XamCopyTool.exe"

            ' The inner Try turns any start failure, such as a missing executable, into a
            ' not-found message; the outer one catches anything else.
            Try
                System.Diagnostics.Process.Start(sExePath)
            Catch ex As Exception
                MessageBox.Show("コピーツールが見つかりません", "エラー")
            End Try

        Catch ex As Exception
            MessageBox.Show("(btnCopyTool_Click)エラー番号：" & Err.Number & ControlChars.CrLf & Err.Description, _
                             "エラーメッセージ")
        End Try
    End Sub

    Private Sub btnRegistration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegistration.Click
        Try
            txtDummy.Focus()

            Dim sHtmPath As String
            ' Adds the separator only when it is missing, so C:\App and C:\App\ both give
            ' C:\App\HtmlFiles\regist.htm.
            If Microsoft.VisualBasic.Right(pv_sInitInstallDirMain, 1) = "\" Then
                sHtmPath = pv_sInitInstallDirMain & "HtmlFiles\regist.htm"
            Else
                sHtmPath = pv_sInitInstallDirMain & "\HtmlFiles\regist.htm"
            End If

            Try
                System.Diagnostics.Process.Start(sHtmPath)
            Catch ex As Exception
                MessageBox.Show("ユーザー登録ファイルが見つかりません", "エラー")
            End Try

        Catch ex As Exception
            MessageBox.Show("(btnCopyTool_Click)エラー番号：" & Err.Number & ControlChars.CrLf & Err.Description, _
                             "エラーメッセージ")
        End Try
    End Sub

    ''' <summary>
    ''' Each on button passes its subject's row index in strctSubject; these numbers must match the
    ''' Case numbers in MakeSubjectBtn and the array order in frmMenu_Load.
    ''' </summary>
    Private Sub btn_E_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_E_on.Click
        ExecXam(0)
    End Sub

    Private Sub btn_M_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_M_on.Click
        ExecXam(1)
    End Sub

    Private Sub btn_P_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_P_on.Click
        ExecXam(2)
    End Sub

    Private Sub btn_C_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_C_on.Click
        ExecXam(3)
    End Sub

    Private Sub btn_B_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_B_on.Click
        ExecXam(4)
    End Sub

    Private Sub btn_J_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_J_on.Click
        ExecXam(5)
    End Sub

    Private Sub btn_H_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_H_on.Click
        ExecXam(6)
    End Sub

    Private Sub btn_W_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_W_on.Click
        ExecXam(7)
    End Sub

    Private Sub btn_G_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_G_on.Click
        ExecXam(8)
    End Sub

    Private Sub btn_V_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_V_on.Click
        ExecXam(9)
    End Sub

    Private Sub btn_T_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T_on.Click
        ExecXam(10)
    End Sub

    Private Sub btn_Z_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Z_on.Click
        ExecXam(11)
    End Sub

    ''' <summary>
    ''' The path is the main directory, the English name, a fixed file prefix, the subject code and
    ''' _S.exe, e.g. index 2 with C:\App\ gives C:\App\Physics\ followed by that prefix, P and
    ''' _S.exe. GetFullPath turns it into an absolute path before Process.Start.
    ''' </summary>
    Private Sub ExecXam(ByVal iSubjectNum As Integer)

        Try
            txtDummy.Focus()
            Try
                System.Diagnostics.Process.Start(System.IO.Path.GetFullPath(pv_sInitInstallDirMain _
                         & strctSubject(iSubjectNum).sSubjectNameEN & "\Xam07" & strctSubject(iSubjectNum).sSubjectCode & "_S.exe"))
                ' After a successful start the menu closes and End terminates this process, so
                ' only the launched program keeps running.
                Me.Close()
                End
            Catch ex As Exception
                MsgBox("起動プログラムが見つかりません")
                ' The failed subject's InstallDir value is deleted, so the re-read leaves its
                ' sInitInstallDir as Nothing and MakeSubjectBtn then shows its off button instead
                ' of the on button.
                DelReg(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctSubject(iSubjectNum).sSubjectNameEN, "InstallDir")
                ReadRegistry()
                MakeSubjectBtn()
            End Try
        Catch ex As Exception
            MessageBox.Show("エラー番号：" & Err.Number & ControlChars.CrLf & Err.Description, _
                             "エラーメッセージ")
        End Try
    End Sub

    ''' <summary>
    ''' Opening with True gives write access, which DeleteValue needs; a missing key or value throws
    ''' inside the Try and ends in the error message.
    ''' </summary>
    Private Sub DelReg(ByVal sRootKey As String, ByVal sKey As String, _
                          ByVal sName As String)

        Dim oSubKey As RegistryKey

        Try

            If (sRootKey = pv_csHKEY_CURRENT_USER) Then
                oSubKey = Registry.CurrentUser
            ElseIf (sRootKey = pv_csHKEY_LOCAL_MACHINE) Then
                oSubKey = Registry.LocalMachine
            Else
                MsgBox("レジストリのルートキーが無効です：" & sRootKey)
            End If
            oSubKey = oSubKey.OpenSubKey(sKey, True)

            oSubKey.DeleteValue(sName)
            oSubKey.Close()

        Catch ex As Exception
            MsgBox("エラー：" & Err.Number & ControlChars.CrLf & Err.Description)
        End Try

    End Sub

End Class
