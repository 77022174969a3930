<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMakeTestWiz
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblSetName As System.Windows.Forms.Label
    Friend WithEvents txtSetName As System.Windows.Forms.TextBox
    Friend WithEvents lblMondai As System.Windows.Forms.Label
    Friend WithEvents lvwMondai As System.Windows.Forms.ListView
    Friend WithEvents clmNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmNendo As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmDaigaku As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmGakubu As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmNittei As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmDaimon As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmDaimonNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSetName = New System.Windows.Forms.Label
        Me.txtSetName = New System.Windows.Forms.TextBox
        Me.lblMondai = New System.Windows.Forms.Label
        Me.lvwMondai = New System.Windows.Forms.ListView
        Me.clmNo = New System.Windows.Forms.ColumnHeader
        Me.clmNendo = New System.Windows.Forms.ColumnHeader
        Me.clmDaigaku = New System.Windows.Forms.ColumnHeader
        Me.clmGakubu = New System.Windows.Forms.ColumnHeader
        Me.clmNittei = New System.Windows.Forms.ColumnHeader
        Me.clmDaimon = New System.Windows.Forms.ColumnHeader
        Me.clmDaimonNo = New System.Windows.Forms.ColumnHeader
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblSetName
        '
        Me.lblSetName.Location = New System.Drawing.Point(16, 16)
        Me.lblSetName.Name = "lblSetName"
        Me.lblSetName.Size = New System.Drawing.Size(120, 16)
        Me.lblSetName.TabIndex = 0
        Me.lblSetName.Text = "テスト名（セット名）"
        '
        'txtSetName
        '
        Me.txtSetName.Location = New System.Drawing.Point(144, 13)
        Me.txtSetName.MaxLength = 50
        Me.txtSetName.Name = "txtSetName"
        Me.txtSetName.Size = New System.Drawing.Size(360, 19)
        Me.txtSetName.TabIndex = 1
        '
        'lblMondai
        '
        Me.lblMondai.Location = New System.Drawing.Point(16, 44)
        Me.lblMondai.Name = "lblMondai"
        Me.lblMondai.Size = New System.Drawing.Size(488, 16)
        Me.lblMondai.TabIndex = 2
        Me.lblMondai.Text = "テストに使う問題"
        '
        'lvwMondai
        '
        Me.lvwMondai.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmNo, Me.clmNendo, Me.clmDaigaku, Me.clmGakubu, Me.clmNittei, Me.clmDaimon, Me.clmDaimonNo})
        Me.lvwMondai.FullRowSelect = True
        Me.lvwMondai.GridLines = True
        Me.lvwMondai.HideSelection = False
        Me.lvwMondai.Location = New System.Drawing.Point(16, 64)
        Me.lvwMondai.MultiSelect = False
        Me.lvwMondai.Name = "lvwMondai"
        Me.lvwMondai.Size = New System.Drawing.Size(488, 240)
        Me.lvwMondai.TabIndex = 3
        Me.lvwMondai.View = System.Windows.Forms.View.Details
        '
        'clmNo
        '
        Me.clmNo.Text = "No"
        Me.clmNo.Width = 32
        '
        'clmNendo
        '
        Me.clmNendo.Text = "年度"
        Me.clmNendo.Width = 44
        '
        'clmDaigaku
        '
        Me.clmDaigaku.Text = "大学"
        Me.clmDaigaku.Width = 100
        '
        'clmGakubu
        '
        Me.clmGakubu.Text = "学部学科"
        Me.clmGakubu.Width = 100
        '
        'clmNittei
        '
        Me.clmNittei.Text = "日程"
        Me.clmNittei.Width = 60
        '
        'clmDaimon
        '
        Me.clmDaimon.Text = "大問"
        Me.clmDaimon.Width = 40
        '
        'clmDaimonNo
        '
        Me.clmDaimonNo.Text = "問題ｺｰﾄﾞ"
        Me.clmDaimonNo.Width = 90
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(304, 320)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(408, 320)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "キャンセル"
        '
        'frmMakeTestWiz
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(520, 360)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lvwMondai)
        Me.Controls.Add(Me.lblMondai)
        Me.Controls.Add(Me.txtSetName)
        Me.Controls.Add(Me.lblSetName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMakeTestWiz"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "テスト作成"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
