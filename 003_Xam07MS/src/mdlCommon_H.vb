' Loads the program's settings for the current subject from the Windows registry into the shared
' structure strctMySubject and a few module flags. ReadRegistry builds each key path from a fixed
' base plus strctMySubject.sSubjectNameEN, so that name must be set before it runs. Install and
' data locations come from HKEY_LOCAL_MACHINE, and user choices come from HKEY_CURRENT_USER. Every
' value is fetched through GetRegValue, which yields Nothing when the key or value is absent.
' ReadRegistry then turns Nothing into an empty string, False, 0 or a fixed default.
Option Strict Off
Option Explicit On

Partial Module mdlCommon

	''' <summary>
	''' Base key. The subject subkey and its INFO subkey are appended below it, e.g. base &amp; "\"
	''' &amp; sSubjectNameEN &amp; "\INFO".
	''' </summary>
	Private Const pv_csRegPath As String = "SOFTWARE\LANRILOR\XAM2007"

	''' <summary>
	''' Any exception stops the remaining reads. Fields after the failing one keep whatever values
	''' they held before the call.
	''' </summary>
	Private Sub ReadRegistry()
		Dim sGetInfo As Object
    Dim sGet As String
    Try
      ' The same InstallDirMain value fills both the module field and the subject structure.
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath, "InstallDirMain")
      pb_sInstallDirMain = CStr(sGetInfo)

      'ドライブ名
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath, "InstallDirMain")
      strctMySubject.sInstallDirMain = CStr(sGetInfo)

      'インストールフォルダ
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "InstallDir")
      strctMySubject.sInitInstallDir = CStr(sGetInfo)

      '一時データのドライブ名、一時データのあるフォルダ
      '一時データのフォルダ
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "TempDir")
      strctMySubject.sInitTempDir = CStr(sGetInfo)
      ' The first character of the temp folder is taken as its drive, e.g. "D:\Temp" gives "D".
      strctMySubject.sInitTempDrive = Left(strctMySubject.sInitTempDir, 1)

      'データフォルダ
      ReDim strctMySubject.sDataDir(7)

      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir00")
      ' Appending "" turns a missing value into an empty string before trimming, so the comparison
      ' below always sees a string.
      sGet = Trim(CStr(sGetInfo) & "")
      strctMySubject.sDataDir(0) = sGet
      ' An empty entry is accepted silently. A path that is set but does not exist raises the
      ' matching pb_bRefNone flag. This method never clears these flags.
      If "" = sGet Then
      ElseIf Not System.IO.Directory.Exists(sGet) Then
        pb_bRefNone2000 = True
      End If

      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir01")
      sGet = Trim(CStr(sGetInfo) & "")
      strctMySubject.sDataDir(1) = sGet
      If "" = sGet Then
      ElseIf Not System.IO.Directory.Exists(sGet) Then
        pb_bRefNone2001 = True
      End If

      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir02")
      sGet = Trim(CStr(sGetInfo) & "")
      strctMySubject.sDataDir(2) = sGet
      If "" = sGet Then
      ElseIf Not System.IO.Directory.Exists(sGet) Then
        pb_bRefNone2002 = True
      End If

      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir03")
      sGet = Trim(CStr(sGetInfo) & "")
      strctMySubject.sDataDir(3) = sGet
      If "" = sGet Then
      ElseIf Not System.IO.Directory.Exists(sGet) Then
        pb_bRefNone2003 = True
      End If

      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir04")
      sGet = Trim(CStr(sGetInfo) & "")
      strctMySubject.sDataDir(4) = sGet
      If "" = sGet Then
      ElseIf Not System.IO.Directory.Exists(sGet) Then
        pb_bRefNone2004 = True
      End If

      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir05")
      sGet = Trim(CStr(sGetInfo) & "")
      strctMySubject.sDataDir(5) = sGet
      If "" = sGet Then
      ElseIf Not System.IO.Directory.Exists(sGet) Then
        pb_bRefNone2005 = True
      End If

      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir06")
      sGet = Trim(CStr(sGetInfo) & "")
      strctMySubject.sDataDir(6) = sGet
      If "" = sGet Then
      ElseIf Not System.IO.Directory.Exists(sGet) Then
        pb_bRefNone2006 = True
      End If

      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DataDir07")
      sGet = Trim(CStr(sGetInfo) & "")
      strctMySubject.sDataDir(7) = sGet
      If "" = sGet Then
      ElseIf Not System.IO.Directory.Exists(sGet) Then
        pb_bRefNone2007 = True
      End If

      '参照データのフォルダ
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "SourceDir")
      strctMySubject.sSourceDir = CStr(sGetInfo)

      'デフォルトのjctファイル
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "DefaultTemplate")
      strctMySubject.sDefTemplate = CStr(sGetInfo)

      '全文検索のプレビュー
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "IndexSelect")
      strctMySubject.sZenbunKensakuPreView = CStr(sGetInfo)

      'インストールフラグ
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "InstallFlag")
      strctMySubject.sInstallFlag = CStr(sGetInfo)

      ' Select00 to Select05 map to b2000 to b2005. A missing or empty value becomes False. Text
      ' that CBool cannot convert throws and ends the whole read.
      If True Then
        '学年毎の状況　学年進行モードに対応させる選択インストールと補習
        sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "Select00")
        sGet = CStr(sGetInfo)
        If sGet <> "" Then
          strctMySubject.b2000 = CBool(sGetInfo)
        Else
          strctMySubject.b2000 = False
        End If

        sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "Select01")
        sGet = CStr(sGetInfo)
        If sGet <> "" Then
          strctMySubject.b2001 = CBool(sGetInfo)
        Else
          strctMySubject.b2001 = False
        End If

        sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "Select02")
        sGet = CStr(sGetInfo)
        If sGet <> "" Then
          strctMySubject.b2002 = CBool(sGetInfo)
        Else
          strctMySubject.b2002 = False
        End If

        sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "Select03")
        sGet = CStr(sGetInfo)
        If sGet <> "" Then
          strctMySubject.b2003 = CBool(sGetInfo)
        Else
          strctMySubject.b2003 = False
        End If

        sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "Select04")
        sGet = CStr(sGetInfo)
        If sGet <> "" Then
          strctMySubject.b2004 = CBool(sGetInfo)
        Else
          strctMySubject.b2004 = False
        End If

        sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "Select05")
        sGet = CStr(sGetInfo)
        If sGet <> "" Then
          strctMySubject.b2005 = CBool(sGetInfo)
        Else
          strctMySubject.b2005 = False
        End If
      Else
        strctMySubject.b2000 = False
        strctMySubject.b2001 = False
        strctMySubject.b2002 = False
        strctMySubject.b2003 = False
        strctMySubject.b2004 = False
        strctMySubject.b2005 = False
      End If
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "Select06")
      sGet = CStr(sGetInfo)
      If sGet <> "" Then
        strctMySubject.b2006 = CBool(sGetInfo)
      Else
        strctMySubject.b2006 = False
      End If

      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "Select07")
      sGet = CStr(sGetInfo)
      If sGet <> "" Then
        strctMySubject.b2007 = CBool(sGetInfo)
      Else
        ' Unlike the other year selections, a missing Select07 defaults to True.
        strctMySubject.b2007 = True
      End If

      'テスト作成オプション
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "TestMakeOption")
      strctMySubject.sTestMakeOption = CStr(sGetInfo)


      '回答レコード
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "TestMakeRecord")
      strctMySubject.sTestMakeHistory = CStr(sGetInfo)

      'テスト作成問題並び替え
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "TestMondaiOrder")
      ' A missing value gives 0 through CInt. A non-numeric string throws and skips everything
      ' read after it.
      strctMySubject.iTestMakeOrder = CInt(sGetInfo)

      'テスト出力Info
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "TestOutputInfo")
      strctMySubject.sTestOutPutInfo = CStr(sGetInfo)

      'WpApp ワープロソフトの種類（Word / Ichitaro）
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "WpApp")
      strctMySubject.sInitWpApp = CStr(sGetInfo)
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "WebUpdateMode")
      ' When WebUpdateMode is absent, update mode 1 is used. A stored value is assigned through
      ' late-bound conversion, which Option Strict Off allows.
      If sGetInfo <> Nothing Then 'ver.5.0.4.1
        strctMySubject.iUpdateMode = sGetInfo
      Else
        strctMySubject.iUpdateMode = 1
      End If
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "WebUpdateFile") 'ver.5.0.4.1
      If sGetInfo <> Nothing Then
        strctMySubject.sUpdateFile = sGetInfo
      Else
        ' Used only when WebUpdateFile is absent.
        strctMySubject.sUpdateFile = "10011111"
      End If

      'company
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN & "\" & "INFO", "COMPANYNAME")
      strctMySubject.sCompanyName = CStr(sGetInfo)

      'product
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN & "\" & "INFO", "ProductName")
      strctMySubject.sProductName = CStr(sGetInfo)

      'version
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN & "\" & "INFO", "ProductVersion")
      strctMySubject.sProductVersion = CStr(sGetInfo)

      'name
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN & "\" & "INFO", "USERNAME")
      strctMySubject.sUserName = CStr(sGetInfo)

      'ID
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN & "\" & "INFO", "USERID")
      strctMySubject.sUserID = CStr(sGetInfo)
      ' CStr of an absent value can be Nothing, so the ID is normalised to an empty string for
      ' later string handling. REGKEY below is treated the same way.
      If IsNothing(strctMySubject.sUserID) Then
        strctMySubject.sUserID = ""
      End If

      'key
      sGetInfo = GetRegValue(pv_csHKEY_LOCAL_MACHINE, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN & "\" & "INFO", "REGKEY")
      strctMySubject.sRegKey = CStr(sGetInfo)
      If IsNothing(strctMySubject.sRegKey) Then
        strctMySubject.sRegKey = ""
      End If

      'ver.5.0.1.7
      sGetInfo = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "UserLevel")
      strctMySubject.sUserLevel = CStr(sGetInfo)

    Catch ex As System.Exception
      ' Reports the failure through the Err object and returns with the structure only partly
      ' filled.
      MsgBox("エラー：" & Err.Number & vbCrLf & Err.Description)
    End Try
  End Sub
  ''' <summary>
  ''' Returns the raw registry object, such as a String or an Integer for a DWORD, without
  ''' conversion. An unrecognised root name shows a message and returns an empty string. A missing
  ''' subkey makes OpenSubKey return Nothing, so GetValue throws. The empty Catch then lets the
  ''' uninitialised Value, which is Nothing, be returned, and callers must handle that.
  ''' </summary>
  Private Function GetRegValue(ByVal sRootKey As String, ByVal sKey As String, ByVal sName As String) As Object
    Dim reg As Microsoft.Win32.RegistryKey
    Dim Value As Object
    Try
      ' Roots are chosen by comparing sRootKey with the module's string constants, not with
      ' registry handles.
      If sRootKey = pv_csHKEY_CURRENT_USER Then
        reg = Microsoft.Win32.Registry.CurrentUser
      ElseIf sRootKey = pv_csHKEY_LOCAL_MACHINE Then
        reg = Microsoft.Win32.Registry.LocalMachine
      Else
        MsgBox("レジストリのルートキーが無効です：" & sRootKey)
        Return ""
      End If
      ' Opens the subkey read-only, because no writable flag is passed.
      reg = reg.OpenSubKey(sKey)
      ' An existing key without the named value gives Nothing here, without an exception.
      Value = reg.GetValue(sName)
      reg.Close()
    Catch ex As System.Exception
    End Try
    Return Value
  End Function
End Module
