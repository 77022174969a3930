' Fills the form's search-condition pickers from the PrefIndex and BunruiIndex lookup tables,
' locks or unlocks the whole form, sends result-grid and tray-grid context-menu commands to the
' file viewers, and maintains the search-tree grid. Choosing an area reloads the prefecture list,
' and GetPrefCode builds a code query from both selections; any subject radio button rebuilds the
' major-category list. The search tree is a data-bound grid whose column headers hold the chosen
' items. Its state is shared between pv_sSTColumn (header texts), pb_iSearchTreeIndex (current
' depth) and pv_sNowJK (concatenated keyword). InitSearchTree must run before the other
' search-tree methods, which read the DataSet it binds.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 地域名の設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetChiikiWord()
        ' Builds a query that returns each area name once and hands it to SetCmbWord with
        ' cmbJKchiiki as the control to fill.
        Dim sSQL As String
        sSQL = "SELECT AreaName "
        sSQL = sSQL & "FROM PrefIndex "
        sSQL = sSQL & "WHERE PrefCode<>99 "
        sSQL = sSQL & "GROUP BY AreaName "
        ' Because the rows are grouped, the ordering uses an aggregate: each area sorts by the
        ' highest prefecture code it contains. For example, an area holding codes 1 and 2 sorts by
        ' 2.
        sSQL = sSQL & "ORDER BY MAX(PrefCode)"

        SetCmbWord(sSQL, cmbJKchiiki)
    End Sub

    ''' <summary>
    ''' 地域名選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbJKchiiki_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbJKchiiki.SelectedIndexChanged
        ' Reloads the prefecture combo with only the prefectures of the chosen area, in code
        ' order, leaving out code 99 as the area list does.
        Dim sSQL As String
        sSQL = "SELECT PrefName "
        sSQL = sSQL & "FROM PrefIndex "
        ' Single quotes are doubled so a quote in the combo text stays inside the SQL literal; a
        ' text of A'B becomes 'A''B'.
        sSQL = sSQL & "WHERE AreaName = '" & Replace(cmbJKchiiki.Text, "'", "''") & "'"
        sSQL = sSQL & " AND PrefCode<>99 "
        sSQL = sSQL & " ORDER BY PrefCode"
        SetCmbWord(sSQL, cmbJKTodoufuken)
        ' Clearing runs after the list is refilled, so a prefecture picked under the previous area
        ' does not stay shown with the new one.
        cmbJKTodoufuken.Text = ""
    End Sub

    ''' <summary>
    ''' 都道府県コード取得
    ''' </summary>
    ''' <param name="bFlag">True=地域コードのみ get</param>
    ''' <returns>SQL</returns>
    ''' <remarks></remarks>
    Private Function GetPrefCode(ByVal bFlag As Boolean) As String
        ' Returns SQL text, not a code; the caller has to run it. With bFlag True the query
        ' matches every PrefCode in the chosen area; with False it narrows to the prefecture whose
        ' area and prefecture names both match the two combos.
        Dim sSQL As String
        sSQL = "SELECT PrefCode "
        sSQL = sSQL & "FROM PrefIndex "
        If bFlag = True Then
            sSQL = sSQL & "WHERE AreaName = '" & Replace(cmbJKchiiki.Text, "'", "''") & "'"
        Else
            sSQL = sSQL & "WHERE AreaName = '" & Replace(cmbJKchiiki.Text, "'", "''") & "'"
            sSQL = sSQL & " AND PrefName = '" & Replace(cmbJKTodoufuken.Text, "'", "''") & "'"
        End If

        sSQL = sSQL & " ORDER BY PrefCode"

        GetPrefCode = sSQL
    End Function

    '--------------------------------
    '（新）単語でGET (総務省対応)
    '================================
    Private Sub rdoKamoku_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoKamoku_1.CheckedChanged
        ' All seven subject radio handlers do the same thing. CheckedChanged fires for the button
        ' being cleared as well as the one being set, so one switch can rebuild the list twice;
        ' each rebuild reads whichever button is checked at that moment.
        SetDaibunruiWord()
    End Sub
    Private Sub rdoKamoku_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoKamoku_2.CheckedChanged
        SetDaibunruiWord()
    End Sub

    Private Sub rdoKamoku_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoKamoku_3.CheckedChanged
        SetDaibunruiWord()
    End Sub

    Private Sub rdoKamoku_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoKamoku_4.CheckedChanged
        SetDaibunruiWord()
    End Sub

    Private Sub rdoKamoku_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoKamoku_5.CheckedChanged
        SetDaibunruiWord()
    End Sub

    Private Sub rdoKamoku_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoKamoku_6.CheckedChanged
        SetDaibunruiWord()
    End Sub

    Private Sub rdoKamoku_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoKamoku_7.CheckedChanged
        SetDaibunruiWord()
    End Sub

    ''' <summary>
    ''' 大分類項目選択
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDaibunruiWord()
        ' Selects the level-3 rows of BunruiIndex whose code falls in the thousands band of the
        ' checked subject. For example, BunruiCode 3500 gives (3500 - 500)/1000 = 3 and so appears
        ' under rdoKamoku_3.
        Dim sSQL As String
        sSQL = "SELECT BunruiName2 "
        sSQL = sSQL & "FROM BunruiIndex "
        sSQL = sSQL & "WHERE Lebel=3 "

        ' Only the first checked button in this chain adds a band filter; if none is checked,
        ' every level-3 row is returned.
        If rdoKamoku_1.Checked = True Then

            sSQL = sSQL & "AND ROUND((BunruiCode - 500)/1000,0) = 1 "

        ElseIf rdoKamoku_2.Checked = True Then

            sSQL = sSQL & "AND ROUND((BunruiCode - 500)/1000,0) = 2 "

        ElseIf rdoKamoku_3.Checked = True Then

            sSQL = sSQL & "AND ROUND((BunruiCode - 500)/1000,0) = 3 "

        ElseIf rdoKamoku_4.Checked = True Then

            sSQL = sSQL & "AND ROUND((BunruiCode - 500)/1000,0) = 4 "

        ElseIf rdoKamoku_5.Checked = True Then

            sSQL = sSQL & "AND ROUND((BunruiCode - 500)/1000,0) = 5 "

        ElseIf rdoKamoku_6.Checked = True Then

            sSQL = sSQL & "AND ROUND((BunruiCode - 500)/1000,0) = 6 "

        ElseIf rdoKamoku_7.Checked = True Then

            sSQL = sSQL & "AND ROUND((BunruiCode - 500)/1000,0) = 7 "

        End If

        sSQL = sSQL & "ORDER BY BunruiCode"

        ' The middle and small category lists are emptied before the major list is refilled, so
        ' they never show children of a category that is no longer listed.
        lboxJKCyubunrui.Items.Clear()
        lboxJKSyoubunrui.Items.Clear()

        lboxJKDaibunrui.Enabled = True
        lboxJKCyubunrui.Enabled = True
        lboxJKSyoubunrui.Enabled = True

        ' SetCmbWord is given a ListBox here as well as the combo boxes above, so it fills either
        ' kind of list control.
        SetCmbWord(sSQL, lboxJKDaibunrui)
    End Sub

    ''' <summary>
    ''' フォームコントロールのロック処理
    ''' </summary>
    ''' <param name="bEnabled">true=unlock false=lock</param>
    ''' <remarks></remarks>
    Private Sub EnabledFormControl(ByVal bEnabled As Boolean)
        ' Passing True unlocks and False locks every menu, button, grid and panel listed below.
        ' Callers pair a False call before long work with a True call afterwards.
        Dim ButtonImage As Button

        ' Pending window messages are processed before the controls change, and again at the end,
        ' so the new enabled state is painted at once even while a long task keeps the UI thread
        ' busy.
        System.Windows.Forms.Application.DoEvents()

        MenuFile.Enabled = bEnabled
        MenuView.Enabled = bEnabled
        MenuTool.Enabled = bEnabled
        MenuHelp.Enabled = bEnabled

        cboFreeWord.Enabled = bEnabled

        btnGo.Enabled = bEnabled

        'No3-6最新版の機能追加の為追加 2008.6.17/////////////////
        gboxKensakuTaisyou.Enabled = bEnabled
        gboxListJunjo.Enabled = bEnabled
        'No3-6最新版の機能追加の為追加 2008.6.17/////////////////

        TabCtrKensakuJoken.Enabled = bEnabled
        tvHistory.Enabled = bEnabled
        grdSearchTree.Enabled = bEnabled

        btnJKBack.Enabled = bEnabled
        btnJKBack2.Enabled = bEnabled
        btnJKForward.Enabled = bEnabled
        btnClearJoken.Enabled = bEnabled
        btnClearJoken2.Enabled = bEnabled

        dgResult.Enabled = bEnabled
        btnPutTray.Enabled = bEnabled
        btnAllChecked.Enabled = bEnabled
        btnAllUnChecked.Enabled = bEnabled

        btnMoveFirst.Enabled = bEnabled
        btnMovePre.Enabled = bEnabled
        btnNext.Enabled = bEnabled
        btnLast.Enabled = bEnabled

        dgWel.Enabled = bEnabled
        btnUp.Enabled = bEnabled
        btnDown.Enabled = bEnabled
        btnMakeTest.Enabled = bEnabled
        btnClearAll.Enabled = bEnabled

        btnPreviewControl.Enabled = bEnabled

        '----------------------------------------------------------------------
        '問題の読み上げとcsvの書き込みを非表示にする処理を追加 2015.9.18
        '----------------------------------------------------------------------

        ButtonImage = btnListenSound
        ' These buttons draw their look from background images, which do not grey out on their
        ' own. Image 1 of each ImageList is shown when enabled and image 0 when disabled, so each
        ' list needs at least two images.
        If bEnabled = True Then
            ButtonImage.BackgroundImage = imgListenSound.Images(1)
        Else
            ButtonImage.BackgroundImage = imgListenSound.Images(0)
        End If

        ButtonImage.Enabled = bEnabled
        ' The one variable is reused for each of the six image buttons in turn; setting it to
        ' Nothing after each block keeps it from pointing at the previous button.
        ButtonImage = Nothing

        ButtonImage = btnDispPDF
        If bEnabled = True Then
            ButtonImage.BackgroundImage = imgShowPDF.Images(1)
        Else
            ButtonImage.BackgroundImage = imgShowPDF.Images(0)
        End If

        ButtonImage.Enabled = bEnabled
        ButtonImage = Nothing

        ButtonImage = btnDispText
        If bEnabled = True Then
            ButtonImage.BackgroundImage = imgShowText.Images(1)
        Else
            ButtonImage.BackgroundImage = imgShowText.Images(0)
        End If

        ButtonImage.Enabled = bEnabled
        ButtonImage = Nothing

        ButtonImage = btnDispWpAppAll
        If bEnabled = True Then
            ButtonImage.BackgroundImage = imgShowWpAppAll.Images(1)
        Else
            ButtonImage.BackgroundImage = imgShowWpAppAll.Images(0)
        End If

        ButtonImage.Enabled = bEnabled
        ButtonImage = Nothing

        ButtonImage = btnDispWpApp
        If bEnabled = True Then
            ButtonImage.BackgroundImage = imgShowWpApp.Images(1)
        Else
            ButtonImage.BackgroundImage = imgShowWpApp.Images(0)
        End If

        ButtonImage.Enabled = bEnabled
        ButtonImage = Nothing

        ButtonImage = btnDispWpAppAns
        If bEnabled = True Then
            ButtonImage.BackgroundImage = imgShowWpAppAns.Images(1)
        Else
            ButtonImage.BackgroundImage = imgShowWpAppAns.Images(0)
        End If

        ButtonImage.Enabled = bEnabled
        ButtonImage = Nothing

        ' The text box is handled last, and the second DoEvents then repaints everything changed
        ' above.
        txtKaniHyouji.Enabled = bEnabled

        System.Windows.Forms.Application.DoEvents()

    End Sub


    ''' <summary>
    ''' 検索結果イベント「テストトレイに入れる」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuResult_TrayIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuResult_TrayIn.Click

        ' Adds the row under the context menu to the test tray only when two checks pass, in this
        ' order: column 1 of that row must equal pv_sHensyu_Exist, and DispWpFile must report the
        ' word-processor file as found. Either failure shows a warning and leaves the tray
        ' unchanged.
        Try

            PlaySound("Type.wav")

            ' pv_sDropDownRow holds the context-menu row as text, so it is converted with CInt
            ' each time it is used as a row index.
            If GetStringFromDataGrid(dgResult, CInt(pv_sDropDownRow), 1) <> pv_sHensyu_Exist Then
                MessageBox.Show("編集なしの問題はテストトレイに入れられません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If Me.DispWpFile(False, dgResult, True, True) = False Then
                MessageBox.Show("ワープロファイルが参照先にないためテストトレイに入れられません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            SetTestTrayFromResult(CInt(pv_sDropDownRow))

            ' The highlight moves from the grid's current row to the row the menu was opened on,
            ' so the selection matches the row just added.
            dgResult.UnSelect(dgResult.CurrentRowIndex)
            dgResult.Select(CInt(pv_sDropDownRow))

        Catch ex As Exception
            ' Inside this Catch, Err.Number and Err.Description describe the exception that was
            ' caught, so the message shows that error.
            MessageBox.Show("(conMenuResult_TrayIn_Click)" & "エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")

            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' 検索結果イベント「クリックオンチェックマークON」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuResult_CheckOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuResult_CheckOn.Click

        Try
            ' Column 0 of the result grid holds the check mark; the row comes from
            ' pv_sDropDownRow, as in the tray handler.
            dgResult.Item(CInt(pv_sDropDownRow), 0) = True
        Catch ex As Exception
            MessageBox.Show("(conMenuResult_TrayIn_Click)" & "エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")

            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 検索結果イベント「クリックオンチェックマークOFF」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuResult_CheckOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuResult_CheckOff.Click

        Try
            ' Clears the check mark of the context-menu row; an invalid row index ends in the
            ' Catch message.
            dgResult.Item(CInt(pv_sDropDownRow), 0) = False
        Catch ex As Exception
            MessageBox.Show("(conMenuResult_TrayIn_Click)" & "エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")

            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 検索結果イベント「PDF」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuResult_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuResult_PDF.Click

        PlaySound("Type.wav")

        ' The viewer is called only when the result grid has at least one row, so an empty grid
        ' makes the menu item do nothing.
        If GetMaxRow(dgResult) > 0 Then
            DispFile("PDF", dgResult, False)
        End If

    End Sub

    ''' <summary>
    ''' 検索結果イベント「TEXT」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuResult_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuResult_Text.Click

        PlaySound("Type.wav")

        If GetMaxRow(dgResult) > 0 Then
            ' The text viewer is guarded by the same non-empty check; False is the same last
            ' argument that the PDF call passes.
            DispTxtFile(dgResult, False)
        End If

    End Sub

    ''' <summary>
    ''' 検索結果イベント「ワープロ(単問)」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuResult_WpTan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuResult_WpTan.Click

        PlaySound("Type.wav")

        If GetMaxRow(dgResult) > 0 Then
            ' The first argument False matches the menu's single-question label; the combined
            ' handler below passes True with the same grid and flags.
            DispWpFile(False, dgResult, False, False)
        End If

    End Sub

    ''' <summary>
    ''' 検索結果イベント「ワープロ(まとめて)」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuResult_WpAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuResult_WpAll.Click

        PlaySound("Type.wav")

        If GetMaxRow(dgResult) > 0 Then
            ' The result-grid handlers use dgResult; the tray handlers below do the same with
            ' dgWel.
            DispWpFile(True, dgResult, False, False)
        End If

    End Sub

    ''' <summary>
    ''' ワークトレイイベント「トレイから削除」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuTray_TrayDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuTray_TrayDel.Click
    End Sub

    ''' <summary>
    ''' ワークトレイイベント「PDF」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuTray_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuTray_PDF.Click

        PlaySound("Type.wav")

        If GetMaxRow(dgWel) > 0 Then
            ' Same row-count guard as the result grid, applied to the work tray grid dgWel.
            DispFile("PDF", dgWel, False)
        End If

    End Sub

    ''' <summary>
    '''  ワークトレイイベント「TEXT」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuTray_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuTray_Text.Click

        PlaySound("Type.wav")

        If GetMaxRow(dgWel) > 0 Then
            ' The tray text view matches the result-grid text view except for the grid passed in.
            DispTxtFile(dgWel, False)
        End If

    End Sub
    ''' <summary>
    '''  ワークトレイイベント「ワープロ(単問)」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuTray_WpTan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuTray_WpTan.Click

        PlaySound("Type.wav")

        If GetMaxRow(dgWel) > 0 Then
            ' Single-question word-processor view of the tray grid, only when it has rows.
            DispWpFile(False, dgWel, False, False)
        End If
    End Sub


    ''' <summary>
    '''  ワークトレイイベント「ワープロ(まとめて)」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub conMenuTray_WpAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conMenuTray_WpAll.Click

        PlaySound("Type.wav")

        If GetMaxRow(dgWel) > 0 Then
            ' Combined word-processor view of the tray grid, with the first argument True as in
            ' the result-grid version.
            DispWpFile(True, dgWel, False, False)
        End If

    End Sub

    ''' <summary>
    ''' サーチツリー初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitSearchTree()
        ' Resets the search tree to one column whose header is STR_ALLRECORDS. It rebuilds the
        ' DataSet, the table style and the binding from scratch, and sets the depth index to 0 and
        ' pv_sNowJK to empty.
        Dim ds As New DataSet
        Dim dt As DataTable
        dt = ds.Tables.Add("T_SrchTree")
        Dim g As Graphics = grdSearchTree.CreateGraphics
        Dim gs As DataGridTableStyle = New DataGridTableStyle
        With gs
            ' The style's MappingName must equal the table name, or the DataGrid will not apply
            ' these headers and widths.
            .MappingName = "T_SrchTree"
            .RowHeadersVisible = False
            .HeaderBackColor = System.Drawing.SystemColors.Window
            .HeaderForeColor = Color.Blue
            .HeaderFont = New System.Drawing.Font("MS UI Gothic", 9.0!, FontStyle.Regular Or FontStyle.Underline)
            .GridLineStyle = DataGridLineStyle.None
            .AllowSorting = False
        End With
        ' ReDim without Preserve discards every entry from an earlier tree, leaving only slot 0.
        ReDim pv_sSTColumn(0)
        pv_sSTColumn(0) = STR_ALLRECORDS

        'datagrid初期処理
        Dim TS As New DataGridTextBoxColumn
        With TS
            ' The column style maps to the DataTable column named "0", added after the binding
            ' below; every later column is also named by its index.
            .MappingName = "0"
            .HeaderText = pv_sSTColumn(0)
            ' Width is the measured header text plus 5 pixels of padding. With Option Strict Off,
            ' the Single from MeasureString converts to the Integer width without a cast.
            .Width = g.MeasureString(pv_sSTColumn(0), grdSearchTree.HeaderFont).Width + 5
            .ReadOnly = True
        End With
        gs.GridColumnStyles.Add(TS)
        g.Dispose()
        With grdSearchTree
            .TableStyles.Clear()
            .TableStyles.Add(gs)
            .DataBindings.Clear()
            .SetDataBinding(ds, "T_SrchTree")
        End With
        With dt
            .Columns.Add("0", Type.GetType("System.String"))
            .Columns(0).ReadOnly = True
        End With

        ' With index 0, SetColorSearchTree keeps only column 0 visible, and ResizeSearchTree then
        ' picks the panel height for that one header.
        pb_iSearchTreeIndex = 0
        SetColorSearchTree(pb_iSearchTreeIndex)
        pv_sNowJK = ""

        ResizeSearchTree()

    End Sub

    ''' <summary>
    ''' サーチツリーの文字数に合わせて指示パネルのサイズ変更
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeSearchTree()
        ' Sums the widths of all search-tree column styles and makes the panel taller when the
        ' headers do not fit. For example, widths 60, 80 and 90 total 230; with the 4-pixel gap
        ' that is 234, so a 200-pixel-wide grid gets height 68, otherwise 51.
        Try
            Dim ds As DataSet
            Dim dt As DataTable
            Dim iTallHeight As Integer = 68
            Dim iShortHeight As Integer = 51
            Dim iCol As Integer
            Dim iGap As Integer = 4
            Dim iTotalWidth As Integer
            With grdSearchTree
                Try
                    ' A failed cast here is swallowed, so ds stays Nothing and the method returns
                    ' without resizing.
                    ds = CType(.DataSource, DataSet)
                    dt = ds.Tables(.DataMember)
                Catch ex As Exception
                End Try
                If ds Is Nothing Then
                    Exit Sub
                End If
                iTotalWidth = 0
                ' The loop assumes one column style per pv_sSTColumn slot, named by its index.
                ' Hidden columns have width 0 and add nothing to the total.
                For iCol = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                    iTotalWidth += .TableStyles(0).GridColumnStyles("" & iCol).Width
                Next
                If .Bounds.Width < iTotalWidth + iGap Then
                    PanelSearchTreeBase.Height = iTallHeight
                Else
                    PanelSearchTreeBase.Height = iShortHeight
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("frmMain:ResizeSearchTree：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' サーチツリーに項目が存在するか戻す
    ''' </summary>
    ''' <param name="sItem">サーチツリー項目</param>
    ''' <returns>サーチツリーに項目が存在するか</returns>
    ''' <remarks></remarks>
    Private Function IsExistSearchTree(ByVal sItem As String) As Boolean
        ' Returns True only when the depth is above 0 and some slot's text equals sItem while its
        ' column is visible (width above 0). Slots hidden past the current depth therefore do not
        ' count.
        Dim iCol As Integer
        Dim bRet As Boolean = False
        Try
            With grdSearchTree
                Dim ds As DataSet = CType(.DataSource, DataSet)
                Dim dt As DataTable = ds.Tables(.DataMember)
                If 0 < pb_iSearchTreeIndex Then
                    For iCol = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                        If pv_sSTColumn(iCol) = sItem And 0 < .TableStyles(0).GridColumnStyles("" & iCol).Width Then
                            bRet = True
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("frmMain:IsExistSearchTree：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Exit Function after an error returns False, because the function result was never
            ' assigned.
            Exit Function
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' サーチツリーの指定された列を色づけする。
    ''' </summary>
    ''' <param name="iItemIndex">指定列インデックス</param>
    ''' <remarks></remarks>
    Private Sub SetColorSearchTree(ByVal iItemIndex As Integer)
        ' Sets column widths and does not change colours: columns past iItemIndex get width 0 and
        ' the rest get their measured width. For example, with four slots and iItemIndex 1,
        ' columns 0 and 1 show and 2 and 3 hide while their text stays in pv_sSTColumn.
        Dim iCol As Integer
        Dim g As Graphics

        Try
            With grdSearchTree
                g = .CreateGraphics
                For iCol = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                    If iCol > iItemIndex Then
                        .TableStyles(0).GridColumnStyles("" & iCol).Width = 0
                    Else
                        .TableStyles(0).GridColumnStyles("" & iCol).Width = g.MeasureString(pv_sSTColumn(iCol), .HeaderFont).Width + 5
                    End If
                Next
                g.Dispose()
            End With
        Catch ex As Exception
            MessageBox.Show("frmMain:SetColorSearchTree：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' サーチツリーに項目（実子を持つ）を追加する
    ''' </summary>
    ''' <param name="sItem">追加する項目</param>
    ''' <remarks></remarks>
    Private Sub AddSearchTree(ByVal sItem As String)
        ' Stores sItem at slot pb_iSearchTreeIndex and drops any later slots. For example, slots
        ' [All, A, B, C] at depth 2 plus item D become [All, A, D]: table columns 3 and 2 are
        ' removed and a column "2" is added.
        Dim iCol As Integer

        Try
            Dim ds As DataSet = CType(grdSearchTree.DataSource, DataSet)
            Dim dt As DataTable = ds.Tables(grdSearchTree.DataMember)
            Dim g As Graphics = grdSearchTree.CreateGraphics
            Dim gs As New DataGridTableStyle

            With gs
                .MappingName = "T_SrchTree"
                .RowHeadersVisible = False
                .HeaderBackColor = System.Drawing.SystemColors.Window
                .HeaderForeColor = Color.Blue
                .HeaderFont = New System.Drawing.Font("MS UI Gothic", 9.0!, FontStyle.Regular Or FontStyle.Underline)
                .GridLineStyle = DataGridLineStyle.None
                .AllowSorting = False
            End With
            With dt
                If 0 < pb_iSearchTreeIndex Then
                    'データグリッドのカラムを削除
                    For iCol = .Columns.Count - 1 To pb_iSearchTreeIndex Step -1
                        .Columns.RemoveAt(iCol)
                    Next
                    'データグリッドのカラムを追加
                    .Columns.Add("" & pb_iSearchTreeIndex, Type.GetType("System.String"))
                Else
                    'データグリッドのカラムを追加
                    .Columns.Add("1", Type.GetType("System.String"))
                End If
                ' ReDim Preserve keeps the earlier slots and cuts the array off at the current
                ' depth, which discards any forward entries.
                ReDim Preserve pv_sSTColumn(pb_iSearchTreeIndex)
                pv_sSTColumn(pb_iSearchTreeIndex) = sItem
                .Columns(pb_iSearchTreeIndex).ReadOnly = True
            End With
            ' A new table style is built from scratch for every remaining slot, each mapped to the
            ' column named by its index, and then replaces the old style.
            For iCol = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                'データグリッドのカラムを追加
                Dim ts As DataGridTextBoxColumn = New DataGridTextBoxColumn
                With ts
                    .MappingName = "" & iCol
                    .HeaderText = pv_sSTColumn(iCol)
                    .Width = g.MeasureString(pv_sSTColumn(iCol), grdSearchTree.HeaderFont).Width + 5
                    .ReadOnly = True
                End With
                gs.GridColumnStyles.Add(ts)
            Next
            g.Dispose()
            With grdSearchTree
                .TableStyles.Clear()
                .TableStyles.Add(gs)
            End With
            ' After the style is rebuilt, widths are reapplied for the current depth, pv_sNowJK is
            ' recomputed from the slots, and the panel is resized.
            SetColorSearchTree(pb_iSearchTreeIndex)
            pv_sNowJK = GetSearchTreeJK()
            'サーチツリーに合わせてサーチツリー部分のパネルの大きさを変更
            ResizeSearchTree()
        Catch ex As Exception
            MessageBox.Show("frmMain:AddSearchTree：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' 現在の検索キーワードをを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSearchTreeJK() As String
        ' Joins slots 1 through the current depth with no separator, skipping slot 0. For example,
        ' [All, A, B] at depth 2 gives "AB"; at depth 0 the result is empty.
        Dim iCol As Integer
        Dim sJK As String = ""

        If 0 = pb_iSearchTreeIndex Then
            Return sJK
        End If

        Try
            With grdSearchTree
                Dim ds As DataSet = CType(.DataSource, DataSet)
                Dim dt As DataTable = ds.Tables(.DataMember)
                Dim sBunrui As String
                sBunrui = ""
                For iCol = LBound(pv_sSTColumn) + 1 To UBound(pv_sSTColumn)
                    sBunrui &= pv_sSTColumn(iCol)
                    If iCol = pb_iSearchTreeIndex Then
                        Exit For
                    End If
                Next
                ' sJK is assigned only after the loop, so an error part-way through returns an
                ' empty string.
                sJK = sBunrui
            End With
        Catch ex As Exception
            MessageBox.Show("frmMain:GetSearchTreeJK：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return sJK
    End Function

End Class
