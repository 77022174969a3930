' Handles the search-condition side of the main form: clearing every condition, stepping back,
' forward or jumping along the search tree grid, and a set of small buttons that toggle panels,
' text locks and menu commands. The tree navigation relies on shared form state:
' pb_iSearchTreeIndex is the current level, pb_sSQLHistory holds one SQL string per level, and
' pv_sSTColumn holds the header text of each tree column. The jump, back and forward paths run the
' same sequence in the same order: set the index, recolour the tree, copy the stored SQL into
' pb_sSQLstring, re-query dgResult with GetRecords, show the records, record the WHERE history,
' refresh pv_sNowJK from the tree and resize it. The classification list boxes cascade, each
' single selection filling the next lower list from the BunruiIndex table.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Xam07M_S.mdlCommon
Imports SearchTreeLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "部品宣言"
    'アラートでエラーに限り透過処理が入るメニュー
    'アラートで透過処理が入るメニュー
    'ツールチップの文字列定数
#End Region

#Region "変数定義"
    '　検索ツリー　

#End Region

#Region "共通処理"
    '   検索条件クリア
    '	<called by>
    '		btnClearJoken_click
    '	<comment>
    '		タブのアクティブ設定
    '		検索ツリーイニシャライズ処理
    '       SQL文クリア処理
    '		大分類名取得処理
    '		表示処理

    '    対応リソースＩＤ：125,126
    '-----------------------------------------------------------------

    Private Overloads Sub ClearJoken()

        '　タブのアクティブ設定
        Me.ActiveControl = txtDummy

        '　砂時計カーソル
        Dim oldCursor As System.Windows.Forms.Cursor
        ' The current cursor is saved so that both the error path and the normal exit can put it
        ' back after the wait cursor.
        oldCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' DoEvents lets the wait cursor and the focus move to txtDummy take effect on screen
        ' before the re-initialisation work starts.
        System.Windows.Forms.Application.DoEvents()

        ' Shared search state is reset first: the tree, the SQL and the top-level word list, then
        ' each condition control. Records are fetched and shown only after all of these.
        Try

            '　変数初期化
            InitSearchTree()        '　検索ツリーの初期化

            'SQL文クリア処理
            InitSQL()

            '　全自由語の初期化処理(=大分類項目だけをリストボックへセットする処理）
            Call SetDaibunruiWord()

            ' Each NOT check box is unchecked, and each list selection is set to -1, which means
            ' no item is selected.
            chkJKMondaiNaiyouNot.Checked = False
            lboxJKNanido.SelectedIndex = -1 '難度の選択!!!!
            chkJKNanidoNot.Checked = False
            lboxJKKaitou.SelectedIndex = -1
            chkJKKaitouNot.Checked = False


            cboFreeWord.Text = ""

            cmbJKKanaGyou.SelectedIndex = -1
            ' In each combo pair the first combo only loses its selection, while the second also
            ' has all its items removed and its text emptied.
            cmbJKKana.Items.Clear()
            cmbJKKana.Text = ""

            cmbJKKeitou.SelectedIndex = -1
            cmbJKBunya.Items.Clear()
            cmbJKBunya.Text = ""

            cmbJKchiiki.SelectedIndex = -1
            cmbJKTodoufuken.Items.Clear()
            cmbJKTodoufuken.Text = ""

            ' The count that GetRecords returns is not used here, so an empty result after
            ' clearing gives no message, unlike the navigation handlers.
            GetRecords(dgResult)            '　レコードの取得
            System.Windows.Forms.Application.DoEvents()

            ShowRecords()

        Catch oExcept As Exception
            ' The cursor is restored before the message box so the dialog is not shown under the
            ' wait cursor; the line after End Try sets it again for the normal path.
            System.Windows.Forms.Cursor.Current = oldCursor

            ' The Visual Basic runtime fills Err.Number and Err.Description from the caught
            ' exception, so the message shows that exception's details.
            MessageBox.Show("frmMain:ClearJoken：" & Err.Number & vbCrLf & Err.Description, _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        System.Windows.Forms.Cursor.Current = oldCursor
    End Sub

    '   検索ツリーのリサイズイベント関数
    '	<called by>
    '		子フォームのリサイズ時
    '	<comment>
    '       ルート＋絞込条件の数分
    '       幅の再計算（ヘッダーフォントサイズに関係ナシ　）
    '	   文字列幅	　＝	ヘッダーフォントからアイテムの文字　　＋　マージン（5）
    '-----------------------------------------------------------------
    '　第一引数Sender　：　ユーザーコントロールのインスタンス
    '　第二引数e　　　：　標準EventArgs
    '-----------------------------------------------------------------
    Private Sub grdSearchTree_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSearchTree.Resize
        ' Any exception in the width calculation is caught and ignored, so a resize never shows an
        ' error box.
        Try

            Dim objGraphics As Drawing.Graphics   'ドローイング
            ' The Graphics object is used only to measure header text in the grid's header font.
            objGraphics = grdSearchTree.CreateGraphics()
            Dim strLen As SizeF                 '文字列オブジェクト
            Dim i As Integer                    'ループカウンタ
            '非表示の検索ツリーはゼロスケール
            With grdSearchTree
                ' Column styles are looked up by the string form of the index. The grid's first
                ' table style must therefore contain styles named "0", "1" and so on, one for each
                ' index of pv_sSTColumn.
                For i = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                    .TableStyles(0).GridColumnStyles(CStr(i)).Width = 0
                Next i

                '検索可能範囲に基づいて幅を再計算
                For i = LBound(pv_sSTColumn) To UBound(pv_sSTColumn)
                    ' Only levels up to the current index are shown, and deeper levels get width
                    ' 0. For example, with index 1 and three columns, columns 0 and 1 are sized
                    ' and column 2 is hidden.
                    If i <= pb_iSearchTreeIndex Then
                        '　文字列幅　＝　文字列　＋　マージン(5)
                        strLen = objGraphics.MeasureString(pv_sSTColumn(i), grdSearchTree.HeaderFont)
                        ' Width is the measured header text width plus a margin of 5. A measured
                        ' width of 42.3 gives CInt(47.3) = 47.
                        grdSearchTree.TableStyles(0).GridColumnStyles(CStr(i)).Width = CInt(strLen.Width + 5)

                    Else
                        .TableStyles(0).GridColumnStyles(CStr(i)).Width = 0
                    End If
                Next i
                ' The Graphics object is disposed once every column width has been set.
                objGraphics.Dispose()

            End With
        Catch oExcept As Exception
        End Try
    End Sub

    '　検索ツリーのマウスダウンイベント関数
    '-----------------------------------------------------------------
    '　第一引数Sender　：　ユーザーコントロールのインスタンス
    '　第二引数e　　　：　標準MouseEventArgs
    '-----------------------------------------------------------------
    Private Sub grdSearchTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdSearchTree.MouseDown
        Dim myHTI As DataGrid.HitTestInfo                           'ヒットテスト

        Try
            Dim myDataGrid As DataGrid = CType(sender, DataGrid)          'キャスト
            ' HitTest turns the pointer position into a grid row and column. Row is -1 when the
            ' point is not on a data row, for example on a column header.
            myHTI = myDataGrid.HitTest(e.X, e.Y)                        'マウスポインタ座標をテスト

            '　ルート行とボタン種別で有効座標をセレクト
            If e.Button = MouseButtons.Left And -1 = myHTI.Row Then
                ' Only a left press outside the data rows arms a column for the matching MouseUp.
                ' Any other press disarms it by storing -1.
                pv_iSTMouseDownCol = myHTI.Column   '　キャプチャ列を保持					
            Else                                                        'この列以外はノーヒット
                pv_iSTMouseDownCol = -1                                 '　列をクリア				
            End If

        Catch oExcept As Exception

            MessageBox.Show("frmMain:grdSearchTree_MouseDown：" & Err.Number & vbCrLf & Err.Description, _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    '　検索ツリーのマウスアップイベント関数
    '-----------------------------------------------------------------
    '　第一引数Sender　：　ユーザーコントロールのインスタンス
    '　第二引数e　　　：　標準MouseEventArgs
    '-----------------------------------------------------------------
    Private Sub grdSearchTree_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdSearchTree.MouseUp
        Dim myHTI As DataGrid.HitTestInfo                           'ヒットテスト

        Try
            Dim myDataGrid As DataGrid = CType(sender, DataGrid)          'キャスト
            myHTI = myDataGrid.HitTest(e.X, e.Y)                        'マウスポインタ座標をテスト

            ' A jump happens only when the left button is released over the same column that was
            ' armed on MouseDown. For example, down on column 2 and up on column 2 calls
            ' GetSearchTreeItem(2), while releasing over column 1 does nothing.
            If e.Button = MouseButtons.Left _
                   And myHTI.Column = pv_iSTMouseDownCol _
                   And pv_iSTMouseDownCol <> -1 Then
                Call GetSearchTreeItem(pv_iSTMouseDownCol)
            End If
            ' The armed column is cleared after every release, so each jump needs a fresh
            ' MouseDown.
            pv_iSTMouseDownCol = -1                                 '　列をクリア			
        Catch oExcept As Exception

            MessageBox.Show("frmMain:grdSearchTree_MouseDown：" & Err.Number & vbCrLf & Err.Description, _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    '　検索ツリーのデータグリッドマウスダウン時の処理(1)
    '-----------------------------------------------------------------
    Private Overloads Sub GetSearchTreeItem(ByVal iItemNo As Integer)

        '　タブのアクティブ設定
        Me.ActiveControl = txtDummy

        '　変数初期化
        Dim iRecCnt As Integer      ' レコード数
        '　砂時計カーソル
        Dim oldCursor As System.Windows.Forms.Cursor
        oldCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' Jumps straight to the clicked level. The column number becomes both the tree index and
        ' the position in pb_sSQLHistory, so tree column n and history entry n must describe the
        ' same level.
        Try

            ' 効果音を鳴らす
            PlaySound("Click4.wav")

            'アイテム位置を設定
            pb_iSearchTreeIndex = iItemNo

            '　ルート位置指定　
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            'パラメータ設定
            pb_iSQLHistoryCount = pb_iSearchTreeIndex
            ' The SQL for the level is taken from history rather than rebuilt, so pb_sSQLHistory
            ' must already hold an entry at this index.
            pb_sSQLstring = pb_sSQLHistory(pb_iSQLHistoryCount)

            'レコードセット取得(2)					 
            '.データソース指定にて取得
            iRecCnt = GetRecords(dgResult)
            System.Windows.Forms.Application.DoEvents()

            ShowRecords()
            ' A zero count still leaves the empty result displayed; the message only informs the
            ' user.
            If iRecCnt = 0 Then
                MsgBox("該当するデータが１件もありません。", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "エラー")
            End If

            'SQL文を履歴に保持					 
            SetWhereHistory(pb_sSQLstring)

            ' 現在の検索ツリーを取得
            pv_sNowJK = GetSearchTreeJK()
            '　樹形図のリサイズ処理
            Call ResizeSearchTree()

        Catch oExcept As Exception
            System.Windows.Forms.Cursor.Current = oldCursor

            MessageBox.Show("frmMain:GetSearchTreeItem：" & Err.Number & vbCrLf & Err.Description, _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' This restores the cursor on the normal path; the Catch block has already restored it on
        ' the error path.
        System.Windows.Forms.Cursor.Current = oldCursor

    End Sub

    '   戻るボタンクリック処理
    '	<called by>
    '		btnJKBack_Click
    '	<comment>
    '		初回実行時０。下限で固定
    '		戻るボタン処理終了
    '		再読込、レコードカウント、

    '    対応リソースＩＤ：129
    '-----------------------------------------------------------------
    '　第一引数Sender　：　戻るボタンのインスタンス
    '　第二引数e　　　：　標準EventArgs
    '-----------------------------------------------------------------
    Private Sub btnJKBack_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnJKBack.Click

        'フォーカスを非表示テキストボックスに移す（←こうしないとフォーカスを受け取っているオブジェクトでエラーとなる）
        Me.ActiveControl = txtDummy
        System.Windows.Forms.Application.DoEvents()

        '　変数初期化
        Dim iRecCnt As Integer		' レコード数
        ' At level 0 there is nothing to go back to, so the handler returns before the wait cursor
        ' is set. For example, index 2 goes to 1 and reloads pb_sSQLHistory(1).
        If pb_iSearchTreeIndex = 0 Then
            Exit Sub
        End If

        '　砂時計カーソル
        Dim oldCursor As System.Windows.Forms.Cursor
        oldCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Try

            '　効果音を鳴らす
            PlaySound("Click4.wav")

            ' 検索指定画面を戻し
            pb_iSearchTreeIndex = pb_iSearchTreeIndex - 1

            ' 下限
            If pb_iSearchTreeIndex < 0 Then
                ' Keeps the index at the first level as its lower bound.
                pb_iSearchTreeIndex = 0
            End If

            '　ルート位置指定　
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            'パラメータ設定
            pb_iSQLHistoryCount = pb_iSearchTreeIndex
            ' The history position follows the level index, as in the jump handler, so going back
            ' restores the exact SQL used at that level.
            pb_sSQLstring = pb_sSQLHistory(pb_iSQLHistoryCount)

            'レコードセット取得(2)					 
            '.データソース指定にて取得
            iRecCnt = GetRecords(dgResult)
            System.Windows.Forms.Application.DoEvents()

            ShowRecords()
            If iRecCnt = 0 Then
                ' Same empty-result notice as the jump handler; the empty grid is still shown.
                MsgBox("該当するデータが１件もありません。", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "エラー")
            End If

            'SQL文を履歴に保持					 
            SetWhereHistory(pb_sSQLstring)

            ' 現在の検索ツリーを取得
            pv_sNowJK = GetSearchTreeJK()
            '　樹形図のリサイズ処理
            Call ResizeSearchTree()


        Catch oExcept As Exception
            System.Windows.Forms.Cursor.Current = oldCursor

            MessageBox.Show("frmMain:btnJKBack_Click：" & Err.Number & vbCrLf & Err.Description, _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        System.Windows.Forms.Cursor.Current = oldCursor
    End Sub

    '	進むボタンクリック処理
    '	<called by>
    '		btnJKForward_Click
    '	<comment>	
    '       フォーカスを非表示テキストボックスに移す（←こうしないとフォーカスを受け取っているオブジェクトでエラーとなる）
    '   	列数をカウント　実行可能なのはルート＋１まで
    '		SQL実行
    '-----------------------------------------------------------------
    '　第一引数Sender　：　進むボタンのインスタンス
    '　第二引数e　　　：　標準EventArgs
    '-----------------------------------------------------------------
    Private Sub btnJKForward_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnJKForward.Click

        'フォーカスを非表示テキストボックスに移す（←こうしないとフォーカスを受け取っているオブジェクトでエラーとなる）
        Me.ActiveControl = txtDummy
        System.Windows.Forms.Application.DoEvents()

        '　変数初期化
        Dim iRecCnt As Integer              ' レコード数

        'カラムを取得しアイテムが存在しなければ処理しない　
        Dim dstTmp As DataSet = CType(grdSearchTree.DataSource, _
                                      DataSet)
        ' The column count of the tree's bound table is the number of levels that exist, and
        ' forward may only move into a column that is already there.
        Dim dctTmp As DataTable = _
    dstTmp.Tables(grdSearchTree.DataMember)
        Dim k As Integer = dctTmp.Columns.Count

        ' A table with one column or none has no further level. The next check also stops at the
        ' last column: with k = 3, index 1 may advance to 2, but at index 2 the test 3 >= 3 exits.
        If k <= 1 Then
            Exit Sub
        End If

        '　次の表示項目がオーバー時は処理しない								
        If pb_iSearchTreeIndex + 1 >= k Then Exit Sub
        '　砂時計カーソル
        Dim oldCursor As System.Windows.Forms.Cursor
        ' Both checks run before the wait cursor is set, so an early exit leaves the cursor
        ' unchanged.
        oldCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Try

            '　効果音を鳴らす
            PlaySound("Click4.wav")
            ' 検索指定画面を進める
            pb_iSearchTreeIndex = pb_iSearchTreeIndex + 1

            '　ルート位置指定　
            Call SetColorSearchTree(pb_iSearchTreeIndex)

            'パラメータ設定
            pb_iSQLHistoryCount = pb_iSearchTreeIndex
            ' Level index and SQL history position move together, so forward replays the SQL
            ' stored for the next level.
            pb_sSQLstring = pb_sSQLHistory(pb_iSQLHistoryCount)

            'レコードセット取得(2)					 
            '.データソース指定にて取得
            iRecCnt = GetRecords(dgResult)
            System.Windows.Forms.Application.DoEvents()

            ShowRecords()
            If iRecCnt = 0 Then
                MsgBox("該当するデータが１件もありません。", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "エラー")
            End If

            'SQL文を履歴に保持					 
            SetWhereHistory(pb_sSQLstring)

            ' pv_sNowJK is refreshed from the tree after the index change and the query.
            pv_sNowJK = GetSearchTreeJK()
            '　樹形図のリサイズ処理
            Call ResizeSearchTree()

        Catch oExcept As Exception
            System.Windows.Forms.Cursor.Current = oldCursor

            MessageBox.Show("frmMain:btnJKForward_Click：" & Err.Number & vbCrLf & Err.Description, _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        System.Windows.Forms.Cursor.Current = oldCursor
    End Sub


    '　条件クリアボタンクリック処理
    '　<called by>
    '　　　btnClearJoken_Click（条件クリアボタンのイベント関数）
    Private Sub btnClearJoken_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnClearJoken.Click
        ' The click sound is played here, before ClearJoken, which plays none itself.
        PlaySound("Click4.wav")
        Call ClearJoken()

    End Sub

    Private Sub btnJKBack2_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnJKBack2.Click
        ' PerformClick runs the btnJKBack handler, so both back buttons share one code path,
        ' including its level-0 check.
        btnJKBack.PerformClick()
    End Sub

    Private Sub btnClearJoken2_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnClearJoken2.Click
        ' Routes to btnClearJoken's handler, so both clear buttons play the sound and run
        ' ClearJoken.
        btnClearJoken.PerformClick()
    End Sub

    Private Sub btnSizeKaniHyouji_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnSizeKaniHyouji.Click

        'フォーカスを非表示テキストボックスに移す（←こうしないとフォーカスを受け取っているオブジェクトでエラーとなる）
        Me.ActiveControl = txtDummy
        ' The size change itself is delegated to the MenuEMaxMin menu item's click handler.
        System.Windows.Forms.Application.DoEvents()

        '　効果音を鳴らす
        PlaySound("Type.wav")
        '       透過の必要はありません
        MenuEMaxMin.PerformClick()
    End Sub

    Private Sub btnLockKaniHyouji_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnLockKaniHyouji.Click

        'フォーカスを非表示テキストボックスに移す（←こうしないとフォーカスを受け取っているオブジェクトでエラーとなる）
        Me.ActiveControl = txtDummy
        System.Windows.Forms.Application.DoEvents()

        '　効果音を鳴らす
        PlaySound("Type.wav")
        ' ReadOnly holds the lock state. A read-only box becomes editable, light yellow and uses
        ' image 1; an editable box becomes read-only and white again with image 0. The tooltip is
        ' switched to match the new state.
        With btnLockKaniHyouji
            ' チェック
            If txtKaniHyouji.ReadOnly = True Then
                ' ロック中はロックを解除
                .BackgroundImage = imgLockText.Images(1)
                ToolTip1.SetToolTip(btnLockKaniHyouji, TIPS_BTNUNLOCK)
                txtKaniHyouji.BackColor = Color.LightYellow
                txtKaniHyouji.ReadOnly = False
            Else
                ' ロック解除中はロック
                .BackgroundImage = imgLockText.Images(0)
                ToolTip1.SetToolTip(btnLockKaniHyouji, TIPS_BTNLOCK)
                txtKaniHyouji.BackColor = Color.White
                txtKaniHyouji.ReadOnly = True
            End If
        End With
    End Sub
    Private Sub btnLockBikou_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnLockBikou.Click

        'フォーカスを非表示テキストボックスに移す（←こうしないとフォーカスを受け取っているオブジェクトでエラーとなる）
        Me.ActiveControl = txtDummy
        System.Windows.Forms.Application.DoEvents()

        '　効果音を鳴らす
        PlaySound("Type.wav")
        ' Same lock toggle as the simple-display box, applied to txtBikou with the same images,
        ' colours and tooltips.
        With btnLockBikou
            ' チェック
            If txtBikou.ReadOnly = True Then
                ' ロック中はロックを解除
                .BackgroundImage = imgLockText.Images(1)
                ToolTip1.SetToolTip(btnLockBikou, TIPS_BTNUNLOCK)
                txtBikou.BackColor = Color.LightYellow
                txtBikou.ReadOnly = False
            Else
                ' ロック解除中はロック
                .BackgroundImage = imgLockText.Images(0)
                ToolTip1.SetToolTip(btnLockBikou, TIPS_BTNLOCK)
                txtBikou.BackColor = Color.White
                txtBikou.ReadOnly = True
            End If
        End With

    End Sub
    Private Sub btnLockMemo_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnLockMemo.Click

        'フォーカスを非表示テキストボックスに移す（←こうしないとフォーカスを受け取っているオブジェクトでエラーとなる）
        Me.ActiveControl = txtDummy
        System.Windows.Forms.Application.DoEvents()

        '　効果音を鳴らす
        PlaySound("Type.wav")
        ' Same lock toggle again, applied to txtMemo.
        With btnLockMemo
            ' チェック
            If txtMemo.ReadOnly = True Then
                ' ロック中はロックを解除
                .BackgroundImage = imgLockText.Images(1)
                ToolTip1.SetToolTip(btnLockMemo, TIPS_BTNUNLOCK)
                txtMemo.BackColor = Color.LightYellow
                txtMemo.ReadOnly = False
            Else
                ' ロック解除中はロック
                .BackgroundImage = imgLockText.Images(0)
                ToolTip1.SetToolTip(btnLockMemo, TIPS_BTNLOCK)
                txtMemo.BackColor = Color.White
                txtMemo.ReadOnly = True
            End If
        End With

    End Sub

    Private Sub TabCtrPreview_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TabCtrPreview.Click

        'フォーカスを非表示テキストボックスに移す（←こうしないとフォーカスを受け取っているオブジェクトでエラーとなる）
        Me.ActiveControl = txtDummy
        ' The tab click only moves focus to txtDummy and lets that take effect.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub PanelHistoryControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelHistoryControl.Click
        ' Clicking the panel toggles the search panel exactly as the button does.
        ControlHistory()
    End Sub
    Private Sub PanelHistoryControl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelHistoryControl.MouseEnter
        ' Image indices come in pairs: 0 and 1 while MenuESearchCommand is checked, 2 and 3 while
        ' it is not. The odd index is used while the pointer is over the control.
        If MenuESearchCommand.Checked Then
            btnHistoryControl.ImageIndex = 1
        Else
            btnHistoryControl.ImageIndex = 3
        End If
    End Sub

    Private Sub PanelHistoryControl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelHistoryControl.MouseLeave
        If MenuESearchCommand.Checked Then
            ' Leaving restores the even index of the pair that matches the current check state.
            btnHistoryControl.ImageIndex = 0
        Else
            btnHistoryControl.ImageIndex = 2
        End If
    End Sub
    Private Sub btnHistoryControl_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnHistoryControl.Click

        'フォーカスを非表示テキストボックスに移す（←こうしないとフォーカスを受け取っているオブジェクトでエラーとなる）
        Me.ActiveControl = txtDummy
        System.Windows.Forms.Application.DoEvents()

        ControlHistory()
    End Sub
    Private Sub btnHistoryControl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHistoryControl.MouseEnter
        ' The button uses the same hover pairing as the panel, so both show the same image
        ' whichever the pointer is over.
        If MenuESearchCommand.Checked Then
            btnHistoryControl.ImageIndex = 1
        Else
            btnHistoryControl.ImageIndex = 3
        End If
    End Sub

    Private Sub btnHistoryControl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHistoryControl.MouseLeave
        If MenuESearchCommand.Checked Then
            btnHistoryControl.ImageIndex = 0
        Else
            btnHistoryControl.ImageIndex = 2
        End If
    End Sub

    '*************************************************************************
    ' 　機能：　検索指定画面の表示/非表示切り替え
    '-------------------------------------------------------------------------
    ' 引数　：　なし
    '-------------------------------------------------------------------------
    ' 戻値　：　なし
    ' 備考　：　特になし
    '*************************************************************************
    Private Sub ControlHistory()
        ' MenuESearchCommand.Checked records whether PanelLeftTop is shown. Each call flips the
        ' visibility, the button image, both tooltips and the check mark together so they stay in
        ' step.
        If MenuESearchCommand.Checked Then
            PanelLeftTop.Visible = False
            btnHistoryControl.ImageIndex = 2
            ToolTip1.SetToolTip(btnHistoryControl, TIPS_SRCHHIDE)
            ToolTip1.SetToolTip(PanelHistoryControl, TIPS_SRCHHIDE)
            MenuESearchCommand.Checked = False
        Else
            PanelLeftTop.Visible = True
            btnHistoryControl.ImageIndex = 0
            ToolTip1.SetToolTip(btnHistoryControl, TIPS_SRCHSHOW)
            ToolTip1.SetToolTip(PanelHistoryControl, TIPS_SRCHSHOW)
            MenuESearchCommand.Checked = True
        End If
    End Sub

    'マウスアップ時に下位のリストボックスへ3レベル目分類を設定する
    Private Sub lboxJKDaibunrui_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxJKDaibunrui.SelectedIndexChanged
        ' The lower lists are filled only when exactly one item is selected. Zero or several
        ' selections empty and disable both lower lists, because the query needs a single parent
        ' code.
        Dim sWhere As String
        Dim sSQL As String
        Dim iDaibunruiCode As Integer

        '  2レベルの大分類が複数選択されている場合は処理しない
        Select Case lboxJKDaibunrui.SelectedIndices.Count
            Case 1

                ' The lowest list is enabled here but keeps its earlier items until the middle
                ' list's own handler refills or clears it.
                lboxJKCyubunrui.Enabled = True
                lboxJKSyoubunrui.Enabled = True
            Case Else
                lboxJKCyubunrui.Items.Clear()
                lboxJKCyubunrui.Enabled = False
                lboxJKSyoubunrui.Items.Clear()
                lboxJKSyoubunrui.Enabled = False
                Exit Sub
        End Select

        '  大分類コードの取得
        sWhere = "SELECT DaiBunruiCode "
        sWhere = sWhere & "FROM BunruiIndex "
        ' Single quotes in the selected name are doubled so the name can sit inside the SQL string
        ' literal.
        sWhere = sWhere & "WHERE BunruiName2 = '" & Replace(CStr(lboxJKDaibunrui.SelectedItem), "'", "''") & "'"
        ' 　中分類項目の取得
        iDaibunruiCode = CInt(GetDataTable(sWhere).Rows(0).Item(0))
        ' Rows(0) requires the name to match at least one BunruiIndex row, and the first match's
        ' code is used. The middle list then receives the Lebel=2 names under that DaiBunruiCode,
        ' sorted by BunruiCode.
        sSQL = "SELECT BunruiName2 "
        sSQL = sSQL & "FROM BunruiIndex "
        sSQL = sSQL & "WHERE Lebel=2 "
        sSQL = sSQL & "AND DaiBunruiCode = " & CStr(iDaibunruiCode)
        sSQL = sSQL & " ORDER BY BunruiCode"

        Call SetCmbWord(sSQL, lboxJKCyubunrui)

    End Sub
    'マウスアップ時に最下位のリストボックスへ4レベル目分類を設定する
    Private Sub lboxJKCyubunrui_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lboxJKCyubunrui.SelectedIndexChanged
        Dim sWhere As String
        Dim sSQL As String
        Dim iTyubunruiCode As Integer

        '  3レベルの中分類が複数選択されている場合は処理しない
        Select Case lboxJKCyubunrui.SelectedIndices.Count
            ' As with the upper list, only a single selection lets the lowest list be filled;
            ' otherwise it is emptied and disabled.
            Case 1
                lboxJKSyoubunrui.Enabled = True
            Case Else
                lboxJKSyoubunrui.Items.Clear()
                lboxJKSyoubunrui.Enabled = False
                Exit Sub
        End Select

        '  中分類コードの取得
        sWhere = "SELECT ChuBunruiCode "
        sWhere = sWhere & "FROM BunruiIndex "
        ' Quotes are doubled here too, so names with apostrophes still form a valid literal.
        sWhere = sWhere & "WHERE BunruiName2 = '" & Replace(CStr(lboxJKCyubunrui.SelectedItem), "'", "''") & "'"
        ' 　小分類項目の取得
        iTyubunruiCode = CInt(GetDataTable(sWhere).Rows(0).Item(0))
        ' Rows(0) again needs a matching name. The lowest list receives the Lebel=1 names that
        ' share the found ChuBunruiCode, sorted by BunruiCode.
        sSQL = "SELECT BunruiName2 "
        sSQL = sSQL & "FROM BunruiIndex "
        sSQL = sSQL & "WHERE Lebel=1 "
        sSQL = sSQL & "AND ChuBunruiCode = " & CStr(iTyubunruiCode)
        sSQL = sSQL & " ORDER BY BunruiCode"

        Call SetCmbWord(sSQL, lboxJKSyoubunrui)
    End Sub
    Private Sub lblJKMondaiNaiyouNot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblJKMondaiNaiyouNot.Click
        ' The label acts as a clickable caption that flips its NOT check box.
        chkJKMondaiNaiyouNot.Checked = Not chkJKMondaiNaiyouNot.Checked
    End Sub
    Private Sub lblJKNanidoNot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblJKNanidoNot.Click
        chkJKNanidoNot.Checked = Not chkJKNanidoNot.Checked
    End Sub
    Private Sub lblJKKaitouNot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblJKKaitouNot.Click
        chkJKKaitouNot.Checked = Not chkJKKaitouNot.Checked
    End Sub

    Private Sub btnInpHistry_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnInpHistry.Click

        '　効果音を鳴らす
        PlaySound("Click4.wav")
        ' Import is delegated to the MenuTHistoryInp menu item's handler after the click sound.
        MenuTHistoryInp.PerformClick()

    End Sub
    Private Sub btnExpHistry_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnExpHistry.Click

        '　効果音を鳴らす
        PlaySound("Click4.wav")
        ' Export of the history is likewise delegated to its menu item's handler.
        MenuTHistoryExp.PerformClick()

    End Sub
    Private Sub btnExpResult_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles btnExpResult.Click
        '　効果音を鳴らす
        PlaySound("Click4.wav")
        ' After the result export menu handler runs, focus is moved to the result grid.
        MenuTResultExp.PerformClick()

        'フォーカスを検索結果に移す
        grdResultActive()
    End Sub

#End Region
End Class
