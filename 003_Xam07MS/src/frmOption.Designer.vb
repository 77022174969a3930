Partial Class frmOption
    Inherits System.Windows.Forms.Form

    Private bFinished As Boolean = False

    <System.Runtime.InteropServices.DllImport("USER32.DLL", EntryPoint:="GetSystemMenu")> _
    Private Shared Function GetSystemMenu(ByVal hWnd As IntPtr, ByVal bRevert As Integer) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("USER32.DLL", EntryPoint:="RemoveMenu")> _
    Private Shared Function RemoveMenu(ByVal hMenu As IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
    End Function

    Private Shared SC_CLOSE As Integer = 61536
    Private Shared MF_BYCOMMAND As Integer = 0

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        RemoveMenu(GetSystemMenu(Me.Handle, 0), SC_CLOSE, MF_BYCOMMAND)
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCan As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnDirEdit2000 As System.Windows.Forms.Button
    Friend WithEvents txtDir2000 As System.Windows.Forms.TextBox
    Friend WithEvents btnDirEdit2001 As System.Windows.Forms.Button
    Friend WithEvents rdoUpdateManual As System.Windows.Forms.RadioButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chk2007 As System.Windows.Forms.CheckBox
    Friend WithEvents rdoUpdateDay As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUpdateFileAll As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUpdateFileParts As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUpdateFileManual As System.Windows.Forms.RadioButton
    Friend WithEvents chkUpdateFileWord As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateFileIchitaro As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateFilePDF As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateFileTXT As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateFileTXT0 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoUpdateAuto As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtDir2001 As System.Windows.Forms.TextBox
    Friend WithEvents btnDirEdit2002 As System.Windows.Forms.Button
    Friend WithEvents txtDir2002 As System.Windows.Forms.TextBox
    Friend WithEvents btnDirEdit2003 As System.Windows.Forms.Button
    Friend WithEvents rdoPreDspOFF As System.Windows.Forms.RadioButton
    Friend WithEvents txtDir2003 As System.Windows.Forms.TextBox
    Friend WithEvents rdoPreDspON As System.Windows.Forms.RadioButton
    Friend WithEvents btnDirEdit2004 As System.Windows.Forms.Button
    Friend WithEvents chk2001 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDir2004 As System.Windows.Forms.TextBox
    Friend WithEvents rdoUpdateWeek As System.Windows.Forms.RadioButton
    Friend WithEvents chk2002 As System.Windows.Forms.CheckBox
    Friend WithEvents rdoManual As System.Windows.Forms.RadioButton
    Friend WithEvents chk2003 As System.Windows.Forms.CheckBox
    Friend WithEvents rdoAuto As System.Windows.Forms.RadioButton
    Friend WithEvents chk2004 As System.Windows.Forms.CheckBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkHistory As System.Windows.Forms.CheckBox
    Friend WithEvents btnDirEdit2005 As System.Windows.Forms.Button
    Friend WithEvents chkOPutBikou As System.Windows.Forms.CheckBox
    Friend WithEvents txtDir2005 As System.Windows.Forms.TextBox
    Friend WithEvents chkOPutBunrui As System.Windows.Forms.CheckBox
    Friend WithEvents rdoUpdateMonth As System.Windows.Forms.RadioButton
    Friend WithEvents txtDir2006 As System.Windows.Forms.TextBox
    Friend WithEvents chkOPutJoken As System.Windows.Forms.CheckBox
    Friend WithEvents btnDirEdit2006 As System.Windows.Forms.Button
    Friend WithEvents chkOPutMemo As System.Windows.Forms.CheckBox
    Friend WithEvents txtDir2007 As System.Windows.Forms.TextBox
    Friend WithEvents chkOPutNittei As System.Windows.Forms.CheckBox
    Friend WithEvents btnDirEdit2007 As System.Windows.Forms.Button
    Friend WithEvents chkOPutNendo As System.Windows.Forms.CheckBox
    Friend WithEvents chkOPutFileNo As System.Windows.Forms.CheckBox
    Friend WithEvents lboxSelectFormat As System.Windows.Forms.ListBox
    Friend WithEvents rdoIchitaro As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rdoWord As System.Windows.Forms.RadioButton
    Friend WithEvents chk2000 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2005 As System.Windows.Forms.CheckBox
    Friend WithEvents rchJunjoSample As System.Windows.Forms.RichTextBox
    Friend WithEvents chk2006 As System.Windows.Forms.CheckBox
    Friend WithEvents rdoKougo As System.Windows.Forms.RadioButton
    Friend WithEvents picKaitouOnly As System.Windows.Forms.PictureBox
    Friend WithEvents rdoBetubetu As System.Windows.Forms.RadioButton
    Friend WithEvents picMondaiOnly As System.Windows.Forms.PictureBox
    Friend WithEvents picBetubetu As System.Windows.Forms.PictureBox
    Friend WithEvents rdoMondaiOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKaitouOnly As System.Windows.Forms.RadioButton
    Friend WithEvents picKougo As System.Windows.Forms.PictureBox
End Class
