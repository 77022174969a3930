''' <summary>
''' 使用期限更新キーの入力。ユーザーＩＤとキーを WriteRegistInfo でレジストリに書き込む。
''' </summary>
Public Class frmUsrRegist

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sErrMsg As String

        sErrMsg = WriteRegistInfo(txtUserID.Text, txtKey.Text)
        ' A non-empty return is the error text; the form stays open so the ID or key can be
        ' corrected.
        If sErrMsg <> "" Then
            MessageBox.Show(sErrMsg, MSGTTL_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
