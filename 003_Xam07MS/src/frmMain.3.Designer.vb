Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'コードの変更は Windows フォーム デザイナを使用して行ってください。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuFile = New System.Windows.Forms.MenuItem
        Me.MenuFOpenPDF = New System.Windows.Forms.MenuItem
        Me.MenuFOpenWord = New System.Windows.Forms.MenuItem
        Me.MenuFOpenIchitaro = New System.Windows.Forms.MenuItem
        Me.MenuFOpenText = New System.Windows.Forms.MenuItem
        Me.MenuFOpenLib = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuExit = New System.Windows.Forms.MenuItem
        Me.MenuView = New System.Windows.Forms.MenuItem
        Me.MenuEOpenSound = New System.Windows.Forms.MenuItem
        Me.MenuEEditPDF = New System.Windows.Forms.MenuItem
        Me.MenuEEditText = New System.Windows.Forms.MenuItem
        Me.MenuEEditDoc = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.MenuESearchCommand = New System.Windows.Forms.MenuItem
        Me.MenuEPreView = New System.Windows.Forms.MenuItem
        Me.MenuEMaxMin = New System.Windows.Forms.MenuItem
        Me.MenuTool = New System.Windows.Forms.MenuItem
        Me.MenuTMakeTest = New System.Windows.Forms.MenuItem
        Me.MenuTAddTest = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuTInstData = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuTHistoryInp = New System.Windows.Forms.MenuItem
        Me.MenuTHistoryExp = New System.Windows.Forms.MenuItem
        Me.MenuTResultExp = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuTWebUpdate = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuTOption = New System.Windows.Forms.MenuItem
        Me.MenuHelp = New System.Windows.Forms.MenuItem
        Me.MenuHAtFirst = New System.Windows.Forms.MenuItem
        Me.MenuHTut = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuHPDFManual = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuHSupport = New System.Windows.Forms.MenuItem
        Me.MenuHUserPage = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuHUserRegist = New System.Windows.Forms.MenuItem
        Me.MenuHUserKey = New System.Windows.Forms.MenuItem
        Me.MenuHVersion = New System.Windows.Forms.MenuItem
        Me.PanelToolBar = New System.Windows.Forms.Panel
        Me.btnShowIchiranTable_ = New System.Windows.Forms.Button
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.PanelLeft = New System.Windows.Forms.Panel
        Me.PanelLeftBtm = New System.Windows.Forms.Panel
        Me.tvHistory = New System.Windows.Forms.TreeView
        Me.ContextMenu_TreeView = New System.Windows.Forms.ContextMenu
        Me.conMenuTrVw_Kakunou = New System.Windows.Forms.MenuItem
        Me.conMenuTrVw_DeleteNode = New System.Windows.Forms.MenuItem
        Me.conMenuTrVw_NameChg = New System.Windows.Forms.MenuItem
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.btnInpHistry = New System.Windows.Forms.Button
        Me.btnExpHistry = New System.Windows.Forms.Button
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.PanelHistoryControl = New System.Windows.Forms.Panel
        Me.btnHistoryControl = New System.Windows.Forms.Button
        Me.imgHistoryControl = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelLeftTop = New System.Windows.Forms.Panel
        Me.gboxListJunjo = New System.Windows.Forms.GroupBox
        Me.rdo50OnJun = New System.Windows.Forms.RadioButton
        Me.rdoHidukeJun = New System.Windows.Forms.RadioButton
        Me.cboFreeWord = New System.Windows.Forms.ComboBox
        Me.btnGo = New System.Windows.Forms.Button
        Me.TabCtrKensakuJoken = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.btnJKNendo2007 = New System.Windows.Forms.Button
        Me.btnJKNendo2006 = New System.Windows.Forms.Button
        Me.btnJKNendo2005 = New System.Windows.Forms.Button
        Me.btnJKNendo2000 = New System.Windows.Forms.Button
        Me.btnJKKousyuKouritu = New System.Windows.Forms.Button
        Me.btnJKMemoNasi = New System.Windows.Forms.Button
        Me.btnJKMemoAri = New System.Windows.Forms.Button
        Me.Label39 = New System.Windows.Forms.Label
        Me.btnJKKaitouNasi = New System.Windows.Forms.Button
        Me.btnJKKaitouAri = New System.Windows.Forms.Button
        Me.Label37 = New System.Windows.Forms.Label
        Me.btnJKHensyuNasi = New System.Windows.Forms.Button
        Me.btnJKHensyuAri = New System.Windows.Forms.Button
        Me.Label36 = New System.Windows.Forms.Label
        Me.btnJKKousyuCenter = New System.Windows.Forms.Button
        Me.btnJKKousyuKokuritu = New System.Windows.Forms.Button
        Me.btnJKKousyuSiritu = New System.Windows.Forms.Button
        Me.Label35 = New System.Windows.Forms.Label
        Me.btnJKNendo2001 = New System.Windows.Forms.Button
        Me.btnJKNendo2002 = New System.Windows.Forms.Button
        Me.btnJKNendo2003 = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.btnJKNendo2004 = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lblJKMondaiNaiyouNot = New System.Windows.Forms.Label
        Me.lblMondaiNaiyouTips = New System.Windows.Forms.Label
        Me.lboxJKSyoubunrui = New System.Windows.Forms.ListBox
        Me.lboxJKCyubunrui = New System.Windows.Forms.ListBox
        Me.lboxJKDaibunrui = New System.Windows.Forms.ListBox
        Me.btnJKMondaiNaiyou = New System.Windows.Forms.Button
        Me.lblSyoubunrui = New System.Windows.Forms.Label
        Me.lblCyubunrui = New System.Windows.Forms.Label
        Me.lblDaibunrui = New System.Windows.Forms.Label
        Me.GroupBoxSlctKamoku = New System.Windows.Forms.GroupBox
        Me.rdoKamoku_7 = New System.Windows.Forms.RadioButton
        Me.rdoKamoku_6 = New System.Windows.Forms.RadioButton
        Me.rdoKamoku_5 = New System.Windows.Forms.RadioButton
        Me.rdoKamoku_4 = New System.Windows.Forms.RadioButton
        Me.rdoKamoku_3 = New System.Windows.Forms.RadioButton
        Me.rdoKamoku_2 = New System.Windows.Forms.RadioButton
        Me.rdoKamoku_1 = New System.Windows.Forms.RadioButton
        Me.chkJKMondaiNaiyouNot = New System.Windows.Forms.CheckBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.lblJKNanidoNot = New System.Windows.Forms.Label
        Me.lboxJKNanido = New System.Windows.Forms.ListBox
        Me.chkJKNanidoNot = New System.Windows.Forms.CheckBox
        Me.btnJKNanido = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.lblJKKaitouNot = New System.Windows.Forms.Label
        Me.chkJKKaitouNot = New System.Windows.Forms.CheckBox
        Me.btnJKKaitou = New System.Windows.Forms.Button
        Me.lboxJKKaitou = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.btnJKKouki = New System.Windows.Forms.Button
        Me.btnJKZenki = New System.Windows.Forms.Button
        Me.btnJK_C = New System.Windows.Forms.Button
        Me.btnJK_B = New System.Windows.Forms.Button
        Me.btnJK_A = New System.Windows.Forms.Button
        Me.Label53 = New System.Windows.Forms.Label
        Me.btnJKMar = New System.Windows.Forms.Button
        Me.btnJKFeb = New System.Windows.Forms.Button
        Me.Label52 = New System.Windows.Forms.Label
        Me.btnJKJan = New System.Windows.Forms.Button
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.btnJKGakubu = New System.Windows.Forms.Button
        Me.cmbJKBunya = New System.Windows.Forms.ComboBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.cmbJKKeitou = New System.Windows.Forms.ComboBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.Label44 = New System.Windows.Forms.Label
        Me.cmbJKKana = New System.Windows.Forms.ComboBox
        Me.cmbJKKanaGyou = New System.Windows.Forms.ComboBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.btnJKDaigaku = New System.Windows.Forms.Button
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.btnTiiki = New System.Windows.Forms.Button
        Me.cmbJKTodoufuken = New System.Windows.Forms.ComboBox
        Me.cmbJKchiiki = New System.Windows.Forms.ComboBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.gboxKensakuTaisyou = New System.Windows.Forms.GroupBox
        Me.rdoBunrui = New System.Windows.Forms.RadioButton
        Me.rdoDaigaku = New System.Windows.Forms.RadioButton
        Me.rdoMondai = New System.Windows.Forms.RadioButton
        Me.rdoMemo = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.btnJKBack2 = New System.Windows.Forms.Button
        Me.btnClearJoken2 = New System.Windows.Forms.Button
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.splLeft = New System.Windows.Forms.Splitter
        Me.PanelRight = New System.Windows.Forms.Panel
        Me.PanelRightBtm = New System.Windows.Forms.Panel
        Me.btnSizeKaniHyouji = New System.Windows.Forms.Button
        Me.btnLockKaniHyouji = New System.Windows.Forms.Button
        Me.TabCtrPreview = New System.Windows.Forms.TabControl
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.btnLockBikou = New System.Windows.Forms.Button
        Me.txtBikou = New System.Windows.Forms.TextBox
        Me.lblBikou = New System.Windows.Forms.Label
        Me.lblMdsiBunrui4 = New System.Windows.Forms.Label
        Me.txtBunrui4 = New System.Windows.Forms.TextBox
        Me.txtBunrui8 = New System.Windows.Forms.TextBox
        Me.lblMdsiBunrui8 = New System.Windows.Forms.Label
        Me.lblMdsiBunrui7 = New System.Windows.Forms.Label
        Me.lblMdsiBunrui3 = New System.Windows.Forms.Label
        Me.txtBunrui3 = New System.Windows.Forms.TextBox
        Me.txtBunrui7 = New System.Windows.Forms.TextBox
        Me.txtBunrui2 = New System.Windows.Forms.TextBox
        Me.txtBunrui6 = New System.Windows.Forms.TextBox
        Me.lblMdsiBunrui6 = New System.Windows.Forms.Label
        Me.lblMdsiBunrui2 = New System.Windows.Forms.Label
        Me.txtBunrui1 = New System.Windows.Forms.TextBox
        Me.lblMdsiBunrui5 = New System.Windows.Forms.Label
        Me.lblMdsiBunrui1 = New System.Windows.Forms.Label
        Me.txtBunrui5 = New System.Windows.Forms.TextBox
        Me.txtKaitoHousiki = New System.Windows.Forms.TextBox
        Me.txtNanido = New System.Windows.Forms.TextBox
        Me.lblMdsiKaitou = New System.Windows.Forms.Label
        Me.lblMdsiNanido = New System.Windows.Forms.Label
        Me.txtGakubu = New System.Windows.Forms.TextBox
        Me.lblGakka = New System.Windows.Forms.Label
        Me.txtNittei = New System.Windows.Forms.TextBox
        Me.lblNittei = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.btnLockMemo = New System.Windows.Forms.Button
        Me.lblCopyright2 = New System.Windows.Forms.Label
        Me.txtMemo = New System.Windows.Forms.TextBox
        Me.lblMemo = New System.Windows.Forms.Label
        Me.txtKaniHyouji = New System.Windows.Forms.TextBox
        Me.txtPreTitle = New System.Windows.Forms.TextBox
        Me.lblTitleKanihyouji = New System.Windows.Forms.Label
        Me.PanelRightTop = New System.Windows.Forms.Panel
        Me.btnListenSound = New System.Windows.Forms.Button
        Me.btnDispPDF = New System.Windows.Forms.Button
        Me.btnDispText = New System.Windows.Forms.Button
        Me.btnDispWpAppAll = New System.Windows.Forms.Button
        Me.btnDispWpApp = New System.Windows.Forms.Button
        Me.btnDispWpAppAns = New System.Windows.Forms.Button
        Me.btnDispInfo = New System.Windows.Forms.Button
        Me.PanelMid = New System.Windows.Forms.Panel
        Me.PanelMidBtm = New System.Windows.Forms.Panel
        Me.dgWel = New System.Windows.Forms.DataGrid
        Me.ContextMenu_Tray = New System.Windows.Forms.ContextMenu
        Me.conMenuTray_TrayDel = New System.Windows.Forms.MenuItem
        Me.conMenuTray_PDF = New System.Windows.Forms.MenuItem
        Me.conMenuTray_Text = New System.Windows.Forms.MenuItem
        Me.conMenuTray_WpTan = New System.Windows.Forms.MenuItem
        Me.conMenuTray_WpAll = New System.Windows.Forms.MenuItem
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnUp = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnMakeTest = New System.Windows.Forms.Button
        Me.btnClearAll = New System.Windows.Forms.Button
        Me.txtDummy = New System.Windows.Forms.TextBox
        Me.splMidMid = New System.Windows.Forms.Splitter
        Me.PanelMidTop = New System.Windows.Forms.Panel
        Me.dgResult = New System.Windows.Forms.DataGrid
        Me.ContextMenu_Result = New System.Windows.Forms.ContextMenu
        Me.conMenuResult_TrayIn = New System.Windows.Forms.MenuItem
        Me.conMenuResult_CheckOn = New System.Windows.Forms.MenuItem
        Me.conMenuResult_CheckOff = New System.Windows.Forms.MenuItem
        Me.conMenuResult_PDF = New System.Windows.Forms.MenuItem
        Me.conMenuResult_Text = New System.Windows.Forms.MenuItem
        Me.conMenuResult_WpTan = New System.Windows.Forms.MenuItem
        Me.conMenuResult_WpAll = New System.Windows.Forms.MenuItem
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblMaxRecCount = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.txtRecCount = New System.Windows.Forms.TextBox
        Me.btnMovePre = New System.Windows.Forms.Button
        Me.btnMoveFirst = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnExpResult = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.btnPutTray = New System.Windows.Forms.Button
        Me.btnAllChecked = New System.Windows.Forms.Button
        Me.btnAllUnChecked = New System.Windows.Forms.Button
        Me.PanelSearchTreeBase = New System.Windows.Forms.Panel
        Me.PanelSTBottom = New System.Windows.Forms.Panel
        Me.grdSearchTree = New SearchTreeLib.SearchTree
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PanelSTTop = New System.Windows.Forms.Panel
        Me.btnJKBack = New System.Windows.Forms.Button
        Me.btnJKForward = New System.Windows.Forms.Button
        Me.btnClearJoken = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Timers.Timer
        Me.PanelPreviewControl = New System.Windows.Forms.Panel
        Me.btnPreviewControl = New System.Windows.Forms.Button
        Me.imgPreviewControl = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListenSound = New System.Windows.Forms.ImageList(Me.components)
        Me.imgShowPDF = New System.Windows.Forms.ImageList(Me.components)
        Me.imgShowText = New System.Windows.Forms.ImageList(Me.components)
        Me.imgShowWpAppAll = New System.Windows.Forms.ImageList(Me.components)
        Me.imgShowWpApp = New System.Windows.Forms.ImageList(Me.components)
        Me.imgShowWpAppAns = New System.Windows.Forms.ImageList(Me.components)
        Me.imgLockText = New System.Windows.Forms.ImageList(Me.components)
        Me.imgSizeKaniHyouji = New System.Windows.Forms.ImageList(Me.components)
        Me.imgShowInfo = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelToolBar.SuspendLayout()
        Me.PanelLeft.SuspendLayout()
        Me.PanelLeftBtm.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PanelHistoryControl.SuspendLayout()
        Me.PanelLeftTop.SuspendLayout()
        Me.gboxListJunjo.SuspendLayout()
        Me.TabCtrKensakuJoken.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBoxSlctKamoku.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.gboxKensakuTaisyou.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.PanelRight.SuspendLayout()
        Me.PanelRightBtm.SuspendLayout()
        Me.TabCtrPreview.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.PanelRightTop.SuspendLayout()
        Me.PanelMid.SuspendLayout()
        Me.PanelMidBtm.SuspendLayout()
        CType(Me.dgWel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.PanelMidTop.SuspendLayout()
        CType(Me.dgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PanelSearchTreeBase.SuspendLayout()
        Me.PanelSTBottom.SuspendLayout()
        CType(Me.grdSearchTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSTTop.SuspendLayout()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPreviewControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile, Me.MenuView, Me.MenuTool, Me.MenuHelp})
        '
        'MenuFile
        '
        Me.MenuFile.Index = 0
        Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFOpenPDF, Me.MenuFOpenWord, Me.MenuFOpenIchitaro, Me.MenuFOpenText, Me.MenuFOpenLib, Me.MenuItem29, Me.MenuExit})
        Me.MenuFile.Text = "ファイル(&F)"
        '
        'MenuFOpenPDF
        '
        Me.MenuFOpenPDF.Index = 0
        Me.MenuFOpenPDF.Text = "Xam2007PDFを開く(&P)"
        '
        'MenuFOpenWord
        '
        Me.MenuFOpenWord.Index = 1
        Me.MenuFOpenWord.Text = "Xam2007Wordを開く(&W)"
        '
        'MenuFOpenIchitaro
        '
        Me.MenuFOpenIchitaro.Index = 2
        Me.MenuFOpenIchitaro.Text = "Xam2007一太郎を開く(&I)"
        '
        'MenuFOpenText
        '
        Me.MenuFOpenText.Index = 3
        Me.MenuFOpenText.Text = "Xam2007ﾃｷｽﾄを開く(&T)"
        '
        'MenuFOpenLib
        '
        Me.MenuFOpenLib.Index = 4
        Me.MenuFOpenLib.Text = "Xam2007ﾗｲﾌﾞﾗﾘを開く(&L)"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 5
        Me.MenuItem29.Text = "-"
        '
        'MenuExit
        '
        Me.MenuExit.Index = 6
        Me.MenuExit.Text = "終了(&X)"
        '
        'MenuView
        '
        Me.MenuView.Index = 1
        Me.MenuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuEOpenSound, Me.MenuEEditPDF, Me.MenuEEditText, Me.MenuEEditDoc, Me.MenuItem31, Me.MenuESearchCommand, Me.MenuEPreView, Me.MenuEMaxMin})
        Me.MenuView.Text = "表示/編集(&E)"
        '
        'MenuEOpenSound
        '
        Me.MenuEOpenSound.Index = 0
        Me.MenuEOpenSound.Text = "サウンド再生(&M)"
        '
        'MenuEEditPDF
        '
        Me.MenuEEditPDF.Index = 1
        Me.MenuEEditPDF.Text = "PDF表示(&P)"
        '
        'MenuEEditText
        '
        Me.MenuEEditText.Index = 2
        Me.MenuEEditText.Text = "テキスト表示(&T)"
        '
        'MenuEEditDoc
        '
        Me.MenuEEditDoc.Index = 3
        Me.MenuEEditDoc.Text = "ワープロ全問表示(&E)"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 4
        Me.MenuItem31.Text = "-"
        '
        'MenuESearchCommand
        '
        Me.MenuESearchCommand.Index = 5
        Me.MenuESearchCommand.Text = "検索エリア(&S)"
        '
        'MenuEPreView
        '
        Me.MenuEPreView.Index = 6
        Me.MenuEPreView.Text = "プレビューエリア(&V)"
        '
        'MenuEMaxMin
        '
        Me.MenuEMaxMin.Index = 7
        Me.MenuEMaxMin.Text = "簡易表示拡大縮小(&D)"
        '
        'MenuTool
        '
        Me.MenuTool.Index = 2
        Me.MenuTool.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuTMakeTest, Me.MenuTAddTest, Me.MenuItem18, Me.MenuTInstData, Me.MenuItem2, Me.MenuTHistoryInp, Me.MenuTHistoryExp, Me.MenuTResultExp, Me.MenuItem20, Me.MenuTWebUpdate, Me.MenuItem3, Me.MenuTOption})
        Me.MenuTool.Text = "ツール(&T)"
        '
        'MenuTMakeTest
        '
        Me.MenuTMakeTest.Index = 0
        Me.MenuTMakeTest.Text = "テスト作成(&M)"
        '
        'MenuTAddTest
        '
        Me.MenuTAddTest.Index = 1
        Me.MenuTAddTest.Text = "テスト問題追加(&A)"
        Me.MenuTAddTest.Visible = False
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 2
        Me.MenuItem18.Text = "-"
        '
        'MenuTInstData
        '
        Me.MenuTInstData.Index = 3
        Me.MenuTInstData.Text = "問題データのインストール(&C)"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 4
        Me.MenuItem2.Text = "-"
        '
        'MenuTHistoryInp
        '
        Me.MenuTHistoryInp.Index = 5
        Me.MenuTHistoryInp.Text = "ヒストリーのインポート"
        '
        'MenuTHistoryExp
        '
        Me.MenuTHistoryExp.Index = 6
        Me.MenuTHistoryExp.Text = "ヒストリーのエクスポート"
        '
        'MenuTResultExp
        '
        Me.MenuTResultExp.Index = 7
        Me.MenuTResultExp.Text = "検索結果のエクスポート"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 8
        Me.MenuItem20.Text = "-"
        '
        'MenuTWebUpdate
        '
        Me.MenuTWebUpdate.Index = 9
        Me.MenuTWebUpdate.Text = "Webアップデート(&W)"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 10
        Me.MenuItem3.Text = "-"
        '
        'MenuTOption
        '
        Me.MenuTOption.Index = 11
        Me.MenuTOption.Text = "オプション(&O)"
        '
        'MenuHelp
        '
        Me.MenuHelp.Index = 3
        Me.MenuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuHAtFirst, Me.MenuHTut, Me.MenuItem24, Me.MenuHPDFManual, Me.MenuItem1, Me.MenuHSupport, Me.MenuHUserPage, Me.MenuItem26, Me.MenuHUserRegist, Me.MenuHUserKey, Me.MenuHVersion})
        Me.MenuHelp.Text = "ヘルプ(&H)"
        '
        'MenuHAtFirst
        '
        Me.MenuHAtFirst.Index = 0
        Me.MenuHAtFirst.Text = "はじめに(&F)"
        '
        'MenuHTut
        '
        Me.MenuHTut.Index = 1
        Me.MenuHTut.Text = "操作方法(&C)"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 2
        Me.MenuItem24.Text = "-"
        '
        'MenuHPDFManual
        '
        Me.MenuHPDFManual.Index = 3
        Me.MenuHPDFManual.Text = "PDFﾏﾆｭｱﾙ(&P)"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.Text = "-"
        '
        'MenuHSupport
        '
        Me.MenuHSupport.Index = 5
        Me.MenuHSupport.Text = "Xam2007サポート(&S)"
        '
        'MenuHUserPage
        '
        Me.MenuHUserPage.Index = 6
        Me.MenuHUserPage.Text = "ユーザーページ(&U)"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 7
        Me.MenuItem26.Text = "-"
        '
        'MenuHUserRegist
        '
        Me.MenuHUserRegist.Index = 8
        Me.MenuHUserRegist.Text = "ﾕｰｻﾞｰ登録(&R)"
        Me.MenuHUserRegist.Visible = False
        '
        'MenuHUserKey
        '
        Me.MenuHUserKey.Index = 9
        Me.MenuHUserKey.Text = "キー登録(&K)"
        '
        'MenuHVersion
        '
        Me.MenuHVersion.Index = 10
        Me.MenuHVersion.Text = "ﾊﾞｰｼﾞｮﾝ情報(&A)"
        '
        'PanelToolBar
        '
        Me.PanelToolBar.Controls.Add(Me.btnShowIchiranTable_)
        Me.PanelToolBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelToolBar.Location = New System.Drawing.Point(216, 5)
        Me.PanelToolBar.Name = "PanelToolBar"
        Me.PanelToolBar.Size = New System.Drawing.Size(800, 0)
        Me.PanelToolBar.TabIndex = 1
        Me.PanelToolBar.Visible = False
        '
        'btnShowIchiranTable_
        '
        Me.btnShowIchiranTable_.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnShowIchiranTable_.Location = New System.Drawing.Point(0, 0)
        Me.btnShowIchiranTable_.Name = "btnShowIchiranTable_"
        Me.btnShowIchiranTable_.Size = New System.Drawing.Size(88, 0)
        Me.btnShowIchiranTable_.TabIndex = 0
        Me.btnShowIchiranTable_.Text = "一覧表"
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Enabled = False
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1016, 5)
        Me.Splitter1.TabIndex = 0
        Me.Splitter1.TabStop = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 711)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1016, 14)
        Me.StatusBar1.TabIndex = 3
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.PanelLeftBtm)
        Me.PanelLeft.Controls.Add(Me.PanelLeftTop)
        Me.PanelLeft.Controls.Add(Me.Panel5)
        Me.PanelLeft.Controls.Add(Me.Splitter2)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Location = New System.Drawing.Point(0, 5)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(216, 706)
        Me.PanelLeft.TabIndex = 4
        '
        'PanelLeftBtm
        '
        Me.PanelLeftBtm.Controls.Add(Me.tvHistory)
        Me.PanelLeftBtm.Controls.Add(Me.Panel6)
        Me.PanelLeftBtm.Controls.Add(Me.PanelHistoryControl)
        Me.PanelLeftBtm.Location = New System.Drawing.Point(0, 632)
        Me.PanelLeftBtm.Name = "PanelLeftBtm"
        Me.PanelLeftBtm.Size = New System.Drawing.Size(216, 72)
        Me.PanelLeftBtm.TabIndex = 2
        '
        'tvHistory
        '
        Me.tvHistory.ContextMenu = Me.ContextMenu_TreeView
        Me.tvHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvHistory.HotTracking = True
        Me.tvHistory.ImageIndex = -1
        Me.tvHistory.Location = New System.Drawing.Point(0, 36)
        Me.tvHistory.Name = "tvHistory"
        Me.tvHistory.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("履歴", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("日付", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("コード/年度/大学"), New System.Windows.Forms.TreeNode("コード/年度/大学")}), New System.Windows.Forms.TreeNode("日付", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("コード/年度/大学"), New System.Windows.Forms.TreeNode("コード/年度/大学")})})})
        Me.tvHistory.Scrollable = False
        Me.tvHistory.SelectedImageIndex = -1
        Me.tvHistory.Size = New System.Drawing.Size(216, 36)
        Me.tvHistory.TabIndex = 2
        '
        'ContextMenu_TreeView
        '
        Me.ContextMenu_TreeView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.conMenuTrVw_Kakunou, Me.conMenuTrVw_DeleteNode, Me.conMenuTrVw_NameChg})
        '
        'conMenuTrVw_Kakunou
        '
        Me.conMenuTrVw_Kakunou.Index = 0
        Me.conMenuTrVw_Kakunou.Text = "テストトレイに格納(&E)"
        '
        'conMenuTrVw_DeleteNode
        '
        Me.conMenuTrVw_DeleteNode.Index = 1
        Me.conMenuTrVw_DeleteNode.Text = "削除(&D)"
        '
        'conMenuTrVw_NameChg
        '
        Me.conMenuTrVw_NameChg.Index = 2
        Me.conMenuTrVw_NameChg.Text = "名前を変更(&C)"
        '
        'Panel6
        '
        Me.Panel6.BackgroundImage = CType(resources.GetObject("Panel6.BackgroundImage"), System.Drawing.Image)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.btnInpHistry)
        Me.Panel6.Controls.Add(Me.btnExpHistry)
        Me.Panel6.Controls.Add(Me.PictureBox5)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 12)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(216, 24)
        Me.Panel6.TabIndex = 1
        '
        'btnInpHistry
        '
        Me.btnInpHistry.BackColor = System.Drawing.Color.Transparent
        Me.btnInpHistry.BackgroundImage = CType(resources.GetObject("btnInpHistry.BackgroundImage"), System.Drawing.Image)
        Me.btnInpHistry.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnInpHistry.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnInpHistry.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnInpHistry.ForeColor = System.Drawing.Color.Black
        Me.btnInpHistry.Location = New System.Drawing.Point(132, 0)
        Me.btnInpHistry.Name = "btnInpHistry"
        Me.btnInpHistry.Size = New System.Drawing.Size(40, 20)
        Me.btnInpHistry.TabIndex = 0
        '
        'btnExpHistry
        '
        Me.btnExpHistry.BackColor = System.Drawing.Color.Transparent
        Me.btnExpHistry.BackgroundImage = CType(resources.GetObject("btnExpHistry.BackgroundImage"), System.Drawing.Image)
        Me.btnExpHistry.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExpHistry.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnExpHistry.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnExpHistry.ForeColor = System.Drawing.Color.Black
        Me.btnExpHistry.Location = New System.Drawing.Point(172, 0)
        Me.btnExpHistry.Name = "btnExpHistry"
        Me.btnExpHistry.Size = New System.Drawing.Size(40, 20)
        Me.btnExpHistry.TabIndex = 1
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.BackgroundImage = CType(resources.GetObject("PictureBox5.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(8, 1)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(84, 18)
        Me.PictureBox5.TabIndex = 12
        Me.PictureBox5.TabStop = False
        '
        'PanelHistoryControl
        '
        Me.PanelHistoryControl.Controls.Add(Me.btnHistoryControl)
        Me.PanelHistoryControl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PanelHistoryControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHistoryControl.Location = New System.Drawing.Point(0, 0)
        Me.PanelHistoryControl.Name = "PanelHistoryControl"
        Me.PanelHistoryControl.Size = New System.Drawing.Size(216, 12)
        Me.PanelHistoryControl.TabIndex = 0
        '
        'btnHistoryControl
        '
        Me.btnHistoryControl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHistoryControl.ImageList = Me.imgHistoryControl
        Me.btnHistoryControl.Location = New System.Drawing.Point(82, 0)
        Me.btnHistoryControl.Name = "btnHistoryControl"
        Me.btnHistoryControl.Size = New System.Drawing.Size(51, 11)
        Me.btnHistoryControl.TabIndex = 0
        '
        'imgHistoryControl
        '
        Me.imgHistoryControl.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgHistoryControl.ImageSize = New System.Drawing.Size(50, 10)
        Me.imgHistoryControl.ImageStream = CType(resources.GetObject("imgHistoryControl.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgHistoryControl.TransparentColor = System.Drawing.Color.Transparent
        '
        'PanelLeftTop
        '
        Me.PanelLeftTop.BackgroundImage = CType(resources.GetObject("PanelLeftTop.BackgroundImage"), System.Drawing.Image)
        Me.PanelLeftTop.Controls.Add(Me.gboxListJunjo)
        Me.PanelLeftTop.Controls.Add(Me.cboFreeWord)
        Me.PanelLeftTop.Controls.Add(Me.btnGo)
        Me.PanelLeftTop.Controls.Add(Me.TabCtrKensakuJoken)
        Me.PanelLeftTop.Controls.Add(Me.gboxKensakuTaisyou)
        Me.PanelLeftTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelLeftTop.Location = New System.Drawing.Point(0, 25)
        Me.PanelLeftTop.Name = "PanelLeftTop"
        Me.PanelLeftTop.Size = New System.Drawing.Size(216, 599)
        Me.PanelLeftTop.TabIndex = 1
        '
        'gboxListJunjo
        '
        Me.gboxListJunjo.BackColor = System.Drawing.Color.Transparent
        Me.gboxListJunjo.Controls.Add(Me.rdo50OnJun)
        Me.gboxListJunjo.Controls.Add(Me.rdoHidukeJun)
        Me.gboxListJunjo.Location = New System.Drawing.Point(112, 32)
        Me.gboxListJunjo.Name = "gboxListJunjo"
        Me.gboxListJunjo.Size = New System.Drawing.Size(96, 88)
        Me.gboxListJunjo.TabIndex = 3
        Me.gboxListJunjo.TabStop = False
        Me.gboxListJunjo.Text = " リストの順序"
        '
        'rdo50OnJun
        '
        Me.rdo50OnJun.BackColor = System.Drawing.Color.Transparent
        Me.rdo50OnJun.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdo50OnJun.Location = New System.Drawing.Point(8, 56)
        Me.rdo50OnJun.Name = "rdo50OnJun"
        Me.rdo50OnJun.Size = New System.Drawing.Size(88, 16)
        Me.rdo50OnJun.TabIndex = 1
        Me.rdo50OnJun.Text = "五十音順"
        '
        'rdoHidukeJun
        '
        Me.rdoHidukeJun.BackColor = System.Drawing.Color.Transparent
        Me.rdoHidukeJun.Checked = True
        Me.rdoHidukeJun.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdoHidukeJun.Location = New System.Drawing.Point(8, 24)
        Me.rdoHidukeJun.Name = "rdoHidukeJun"
        Me.rdoHidukeJun.Size = New System.Drawing.Size(88, 16)
        Me.rdoHidukeJun.TabIndex = 0
        Me.rdoHidukeJun.TabStop = True
        Me.rdoHidukeJun.Text = "使用日時順"
        '
        'cboFreeWord
        '
        Me.cboFreeWord.Location = New System.Drawing.Point(8, 6)
        Me.cboFreeWord.MaxLength = 255
        Me.cboFreeWord.Name = "cboFreeWord"
        Me.cboFreeWord.Size = New System.Drawing.Size(160, 20)
        Me.cboFreeWord.TabIndex = 0
        '
        'btnGo
        '
        Me.btnGo.BackColor = System.Drawing.Color.Transparent
        Me.btnGo.BackgroundImage = CType(resources.GetObject("btnGo.BackgroundImage"), System.Drawing.Image)
        Me.btnGo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGo.Location = New System.Drawing.Point(176, 6)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(20, 20)
        Me.btnGo.TabIndex = 1
        '
        'TabCtrKensakuJoken
        '
        Me.TabCtrKensakuJoken.Controls.Add(Me.TabPage1)
        Me.TabCtrKensakuJoken.Controls.Add(Me.TabPage2)
        Me.TabCtrKensakuJoken.Controls.Add(Me.TabPage3)
        Me.TabCtrKensakuJoken.Controls.Add(Me.TabPage4)
        Me.TabCtrKensakuJoken.Controls.Add(Me.TabPage8)
        Me.TabCtrKensakuJoken.Controls.Add(Me.TabPage7)
        Me.TabCtrKensakuJoken.Controls.Add(Me.TabPage6)
        Me.TabCtrKensakuJoken.Controls.Add(Me.TabPage5)
        Me.TabCtrKensakuJoken.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TabCtrKensakuJoken.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TabCtrKensakuJoken.HotTrack = True
        Me.TabCtrKensakuJoken.ItemSize = New System.Drawing.Size(50, 22)
        Me.TabCtrKensakuJoken.Location = New System.Drawing.Point(0, 127)
        Me.TabCtrKensakuJoken.Multiline = True
        Me.TabCtrKensakuJoken.Name = "TabCtrKensakuJoken"
        Me.TabCtrKensakuJoken.SelectedIndex = 0
        Me.TabCtrKensakuJoken.Size = New System.Drawing.Size(216, 472)
        Me.TabCtrKensakuJoken.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabCtrKensakuJoken.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Gray
        Me.TabPage1.Controls.Add(Me.btnJKNendo2007)
        Me.TabPage1.Controls.Add(Me.btnJKNendo2006)
        Me.TabPage1.Controls.Add(Me.btnJKNendo2005)
        Me.TabPage1.Controls.Add(Me.btnJKNendo2000)
        Me.TabPage1.Controls.Add(Me.btnJKKousyuKouritu)
        Me.TabPage1.Controls.Add(Me.btnJKMemoNasi)
        Me.TabPage1.Controls.Add(Me.btnJKMemoAri)
        Me.TabPage1.Controls.Add(Me.Label39)
        Me.TabPage1.Controls.Add(Me.btnJKKaitouNasi)
        Me.TabPage1.Controls.Add(Me.btnJKKaitouAri)
        Me.TabPage1.Controls.Add(Me.Label37)
        Me.TabPage1.Controls.Add(Me.btnJKHensyuNasi)
        Me.TabPage1.Controls.Add(Me.btnJKHensyuAri)
        Me.TabPage1.Controls.Add(Me.Label36)
        Me.TabPage1.Controls.Add(Me.btnJKKousyuCenter)
        Me.TabPage1.Controls.Add(Me.btnJKKousyuKokuritu)
        Me.TabPage1.Controls.Add(Me.btnJKKousyuSiritu)
        Me.TabPage1.Controls.Add(Me.Label35)
        Me.TabPage1.Controls.Add(Me.btnJKNendo2001)
        Me.TabPage1.Controls.Add(Me.btnJKNendo2002)
        Me.TabPage1.Controls.Add(Me.btnJKNendo2003)
        Me.TabPage1.Controls.Add(Me.Label34)
        Me.TabPage1.Controls.Add(Me.btnJKNendo2004)
        Me.TabPage1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage1.Location = New System.Drawing.Point(4, 48)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(208, 420)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "  基本 "
        '
        'btnJKNendo2007
        '
        Me.btnJKNendo2007.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnJKNendo2007.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKNendo2007.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnJKNendo2007.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJKNendo2007.Location = New System.Drawing.Point(40, 16)
        Me.btnJKNendo2007.Name = "btnJKNendo2007"
        Me.btnJKNendo2007.Size = New System.Drawing.Size(72, 20)
        Me.btnJKNendo2007.TabIndex = 1
        Me.btnJKNendo2007.Text = "2007年"
        '
        'btnJKNendo2006
        '
        Me.btnJKNendo2006.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnJKNendo2006.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKNendo2006.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnJKNendo2006.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJKNendo2006.Location = New System.Drawing.Point(40, 36)
        Me.btnJKNendo2006.Name = "btnJKNendo2006"
        Me.btnJKNendo2006.Size = New System.Drawing.Size(72, 20)
        Me.btnJKNendo2006.TabIndex = 2
        Me.btnJKNendo2006.Text = "2006年"
        '
        'btnJKNendo2005
        '
        Me.btnJKNendo2005.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnJKNendo2005.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKNendo2005.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnJKNendo2005.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJKNendo2005.Location = New System.Drawing.Point(40, 56)
        Me.btnJKNendo2005.Name = "btnJKNendo2005"
        Me.btnJKNendo2005.Size = New System.Drawing.Size(72, 20)
        Me.btnJKNendo2005.TabIndex = 3
        Me.btnJKNendo2005.Text = "2005年"
        '
        'btnJKNendo2000
        '
        Me.btnJKNendo2000.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnJKNendo2000.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKNendo2000.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnJKNendo2000.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJKNendo2000.Location = New System.Drawing.Point(120, 76)
        Me.btnJKNendo2000.Name = "btnJKNendo2000"
        Me.btnJKNendo2000.Size = New System.Drawing.Size(72, 20)
        Me.btnJKNendo2000.TabIndex = 8
        Me.btnJKNendo2000.Text = "2000年"
        '
        'btnJKKousyuKouritu
        '
        Me.btnJKKousyuKouritu.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnJKKousyuKouritu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKKousyuKouritu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnJKKousyuKouritu.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJKKousyuKouritu.Location = New System.Drawing.Point(120, 128)
        Me.btnJKKousyuKouritu.Name = "btnJKKousyuKouritu"
        Me.btnJKKousyuKouritu.Size = New System.Drawing.Size(72, 20)
        Me.btnJKKousyuKouritu.TabIndex = 13
        Me.btnJKKousyuKouritu.Text = "公立"
        '
        'btnJKMemoNasi
        '
        Me.btnJKMemoNasi.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnJKMemoNasi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKMemoNasi.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnJKMemoNasi.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJKMemoNasi.Location = New System.Drawing.Point(120, 220)
        Me.btnJKMemoNasi.Name = "btnJKMemoNasi"
        Me.btnJKMemoNasi.Size = New System.Drawing.Size(72, 20)
        Me.btnJKMemoNasi.TabIndex = 22
        Me.btnJKMemoNasi.Text = "メモなし"
        '
        'btnJKMemoAri
        '
        Me.btnJKMemoAri.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnJKMemoAri.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKMemoAri.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnJKMemoAri.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJKMemoAri.Location = New System.Drawing.Point(40, 220)
        Me.btnJKMemoAri.Name = "btnJKMemoAri"
        Me.btnJKMemoAri.Size = New System.Drawing.Size(72, 20)
        Me.btnJKMemoAri.TabIndex = 21
        Me.btnJKMemoAri.Text = "メモあり"
        '
        'Label39
        '
        Me.Label39.ForeColor = System.Drawing.Color.White
        Me.Label39.Location = New System.Drawing.Point(8, 220)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(32, 32)
        Me.Label39.TabIndex = 20
        Me.Label39.Text = "メモ有無"
        '
        'btnJKKaitouNasi
        '
        Me.btnJKKaitouNasi.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnJKKaitouNasi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKKaitouNasi.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnJKKaitouNasi.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJKKaitouNasi.Location = New System.Drawing.Point(120, 188)
        Me.btnJKKaitouNasi.Name = "btnJKKaitouNasi"
        Me.btnJKKaitouNasi.Size = New System.Drawing.Size(72, 20)
        Me.btnJKKaitouNasi.TabIndex = 19
        Me.btnJKKaitouNasi.Text = "解答なし"
        '
        'btnJKKaitouAri
        '
        Me.btnJKKaitouAri.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnJKKaitouAri.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJKKaitouAri.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnJKKaitouAri.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJKKaitouAri.Location = New System.Drawing.Point(40, 188)
        Me.btnJKKaitouAri.Name = "btnJKKaitouAri"
        Me.btnJKKaitouAri.Size = New System.Drawing.Size(72, 20)
        Me.btnJKKaitouAri.TabIndex = 18
        Me.btnJKKaitouAri.Text = "解答あり"
        '
        'Label37
        '
        Me.Label37.ForeColor = System.Drawing.Color.White
        Me.Label37.Location = New System.Drawing.Point(8, 188)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

#End Region

End Class
