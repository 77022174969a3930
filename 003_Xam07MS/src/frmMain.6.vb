Option Strict Off
Option Explicit On 

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.btnJKDaigaku.Location = New System.Drawing.Point(68, 88)
        Me.btnJKDaigaku.Name = "btnJKDaigaku"
        Me.btnJKDaigaku.Size = New System.Drawing.Size(80, 20)
        Me.btnJKDaigaku.TabIndex = 14
        Me.btnJKDaigaku.Text = "実行"
        Me.TabPage5.BackColor = System.Drawing.Color.Gray
        Me.TabPage5.Controls.Add(Me.btnTiiki)
        Me.TabPage5.Controls.Add(Me.cmbJKTodoufuken)
        Me.TabPage5.Controls.Add(Me.cmbJKchiiki)
        Me.TabPage5.Controls.Add(Me.Label47)
        Me.TabPage5.Controls.Add(Me.Label46)
        Me.TabPage5.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage5.Location = New System.Drawing.Point(4, 48)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(208, 420)
        Me.TabPage5.TabIndex = 3
        Me.TabPage5.Text = "  地域  "
        Me.TabPage5.Visible = False
        Me.btnTiiki.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnTiiki.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTiiki.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTiiki.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTiiki.Location = New System.Drawing.Point(68, 160)
        Me.btnTiiki.Name = "btnTiiki"
        Me.btnTiiki.Size = New System.Drawing.Size(80, 20)
        Me.btnTiiki.TabIndex = 20
        Me.btnTiiki.Text = "実行"
        Me.cmbJKTodoufuken.Location = New System.Drawing.Point(24, 112)
        Me.cmbJKTodoufuken.Name = "cmbJKTodoufuken"
        Me.cmbJKTodoufuken.Size = New System.Drawing.Size(104, 20)
        Me.cmbJKTodoufuken.TabIndex = 19
        Me.cmbJKchiiki.Location = New System.Drawing.Point(24, 40)
        Me.cmbJKchiiki.Name = "cmbJKchiiki"
        Me.cmbJKchiiki.Size = New System.Drawing.Size(104, 20)
        Me.cmbJKchiiki.TabIndex = 18
        Me.Label47.ForeColor = System.Drawing.Color.White
        Me.Label47.Location = New System.Drawing.Point(16, 88)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(56, 16)
        Me.Label47.TabIndex = 17
        Me.Label47.Text = "都道府県"
        Me.Label46.ForeColor = System.Drawing.Color.White
        Me.Label46.Location = New System.Drawing.Point(16, 16)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(56, 16)
        Me.Label46.TabIndex = 16
        Me.Label46.Text = "地域"
        Me.gboxKensakuTaisyou.BackColor = System.Drawing.Color.Transparent
        Me.gboxKensakuTaisyou.Controls.Add(Me.rdoBunrui)
        Me.gboxKensakuTaisyou.Controls.Add(Me.rdoDaigaku)
        Me.gboxKensakuTaisyou.Controls.Add(Me.rdoMondai)
        Me.gboxKensakuTaisyou.Controls.Add(Me.rdoMemo)
        Me.gboxKensakuTaisyou.Location = New System.Drawing.Point(8, 32)
        Me.gboxKensakuTaisyou.Name = "gboxKensakuTaisyou"
        Me.gboxKensakuTaisyou.Size = New System.Drawing.Size(96, 88)
        Me.gboxKensakuTaisyou.TabIndex = 2
        Me.gboxKensakuTaisyou.TabStop = False
        Me.gboxKensakuTaisyou.Text = " 検索対象"
        Me.rdoBunrui.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdoBunrui.Location = New System.Drawing.Point(8, 64)
        Me.rdoBunrui.Name = "rdoBunrui"
        Me.rdoBunrui.Size = New System.Drawing.Size(88, 16)
        Me.rdoBunrui.TabIndex = 3
        Me.rdoBunrui.Text = "検索分類名"
        Me.rdoDaigaku.BackColor = System.Drawing.Color.Transparent
        Me.rdoDaigaku.Checked = True
        Me.rdoDaigaku.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdoDaigaku.Location = New System.Drawing.Point(8, 16)
        Me.rdoDaigaku.Name = "rdoDaigaku"
        Me.rdoDaigaku.Size = New System.Drawing.Size(88, 16)
        Me.rdoDaigaku.TabIndex = 0
        Me.rdoDaigaku.TabStop = True
        Me.rdoDaigaku.Text = "大学･学部"
        Me.rdoMondai.BackColor = System.Drawing.Color.Transparent
        Me.rdoMondai.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdoMondai.Location = New System.Drawing.Point(8, 32)
        Me.rdoMondai.Name = "rdoMondai"
        Me.rdoMondai.Size = New System.Drawing.Size(88, 16)
        Me.rdoMondai.TabIndex = 1
        Me.rdoMondai.Text = "問題文"
        Me.rdoMemo.BackColor = System.Drawing.Color.Transparent
        Me.rdoMemo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdoMemo.Location = New System.Drawing.Point(8, 48)
        Me.rdoMemo.Name = "rdoMemo"
        Me.rdoMemo.Size = New System.Drawing.Size(88, 16)
        Me.rdoMemo.TabIndex = 2
        Me.rdoMemo.Text = "メモ・備考"
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.btnJKBack2)
        Me.Panel5.Controls.Add(Me.btnClearJoken2)
        Me.Panel5.Controls.Add(Me.PictureBox4)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(216, 24)
        Me.Panel5.TabIndex = 0
        Me.btnJKBack2.BackColor = System.Drawing.Color.Transparent
        Me.btnJKBack2.BackgroundImage = CType(resources.GetObject("btnJKBack2.BackgroundImage"), System.Drawing.Image)
        Me.btnJKBack2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKBack2.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnJKBack2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnJKBack2.Location = New System.Drawing.Point(106, 0)
        Me.btnJKBack2.Name = "btnJKBack2"
        Me.btnJKBack2.Size = New System.Drawing.Size(44, 20)
        Me.btnJKBack2.TabIndex = 0
        Me.btnClearJoken2.BackColor = System.Drawing.Color.Transparent
        Me.btnClearJoken2.BackgroundImage = CType(resources.GetObject("btnClearJoken2.BackgroundImage"), System.Drawing.Image)
        Me.btnClearJoken2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClearJoken2.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClearJoken2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClearJoken2.Location = New System.Drawing.Point(150, 0)
        Me.btnClearJoken2.Name = "btnClearJoken2"
        Me.btnClearJoken2.Size = New System.Drawing.Size(62, 20)
        Me.btnClearJoken2.TabIndex = 1
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.BackgroundImage = CType(resources.GetObject("PictureBox4.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(8, 1)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(84, 18)
        Me.PictureBox4.TabIndex = 12
        Me.PictureBox4.TabStop = False
        Me.Splitter2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Enabled = False
        Me.Splitter2.Location = New System.Drawing.Point(0, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(216, 1)
        Me.Splitter2.TabIndex = 1
        Me.Splitter2.TabStop = False
        Me.splLeft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splLeft.Enabled = False
        Me.splLeft.Location = New System.Drawing.Point(216, 5)
        Me.splLeft.Name = "splLeft"
        Me.splLeft.Size = New System.Drawing.Size(5, 706)
        Me.splLeft.TabIndex = 5
        Me.splLeft.TabStop = False
        Me.PanelRight.Controls.Add(Me.PanelRightBtm)
        Me.PanelRight.Controls.Add(Me.PanelRightTop)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelRight.Location = New System.Drawing.Point(644, 5)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Size = New System.Drawing.Size(372, 706)
        Me.PanelRight.TabIndex = 6
        Me.PanelRightBtm.BackColor = System.Drawing.Color.Silver
        Me.PanelRightBtm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelRightBtm.Controls.Add(Me.btnSizeKaniHyouji)
        Me.PanelRightBtm.Controls.Add(Me.btnLockKaniHyouji)
        Me.PanelRightBtm.Controls.Add(Me.TabCtrPreview)
        Me.PanelRightBtm.Controls.Add(Me.txtKaniHyouji)
        Me.PanelRightBtm.Controls.Add(Me.txtPreTitle)
        Me.PanelRightBtm.Controls.Add(Me.lblTitleKanihyouji)
        Me.PanelRightBtm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRightBtm.Location = New System.Drawing.Point(0, 24)
        Me.PanelRightBtm.Name = "PanelRightBtm"
        Me.PanelRightBtm.Size = New System.Drawing.Size(372, 682)
        Me.PanelRightBtm.TabIndex = 1
        Me.btnSizeKaniHyouji.BackColor = System.Drawing.Color.Transparent
        Me.btnSizeKaniHyouji.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSizeKaniHyouji.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSizeKaniHyouji.Location = New System.Drawing.Point(312, 24)
        Me.btnSizeKaniHyouji.Name = "btnSizeKaniHyouji"
        Me.btnSizeKaniHyouji.Size = New System.Drawing.Size(20, 20)
        Me.btnSizeKaniHyouji.TabIndex = 3
        Me.btnLockKaniHyouji.BackColor = System.Drawing.Color.Transparent
        Me.btnLockKaniHyouji.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLockKaniHyouji.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLockKaniHyouji.Location = New System.Drawing.Point(332, 24)
        Me.btnLockKaniHyouji.Name = "btnLockKaniHyouji"
        Me.btnLockKaniHyouji.Size = New System.Drawing.Size(20, 20)
        Me.btnLockKaniHyouji.TabIndex = 4
        Me.TabCtrPreview.Controls.Add(Me.TabPage9)
        Me.TabCtrPreview.Controls.Add(Me.TabPage10)
        Me.TabCtrPreview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TabCtrPreview.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TabCtrPreview.HotTrack = True
        Me.TabCtrPreview.ItemSize = New System.Drawing.Size(182, 17)
        Me.TabCtrPreview.Location = New System.Drawing.Point(0, 302)
        Me.TabCtrPreview.Name = "TabCtrPreview"
        Me.TabCtrPreview.SelectedIndex = 0
        Me.TabCtrPreview.Size = New System.Drawing.Size(368, 376)
        Me.TabCtrPreview.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabCtrPreview.TabIndex = 0
        Me.TabCtrPreview.Visible = False
        Me.TabPage9.BackColor = System.Drawing.Color.Silver
        Me.TabPage9.Controls.Add(Me.btnLockBikou)
        Me.TabPage9.Controls.Add(Me.txtBikou)
        Me.TabPage9.Controls.Add(Me.lblBikou)
        Me.TabPage9.Controls.Add(Me.lblMdsiBunrui4)
        Me.TabPage9.Controls.Add(Me.txtBunrui4)
        Me.TabPage9.Controls.Add(Me.txtBunrui8)
        Me.TabPage9.Controls.Add(Me.lblMdsiBunrui8)
        Me.TabPage9.Controls.Add(Me.lblMdsiBunrui7)
        Me.TabPage9.Controls.Add(Me.lblMdsiBunrui3)
        Me.TabPage9.Controls.Add(Me.txtBunrui3)
        Me.TabPage9.Controls.Add(Me.txtBunrui7)
        Me.TabPage9.Controls.Add(Me.txtBunrui2)
        Me.TabPage9.Controls.Add(Me.txtBunrui6)
        Me.TabPage9.Controls.Add(Me.lblMdsiBunrui6)
        Me.TabPage9.Controls.Add(Me.lblMdsiBunrui2)
        Me.TabPage9.Controls.Add(Me.txtBunrui1)
        Me.TabPage9.Controls.Add(Me.lblMdsiBunrui5)
        Me.TabPage9.Controls.Add(Me.lblMdsiBunrui1)
        Me.TabPage9.Controls.Add(Me.txtBunrui5)
        Me.TabPage9.Controls.Add(Me.txtKaitoHousiki)
        Me.TabPage9.Controls.Add(Me.txtNanido)
        Me.TabPage9.Controls.Add(Me.lblMdsiKaitou)
        Me.TabPage9.Controls.Add(Me.lblMdsiNanido)
        Me.TabPage9.Controls.Add(Me.txtGakubu)
        Me.TabPage9.Controls.Add(Me.lblGakka)
        Me.TabPage9.Controls.Add(Me.txtNittei)
        Me.TabPage9.Controls.Add(Me.lblNittei)
        Me.TabPage9.Controls.Add(Me.lblCopyright)
        Me.TabPage9.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage9.Location = New System.Drawing.Point(4, 21)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(360, 351)
        Me.TabPage9.TabIndex = 0
        Me.TabPage9.Text = "試験情報"
        Me.btnLockBikou.BackColor = System.Drawing.Color.Transparent
        Me.btnLockBikou.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLockBikou.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLockBikou.Location = New System.Drawing.Point(328, 259)
        Me.btnLockBikou.Name = "btnLockBikou"
        Me.btnLockBikou.Size = New System.Drawing.Size(20, 20)
        Me.btnLockBikou.TabIndex = 25
        Me.txtBikou.BackColor = System.Drawing.Color.White
        Me.txtBikou.Location = New System.Drawing.Point(11, 279)
        Me.txtBikou.Multiline = True
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.ReadOnly = True
        Me.txtBikou.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBikou.Size = New System.Drawing.Size(337, 41)
        Me.txtBikou.TabIndex = 26
        Me.txtBikou.Text = ""
        Me.lblBikou.Location = New System.Drawing.Point(4, 263)
        Me.lblBikou.Name = "lblBikou"
        Me.lblBikou.Size = New System.Drawing.Size(32, 16)
        Me.lblBikou.TabIndex = 24
        Me.lblBikou.Text = "備考"
        Me.lblMdsiBunrui4.Location = New System.Drawing.Point(4, 231)
        Me.lblMdsiBunrui4.Name = "lblMdsiBunrui4"
        Me.lblMdsiBunrui4.Size = New System.Drawing.Size(40, 16)
        Me.lblMdsiBunrui4.TabIndex = 20
        Me.lblMdsiBunrui4.Text = "分類４"
        Me.txtBunrui4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBunrui4.Location = New System.Drawing.Point(44, 231)
        Me.txtBunrui4.Name = "txtBunrui4"
        Me.txtBunrui4.ReadOnly = True
        Me.txtBunrui4.Size = New System.Drawing.Size(128, 19)
        Me.txtBunrui4.TabIndex = 21
        Me.txtBunrui4.Text = ""
        Me.txtBunrui8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBunrui8.Location = New System.Drawing.Point(220, 231)
        Me.txtBunrui8.Name = "txtBunrui8"
        Me.txtBunrui8.ReadOnly = True
        Me.txtBunrui8.Size = New System.Drawing.Size(128, 19)
        Me.txtBunrui8.TabIndex = 23
        Me.txtBunrui8.Text = ""
        Me.lblMdsiBunrui8.Location = New System.Drawing.Point(180, 231)
        Me.lblMdsiBunrui8.Name = "lblMdsiBunrui8"
        Me.lblMdsiBunrui8.Size = New System.Drawing.Size(40, 16)
        Me.lblMdsiBunrui8.TabIndex = 22
        Me.lblMdsiBunrui8.Text = "分類８"
        Me.lblMdsiBunrui7.Location = New System.Drawing.Point(180, 207)
        Me.lblMdsiBunrui7.Name = "lblMdsiBunrui7"
        Me.lblMdsiBunrui7.Size = New System.Drawing.Size(40, 16)
        Me.lblMdsiBunrui7.TabIndex = 18
        Me.lblMdsiBunrui7.Text = "分類７"
        Me.lblMdsiBunrui3.Location = New System.Drawing.Point(4, 207)
        Me.lblMdsiBunrui3.Name = "lblMdsiBunrui3"
        Me.lblMdsiBunrui3.Size = New System.Drawing.Size(40, 16)
        Me.lblMdsiBunrui3.TabIndex = 16
        Me.lblMdsiBunrui3.Text = "分類３"
        Me.txtBunrui3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBunrui3.Location = New System.Drawing.Point(44, 207)
        Me.txtBunrui3.Name = "txtBunrui3"
        Me.txtBunrui3.ReadOnly = True
        Me.txtBunrui3.Size = New System.Drawing.Size(128, 19)
        Me.txtBunrui3.TabIndex = 17
        Me.txtBunrui3.Text = ""
        Me.txtBunrui7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBunrui7.Location = New System.Drawing.Point(220, 207)
        Me.txtBunrui7.Name = "txtBunrui7"
        Me.txtBunrui7.ReadOnly = True
        Me.txtBunrui7.Size = New System.Drawing.Size(128, 19)
        Me.txtBunrui7.TabIndex = 19
        Me.txtBunrui7.Text = ""
        Me.txtBunrui2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBunrui2.Location = New System.Drawing.Point(44, 183)
        Me.txtBunrui2.Name = "txtBunrui2"
        Me.txtBunrui2.ReadOnly = True
        Me.txtBunrui2.Size = New System.Drawing.Size(128, 19)
        Me.txtBunrui2.TabIndex = 13
        Me.txtBunrui2.Text = ""
        Me.txtBunrui6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBunrui6.Location = New System.Drawing.Point(220, 183)
        Me.txtBunrui6.Name = "txtBunrui6"
        Me.txtBunrui6.ReadOnly = True
        Me.txtBunrui6.Size = New System.Drawing.Size(128, 19)
        Me.txtBunrui6.TabIndex = 15
        Me.txtBunrui6.Text = ""
        Me.lblMdsiBunrui6.Location = New System.Drawing.Point(180, 183)
        Me.lblMdsiBunrui6.Name = "lblMdsiBunrui6"
        Me.lblMdsiBunrui6.Size = New System.Drawing.Size(40, 16)
        Me.lblMdsiBunrui6.TabIndex = 14
        Me.lblMdsiBunrui6.Text = "分類６"
        Me.lblMdsiBunrui2.Location = New System.Drawing.Point(4, 183)
        Me.lblMdsiBunrui2.Name = "lblMdsiBunrui2"
        Me.lblMdsiBunrui2.Size = New System.Drawing.Size(40, 16)
        Me.lblMdsiBunrui2.TabIndex = 12
        Me.lblMdsiBunrui2.Text = "分類２"
        Me.txtBunrui1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBunrui1.Location = New System.Drawing.Point(44, 159)
        Me.txtBunrui1.Name = "txtBunrui1"
        Me.txtBunrui1.ReadOnly = True
        Me.txtBunrui1.Size = New System.Drawing.Size(128, 19)
        Me.txtBunrui1.TabIndex = 9
        Me.txtBunrui1.Text = ""
        Me.lblMdsiBunrui5.Location = New System.Drawing.Point(180, 159)
        Me.lblMdsiBunrui5.Name = "lblMdsiBunrui5"
        Me.lblMdsiBunrui5.Size = New System.Drawing.Size(40, 16)
        Me.lblMdsiBunrui5.TabIndex = 10
        Me.lblMdsiBunrui5.Text = "分類５"
        Me.lblMdsiBunrui1.Location = New System.Drawing.Point(4, 159)
        Me.lblMdsiBunrui1.Name = "lblMdsiBunrui1"
        Me.lblMdsiBunrui1.Size = New System.Drawing.Size(40, 16)
        Me.lblMdsiBunrui1.TabIndex = 8
        Me.lblMdsiBunrui1.Text = "分類１"
        Me.txtBunrui5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBunrui5.Location = New System.Drawing.Point(220, 159)
        Me.txtBunrui5.Name = "txtBunrui5"
        Me.txtBunrui5.ReadOnly = True
        Me.txtBunrui5.Size = New System.Drawing.Size(128, 19)
        Me.txtBunrui5.TabIndex = 11
        Me.txtBunrui5.Text = ""
        Me.txtKaitoHousiki.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtKaitoHousiki.Location = New System.Drawing.Point(212, 135)
        Me.txtKaitoHousiki.Name = "txtKaitoHousiki"
        Me.txtKaitoHousiki.ReadOnly = True
        Me.txtKaitoHousiki.Size = New System.Drawing.Size(136, 19)
        Me.txtKaitoHousiki.TabIndex = 7
        Me.txtKaitoHousiki.Text = ""
        Me.txtNanido.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNanido.Location = New System.Drawing.Point(64, 135)
        Me.txtNanido.Name = "txtNanido"
        Me.txtNanido.ReadOnly = True
        Me.txtNanido.Size = New System.Drawing.Size(72, 19)
        Me.txtNanido.TabIndex = 5
        Me.txtNanido.Text = ""
        Me.lblMdsiKaitou.Location = New System.Drawing.Point(152, 135)
        Me.lblMdsiKaitou.Name = "lblMdsiKaitou"
        Me.lblMdsiKaitou.Size = New System.Drawing.Size(56, 16)
        Me.lblMdsiKaitou.TabIndex = 6
        Me.lblMdsiKaitou.Text = "解答方式"
        Me.lblMdsiNanido.Location = New System.Drawing.Point(4, 135)
        Me.lblMdsiNanido.Name = "lblMdsiNanido"
        Me.lblMdsiNanido.Size = New System.Drawing.Size(48, 16)
        Me.lblMdsiNanido.TabIndex = 4
        Me.lblMdsiNanido.Text = "難易度"
        Me.txtGakubu.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtGakubu.Location = New System.Drawing.Point(11, 80)
        Me.txtGakubu.Multiline = True
        Me.txtGakubu.Name = "txtGakubu"
        Me.txtGakubu.ReadOnly = True
        Me.txtGakubu.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGakubu.Size = New System.Drawing.Size(337, 45)
        Me.txtGakubu.TabIndex = 3
        Me.txtGakubu.Text = ""
        Me.lblGakka.Location = New System.Drawing.Point(4, 64)
        Me.lblGakka.Name = "lblGakka"
        Me.lblGakka.Size = New System.Drawing.Size(144, 16)
        Me.lblGakka.TabIndex = 2
        Me.lblGakka.Text = "学部・学科(詳細)"
        Me.txtNittei.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNittei.Location = New System.Drawing.Point(11, 24)
        Me.txtNittei.Multiline = True
        Me.txtNittei.Name = "txtNittei"
        Me.txtNittei.ReadOnly = True
        Me.txtNittei.Size = New System.Drawing.Size(337, 30)
        Me.txtNittei.TabIndex = 1
        Me.txtNittei.Text = ""
        Me.lblNittei.Location = New System.Drawing.Point(4, 8)
        Me.lblNittei.Name = "lblNittei"
        Me.lblNittei.Size = New System.Drawing.Size(144, 16)
        Me.lblNittei.TabIndex = 0
        Me.lblNittei.Text = "日程・方式(詳細)"
        Me.lblCopyright.Location = New System.Drawing.Point(64, 330)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(288, 16)
        Me.lblCopyright.TabIndex = 27
        Me.lblCopyright.Text = "Copyright(C)1995-2007 Sample Publishing Corp."
        Me.TabPage10.BackColor = System.Drawing.Color.Silver
        Me.TabPage10.Controls.Add(Me.btnLockMemo)
        Me.TabPage10.Controls.Add(Me.lblCopyright2)
        Me.TabPage10.Controls.Add(Me.txtMemo)
        Me.TabPage10.Controls.Add(Me.lblMemo)
        Me.TabPage10.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage10.Location = New System.Drawing.Point(4, 21)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(360, 351)
        Me.TabPage10.TabIndex = 1
        Me.TabPage10.Text = "メモ"
        Me.btnLockMemo.BackColor = System.Drawing.Color.Transparent
        Me.btnLockMemo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLockMemo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLockMemo.Location = New System.Drawing.Point(328, 8)
        Me.btnLockMemo.Name = "btnLockMemo"
        Me.btnLockMemo.Size = New System.Drawing.Size(20, 20)
        Me.btnLockMemo.TabIndex = 59
        Me.lblCopyright2.Location = New System.Drawing.Point(64, 330)
        Me.lblCopyright2.Name = "lblCopyright2"
        Me.lblCopyright2.Size = New System.Drawing.Size(288, 16)
        Me.lblCopyright2.TabIndex = 58
        Me.lblCopyright2.Text = "Copyright(C)1995-2007 Sample Publishing Corp."
        Me.txtMemo.BackColor = System.Drawing.Color.White
        Me.txtMemo.Location = New System.Drawing.Point(12, 28)
        Me.txtMemo.Multiline = True
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.ReadOnly = True
        Me.txtMemo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMemo.Size = New System.Drawing.Size(336, 292)
        Me.txtMemo.TabIndex = 57
        Me.txtMemo.Text = "TextBox1"
        Me.lblMemo.Location = New System.Drawing.Point(4, 12)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(24, 16)
        Me.lblMemo.TabIndex = 44
        Me.lblMemo.Text = "メモ"
        Me.txtKaniHyouji.BackColor = System.Drawing.Color.White
        Me.txtKaniHyouji.Location = New System.Drawing.Point(15, 44)
        Me.txtKaniHyouji.Multiline = True
        Me.txtKaniHyouji.Name = "txtKaniHyouji"
        Me.txtKaniHyouji.ReadOnly = True
        Me.txtKaniHyouji.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtKaniHyouji.Size = New System.Drawing.Size(337, 252)
        Me.txtKaniHyouji.TabIndex = 5
        Me.txtKaniHyouji.Text = "TextBox1"
        Me.txtPreTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtPreTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtPreTitle.Location = New System.Drawing.Point(0, 0)
        Me.txtPreTitle.Multiline = True
        Me.txtPreTitle.Name = "txtPreTitle"
        Me.txtPreTitle.ReadOnly = True
        Me.txtPreTitle.Size = New System.Drawing.Size(368, 19)
        Me.txtPreTitle.TabIndex = 0
        Me.txtPreTitle.Text = ""
        Me.lblTitleKanihyouji.Location = New System.Drawing.Point(8, 28)
        Me.lblTitleKanihyouji.Name = "lblTitleKanihyouji"
        Me.lblTitleKanihyouji.Size = New System.Drawing.Size(96, 16)
        Me.lblTitleKanihyouji.TabIndex = 1
        Me.lblTitleKanihyouji.Text = "問題簡易表示"
        Me.PanelRightTop.BackgroundImage = CType(resources.GetObject("PanelRightTop.BackgroundImage"), System.Drawing.Image)
        Me.PanelRightTop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelRightTop.Controls.Add(Me.btnListenSound)
        Me.PanelRightTop.Controls.Add(Me.btnDispPDF)
        Me.PanelRightTop.Controls.Add(Me.btnDispText)
        Me.PanelRightTop.Controls.Add(Me.btnDispWpAppAll)
        Me.PanelRightTop.Controls.Add(Me.btnDispWpApp)
        Me.PanelRightTop.Controls.Add(Me.btnDispWpAppAns)
        Me.PanelRightTop.Controls.Add(Me.btnDispInfo)
        Me.PanelRightTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRightTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelRightTop.Name = "PanelRightTop"
        Me.PanelRightTop.Size = New System.Drawing.Size(372, 24)
        Me.PanelRightTop.TabIndex = 0
        Me.btnListenSound.BackColor = System.Drawing.Color.Transparent
        Me.btnListenSound.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnListenSound.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnListenSound.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnListenSound.Location = New System.Drawing.Point(4, 0)
        Me.btnListenSound.Name = "btnListenSound"
        Me.btnListenSound.Size = New System.Drawing.Size(52, 20)
        Me.btnListenSound.TabIndex = 0
        Me.btnListenSound.Visible = False
        Me.btnDispPDF.BackColor = System.Drawing.Color.Transparent
        Me.btnDispPDF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDispPDF.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDispPDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDispPDF.Location = New System.Drawing.Point(56, 0)
        Me.btnDispPDF.Name = "btnDispPDF"
        Me.btnDispPDF.Size = New System.Drawing.Size(52, 20)
        Me.btnDispPDF.TabIndex = 1
        Me.btnDispText.BackColor = System.Drawing.Color.Transparent
        Me.btnDispText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDispText.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDispText.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDispText.Location = New System.Drawing.Point(108, 0)
        Me.btnDispText.Name = "btnDispText"
        Me.btnDispText.Size = New System.Drawing.Size(52, 20)
        Me.btnDispText.TabIndex = 2
        Me.btnDispWpAppAll.BackColor = System.Drawing.Color.Transparent
        Me.btnDispWpAppAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDispWpAppAll.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDispWpAppAll.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDispWpAppAll.Location = New System.Drawing.Point(160, 0)
        Me.btnDispWpAppAll.Name = "btnDispWpAppAll"
        Me.btnDispWpAppAll.Size = New System.Drawing.Size(52, 20)
        Me.btnDispWpAppAll.TabIndex = 3
        Me.btnDispWpApp.BackColor = System.Drawing.Color.Transparent
        Me.btnDispWpApp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDispWpApp.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDispWpApp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDispWpApp.Location = New System.Drawing.Point(212, 0)
        Me.btnDispWpApp.Name = "btnDispWpApp"
        Me.btnDispWpApp.Size = New System.Drawing.Size(52, 20)
        Me.btnDispWpApp.TabIndex = 4
        Me.btnDispWpAppAns.BackColor = System.Drawing.Color.Transparent
        Me.btnDispWpAppAns.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDispWpAppAns.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDispWpAppAns.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDispWpAppAns.Location = New System.Drawing.Point(264, 0)
        Me.btnDispWpAppAns.Name = "btnDispWpAppAns"
        Me.btnDispWpAppAns.Size = New System.Drawing.Size(52, 20)
        Me.btnDispWpAppAns.TabIndex = 5
        Me.btnDispInfo.BackColor = System.Drawing.Color.Transparent
        Me.btnDispInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDispInfo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDispInfo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDispInfo.Location = New System.Drawing.Point(316, 0)
        Me.btnDispInfo.Name = "btnDispInfo"
        Me.btnDispInfo.Size = New System.Drawing.Size(52, 20)
        Me.btnDispInfo.TabIndex = 6
        Me.PanelMid.Controls.Add(Me.PanelMidBtm)
        Me.PanelMid.Controls.Add(Me.splMidMid)
        Me.PanelMid.Controls.Add(Me.PanelMidTop)
        Me.PanelMid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMid.Location = New System.Drawing.Point(221, 5)
        Me.PanelMid.Name = "PanelMid"
        Me.PanelMid.Size = New System.Drawing.Size(411, 706)
        Me.PanelMid.TabIndex = 8
        Me.PanelMidBtm.Controls.Add(Me.dgWel)
        Me.PanelMidBtm.Controls.Add(Me.Panel2)
        Me.PanelMidBtm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMidBtm.Location = New System.Drawing.Point(0, 442)
        Me.PanelMidBtm.Name = "PanelMidBtm"
        Me.PanelMidBtm.Size = New System.Drawing.Size(411, 264)
        Me.PanelMidBtm.TabIndex = 2
        Me.dgWel.AllowDrop = True
        Me.dgWel.AllowSorting = False
        Me.dgWel.CaptionBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.dgWel.ContextMenu = Me.ContextMenu_Tray
        Me.dgWel.DataMember = ""
        Me.dgWel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgWel.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgWel.Location = New System.Drawing.Point(0, 24)
        Me.dgWel.Name = "dgWel"
        Me.dgWel.ReadOnly = True
        Me.dgWel.Size = New System.Drawing.Size(411, 240)
        Me.dgWel.TabIndex = 1
        Me.ContextMenu_Tray.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.conMenuTray_TrayDel, Me.conMenuTray_PDF, Me.conMenuTray_Text, Me.conMenuTray_WpTan, Me.conMenuTray_WpAll})
        Me.conMenuTray_TrayDel.Index = 0
        Me.conMenuTray_TrayDel.Text = "トレイから削除(&D)"
        Me.conMenuTray_TrayDel.Visible = False
        Me.conMenuTray_PDF.Index = 1
        Me.conMenuTray_PDF.Text = "PDF表示(&P)"
        Me.conMenuTray_Text.Index = 2
        Me.conMenuTray_Text.Text = "テキスト表示(&T)"
        Me.conMenuTray_WpTan.Index = 3
        Me.conMenuTray_WpTan.Text = "ワープロ単問表示(&S)"
        Me.conMenuTray_WpAll.Index = 4
        Me.conMenuTray_WpAll.Text = "ワープロ全問表示(&A)"
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.btnUp)
        Me.Panel2.Controls.Add(Me.btnDown)
        Me.Panel2.Controls.Add(Me.btnMakeTest)
        Me.Panel2.Controls.Add(Me.btnClearAll)
        Me.Panel2.Controls.Add(Me.txtDummy)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(411, 24)
        Me.Panel2.TabIndex = 0
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
    End Sub
#End Region

End Class
