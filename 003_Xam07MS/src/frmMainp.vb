Option Strict Off
Option Explicit On
Imports System.Environment
Imports System.Text
Imports System.IO
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "関数"
	''' <summary>
	''' Looks up the files for one item number in the year's data folder and merges them into a new
	''' document built from a blank template, using Word or the JXW automation object, whichever the
	''' settings name. With bExistCheck set, it only reports whether the item's own document file
	''' exists and opens nothing. In merge mode it returns False.
	''' </summary>
	Private Function DispWpFile_C(ByVal sDaimonNo As String, ByVal iYear As Integer, ByVal sInfo As String, ByVal bExistCheck As Boolean) As Boolean
		
		Dim iLoop As Integer
		Dim vApp As Object
		Dim iCount As Integer
		Dim sExt As String
		Dim strDaimonNo As String
		Dim sFiles() As String
		Dim sFileName As String
		Dim sTemplate As String
		Dim iStart As Integer
		Dim iEnd As Integer
        Dim sStyle As String
        Dim sTemp As String
		
		DispWpFile_C = False
        ' The application setting decides the subfolder, the extension and the template together,
        ' so the stored files and the template always come from the same word processor.
        If mdlCommon.strctMySubject.sInitWpApp.ToLower = "word" Then
            sStyle = "\Word\"
            sExt = ".DOC"
            sTemplate = mdlCommon.strctMySubject.sInitTempDir & sStyle & "B5縦-無地.dot"
        Else
            sStyle = "\Ichitaro\"
            sExt = ".JTD"
            sTemplate = mdlCommon.strctMySubject.sInitTempDir & sStyle & "B5縦-無地.jtt"
        End If
        ' The template matters only when merging, so a missing template is reported only when
        ' bExistCheck is off.
        If Dir(sTemplate) = "" And bExistCheck = False Then
            MessageBox.Show("指定されたファイルが存在しません。" & vbNewLine & "File Name :" & sTemplate, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        End If
        If bExistCheck Then
            ' The year maps to an index into sDataDir by subtracting 2000, so 2007 reads
            ' sDataDir(7). The first four characters of the number name the subfolder, and the
            ' full number names the file.
            sFileName = mdlCommon.strctMySubject.sDataDir(iYear - 2000) & sStyle & sDaimonNo.Substring(0, 4) & "\" & sDaimonNo & sExt
            If Dir(sFileName) = "" Then
                DispWpFile_C = False
            Else
                DispWpFile_C = True
            End If
            Exit Function
        End If

        ' Only the first six characters are kept, so the wildcard pattern below gathers every file
        ' that shares that prefix. For example, "ABCD12X" searches folder "ABCD" for
        ' "ABCD12*.DOC".
        strDaimonNo = sDaimonNo.Substring(0, 6)
		
		sFileName = mdlCommon.strctMySubject.sDataDir(iYear - 2000) & sStyle & sDaimonNo.Substring(0, 4) & "\" & strDaimonNo & "*" & sExt
		
		' Dir with a pattern returns the first match, and each Dir call without arguments returns
		' the next match. The array ends with the empty string that ended the search, so iCount is
		' the number of real matches.
		iCount = 0
		ReDim sFiles(iCount)
		sFiles(iCount) = Dir(sFileName)
		Do While sFiles(iCount) <> ""
			iCount = iCount + 1
			ReDim Preserve sFiles(iCount)
			sFiles(iCount) = Dir
		Loop 
		If iCount > 0 Then
			' A bubble sort with text comparison, so letter case does not affect the order. The
			' outer bound starts at UBound - 1, which keeps the trailing empty entry out of the
			' sort.
			For lp As Integer = UBound(sFiles) - 1 To LBound(sFiles) Step -1
				For iLoop = LBound(sFiles) + 1 To lp
					If 0 < StrComp(sFiles(iLoop - 1), sFiles(iLoop), CompareMethod.Text) Then
						sTemp = sFiles(iLoop - 1)
						sFiles(iLoop - 1) = sFiles(iLoop)
						sFiles(iLoop) = sTemp
					End If
				Next
			Next
            If mdlCommon.strctMySubject.sInitWpApp.ToLower = "word" Then
                vApp = CreateObject("Word.Application")
                ' The new document comes from the template and starts with sInfo. Each match, in
                ' sorted order, then adds its text from the first bookmark in pv_csBookMark_2004
                ' to its end.
                With vApp
                    .Documents.Add(sTemplate)
                    .Selection.InsertAfter(sInfo)

                    For iLoop = 0 To iCount - 1
                        .Documents.Open(mdlCommon.strctMySubject.sDataDir(iYear - 2000) & sStyle & sDaimonNo.Substring(0, 4) & "\" & sFiles(iLoop))
                        ' Jumps to the bookmark, then EndKey(6) moves to the end of the document.
                        ' The two cursor positions give the range that is copied.
                        .Selection.Goto(-1, , , mdlCommon.pv_csBookMark_2004(0))
                        iStart = .Selection.Start
                        .Selection.EndKey(6)
                        iEnd = .Selection.Start
                        .Selection.SetRange(iStart, iEnd)
                        .Selection.Copy()
                        ' The source window must be closed before pasting, so that the merged
                        ' document becomes the active one again and receives the text at its end.
                        .ActiveWindow.Close()
                        .Selection.EndKey(6)
                        .Selection.Collapse(0)
                        .Selection.InsertAfter(vbNewLine)
                        .Selection.Paste()
                        .Selection.InsertAfter(vbNewLine)
                        ' Returns the cursor to the top before the next file is opened or the
                        ' result is shown.
                        .Selection.Goto(3)
                        .Selection.HomeKey(6)
                    Next iLoop
                    .Visible = True
                    vApp.Activate()
                    vApp = Nothing
                End With
            Else

                vApp = CreateObject("JXW.Application")
                With vApp
                    .Visible = False
                    .Documents.Open(sTemplate)

                    ' The template starts with sInfo, and each match then adds its text from the
                    ' bookmark down to the start of its last line.
                    .TaroLibrary.Insert(sInfo, 0)
                    .TaroLibrary.Delete()
                    For iLoop = 0 To iCount - 1
                        .Documents.Open(mdlCommon.strctMySubject.sDataDir(iYear - 2000) & sStyle & sDaimonNo.Substring(0, 4) & "\" & sFiles(iLoop), , , , , , , 3)
                        .TaroLibrary.JumpBookmark(mdlCommon.pv_csBookMark_2004(0))
                        .TaroLibrary.RangeMode = 2 '①1行選択モードのオン（枠内選択）
                        .TaroLibrary.RangeStart() '②選択開始
                        .TaroLibrary.JumpEnd() '③カーソルをキーの最終要素に移動
                        .TaroLibrary.CursorUp() '④１行上に移動
                        .TaroLibrary.StartOfLine(1) '⑤行頭へ移動
                        .TaroLibrary.RangeEnd() '⑥選択の終了オフセット
                        .TaroLibrary.Clip() '⑦選択範囲をクリップボードに転記
                        .TaroLibrary.Quit() '①選択モードを終了
                        .TaroLibrary.JumpEnd() '②カーソルをキーの最終要素に移動
                        .TaroLibrary.Paste() '③クリップボードを貼り付ける
                        .TaroLibrary.InsertReturn() '④整形完了によりキーをリターン

                    Next iLoop
                    .TaroLibrary.JumpStart()
                    .Visible = True
                End With
            End If
        Else
            MessageBox.Show("指定されたファイルが存在しません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Function
	
	''' <summary>
	''' Opens the text file that belongs to the selected grid row with the program associated with
	''' its extension. In check mode it opens nothing and returns False when the file is missing.
	''' </summary>
	Private Function DispTxtFile(ByRef DataGrid As DataGrid, Optional ByVal bExistCheck As Boolean = False) As Boolean
		Dim iCurrentLine As Integer
		Dim sYearFolder As String
		Dim sFileName As String
		Dim strTemp As String
		Dim sVol As String
		Dim sSubDir As String = "\TXT\"
		Dim sExt As String = ".TXT"
		'操作--------------------------------------------------------------------
		DispTxtFile = True
		Try
			iCurrentLine = GetSelectedLine_dbResult(DataGrid)
			' Column 21 holds the file name. Its first four characters name the volume subfolder,
			' and the year read from the name picks the data folder.
			strTemp = mdlCommon.GetStringFromDataGrid(DataGrid, iCurrentLine, 21)
			sVol = mdlCommon.GetStringFromDataGrid(DataGrid, iCurrentLine, 21).Substring(0, 4)
			
			Me.Cursor = Cursors.WaitCursor
			sYearFolder = mdlCommon.strctMySubject.sDataDir(mdlCommon.GetYearByFileName(strTemp) - 2000)
			
			sFileName = sYearFolder & sSubDir & sVol & "\" & strTemp & sExt
			
			' In check mode nothing is opened. The result stays True when the file exists.
			If Dir(sFileName) = "" Then
				Me.Cursor = Cursors.Default
				If bExistCheck Then
					DispTxtFile = False
				Else
					MessageBox.Show("指定されたファイルが存在しません。" & vbNewLine & "ファイル名：" & sFileName, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				End If
			ElseIf bExistCheck = False Then
				Try
					Diagnostics.Process.Start(sFileName)
				Catch excpt As Exception
					MessageBox.Show("(DispTxtFile)エラー番号：" & CStr(Err.Number) & vbNewLine & Err.Description, "エラー")
					DispTxtFile = False
				End Try
			End If
			
			Me.Cursor = Cursors.Default
		Catch excpt As Exception
			MessageBox.Show("(DispTxtFile)エラー番号：" & CStr(Err.Number) & vbNewLine & Err.Description, "エラー")
			Exit Function
		End Try
		
	End Function
	
	''' <summary>
	''' In check mode it returns whether the selected row's year is set up. Otherwise it opens an
	''' info page in the default handler for the selected file name, after the stored registration
	''' passes its checks.
	''' </summary>
	Private Function DispFileInfo(ByRef DataGrid As DataGrid, Optional ByVal bExistCheck As Boolean = False) As Boolean
		Dim iCurrentLine As Integer
		Dim strTemp As String
		Dim sKey As String
		'操作--------------------------------------------------------------------
		DispFileInfo = True
		Try
			iCurrentLine = GetSelectedLine_dbResult(DataGrid)
			strTemp = mdlCommon.GetStringFromDataGrid(DataGrid, iCurrentLine, 21)
			If bExistCheck Then
				DispFileInfo = IsDataSetup(mdlCommon.GetYearByFileName(strTemp))
			Else
				If Trim(mdlCommon.strctMySubject.sUserID) = "" Then
					MessageBox.Show("キー登録をすませてから実行してください。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Function
				End If
				If Trim(mdlCommon.strctMySubject.sRegKey) = "" Then
					MessageBox.Show("キー登録をすませてから実行してください。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Function
				End If
				' The stored key must equal the key generated from the user ID. On a mismatch the
				' stored pair is cleared, so later calls stop at the blank-ID check.
				If mdlKeygen.Generate(mdlCommon.strctMySubject.sUserID) <> mdlCommon.strctMySubject.sRegKey Then
					MessageBox.Show("キー登録をすませてから実行してください。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					mdlCommon.WriteRegistInfo("", "")
					Exit Function
				End If

                Me.Cursor = Cursors.WaitCursor
                Try
                    ' A yyyyMMddHHmmss timestamp followed by the user ID, so every request carries
                    ' a different value before encryption. Errors from opening the page are
                    ' ignored.
                    sKey = Format(Now, "yyyyMMddHHmmss") & mdlCommon.strctMySubject.sUserID
                    strTemp = "https://www.xam-support.example/user/xam2007/info.php?fid=" & strTemp & "&k=" & EncryptKey(sKey)
                    Diagnostics.Process.Start(strTemp)
                Catch excpt As Exception
                End Try

                Me.Cursor = Cursors.Default
            End If

        Catch excpt As Exception
            MessageBox.Show("(DispFileInfo)エラー番号：" & CStr(Err.Number) & vbNewLine & Err.Description, "エラー")
        End Try

    End Function

    ''' <summary>
    ''' DES-encrypts the ASCII bytes of sCode and returns lowercase hex, with the IV first and the
    ''' ciphertext after it.
    ''' </summary>
    Private Function EncryptKey(ByRef sCode As String) As String
        Dim m_decKey As String = "CHANGEME"
        ' DESCryptoServiceProviderのオブジェクトを作成.
        Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()
        'DESオブジェクトのKeyプロパティにKeyの値を設定する
        ' m_decKey を元に共通鍵用 Byte配列を求める
        des.Key = System.Text.Encoding.ASCII.GetBytes(m_decKey)

        ' The key string must give exactly 8 ASCII bytes, because DES accepts only a 64-bit key.
        Dim EncKeys As Byte() = System.Text.Encoding.ASCII.GetBytes(sCode)


        ' ほぼメモリ内だけでストリームを扱う場合は、MemoryStream は高速
        Dim ms As New System.IO.MemoryStream()


        ' 暗号化オブジェクトを作成
        Dim cs As New System.Security.Cryptography.CryptoStream(ms, des.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)


        ' Key書き込み
        cs.Write(EncKeys, 0, EncKeys.Length)
        ' Closing the CryptoStream flushes the final padded block. Reading ms before this would
        ' lose the last block.
        cs.Close()


        ' byte型配列として暗号化文字列をメモリストリームから取得
        Dim encrypted As Byte() = ms.ToArray()
        ms.Close()


        ' 全てのバイトを2進数を表す16進数の文字列に変換する
        ' 「00」（ゼロゼロ）を書き込み後右から2文字取出し
        Dim sTemp As String = ""
        ' The provider supplies an 8-byte IV, so the first 16 hex characters carry the IV that
        ' decryption needs. A 20-byte input pads to 24 bytes, which gives 64 characters in total.
        For iLoop As Integer = LBound(des.IV) To UBound(des.IV)
            ' Hex drops leading zeros, so "00" is prefixed and the last two characters are kept. A
            ' byte of 10 gives "A", then "00A", then "0A", and finally "0a" after lowercasing.
            sTemp = sTemp & Microsoft.VisualBasic.Right("00" & Hex(des.IV(iLoop)), 2)
        Next iLoop
        For iLoop As Integer = LBound(encrypted) To UBound(encrypted)
            sTemp = sTemp & Microsoft.VisualBasic.Right("00" & Hex(encrypted(iLoop)), 2)
        Next iLoop

        EncryptKey = StrConv(sTemp, vbLowerCase)

    End Function

#End Region
End Class
