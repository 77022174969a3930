' Registry helpers and small utilities shared by the rest of the application. SetRegValue is the
' only registry writer here. WriteRegistInfo uses it to store a user ID and key under the
' subject's INFO subkey, and GetOldXamDataDir uses it to copy data-folder settings from five older
' registry paths into the current one after asking the user. Both build their paths from
' strctMySubject.sSubjectNameEN, so that shared subject state must be filled before either is
' called. GetYearByFileName turns one letter of a file name into a year, and SetPaperSizeList
' fills a list box with template file names found under the subject's temp folder.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32

Imports System.IO
Imports System.Data.OleDb
Imports System.Reflection

Partial Module mdlCommon
    ''' <summary>
    ''' Root key names accepted by SetRegValue; any other string is rejected there with a message
    ''' box and nothing is written.
    ''' </summary>
    Private Const pv_csHKEY_CURRENT_USER As String = "HKEY_CURRENT_USER"
    Private Const pv_csHKEY_LOCAL_MACHINE As String = "HKEY_LOCAL_MACHINE"



    '指定されたレジストリキーに値をセット
    Private Sub SetRegValue(ByVal sRootKey As String, ByVal sKey As String, ByVal sName As String, ByVal sValue As String)
        ' Writes sValue as a string value named sName under sRootKey\sKey. Failures are shown in a
        ' message box and never passed back, so callers such as WriteRegistInfo and
        ' GetOldXamDataDir cannot tell whether a write succeeded.
        Try

            Dim objKey As RegistryKey 'キーオブジェクト

            'ルートキーの選択（キーは必ず開く必要がある）
            If sRootKey = pv_csHKEY_CURRENT_USER Then
                ' Only the two constant names map to a hive, by exact string comparison.
                objKey = Registry.CurrentUser
            ElseIf sRootKey = pv_csHKEY_LOCAL_MACHINE Then
                objKey = Registry.LocalMachine
            Else
                MsgBox("レジストリのルートキーが無効です：" & sRootKey)
                Exit Sub
            End If

            ' CreateSubKey opens the key for writing if it exists and creates every missing level
            ' of the path otherwise, so one call serves both first-time and repeat writes. From
            ' here the variable refers to the subkey, and the Close below closes that subkey.
            objKey = objKey.CreateSubKey(sKey)

            'レジストリキーに値を書き込む
            objKey.SetValue(sName, sValue)

            'キーを閉じる
            objKey.Close()
        Catch ex As Exception
            ' Inside a Catch block, Err.Number and Err.Description are filled from the caught
            ' exception, so this message describes ex.
            MsgBox("エラー：" & Err.Number & vbCrLf & Err.Description)
            Exit Sub
        End Try
    End Sub

    'ユーザー情報の書き込み
    Public Function WriteRegistInfo(ByVal sUserID As String, ByVal sKey As String) As String
        ' Returns an empty string when both inputs are non-blank, otherwise a message naming the
        ' first blank field. The user ID is checked before the key, so when both are blank only
        ' the user ID message comes back. Because of Trim, input made only of spaces counts as
        ' blank.
        Try
            Dim sErrMsg As String

            sErrMsg = ""
            
            If Trim(sUserID) = "" Then
                sErrMsg = "ユーザーＩＤが入力されていません。"
            ElseIf Trim(sKey) = "" Then
                sErrMsg = "キーが入力されていません。"
            Else
                ' Both values go to the same INFO subkey under HKEY_LOCAL_MACHINE, USERID first
                ' and then REGKEY. If the first write fails, its message box appears and the
                ' second write is still attempted. The inputs are stored untrimmed, exactly as
                ' passed.
                SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN & "\INFO", "USERID", sUserID)
                SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN & "\INFO", "REGKEY", sKey)
            End If
            ' Write failures are reported inside SetRegValue and never reach this result, so an
            ' empty string means validation passed, not that the registry now holds the values.
            WriteRegistInfo = sErrMsg
        Catch ex As Exception
            ' Any exception raised in this method itself comes back as "number:description"
            ' instead of being shown.
            WriteRegistInfo = CStr(Err.Number) & ":" & Err.Description
        End Try

    End Function


    'XAM2002/2003/2004/2005/2006のDataDirを取得する
    Public Sub GetOldXamDataDir()
        ' Runs only when sUserLevel is "admin" in any letter case; for every other level the
        ' method returns with no effect. The InstallDir probe only decides whether any older
        ' installation exists. Once one is found, the copy below reads all five older paths, not
        ' just the one that answered.
        Try
            Dim objReg As Object

            If strctMySubject.sUserLevel.ToLower = "admin" Then
                ' Probes the 2002 path first and moves to the next version only while GetRegValue
                ' returns Nothing. If none of the five paths has InstallDir, the method ends
                ' without asking the user anything.
                objReg = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2002 & "\" & strctMySubject.sSubjectNameEN, "InstallDir")
                If IsNothing(objReg) Then
                    objReg = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2003 & "\" & strctMySubject.sSubjectNameEN, "InstallDir")
                    If IsNothing(objReg) Then
                        objReg = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2004 & "\" & strctMySubject.sSubjectNameEN, "InstallDir")
                        If IsNothing(objReg) Then
                            objReg = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2005 & "\" & strctMySubject.sSubjectNameEN, "InstallDir")
                            If IsNothing(objReg) Then
                                objReg = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2006 & "\" & strctMySubject.sSubjectNameEN, "InstallDir")
                                If IsNothing(objReg) Then
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
                Dim strMsgResult As String
                ' The dialog result is turned into a string and compared with MsgBoxResult.No
                ' under Option Strict Off. This works because DialogResult.No and MsgBoxResult.No
                ' share the same numeric value. Answering No leaves the current settings
                ' untouched.
                strMsgResult = CStr(MessageBox.Show("Xam2002/2003/2004/2005/2006の問題データフォルダ設定を継承しますか？", MSGTTL_MSG, MessageBoxButtons.YesNo, MessageBoxIcon.Question))
                If strMsgResult = MsgBoxResult.No Then
                    Exit Sub    '取消
                End If


                Dim objTmp As Object
                Dim sTmp As String

                'SOFTWARE\LANRILOR\XAM2002\
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2002 & "\" & strctMySubject.sSubjectNameEN, "DataDir00")
                ' Each block copies one DataDir value only when it is present and names a folder
                ' that exists right now. A missing value or a vanished folder leaves whatever the
                ' current key already holds under that name.
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        ' Copies land directly under the current subject key, not under the INFO
                        ' subkey that WriteRegistInfo uses.
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir00", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2002 & "\" & strctMySubject.sSubjectNameEN, "DataDir01")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir01", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2002 & "\" & strctMySubject.sSubjectNameEN, "DataDir02")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir02", sTmp)
                    End If
                End If

                'SOFTWARE\LANRILOR\XAM2003\
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2003 & "\" & strctMySubject.sSubjectNameEN, "DataDir00")
                ' Versions are copied oldest first into the same value names, so a newer version
                ' wins. For example, if 2002 and 2006 both have DataDir01 pointing at existing
                ' folders, the 2006 path is the one left in the current key.
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir00", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2003 & "\" & strctMySubject.sSubjectNameEN, "DataDir01")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir01", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2003 & "\" & strctMySubject.sSubjectNameEN, "DataDir02")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir02", sTmp)
                    End If
                End If
                ' Older paths supply fewer slots: 2002 covers DataDir00 to DataDir02, and each
                ' later version adds one more. DataDir03 can therefore only come from 2003 or
                ' later, and so on up the slots.
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2003 & "\" & strctMySubject.sSubjectNameEN, "DataDir03")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir03", sTmp)
                    End If
                End If

                'SOFTWARE\LANRILOR\XAM2004\
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2004 & "\" & strctMySubject.sSubjectNameEN, "DataDir00")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir00", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2004 & "\" & strctMySubject.sSubjectNameEN, "DataDir01")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir01", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2004 & "\" & strctMySubject.sSubjectNameEN, "DataDir02")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir02", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2004 & "\" & strctMySubject.sSubjectNameEN, "DataDir03")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir03", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2004 & "\" & strctMySubject.sSubjectNameEN, "DataDir04")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir04", sTmp)
                    End If
                End If

                'SOFTWARE\LANRILOR\XAM2005\
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2005 & "\" & strctMySubject.sSubjectNameEN, "DataDir00")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir00", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2005 & "\" & strctMySubject.sSubjectNameEN, "DataDir01")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir01", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2005 & "\" & strctMySubject.sSubjectNameEN, "DataDir02")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir02", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2005 & "\" & strctMySubject.sSubjectNameEN, "DataDir03")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir03", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2005 & "\" & strctMySubject.sSubjectNameEN, "DataDir04")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir04", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2005 & "\" & strctMySubject.sSubjectNameEN, "DataDir05")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir05", sTmp)
                    End If
                End If

                'SOFTWARE\LANRILOR\XAM2006\
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2006 & "\" & strctMySubject.sSubjectNameEN, "DataDir00")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir00", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2006 & "\" & strctMySubject.sSubjectNameEN, "DataDir01")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir01", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2006 & "\" & strctMySubject.sSubjectNameEN, "DataDir02")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir02", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2006 & "\" & strctMySubject.sSubjectNameEN, "DataDir03")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir03", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2006 & "\" & strctMySubject.sSubjectNameEN, "DataDir04")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir04", sTmp)
                    End If
                End If
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2006 & "\" & strctMySubject.sSubjectNameEN, "DataDir05")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir05", sTmp)
                    End If
                End If
                ' DataDir06 is read only from the 2006 path, and it is the last copy step.
                objTmp = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath_2006 & "\" & strctMySubject.sSubjectNameEN, "DataDir06")
                If Not IsNothing(objTmp) Then
                    sTmp = CStr(objTmp)
                    If System.IO.Directory.Exists(sTmp) Then
                        SetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir06", sTmp)
                    End If
                End If

            End If

        Catch ex As Exception
            ' An exception raised in this method lands here and stops the remaining copies. Write
            ' failures inside SetRegValue are reported there and do not stop the sequence.
            MsgBox("(GetOldXamDataDir)エラー：" & Err.Number & vbCrLf & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Maps a single upper-case letter A to H onto the years 2000 to 2007, and returns 0 for any
    ''' other character, including lower-case letters.
    ''' </summary>
    Public Function GetYearByFileName(ByVal sFileName As String) As Integer
        Dim sCategoryAlphabet As String
        If sFileName.Length > 7 Then
            ' For names longer than seven characters, the letter is the eleventh character from
            ' the end. For example, "pre_E123456.txt" gives Right(...,11) = "E123456.txt", so the
            ' letter is "E" and the result is 2004. Names of eight to ten characters are shorter
            ' than 11, so Right returns them whole and their first character is used, as for short
            ' names.
            sCategoryAlphabet = Right(sFileName, 11).Substring(0, 1)
        Else
            ' An empty name makes Substring throw, and a Nothing name already fails on .Length
            ' above. Neither is caught here, so the caller receives the exception.
            sCategoryAlphabet = sFileName.Substring(0, 1)
        End If

        Select Case sCategoryAlphabet
            Case "A"
                Return 2000
            Case "B"
                Return 2001
            Case "C"
                Return 2002
            Case "D"
                Return 2003
            Case "E"
                Return 2004
            Case "F"
                Return 2005
            Case "G"
                Return 2006
            Case "H"
                Return 2007
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Replaces the list contents with the bare file names (Dir returns no folder part) of
    ''' templates in a subfolder of strctMySubject.sInitTempDir, then selects the first entry.
    ''' </summary>
    Public Sub SetPaperSizeList(ByRef lboxSelectFormat As ListBox, ByVal sWpApp As String)
        Try
            Dim sTempDir As String
            sTempDir = strctMySubject.sInitTempDir
            lboxSelectFormat.Items.Clear()
            Dim sFind As String
            Dim sFilePath As String
            ' "ichitaro" in any letter case selects the Ichitaro .jtt templates. Nothing or any
            ' other value falls back to the Word .dot templates.
            If Not IsNothing(sWpApp) Then
                If sWpApp.ToLower = "ichitaro" Then
                    sFilePath = sTempDir & "\Ichitaro\*.jtt"
                Else
                    sFilePath = sTempDir & "\Word\*.dot"
                End If
            Else
                sFilePath = sTempDir & "\Word\*.dot"
            End If

            ' Dir with a pattern starts a new search and returns the first match, or an empty
            ' string if there is none. Each Dir() call without arguments continues that same
            ' search, so the loop stops at the first empty result.
            sFind = Dir(sFilePath)
            Do Until sFind = ""
                lboxSelectFormat.Items.Add(sFind)
                ' Lets pending window messages run between additions, so other UI events can be
                ' handled while the folder is listed.
                Application.DoEvents()
                sFind = Dir()
            Loop
            ' When no file matches, the list is empty and setting index 0 throws. The handler
            ' below turns that into an error message box, and the list stays empty.
            lboxSelectFormat.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show("(SetPaperSizeList)エラー番号：" & Err.Number & vbCrLf & Err.Description, MSGTTL_ERR)
        End Try
    End Sub
End Module
