' Option settings dialog: on load it fills its controls from stored settings through DspReg, and
' on OK it validates the input and writes it back through PutReg. Both paths pass the form's
' controls to mdlCommon routines by first collecting them into one SET_OPTION value in setObject.
' A control that is added to the form must therefore also be added there, or it will not be loaded
' or saved. Admin users can edit a data folder for each year, and OK checks each folder for
' matching subfolders; normal users get those fields disabled. The form closes only after OK
' succeeds or Cancel is pressed, because only those two paths set bFinished, which the Closing
' handler checks.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class frmOption
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Every close attempt, including the window's close box, is refused until bFinished is True.
	''' Only btnOK_Click after a successful save and btnCan_Click set it, and each then calls
	''' Me.Close, so this handler lets that call through.
	''' </summary>
	Private Sub frmOption_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		'Cancel the event and keep the form open if bFinished is False

		If bFinished = True Then

			e.Cancel = False
		Else
			e.Cancel = True
		End If
	End Sub

	''' <summary>
	''' Validates in a fixed order and stops at the first failure, switching to the tab that holds
	''' the bad setting. The order is: admin-only data folders (tab 0), then at least one search
	''' year (tab 1), then, in partial web-update mode, at least one file type (tab 4). Settings are
	''' written and the subject code set only when all checks pass, and the form closes only if
	''' pb_bConfigWriteSuccess is True afterwards.
	''' </summary>
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		' The arrays and counters are shared by every year block below; each block assigns the
		' counters it tests before reading them, so no earlier year's result decides a later
		' check.
		Dim dirsTxt(), dirsPdf(), dirsWord(), dirsIchitaro(), dirsVoice() As String
		Dim txtDir As String
		Dim iDirCountTxt, iDirCountPdf, iDirCountWord, iDirCountIchitaro, iDirCountVoice As Integer

		' Folder checks run only for the admin level, compared case-insensitively through ToLower;
		' every other level skips straight to the search-tab check.
		If strctMySubject.sUserLevel.ToLower = "admin" Then

			'元データフォルダのチェック（エラーの時は画面に警告）
			txtDir = Trim(txtDir2007.Text)
			' The trimmed value is written back so the saved setting carries no surrounding
			' spaces. A blank entry skips the lookup entirely, so an admin may leave a year unset.
			txtDir2007.Text = txtDir
			'元データフォルダに何か設定されていれば存在の確認(未設定の場合も考慮）
			If txtDir <> "" Then
				' Ensures a trailing backslash so category names can be appended directly; e.g.
				' C:\Data becomes C:\Data\ and TXT is then looked up as C:\Data\TXT.
				If Strings.Right(txtDir, 1) <> "\" Then
					txtDir = txtDir & "\"
				End If
				' Each count is one more than the number of direct subfolders matching H???. When
				' the lookup fails, e.g. because the TXT folder is missing, ReDim gives a
				' one-element array and the count is 1. An existing folder with no matches gets 1
				' as well, so a count above 1 means at least one match was found.
				Try
					dirsTxt = Directory.GetDirectories(txtDir & "TXT", "H???")
					iDirCountTxt = dirsTxt.Length + 1
				Catch ex As Exception
					ReDim dirsTxt(0)
					iDirCountTxt = dirsTxt.Length
				End Try

				Try
					dirsPdf = Directory.GetDirectories(txtDir & "PDF", "H???")
					iDirCountPdf = dirsPdf.Length + 1
				Catch ex As Exception
					ReDim dirsPdf(0)
					iDirCountPdf = dirsPdf.Length
				End Try

				Try
					dirsWord = Directory.GetDirectories(txtDir & "WORD", "H???")
					iDirCountWord = dirsWord.Length + 1
				Catch ex As Exception
					ReDim dirsWord(0)
					iDirCountWord = dirsWord.Length
				End Try

				Try
					dirsIchitaro = Directory.GetDirectories(txtDir & "ICHITARO", "H???")
					iDirCountIchitaro = dirsIchitaro.Length + 1
				Catch ex As Exception
					ReDim dirsIchitaro(0)
					iDirCountIchitaro = dirsIchitaro.Length
				End Try

				Try
					dirsVoice = Directory.GetDirectories(txtDir & "voice", "H???")
					iDirCountVoice = dirsVoice.Length + 1
				Catch ex As Exception
					ReDim dirsVoice(0)
					iDirCountVoice = dirsVoice.Length
				End Try
				' The folder passes if any single category has a match; e.g. only PDF\H001 present
				' gives iDirCountPdf = 2 and passes while the other four stay at 1. The empty Then
				' branch is the success path.
				If 1 < iDirCountTxt Or 1 < iDirCountPdf Or 1 < iDirCountWord Or _
				   1 < iDirCountIchitaro Or 1 < iDirCountVoice Then

				Else
					' On failure the user is taken to the data-folder tab with focus on the
					' offending box, and nothing is saved.
					MsgBox("設定したデータフォルダは存在しません。", MsgBoxStyle.Exclamation, "エラー")
					TabControl1.SelectedIndex = 0
					txtDir2007.Focus()
					' Exit Sub leaves the remaining years unchecked, so each click reports only
					' the first folder that fails.
					Exit Sub
				End If
				'配列をクリア
				Erase dirsTxt
				Erase dirsPdf
				Erase dirsWord
				Erase dirsIchitaro
				Erase dirsVoice
			End If

			' The same check repeats for each older year, with the prefix letter moving back one
			' per year: G for 2006, F for 2005, E for 2004, and so on down to A for 2000.
			txtDir = Trim(txtDir2006.Text)
			txtDir2006.Text = txtDir
			'元データフォルダに何か設定されていれば存在の確認(未設定の場合も考慮）
			If txtDir <> "" Then
				If Strings.Right(txtDir, 1) <> "\" Then
					txtDir = txtDir & "\"
				End If
				Try
					dirsTxt = Directory.GetDirectories(txtDir & "TXT", "G???")
					iDirCountTxt = dirsTxt.Length + 1
				Catch ex As Exception
					ReDim dirsTxt(0)
					iDirCountTxt = dirsTxt.Length
				End Try

				Try
					dirsPdf = Directory.GetDirectories(txtDir & "PDF", "G???")
					iDirCountPdf = dirsPdf.Length + 1
				Catch ex As Exception
					ReDim dirsPdf(0)
					iDirCountPdf = dirsPdf.Length
				End Try

				Try
					dirsWord = Directory.GetDirectories(txtDir & "WORD", "G???")
					iDirCountWord = dirsWord.Length + 1
				Catch ex As Exception
					ReDim dirsWord(0)
					iDirCountWord = dirsWord.Length
				End Try

				Try
					dirsIchitaro = Directory.GetDirectories(txtDir & "ICHITARO", "G???")
					iDirCountIchitaro = dirsIchitaro.Length + 1
				Catch ex As Exception
					ReDim dirsIchitaro(0)
					iDirCountIchitaro = dirsIchitaro.Length
				End Try

				Try
					dirsVoice = Directory.GetDirectories(txtDir & "voice", "G???")
					iDirCountVoice = dirsVoice.Length + 1
				Catch ex As Exception
					ReDim dirsVoice(0)
					iDirCountVoice = dirsVoice.Length
				End Try

				If 1 < iDirCountTxt Or 1 < iDirCountPdf Or 1 < iDirCountWord Or _
				   1 < iDirCountIchitaro Or 1 < iDirCountVoice Then

				Else
					MsgBox("設定したデータフォルダは存在しません。", MsgBoxStyle.Exclamation, "エラー")
					TabControl1.SelectedIndex = 0
					txtDir2006.Focus()
					Exit Sub
				End If
				'配列をクリア
				Erase dirsTxt
				Erase dirsPdf
				Erase dirsWord
				Erase dirsIchitaro
				Erase dirsVoice
			End If

			txtDir = Trim(txtDir2005.Text)
			txtDir2005.Text = txtDir
			'元データフォルダに何か設定されていれば存在の確認(未設定の場合も考慮）
			If txtDir <> "" Then
				If Strings.Right(txtDir, 1) <> "\" Then
					txtDir = txtDir & "\"
				End If
				Try
					dirsTxt = Directory.GetDirectories(txtDir & "TXT", "F???")
					iDirCountTxt = dirsTxt.Length + 1
				Catch ex As Exception
					ReDim dirsTxt(0)
					iDirCountTxt = dirsTxt.Length
				End Try

				Try
					dirsPdf = Directory.GetDirectories(txtDir & "PDF", "F???")
					iDirCountPdf = dirsPdf.Length + 1
				Catch ex As Exception
					ReDim dirsPdf(0)
					iDirCountPdf = dirsPdf.Length
				End Try

				Try
					dirsWord = Directory.GetDirectories(txtDir & "WORD", "F???")
					iDirCountWord = dirsWord.Length + 1
				Catch ex As Exception
					ReDim dirsWord(0)
					iDirCountWord = dirsWord.Length
				End Try

				Try
					dirsIchitaro = Directory.GetDirectories(txtDir & "ICHITARO", "F???")
					iDirCountIchitaro = dirsIchitaro.Length + 1
				Catch ex As Exception
					ReDim dirsIchitaro(0)
					iDirCountIchitaro = dirsIchitaro.Length
				End Try

				Try
					dirsVoice = Directory.GetDirectories(txtDir & "voice", "F???")
					iDirCountVoice = dirsVoice.Length + 1
				Catch ex As Exception
					ReDim dirsVoice(0)
					iDirCountVoice = dirsVoice.Length
				End Try

				If 1 < iDirCountTxt Or 1 < iDirCountPdf Or 1 < iDirCountWord Or _
				   1 < iDirCountIchitaro Or 1 < iDirCountVoice Then

				Else
					MsgBox("設定したデータフォルダは存在しません。", MsgBoxStyle.Exclamation, "エラー")
					TabControl1.SelectedIndex = 0
					txtDir2005.Focus()
					Exit Sub
				End If
				'配列をクリア
				Erase dirsTxt
				Erase dirsPdf
				Erase dirsWord
				Erase dirsIchitaro
				Erase dirsVoice
			End If

			' From 2004 back, the voice subfolder is not looked up and is left out of the pass
			' condition, so only TXT, PDF, WORD or ICHITARO can satisfy these years.
			txtDir = Trim(txtDir2004.Text)
			txtDir2004.Text = txtDir
			'元データフォルダに何か設定されていれば存在の確認(未設定の場合も考慮）
			If txtDir <> "" Then
				If Strings.Right(txtDir, 1) <> "\" Then
					txtDir = txtDir & "\"
				End If
				Try
					dirsTxt = Directory.GetDirectories(txtDir & "TXT", "E???")
					iDirCountTxt = dirsTxt.Length + 1
				Catch ex As Exception
					ReDim dirsTxt(0)
					iDirCountTxt = dirsTxt.Length
				End Try

				Try
					dirsPdf = Directory.GetDirectories(txtDir & "PDF", "E???")
					iDirCountPdf = dirsPdf.Length + 1
				Catch ex As Exception
					ReDim dirsPdf(0)
					iDirCountPdf = dirsPdf.Length
				End Try

				Try
					dirsWord = Directory.GetDirectories(txtDir & "WORD", "E???")
					iDirCountWord = dirsWord.Length + 1
				Catch ex As Exception
					ReDim dirsWord(0)
					iDirCountWord = dirsWord.Length
				End Try

				Try
					dirsIchitaro = Directory.GetDirectories(txtDir & "ICHITARO", "E???")
					iDirCountIchitaro = dirsIchitaro.Length + 1
				Catch ex As Exception
					ReDim dirsIchitaro(0)
					iDirCountIchitaro = dirsIchitaro.Length
				End Try

				If 1 < iDirCountTxt Or 1 < iDirCountPdf Or 1 < iDirCountWord Or _
				   1 < iDirCountIchitaro Then

				Else
					MsgBox("設定したデータフォルダは存在しません。", MsgBoxStyle.Exclamation, "エラー")
					TabControl1.SelectedIndex = 0
					txtDir2004.Focus()
					Exit Sub
				End If
				'配列をクリア
				Erase dirsTxt
				Erase dirsPdf
				Erase dirsWord
				Erase dirsIchitaro
			End If

			txtDir = Trim(txtDir2003.Text)
			txtDir2003.Text = txtDir
			'元データフォルダに何か設定されていれば存在の確認(未設定の場合も考慮）
			If txtDir <> "" Then
				If Strings.Right(txtDir, 1) <> "\" Then
					txtDir = txtDir & "\"
				End If
				Try
					dirsTxt = Directory.GetDirectories(txtDir & "TXT", "D???")
					iDirCountTxt = dirsTxt.Length + 1
				Catch ex As Exception
					ReDim dirsTxt(0)
					iDirCountTxt = dirsTxt.Length
				End Try

				Try
					dirsPdf = Directory.GetDirectories(txtDir & "PDF", "D???")
					iDirCountPdf = dirsPdf.Length + 1
				Catch ex As Exception
					ReDim dirsPdf(0)
					iDirCountPdf = dirsPdf.Length
				End Try

				Try
					dirsWord = Directory.GetDirectories(txtDir & "WORD", "D???")
					iDirCountWord = dirsWord.Length + 1
				Catch ex As Exception
					ReDim dirsWord(0)
					iDirCountWord = dirsWord.Length
				End Try

				Try
					dirsIchitaro = Directory.GetDirectories(txtDir & "ICHITARO", "D???")
					iDirCountIchitaro = dirsIchitaro.Length + 1
				Catch ex As Exception
					ReDim dirsIchitaro(0)
					iDirCountIchitaro = dirsIchitaro.Length
				End Try

				If 1 < iDirCountTxt Or 1 < iDirCountPdf Or 1 < iDirCountWord Or _
				   1 < iDirCountIchitaro Then

				Else
					MsgBox("設定したデータフォルダは存在しません。", MsgBoxStyle.Exclamation, "エラー")
					TabControl1.SelectedIndex = 0
					txtDir2003.Focus()
					Exit Sub
				End If
				'配列をクリア
				Erase dirsTxt
				Erase dirsPdf
				Erase dirsWord
				Erase dirsIchitaro
			End If

			txtDir = Trim(txtDir2002.Text)
			txtDir2002.Text = txtDir
			'元データフォルダに何か設定されていれば存在の確認(未設定の場合も考慮）
			If txtDir <> "" Then
				If Strings.Right(txtDir, 1) <> "\" Then
					txtDir = txtDir & "\"
				End If
				Try
					dirsTxt = Directory.GetDirectories(txtDir & "TXT", "C???")
					iDirCountTxt = dirsTxt.Length + 1
				Catch ex As Exception
					ReDim dirsTxt(0)
					iDirCountTxt = dirsTxt.Length
				End Try

				Try
					dirsPdf = Directory.GetDirectories(txtDir & "PDF", "C???")
					iDirCountPdf = dirsPdf.Length + 1
				Catch ex As Exception
					ReDim dirsPdf(0)
					iDirCountPdf = dirsPdf.Length
				End Try

				Try
					dirsWord = Directory.GetDirectories(txtDir & "WORD", "C???")
					iDirCountWord = dirsWord.Length + 1
				Catch ex As Exception
					ReDim dirsWord(0)
					iDirCountWord = dirsWord.Length
				End Try

				Try
					dirsIchitaro = Directory.GetDirectories(txtDir & "ICHITARO", "C???")
					iDirCountIchitaro = dirsIchitaro.Length + 1
				Catch ex As Exception
					ReDim dirsIchitaro(0)
					iDirCountIchitaro = dirsIchitaro.Length
				End Try


				If 1 < iDirCountTxt Or 1 < iDirCountPdf Or 1 < iDirCountWord Or _
				   1 < iDirCountIchitaro Then

				Else
					MsgBox("設定したデータフォルダは存在しません。", MsgBoxStyle.Exclamation, "エラー")
					TabControl1.SelectedIndex = 0
					txtDir2002.Focus()
					Exit Sub
				End If
				'配列をクリア
				Erase dirsTxt
				Erase dirsPdf
				Erase dirsWord
				Erase dirsIchitaro
			End If

			txtDir = Trim(txtDir2001.Text)
			txtDir2001.Text = txtDir
			'元データフォルダに何か設定されていれば存在の確認(未設定の場合も考慮）
			If txtDir <> "" Then
				If Strings.Right(txtDir, 1) <> "\" Then
					txtDir = txtDir & "\"
				End If
				Try
					dirsTxt = Directory.GetDirectories(txtDir & "TXT", "B???")
					iDirCountTxt = dirsTxt.Length + 1
				Catch ex As Exception
					ReDim dirsTxt(0)
					iDirCountTxt = dirsTxt.Length
				End Try

				Try
					dirsPdf = Directory.GetDirectories(txtDir & "PDF", "B???")
					iDirCountPdf = dirsPdf.Length + 1
				Catch ex As Exception
					ReDim dirsPdf(0)
					iDirCountPdf = dirsPdf.Length
				End Try

				Try
					dirsWord = Directory.GetDirectories(txtDir & "WORD", "B???")
					iDirCountWord = dirsWord.Length + 1
				Catch ex As Exception
					ReDim dirsWord(0)
					iDirCountWord = dirsWord.Length
				End Try

				Try
					dirsIchitaro = Directory.GetDirectories(txtDir & "ICHITARO", "B???")
					iDirCountIchitaro = dirsIchitaro.Length + 1
				Catch ex As Exception
					ReDim dirsIchitaro(0)
					iDirCountIchitaro = dirsIchitaro.Length
				End Try


				If 1 < iDirCountTxt Or 1 < iDirCountPdf Or 1 < iDirCountWord Or _
				   1 < iDirCountIchitaro Then

				Else
					MsgBox("設定したデータフォルダは存在しません。", MsgBoxStyle.Exclamation, "エラー")
					TabControl1.SelectedIndex = 0
					txtDir2001.Focus()
					Exit Sub
				End If
				'配列をクリア
				Erase dirsTxt
				Erase dirsPdf
				Erase dirsWord
				Erase dirsIchitaro
			End If

			' If this last block passes, every non-blank folder field has at least one matching
			' subfolder in one of its categories.
			txtDir = Trim(txtDir2000.Text)
			txtDir2000.Text = txtDir
			'元データフォルダに何か設定されていれば存在の確認(未設定の場合も考慮）
			If txtDir <> "" Then
				If Strings.Right(txtDir, 1) <> "\" Then
					txtDir = txtDir & "\"
				End If

				Try
					dirsTxt = Directory.GetDirectories(txtDir & "TXT", "A???")
					iDirCountTxt = dirsTxt.Length + 1
				Catch ex As Exception
					ReDim dirsTxt(0)
					iDirCountTxt = dirsTxt.Length
				End Try

				Try
					dirsPdf = Directory.GetDirectories(txtDir & "PDF", "A???")
					iDirCountPdf = dirsPdf.Length + 1
				Catch ex As Exception
					ReDim dirsPdf(0)
					iDirCountPdf = dirsPdf.Length
				End Try

				Try
					dirsWord = Directory.GetDirectories(txtDir & "WORD", "A???")
					iDirCountWord = dirsWord.Length + 1
				Catch ex As Exception
					ReDim dirsWord(0)
					iDirCountWord = dirsWord.Length
				End Try

				Try
					dirsIchitaro = Directory.GetDirectories(txtDir & "ICHITARO", "A???")
					iDirCountIchitaro = dirsIchitaro.Length + 1
				Catch ex As Exception
					ReDim dirsIchitaro(0)
					iDirCountIchitaro = dirsIchitaro.Length
				End Try

				If 1 < iDirCountTxt Or 1 < iDirCountPdf Or 1 < iDirCountWord Or _
				   1 < iDirCountIchitaro Then

				Else
					MsgBox("設定したデータフォルダは存在しません。", MsgBoxStyle.Exclamation, "エラー")
					TabControl1.SelectedIndex = 0
					txtDir2000.Focus()
					Exit Sub
				End If
				'配列をクリア
				Erase dirsTxt
				Erase dirsPdf
				Erase dirsWord
				Erase dirsIchitaro
			End If


		End If

		'検索タブの設定チェック
		If chk2007.Checked = False And _
		   chk2006.Checked = False And _
		   chk2005.Checked = False And _
		   chk2004.Checked = False And _
		   chk2003.Checked = False And _
		   chk2002.Checked = False And _
		   chk2001.Checked = False And _
		   chk2000.Checked = False Then
			' Reached for every user level. At least one of the eight year boxes must be ticked;
			' otherwise the search tab (index 1) is shown and nothing is saved.
			MsgBox("検索対象とする年度が選択されていません。" & vbCrLf & _
				   "いずれかの年度にチェックを入れてください。", MsgBoxStyle.Exclamation, "エラー")
			TabControl1.SelectedIndex = 1
			Exit Sub
		End If

		'アップデートタブの設定チェック
		If (rdoUpdateFileParts.Checked = True) Then
			' The file-type choice is enforced only in partial-update mode; with the all-files or
			' manual option, all five boxes may be clear.
			If chkUpdateFileWord.Checked = False And _
			   chkUpdateFileIchitaro.Checked = False And _
			   chkUpdateFilePDF.Checked = False And _
			   chkUpdateFileTXT.Checked = False And _
			   chkUpdateFileTXT0.Checked = False Then
				MsgBox("Webアップデート対象とするファイルが選択されていません。" & vbCrLf & _
					   "いずれかのファイルにチェックを入れてください。", MsgBoxStyle.Exclamation, "エラー")
				TabControl1.SelectedIndex = 4
				Exit Sub
			End If
		End If

		'オプション設定内容のレジストリへの書き込み
		PutReg()

		'科目コードの設定
		mdlCommon.Set_SubjectCode()

		' The flag is read after both PutReg and Set_SubjectCode. When it is not True, bFinished
		' stays False and no close is attempted, so the form remains open with the entered values
		' for another try or Cancel.
		If pb_bConfigWriteSuccess = True Then
			bFinished = True
			Me.Close()
			Exit Sub
		End If

	End Sub
	
	''' <summary>
	''' Closes without validating or saving; setting bFinished first is what lets the Closing
	''' handler accept the close.
	''' </summary>
	Private Sub btnCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCan.Click
		bFinished = True
		Me.Close()
	End Sub
	
	''' <summary>
	''' Loads the stored values into the controls, then clears pb_bChangeConfigFlag. For a normal
	''' user, the folder fields and browse buttons for all eight years are disabled, so the loaded
	''' paths are shown but cannot be edited.
	''' </summary>
	Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'レジストリから設定値の取得
		DspReg()

		'データファイル設定値は参照中のため、念のため変更フラグをクリアする。
		pb_bChangeConfigFlag = False

		'運営者モードでログインしていない場合、入力不可と設定する。
		If strctMySubject.sUserLevel.ToLower = "normal" Then
			txtDir2007.Enabled = False
			btnDirEdit2007.Enabled = False
			txtDir2006.Enabled = False
			btnDirEdit2006.Enabled = False
			txtDir2005.Enabled = False
			btnDirEdit2005.Enabled = False
			txtDir2004.Enabled = False
			btnDirEdit2004.Enabled = False
            txtDir2003.Enabled = False
            btnDirEdit2003.Enabled = False
            txtDir2002.Enabled = False
            btnDirEdit2002.Enabled = False
            txtDir2001.Enabled = False
            btnDirEdit2001.Enabled = False
            txtDir2000.Enabled = False
            btnDirEdit2000.Enabled = False
		End If

	End Sub
	
	''' <summary>
	''' Load path: setObject collects the form's controls into one structure, and SetOption fills
	''' them from the stored settings.
	''' </summary>
	Private Sub DspReg()
		Dim strctObject As mdlCommon.SET_OPTION

		'画面上に配置されているコントロールをすべて設定
		Call setObject(strctObject)

		' 設定値取得
		SetOption(strctObject)

	End Sub

	''' <summary>
	''' Save path, the mirror of DspReg: the same collected controls go to WriteRegistry, so loading
	''' and saving cover exactly the same set of controls.
	''' </summary>
	Private Sub PutReg()
		Dim strctObject As mdlCommon.SET_OPTION

		'画面上に配置されているコントロールをすべて設定
		Call setObject(strctObject)

		'設定値の書き出し
		WriteRegistry(strctObject)

	End Sub

	'画面上にあるコントロールを１つのオブジェクトに配置する
	Private Sub setObject(ByRef strctObject As mdlCommon.SET_OPTION)
		' データファイル設定
		strctObject.txtDir2007 = Me.txtDir2007
		' setObject fills the structure with this form's controls, grouped by tab. It takes the
		' parameter ByRef so the filled fields reach the caller's variable. A control left out
		' here is neither loaded by DspReg nor saved by PutReg.
		strctObject.txtDir2006 = Me.txtDir2006
		strctObject.txtDir2005 = Me.txtDir2005
		strctObject.txtDir2004 = Me.txtDir2004
		strctObject.txtDir2003 = Me.txtDir2003
		strctObject.txtDir2002 = Me.txtDir2002
		strctObject.txtDir2001 = Me.txtDir2001
		strctObject.txtDir2000 = Me.txtDir2000
		strctObject.rdoWord = Me.rdoWord
		strctObject.rdoIchitaro = Me.rdoIchitaro

		strctObject.rdoAuto = Me.rdoAuto
		strctObject.rdoManual = Me.rdoManual
		strctObject.lboxSelectFormat = Me.lboxSelectFormat

		'ファイル設定
		strctObject.rdoKougo = Me.rdoKougo
		strctObject.rdoBetubetu = Me.rdoBetubetu
		strctObject.rdoMondaiOnly = Me.rdoMondaiOnly
		strctObject.rdoKaitouOnly = Me.rdoKaitouOnly

		' 更新履歴ファイルタブ
		strctObject.chkHistory = Me.chkHistory

		strctObject.chkOPutFileNo = Me.chkOPutFileNo
		strctObject.chkOPutNendo = Me.chkOPutNendo
		strctObject.chkOPutNittei = Me.chkOPutNittei
		strctObject.chkOPutMemo = Me.chkOPutMemo
		strctObject.chkOPutJoken = Me.chkOPutJoken
		strctObject.chkOPutBunrui = Me.chkOPutBunrui
		strctObject.chkOPutBikou = Me.chkOPutBikou

		' 検索タブ
		strctObject.chk2007 = Me.chk2007
		strctObject.chk2006 = Me.chk2006
		strctObject.chk2005 = Me.chk2005
		strctObject.chk2004 = Me.chk2004
		strctObject.chk2003 = Me.chk2003
		strctObject.chk2002 = Me.chk2002
		strctObject.chk2001 = Me.chk2001
		strctObject.chk2000 = Me.chk2000

		'プレビュー画面表示設定
		strctObject.rdoPreDspON = Me.rdoPreDspON
		strctObject.rdoPreDspOFF = Me.rdoPreDspOFF

		' アップデート
		'Webアップデート
		strctObject.rdoUpdateAuto = Me.rdoUpdateAuto
		strctObject.rdoUpdateDay = Me.rdoUpdateDay
		strctObject.rdoUpdateWeek = Me.rdoUpdateWeek
		strctObject.rdoUpdateMonth = Me.rdoUpdateMonth
		strctObject.rdoUpdateManual = Me.rdoUpdateManual

		' These three update-mode radio buttons and the five file-type boxes below are the
		' controls btnOK_Click tests for the partial-update rule.
		strctObject.rdoUpdateFileAll = Me.rdoUpdateFileAll
		strctObject.rdoUpdateFileParts = Me.rdoUpdateFileParts
		strctObject.rdoUpdateFileManual = Me.rdoUpdateFileManual


		strctObject.chkUpdateFileWord = Me.chkUpdateFileWord
		strctObject.chkUpdateFileIchitaro = Me.chkUpdateFileIchitaro
		strctObject.chkUpdateFilePDF = Me.chkUpdateFilePDF
		strctObject.chkUpdateFileTXT = Me.chkUpdateFileTXT
		strctObject.chkUpdateFileTXT0 = Me.chkUpdateFileTXT0

	End Sub
	
	''' <summary>
	''' Calls OpenCommonDialog with the current text and the year. A non-empty result replaces the
	''' text and an empty one leaves it unchanged. The chosen path is checked for subfolders only
	''' when OK is pressed.
	''' </summary>
	Private Sub btnDirEdit2007_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirEdit2007.Click
		Dim ret As String

		' -----　ＯＫ　-----
		ret = OpenCommonDialog(txtDir2007.Text, 2007)
		If ret <> "" Then
			txtDir2007.Text = ret
		End If

	End Sub

	''' <summary>
	''' The 2006, 2005 and 2004 handlers work like the 2007 one, differing only in the text box and
	''' the year they pass.
	''' </summary>
	Private Sub btnDirEdit2006_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirEdit2006.Click
		Dim ret As String

		' -----　ＯＫ　-----
		ret = OpenCommonDialog(txtDir2006.Text, 2006)
		If ret <> "" Then
			txtDir2006.Text = ret
		End If

	End Sub

	Private Sub btnDirEdit2005_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirEdit2005.Click
		Dim ret As String

		' -----　ＯＫ　-----
		ret = OpenCommonDialog(txtDir2005.Text, 2005)
		If ret <> "" Then
			txtDir2005.Text = ret
		End If

	End Sub

	Private Sub btnDirEdit2004_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirEdit2004.Click
		Dim ret As String

		' -----　ＯＫ　-----
		ret = OpenCommonDialog(txtDir2004.Text, 2004)
		If ret <> "" Then
			txtDir2004.Text = ret
		End If

	End Sub

End Class
