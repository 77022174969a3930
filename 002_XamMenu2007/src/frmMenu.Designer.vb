<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnAtFirst As System.Windows.Forms.Button
    Friend WithEvents btnPDFManual As System.Windows.Forms.Button
    Friend WithEvents btnRegistration As System.Windows.Forms.Button
    Friend WithEvents btnInstall As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btn_E_on As System.Windows.Forms.Button
    Friend WithEvents btn_M_on As System.Windows.Forms.Button
    Friend WithEvents btn_P_on As System.Windows.Forms.Button
    Friend WithEvents btn_C_on As System.Windows.Forms.Button
    Friend WithEvents btn_B_on As System.Windows.Forms.Button
    Friend WithEvents btn_J_on As System.Windows.Forms.Button
    Friend WithEvents btn_H_on As System.Windows.Forms.Button
    Friend WithEvents btn_W_on As System.Windows.Forms.Button
    Friend WithEvents btn_G_on As System.Windows.Forms.Button
    Friend WithEvents btn_V_on As System.Windows.Forms.Button
    Friend WithEvents txtDummy As System.Windows.Forms.TextBox
    Friend WithEvents btn_E_off As System.Windows.Forms.Button
    Friend WithEvents btn_M_off As System.Windows.Forms.Button
    Friend WithEvents btn_P_off As System.Windows.Forms.Button
    Friend WithEvents btn_C_off As System.Windows.Forms.Button
    Friend WithEvents btn_B_off As System.Windows.Forms.Button
    Friend WithEvents btn_J_off As System.Windows.Forms.Button
    Friend WithEvents btn_H_off As System.Windows.Forms.Button
    Friend WithEvents btn_W_off As System.Windows.Forms.Button
    Friend WithEvents btn_G_off As System.Windows.Forms.Button
    Friend WithEvents btn_V_off As System.Windows.Forms.Button
    Friend WithEvents imgButton As System.Windows.Forms.ImageList
    Friend WithEvents btn_T_on As System.Windows.Forms.Button
    Friend WithEvents btn_Z_on As System.Windows.Forms.Button
    Friend WithEvents btn_T_off As System.Windows.Forms.Button
    Friend WithEvents btn_Z_off As System.Windows.Forms.Button

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMenu))
        Me.btnAtFirst = New System.Windows.Forms.Button()
        Me.btnPDFManual = New System.Windows.Forms.Button()
        Me.btnRegistration = New System.Windows.Forms.Button()
        Me.btnInstall = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btn_E_on = New System.Windows.Forms.Button()
        Me.imgButton = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_M_on = New System.Windows.Forms.Button()
        Me.btn_P_on = New System.Windows.Forms.Button()
        Me.btn_C_on = New System.Windows.Forms.Button()
        Me.btn_B_on = New System.Windows.Forms.Button()
        Me.btn_J_on = New System.Windows.Forms.Button()
        Me.btn_H_on = New System.Windows.Forms.Button()
        Me.btn_W_on = New System.Windows.Forms.Button()
        Me.btn_G_on = New System.Windows.Forms.Button()
        Me.btn_V_on = New System.Windows.Forms.Button()
        Me.txtDummy = New System.Windows.Forms.TextBox()
        Me.btn_E_off = New System.Windows.Forms.Button()
        Me.btn_M_off = New System.Windows.Forms.Button()
        Me.btn_P_off = New System.Windows.Forms.Button()
        Me.btn_C_off = New System.Windows.Forms.Button()
        Me.btn_B_off = New System.Windows.Forms.Button()
        Me.btn_J_off = New System.Windows.Forms.Button()
        Me.btn_H_off = New System.Windows.Forms.Button()
        Me.btn_W_off = New System.Windows.Forms.Button()
        Me.btn_G_off = New System.Windows.Forms.Button()
        Me.btn_V_off = New System.Windows.Forms.Button()
        Me.btn_T_on = New System.Windows.Forms.Button()
        Me.btn_Z_on = New System.Windows.Forms.Button()
        Me.btn_T_off = New System.Windows.Forms.Button()
        Me.btn_Z_off = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnAtFirst
        '
        Me.btnAtFirst.BackColor = System.Drawing.Color.LightCyan
        Me.btnAtFirst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAtFirst.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAtFirst.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAtFirst.Location = New System.Drawing.Point(40, 328)
        Me.btnAtFirst.Name = "btnAtFirst"
        Me.btnAtFirst.Size = New System.Drawing.Size(128, 24)
        Me.btnAtFirst.TabIndex = 25
        Me.btnAtFirst.Text = "操作方法"
        '
        'btnPDFManual
        '
        Me.btnPDFManual.BackColor = System.Drawing.Color.LightCyan
        Me.btnPDFManual.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPDFManual.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnPDFManual.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPDFManual.Location = New System.Drawing.Point(192, 328)
        Me.btnPDFManual.Name = "btnPDFManual"
        Me.btnPDFManual.Size = New System.Drawing.Size(128, 24)
        Me.btnPDFManual.TabIndex = 26
        Me.btnPDFManual.Text = "PDFマニュアル"
        '
        'btnRegistration
        '
        Me.btnRegistration.BackColor = System.Drawing.Color.LightCyan
        Me.btnRegistration.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRegistration.Enabled = False
        Me.btnRegistration.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRegistration.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRegistration.Location = New System.Drawing.Point(256, 360)
        Me.btnRegistration.Name = "btnRegistration"
        Me.btnRegistration.Size = New System.Drawing.Size(192, 24)
        Me.btnRegistration.TabIndex = 29
        Me.btnRegistration.Text = "ユーザー登録"
        Me.btnRegistration.Visible = False
        '
        'btnInstall
        '
        Me.btnInstall.BackColor = System.Drawing.Color.LightCyan
        Me.btnInstall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnInstall.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnInstall.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnInstall.Location = New System.Drawing.Point(48, 360)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.Size = New System.Drawing.Size(192, 40)
        Me.btnInstall.TabIndex = 28
        Me.btnInstall.Text = "問題データのインストール"
        Me.btnInstall.Visible = False
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.Thistle
        Me.btnExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnExit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExit.Location = New System.Drawing.Point(384, 328)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(80, 24)
        Me.btnExit.TabIndex = 27
        Me.btnExit.Text = "終了"
        '
        'btn_E_on
        '
        Me.btn_E_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_E_on.BackgroundImage = CType(resources.GetObject("btn_E_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_E_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_E_on.Location = New System.Drawing.Point(40, 184)
        Me.btn_E_on.Name = "btn_E_on"
        Me.btn_E_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_E_on.TabIndex = 2
        '
        'imgButton
        '
        Me.imgButton.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgButton.ImageSize = New System.Drawing.Size(92, 30)
        Me.imgButton.ImageStream = CType(resources.GetObject("imgButton.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButton.TransparentColor = System.Drawing.Color.Transparent
        '
        'btn_M_on
        '
        Me.btn_M_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_M_on.BackgroundImage = CType(resources.GetObject("btn_M_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_M_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_M_on.Location = New System.Drawing.Point(150, 184)
        Me.btn_M_on.Name = "btn_M_on"
        Me.btn_M_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_M_on.TabIndex = 4
        '
        'btn_P_on
        '
        Me.btn_P_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_P_on.BackgroundImage = CType(resources.GetObject("btn_P_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_P_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_P_on.Location = New System.Drawing.Point(40, 228)
        Me.btn_P_on.Name = "btn_P_on"
        Me.btn_P_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_P_on.TabIndex = 10
        '
        'btn_C_on
        '
        Me.btn_C_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_C_on.BackgroundImage = CType(resources.GetObject("btn_C_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_C_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_C_on.Location = New System.Drawing.Point(150, 228)
        Me.btn_C_on.Name = "btn_C_on"
        Me.btn_C_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_C_on.TabIndex = 12
        '
        'btn_B_on
        '
        Me.btn_B_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_B_on.BackgroundImage = CType(resources.GetObject("btn_B_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_B_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_B_on.Location = New System.Drawing.Point(260, 228)
        Me.btn_B_on.Name = "btn_B_on"
        Me.btn_B_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_B_on.TabIndex = 14
        '
        'btn_J_on
        '
        Me.btn_J_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_J_on.BackgroundImage = CType(resources.GetObject("btn_J_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_J_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_J_on.Location = New System.Drawing.Point(260, 184)
        Me.btn_J_on.Name = "btn_J_on"
        Me.btn_J_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_J_on.TabIndex = 6
        '
        'btn_H_on
        '
        Me.btn_H_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_H_on.BackgroundImage = CType(resources.GetObject("btn_H_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_H_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_H_on.Location = New System.Drawing.Point(40, 272)
        Me.btn_H_on.Name = "btn_H_on"
        Me.btn_H_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_H_on.TabIndex = 18
        '
        'btn_W_on
        '
        Me.btn_W_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_W_on.BackgroundImage = CType(resources.GetObject("btn_W_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_W_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_W_on.Location = New System.Drawing.Point(150, 272)
        Me.btn_W_on.Name = "btn_W_on"
        Me.btn_W_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_W_on.TabIndex = 20
        '
        'btn_G_on
        '
        Me.btn_G_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_G_on.BackgroundImage = CType(resources.GetObject("btn_G_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_G_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_G_on.Location = New System.Drawing.Point(260, 272)
        Me.btn_G_on.Name = "btn_G_on"
        Me.btn_G_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_G_on.TabIndex = 22
        '
        'btn_V_on
        '
        Me.btn_V_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_V_on.BackgroundImage = CType(resources.GetObject("btn_V_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_V_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_V_on.Location = New System.Drawing.Point(370, 272)
        Me.btn_V_on.Name = "btn_V_on"
        Me.btn_V_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_V_on.TabIndex = 24
        '
        'txtDummy
        '
        Me.txtDummy.Location = New System.Drawing.Point(0, 0)
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(0, 22)
        Me.txtDummy.TabIndex = 0
        Me.txtDummy.Text = "TextBox1"
        '
        'btn_E_off
        '
        Me.btn_E_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_E_off.BackgroundImage = CType(resources.GetObject("btn_E_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_E_off.Enabled = False
        Me.btn_E_off.Location = New System.Drawing.Point(40, 184)
        Me.btn_E_off.Name = "btn_E_off"
        Me.btn_E_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_E_off.TabIndex = 1
        '
        'btn_M_off
        '
        Me.btn_M_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_M_off.BackgroundImage = CType(resources.GetObject("btn_M_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_M_off.Enabled = False
        Me.btn_M_off.Location = New System.Drawing.Point(150, 184)
        Me.btn_M_off.Name = "btn_M_off"
        Me.btn_M_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_M_off.TabIndex = 3
        '
        'btn_P_off
        '
        Me.btn_P_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_P_off.BackgroundImage = CType(resources.GetObject("btn_P_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_P_off.Enabled = False
        Me.btn_P_off.Location = New System.Drawing.Point(40, 228)
        Me.btn_P_off.Name = "btn_P_off"
        Me.btn_P_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_P_off.TabIndex = 9
        '
        'btn_C_off
        '
        Me.btn_C_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_C_off.BackgroundImage = CType(resources.GetObject("btn_C_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_C_off.Enabled = False
        Me.btn_C_off.Location = New System.Drawing.Point(150, 228)
        Me.btn_C_off.Name = "btn_C_off"
        Me.btn_C_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_C_off.TabIndex = 11
        '
        'btn_B_off
        '
        Me.btn_B_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_B_off.BackgroundImage = CType(resources.GetObject("btn_B_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_B_off.Enabled = False
        Me.btn_B_off.Location = New System.Drawing.Point(260, 228)
        Me.btn_B_off.Name = "btn_B_off"
        Me.btn_B_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_B_off.TabIndex = 13
        '
        'btn_J_off
        '
        Me.btn_J_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_J_off.BackgroundImage = CType(resources.GetObject("btn_J_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_J_off.Enabled = False
        Me.btn_J_off.Location = New System.Drawing.Point(260, 184)
        Me.btn_J_off.Name = "btn_J_off"
        Me.btn_J_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_J_off.TabIndex = 5
        '
        'btn_H_off
        '
        Me.btn_H_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_H_off.BackgroundImage = CType(resources.GetObject("btn_H_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_H_off.Enabled = False
        Me.btn_H_off.Location = New System.Drawing.Point(40, 272)
        Me.btn_H_off.Name = "btn_H_off"
        Me.btn_H_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_H_off.TabIndex = 17
        '
        'btn_W_off
        '
        Me.btn_W_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_W_off.BackgroundImage = CType(resources.GetObject("btn_W_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_W_off.Enabled = False
        Me.btn_W_off.Location = New System.Drawing.Point(150, 272)
        Me.btn_W_off.Name = "btn_W_off"
        Me.btn_W_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_W_off.TabIndex = 19
        '
        'btn_G_off
        '
        Me.btn_G_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_G_off.BackgroundImage = CType(resources.GetObject("btn_G_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_G_off.Enabled = False
        Me.btn_G_off.Location = New System.Drawing.Point(260, 272)
        Me.btn_G_off.Name = "btn_G_off"
        Me.btn_G_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_G_off.TabIndex = 21
        '
        'btn_V_off
        '
        Me.btn_V_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_V_off.BackgroundImage = CType(resources.GetObject("btn_V_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_V_off.Enabled = False
        Me.btn_V_off.Location = New System.Drawing.Point(370, 272)
        Me.btn_V_off.Name = "btn_V_off"
        Me.btn_V_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_V_off.TabIndex = 23
        '
        'btn_T_on
        '
        Me.btn_T_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_T_on.BackgroundImage = CType(resources.GetObject("btn_T_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_T_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_T_on.Location = New System.Drawing.Point(370, 228)
        Me.btn_T_on.Name = "btn_T_on"
        Me.btn_T_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_T_on.TabIndex = 16
        '
        'btn_Z_on
        '
        Me.btn_Z_on.BackColor = System.Drawing.Color.Transparent
        Me.btn_Z_on.BackgroundImage = CType(resources.GetObject("btn_Z_on.BackgroundImage"), System.Drawing.Image)
        Me.btn_Z_on.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_Z_on.Location = New System.Drawing.Point(370, 184)
        Me.btn_Z_on.Name = "btn_Z_on"
        Me.btn_Z_on.Size = New System.Drawing.Size(92, 30)
        Me.btn_Z_on.TabIndex = 8
        '
        'btn_T_off
        '
        Me.btn_T_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_T_off.BackgroundImage = CType(resources.GetObject("btn_T_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_T_off.Enabled = False
        Me.btn_T_off.Location = New System.Drawing.Point(370, 228)
        Me.btn_T_off.Name = "btn_T_off"
        Me.btn_T_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_T_off.TabIndex = 15
        '
        'btn_Z_off
        '
        Me.btn_Z_off.BackColor = System.Drawing.Color.Transparent
        Me.btn_Z_off.BackgroundImage = CType(resources.GetObject("btn_Z_off.BackgroundImage"), System.Drawing.Image)
        Me.btn_Z_off.Enabled = False
        Me.btn_Z_off.Location = New System.Drawing.Point(370, 184)
        Me.btn_Z_off.Name = "btn_Z_off"
        Me.btn_Z_off.Size = New System.Drawing.Size(92, 30)
        Me.btn_Z_off.TabIndex = 7
        '
        'frmMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(506, 416)
        Me.Controls.Add(Me.btn_Z_off)
        Me.Controls.Add(Me.btn_T_off)
        Me.Controls.Add(Me.btn_Z_on)
        Me.Controls.Add(Me.btn_T_on)
        Me.Controls.Add(Me.btn_V_off)
        Me.Controls.Add(Me.btn_G_off)
        Me.Controls.Add(Me.btn_W_off)
        Me.Controls.Add(Me.btn_H_off)
        Me.Controls.Add(Me.btn_J_off)
        Me.Controls.Add(Me.btn_B_off)
        Me.Controls.Add(Me.btn_C_off)
        Me.Controls.Add(Me.btn_P_off)
        Me.Controls.Add(Me.btn_M_off)
        Me.Controls.Add(Me.btn_E_off)
        Me.Controls.Add(Me.txtDummy)
        Me.Controls.Add(Me.btn_V_on)
        Me.Controls.Add(Me.btn_G_on)
        Me.Controls.Add(Me.btn_W_on)
        Me.Controls.Add(Me.btn_H_on)
        Me.Controls.Add(Me.btn_J_on)
        Me.Controls.Add(Me.btn_B_on)
        Me.Controls.Add(Me.btn_C_on)
        Me.Controls.Add(Me.btn_P_on)
        Me.Controls.Add(Me.btn_M_on)
        Me.Controls.Add(Me.btn_E_on)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnInstall)
        Me.Controls.Add(Me.btnPDFManual)
        Me.Controls.Add(Me.btnAtFirst)
        Me.Controls.Add(Me.btnRegistration)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Xam2007起動メニュー"
        Me.ResumeLayout(False)

    End Sub

End Class
