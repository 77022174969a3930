' Shows a prompt that names the disc from pb_sCDROM and offers three choices, each recording a
' code in pb_iResult before closing. Closing is blocked until a button sets bFinished, so a result
' is always chosen first.
Partial Public Class frmDataRef

	Public Sub New()
		MyBase.New()

		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()

		'InitializeComponent() 呼び出しの後で初期化を追加

		Dim hMenu As IntPtr = GetSystemMenu(Me.Handle, 0)
		' Removes Close from the system menu, so the title-bar close cannot end the dialog without
		' a choice.
		RemoveMenu(hMenu, SC_CLOSE, MF_BYCOMMAND)

	End Sub

	Private bFinished As New Boolean()

	Public pb_sCDROM As String = ""
	''' <summary>
	''' Holds 1 for CD-ROM, 2 for continue or 3 for cancel, and stays 0 until a button is clicked.
	''' </summary>
	Public pb_iResult As Integer = 0

#Region "WindowsAPI関連"

	Private Declare Function GetSystemMenu Lib "USER32.DLL" (ByVal hWnd As IntPtr, ByVal bRevert As Integer) As IntPtr
	Private Declare Function RemoveMenu Lib "USER32.DLL" (ByVal hMenu As IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
	Private Shared SC_CLOSE As Integer = &HF060
	Private Shared MF_BYCOMMAND As Integer = &H0

#End Region

	Private Sub frmDataRef_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		If bFinished Then
			e.Cancel = False
			Exit Sub
		End If
		' Refuses any close that did not come from a choice button.
		e.Cancel = True
	End Sub

	Private Sub frmDataRef_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		' Rebuilt on each activation, so a pb_sCDROM set after construction still shows.
		lblInsert.Text = "CD-ROMから参照する場合は「" & pb_sCDROM & "」ディスクをセットして"
		Me.Activate()
	End Sub

	Private Sub btnCDROM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCDROM.Click

		pb_iResult = 1
		bFinished = True
		Me.Close()

	End Sub

	Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinue.Click

		pb_iResult = 2
		bFinished = True
		Me.Close()

	End Sub

	Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

		pb_iResult = 3
		bFinished = True
		Me.Close()

	End Sub

End Class
