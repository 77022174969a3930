Option Strict On
Option Explicit On 

Imports SearchTreeLib.SearchTree
Imports SearchTreeLib.SearchTree.COL_TYPE



Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    
#Region " Windows フォーム デザイナで生成されたコード "


    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(8, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(84, 18)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'btnUp
        '
        Me.btnUp.BackColor = System.Drawing.Color.Transparent
        Me.btnUp.BackgroundImage = CType(resources.GetObject("btnUp.BackgroundImage"), System.Drawing.Image)
        Me.btnUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUp.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUp.Location = New System.Drawing.Point(207, 0)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(20, 20)
        Me.btnUp.TabIndex = 0
        '
        'btnDown
        '
        Me.btnDown.BackColor = System.Drawing.Color.Transparent
        Me.btnDown.BackgroundImage = CType(resources.GetObject("btnDown.BackgroundImage"), System.Drawing.Image)
        Me.btnDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDown.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDown.Location = New System.Drawing.Point(227, 0)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(20, 20)
        Me.btnDown.TabIndex = 1
        '
        'btnMakeTest
        '
        Me.btnMakeTest.BackColor = System.Drawing.Color.Transparent
        Me.btnMakeTest.BackgroundImage = CType(resources.GetObject("btnMakeTest.BackgroundImage"), System.Drawing.Image)
        Me.btnMakeTest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMakeTest.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMakeTest.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMakeTest.Location = New System.Drawing.Point(247, 0)
        Me.btnMakeTest.Name = "btnMakeTest"
        Me.btnMakeTest.Size = New System.Drawing.Size(80, 20)
        Me.btnMakeTest.TabIndex = 2
        '
        'btnClearAll
        '
        Me.btnClearAll.BackColor = System.Drawing.Color.Transparent
        Me.btnClearAll.BackgroundImage = CType(resources.GetObject("btnClearAll.BackgroundImage"), System.Drawing.Image)
        Me.btnClearAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClearAll.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClearAll.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClearAll.Location = New System.Drawing.Point(327, 0)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(80, 20)
        Me.btnClearAll.TabIndex = 3
        '
        'txtDummy
        '
        Me.txtDummy.Location = New System.Drawing.Point(64, 136)
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(0, 19)
        Me.txtDummy.TabIndex = 4
        Me.txtDummy.Text = ""
        '
        'splMidMid
        '
        Me.splMidMid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splMidMid.Dock = System.Windows.Forms.DockStyle.Top
        Me.splMidMid.Location = New System.Drawing.Point(0, 440)
        Me.splMidMid.Name = "splMidMid"
        Me.splMidMid.Size = New System.Drawing.Size(411, 2)
        Me.splMidMid.TabIndex = 1
        Me.splMidMid.TabStop = False
        '
        'PanelMidTop
        '
        Me.PanelMidTop.Controls.AddRange(New System.Windows.Forms.Control() {Me.dgResult, Me.Panel4, Me.Panel3, Me.PanelSearchTreeBase})
        Me.PanelMidTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMidTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelMidTop.Name = "PanelMidTop"
        Me.PanelMidTop.Size = New System.Drawing.Size(411, 440)
        Me.PanelMidTop.TabIndex = 0
        '
        'dgResult
        '
        Me.dgResult.ContextMenu = Me.ContextMenu_Result
        Me.dgResult.DataMember = ""
        Me.dgResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgResult.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResult.Location = New System.Drawing.Point(0, 75)
        Me.dgResult.Name = "dgResult"
        Me.dgResult.ReadOnly = True
        Me.dgResult.Size = New System.Drawing.Size(411, 341)
        Me.dgResult.TabIndex = 1
        '
        'ContextMenu_Result
        '
        Me.ContextMenu_Result.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.conMenuResult_TrayIn, Me.conMenuResult_CheckOn, Me.conMenuResult_CheckOff, Me.conMenuResult_PDF, Me.conMenuResult_Text, Me.conMenuResult_WpTan, Me.conMenuResult_WpAll})
        '
        'conMenuResult_TrayIn
        '
        Me.conMenuResult_TrayIn.Index = 0
        Me.conMenuResult_TrayIn.Text = "トレイに入れる(&I)"
        '
        'conMenuResult_CheckOn
        '
        Me.conMenuResult_CheckOn.Index = 1
        Me.conMenuResult_CheckOn.Text = "チェックオン(&N)"
        '
        'conMenuResult_CheckOff
        '
        Me.conMenuResult_CheckOff.Index = 2
        Me.conMenuResult_CheckOff.Text = "チェックオフ(&F)"
        '
        'conMenuResult_PDF
        '
        Me.conMenuResult_PDF.Index = 3
        Me.conMenuResult_PDF.Text = "PDF表示(&P)"
        '
        'conMenuResult_Text
        '
        Me.conMenuResult_Text.Index = 4
        Me.conMenuResult_Text.Text = "テキスト表示(&T)"
        '
        'conMenuResult_WpTan
        '
        Me.conMenuResult_WpTan.Index = 5
        Me.conMenuResult_WpTan.Text = "ワープロ単問表示(&S)"
        '
        'conMenuResult_WpAll
        '
        Me.conMenuResult_WpAll.Index = 6
        Me.conMenuResult_WpAll.Text = "ワープロ全問表示(&A)"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMaxRecCount, Me.Label1, Me.btnLast, Me.btnNext, Me.txtRecCount, Me.btnMovePre, Me.btnMoveFirst})
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 416)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(411, 24)
        Me.Panel4.TabIndex = 3
        '
        'lblMaxRecCount
        '
        Me.lblMaxRecCount.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMaxRecCount.Location = New System.Drawing.Point(180, 0)
        Me.lblMaxRecCount.Name = "lblMaxRecCount"
        Me.lblMaxRecCount.Size = New System.Drawing.Size(48, 20)
        Me.lblMaxRecCount.TabIndex = 6
        Me.lblMaxRecCount.Text = "14000"
        Me.lblMaxRecCount.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(160, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 20)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = " / "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btnLast
        '
        Me.btnLast.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnLast.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLast.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLast.Location = New System.Drawing.Point(135, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(25, 20)
        Me.btnLast.TabIndex = 4
        Me.btnLast.Text = ">>"
        '
        'btnNext
        '
        Me.btnNext.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNext.Location = New System.Drawing.Point(110, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(25, 20)
        Me.btnNext.TabIndex = 3
        Me.btnNext.Text = ">"
        '
        'txtRecCount
        '
        Me.txtRecCount.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtRecCount.Location = New System.Drawing.Point(50, 0)
        Me.txtRecCount.Name = "txtRecCount"
        Me.txtRecCount.ReadOnly = True
        Me.txtRecCount.Size = New System.Drawing.Size(60, 19)
        Me.txtRecCount.TabIndex = 2
        Me.txtRecCount.Text = "38"
        Me.txtRecCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnMovePre
        '
        Me.btnMovePre.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnMovePre.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMovePre.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMovePre.Location = New System.Drawing.Point(25, 0)
        Me.btnMovePre.Name = "btnMovePre"
        Me.btnMovePre.Size = New System.Drawing.Size(25, 20)
        Me.btnMovePre.TabIndex = 1
        Me.btnMovePre.Text = "<"
        '
        'btnMoveFirst
        '
        Me.btnMoveFirst.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnMoveFirst.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMoveFirst.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveFirst.Location = New System.Drawing.Point(0, 0)
        Me.btnMoveFirst.Name = "btnMoveFirst"
        Me.btnMoveFirst.Size = New System.Drawing.Size(25, 20)
        Me.btnMoveFirst.TabIndex = 0
        Me.btnMoveFirst.Text = "<<"
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnExpResult, Me.PictureBox2, Me.btnPutTray, Me.btnAllChecked, Me.btnAllUnChecked})
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 51)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(411, 24)
        Me.Panel3.TabIndex = 0
        '
        'btnExpResult
        '
        Me.btnExpResult.BackColor = System.Drawing.Color.Transparent
        Me.btnExpResult.BackgroundImage = CType(resources.GetObject("btnExpResult.BackgroundImage"), System.Drawing.Image)
        Me.btnExpResult.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExpResult.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpResult.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnExpResult.ForeColor = System.Drawing.Color.Black
        Me.btnExpResult.Location = New System.Drawing.Point(127, 0)
        Me.btnExpResult.Name = "btnExpResult"
        Me.btnExpResult.Size = New System.Drawing.Size(40, 20)
        Me.btnExpResult.TabIndex = 0
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 1)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(84, 18)
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        '
        'btnPutTray
        '
        Me.btnPutTray.BackColor = System.Drawing.Color.Transparent
        Me.btnPutTray.BackgroundImage = CType(resources.GetObject("btnPutTray.BackgroundImage"), System.Drawing.Image)
        Me.btnPutTray.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPutTray.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPutTray.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnPutTray.ForeColor = System.Drawing.Color.Black
        Me.btnPutTray.Location = New System.Drawing.Point(167, 0)
        Me.btnPutTray.Name = "btnPutTray"
        Me.btnPutTray.Size = New System.Drawing.Size(80, 20)
        Me.btnPutTray.TabIndex = 1
        '
        'btnAllChecked
        '
        Me.btnAllChecked.BackColor = System.Drawing.Color.Transparent
        Me.btnAllChecked.BackgroundImage = CType(resources.GetObject("btnAllChecked.BackgroundImage"), System.Drawing.Image)
        Me.btnAllChecked.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAllChecked.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAllChecked.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAllChecked.Location = New System.Drawing.Point(247, 0)
        Me.btnAllChecked.Name = "btnAllChecked"
        Me.btnAllChecked.Size = New System.Drawing.Size(80, 20)
        Me.btnAllChecked.TabIndex = 2
        '
        'btnAllUnChecked
        '
        Me.btnAllUnChecked.BackColor = System.Drawing.Color.Transparent
        Me.btnAllUnChecked.BackgroundImage = CType(resources.GetObject("btnAllUnChecked.BackgroundImage"), System.Drawing.Image)
        Me.btnAllUnChecked.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAllUnChecked.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAllUnChecked.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAllUnChecked.Location = New System.Drawing.Point(327, 0)
        Me.btnAllUnChecked.Name = "btnAllUnChecked"
        Me.btnAllUnChecked.Size = New System.Drawing.Size(80, 20)
        Me.btnAllUnChecked.TabIndex = 3
        '
        'PanelSearchTreeBase
        '
        Me.PanelSearchTreeBase.BackColor = System.Drawing.SystemColors.Control
        Me.PanelSearchTreeBase.Controls.AddRange(New System.Windows.Forms.Control() {Me.PanelSTBottom, Me.PictureBox3, Me.PanelSTTop})
        Me.PanelSearchTreeBase.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSearchTreeBase.Location = New System.Drawing.Point(0, 0)
        Me.PanelSearchTreeBase.Name = "PanelSearchTreeBase"
        Me.PanelSearchTreeBase.Size = New System.Drawing.Size(411, 51)
        Me.PanelSearchTreeBase.TabIndex = 0
        '
        'PanelSTBottom
        '
        Me.PanelSTBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelSTBottom.Controls.AddRange(New System.Windows.Forms.Control() {Me.grdSearchTree})
        Me.PanelSTBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSTBottom.Location = New System.Drawing.Point(0, 24)
        Me.PanelSTBottom.Name = "PanelSTBottom"
        Me.PanelSTBottom.Size = New System.Drawing.Size(411, 27)
        Me.PanelSTBottom.TabIndex = 13
        '
        'grdSearchTree
        '
        Me.grdSearchTree.AllowNavigation = False
        Me.grdSearchTree.AllowSorting = False
        Me.grdSearchTree.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdSearchTree.CaptionVisible = False
        Me.grdSearchTree.DataMember = ""
        Me.grdSearchTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSearchTree.FlatMode = True
        Me.grdSearchTree.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.grdSearchTree.HeaderBackColor = System.Drawing.SystemColors.Window
        Me.grdSearchTree.HeaderFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grdSearchTree.HeaderForeColor = System.Drawing.SystemColors.WindowText
        Me.grdSearchTree.Location = New System.Drawing.Point(0, 0)
        Me.grdSearchTree.Name = "grdSearchTree"
        Me.grdSearchTree.ParentRowsVisible = False
        Me.grdSearchTree.ReadOnly = True
        Me.grdSearchTree.RowHeadersVisible = False
        Me.grdSearchTree.Size = New System.Drawing.Size(407, 23)
        Me.grdSearchTree.TabIndex = 0
        Me.grdSearchTree.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(10, 3)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(84, 18)
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        '
        'PanelSTTop
        '
        Me.PanelSTTop.BackgroundImage = CType(resources.GetObject("PanelSTTop.BackgroundImage"), System.Drawing.Image)
        Me.PanelSTTop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelSTTop.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnJKBack, Me.btnJKForward, Me.btnClearJoken})
        Me.PanelSTTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSTTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelSTTop.Name = "PanelSTTop"
        Me.PanelSTTop.Size = New System.Drawing.Size(411, 24)
        Me.PanelSTTop.TabIndex = 0
        '
        'btnJKBack
        '
        Me.btnJKBack.BackColor = System.Drawing.Color.Transparent
        Me.btnJKBack.BackgroundImage = CType(resources.GetObject("btnJKBack.BackgroundImage"), System.Drawing.Image)
        Me.btnJKBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnJKBack.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnJKBack.Location = New System.Drawing.Point(287, 0)
        Me.btnJKBack.Name = "btnJKBack"
        Me.btnJKBack.Size = New System.Drawing.Size(20, 20)
        Me.btnJKBack.TabIndex = 0
        '
        'btnJKForward
        '
        Me.btnJKForward.BackColor = System.Drawing.Color.Transparent
        Me.btnJKForward.BackgroundImage = CType(resources.GetObject("btnJKForward.BackgroundImage"), System.Drawing.Image)
        Me.btnJKForward.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKForward.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnJKForward.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnJKForward.Location = New System.Drawing.Point(307, 0)
        Me.btnJKForward.Name = "btnJKForward"
        Me.btnJKForward.Size = New System.Drawing.Size(20, 20)
        Me.btnJKForward.TabIndex = 1
        '
        'btnClearJoken
        '
        Me.btnClearJoken.BackColor = System.Drawing.Color.Transparent
        Me.btnClearJoken.BackgroundImage = CType(resources.GetObject("btnClearJoken.BackgroundImage"), System.Drawing.Image)
        Me.btnClearJoken.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClearJoken.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClearJoken.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClearJoken.Location = New System.Drawing.Point(327, 0)
        Me.btnClearJoken.Name = "btnClearJoken"
        Me.btnClearJoken.Size = New System.Drawing.Size(80, 20)
        Me.btnClearJoken.TabIndex = 2
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        Me.Timer1.SynchronizingObject = Me
        '
        'PanelPreviewControl
        '
        Me.PanelPreviewControl.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnPreviewControl})
        Me.PanelPreviewControl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PanelPreviewControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelPreviewControl.Location = New System.Drawing.Point(632, 5)
        Me.PanelPreviewControl.Name = "PanelPreviewControl"
        Me.PanelPreviewControl.Size = New System.Drawing.Size(12, 706)
        Me.PanelPreviewControl.TabIndex = 1
        '
        'btnPreviewControl
        '
        Me.btnPreviewControl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPreviewControl.ImageList = Me.imgPreviewControl
        Me.btnPreviewControl.Location = New System.Drawing.Point(0, 200)
        Me.btnPreviewControl.Name = "btnPreviewControl"
        Me.btnPreviewControl.Size = New System.Drawing.Size(11, 51)
        Me.btnPreviewControl.TabIndex = 0
        '
        'imgPreviewControl
        '
        Me.imgPreviewControl.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgPreviewControl.ImageSize = New System.Drawing.Size(10, 50)
        Me.imgPreviewControl.ImageStream = CType(resources.GetObject("imgPreviewControl.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgPreviewControl.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgListenSound
        '
        Me.imgListenSound.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgListenSound.ImageSize = New System.Drawing.Size(52, 20)
        Me.imgListenSound.ImageStream = CType(resources.GetObject("imgListenSound.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListenSound.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgShowPDF
        '
        Me.imgShowPDF.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgShowPDF.ImageSize = New System.Drawing.Size(52, 20)
        Me.imgShowPDF.ImageStream = CType(resources.GetObject("imgShowPDF.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgShowPDF.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgShowText
        '
        Me.imgShowText.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgShowText.ImageSize = New System.Drawing.Size(52, 20)
        Me.imgShowText.ImageStream = CType(resources.GetObject("imgShowText.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgShowText.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgShowWpAppAll
        '
        Me.imgShowWpAppAll.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgShowWpAppAll.ImageSize = New System.Drawing.Size(52, 20)
        Me.imgShowWpAppAll.ImageStream = CType(resources.GetObject("imgShowWpAppAll.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgShowWpAppAll.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgShowWpApp
        '
        Me.imgShowWpApp.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgShowWpApp.ImageSize = New System.Drawing.Size(52, 20)
        Me.imgShowWpApp.ImageStream = CType(resources.GetObject("imgShowWpApp.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgShowWpApp.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgShowWpAppAns
        '
        Me.imgShowWpAppAns.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgShowWpAppAns.ImageSize = New System.Drawing.Size(52, 20)
        Me.imgShowWpAppAns.ImageStream = CType(resources.GetObject("imgShowWpAppAns.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgShowWpAppAns.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgLockText
        '
        Me.imgLockText.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgLockText.ImageSize = New System.Drawing.Size(20, 20)
        Me.imgLockText.ImageStream = CType(resources.GetObject("imgLockText.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLockText.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgSizeKaniHyouji
        '
        Me.imgSizeKaniHyouji.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgSizeKaniHyouji.ImageSize = New System.Drawing.Size(20, 20)
        Me.imgSizeKaniHyouji.ImageStream = CType(resources.GetObject("imgSizeKaniHyouji.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSizeKaniHyouji.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgShowInfo
        '
        Me.imgShowInfo.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgShowInfo.ImageSize = New System.Drawing.Size(52, 20)
        Me.imgShowInfo.ImageStream = CType(resources.GetObject("imgShowInfo.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgShowInfo.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 725)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PanelMid, Me.PanelPreviewControl, Me.PanelRight, Me.splLeft, Me.PanelToolBar, Me.PanelLeft, Me.Splitter1, Me.StatusBar1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.Text = "Xam2007 科目"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PanelToolBar.ResumeLayout(False)
        Me.PanelLeft.ResumeLayout(False)
        Me.PanelLeftBtm.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.PanelHistoryControl.ResumeLayout(False)
        Me.PanelLeftTop.ResumeLayout(False)
        Me.gboxListJunjo.ResumeLayout(False)
        Me.TabCtrKensakuJoken.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBoxSlctKamoku.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.gboxKensakuTaisyou.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.PanelRight.ResumeLayout(False)
        Me.PanelRightBtm.ResumeLayout(False)
        Me.TabCtrPreview.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.PanelRightTop.ResumeLayout(False)
        Me.PanelMid.ResumeLayout(False)
        Me.PanelMidBtm.ResumeLayout(False)
        CType(Me.dgWel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.PanelMidTop.ResumeLayout(False)
        CType(Me.dgResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.PanelSearchTreeBase.ResumeLayout(False)
        Me.PanelSTBottom.ResumeLayout(False)
        CType(Me.grdSearchTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSTTop.ResumeLayout(False)
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPreviewControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
