Option Strict On
Option Explicit On 
Imports System
Imports System.IO.File

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Every control here is declared WithEvents, so a Handles clause elsewhere in the class binds
    ''' to whatever object the field holds. Assigning a new control to a field moves those handlers
    ''' to it, and setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents conMenuResult_Text As System.Windows.Forms.MenuItem
    Friend WithEvents PanelMid As System.Windows.Forms.Panel
    Friend WithEvents splMidMid As System.Windows.Forms.Splitter
    Friend WithEvents PanelRight As System.Windows.Forms.Panel
    Friend WithEvents PanelMidBtm As System.Windows.Forms.Panel
    Friend WithEvents TabCtrKensakuJoken As System.Windows.Forms.TabControl
    Friend WithEvents PanelLeftBtm As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents PanelLeftTop As System.Windows.Forms.Panel
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents splLeft As System.Windows.Forms.Splitter
    Friend WithEvents PanelLeft As System.Windows.Forms.Panel
    ''' <summary>
    ''' StatusBar, MainMenu, MenuItem, ContextMenu and DataGrid are the older Windows Forms types,
    ''' not StatusStrip, MenuStrip, ContextMenuStrip or DataGridView. Their members and events
    ''' differ, so code written for the newer controls will not compile against these fields.
    ''' </summary>
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelToolBar As System.Windows.Forms.Panel
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents MenuTOption As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEPreView As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnShowIchiranTable_ As System.Windows.Forms.Button
    Friend WithEvents PanelRightBtm As System.Windows.Forms.Panel
    Friend WithEvents PanelRightTop As System.Windows.Forms.Panel
    ''' <summary>
    ''' One ToolTip component serves every control given a tip through SetToolTip, so changing a tip
    ''' means another SetToolTip call rather than another component.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnGo As System.Windows.Forms.Button
    ''' <summary>
    ''' Years are one button each, 2000 through 2007, declared out of order, so offering another
    ''' year means adding another button rather than changing a range.
    ''' </summary>
    Friend WithEvents btnJKNendo2001 As System.Windows.Forms.Button
    Friend WithEvents btnJKNendo2002 As System.Windows.Forms.Button
    Friend WithEvents btnJKNendo2003 As System.Windows.Forms.Button
    Friend WithEvents btnJKNendo2004 As System.Windows.Forms.Button
    ''' <summary>
    ''' The buttons come in Nasi and Ari pairs for Hensyu, Kaitou and Memo. Each of the six is its
    ''' own field, so a handler written for one button does not cover its partner.
    ''' </summary>
    Friend WithEvents btnJKKousyuCenter As System.Windows.Forms.Button
    Friend WithEvents btnJKKousyuKokuritu As System.Windows.Forms.Button
    Friend WithEvents btnJKKousyuSiritu As System.Windows.Forms.Button
    Friend WithEvents btnJKKousyuKouritu As System.Windows.Forms.Button
    Friend WithEvents btnJKHensyuNasi As System.Windows.Forms.Button
    Friend WithEvents btnJKHensyuAri As System.Windows.Forms.Button
    Friend WithEvents btnJKKaitouNasi As System.Windows.Forms.Button
    Friend WithEvents btnJKKaitouAri As System.Windows.Forms.Button
    Friend WithEvents btnJKMemoNasi As System.Windows.Forms.Button
    Friend WithEvents btnJKMemoAri As System.Windows.Forms.Button
    ''' <summary>
    ''' pv_iActiveGrid uses tpcNum.dpWel, value 1, for this grid and tpcNum.dpResults, value 0, for
    ''' dgResult.
    ''' </summary>
    Friend WithEvents dgWel As System.Windows.Forms.DataGrid
    Friend WithEvents txtDummy As System.Windows.Forms.TextBox
    Friend WithEvents txtPreTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblGakka As System.Windows.Forms.Label
    Friend WithEvents lblNittei As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui8 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui4 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui7 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui3 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui6 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui2 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui5 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiBunrui1 As System.Windows.Forms.Label
    Friend WithEvents lblMdsiKaitou As System.Windows.Forms.Label
    Friend WithEvents lblMdsiNanido As System.Windows.Forms.Label
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents btnJKNendo2000 As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dgResult As System.Windows.Forms.DataGrid
    Friend WithEvents btnClearAll As System.Windows.Forms.Button
    Friend WithEvents btnMakeTest As System.Windows.Forms.Button
    Friend WithEvents btnMoveFirst As System.Windows.Forms.Button
    Friend WithEvents btnMovePre As System.Windows.Forms.Button
    ''' <summary>
    ''' With Option Strict On, this box's Text is a String that must be converted explicitly, with
    ''' CInt or Integer.TryParse, before it serves as a record number. CInt throws on text that is
    ''' not a number, including an empty box.
    ''' </summary>
    Friend WithEvents txtRecCount As System.Windows.Forms.TextBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents lblMaxRecCount As System.Windows.Forms.Label
    Friend WithEvents btnPutTray As System.Windows.Forms.Button
    Friend WithEvents btnAllChecked As System.Windows.Forms.Button
    Friend WithEvents btnAllUnChecked As System.Windows.Forms.Button
    Friend WithEvents txtKaniHyouji As System.Windows.Forms.TextBox
    Friend WithEvents txtMemo As System.Windows.Forms.TextBox
    Friend WithEvents btnJKGakubu As System.Windows.Forms.Button
    Friend WithEvents btnJKMondaiNaiyou As System.Windows.Forms.Button
    Friend WithEvents btnJKDaigaku As System.Windows.Forms.Button
    Friend WithEvents btnTiiki As System.Windows.Forms.Button
    Friend WithEvents btnJKKouki As System.Windows.Forms.Button
    Friend WithEvents btnJKZenki As System.Windows.Forms.Button
    Friend WithEvents btnJK_C As System.Windows.Forms.Button
    Friend WithEvents btnJK_B As System.Windows.Forms.Button
    Friend WithEvents btnJK_A As System.Windows.Forms.Button
    Friend WithEvents btnJKMar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnJKFeb As System.Windows.Forms.Button
    Friend WithEvents btnJKJan As System.Windows.Forms.Button
    Friend WithEvents btnDispWpAppAll As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDispWpApp As System.Windows.Forms.Button
    Friend WithEvents btnDispText As System.Windows.Forms.Button
    Friend WithEvents btnDispPDF As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenu_TreeView As System.Windows.Forms.ContextMenu
    Friend WithEvents conMenuTrVw_Kakunou As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' If the box is left in the default DropDown style it accepts typed text. Text can then hold a
    ''' word that is not in Items, and SelectedIndex is then -1.
    ''' </summary>
    Friend WithEvents cboFreeWord As System.Windows.Forms.ComboBox
    Friend WithEvents rdoHidukeJun As System.Windows.Forms.RadioButton
    Friend WithEvents rdo50OnJun As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMondai As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMemo As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDaigaku As System.Windows.Forms.RadioButton
    Friend WithEvents cmbJKBunya As System.Windows.Forms.ComboBox
    Friend WithEvents cmbJKKeitou As System.Windows.Forms.ComboBox
    Friend WithEvents cmbJKKana As System.Windows.Forms.ComboBox
    Friend WithEvents cmbJKKanaGyou As System.Windows.Forms.ComboBox
    Friend WithEvents cmbJKTodoufuken As System.Windows.Forms.ComboBox
    Friend WithEvents cmbJKchiiki As System.Windows.Forms.ComboBox
    Friend WithEvents conMenuTrVw_DeleteNode As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuTrVw_NameChg As System.Windows.Forms.MenuItem
    Friend WithEvents lblTitleKanihyouji As System.Windows.Forms.Label
    Friend WithEvents gboxKensakuTaisyou As System.Windows.Forms.GroupBox
    Friend WithEvents gboxListJunjo As System.Windows.Forms.GroupBox
    Friend WithEvents MenuHVersion As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBoxSlctKamoku As System.Windows.Forms.GroupBox
    Friend WithEvents lblSyoubunrui As System.Windows.Forms.Label
    Friend WithEvents lblCyubunrui As System.Windows.Forms.Label
    Friend WithEvents lblDaibunrui As System.Windows.Forms.Label
    Friend WithEvents MenuFOpenPDF As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFOpenWord As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFOpenIchitaro As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFOpenText As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFOpenLib As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEEditPDF As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEEditText As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEEditDoc As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTool As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTMakeTest As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTAddTest As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTInstData As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHAtFirst As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHTut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHPDFManual As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHUserRegist As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ShowDialog on these dialogs returns DialogResult.OK only when the user confirms, and
    ''' FileName is meaningful only in that case.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuTHistoryExp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTHistoryInp As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Radio buttons with AutoCheck clear each other only when they share a parent container. These
    ''' seven act as a single choice only while they sit in the same container, whatever order they
    ''' are declared in.
    ''' </summary>
    Friend WithEvents rdoKamoku_7 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKamoku_6 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKamoku_5 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKamoku_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKamoku_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKamoku_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKamoku_1 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' System.Timers.Timer, not the Forms timer, so Elapsed is raised on a thread-pool thread
    ''' unless SynchronizingObject is set; a handler that touches controls needs that property or an
    ''' Invoke onto the UI thread.
    ''' </summary>
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents MenuHUserKey As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTWebUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents txtNittei As System.Windows.Forms.TextBox
    Friend WithEvents txtGakubu As System.Windows.Forms.TextBox
    Friend WithEvents txtNanido As System.Windows.Forms.TextBox
    Friend WithEvents txtKaitoHousiki As System.Windows.Forms.TextBox
    ''' <summary>
    ''' There are eight label fields, lblMdsiBunrui1 to 8, and eight text boxes, txtBunrui1 to 8.
    ''' Another category would need both a new label and a new box.
    ''' </summary>
    Friend WithEvents txtBunrui1 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui4 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui5 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui6 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui7 As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui8 As System.Windows.Forms.TextBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' According to pv_sWhichDragFrom, a drag that starts in this tree is marked "History", while
    ''' one from the result grid is marked "Result".
    ''' </summary>
    Friend WithEvents tvHistory As System.Windows.Forms.TreeView
    Friend WithEvents ContextMenu_Result As System.Windows.Forms.ContextMenu
    Friend WithEvents conMenuResult_TrayIn As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuResult_CheckOn As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuResult_CheckOff As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuResult_PDF As System.Windows.Forms.MenuItem
    Friend WithEvents PanelMidTop As System.Windows.Forms.Panel
    Friend WithEvents conMenuResult_WpTan As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuResult_WpAll As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu_Tray As System.Windows.Forms.ContextMenu
    Friend WithEvents conMenuTray_TrayDel As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuTray_PDF As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuTray_Text As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuTray_WpTan As System.Windows.Forms.MenuItem
    Friend WithEvents conMenuTray_WpAll As System.Windows.Forms.MenuItem
    Friend WithEvents lblBikou As System.Windows.Forms.Label
    Friend WithEvents txtBikou As System.Windows.Forms.TextBox
    Friend WithEvents PanelSearchTreeBase As System.Windows.Forms.Panel
    Friend WithEvents PanelPreviewControl As System.Windows.Forms.Panel
    Friend WithEvents btnPreviewControl As System.Windows.Forms.Button
    Friend WithEvents imgPreviewControl As System.Windows.Forms.ImageList
    Friend WithEvents PanelSTTop As System.Windows.Forms.Panel
    Friend WithEvents btnClearJoken As System.Windows.Forms.Button
    Friend WithEvents PanelSTBottom As System.Windows.Forms.Panel
    ''' <summary>
    ''' This control comes from SearchTreeLib rather than Windows Forms, so its members and events
    ''' are the ones that library defines.
    ''' </summary>
    Friend WithEvents grdSearchTree As SearchTreeLib.SearchTree
    Friend WithEvents btnJKBack As System.Windows.Forms.Button
    Friend WithEvents btnJKForward As System.Windows.Forms.Button
    Friend WithEvents MenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents TabCtrPreview As System.Windows.Forms.TabControl
    'メモ: Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

#End Region

    '=======================================================================
    '   共通定数
    '=======================================================================

#Region " 定数定義 "

    ''' <summary>
    ''' Both flags are compile-time constants, so switching either one needs a rebuild and cannot be
    ''' done from settings at run time.
    ''' </summary>
    Const DEBUG_INITSETUP As Boolean = False    'IDEデバッグのために必要
    ''' <summary>
    ''' Like every Const in this class that has no access modifier, this is Private to frmMain, so
    ''' no other form can read these switches.
    ''' </summary>
    Const DEBUG_SUCCEEDDB As Boolean = False

    '検索文字列...ツリーの解釈用
    '(検索文字列仕様参照)
    Const STR_TREEPAUSE As String = ">"
    ''' <summary>
    ''' These markers are used to interpret search-tree strings, the same kind of text pv_sNowJK
    ''' holds. Changing one changes how any such string already stored is read.
    ''' </summary>
    Const STR_TREENOTEND As String = ")"

    '"フリーで単語検索を行いました"の解釈用
    Const STR_TREEFREEEND As String = "]"

    '全レコードのTreeNodeのキー(ロード後の再クリック用)
    Const STR_ALLRECORDS As String = "全レコード"
    '全レコードのTreeNodeのキー
    Const STR_ALLRECORDSJK As String = ""

    '問題文、内容(メモ・備考)、分類の追加　項目幅
    Const APPEND_ITEMWIDTH As Integer = 5

    ''' <summary>
    ''' The value ends with a period and carries no extension of its own.
    ''' </summary>
    Const TMPL_PREVWP As String = "B5縦-無地."

    Const BUNRUI_NONE As String = "属性なし"

    ''' <summary>
    ''' The address is a compile-time constant, so pointing to a different page needs a rebuild.
    ''' </summary>
    Const URL_INFO As String = "https://www.publisher.example/user/xam2007/info.php"

#End Region

#Region " 宣言文 "

    ''' <summary>
    ''' This is Nothing until a frmStartUp instance is assigned, and using its members before then
    ''' throws NullReferenceException.
    ''' </summary>
    Private pv_frmStartUp As frmStartUp
    ''' <summary>
    ''' A String field starts as Nothing. VB's = comparison treats Nothing as equal to an empty
    ''' string, but Length or Substring on it throws, so code that reads this before any search has
    ''' run must allow for Nothing.
    ''' </summary>
    Private pv_sNowJK As String           '現在の検索ツリー条件 (トレイ行の検索条件列に記録)
    ''' <summary>
    ''' Integer fields start at 0, so until a width is stored this holds 0 rather than a real
    ''' preview width.
    ''' </summary>
    Private pv_iPreviewWidth As Integer       ' プレビューの幅

    ''' <summary>
    ''' Row and column are held as strings here, unlike the integer pair kept for the mouse-down
    ''' position.
    ''' </summary>
    Private pv_sDropDownRow As String
    Private pv_sDropDownCol As String

    'プレビュー領域 関連
    Private pv_bAllowDragDrop As Boolean
    ''' <summary>
    ''' Option Compare is not set here, so the default Binary comparison applies. "result" would not
    ''' match "Result", and the value must be written with exactly the case used where it is
    ''' checked.
    ''' </summary>
    Private pv_sWhichDragFrom As String   'ドラッグ元 ("Result"=検索結果グリッド / "History"=履歴ツリー)
    ''' <summary>
    ''' Row and column both default to 0, which is also the first row and column. A value of 0 alone
    ''' therefore cannot show whether a press has been recorded.
    ''' </summary>
    Private pv_iWelMouseDownRow As Integer        '押されたマウスがあるROW番号
    Private pv_iWelMouseDownCol As Integer        '押されたマウスがあるCOLUMN番号
    Private pv_sTvFullPath As String
    '検索ツリー 関連
    Private pv_TvnSelectedNode As TreeNode
    Private pv_TvnBeforeEditNode As TreeNode        '編集前のNODE
    ''' <summary>
    ''' tpcNum values are stored here as Integer, a widening conversion that Option Strict allows;
    ''' turning the value back into tpcNum needs CType. The start value 0 equals tpcNum.dpResults,
    ''' so before any assignment the result grid counts as active.
    ''' </summary>
    Private pv_iActiveGrid As Integer     '検索/一覧グリッドのActiveIndex
    ''' <summary>
    ''' Declared without bounds, so it is Nothing until an array is assigned; reading Length or an
    ''' element before then throws.
    ''' </summary>
    Private pv_sSTColumn() As String
    Private pv_iSTMouseDownCol As Integer

    '「 編集・解答 」データがあるかないか　有ると編集・データ用アイコンを表示
    Private pv_sHensyu_Exist As String
    ''' <summary>
    ''' These flags are kept as String rather than Boolean, so checks compare text, and like any
    ''' String field each starts as Nothing.
    ''' </summary>
    Private pv_sKaitou_Exist As String

    ''' <summary>
    ''' Columns are fixed positions, not names, so any change to the column order of the result data
    ''' must be mirrored in these two values.
    ''' </summary>
    Private Const pv_ciColumnFileID As Integer = 23
    Private Const pv_ciColumnDaimonID As Integer = 9

    ' pv_iActiveGrid の値: 検索結果グリッド(dgResult)とテスト問題グリッド(dgWel)
    Private Enum tpcNum
        ''' <summary>
        ''' The values are set explicitly, so comparisons against the Integer in pv_iActiveGrid keep
        ''' working even if the members are reordered.
        ''' </summary>
        dpResults = 0
        dpWel = 1
    End Enum

    ''' <summary>
    ''' Kept as a pair because both dgResult and dgWel have rows, so a row number alone does not say
    ''' which record was previewed last.
    ''' </summary>
    Private pv_grdPrevDataBef As DataGrid
    ''' <summary>
    ''' At start the grid is Nothing and the row is 0. The row means something only once
    ''' pv_grdPrevDataBef holds a grid.
    ''' </summary>
    Private pv_iPrevRowBef As Integer

    'プレビューエリア 表示/隠すTips関連
    Private Const TIPS_PREVSHOW As String = "プレビューエリアを閉じます"
    ''' <summary>
    ''' The SHOW text says the preview area will be closed and the HIDE text says it will be opened.
    ''' Each tip therefore names the action offered in its state: SHOW while the area is visible,
    ''' HIDE while it is hidden.
    ''' </summary>
    Private Const TIPS_PREVHIDE As String = "プレビューエリアを開きます"
    ''' <summary>
    ''' The same pattern applies here: the MAX text offers to put the display back, so it fits the
    ''' widened state, and the MIN text offers to widen it, so it fits the normal state.
    ''' </summary>
    Private Const TIPS_KANIMAX As String = "問題簡易表示を戻します"
    Private Const TIPS_KANIMIN As String = "問題簡易表示を広げます"
    ''' <summary>
    ''' Same rule for locking: the LOCK text offers to make the box writable, so it belongs to the
    ''' locked state, and UNLOCK to the writable one.
    ''' </summary>
    Private Const TIPS_BTNLOCK As String = "書き込み可能にします"
    Private Const TIPS_BTNUNLOCK As String = "書き込み不可にします"
    ''' <summary>
    ''' SRCHSHOW says the search area will be closed and SRCHHIDE says it will be opened, matching
    ''' the state-to-action pattern of the preview tips.
    ''' </summary>
    Private Const TIPS_SRCHSHOW As String = "検索エリアを閉じます"
    Private Const TIPS_SRCHHIDE As String = "検索エリアを開きます"

#End Region

End Class
