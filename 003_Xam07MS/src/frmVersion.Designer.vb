<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVersion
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

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblHoujin As System.Windows.Forms.Label
    Friend WithEvents lblCoution As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents picNormal As System.Windows.Forms.PictureBox
    Friend WithEvents picDemo As System.Windows.Forms.PictureBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmVersion))
        Me.picNormal = New System.Windows.Forms.PictureBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSubject = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblHoujin = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCoution = New System.Windows.Forms.Label
        Me.picDemo = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picNormal
        '
        Me.picNormal.BackColor = System.Drawing.Color.Transparent
        Me.picNormal.Image = CType(resources.GetObject("picNormal.Image"), System.Drawing.Image)
        Me.picNormal.Location = New System.Drawing.Point(16, 16)
        Me.picNormal.Name = "picNormal"
        Me.picNormal.Size = New System.Drawing.Size(216, 96)
        Me.picNormal.TabIndex = 0
        Me.picNormal.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(160, 320)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(232, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "全国大学入試問題データベース"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSubject
        '
        Me.lblSubject.Location = New System.Drawing.Point(232, 40)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(168, 16)
        Me.lblSubject.TabIndex = 3
        Me.lblSubject.Text = "Xam2007英語"
        Me.lblSubject.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(232, 64)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(168, 16)
        Me.lblVersion.TabIndex = 4
        Me.lblVersion.Text = "Ver 1.00.0000"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCopyright
        '
        Me.lblCopyright.ForeColor = System.Drawing.Color.Navy
        Me.lblCopyright.Location = New System.Drawing.Point(232, 88)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(160, 40)
        Me.lblCopyright.TabIndex = 5
        Me.lblCopyright.Text = "Copyright"
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblHoujin)
        Me.Panel1.Controls.Add(Me.lblName)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(80, 136)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 48)
        Me.Panel1.TabIndex = 6
        '
        'lblHoujin
        '
        Me.lblHoujin.Location = New System.Drawing.Point(56, 24)
        Me.lblHoujin.Name = "lblHoujin"
        Me.lblHoujin.Size = New System.Drawing.Size(144, 16)
        Me.lblHoujin.TabIndex = 3
        Me.lblHoujin.Text = "法人名"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(56, 8)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(144, 16)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "Ｎａｍｅ"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "法人名："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "名前："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCoution
        '
        Me.lblCoution.Location = New System.Drawing.Point(24, 192)
        Me.lblCoution.Name = "lblCoution"
        Me.lblCoution.Size = New System.Drawing.Size(360, 112)
        Me.lblCoution.TabIndex = 7
        Me.lblCoution.Text = "Label4"
        '
        'picDemo
        '
        Me.picDemo.BackColor = System.Drawing.Color.Transparent
        Me.picDemo.Image = CType(resources.GetObject("picDemo.Image"), System.Drawing.Image)
        Me.picDemo.Location = New System.Drawing.Point(16, 16)
        Me.picDemo.Name = "picDemo"
        Me.picDemo.Size = New System.Drawing.Size(216, 96)
        Me.picDemo.TabIndex = 8
        Me.picDemo.TabStop = False
        Me.picDemo.Visible = False
        '
        'frmVersion
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(402, 349)
        Me.Controls.Add(Me.picDemo)
        Me.Controls.Add(Me.lblCoution)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblSubject)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.picNormal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVersion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "バージョン情報"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
