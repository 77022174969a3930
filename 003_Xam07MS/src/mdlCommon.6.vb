' Shows the saved environment settings on the options form, looks up a file number for a 大問 number
' in the database, pulls a URL out of text, and draws a small preview of how problems and answers
' are ordered on output. SetOption reads the shared strctMySubject settings and writes them into
' the form's controls through the references held in SET_OPTION. It also stores defaults back into
' strctMySubject when a value is missing. GetFileNo queries MainIndex joined to FileIndex and
' returns its result through ByRef arguments. GetURL and ViewOutputLayout work only on their own
' inputs.
Option Strict Off
Option Explicit On

Imports System
Imports System.Windows.Forms

Imports SearchTreeLib
Imports System.Data.OleDb

Partial Module mdlCommon

#Region "構造体宣言"
    '履歴構造体
    Structure HISTORYINDEX
        '宣言
        Dim iTestKey As Integer         '入試問題履歴のキー
        ''' <summary>
        ''' Holds one question-history record; iTestKey identifies the record, and the string fields
        ''' carry the display text for each column.
        ''' </summary>
        Dim iTestID As Integer          '試験ID
        Dim dateDate As Date

        Dim sFileNo As String           'ファイルNo
        Dim sNendoCode As String        '年度
        Dim sDaigakumei As String       '大学
        Dim sNitteiHoushiki As String   '方式
        Dim sGakubuGakka As String      '出題学部学科
        Dim iMondaiNo As Integer        '問題番号
        Dim sFindItems As String        '検索項目整理Ｖｅｒ2
        Dim sDaimonNo As String         '大問番号
        Dim sKousyuName As String       '校種
        Dim sPrefName As String         '都道府県
        Dim sSetName As String          'セット名
        ''' <summary>
        ''' Dynamic array with no size set here, so it stays Nothing until some code ReDims or
        ''' assigns it.
        ''' </summary>
        Dim sBunrui() As String         '問題分類
        Dim sMemo As String             '従来更新履歴／未対応状況
        Dim sFileID As String           'ファイルＩＤ
        Dim sErrMsg As String           'エラーメッセージ
        Dim sHenshu As String           '編修・改訂
        Dim sKaitou As String           '解答
        Dim sNannido As String          '難易度
        Dim sHoshiki As String          '方式
        Dim iDaimonID As Integer        '大問ＩＤ
        Dim sNyushiInfo As String       'プリントメモテキスト名
    End Structure
    ''' <summary>
    ''' One row of the update log; iPriority ranks how important each entry's text is.
    ''' </summary>
    Structure UPDATE_LOG
        '更新履歴１　ログ表構造体
        Dim iID As Integer              'ログインデックス
        Dim dDate As Date               '発行日
        Dim sFileName As String         'ファイル名
        Dim dUpdDate As Date            '更新日
        Dim sText As String             '更新ログテキスト
        Dim iPriority As Integer        '内容の優先度
    End Structure
    '環境設定構造体
    Structure SET_OPTION
        ''' <summary>
        ''' Every member holds a reference to a control on the options form, so SetOption writes
        ''' straight into that form rather than into a copy.
        ''' </summary>
        Dim rdoWord As System.Windows.Forms.RadioButton            'ﾜｰﾄﾞ
        Dim rdoIchitaro As System.Windows.Forms.RadioButton        '一太郎
        Dim lboxSelectFormat As System.Windows.Forms.ListBox       '選択ﾌｫｰﾏｯﾄ
        Dim rdoKougo As System.Windows.Forms.RadioButton           '講座配布
        Dim rdoBetubetu As System.Windows.Forms.RadioButton        '別々配布
        Dim rdoMondaiOnly As System.Windows.Forms.RadioButton      '問題のみ
        Dim rdoKaitouOnly As System.Windows.Forms.RadioButton      '解答のみ

        Dim chkHistory As System.Windows.Forms.CheckBox            '履歴をとる
        Dim chkOPutFileNo As System.Windows.Forms.CheckBox         '履歴保存オプション　ファイルNo
        Dim chkOPutNendo As System.Windows.Forms.CheckBox          '　年度
        Dim chkOPutNittei As System.Windows.Forms.CheckBox         '　入試方式
        Dim chkOPutMemo As System.Windows.Forms.CheckBox           '　メモ
        Dim chkOPutJoken As System.Windows.Forms.CheckBox          '　条件
        Dim chkOPutBunrui As System.Windows.Forms.CheckBox         '　分類
        Dim chkOPutBikou As System.Windows.Forms.CheckBox          '　備考
        ''' <summary>
        ''' Year check boxes; SetOption sets each one from the matching b20xx flag in SUBJECT.
        ''' </summary>
        Dim chk2007 As System.Windows.Forms.CheckBox               '2007
        Dim chk2006 As System.Windows.Forms.CheckBox               '2006
        Dim chk2005 As System.Windows.Forms.CheckBox               '2005
        Dim chk2004 As System.Windows.Forms.CheckBox               '2004
        Dim chk2003 As System.Windows.Forms.CheckBox               '2003
        Dim chk2002 As System.Windows.Forms.CheckBox               '2002
        Dim chk2001 As System.Windows.Forms.CheckBox               '2001
        Dim chk2000 As System.Windows.Forms.CheckBox               '2000

        Dim rdoPreDspON As System.Windows.Forms.RadioButton        '表示確認－し
        Dim rdoPreDspOFF As System.Windows.Forms.RadioButton       '　　　　－しない

        Dim rdoAuto As System.Windows.Forms.RadioButton            '登録モード自動
        Dim rdoManual As System.Windows.Forms.RadioButton          '　　　　　手動

        ''' <summary>
        ''' Per-year folder text boxes; SetOption fills them from sDataDir, where index 0 is 2000
        ''' and index 7 is 2007.
        ''' </summary>
        Dim txtDir2007 As System.Windows.Forms.TextBox             '作業フォルダ名
        Dim txtDir2006 As System.Windows.Forms.TextBox             '　　　　
        Dim txtDir2005 As System.Windows.Forms.TextBox             '　　　　
        Dim txtDir2004 As System.Windows.Forms.TextBox             '　　　　　　
        Dim txtDir2003 As System.Windows.Forms.TextBox             '　　　　　　
        Dim txtDir2002 As System.Windows.Forms.TextBox             '　　　　　　
        Dim txtDir2001 As System.Windows.Forms.TextBox             '　　　　　　
        Dim txtDir2000 As System.Windows.Forms.TextBox             '　　　　　　

        ''' <summary>
        ''' rdoUpdateAuto works together with one of the day, week or month buttons; SetOption picks
        ''' the period from iUpdateMode.
        ''' </summary>
        Dim rdoUpdateAuto As System.Windows.Forms.RadioButton      '更新モード自動
        Dim rdoUpdateDay As System.Windows.Forms.RadioButton       '　　　　　日毎
        Dim rdoUpdateWeek As System.Windows.Forms.RadioButton      '　　　　　週毎
        Dim rdoUpdateMonth As System.Windows.Forms.RadioButton     '　　　　　月毎
        Dim rdoUpdateManual As System.Windows.Forms.RadioButton    '　　　　　手動

        ''' <summary>
        ''' The three removal-mode radios and five file-type checks map, in this order, to the eight
        ''' flag characters of sUpdateFile.
        ''' </summary>
        Dim rdoUpdateFileAll As System.Windows.Forms.RadioButton   'ファイル更新時除去
        Dim rdoUpdateFileParts As System.Windows.Forms.RadioButton '　　　　一部除く
        Dim rdoUpdateFileManual As System.Windows.Forms.RadioButton '　　　　手動
        Dim chkUpdateFileWord As System.Windows.Forms.CheckBox     '　　ワード
        Dim chkUpdateFileIchitaro As System.Windows.Forms.CheckBox '　　一太郎
        Dim chkUpdateFilePDF As System.Windows.Forms.CheckBox      '　　ＰＤＦ
        Dim chkUpdateFileTXT As System.Windows.Forms.CheckBox      '　　テキスト
        Dim chkUpdateFileTXT0 As System.Windows.Forms.CheckBox     '　　テキスト０有り

    End Structure
    '科目情報構造体
    Structure SUBJECT
        ''' <summary>
        ''' Settings for the current subject; SetOption reads and updates them through the
        ''' module-level strctMySubject.
        ''' </summary>
        Dim sSubjectNameEN As String    '科目
        Dim sSubjectNameJP As String    '科目
        '---------
        Dim sInstallDirMain As String   'インストール先フォルダ
        Dim sInitInstallDir As String   'システムフォルダ初期値
        Dim sInitTempDir As String      '作業フォルダ初期値
        Dim sInitTempDrive As String    '作業フォルダのドライブ
        ''' <summary>
        ''' Needs at least eight elements before SetOption runs, because indices 0 to 7 are read
        ''' without a bounds check.
        ''' </summary>
        Dim sDataDir() As String        '年度ごとデータフォルダ
        Dim sSourceDir As String        '元データフォルダ
        Dim sDefTemplate As String      '既定テンプレート名称
        Dim sZenbunKensakuPreView As String '全文検索プレビュー[Normal,Other]
        Dim sInstallFlag As String      'インストールフラグ
        ''' <summary>
        ''' One flag per year; SetOption copies each flag unchanged onto the matching chk20xx box.
        ''' </summary>
        Dim b2007 As Boolean
        Dim b2006 As Boolean
        Dim b2005 As Boolean
        Dim b2004 As Boolean
        Dim b2003 As Boolean
        Dim b2002 As Boolean
        Dim b2001 As Boolean
        Dim b2000 As Boolean
        '----------------------
        Dim sTestMakeOption As String        '_Auto,_Manual
        Dim sTestMakeHistory As String      '_Yes,_No
        Dim iTestMakeOrder As Integer       '0:講座毎　１：別々　２：問題　３：解答
        ''' <summary>
        ''' Seven characters of "1" or "0", in the order FileNo, Nendo, Nittei, Memo, Joken, Bunrui,
        ''' Bikou; for example "0001110" checks Memo, Joken and Bunrui.
        ''' </summary>
        Dim sTestOutPutInfo As String       '0001110
        Dim sInitWpApp As String            '初期選択ﾜｰﾄﾞﾌﾟﾛｾｯｻ
        Dim sUserLevel As String            'easy / normal / admin
        ''' <summary>
        ''' Values 0 to 2 choose daily, weekly or monthly automatic updates; any value above 2 means
        ''' manual.
        ''' </summary>
        Dim iUpdateMode As Integer          '0:毎日　1:毎週　2:毎月　>:手動
        ''' <summary>
        ''' Read as eight "1"/"0" characters: All, Parts, Manual, Word, Ichitaro, PDF, TXT and TXT0.
        ''' </summary>
        Dim sUpdateFile As String           '1.All 2.一部 3.手動　|－|－|－|－|－|－|－|
        Dim sCompanyName As String          '組織名
        Dim sProductName As String          '製品名
        Dim sProductVersion As String       'バージョン
        Dim sUserName As String             '連絡先　名前
        Dim sUserID As String               '連絡先　ID
        Dim sRegKey As String               'レジストリキー
        Dim iInitTastuMode As Integer       '0:算用数字のブックマーク　1:漢数字のブックマーク
    End Structure
#End Region

#Region "定数宣言"

#End Region

#Region "変数宣言"
#End Region


    '---------------------------------------------------------------------------
    '概要：環境設定値を表示する
    '呼出：mnuFile_Option_Click
    '---------------------------------------------------------------------------
    Public Sub SetOption(ByRef strctSetOpt As SET_OPTION)
        Dim i As Integer                    'ループ変数
        ' Any exception, such as a flag string that is too short, jumps to the Catch, so the
        ' controls after the failing step keep their previous state.
        Try
            'インストール先フォルダ
            With strctSetOpt
                ' Only txtDir2007 is tested; the other seven text boxes are assumed to be present
                ' whenever it is.
                If Not IsNothing(.txtDir2007) Then
                    .txtDir2007.Text = strctMySubject.sDataDir(7)
                    .txtDir2006.Text = strctMySubject.sDataDir(6)
                    .txtDir2005.Text = strctMySubject.sDataDir(5)
                    .txtDir2004.Text = strctMySubject.sDataDir(4)
                    .txtDir2003.Text = strctMySubject.sDataDir(3)
                    .txtDir2002.Text = strctMySubject.sDataDir(2)
                    .txtDir2001.Text = strctMySubject.sDataDir(1)
                    .txtDir2000.Text = strctMySubject.sDataDir(0)
                End If
                '初期選択ﾜｰﾄﾞﾌﾟﾛｾｯｻ
                If Not IsNothing(strctMySubject.sInitWpApp) Then
                    ' The comparison ignores case, so "Ichitaro" and "ICHITARO" both select the
                    ' 一太郎 button.
                    If strctMySubject.sInitWpApp.ToLower = "ichitaro" Then
                        .rdoIchitaro.Checked = True
                    Else
                        .rdoWord.Checked = True
                    End If
                Else
                    .rdoWord.Checked = True
                End If
                ' Whatever the branch above chose, Word ends up checked and both word-processor
                ' buttons are disabled, so the user cannot change this choice here.
                .rdoWord.Checked = True
                .rdoIchitaro.Enabled = False
                .rdoWord.Enabled = False

                '登録モード
                If Not IsNothing(strctMySubject.sTestMakeOption) Then
                    If Not IsNothing(.rdoAuto) Then
                        ' "auto" in any case checks 自動; every other value checks 手動.
                        If strctMySubject.sTestMakeOption.ToLower = "auto" Then
                            .rdoAuto.Checked = True
                        Else
                            .rdoManual.Checked = True
                        End If
                    End If
                Else
                    ' A missing value is written back as "auto" without touching the radio
                    ' buttons.
                    strctMySubject.sTestMakeOption = "auto"
                End If
                'テンプレート
                SetPaperSizeList(.lboxSelectFormat, strctMySubject.sInitWpApp)
                strctSetOpt.lboxSelectFormat.SelectedIndex = 0
                If Not IsNothing(strctMySubject.sDefTemplate) Then
                    ' Selects the first list item equal to sDefTemplate; if none matches, index 0
                    ' from above stays selected.
                    For i = 0 To .lboxSelectFormat.Items.Count - 1
                        If strctMySubject.sDefTemplate = .lboxSelectFormat.Items(i) Then
                            .lboxSelectFormat.SelectedIndex = i
                            Exit For
                        End If
                    Next

                End If
                '作成順
                If Not IsNothing(strctMySubject.iTestMakeOrder) Then
                    ' 0 maps to 講座配布, 1 to 別々配布 and 2 to 問題のみ; every other value, such as 3 or -1,
                    ' checks 解答のみ.
                    If strctMySubject.iTestMakeOrder = 0 Then
                        .rdoKougo.Checked = True
                    ElseIf strctMySubject.iTestMakeOrder = 1 Then
                        .rdoBetubetu.Checked = True
                    ElseIf strctMySubject.iTestMakeOrder = 2 Then
                        .rdoMondaiOnly.Checked = True
                    Else
                        .rdoKaitouOnly.Checked = True
                    End If
                Else
                    .rdoKougo.Checked = True
                End If
                '履歴
                If Not IsNothing(strctMySubject.sTestMakeHistory) Then
                    ' Only "yes", ignoring case, turns history on, but a missing setting also
                    ' defaults to checked.
                    If strctMySubject.sTestMakeHistory.ToLower = "yes" Then
                        .chkHistory.Checked = True
                    Else
                        .chkHistory.Checked = False
                    End If
                Else
                    .chkHistory.Checked = True
                End If
                '出力オプション
                If Not IsNothing(strctMySubject.sTestOutPutInfo) Then
                    ' Each character position drives one check box; a string shorter than seven
                    ' characters makes Substring throw, and the Catch below reports it.
                    If strctMySubject.sTestOutPutInfo.Substring(0, 1) = "1" Then
                        .chkOPutFileNo.Checked = True
                    Else
                        .chkOPutFileNo.Checked = False
                    End If
                    If strctMySubject.sTestOutPutInfo.Substring(1, 1) = "1" Then
                        .chkOPutNendo.Checked = True
                    Else
                        .chkOPutNendo.Checked = False
                    End If
                    If strctMySubject.sTestOutPutInfo.Substring(2, 1) = "1" Then
                        .chkOPutNittei.Checked = True
                    Else
                        .chkOPutNittei.Checked = False
                    End If
                    If strctMySubject.sTestOutPutInfo.Substring(3, 1) = "1" Then
                        .chkOPutMemo.Checked = True
                    Else
                        .chkOPutMemo.Checked = False
                    End If
                    If strctMySubject.sTestOutPutInfo.Substring(4, 1) = "1" Then
                        .chkOPutJoken.Checked = True
                    Else
                        .chkOPutJoken.Checked = False
                    End If
                    If strctMySubject.sTestOutPutInfo.Substring(5, 1) = "1" Then
                        .chkOPutBunrui.Checked = True
                    Else
                        .chkOPutBunrui.Checked = False
                    End If
                    If strctMySubject.sTestOutPutInfo.Substring(6, 1) = "1" Then
                        .chkOPutBikou.Checked = True
                    Else
                        .chkOPutBikou.Checked = False
                    End If
                End If

                ' Copies each year flag straight onto its check box, True to checked and False to
                ' unchecked.
                If Not IsNothing(strctMySubject.b2007) Or Not IsNothing(strctMySubject.b2006) Or Not IsNothing(strctMySubject.b2005) _
                    Or Not IsNothing(strctMySubject.b2004) Or Not IsNothing(strctMySubject.b2003) Or Not IsNothing(strctMySubject.b2002) _
                    Or Not IsNothing(strctMySubject.b2001) Or Not IsNothing(strctMySubject.b2000) Then
                    If strctMySubject.b2007 Then
                        .chk2007.Checked = True
                    Else
                        .chk2007.Checked = False
                    End If
                    If strctMySubject.b2006 Then
                        .chk2006.Checked = True
                    Else
                        .chk2006.Checked = False
                    End If
                    If strctMySubject.b2005 Then
                        .chk2005.Checked = True
                    Else
                        .chk2005.Checked = False
                    End If
                    If strctMySubject.b2004 Then
                        .chk2004.Checked = True
                    Else
                        .chk2004.Checked = False
                    End If
                    If strctMySubject.b2003 Then
                        .chk2003.Checked = True
                    Else
                        .chk2003.Checked = False
                    End If
                    If strctMySubject.b2002 Then
                        .chk2002.Checked = True
                    Else
                        .chk2002.Checked = False
                    End If
                    If strctMySubject.b2001 Then
                        .chk2001.Checked = True
                    Else
                        .chk2001.Checked = False
                    End If
                    If strctMySubject.b2000 Then
                        .chk2000.Checked = True
                    Else
                        .chk2000.Checked = False
                    End If

                End If

                '全文検索プレビューパラメータ

                If Not IsNothing(strctMySubject.sZenbunKensakuPreView) Then
                    ' "normal", ignoring case, turns the preview on; every other non-null value
                    ' turns it off, and Nothing leaves both buttons as they were.
                    If strctMySubject.sZenbunKensakuPreView.ToLower = "normal" Then
                        .rdoPreDspON.Checked = True
                    Else
                        .rdoPreDspOFF.Checked = True
                    End If
                End If

                'データ更新
                If Not IsNothing(strctMySubject.iUpdateMode) Then
                    ' For example, 1 checks 自動 and 週毎; a negative value checks 自動 but matches no
                    ' Case, so no period button is set.
                    If strctMySubject.iUpdateMode > 2 Then
                        .rdoUpdateManual.Checked = True
                    Else
                        .rdoUpdateAuto.Checked = True
                        Select Case strctMySubject.iUpdateMode
                            Case 0
                                .rdoUpdateDay.Checked = True
                            Case 1
                                .rdoUpdateWeek.Checked = True
                            Case 2
                                .rdoUpdateMonth.Checked = True
                        End Select
                    End If
                End If
                'データ更新ファイルパラメータ
                If Not IsNothing(strctMySubject.sUpdateFile) Then
                    ' Each flag becomes a checked state directly; for example "10010100" checks
                    ' All, Word and PDF and clears the rest. The string needs at least eight
                    ' characters.
                    .rdoUpdateFileAll.Checked = strctMySubject.sUpdateFile.Substring(0, 1) = "1"
                    .rdoUpdateFileParts.Checked = strctMySubject.sUpdateFile.Substring(1, 1) = "1"
                    .rdoUpdateFileManual.Checked = strctMySubject.sUpdateFile.Substring(2, 1) = "1"
                    .chkUpdateFileWord.Checked = strctMySubject.sUpdateFile.Substring(3, 1) = "1"
                    .chkUpdateFileIchitaro.Checked = strctMySubject.sUpdateFile.Substring(4, 1) = "1"
                    .chkUpdateFilePDF.Checked = strctMySubject.sUpdateFile.Substring(5, 1) = "1"
                    .chkUpdateFileTXT.Checked = strctMySubject.sUpdateFile.Substring(6, 1) = "1"
                    .chkUpdateFileTXT0.Checked = strctMySubject.sUpdateFile.Substring(7, 1) = "1"
                End If

                '機能選択レベル
                If IsNothing(strctMySubject.sUserLevel) Then
                    ' Only fills in a default; no control on this form shows the level.
                    strctMySubject.sUserLevel = "normal"
                End If
            End With
        Catch ex As Exception
            ' Reports the failure and returns normally, so the caller goes on to show the form.
            MessageBox.Show("(SetOption)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, MSGTTL_ERR)
        End Try

    End Sub

    '---------------------------------------------------------------------------
    '概要：DaimonNo がMainIndexに登録されているかチェックする
    '入力：sDaimonNo, 
    '返値：エラーメッセージ　エラーなければ"" ,sFileNo
    '呼出：Tree_SelectedIndexChanged(sender As Object, e As  TreeViewEventArgs)
    '---------------------------------------------------------------------------
    Public Function GetFileNo(ByVal sDaimonNo As String, ByRef sFileNo As String, ByRef iDaimonID As Integer) As String
        ' The return value is empty on success and holds a message otherwise, while the results
        ' arrive through the ByRef sFileNo and iDaimonID.
        Dim dr As DataRow
        Dim ds As New DataSet("DS_FILENO")
        Dim cn As New OleDbConnection
        Dim dt As DataTable
        Dim da As OleDbDataAdapter
        Dim sSQL As String
        Dim iRecCount As Integer

        Try
            ' The connection is never opened here; OleDbDataAdapter.Fill opens a closed connection
            ' itself and closes it again when it finishes.
            cn.ConnectionString = CreateDBConnStr()
            'DaimonNo->Daimon(ファイルID)
            '               ファイルNo

            sSQL = "SELECT "
            ' The join links a 大問 in MainIndex to its file in FileIndex through FileID; only the
            ' first matching row is used.
            sSQL = sSQL & "FileIndex.FileNo,MainIndex.DaimonID "
            sSQL = sSQL & "FROM FileIndex,MainIndex "
            sSQL = sSQL & "WHERE MainIndex.DaimonNo=?"
            sSQL = sSQL & "  AND MainIndex.FileID=FileIndex.FileID"

            da = New OleDbDataAdapter(sSQL, cn)
            ' Appending "" turns a Nothing argument into an empty string, so the parameter always
            ' has a value.
            da.SelectCommand.Parameters.Add(New OleDbParameter("@DaimonNo", sDaimonNo & ""))
            ' Fills a table named DT_MAININDEX even though the columns come from both tables; the
            ' table is read back by that same name.
            da.Fill(ds, DT_MAININDEX)
            dt = ds.Tables(DT_MAININDEX)

            iRecCount = dt.Rows.Count
            If iRecCount > 0 Then
                dr = dt.Rows(0)
                ' With Option Strict Off, the row values are converted implicitly; a DBNull value
                ' here would throw and end up in the Catch.
                sFileNo = dr(0)
                iDaimonID = dr(1)
                ' For file numbers that start with H, G, F or E, the seventh character is replaced
                ' by a code made from iDaimonID.
                If (sFileNo.Substring(0, 1) = "H") Or (sFileNo.Substring(0, 1) = "G") Or (sFileNo.Substring(0, 1) = "F") _
                    Or (sFileNo.Substring(0, 1) = "E") Then
                    Dim str As String
                    ' IDs 0 to 9 become one digit; 10 and above become letters, so 10 gives "A"
                    ' and 12 gives "C".
                    If iDaimonID < 10 Then
                        str = iDaimonID
                    Else
                        str = Chr(65 + iDaimonID - 10)
                    End If
                    ' The number must have at least six characters; for example "H12345x" with
                    ' DaimonID 12 becomes "H12345C".
                    sFileNo = sFileNo.Substring(0, 6) & str
                End If
                ' sSQL is reused as the return value: empty means the lookup succeeded.
                sSQL = ""
            Else
                ' When no row matches, sFileNo and iDaimonID keep whatever values the caller
                ' passed in.
                sSQL = "該当するデータがありません"
            End If
            ' Skipped when an exception occurs, but since Fill manages the connection itself, it
            ' is already closed in that case too.
            cn.Close()
            GetFileNo = sSQL
        Catch ex As Exception
            ' Returns the error text in place of the result; the ByRef outputs may be partly
            ' updated.
            GetFileNo = Err.Description
        End Try
    End Function


    Public Function GetURL(ByVal sItem As String) As String
        Try
            Dim i, p, len As Integer

            '現在地から先頭のhttp://を捜す。
            i = sItem.IndexOf("http:")
            ' The search is case-sensitive, so "HTTP:" is not found; "https:" is not found either,
            ' because it does not contain "http:".
            If i = -1 Then
                Return ""
            End If
            '先頭を起点　http:を含む
            p = sItem.IndexOf(" ", i)
            ' When no space follows, the rest of the string is taken, so a URL at the end of a
            ' line still comes out whole.
            len = sItem.Length
            If p = -1 Then
                Return sItem.Substring(i, len - i)
            Else
                Return sItem.Substring(i, p - i)
            End If
        Catch ex As Exception
            ' After the message the function ends without a Return, so the caller gets Nothing
            ' rather than "".
            MessageBox.Show("(GetURL)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, MSGTTL_ERR)
        End Try
    End Function


    ''' <summary>
    ''' Layout 1 lists both problems and then both answers, 2 alternates problem and answer, 3 shows
    ''' problems only and 4 shows answers only; any other value leaves the box empty.
    ''' </summary>
    Sub ViewOutputLayout(ByRef rchLayout As RichTextBox, ByRef iLayout As Integer)
        ' A 4-point font shrinks the filler lines so that the bracketed headings stand out in the
        ' preview.
        Dim fntFont As New Font("ＭＳ Ｐゴシック", 4)
        With rchLayout
            ' Disabling the box and suspending layout while the text and formatting are rebuilt
            ' keeps partial states from being drawn.
            .SuspendLayout()
            .Enabled = False
            .Clear()
            .ForeColor = Color.FromName("WindowText")
            .BackColor = Color.White
            Select Case iLayout
                Case 1
                    ' Every heading and filler line starts and ends with a space, and the Select
                    ' offsets below depend on these exact strings.
                    .Text = " 【問題１】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 " _
                        & vbCrLf & " 【問題２】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 " _
                        & vbCrLf & " 【解答１】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 " _
                        & vbCrLf & " 【解答２】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 "
                    ' Find selects the matched heading, so the colour that follows applies only to
                    ' it: item 1 is blue and item 2 is red, for problems and answers alike.
                    .Find("【問題１】")
                    .SelectionColor = Color.Blue
                    .Find("【問題２】")
                    .SelectionColor = Color.Red
                    .Find("【解答１】")
                    .SelectionColor = Color.Blue
                    .Find("【解答２】")
                    .SelectionColor = Color.Red

                    ' The control stores each line break as one character, so each
                    ' heading-plus-filler block is 28 characters long; each Select(6 + 28k, 23)
                    ' runs from the space after one heading to the space before the next,
                    ' shrinking only the filler.
                    .Select(0, 1)
                    .SelectionFont = fntFont
                    .Select(6, 23)
                    .SelectionFont = fntFont
                    .Select(34, 23)
                    .SelectionFont = fntFont
                    .Select(62, 23)
                    .SelectionFont = fntFont
                    .Select(90, 23)
                    .SelectionFont = fntFont
                Case 2
                    ' Same text as layout 1 with the blocks reordered, so the same offsets still
                    ' fall on the filler lines.
                    .Text = " 【問題１】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 " _
                        & vbCrLf & " 【解答１】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 " _
                        & vbCrLf & " 【問題２】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 " _
                        & vbCrLf & " 【解答２】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 "
                    ' Colours follow the item number, not the position, so problem 1 and answer 1
                    ' share blue.
                    .Find("【問題１】")
                    .SelectionColor = Color.Blue
                    .Find("【解答１】")
                    .SelectionColor = Color.Blue
                    .Find("【問題２】")
                    .SelectionColor = Color.Red
                    .Find("【解答２】")
                    .SelectionColor = Color.Red

                    .Select(0, 1)
                    .SelectionFont = fntFont
                    .Select(6, 23)
                    .SelectionFont = fntFont
                    .Select(34, 23)
                    .SelectionFont = fntFont
                    .Select(62, 23)
                    .SelectionFont = fntFont
                    .Select(90, 23)
                    .SelectionFont = fntFont
                Case 3
                    ' Only two blocks are shown, so three font ranges are enough.
                    .Text = " 【問題１】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 " _
                    & vbCrLf & " 【問題２】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 "
                    .Find("【問題１】")
                    .SelectionColor = Color.Blue
                    .Find("【問題２】")
                    .SelectionColor = Color.Red
                    ' Same offsets as in the four-block layouts, ending at the second filler line.
                    .Select(0, 1)
                    .SelectionFont = fntFont
                    .Select(6, 23)
                    .SelectionFont = fntFont
                    .Select(34, 23)
                    .SelectionFont = fntFont

                Case 4
                    ' Headings of the same width as 【問題１】, so the same offsets still apply.
                    .Text = " 【解答１】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 " _
                    & vbCrLf & " 【解答２】 " & vbCrLf & " 〓 〓 〓 〓 〓 〓 〓 〓 〓 "
                    .Find("【解答１】")
                    .SelectionColor = Color.Blue
                    .Find("【解答２】")
                    .SelectionColor = Color.Red
                    .Select(0, 1)
                    .SelectionFont = fntFont
                    .Select(6, 23)
                    .SelectionFont = fntFont
                    .Select(34, 23)
                    .SelectionFont = fntFont
            End Select
            ' Clears the selection left by the last Select, so no text shows as highlighted once
            ' the box is enabled again.
            .Select(0, 0)
            .Enabled = True
            .ResumeLayout()
        End With

    End Sub

End Module
