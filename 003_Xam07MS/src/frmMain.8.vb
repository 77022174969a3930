' Handles the main window's menu and button commands: opening help pages, manuals and data files,
' exporting and importing history and search results as CSV, collecting the rows for the
' test-creation wizard, clearing the test tray, and filling the preview pane for the current
' search-result row. Many handlers read install and data folder paths from the shared
' strctMySubject settings, whose sDataDir array has one folder per index 0 to 7; a blank entry
' means that slot has no data set up. Test creation copies the checked tray rows into the shared
' pb_sTblLinkData array before the wizard opens, and the history tree is refreshed afterwards.
' Preview text comes from an OleDb query filtered by file ID and question ID.
Option Strict Off
Option Explicit On 

Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Diagnostics

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

#End Region


#Region " Private Methods "

    Private Sub MenuHUserRegist_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles MenuHUserRegist.Click
        'Help(ユーザー登録)
        Try
            Try
                Dim sHelp As String
                ' A backslash is added only when the install folder lacks a trailing one, so
                ' "C:\App\" and "C:\App" both give "C:\App\HtmlFiles\regist.htm".
                If Strings.Right(strctMySubject.sInstallDirMain, 1) = "\" Then
                    sHelp = strctMySubject.sInstallDirMain & "HtmlFiles\regist.htm"
                Else
                    sHelp = strctMySubject.sInstallDirMain & "\HtmlFiles\regist.htm"
                End If

                ' The page opens through its shell file association; any failure to start it, such
                ' as a missing file, is caught by the inner handler and shown as the not-found
                ' message.
                Process.Start(sHelp)

            Catch ex As Exception
                MessageBox.Show("regist.htmが見つかりません", "エラー")
            End Try
        Catch ex As Exception
            MessageBox.Show("(MenuHUserRegist_Click)" & _
                            "エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub MenuHUserKey_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles MenuHUserKey.Click
        'Help(使用期限更新キーの入力)
        Dim oFrmUsrRegist As New frmUsrRegist
        Try
            oFrmUsrRegist.ShowDialog()

            ' Runs once the dialog closes, however it was closed.
            Set_SubjectCode()
        Catch ex As Exception
            MessageBox.Show("(MenuHUserKey_Click)" & _
                            "エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub MenuHVersion_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles MenuHVersion.Click
        'ヘルプ(バージョン情報表示)
        Dim oFormVersion As New frmVersion
        oFormVersion.ShowDialog()
    End Sub

    Private Sub MenuTWebUpdate_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles MenuTWebUpdate.Click
        'ツール(Webアップデート)：オプションの更新タブと同じキー登録の確認の後、実行日時を記録する
        ' 起動時の自動チェック(IsWebUpdateExecute)で更新日になった時もここを呼ぶ。
        If Trim(strctMySubject.sUserID) = "" OrElse Trim(strctMySubject.sRegKey) = "" _
                OrElse mdlKeygen.Generate(strctMySubject.sUserID) <> strctMySubject.sRegKey Then
            ' Reached when the user ID or key is blank, or when the key differs from
            ' mdlKeygen.Generate for that user ID; nothing is recorded in that case.
            MessageBox.Show("キー登録が必要です。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The update time is recorded only after the key check above has passed.
        RecordWebUpdateTime()
    End Sub

    Private Sub MenuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExit.Click
        'ファイル(終了)
        Me.Close()
    End Sub

    Private Sub MenuTHistoryExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTHistoryExp.Click
        'ツール(履歴のエクスポート)
        Dim sRet As String
        SaveFileDialog1.Filter = "CSVファイル (*.csv)|*.csv"
        SaveFileDialog1.FileName = ""
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Export_His_CSV returns an empty string on success; any other text is an error message to
        ' show.
        sRet = Export_His_CSV(SaveFileDialog1.FileName)
        If sRet <> "" Then MessageBox.Show(sRet, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub MenuTHistoryInp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTHistoryInp.Click
        'ツール(履歴のインポート)
        Dim sRet As String
        OpenFileDialog1.Filter = "CSVファイル (*.csv)|*.csv"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Uses the same convention as the export: an empty return means success.
        sRet = Inport_His_CSV(OpenFileDialog1.FileName)
        If sRet <> "" Then MessageBox.Show(sRet, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ' Runs whether or not an error text came back, so the tree shows whatever history exists
        ' after the import attempt.
        SetHistoryTree()
    End Sub

    Private Sub MenuTResultExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTResultExp.Click
        'ツール(検索結果のエクスポート)：チェック列を除く全列を履歴と同じ文字コードのCSVに書く
        Dim oDataTable As DataTable
        Dim oRow As DataRow
        Dim SW As StreamWriter
        Dim i As Integer
        Try
            ' The grid's DataSource must be a DataSet holding a table named by DataMember; any
            ' other source throws and lands in the catch below.
            oDataTable = CType(dgResult.DataSource, DataSet).Tables(dgResult.DataMember)
            ' More than 1000 rows are refused with pb_csMsg_23 before the save dialog appears.
            If oDataTable.Rows.Count > 1000 Then
                MessageBox.Show(pb_csMsg_23, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            SaveFileDialog1.Filter = "CSVファイル (*.csv)|*.csv"
            SaveFileDialog1.FileName = ""
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

            ' Column 0 is skipped, so the array has Columns.Count - 1 slots; with 5 columns, slots
            ' 0 to 3 hold columns 1 to 4.
            Dim sItems(oDataTable.Columns.Count - 2) As String
            ' Encoding.Default writes in the system ANSI code page, and False overwrites an
            ' existing file.
            SW = New StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.Default)
            For i = 1 To oDataTable.Columns.Count - 1
                ' Header names are written unquoted, while data values below are always quoted.
                sItems(i - 1) = oDataTable.Columns(i).ColumnName
            Next
            SW.WriteLine(String.Join(",", sItems))
            For Each oRow In oDataTable.Rows
                For i = 1 To oDataTable.Columns.Count - 1
                    ' Each value is wrapped in quotes with inner quotes doubled, so ab"c is
                    ' written as "ab""c".
                    sItems(i - 1) = """" & Replace(oRow(i).ToString(), """", """""") & """"
                Next
                SW.WriteLine(String.Join(",", sItems))
            Next
            SW.Close()
        Catch ex As Exception
            MessageBox.Show("(MenuTResultExp_Click)エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub MenuFOpenPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFOpenPDF.Click
        ' Opens the chooser in the PDF subfolder of the newest set-up data folder and opens the
        ' pick through its file association.
        OpenMenuFile(GetNewestDataDir() & "\PDF\", "PDFファイル (*.pdf)|*.pdf", "")
    End Sub

    Private Sub MenuFOpenWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFOpenWord.Click
        OpenMenuFile(GetNewestDataDir() & "\Word\", "Wordファイル (*.doc)|*.doc", "Word")
    End Sub

    Private Sub MenuFOpenIchitaro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFOpenIchitaro.Click
        OpenMenuFile(GetNewestDataDir() & "\Ichitaro\", "一太郎ファイル (*.jtd)|*.jtd", "Ichitaro")
    End Sub

    Private Sub MenuFOpenText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFOpenText.Click
        OpenMenuFile(GetNewestDataDir() & "\TXT\", "テキストファイル (*.txt)|*.txt", "")
    End Sub

    Private Sub MenuFOpenLib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFOpenLib.Click
        'ライブラリ(テンプレート)はワープロ設定のアプリケーションで開く
        If strctMySubject.sInitWpApp.ToLower = "word" Then
            ' Only a setting equal to "word", in any letter case, selects Word templates; any
            ' other value, including an empty one, uses the Ichitaro branch.
            OpenMenuFile(strctMySubject.sInitTempDir & "\Word\", "Wordテンプレート (*.dot)|*.dot", "Word")
        Else
            OpenMenuFile(strctMySubject.sInitTempDir & "\Ichitaro\", "一太郎テンプレート (*.jtt)|*.jtt", "Ichitaro")
        End If
    End Sub

    ''' <summary>
    ''' セットアップされている最新年度のデータフォルダ（無ければ ""）
    ''' </summary>
    Private Function GetNewestDataDir() As String
        Dim i As Integer
        ' Scans from index 7 down to 0 and returns the first non-blank entry; if only slots 3 and
        ' 5 are set, sDataDir(5) is returned. Whitespace-only entries count as blank, but the
        ' value is returned untrimmed.
        For i = 7 To 0 Step -1
            If Trim(strctMySubject.sDataDir(i)) <> "" Then Return strctMySubject.sDataDir(i)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' ファイルを選ばせて開く。sApp が "Word" なら Word、"Ichitaro" なら一太郎、"" なら関連付けで開く。
    ''' </summary>
    Private Sub OpenMenuFile(ByVal sInitDir As String, ByVal sFilter As String, ByVal sApp As String)
        ' Declared as Object so the Word and Ichitaro automation calls bind late, which Option
        ' Strict Off allows.
        Dim wkApp As Object
        Try
            OpenFileDialog1.InitialDirectory = sInitDir
            OpenFileDialog1.Filter = sFilter
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' An empty sApp opens the file through its shell association and returns without
            ' creating any automation object.
            If sApp = "" Then
                Process.Start(OpenFileDialog1.FileName)
                Exit Sub
            ElseIf sApp = "Word" Then
                ' Starts Word through COM automation and opens the chosen document in it.
                wkApp = CreateObject("Word.Application")
                wkApp.Documents.Open(OpenFileDialog1.FileName)
            Else
                ' Any sApp other than "" or "Word" goes to this branch.
                wkApp = CreateObject("JXW.Application")
                ' Only the file name and the eighth positional argument are supplied; the others
                ' keep their defaults.
                wkApp.Documents.Open(OpenFileDialog1.FileName, , , , , , , 3)
            End If
            ' The application is made visible only after the document has opened; the code makes
            ' no quit call, so the window stays with the user.
            wkApp.Visible = True
            wkApp = Nothing
        Catch ex As Exception
            MessageBox.Show("(OpenMenuFile)エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub MenuTInstData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTInstData.Click
        'ツール(問題データのインストール)：メニューのインストールボタンと同じコピーツールを起動する
        Try
            ' A failure to start the tool only shows the not-found message.
            Process.Start(strctMySubject.sInstallDirMain & "\XamCopyTool.exe")
        Catch ex As Exception
            MessageBox.Show("コピーツールが見つかりません", "エラー")
        End Try
    End Sub

    Private Sub MenuHAtFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHAtFirst.Click
        ' No backslash is inserted here, so this path is correct only when sInstallDirMain ends
        ' with a separator.
        StartHelpFile(strctMySubject.sInstallDirMain & "HtmlFiles\index.htm", "ファイル(index.htm)が見つかりません")
    End Sub

    Private Sub MenuHTut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHTut.Click
        StartHelpFile(strctMySubject.sInstallDirMain & "HtmlFiles\tutorial\index.htm", "ファイル(index.htm)が見つかりません")
    End Sub

    Private Sub MenuHPDFManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHPDFManual.Click
        StartHelpFile(strctMySubject.sInstallDirMain & "\ManualXam07.pdf", "マニュアルファイル(ManualXam07.pdf)が見つかりません")
    End Sub

    Private Sub MenuHSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHSupport.Click
        ' An empty message skips the file-existence check, which would not work on a web address.
        StartHelpFile("https://www.xam-support.example/", "")
    End Sub

    Private Sub MenuHUserPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHUserPage.Click
        StartHelpFile(URL_INFO, "")
    End Sub

    ''' <summary>
    ''' ヘルプのファイル・ページを開く。sMsg はファイルが無い時のメッセージ（URLは ""）。
    ''' </summary>
    Private Sub StartHelpFile(ByVal sFile As String, ByVal sMsg As String)
        Try
            ' Dir returns "" for a path that does not exist; AndAlso keeps Dir from being called
            ' at all when sMsg is empty.
            If sMsg <> "" AndAlso Dir(sFile) = "" Then
                MsgBox(sMsg)
                Exit Sub
            End If
            Process.Start(sFile)
        Catch ex As Exception
            MessageBox.Show("エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    Private Sub DelFocus()
        'フォーカスをはずす
        txtDummy.Focus()
        ' Pumping messages lets the focus change take effect before the caller continues.
        Application.DoEvents()
    End Sub

    Private Sub btnMakeTest_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btnMakeTest.Click, MenuTMakeTest.Click
        'テスト作成ボタン処理（複数）
        Call PlaySound("Type.wav")

        ' Handles both the toolbar button and the menu item through the same path.
        OpenMakeTest()
    End Sub

    Private Sub OpenMakeTest()
        '複数テストの作成の場合

        'テスト作成フォームを開く処理
        Dim oFrmMakeTestWiz As New frmMakeTestWiz

        ' The tray grid's DataSource is assumed to be a DataSet and is converted implicitly under
        ' Option Strict Off.
        Dim oDataSet As DataSet = dgWel.DataSource '全カラム
        Dim oDataTbl As DataTable = oDataSet.Tables(dgWel.DataMember)

        ' Moving focus off the grid and pumping messages lets any pending checkbox edit end before
        ' the check column is read.
        Me.ActiveControl = txtDummy
        Application.DoEvents()

        'Welからチェックされているデータを取り出し
        Dim iChkCount As Integer
        Dim iCount As Integer
        Dim i, j As Integer
        ' A tray with no rows stops here with a message, before any check is counted.
        iCount = Me.GetMaxRow(dgWel)
        If iCount = 0 Then
            MsgBox("作成する問題をテストトレイに追加してください", MsgBoxStyle.Exclamation, "エラー")
            Exit Sub
        End If

        ' チェックされているデータを数える
        iChkCount = 0
        For i = 0 To iCount - 1
            ' Column 0 holds each row's check flag.
            If oDataTbl.Rows(i).Item(0) = True Then
                iChkCount = iChkCount + 1
            End If
        Next

        If iChkCount = 0 Then
            MsgBox("チェックが１つもつけられていません", MsgBoxStyle.Exclamation, "エラー")
            Exit Sub
        ElseIf iChkCount > 20 Then '100から変更 Nov26,2007
            MsgBox("１度にテスト作成できるのは２０までです", MsgBoxStyle.Exclamation, "エラー")
            Exit Sub
        Else
            ' Rows equal the checked count; the column upper bound is UBound(pb_sMappingNameTbl1)
            ' - 1, so with mapping indices 0 to 5 the array gets columns 0 to 4 for tray columns 1
            ' to 5.
            ReDim pb_sTblLinkData(iChkCount - 1, UBound(pb_sMappingNameTbl1) - 1)
        End If

        iChkCount = 0
        For i = 0 To iCount - 1
            ' LBound of a VB.NET array is 0, so this reads the same check column as the counting
            ' loop.
            If oDataTbl.Rows(i).Item(LBound(pb_sMappingNameTbl1)) = True Then
                For j = LBound(pb_sTblLinkData, 2) To UBound(pb_sTblLinkData, 2)
                    ' Column j of the array takes tray column j + 1, skipping the check flag;
                    ' appending "" turns each value, including DBNull, into a string.
                    pb_sTblLinkData(iChkCount, j) = oDataTbl.Rows(i).Item(j + 1) & ""
                Next
                iChkCount = iChkCount + 1
            End If
        Next

        ' The wizard reads pb_sTblLinkData, so the array must be filled before this call.
        oFrmMakeTestWiz.ShowDialog()

        ' Refreshes the history tree after the wizard closes, however it was closed.
        SetHistoryTree()
    End Sub

    Private Sub btnClearAll_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btnClearAll.Click
        'トレイ内全削除ボタン
        Dim aDataSet As New DataSet("データセット２")
        Dim oTable1 As DataTable
        Dim i, iCount As Integer

        iCount = Me.GetMaxRow(dgWel)

        ' An empty tray returns at once, without the sound or the confirmation prompt.
        If iCount < 1 Then
            Exit Sub
        End If

        Me.ActiveControl = txtDummy
        Application.DoEvents()

        Try
            Call PlaySound("Click4.wav")

            If MsgBoxResult.No = _
                MsgBox("トレイにある問題を削除しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "確認") Then
                Exit Sub
            End If

            ' The tray is cleared by binding a new empty table with the same column names, not by
            ' deleting rows: column 0 is Boolean for the check box and every other column is a
            ' string.
            oTable1 = aDataSet.Tables.Add("t_Wel")

            For i = LBound(pb_sMappingNameTbl1) To UBound(pb_sMappingNameTbl1)
                If i = 0 Then
                    oTable1.Columns.Add(pb_sMappingNameTbl1(i), Type.GetType("System.Boolean"))
                Else
                    oTable1.Columns.Add(pb_sMappingNameTbl1(i), Type.GetType("System.String"))
                End If
            Next

            dgWel.SetDataBinding(aDataSet, "t_Wel")

            'Bind後、一旦トレイ側にしてから結果グリッドをアクティブに切り替える
            pv_iActiveGrid = tpcNum.dpWel
            Me.grdResultActive()

        Catch ex As Exception
            MessageBox.Show("frmMain:btnClearAll_Click：" & Err.Number & vbCrLf & _
                            Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub MenuESearchCommand_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles MenuESearchCommand.Click
        ControlHistory()
    End Sub

    Private Sub MenuEPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuEPreView.Click
        ControlPreview()

    End Sub

    Private Sub MenuEMaxMin_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles MenuEMaxMin.Click
        ' Layout is suspended during the toggle; ResumeLayout sits after the Try block, so it runs
        ' even when an error is shown.
        Me.SuspendLayout()
        Try
            TabCtrPreview.Visible = Not TabCtrPreview.Visible
            ' Must follow the visibility toggle so the area is sized for the new state.
            ResizePreviewArea()

            With btnSizeKaniHyouji
                If TabCtrPreview.Visible Then
                    ' Image 1 and the TIPS_KANIMIN tip go with a visible preview; image 0 and
                    ' TIPS_KANIMAX go with a hidden one.
                    .BackgroundImage = imgSizeKaniHyouji.Images(1)
                    ToolTip1.SetToolTip(btnSizeKaniHyouji, TIPS_KANIMIN)
                Else
                    '縮小時
                    .BackgroundImage = imgSizeKaniHyouji.Images(0)
                    ToolTip1.SetToolTip(btnSizeKaniHyouji, TIPS_KANIMAX)
                End If
            End With

        Catch ex As Exception
            MessageBox.Show("frmMain:MenuEMaxMin_Click：" & Err.Number & vbCrLf & _
                            Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.ResumeLayout()
    End Sub

    Private Sub ClearPreview()
        'プレビューをクリア
        txtPreTitle.Text = ""
        txtKaniHyouji.Text = ""
        txtNittei.Text = ""
        txtGakubu.Text = ""
        txtNanido.Text = ""
        txtKaitoHousiki.Text = ""
        txtBunrui1.Text = ""
        txtBunrui2.Text = ""
        txtBunrui3.Text = ""
        txtBunrui4.Text = ""
        txtBunrui5.Text = ""
        txtBunrui6.Text = ""
        txtBunrui7.Text = ""
        txtBunrui8.Text = ""
        txtBikou.Text = ""
        txtMemo.Text = ""
    End Sub

    Private Sub DispPreView(ByVal iFileID As Integer, _
                                ByVal iDaimonID As Integer)

        Dim oDataTbl As DataTable
        Dim oDataRow As DataRow
        Dim oDataSet As New DataSet("ds_PreView")
        Dim objCnct As New System.Data.OleDb.OleDbConnection()
        Dim sSQL As String

        Try
            ' Clearing first ensures no old values remain when the query returns no row or fails.
            Call ClearPreview()

            objCnct.ConnectionString = CreateDBConnStr()

            'SQL 生成
            sSQL = "SELECT "
            ' The select-list order fixes the item indexes used below: 0 question number, 1 to 4
            ' schedule, faculty, difficulty and answer format, 5 to 12 the eight categories, 13
            ' memo, 14 NyushiInfo (not displayed), 15 exam text, 16 extra memo, 17 UnivName.
            sSQL = sSQL & "MainIndex.DaimonNo,"
            sSQL = sSQL & "FileIndex.NitteiInfo,"
            sSQL = sSQL & "FileIndex.GakubuInfo,"
            sSQL = sSQL & "NanidoIndex.NanidoName,"
            sSQL = sSQL & "KaihouIndex.KaihouName,"
            sSQL = sSQL & "BunruiIndex.BunruiName,"          '大分類１
            sSQL = sSQL & "BunruiIndex_1.BunruiName,"        '大分類２
            sSQL = sSQL & "BunruiIndex_2.BunruiName,"       '大分類３
            sSQL = sSQL & "BunruiIndex_3.BunruiName,"       '大分類４
            sSQL = sSQL & "BunruiIndex_4.BunruiName,"       '大分類５
            sSQL = sSQL & "BunruiIndex_5.BunruiName,"       '大分類６
            sSQL = sSQL & "BunruiIndex_6.BunruiName,"       '大分類７
            sSQL = sSQL & "BunruiIndex_7.BunruiName,"       '大分類８
            sSQL = sSQL & "MainIndex.MainMemo,"
            sSQL = sSQL & "FileIndex.NyushiInfo,"
            sSQL = sSQL & "MainIndex.ExamText,"
            sSQL = sSQL & "MainIndex.ExtraMemo,"
            sSQL = sSQL & "UnivName "

            sSQL = sSQL & "FROM preView "
            ' Both IDs are Integer parameters, so only numbers are concatenated into the SQL text.
            sSQL = sSQL & "WHERE MainIndex.FileID=" & iFileID
            sSQL = sSQL & "  AND MainIndex.DaimonID=" & iDaimonID

            Dim oDataAdapter As System.Data.OleDb.OleDbDataAdapter = _
                    New System.Data.OleDb.OleDbDataAdapter(sSQL, objCnct)

            ' Fill opens and closes the connection itself when it is not already open.
            oDataAdapter.Fill(oDataSet, "t_PreView")
            oDataTbl = oDataSet.Tables("t_PreView")

            If oDataTbl.Rows.Count > 0 Then

                ' Only the first returned row is shown; any further rows are ignored.
                oDataRow = oDataTbl.Rows(0)

                txtNittei.Text = oDataRow.Item(1) & ""
                txtGakubu.Text = oDataRow.Item(2) & ""
                txtNanido.Text = oDataRow.Item(3) & ""
                txtKaitoHousiki.Text = oDataRow.Item(4) & ""
                txtBunrui1.Text = oDataRow.Item(5) & ""
                txtBunrui2.Text = oDataRow.Item(6) & ""
                txtBunrui3.Text = oDataRow.Item(7) & ""
                txtBunrui4.Text = oDataRow.Item(8) & ""
                txtBunrui5.Text = oDataRow.Item(9) & ""
                txtBunrui6.Text = oDataRow.Item(10) & ""
                txtBunrui7.Text = oDataRow.Item(11) & ""
                txtBunrui8.Text = oDataRow.Item(12) & ""
                txtMemo.Text = Trim(oDataRow.Item(13) & "")
                'ﾀｲﾄﾙラベル
                txtPreTitle.Text = oDataRow.Item(0) & " " & oDataRow.Item(17)
                txtBikou.Text = oDataRow.Item(16) & ""

                ' The exam text is shown only when this setting equals "normal" in any letter case
                ' and the text is not blank.
                If strctMySubject.sZenbunKensakuPreView.ToLower = "normal" Then
                    If Trim(oDataRow.Item(15) & "") <> "" Then
                        Dim sTopChar As String = oDataRow.Item(0) & ""
                        ' The first letter of the question number maps A to H onto sDataDir
                        ' indexes 0 to 7; "C012" shows its text only if sDataDir(2) is set, and
                        ' letters outside A to H clear the box.
                        sTopChar = sTopChar.Substring(0, 1)
                        If (sTopChar = "H" And strctMySubject.sDataDir(7) <> "") _
                            Or (sTopChar = "G" And strctMySubject.sDataDir(6) <> "") _
                            Or (sTopChar = "F" And strctMySubject.sDataDir(5) <> "") _
                            Or (sTopChar = "E" And strctMySubject.sDataDir(4) <> "") _
                            Or (sTopChar = "D" And strctMySubject.sDataDir(3) <> "") _
                            Or (sTopChar = "C" And strctMySubject.sDataDir(2) <> "") _
                            Or (sTopChar = "B" And strctMySubject.sDataDir(1) <> "") _
                            Or (sTopChar = "A" And strctMySubject.sDataDir(0) <> "") Then

                            txtKaniHyouji.Text = oDataRow.Item(15) & ""
                        Else
                            txtKaniHyouji.Text = ""
                        End If
                    End If
                End If
            End If
            objCnct.Close()

        Catch ex As Exception
            MessageBox.Show("(DispPreView)" & _
                            "エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the text file exists, using the same path rule as ReadText.
    ''' </summary>
    Private Function ExistText(ByVal sFileName As String) As Boolean

        Dim sTextPath As String
        If Trim(sFileName) = "" Then
            Return False
        End If

        Dim sHead As String = Strings.Left(sFileName, 4)
        Dim sBody As String = "\TXT\"
        ' The year from GetYearByFileName, minus 2000, selects the data folder slot, so a year of
        ' 2000 + k uses sDataDir(k).
        Dim sYearFolder As String = strctMySubject.sDataDir(GetYearByFileName(sFileName) - 2000)
        ' The path is the year folder, then \TXT\, then a subfolder named by the first four
        ' characters of the name, then the name with ".TXT" appended.
        sTextPath = sYearFolder & sBody & sHead & "\" & sFileName & ".TXT"

        If Dir(sTextPath) = "" Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Builds the same path as ExistText and appends every line of the file to txtKaniHyouji;
    ''' existing text is kept, and each new line follows a CRLF.
    ''' </summary>
    Private Sub ReadText(ByVal sFileName As String)

        Dim sTextPath As String
        If Trim(sFileName) = "" Then
            Exit Sub
        End If

        Dim sHead As String = Strings.Left(sFileName, 4)
        Dim sBody As String = "\TXT\"
        Dim sYearFolder As String = strctMySubject.sDataDir(GetYearByFileName(sFileName) - 2000)
        sTextPath = sYearFolder & sBody & sHead & "\" & sFileName & ".TXT"

        If Dir(sTextPath) <> "" Then
            ' Encoding.Default reads the file in the system ANSI code page.
            Dim oStream As New StreamReader(sTextPath, System.Text.Encoding.Default)
            Dim sLine As String
            sLine = oStream.ReadLine
            Do While Not sLine Is Nothing
                If txtKaniHyouji.Text = "" Then
                    txtKaniHyouji.Text = sLine
                Else
                    txtKaniHyouji.Text &= vbCrLf & sLine
                End If
                sLine = oStream.ReadLine
            Loop

            oStream.Close()
        End If

    End Sub

    Private Sub dgResult_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResult.CurrentCellChanged
        Try

            ' A selection in any column above 21 is moved back to column 0 of the same row.
            If dgResult.CurrentCell.ColumnNumber > 21 Then
                dgResult.CurrentCell = New DataGridCell(dgResult.CurrentCell.RowNumber, 0)
            End If

            ' Row numbers are zero-based, so the count box shows them starting from 1.
            txtRecCount.Text = dgResult.CurrentCell.RowNumber + 1

            ' The preview is refreshed only when grdResultActive returns False.
            If Not Me.grdResultActive Then
                ShowCurrentPreview(dgResult)
            End If

        Catch ex As Exception
            MessageBox.Show("frmMain:dgResult_CurrentCellChanged：" & Err.Number & vbCrLf & _
                            Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub dgResult_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResult.DataSourceChanged
        Try
            ' Clears the remembered previous grid and row before the new data is shown.
            pv_grdPrevDataBef = Nothing
            pv_iPrevRowBef = 0
            ' Mono also raises this event while the grid is still unbound (table style added,
            ' handle created); there is nothing to show then.
            If dgResult.DataSource Is Nothing Then Exit Sub

            ' Shows the current row number and its preview as soon as a new source is bound.
            txtRecCount.Text = dgResult.CurrentCell.RowNumber + 1
            ShowCurrentPreview(dgResult)
        Catch ex As Exception
            MessageBox.Show("frmMain:dgResult_DataSourceChanged：" & Err.Number & vbCrLf & _
                            Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub dgResult_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgResult.Paint
        '選択されたセルを見えるようにスクロール
        Try
            ' Each repaint selects the current row; any exception here is ignored so painting is
            ' not interrupted.
            dgResult.Select(dgResult.CurrentCell.RowNumber)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgResult_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgResult.KeyDown
        '削除キー無視
        Try
            If e.KeyCode = Keys.Delete Then
                ' Marking Delete as handled stops the grid from acting on that key.
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:dgResult_KeyDown：" & Err.Number & vbCrLf & _
                            Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "  Common Methods  "

    ''' <summary>
    ''' Returns False only when iYear is from 2000 to 2007 and sDataDir(iYear - 2000) is blank after
    ''' trimming; a year of 2004 with sDataDir(4) = " " gives False, and any year outside that range
    ''' gives True. iYear is ByRef but is never changed here.
    ''' </summary>
    Private Function IsDataSetup(ByRef iYear As Integer) As Boolean
        If (iYear = 2007 And Trim(strctMySubject.sDataDir(7)) = "") _
                    Or (iYear = 2006 And Trim(strctMySubject.sDataDir(6)) = "") _
                    Or (iYear = 2005 And Trim(strctMySubject.sDataDir(5)) = "") _
                    Or (iYear = 2004 And Trim(strctMySubject.sDataDir(4)) = "") _
                    Or (iYear = 2003 And Trim(strctMySubject.sDataDir(3)) = "") _
                    Or (iYear = 2002 And Trim(strctMySubject.sDataDir(2)) = "") _
                    Or (iYear = 2001 And Trim(strctMySubject.sDataDir(1)) = "") _
                    Or (iYear = 2000 And Trim(strctMySubject.sDataDir(0)) = "") Then
            IsDataSetup = False 'データディレクトリが設定されていない

        Else
            IsDataSetup = True
        End If

    End Function

#End Region

End Class
