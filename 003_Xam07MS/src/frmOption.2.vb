' Handles the option form's control events: folder buttons fill the data-folder text boxes for
' 2000 to 2003, two radio buttons refill a paper-size list, four others redraw a layout preview,
' and the update-mode choices enable or disable the controls that depend on them. Checking or
' unchecking any year box from 2000 to 2007 sets the shared pb_bChangeConfigFlag. Picture boxes
' pass their clicks on to the matching radio buttons. Selecting the fifth tab compares the stored
' registration key with the value Generate derives from the stored user ID, and clears both
' through WriteRegistInfo when they differ.
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Imports SearchTreeLib

Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

    Private Sub btnDirEdit2003_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirEdit2003.Click
        Dim sRet As String
        '戻り値
        sRet = OpenCommonDialog(txtDir2003.Text, 2003)
        ' OpenCommonDialog returns an empty string on cancel, so the text box keeps its old path;
        ' if the dialog throws, the return value is Nothing, which VB string comparison treats as
        ' equal to "", so the path is kept then too.
        If sRet <> "" Then
            txtDir2003.Text = sRet
        End If
    End Sub

    Private Sub btnDirEdit2002_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirEdit2002.Click
        Dim sRet As String
        '戻り値
        sRet = OpenCommonDialog(txtDir2002.Text, 2002)
        If sRet <> "" Then
            txtDir2002.Text = sRet
        End If
    End Sub

    Private Sub btnDirEdit2001_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirEdit2001.Click
        Dim sRet As String
        '戻り値
        sRet = OpenCommonDialog(txtDir2001.Text, 2001)
        If sRet <> "" Then
            txtDir2001.Text = sRet
        End If
    End Sub

    Private Sub btnDirEdit2000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirEdit2000.Click
        Dim sRet As String
        '戻り値
        sRet = OpenCommonDialog(txtDir2000.Text, 2000)
        If sRet <> "" Then
            txtDir2000.Text = sRet
        End If
    End Sub

    ''' <summary>
    ''' Shows the shared FolderBrowserDialog1 starting at sCurrentDir, with the year written into
    ''' the prompt (iYear 2002 puts "Xam2002" at its start), and returns the chosen path on OK or an
    ''' empty string otherwise.
    ''' </summary>
    Private Function OpenCommonDialog(ByVal sCurrentDir As String, ByVal iYear As Integer) As String
        Dim ret As DialogResult

        Try
            With FolderBrowserDialog1
                .Description = "Xam" & CStr(iYear) & "データフォルダ（TestDoc_M）を指定してください。"
                '↑上部に表示される説明テキスト
                .ShowNewFolderButton = True
                '[新しいフォルダ]ボタンの表示
                .SelectedPath = sCurrentDir
                'デフォルトのフォルダを指定する
                ret = FolderBrowserDialog1.ShowDialog()
                'ダイアログを表示する
                If ret = Windows.Forms.DialogResult.OK Then
                    'OK（フォルダーが選択された）とき
                    OpenCommonDialog = .SelectedPath
                    '選択されたフォルダを返す
                Else
                    'キャンセル（選択されなかった）時、何もしない
                    OpenCommonDialog = ""
                End If
            End With
        Catch ex As Exception
            ' The error is only reported here and not rethrown, and the function's return value is
            ' left unassigned (Nothing).
            MsgBox("(OpenCommonDialog)エラー：" & Err.Number & vbCrLf & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Click, unlike CheckedChanged, is raised by a user click or PerformClick, so setting Checked
    ''' from code does not refill the list.
    ''' </summary>
    Private Sub rdoWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoWord.Click
        Call SetPaperSizeList(lboxSelectFormat, "Word")
    End Sub

    Private Sub rdoIchitaro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoIchitaro.Click
        Call SetPaperSizeList(lboxSelectFormat, "Ichitaro")
    End Sub

    ''' <summary>
    ''' Each year checkbox sets the flag on both checking and unchecking, so toggling a box back to
    ''' its first state still leaves the flag True; nothing in this file resets it.
    ''' </summary>
    Private Sub chk2007_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2007.CheckedChanged
        pb_bChangeConfigFlag = True
    End Sub

    Private Sub chk2006_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2006.CheckedChanged
        pb_bChangeConfigFlag = True
    End Sub

    Private Sub chk2005_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2005.CheckedChanged
        pb_bChangeConfigFlag = True
    End Sub

    Private Sub chk2004_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2004.CheckedChanged
        pb_bChangeConfigFlag = True
    End Sub

    Private Sub chk2003_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2003.CheckedChanged
        pb_bChangeConfigFlag = True
    End Sub

    Private Sub chk2002_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2002.CheckedChanged
        pb_bChangeConfigFlag = True
    End Sub

    Private Sub chk2001_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2001.CheckedChanged
        pb_bChangeConfigFlag = True
    End Sub

    Private Sub chk2000_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2000.CheckedChanged
        pb_bChangeConfigFlag = True
    End Sub

    ''' <summary>
    ''' The pictures serve as extra click targets: PerformClick raises the radio button's Click,
    ''' which checks it and so fires its CheckedChanged handler below.
    ''' </summary>
    Private Sub picKougo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picKougo.Click
        rdoKougo.PerformClick()
    End Sub

    Private Sub picBetubetu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBetubetu.Click
        rdoBetubetu.PerformClick()
    End Sub

    Private Sub picMondaiOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMondaiOnly.Click
        rdoMondaiOnly.PerformClick()
    End Sub

    Private Sub picKaitouOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picKaitouOnly.Click
        rdoKaitouOnly.PerformClick()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being unchecked as well as the one being checked, so
    ''' switching options calls ViewOutputLayout for both the old and the new code (1 to 4, one per
    ''' radio button), and the preview shows whichever call runs last.
    ''' </summary>
    Private Sub rdoKougo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoKougo.CheckedChanged
        ViewOutputLayout(rchJunjoSample, 1)
    End Sub

    Private Sub rdoBetubetu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoBetubetu.CheckedChanged
        Call ViewOutputLayout(rchJunjoSample, 2)
    End Sub

    Private Sub rdoMondaiOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoMondaiOnly.CheckedChanged
        Call ViewOutputLayout(rchJunjoSample, 3)
    End Sub

    Private Sub rdoKaitouOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoKaitouOnly.CheckedChanged
        Call ViewOutputLayout(rchJunjoSample, 4)
    End Sub

    ''' <summary>
    ''' This also runs on uncheck, so switching between Auto and Manual runs both handlers, and the
    ''' one that runs later decides whether the day, week and month choices stay enabled.
    ''' </summary>
    Private Sub rdoUpdateAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoUpdateAuto.CheckedChanged
        rdoUpdateDay.Enabled = True
        rdoUpdateWeek.Enabled = True
        rdoUpdateMonth.Enabled = True
    End Sub

    Private Sub rdoUpdateManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoUpdateManual.CheckedChanged
        rdoUpdateDay.Enabled = False
        rdoUpdateWeek.Enabled = False
        rdoUpdateMonth.Enabled = False
    End Sub

    ''' <summary>
    ''' All and Manual disable the five per-format checkboxes and Parts enables them, so the
    ''' per-format choices can be changed only while the Parts handler was the last to run.
    ''' </summary>
    Private Sub rdoUpdateFileAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoUpdateFileAll.CheckedChanged
        chkUpdateFileWord.Enabled = False
        chkUpdateFileIchitaro.Enabled = False
        chkUpdateFilePDF.Enabled = False
        chkUpdateFileTXT.Enabled = False
        chkUpdateFileTXT0.Enabled = False
    End Sub

    Private Sub rdoUpdateFileParts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoUpdateFileParts.CheckedChanged
        chkUpdateFileWord.Enabled = True
        chkUpdateFileIchitaro.Enabled = True
        chkUpdateFilePDF.Enabled = True
        chkUpdateFileTXT.Enabled = True
        chkUpdateFileTXT0.Enabled = True
    End Sub

    Private Sub rdoUpdateFileManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoUpdateFileManual.CheckedChanged
        chkUpdateFileWord.Enabled = False
        chkUpdateFileIchitaro.Enabled = False
        chkUpdateFilePDF.Enabled = False
        chkUpdateFileTXT.Enabled = False
        chkUpdateFileTXT0.Enabled = False
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim sPw As String
        ' Index 4 is the fifth tab, and this check runs each time that tab is selected, not once
        ' per form.
        If TabControl1.SelectedIndex = 4 Then

            ' A user ID that is empty or only spaces after Trim stops here with a warning before
            ' Generate is ever called.
            If Trim(strctMySubject.sUserID) = "" Then
                MessageBox.Show("キー登録が必要です。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If Trim(strctMySubject.sRegKey) = "" Then
                MessageBox.Show("キー登録が必要です。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Generate derives the expected key from the user ID; when the stored key differs,
            ' both stored values are cleared with WriteRegistInfo("", ""), so the next visit to
            ' this tab stops at the blank-ID warning above.
            sPw = Generate(strctMySubject.sUserID)
            If sPw <> strctMySubject.sRegKey Then
                MessageBox.Show("キー登録が必要です。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Call WriteRegistInfo("", "")
                Exit Sub
            End If
        End If
    End Sub
End Class
