' Saves the options dialog's settings for the current subject to the registry, one named value per
' setting, under a key made from a fixed path joined with strctMySubject.sSubjectNameEN.
' WriteRegistry reads the controls held in the SET_OPTION structure and turns each one into a
' string: true/false, yes/no, a mode word, a digit, or a run of 0/1 flags. It passes each string
' to SetRegValue. Most values go to HKEY_CURRENT_USER, but the year data folders are written only
' for the admin user level and go to HKEY_LOCAL_MACHINE. The chosen word processor is probed by
' creating and quitting its COM object through late binding, which needs Option Strict Off. The
' outcome is reported only through the shared pb_bConfigWriteSuccess flag, so a caller has to read
' that flag after the call to learn whether the save went through.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module mdlCommon

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '　機能：設計情報をレジストリへ書く
    '　引数：strctSetOpt  - 設定オプション
    '　戻値：なし
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub WriteRegistry(ByRef strctSetOpt As SET_OPTION)
        ' Shared scratch value for every setting. A single-value setting overwrites it before its
        ' SetRegValue call. A flag string starts with one character and grows by one appended
        ' character per control.
        Dim sBuffer As String
        ' Declared As Object so that Quit and Application bind at run time. It stays Nothing when
        ' CreateObject fails, and the Quit calls below rely on their own Try to absorb that case.
        Dim objWordApp As Object


        ' One Try covers the whole save. An exception from any SetRegValue call or control access
        ' skips every later value, and values written before it stay in the registry.
        Try
            ' Reset on every call, so the flag describes only this save. A refused year data
            ' folder or an error in this method sets it to False.
            pb_bConfigWriteSuccess = True

            'Phase.Ⅰ  共通項目

            '■デフォルト新規選択書式
            '書式を文字列として取得()
            sBuffer = CStr(strctSetOpt.lboxSelectFormat.SelectedItem)
            '書式（Word/一太郎）を書き込む
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "DefaultTemplate", _
                    sBuffer)

            '■プレビュー くくり領域表示
            If (strctSetOpt.rdoPreDspON.Checked = True) Then
                ' Normal when rdoPreDspON is checked and Small in every other state, so a form
                ' where neither button is checked still stores Small.
                sBuffer = "Normal"
            Else
                sBuffer = "Small"
            End If
            ' Every SetRegValue call in this method uses the same subkey, the fixed path plus
            ' sSubjectNameEN, so each subject keeps its own copy of every value. IndexSelect
            ' stores the word itself, not a Boolean.
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "IndexSelect", _
                    sBuffer)

            '■次年度選択文字列
            If (strctSetOpt.chk2000.Checked = True) Then
                ' The chk2000 to chk2007 boxes map to Select00 to Select07, and the two-digit
                ' suffix is the year minus 2000. Each value is the lowercase text true or false.
                sBuffer = "true"
            Else
                sBuffer = "false"
            End If
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "Select00", _
                    sBuffer)

            ' Each year box is saved on its own. Example: checking only chk2001 and chk2003 stores
            ' true for Select01 and Select03 and false for the other six.
            If (strctSetOpt.chk2001.Checked = True) Then
                sBuffer = "true"
            Else
                sBuffer = "false"
            End If
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "Select01", _
                    sBuffer)
            ' Same true/false pattern for chk2002, stored as Select02.
            If (strctSetOpt.chk2002.Checked = True) Then
                sBuffer = "true"
            Else
                sBuffer = "false"
            End If
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "Select02", _
                    sBuffer)
            ' Same pattern for chk2003, stored as Select03.
            If (strctSetOpt.chk2003.Checked = True) Then
                sBuffer = "true"
            Else
                sBuffer = "false"
            End If
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "Select03", _
                    sBuffer)
            ' Same pattern for chk2004, stored as Select04.
            If (strctSetOpt.chk2004.Checked = True) Then
                sBuffer = "true"
            Else
                sBuffer = "false"
            End If
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "Select04", _
                    sBuffer)
            ' Same pattern for chk2005, stored as Select05.
            If (strctSetOpt.chk2005.Checked = True) Then
                sBuffer = "true"
            Else
                sBuffer = "false"
            End If
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "Select05", _
                    sBuffer)
            ' Same pattern for chk2006, stored as Select06.
            If (strctSetOpt.chk2006.Checked = True) Then
                sBuffer = "true"
            Else
                sBuffer = "false"
            End If
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "Select06", _
                    sBuffer)
            ' chk2007 is the last year box and is stored as Select07. No year after 2007 is
            ' written here.
            If (strctSetOpt.chk2007.Checked = True) Then
                sBuffer = "true"
            Else
                sBuffer = "false"
            End If
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "Select07", _
                    sBuffer)

            '■小テスト作成モード（AUTOモードの時のみ）
            If (Not (IsNothing(strctSetOpt.rdoAuto)) = True) Then
                ' Reached only when the structure holds an rdoAuto control. Checked gives Auto,
                ' and any other state gives Manual, even if no companion button is checked.
                If (strctSetOpt.rdoAuto.Checked = True) Then
                    sBuffer = "Auto"
                Else
                    sBuffer = "Manual"
                End If
                Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                        "SOFTWARE\LANRILOR\XAM2007\" & _
                        strctMySubject.sSubjectNameEN, "TestMakeOption", _
                        sBuffer)
            Else
                ' With no rdoAuto control, the value already held in
                ' strctMySubject.sTestMakeOption is written back. TestMakeOption keeps its current
                ' setting rather than being reset to Auto or Manual.
                Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                        "SOFTWARE\LANRILOR\XAM2007\" & _
                        strctMySubject.sSubjectNameEN, "TestMakeOption", _
                        strctMySubject.sTestMakeOption)
            End If

            '■データフォルダー（管理者権限の場合のみ）
            If ((Not (IsNothing(strctSetOpt.txtDir2007)) And _
                    (StrComp(strctMySubject.sUserLevel, "admin") = 0)) = True) Then

                ' This block is entered only when txtDir2007 exists and sUserLevel equals admin.
                ' Non-admin saves leave every DataDir value as it was. The counters and arrays are
                ' shared by all eight year blocks, and each counter a block tests is assigned
                ' earlier in that same block, so an earlier year's counts never decide a later
                ' year.
                Dim iCntTxt As Integer
                Dim iCntPdf As Integer
                Dim iCntWord As Integer
                Dim iCntText As Integer
                Dim iCntVoice As Integer
                ' These arrays hold the matched subfolder paths only long enough to count them.
                ' The paths themselves are not read anywhere in this method.
                Dim aTxt() As String
                Dim aPdf() As String
                Dim aWord() As String
                Dim aText() As String
                Dim aVoice() As String
                ' Working copy of the folder text with a trailing backslash added for building the
                ' probe paths. On success, the value stored is the trimmed text box contents,
                ' without that added backslash. Example: typing D:\Data probes D:\Data\TXT but
                ' stores D:\Data.
                Dim sDataDir As String

                '2007年度データフォルダ
                sDataDir = Trim(strctSetOpt.txtDir2007.Text)
                ' A blank or whitespace-only box skips the year entirely. Nothing is written, no
                ' message is shown, and DataDir07 keeps whatever it held before.
                If (StrComp(sDataDir, "") <> 0) Then
                    '保存場所の末尾が\でないならば、
                    If (StrComp(Microsoft.VisualBasic.Right(sDataDir, 1), "\") <> 0) Then
                        '末尾に\を追加する
                        sDataDir = sDataDir & "\"
                    End If
                    'テキスト・フォルダが存在するなら、カウンターを+1する
                    Try
                        ' Lists the subfolders of TXT that match the 2007 pattern, prefix H. The
                        ' 2006 to 2000 blocks use the prefixes G, F, E, D, C, B and A in turn. A
                        ' missing TXT folder makes GetDirectories throw, which lands in the Catch.
                        aTxt = IO.Directory.GetDirectories((sDataDir & "TXT"), "H???")
                        ' Counter rule: n matching subfolders give n+1, so a folder with any match
                        ' gives at least 2. Example: two matches give 3, which passes the 1 <
                        ' count test below.
                        iCntTxt = aTxt.Length + 1
                    Catch ex As Exception
                        ' ReDim aTxt(0) creates a one-element array, so the count becomes 1. That
                        ' is the same value as an existing folder with no matches (0+1), so both
                        ' cases mean there is no data for this year.
                        ReDim aTxt(0)
                        ' The Length used here is 1 by construction. It is not a count of folders.
                        iCntTxt = aTxt.Length
                    Finally
                    End Try
                    'PDFフォルダが存在するなら、カウンターを+1する
                    Try
                        ' PDF is probed separately from TXT, so a missing TXT folder does not stop
                        ' the PDF check or the checks after it.
                        aPdf = IO.Directory.GetDirectories((sDataDir & "PDF"), "H???")
                        iCntPdf = aPdf.Length + 1
                    Catch ex As Exception
                        ReDim aPdf(0)
                        iCntPdf = aPdf.Length
                    Finally
                    End Try
                    'WORDフォルダが存在するなら、カウンターを+1する
                    Try
                        ' WORD follows the same rule: it counts only when it has at least one
                        ' subfolder matching the year prefix.
                        aWord = IO.Directory.GetDirectories((sDataDir & "WORD"), "H???")
                        iCntWord = aWord.Length + 1
                    Catch ex As Exception
                        ReDim aWord(0)
                        iCntWord = aWord.Length
                    Finally
                    End Try

                    'ICHITAROフォルダが存在するなら、カウンターを+1する
                    Try
                        ' ICHITARO is checked the same way. One folder with a match among all
                        ' those probed is enough to accept the path.
                        aText = IO.Directory.GetDirectories((sDataDir & "ICHITARO"), "H???")
                        iCntText = aText.Length + 1
                    Catch ex As Exception
                        ReDim aText(0)
                        iCntText = aText.Length
                    Finally
                    End Try

                    'Voiceフォルダが存在するなら、カウンターを+1する
                    Try
                        ' The voice folder is probed only in the 2007, 2006 and 2005 blocks. The
                        ' 2004 to 2000 blocks test four folders and ignore voice.
                        aVoice = IO.Directory.GetDirectories((sDataDir & "voice"), "H???")
                        iCntVoice = aVoice.Length + 1
                    Catch ex As Exception
                        ' Any exception type counts as a missing folder. A nonexistent path,
                        ' invalid characters in the path or denied access all give a count of 1.
                        ReDim aVoice(0)
                        iCntVoice = aVoice.Length
                    Finally
                    End Try


                    'TXTフォルダ、WORDフォルダ、PDFフォルダいずれかが存在するなら
                    If ((1 < iCntTxt) Or (1 < iCntPdf) Or (1 < iCntWord) Or (1 < iCntText) Or _
                                    (1 < iCntVoice)) Then
                        '年度データフォルダの場所をレジストリに書き込む
                        Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                "SOFTWARE\LANRILOR\XAM2007\" & _
                                strctMySubject.sSubjectNameEN, "DataDir07", _
                                Trim(strctSetOpt.txtDir2007.Text))
                    Else
                        If (StrComp(Trim(sDataDir), "") <> 0) Then
                            ' Refuses the path when none of the probed folders has a matching
                            ' subfolder. DataDir07 is not written, so the earlier registry value
                            ' remains. Example: D:\Data holding only an empty TXT folder gives
                            ' every count 1, so the save is refused.
                            Call MessageBox.Show("設定したデータフォルダは存在しません。(2007年度)", MSGTTL_ERR)
                            ' A refused folder sets the flag to False, as an error does in the Catch.
                            ' Later years can still write their own values after it.
                            pb_bConfigWriteSuccess = False
                        Else
                            '年度データフォルダの場所をレジストリに書き込む(データなし)
                            Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                    "SOFTWARE\LANRILOR\XAM2007\" & _
                                    strctMySubject.sSubjectNameEN, "DataDir07", _
                                    "")
                        End If
                    End If
                    ' Each array is released after the year's decision. The next block assigns new
                    ' arrays or the one-element fallback before reading any Length.
                    aTxt = Nothing
                    aPdf = Nothing
                    aWord = Nothing
                    aText = Nothing
                    aVoice = Nothing
                End If

                '2006年度データフォルダ
                sDataDir = Trim(strctSetOpt.txtDir2006.Text)
                ' The 2006 box is checked on its own terms. It is saved or refused regardless of
                ' what happened to 2007.
                If (StrComp(sDataDir, "") <> 0) Then
                    '保存場所の末尾が\でないならば、
                    If (StrComp(Microsoft.VisualBasic.Right(sDataDir, 1), "\") <> 0) Then
                        '末尾に\を追加する
                        sDataDir = sDataDir & "\"
                    End If
                    'テキスト・フォルダが存在するなら、カウンターを+1する
                    Try
                        ' 2006 block: the same five probes with the prefix G. Success writes
                        ' DataDir06 from txtDir2006.
                        aTxt = IO.Directory.GetDirectories((sDataDir & "TXT"), "G???")
                        iCntTxt = aTxt.Length + 1
                    Catch ex As Exception
                        ReDim aTxt(0)
                        iCntTxt = aTxt.Length
                    Finally
                    End Try
                    'PDFフォルダが存在するなら、カウンターを+1する
                    Try
                        aPdf = IO.Directory.GetDirectories((sDataDir & "PDF"), "G???")
                        iCntPdf = aPdf.Length + 1
                    Catch ex As Exception
                        ReDim aPdf(0)
                        iCntPdf = aPdf.Length
                    Finally
                    End Try
                    'WORDフォルダが存在するなら、カウンターを+1する
                    Try
                        aWord = IO.Directory.GetDirectories((sDataDir & "WORD"), "G???")
                        iCntWord = aWord.Length + 1
                    Catch ex As Exception
                        ReDim aWord(0)
                        iCntWord = aWord.Length
                    Finally
                    End Try

                    'ICHITAROフォルダが存在するなら、カウンターを+1する
                    Try
                        aText = IO.Directory.GetDirectories((sDataDir & "ICHITARO"), "G???")
                        iCntText = aText.Length + 1
                    Catch ex As Exception
                        ReDim aText(0)
                        iCntText = aText.Length
                    Finally
                    End Try

                    'Voiceフォルダが存在するなら、カウンターを+1する
                    Try
                        ' The voice probe for 2006 uses the G prefix like the other four folders
                        ' in this block.
                        aVoice = IO.Directory.GetDirectories((sDataDir & "voice"), "G???")
                        iCntVoice = aVoice.Length + 1
                    Catch ex As Exception
                        ReDim aVoice(0)
                        iCntVoice = aVoice.Length
                    Finally
                    End Try


                    'TXTフォルダ、WORDフォルダ、PDFフォルダいずれかが存在するなら
                    If ((1 < iCntTxt) Or (1 < iCntPdf) Or (1 < iCntWord) Or (1 < iCntText) Or _
                                    (1 < iCntVoice)) Then
                        '年度データフォルダの場所をレジストリに書き込む
                        Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                "SOFTWARE\LANRILOR\XAM2007\" & _
                                strctMySubject.sSubjectNameEN, "DataDir06", _
                                Trim(strctSetOpt.txtDir2006.Text))
                    Else
                        If (StrComp(Trim(sDataDir), "") <> 0) Then
                            Call MessageBox.Show("設定したデータフォルダは存在しません。(2006年度)", MSGTTL_ERR)
                            ' A refusal here leaves the flag False even if 2007 was saved. Nothing
                            ' later in this call sets the flag back to True.
                            pb_bConfigWriteSuccess = False
                        Else
                            '年度データフォルダの場所をレジストリに書き込む(データなし)
                            Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                    "SOFTWARE\LANRILOR\XAM2007\" & _
                                    strctMySubject.sSubjectNameEN, "DataDir06", _
                                    "")
                        End If
                    End If
                    aTxt = Nothing
                    aPdf = Nothing
                    aWord = Nothing
                    aText = Nothing
                    aVoice = Nothing
                End If

                '2005年度データフォルダ
                sDataDir = Trim(strctSetOpt.txtDir2005.Text)
                ' 2005 block, prefix F. Like 2007 and 2006, it still counts five folders,
                ' including voice.
                If (StrComp(sDataDir, "") <> 0) Then
                    '保存場所の末尾が\でないならば、
                    If (StrComp(Microsoft.VisualBasic.Right(sDataDir, 1), "\") <> 0) Then
                        '末尾に\を追加する
                        sDataDir = sDataDir & "\"
                    End If
                    'テキスト・フォルダが存在するなら、カウンターを+1する
                    Try
                        aTxt = IO.Directory.GetDirectories((sDataDir & "TXT"), "F???")
                        iCntTxt = aTxt.Length + 1
                    Catch ex As Exception
                        ReDim aTxt(0)
                        iCntTxt = aTxt.Length
                    Finally
                    End Try
                    'PDFフォルダが存在するなら、カウンターを+1する
                    Try
                        aPdf = IO.Directory.GetDirectories((sDataDir & "PDF"), "F???")
                        iCntPdf = aPdf.Length + 1
                    Catch ex As Exception
                        ReDim aPdf(0)
                        iCntPdf = aPdf.Length
                    Finally
                    End Try
                    'WORDフォルダが存在するなら、カウンターを+1する
                    Try
                        aWord = IO.Directory.GetDirectories((sDataDir & "WORD"), "F???")
                        iCntWord = aWord.Length + 1
                    Catch ex As Exception
                        ReDim aWord(0)
                        iCntWord = aWord.Length
                    Finally
                    End Try

                    'ICHITAROフォルダが存在するなら、カウンターを+1する
                    Try
                        aText = IO.Directory.GetDirectories((sDataDir & "ICHITARO"), "F???")
                        iCntText = aText.Length + 1
                    Catch ex As Exception
                        ReDim aText(0)
                        iCntText = aText.Length
                    Finally
                    End Try

                    'Voiceフォルダが存在するなら、カウンターを+1する
                    Try
                        ' 2005 is the last year that probes voice.
                        aVoice = IO.Directory.GetDirectories((sDataDir & "voice"), "F???")
                        iCntVoice = aVoice.Length + 1
                    Catch ex As Exception
                        ReDim aVoice(0)
                        iCntVoice = aVoice.Length
                    Finally
                    End Try


                    'TXTフォルダ、WORDフォルダ、PDFフォルダいずれかが存在するなら
                    If ((1 < iCntTxt) Or (1 < iCntPdf) Or (1 < iCntWord) Or (1 < iCntText) Or _
                                    (1 < iCntVoice)) Then
                        '年度データフォルダの場所をレジストリに書き込む
                        Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                "SOFTWARE\LANRILOR\XAM2007\" & _
                                strctMySubject.sSubjectNameEN, "DataDir05", _
                                Trim(strctSetOpt.txtDir2005.Text))
                    Else
                        If (StrComp(Trim(sDataDir), "") <> 0) Then
                            Call MessageBox.Show("設定したデータフォルダは存在しません。(2005年度)", MSGTTL_ERR)
                            ' Same refusal handling for 2005. The message names the year so the
                            ' user can tell which box was rejected.
                            pb_bConfigWriteSuccess = False
                        Else
                            '年度データフォルダの場所をレジストリに書き込む(データなし)
                            Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                    "SOFTWARE\LANRILOR\XAM2007\" & _
                                    strctMySubject.sSubjectNameEN, "DataDir05", _
                                    "")
                        End If
                    End If
                    aTxt = Nothing
                    aPdf = Nothing
                    aWord = Nothing
                    aText = Nothing
                    aVoice = Nothing
                End If

                '2004年度データフォルダ
                sDataDir = Trim(strctSetOpt.txtDir2004.Text)
                ' 2004 block, prefix E, with four folders counted. Example: a path whose only data
                ' is voice\E-prefixed subfolders is refused here, because voice is not probed.
                If (StrComp(sDataDir, "") <> 0) Then
                    '保存場所の末尾が\でないならば、
                    If (StrComp(Microsoft.VisualBasic.Right(sDataDir, 1), "\") <> 0) Then
                        '末尾に\を追加する
                        sDataDir = sDataDir & "\"
                    End If
                    'テキスト・フォルダが存在するなら、カウンターを+1する
                    Try
                        ' TXT probe for 2004 with the E prefix. The same success and failure
                        ' counting applies.
                        aTxt = IO.Directory.GetDirectories((sDataDir & "TXT"), "E???")
                        iCntTxt = aTxt.Length + 1
                    Catch ex As Exception
                        ReDim aTxt(0)
                        iCntTxt = aTxt.Length
                    Finally
                    End Try
                    'PDFフォルダが存在するなら、カウンターを+1する
                    Try
                        aPdf = IO.Directory.GetDirectories((sDataDir & "PDF"), "E???")
                        iCntPdf = aPdf.Length + 1
                    Catch ex As Exception
                        ReDim aPdf(0)
                        iCntPdf = aPdf.Length
                    Finally
                    End Try
                    'WORDフォルダが存在するなら、カウンターを+1する
                    Try
                        aWord = IO.Directory.GetDirectories((sDataDir & "WORD"), "E???")
                        iCntWord = aWord.Length + 1
                    Catch ex As Exception
                        ReDim aWord(0)
                        iCntWord = aWord.Length
                    Finally
                    End Try

                    'ICHITAROフォルダが存在するなら、カウンターを+1する
                    Try
                        aText = IO.Directory.GetDirectories((sDataDir & "ICHITARO"), "E???")
                        iCntText = aText.Length + 1
                    Catch ex As Exception
                        ReDim aText(0)
                        iCntText = aText.Length
                    Finally
                    End Try

                    'TXTフォルダ、WORDフォルダ、PDFフォルダいずれかが存在するなら
                    If ((1 < iCntTxt) Or (1 < iCntPdf) Or (1 < iCntWord) Or (1 < iCntText)) Then
                        '年度データフォルダの場所をレジストリに書き込む
                        Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                "SOFTWARE\LANRILOR\XAM2007\" & _
                                strctMySubject.sSubjectNameEN, "DataDir04", _
                                Trim(strctSetOpt.txtDir2004.Text))
                    Else
                        ' With four counts all at 1, the 2004 path is refused and DataDir04 is
                        ' left unchanged.
                        If (StrComp(Trim(sDataDir), "") <> 0) Then
                            Call MessageBox.Show("設定したデータフォルダは存在しません。(2004年度)", MSGTTL_ERR)
                            pb_bConfigWriteSuccess = False
                        Else
                            '年度データフォルダの場所をレジストリに書き込む(データなし)
                            Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                    "SOFTWARE\LANRILOR\XAM2007\" & _
                                    strctMySubject.sSubjectNameEN, "DataDir04", _
                                    "")
                        End If
                    End If
                    ' aVoice is not reset in the four-folder blocks because they never assign it.
                    aTxt = Nothing
                    aPdf = Nothing
                    aWord = Nothing
                    aText = Nothing
                End If

                '2003年度データフォルダ
                sDataDir = Trim(strctSetOpt.txtDir2003.Text)
                ' 2003 block, prefix D. It follows the four-folder rule and writes DataDir03 on
                ' success.
                If (StrComp(sDataDir, "") <> 0) Then
                    '保存場所の末尾が\でないならば、
                    If (StrComp(Microsoft.VisualBasic.Right(sDataDir, 1), "\") <> 0) Then
                        '末尾に\を追加する
                        sDataDir = sDataDir & "\"
                    End If
                    'テキスト・フォルダが存在するなら、カウンターを+1する
                    Try
                        ' TXT probe for 2003 with the D prefix.
                        aTxt = IO.Directory.GetDirectories((sDataDir & "TXT"), "D???")
                        iCntTxt = aTxt.Length + 1
                    Catch ex As Exception
                        ReDim aTxt(0)
                        iCntTxt = aTxt.Length
                    Finally
                    End Try
                    'PDFフォルダが存在するなら、カウンターを+1する
                    Try
                        aPdf = IO.Directory.GetDirectories((sDataDir & "PDF"), "D???")
                        iCntPdf = aPdf.Length + 1
                    Catch ex As Exception
                        ReDim aPdf(0)
                        iCntPdf = aPdf.Length
                    Finally
                    End Try
                    'WORDフォルダが存在するなら、カウンターを+1する
                    Try
                        aWord = IO.Directory.GetDirectories((sDataDir & "WORD"), "D???")
                        iCntWord = aWord.Length + 1
                    Catch ex As Exception
                        ReDim aWord(0)
                        iCntWord = aWord.Length
                    Finally
                    End Try

                    'ICHITAROフォルダが存在するなら、カウンターを+1する
                    Try
                        aText = IO.Directory.GetDirectories((sDataDir & "ICHITARO"), "D???")
                        iCntText = aText.Length + 1
                    Catch ex As Exception
                        ReDim aText(0)
                        iCntText = aText.Length
                    Finally
                    End Try

                    'TXTフォルダ、WORDフォルダ、PDFフォルダいずれかが存在するなら
                    If ((1 < iCntTxt) Or (1 < iCntPdf) Or (1 < iCntWord) Or (1 < iCntText)) Then
                        '年度データフォルダの場所をレジストリに書き込む
                        Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                "SOFTWARE\LANRILOR\XAM2007\" & _
                                strctMySubject.sSubjectNameEN, "DataDir03", _
                                Trim(strctSetOpt.txtDir2003.Text))
                    Else
                        If (StrComp(Trim(sDataDir), "") <> 0) Then
                            Call MessageBox.Show("設定したデータフォルダは存在しません。(2003年度)", MSGTTL_ERR)
                            ' A 2003 refusal clears the flag, but the remaining years still run.
                            pb_bConfigWriteSuccess = False
                        Else
                            '年度データフォルダの場所をレジストリに書き込む(データなし)
                            Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                    "SOFTWARE\LANRILOR\XAM2007\" & _
                                    strctMySubject.sSubjectNameEN, "DataDir03", _
                                    "")
                        End If
                    End If
                    aTxt = Nothing
                    aPdf = Nothing
                    aWord = Nothing
                    aText = Nothing

                End If

                '2002年度データフォルダ
                sDataDir = Trim(strctSetOpt.txtDir2002.Text)
                ' 2002 block, prefix C, writing DataDir02.
                If (StrComp(sDataDir, "") <> 0) Then
                    '保存場所の末尾が\でないならば、
                    If (StrComp(Microsoft.VisualBasic.Right(sDataDir, 1), "\") <> 0) Then
                        '末尾に\を追加する
                        sDataDir = sDataDir & "\"
                    End If
                    'テキスト・フォルダが存在するなら、カウンターを+1する
                    Try
                        ' TXT probe for 2002 with the C prefix.
                        aTxt = IO.Directory.GetDirectories((sDataDir & "TXT"), "C???")
                        iCntTxt = aTxt.Length + 1
                    Catch ex As Exception
                        ReDim aTxt(0)
                        iCntTxt = aTxt.Length
                    Finally
                    End Try
                    'PDFフォルダが存在するなら、カウンターを+1する
                    Try
                        aPdf = IO.Directory.GetDirectories((sDataDir & "PDF"), "C???")
                        iCntPdf = aPdf.Length + 1
                    Catch ex As Exception
                        ReDim aPdf(0)
                        iCntPdf = aPdf.Length
                    Finally
                    End Try
                    'WORDフォルダが存在するなら、カウンターを+1する
                    Try
                        aWord = IO.Directory.GetDirectories((sDataDir & "WORD"), "C???")
                        iCntWord = aWord.Length + 1
                    Catch ex As Exception
                        ReDim aWord(0)
                        iCntWord = aWord.Length
                    Finally
                    End Try

                    'ICHITAROフォルダが存在するなら、カウンターを+1する
                    Try
                        aText = IO.Directory.GetDirectories((sDataDir & "ICHITARO"), "C???")
                        iCntText = aText.Length + 1
                    Catch ex As Exception
                        ReDim aText(0)
                        iCntText = aText.Length
                    Finally
                    End Try

                    'TXTフォルダ、WORDフォルダ、PDFフォルダいずれかが存在するなら
                    If ((1 < iCntTxt) Or (1 < iCntPdf) Or (1 < iCntWord) Or (1 < iCntText)) Then
                        '年度データフォルダの場所をレジストリに書き込む
                        Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                "SOFTWARE\LANRILOR\XAM2007\" & _
                                strctMySubject.sSubjectNameEN, "DataDir02", _
                                Trim(strctSetOpt.txtDir2002.Text))
                    Else
                        If (StrComp(Trim(sDataDir), "") <> 0) Then
                            Call MessageBox.Show("設定したデータフォルダは存在しません。(2002年度)", MSGTTL_ERR)
                            pb_bConfigWriteSuccess = False
                        Else
                            '年度データフォルダの場所をレジストリに書き込む(データなし)
                            Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                    "SOFTWARE\LANRILOR\XAM2007\" & _
                                    strctMySubject.sSubjectNameEN, "DataDir02", _
                                    "")
                        End If
                    End If
                    aTxt = Nothing
                    aPdf = Nothing
                    aWord = Nothing
                    aText = Nothing

                End If

                '2001年度データフォルダ
                sDataDir = Trim(strctSetOpt.txtDir2001.Text)
                ' 2001 block, prefix B, writing DataDir01.
                If (StrComp(sDataDir, "") <> 0) Then
                    '保存場所の末尾が\でないならば、
                    If (StrComp(Microsoft.VisualBasic.Right(sDataDir, 1), "\") <> 0) Then
                        '末尾に\を追加する
                        sDataDir = sDataDir & "\"
                    End If
                    'テキスト・フォルダが存在するなら、カウンターを+1する
                    Try
                        ' TXT probe for 2001 with the B prefix.
                        aTxt = IO.Directory.GetDirectories((sDataDir & "TXT"), "B???")
                        iCntTxt = aTxt.Length + 1
                    Catch ex As Exception
                        ReDim aTxt(0)
                        iCntTxt = aTxt.Length
                    Finally
                    End Try
                    'PDFフォルダが存在するなら、カウンターを+1する
                    Try
                        aPdf = IO.Directory.GetDirectories((sDataDir & "PDF"), "B???")
                        iCntPdf = aPdf.Length + 1
                    Catch ex As Exception
                        ReDim aPdf(0)
                        iCntPdf = aPdf.Length
                    Finally
                    End Try
                    'WORDフォルダが存在するなら、カウンターを+1する
                    Try
                        aWord = IO.Directory.GetDirectories((sDataDir & "WORD"), "B???")
                        iCntWord = aWord.Length + 1
                    Catch ex As Exception
                        ReDim aWord(0)
                        iCntWord = aWord.Length
                    Finally
                    End Try

                    'ICHITAROフォルダが存在するなら、カウンターを+1する
                    Try
                        aText = IO.Directory.GetDirectories((sDataDir & "ICHITARO"), "B???")
                        iCntText = aText.Length + 1
                    Catch ex As Exception
                        ReDim aText(0)
                        iCntText = aText.Length
                    Finally
                    End Try

                    'TXTフォルダ、WORDフォルダ、PDFフォルダいずれかが存在するなら
                    If ((1 < iCntTxt) Or (1 < iCntPdf) Or (1 < iCntWord) Or (1 < iCntText)) Then
                        '年度データフォルダの場所をレジストリに書き込む
                        Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                "SOFTWARE\LANRILOR\XAM2007\" & _
                                strctMySubject.sSubjectNameEN, "DataDir01", _
                                Trim(strctSetOpt.txtDir2001.Text))
                    Else
                        If (StrComp(Trim(sDataDir), "") <> 0) Then
                            Call MessageBox.Show("設定したデータフォルダは存在しません。(2001年度)", MSGTTL_ERR)
                            pb_bConfigWriteSuccess = False
                        Else
                            '年度データフォルダの場所をレジストリに書き込む(データなし)
                            Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                    "SOFTWARE\LANRILOR\XAM2007\" & _
                                    strctMySubject.sSubjectNameEN, "DataDir01", _
                                    "")
                        End If
                    End If
                    aTxt = Nothing
                    aPdf = Nothing
                    aWord = Nothing
                    aText = Nothing

                End If

                '2000年度データフォルダ
                sDataDir = Trim(strctSetOpt.txtDir2000.Text)
                ' 2000 block, prefix A. It is the last year checked and writes DataDir00.
                If (StrComp(sDataDir, "") <> 0) Then
                    '保存場所の末尾が\でないならば、
                    If (StrComp(Microsoft.VisualBasic.Right(sDataDir, 1), "\") <> 0) Then
                        '末尾に\を追加する
                        sDataDir = sDataDir & "\"
                    End If
                    'テキスト・フォルダが存在するなら、カウンターを+1する
                    Try
                        ' TXT probe for 2000 with the A prefix. The PDF, WORD and ICHITARO probes
                        ' that follow use A as well.
                        aTxt = IO.Directory.GetDirectories((sDataDir & "TXT"), "A???")
                        iCntTxt = aTxt.Length + 1
                    Catch ex As Exception
                        ReDim aTxt(0)
                        iCntTxt = aTxt.Length
                    Finally
                    End Try
                    'PDFフォルダが存在するなら、カウンターを+1する
                    Try
                        aPdf = IO.Directory.GetDirectories((sDataDir & "PDF"), "A???")
                        iCntPdf = aPdf.Length + 1
                    Catch ex As Exception
                        ReDim aPdf(0)
                        iCntPdf = aPdf.Length
                    Finally
                    End Try
                    'WORDフォルダが存在するなら、カウンターを+1する
                    Try
                        aWord = IO.Directory.GetDirectories((sDataDir & "WORD"), "A???")
                        iCntWord = aWord.Length + 1
                    Catch ex As Exception
                        ReDim aWord(0)
                        iCntWord = aWord.Length
                    Finally
                    End Try

                    'ICHITAROフォルダが存在するなら、カウンターを+1する
                    Try
                        aText = IO.Directory.GetDirectories((sDataDir & "ICHITARO"), "A???")
                        iCntText = aText.Length + 1
                    Catch ex As Exception
                        ReDim aText(0)
                        iCntText = aText.Length
                    Finally
                    End Try

                    'TXTフォルダ、WORDフォルダ、PDFフォルダいずれかが存在するなら
                    If ((1 < iCntTxt) Or (1 < iCntPdf) Or (1 < iCntWord) Or (1 < iCntText)) Then
                        '年度データフォルダの場所をレジストリに書き込む
                        Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                "SOFTWARE\LANRILOR\XAM2007\" & _
                                strctMySubject.sSubjectNameEN, "DataDir00", _
                                Trim(strctSetOpt.txtDir2000.Text))
                    Else
                        If (StrComp(Trim(sDataDir), "") <> 0) Then
                            Call MessageBox.Show("設定したデータフォルダは存在しません。(2000年度)", MSGTTL_ERR)
                            ' After this final refusal check, the flag reflects every year
                            ' processed in this call, because any one refused year leaves it
                            ' False.
                            pb_bConfigWriteSuccess = False
                        Else
                            '年度データフォルダの場所をレジストリに書き込む(データなし)
                            Call SetRegValue(pv_csHKEY_LOCAL_MACHINE, _
                                    "SOFTWARE\LANRILOR\XAM2007\" & _
                                    strctMySubject.sSubjectNameEN, "DataDir00", _
                                    "")
                        End If
                    End If
                    aTxt = Nothing
                    aPdf = Nothing
                    aWord = Nothing
                    aText = Nothing
                End If

            End If

            '■小テスト作成結果を記録する
            '　作成結果を記録するか（しない）　レジストリに書き込む
            If (strctSetOpt.chkHistory.Checked = True) Then
                ' TestMakeRecord uses yes/no, unlike the true/false text used for the Select
                ' values. A reader must match these exact words.
                sBuffer = "yes"
            Else
                sBuffer = "no"
            End If
            'テスト作成結果を記録するかどうかを書き込む
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "TestMakeRecord", _
                    sBuffer)

            '■問題出力順序
            If (strctSetOpt.rdoKougo.Checked = True) Then
                ' TestMondaiOrder is a single digit: rdoKougo gives 0, rdoBetubetu gives 1 and
                ' rdoMondaiOnly gives 2. The If chain tests them in that order, so the first
                ' checked button wins.
                sBuffer = "0"
            ElseIf (strctSetOpt.rdoBetubetu.Checked = True) Then
                sBuffer = "1"
            ElseIf (strctSetOpt.rdoMondaiOnly.Checked = True) Then
                sBuffer = "2"
            Else
                ' 3 is stored whenever none of the three listed buttons is checked.
                sBuffer = "3"
            End If
            ' The order digit is stored as text, not as a number.
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "TestMondaiOrder", _
                    sBuffer)

            '■問題作成・出力情報
            '　出力する情報　レジストリに書き込む
            '文字列は出力する情報の種類を表す数字の連結となっている
            If (strctSetOpt.chkOPutFileNo.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = "1"
            Else
                '文字列の右端に連結する
                sBuffer = "0"
            End If
            ' TestOutputInfo is positional. In order the positions are FileNo, Nendo, Nittei,
            ' Memo, Joken, Bunrui and Bikou, so moving these blocks changes what a stored string
            ' means.
            If (strctSetOpt.chkOPutNendo.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If

            ' Third position: Nittei.
            If (strctSetOpt.chkOPutNittei.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If

            ' Fourth position: Memo.
            If (strctSetOpt.chkOPutMemo.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If

            ' Fifth position: Joken.
            If (strctSetOpt.chkOPutJoken.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If

            ' Sixth position: Bunrui.
            If (strctSetOpt.chkOPutBunrui.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If

            ' Seventh position: Bikou.
            If (strctSetOpt.chkOPutBikou.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If

            ' A constant 0 fills an eighth position, so the value is eight characters every time.
            ' Example: only FileNo and Memo checked gives 10010000.
            sBuffer = sBuffer & "0"
            '結果を書き込む
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "TestOutputInfo", _
                    sBuffer)


            ''''Phase.Ⅱ　ワープロソフトの設定

            '■問題ファイル出力形式
            'アプリケーション種類判定
            If (strctSetOpt.rdoWord.Checked = True) Then
                'Wordを選択した場合

                'アプリケーション目的設定
                sBuffer = "Word"

                'アプリケーション操作オブジェクト作成
                Try
                    ' This only checks that Word can be started. sBuffer already holds Word and is
                    ' written to WpApp below, so the choice is saved even when the warning appears.
                    objWordApp = CreateObject("Word.Application")
                Catch ex As Exception
                    ' When creation fails, objWordApp remains Nothing. The Quit call below then
                    ' raises an error that its empty Catch absorbs.
                    Call MessageBox.Show("MS-Wordが正常にインストールされていません。", _
                            MSGTTL_ERR, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                End Try

                'Wordオブジェクトが生成できた場合は、解放する
                Try
                    ' Closes the instance the probe started, through its Application property. The
                    ' empty Catch absorbs the error raised when objWordApp is Nothing.
                    Call objWordApp.Application.Quit()
                Catch ex As Exception
                End Try

                '操作オブジェクト解放
                objWordApp = Nothing

            Else
                '一太郎を選択した場合

                'アプリケーション目的設定
                sBuffer = "Ichitaro"

                'アプリケーション操作オブジェクト作成
                Try
                    ' The non-rdoWord branch probes its own ProgID in the same way and is taken
                    ' whenever rdoWord is unchecked.
                    objWordApp = CreateObject("JXW.Application")
                Catch ex As Exception
                    ' As in the other branch, this is only a warning. sBuffer is already set, so
                    ' WpApp is still written below.
                    Call MessageBox.Show("一太郎が正常にインストールされていません。", _
                            MSGTTL_ERR, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                End Try

                'Ichitaroオブジェクトが生成できた場合は、解放する
                Try
                    ' Here Quit is called on the object directly rather than through an
                    ' Application property. A failure is swallowed as in the other branch.
                    Call objWordApp.Quit()
                Catch ex As Exception
                End Try

                '操作オブジェクト解放
                objWordApp = Nothing

            End If

            '選択された書式をレジストリ登録
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "WpApp", _
                    sBuffer)

            '■自動更新モード
            'ラジオボタンチェック状態判定
            If (strctSetOpt.rdoUpdateManual.Checked = True) Then
                ' WebUpdateMode digits: rdoUpdateManual gives 3, Day gives 0, Week gives 1 and
                ' Month gives 2. Manual is tested first, so it wins if more than one reads as
                ' checked.
                sBuffer = "3"
            ElseIf (strctSetOpt.rdoUpdateDay.Checked = True) Then
                ' Daily mode stores 0.
                sBuffer = "0"
            ElseIf (strctSetOpt.rdoUpdateWeek.Checked = True) Then
                ' Weekly mode stores 1.
                sBuffer = "1"
            ElseIf (strctSetOpt.rdoUpdateMonth.Checked = True) Then
                ' Monthly mode stores 2.
                sBuffer = "2"
            End If

            'レジストリ登録
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "WebUpdateMode", _
                    sBuffer)

            '■Webアップデートファイル
            '全てチェック判定
            If (strctSetOpt.rdoUpdateFileAll.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = "1"
            Else
                '文字列の右端に連結する
                sBuffer = "0"
            End If
            '手動指定部分チェック判定
            If (strctSetOpt.rdoUpdateFileParts.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If
            '手動指定部分チェック判定
            If (strctSetOpt.rdoUpdateFileManual.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If
            'Wordファイルすべてチェック判定
            If (strctSetOpt.chkUpdateFileWord.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If
            '一太郎ファイルすべてチェック判定
            If (strctSetOpt.chkUpdateFileIchitaro.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If
            'PDFファイルすべてチェック判定
            If (strctSetOpt.chkUpdateFilePDF.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If
            'TXTファイルすべてチェック判定
            If (strctSetOpt.chkUpdateFileTXT.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If
            'TXTファイルすべてチェック判定
            If (strctSetOpt.chkUpdateFileTXT0.Checked = True) Then
                '文字列の右端に連結する
                sBuffer = sBuffer & "1"
            Else
                '文字列の右端に連結する
                sBuffer = sBuffer & "0"
            End If
            'レジストリへ書き込み
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "WebUpdateFile", _
                    sBuffer)
            '＜管理者権限＞
            Call SetRegValue(pv_csHKEY_CURRENT_USER, _
                    "SOFTWARE\LANRILOR\XAM2007\" & _
                    strctMySubject.sSubjectNameEN, "UserLevel", _
                    strctMySubject.sUserLevel)

        Catch ex As Exception

            ' Any exception lands here and marks the save as failed. Values already written before
            ' the error are not rolled back.
            pb_bConfigWriteSuccess = False
            ' VB fills Err from the caught exception, so the box shows the failing call's error
            ' number and text. Unlike the other messages in this method, it uses MsgBox without
            ' the MSGTTL_ERR caption.
            MsgBox("(WriteRegistry)エラー：" & Err.Number & vbCrLf & Err.Description)

        End Try

    End Sub


End Module
