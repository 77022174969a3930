' Handles the preview pane and row-level editing for a form that lists records in two DataGrids:
' the results grid dgResult and the grid dgWel, which is built over its own in-memory table. When
' the current row changes, ShowCurrentPreview reads the row's file and daimon IDs through
' GetFileID, asks helper methods which attachments exist, and sets each preview button's image and
' enabled state. Three LostFocus handlers write edited text to MainIndex in two databases, keyed
' by the row's DaimonNo; the memo handler also updates both grids' in-memory tables.
' pv_iActiveGrid, which SetDataGrid1 sets, decides which grid those handlers read. ControlPreview
' and ResizePreviewArea show, hide and size the preview panel, and both grid builders take their
' columns from pb_sMappingNameTbl1, so column indexes such as 2, 3, 20 and 21 follow that table's
' order.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
	
    '************************************************************
    '　機能：プレビュー表示
    '************************************************************
    Private Sub ShowCurrentPreview(ByRef grdData As System.Windows.Forms.DataGrid)
        ' Shows the preview for the grid's current row and sets the six preview buttons from the
        ' results of the Disp helpers. A negative row clears the preview and disables every button
        ' and edit menu. Two later checks can still turn buttons off after the normal states are
        ' set: the year check and IsDataSetup.
        Dim r As Integer
        Try
            '２重発行の抑制
            r = grdData.CurrentCell.RowNumber
            ' Returns early when called again for the same grid and row as the previous call.
            ' pv_grdPrevDataBef and pv_iPrevRowBef hold that pair across calls, and the check
            ' stays off until a first call has stored a grid.
            If Not pv_grdPrevDataBef Is Nothing Then
                If grdData Is pv_grdPrevDataBef And r = pv_iPrevRowBef Then
                    Exit Sub
                End If
            End If
            ' The pair is stored before any display work. If a later step throws, this row still
            ' counts as shown, so the next call for the same grid and row returns at once.
            pv_grdPrevDataBef = grdData
            pv_iPrevRowBef = r
            
            ' If GetFileID fails, it shows its own message and leaves any ID it could not read at
            ' 0 here. DispPreView still runs with those values.
            Dim iFileID As Integer = 0
            Dim iDaimonID As Integer
            Dim bDispPDF As Boolean
            Dim bDispSound As Boolean
            Dim bDispWpAppAll As Boolean
            Dim bDispWpApp As Boolean
            Dim bDispWpAppAns As Boolean
            Dim bDispInfo As Boolean
            ' A negative row number is treated as an empty grid. The Else branch then clears the
            ' preview and disables everything.
            If r >= 0 Then
            
                Call GetFileID(grdData, r, iFileID, iDaimonID)
                ' The sound button and its menu item are hidden and disabled for every row before
                ' the other checks run.
                btnListenSound.Visible = False
                MenuEOpenSound.Enabled = False
                '音声ボタン表示・非表示
                If btnListenSound.Visible Then
                    bDispSound = OpenFileSound(grdData, False)
                End If
                'PDF添付ファイル表示
                bDispPDF = DispFile("PDF", grdData, True)
                '本文表示・非表示
                Dim bDispTxt As Boolean = DispTxtFile(grdData, True)
                'Word全問題表示
                bDispWpAppAll = DispWpFile(True, grdData, True, True)
                'Word問題表示
                bDispWpApp = DispWpFile(False, grdData, True, True)
                'Word解答表示
                bDispWpAppAns = bDispWpApp And pv_sKaitou_Exist = mdlCommon.GetStringFromDataGrid(grdData, r, 2)
                '情報表示

                bDispInfo = DispFileInfo(grdData, True)
                'プレビュー表示
                Call DispPreView(iFileID, iDaimonID)
                'アイコン表示
                With btnDispPDF
                    ' Every button below follows the same pattern: Images(1) and enabled when the
                    ' matching check returned True, Images(0) and disabled otherwise. Each of
                    ' these image lists therefore needs at least two images.
                    If bDispPDF Then
                        .BackgroundImage = imgShowPDF.Images(1)
                        .Enabled = True
                     Else
                        .BackgroundImage = imgShowPDF.Images(0)
                        .Enabled = False
                     End If
                End With
                With btnDispText
                    
                    If bDispTxt Then
                        .BackgroundImage = imgShowText.Images(1)
                        .Enabled = True
                     Else
                        .BackgroundImage = imgShowText.Images(0)
                        .Enabled = False
                     End If
                End With
                With btnDispWpAppAll
                    If bDispWpAppAll Then
                        .BackgroundImage = imgShowWpAppAll.Images(1)
                        .Enabled = True
                     Else
                        .BackgroundImage = imgShowWpAppAll.Images(0)
                        .Enabled = False
                     End If
                 End With
                 With btnDispWpApp
                    If bDispWpApp Then
                        .BackgroundImage = imgShowWpApp.Images(1)
                        .Enabled = True
                     Else
                        .BackgroundImage = imgShowWpApp.Images(0)
                        .Enabled = False
                     End If
                End With
                ' The answer button is on only when the Word problem button is on and column 2 of
                ' the row equals pv_sKaitou_Exist. A row with the answer marker but no Word
                ' problem still shows the answer button as disabled.
                With btnDispWpAppAns
                    If bDispWpAppAns Then
                        .BackgroundImage = imgShowWpAppAns.Images(1)
                        .Enabled = True
                     Else
                        .BackgroundImage = imgShowWpAppAns.Images(0)
                        .Enabled = False
                     End If
                End With
                            
                With btnDispInfo
                    If bDispInfo Then
                        .BackgroundImage = imgShowInfo.Images(1)
                        .Enabled = True
                     Else
                        .BackgroundImage = imgShowInfo.Images(0)
                        .Enabled = False
                     End If
                End With
                ' The later checks run after the computed button states, so they override them. A
                ' year of 2000 always turns text display off, whatever DispTxtFile returned.
                Dim iYear As Integer = grdData(r, 3)
                If iYear = 2000 Then
                    With btnDispText
                        .BackgroundImage = imgShowText.Images(0)
                        .Enabled = False
                    End With
                    ' Only the text edit menu is disabled in this branch. The PDF and Word edit
                    ' menus keep whatever state they already had.
                    MenuEEditText.Enabled = False
                End If
                '2007.08.30する前は無条件に表示
                If Not IsDataSetup(iYear) Then
                    'データ未設定ならば全ボタン使用不可
                    With btnDispPDF
                        ' When IsDataSetup returns False for the row's year, every button goes
                        ' back to its off image, whatever the checks above returned.
                        .BackgroundImage = imgShowPDF.Images(0)
                        .Enabled = False
                    End With
                    With btnDispText
                        .BackgroundImage = imgShowText.Images(0)
                        .Enabled = False
                    End With
                    With btnDispWpAppAll
                        .BackgroundImage = imgShowWpAppAll.Images(0)
                        .Enabled = False
                    End With
                    With btnDispWpApp
                        .BackgroundImage = imgShowWpApp.Images(0)
                        .Enabled = False
                    End With
                    With btnDispWpAppAns
                        .BackgroundImage = imgShowWpAppAns.Images(0)
                        .Enabled = False
                    End With
                    With btnDispInfo
                        .BackgroundImage = imgShowInfo.Images(0)
                        .Enabled = False
                    End With
                    
                    ' This method only ever disables the three edit menus, both here and in the
                    ' empty-grid branch. It never enables them.
                    MenuEEditPDF.Enabled = False       'PDF
                    MenuEEditText.Enabled = False      '本文
                    MenuEEditDoc.Enabled = False       'word
                    Exit Sub
                End If
                
            Else
                '一件もデータが無い場合
                Call ClearPreview()
                With btnDispPDF
                    .BackgroundImage = imgShowPDF.Images(0)
                    .Enabled = False
                End With
                With btnDispText
                    .BackgroundImage = imgShowText.Images(0)
                    .Enabled = False
                End With
                With btnDispWpAppAll
                    .BackgroundImage = imgShowWpAppAll.Images(0)
                    .Enabled = False
                End With
                With btnDispWpApp
                    .BackgroundImage = imgShowWpApp.Images(0)
                    .Enabled = False
                End With
                With btnDispWpAppAns
                    .BackgroundImage = imgShowWpAppAns.Images(0)
                    .Enabled = False
                End With
                With btnDispInfo
                    .BackgroundImage = imgShowInfo.Images(0)
                    .Enabled = False
                End With
                MenuEEditPDF.Enabled = False       'PDF
                MenuEEditText.Enabled = False      '本文
                MenuEEditDoc.Enabled = False       'word
            End If
        Catch ex As Exception
            ' Inside a Catch block, VB fills Err from the caught exception, so this message shows
            ' that exception's number and description.
            MessageBox.Show("(ShowCurrentPreview)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
            Exit Sub
        End Try
    End Sub
    
    
    ''' <summary>
    ''' Saves the memo for the current row when the memo box loses focus. It writes the text to
    ''' MainMemo in MainIndex in two databases, the one from CreateDBConnStr and the one from
    ''' CreateMasterDBConnStr. It then copies the text into column 20 of the matching rows in both
    ''' grids' in-memory tables, matched on column 21.
    ''' </summary>
    Private Sub txtMemo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemo.LostFocus
        Dim i As Integer
        Dim iRow As Integer
        Dim strtmp1 As String
        Dim sSQL As String
        Dim sDaimonNo As String = ""
        Dim mConn As New OleDbConnection
        Dim mCom As OleDbCommand
        Dim dsResult As System.Data.DataSet
        Dim dsWel As System.Data.DataSet
        Dim oTable1 As DataTable
        Dim oTable2 As DataTable
        
        '-----------------
        'バッファ変換
        '-----------------
        If txtMemo.ReadOnly Then
            ' A read-only box cannot hold user edits, so nothing is written.
            Exit Sub
        End If
        Try
            '-----------------
            '選択中行の確認
            '------------------
            Select Case pv_iActiveGrid
                Case tpcNum.dpResults
                    iRow = dgResult.CurrentCell.RowNumber
                Case tpcNum.dpWel
                    iRow = dgWel.CurrentCell.RowNumber
                ' Any other value of pv_iActiveGrid leaves the edit unsaved.
                Case Else
                    Exit Sub
            End Select
            
            '------------------
            '更新情報の設定
            '------------------
            strtmp1 = Replace(Trim(txtMemo.Text), "'", "''", 1, -1, CompareMethod.Text)
            ' The text is trimmed and its single quotes doubled, and each parameter value below
            ' undoes the doubling, so the stored text keeps its original quotes. For example, it's
            ' becomes it''s here and it's again in the parameter.
            If strtmp1 = "" Then
                ' Empty or all-space input is stored as a single space, not as an empty string.
                strtmp1 = " "
            End If
            ' Both grid cases build the same WHERE clause; only the grid that DaimonNo is read
            ' from differs. The key comes from column 21.
            sSQL = "UPDATE MainIndex SET " & _
                    "MainMemo=? "
            Select Case pv_iActiveGrid
                Case tpcNum.dpResults
                    sSQL = sSQL & "WHERE DaimonNo=?"
                    ' Concatenating with an empty string turns a Nothing result into an empty
                    ' string, so the DaimonNo parameter is never Nothing.
                    sDaimonNo = GetStringFromDataGrid(dgResult, iRow, 21) & ""
                Case tpcNum.dpWel
                    sSQL = sSQL & "WHERE DaimonNo=?"
                    sDaimonNo = GetStringFromDataGrid(dgWel, iRow, 21) & ""
                End Select
            
            '-----------------
            'ＤＢへの更新
            '-----------------
            '実ＤＢ
            mConn.ConnectionString = CreateDBConnStr()
            mConn.Open()
            mCom = New OleDbCommand(sSQL, mConn)
            ' OleDb binds parameters by position, not by name. They must be added in the order of
            ' the ? marks: the memo first, then DaimonNo.
            mCom.Parameters.AddWithValue("@MainMemo", Replace(strtmp1, "''", "'", 1, -1, CompareMethod.Text))
            mCom.Parameters.AddWithValue("@DaimonNo", sDaimonNo)
            mCom.ExecuteNonQuery()
            ' The connection is closed before its connection string is replaced, because ADO.NET
            ' does not allow changing the connection string of an open connection.
            mConn.Close()
            '常駐ＤＢ
            mConn.ConnectionString = CreateMasterDBConnStr()
            ' The second database gets the same update. No transaction spans the two databases, so
            ' if this step throws, the first update stays in place.
            mConn.Open()
            mCom = New OleDbCommand(sSQL, mConn)
            mCom.Parameters.AddWithValue("@MainMemo", Replace(strtmp1, "''", "'", 1, -1, CompareMethod.Text))
            mCom.Parameters.AddWithValue("@DaimonNo", sDaimonNo)
            mCom.ExecuteNonQuery()
            mConn.Close()
            
            '-----------------
            'ワークデータへの反映
            '------------------
            Me.SuspendLayout()
            ' Both DataSource values are used as DataSets, and each DataMember must name a table
            ' in its DataSet, or the lines below throw.
            dsResult = dgResult.DataSource
            dsWel = dgWel.DataSource
            oTable1 = dsResult.Tables(dgResult.DataMember)
            oTable2 = dsWel.Tables(dgWel.DataMember)
            
            Select Case pv_iActiveGrid
                Case tpcNum.dpResults
                    ' The grid may be sorted, so its current row is looked up in the table.
                    iRow = oTable1.Rows.IndexOf(CType(Me.BindingContext(dgResult.DataSource, dgResult.DataMember).Current, DataRowView).Row)
                    'ワークデータへの設定
                    oTable1.Rows(iRow).Item(20) = Replace(strtmp1, "''", "'", 1, -1, CompareMethod.Text)
                    'お気に入りワークへの設定
                    For i = 0 To oTable2.Rows.Count - 1
                        ' Rows in the second table whose column 21 equals the current row's key
                        ' get the same memo in column 20, which keeps both grids in step. Option
                        ' Strict Off makes this comparison late-bound on the cell objects.
                        If oTable2.Rows(i).Item(21) = oTable1.Rows(iRow).Item(21) Then
                            oTable2.Rows(i).Item(20) = Replace(strtmp1, "''", "'", 1, -1, CompareMethod.Text)
                        End If
                    Next
                Case tpcNum.dpWel
                    'お気に入りワークへの設定
                    oTable2.Rows(iRow).Item(20) = Replace(strtmp1, "''", "'", 1, -1, CompareMethod.Text)
                    '検索結果ワークへの設定
                    For i = 0 To oTable1.Rows.Count - 1
                        ' In this branch iRow, the grid's CurrentCell row, is used directly as an
                        ' index into the table, without going through BindingContext as the
                        ' results branch does. SetDataGrid2 turns sorting off for this grid.
                        If oTable1.Rows(i).Item(21) = oTable2.Rows(iRow).Item(21) Then
                            oTable1.Rows(i).Item(20) = Replace(strtmp1, "''", "'", 1, -1, CompareMethod.Text)
                        End If
                    Next
            End Select
            
            Me.ResumeLayout()
            Exit Sub
        Catch ex As Exception
            ' Calling Close on a connection that is already closed or never opened does not throw.
            ' The handler can therefore call it whichever step failed.
            mConn.Close()
            MessageBox.Show("frmMain:txtMemo_LostFocus：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End Try
    End Sub

    
    ''' <summary>
    ''' Follows the same save steps as the memo handler but writes the ExamText field. It updates
    ''' only the two databases; the grids' in-memory tables are left unchanged.
    ''' </summary>
    Private Sub txtKaniHyouji_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKaniHyouji.LostFocus
        Dim iRow As Integer
        Dim strtmp1 As String
        Dim sSQL As String
        Dim sDaimonNo As String = ""
        Dim mConn As New OleDbConnection
        Dim mCom As OleDbCommand
        
        '-----------------
        'バッファ変換
        '-----------------
        If txtKaniHyouji.ReadOnly Then
            Exit Sub
        End If
        
        Try
            '-----------------
            '選択中行の確認
            '------------------
            Select Case pv_iActiveGrid
                Case tpcNum.dpResults
                    iRow = dgResult.CurrentCell.RowNumber
                Case tpcNum.dpWel
                    iRow = dgWel.CurrentCell.RowNumber
                Case Else
                    Exit Sub
            End Select
            
            '------------------
            '更新情報の設定
            '------------------
            strtmp1 = Replace(Trim(txtKaniHyouji.Text), "'", "''", 1, -1, CompareMethod.Text)
            If strtmp1 = "" Then
                strtmp1 = " "
            End If
            sSQL = "UPDATE MainIndex SET " & _
                    "ExamText=? "
            Select Case pv_iActiveGrid
                Case tpcNum.dpResults
                    sSQL = sSQL & "WHERE DaimonNo=?"
                    sDaimonNo = GetStringFromDataGrid(dgResult, iRow, 21) & ""
                Case tpcNum.dpWel
                    sSQL = sSQL & "WHERE DaimonNo=?"
                    sDaimonNo = GetStringFromDataGrid(dgWel, iRow, 21) & ""
            End Select
            
            '-----------------
            'ＤＢへの更新
            '-----------------
            '実ＤＢ
            mConn.ConnectionString = CreateDBConnStr()
            mConn.Open()
            mCom = New OleDbCommand(sSQL, mConn)
            mCom.Parameters.AddWithValue("@ExamText", Replace(strtmp1, "''", "'", 1, -1, CompareMethod.Text))
            mCom.Parameters.AddWithValue("@DaimonNo", sDaimonNo)
            mCom.ExecuteNonQuery()
            mConn.Close()
            '常駐ＤＢ
            mConn.ConnectionString = CreateMasterDBConnStr()
            mConn.Open()
            mCom = New OleDbCommand(sSQL, mConn)
            mCom.Parameters.AddWithValue("@ExamText", Replace(strtmp1, "''", "'", 1, -1, CompareMethod.Text))
            mCom.Parameters.AddWithValue("@DaimonNo", sDaimonNo)
            mCom.ExecuteNonQuery()
            mConn.Close()
            
            Exit Sub
        Catch ex As Exception
            mConn.Close()
            MessageBox.Show("frmMain:txtKaniHyouji_LostFocus：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same save steps as the memo handler but writes the ExtraMemo field. It updates
    ''' only the two databases, not the grid tables.
    ''' </summary>
    Private Sub txtBikou_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBikou.LostFocus
        Dim iRow As Integer
        Dim strtmp1 As String
        Dim sSQL As String
        Dim sDaimonNo As String = ""
        Dim mConn As New OleDbConnection
        Dim mCom As OleDbCommand
        
        '-----------------
        'バッファ変換
        '-----------------
        If txtBikou.ReadOnly Then
            Exit Sub
        End If
        
        Try
            '-----------------
            '選択中行の確認
            '------------------
            Select Case pv_iActiveGrid
                Case tpcNum.dpResults
                    iRow = dgResult.CurrentCell.RowNumber
                Case tpcNum.dpWel
                    iRow = dgWel.CurrentCell.RowNumber
                Case Else
                    Exit Sub
            End Select
            
            '------------------
            '更新情報の設定
            '------------------
            strtmp1 = Replace(Trim(txtBikou.Text), "'", "''", 1, -1, CompareMethod.Text)
            If strtmp1 = "" Then
                strtmp1 = " "
            End If
            sSQL = "UPDATE MainIndex SET " & _
                    "ExtraMemo=? "
            Select Case pv_iActiveGrid
                Case tpcNum.dpResults
                    sSQL = sSQL & "WHERE DaimonNo=?"
                    sDaimonNo = GetStringFromDataGrid(dgResult, iRow, 21) & ""
                Case tpcNum.dpWel
                    sSQL = sSQL & "WHERE DaimonNo=?"
                    sDaimonNo = GetStringFromDataGrid(dgWel, iRow, 21) & ""
            End Select
            
            '-----------------
            'ＤＢへの更新
            '-----------------
            '実ＤＢ
            mConn.ConnectionString = CreateDBConnStr()
            mConn.Open()
            mCom = New OleDbCommand(sSQL, mConn)
            mCom.Parameters.AddWithValue("@ExtraMemo", Replace(strtmp1, "''", "'", 1, -1, CompareMethod.Text))
            mCom.Parameters.AddWithValue("@DaimonNo", sDaimonNo)
            mCom.ExecuteNonQuery()
            mConn.Close()
            '常駐ＤＢ
            mConn.ConnectionString = CreateMasterDBConnStr()
            mConn.Open()
            mCom = New OleDbCommand(sSQL, mConn)
            mCom.Parameters.AddWithValue("@ExtraMemo", Replace(strtmp1, "''", "'", 1, -1, CompareMethod.Text))
            mCom.Parameters.AddWithValue("@DaimonNo", sDaimonNo)
            mCom.ExecuteNonQuery()
            mConn.Close()
            
            Exit Sub
        Catch ex As Exception
            mConn.Close()
            MessageBox.Show("frmMain:txtBikou_LostFocus：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End Try

    End Sub
    
    
    '*********************************************************
    '機能:プレビュー有効/無効設定処理
    '*********************************************************
    Private Sub SetPreViewEnable()
        ' When the setting equals "normal" in any letter case, the ExamText box and the search
        ' controls are usable and the preview tab docks at the bottom. Any other value, including
        ' an empty one, hides the box, disables searching and lets the preview tab fill its panel.
        Try
            If strctMySubject.sZenbunKensakuPreView.ToLower = "normal" Then
                lblTitleKanihyouji.Visible = True
                txtKaniHyouji.Visible = True
                cboFreeWord.Enabled = True
                btnGo.Enabled = True
                gboxKensakuTaisyou.Enabled = True
                gboxListJunjo.Enabled = True
                TabCtrPreview.Dock = System.Windows.Forms.DockStyle.Bottom
            Else
                lblTitleKanihyouji.Visible = False
                txtKaniHyouji.Visible = False
                cboFreeWord.Enabled = False
                btnGo.Enabled = False
                gboxKensakuTaisyou.Enabled = False
                gboxListJunjo.Enabled = False
                TabCtrPreview.Dock = System.Windows.Forms.DockStyle.Fill
            End If
            Exit Sub
        Catch ex As Exception
            MessageBox.Show("(SetPreViewEnable)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
            Exit Sub
        End Try
    End Sub
    
    
    '*********************************************************
    '機能：DataGridから[iRow]番目のファイルID,DaimonIDを取得する
    '*	INPUT:	oDataGrid	:データグリッド
    '*			iRow		:行No
    '*	OUTPUT:	iFileID			:ファイルID
    '*			iDaimonID		：大問ID
    '*********************************************************
    Public Sub GetFileID(ByVal oDataGrid As System.Windows.Forms.DataGrid, _
                      ByVal iRow As Integer, _
                      ByRef iFileID As Integer, _
                      ByRef iDaimonID As Integer)
        ' Reads both IDs from the columns whose indexes are pv_ciColumnFileID and
        ' pv_ciColumnDaimonID. A blank or non-numeric cell makes CInt throw; the error message is
        ' shown, and any ID not yet assigned keeps the caller's value.
        Try
            '----------------------------
            '取得項目の設定
            '----------------------------
            'ファイルID
            iFileID = CInt(GetStringFromDataGrid(oDataGrid, iRow, pv_ciColumnFileID))
            '大問ID
            iDaimonID = CInt(mdlCommon.GetStringFromDataGrid(oDataGrid, iRow, pv_ciColumnDaimonID))

            Exit Sub

        Catch ex As Exception
            MessageBox.Show("mdlCommon:GetFileID：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End Try
    End Sub
    Private Sub txtKaniHyouji_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKaniHyouji.DoubleClick
        ' Double-clicking the text box has the same effect as clicking the MaxMin menu item.
        MenuEMaxMin.PerformClick()
    End Sub
    
    
    Private Sub PanelPreviewControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelPreviewControl.Click
        Call ControlPreview()
    End Sub
    
    ''' <summary>
    ''' While hovered, the button uses image 1 if the preview is shown and image 3 if it is hidden.
    ''' On leave it returns to image 0 or 2, the same resting pair that ControlPreview sets.
    ''' </summary>
    Private Sub PanelPreviewControl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelPreviewControl.MouseEnter
        If MenuEPreView.Checked Then
            btnPreviewControl.ImageIndex = 1
        Else
            btnPreviewControl.ImageIndex = 3
        End If
    End Sub
    
    Private Sub PanelPreviewControl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelPreviewControl.MouseLeave
        If MenuEPreView.Checked Then
            btnPreviewControl.ImageIndex = 0
        Else
            btnPreviewControl.ImageIndex = 2
        End If
    End Sub

    Private Sub btnPreviewControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreviewControl.Click

        ' Focus moves to txtDummy, and DoEvents lets pending messages run, so any LostFocus save
        ' on the box being left runs before the panel changes.
        Me.ActiveControl = txtDummy
        Application.DoEvents()
        Call ControlPreview()
    End Sub

    ''' <summary>
    ''' These two handlers are wired to btnPreviewControl despite their names. They repeat the
    ''' panel's hover behaviour for the button itself.
    ''' </summary>
    Private Sub btnPreviewClose_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreviewControl.MouseEnter
        If MenuEPreView.Checked Then
            btnPreviewControl.ImageIndex = 1
        Else
            btnPreviewControl.ImageIndex = 3
        End If
    End Sub

    Private Sub btnPreviewClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreviewControl.MouseLeave
        If MenuEPreView.Checked Then
            btnPreviewControl.ImageIndex = 0
        Else
            btnPreviewControl.ImageIndex = 2
        End If
    End Sub
    
    '****************************************************
    '機能：開閉ボタンを押してプレビュー欄を開閉させる
    '****************************************************
    Private Sub ControlPreview()
        ' Toggles the preview panel, with MenuEPreView.Checked recording whether it is shown. The
        ' width is saved when the panel is hidden and restored when it is shown; for example,
        ' hiding at width 300 stores 300, and showing sets PanelRight.Width back to 300.
        ' ResizeSearchTree runs after either change.
        ControlGridArea()
        If MenuEPreView.Checked Then
            'PanelRight コントロール
            pv_iPreviewWidth = PanelRight.Width
            'プレビュー欄を隠す
            PanelRight.Visible = False
            btnPreviewControl.ImageIndex = 2
            ToolTip1.SetToolTip(btnPreviewControl, TIPS_PREVHIDE)
            ToolTip1.SetToolTip(PanelPreviewControl, TIPS_PREVHIDE)
            MenuEPreView.Checked = False
            MenuEMaxMin.Enabled = False
         Else
            'プレビュー欄を表示する
            '前の幅に戻す
            PanelRight.Width = pv_iPreviewWidth
            PanelRight.Visible = True
            btnPreviewControl.ImageIndex = 0
            ToolTip1.SetToolTip(btnPreviewControl, TIPS_PREVSHOW)
            ToolTip1.SetToolTip(PanelPreviewControl, TIPS_PREVSHOW)
            MenuEPreView.Checked = True
            MenuEMaxMin.Enabled = True
            ' The text box is refitted after the width is restored, because its size is computed
            ' from PanelRightBtm.
            ResizePreviewArea()
        End If
        ResizeSearchTree()
    End Sub
    '****************************************************
    '機能：データグリッドの位置を調整する処理
    '****************************************************
    Private Sub ControlGridArea()
        Try
            
        Catch ex As Exception
            MessageBox.Show("frmMain:ControlGridArea：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End Try
    End Sub
    '****************************************************
    '機能：検索結果欄の表示
    '****************************************************
    Private Sub SetDataGrid1()
        '
        Dim colwRows1(24) As Integer
        ' The 25 widths, indexes 0 to 24, must cover every index up to UBound(pb_sMappingNameTbl1),
        ' or the .Width line throws.
        Dim clm1() As System.Windows.Forms.DataGridColumnStyle
        ' Sets up dgResult with one table style whose MappingName is t_MainIndex, so the style
        ' applies only when the grid is bound to a table of that name. Each entry in
        ' pb_sMappingNameTbl1 gets one column, and indexes 22 to 24 have width 0, so those columns
        ' stay in the data but are not shown.
        Dim TS1 As System.Windows.Forms.DataGridTableStyle = New System.Windows.Forms.DataGridTableStyle
        Dim f As Integer
        'ﾁｪｯｸ
        colwRows1(0) = 35
        '編集
        colwRows1(1) = 35
        '解答
        colwRows1(2) = 35
        '年度
        colwRows1(3) = 35
        '校種
        colwRows1(4) = 50
        
        '県名
        colwRows1(5) = 50
        '大学
        colwRows1(6) = 80
        '学部学科
        colwRows1(7) = 90
        '日程
        colwRows1(8) = 80
        '大問
        colwRows1(9) = 35
        '分類１
        colwRows1(10) = 100
        '分類２
        colwRows1(11) = 100
        '分類３
        colwRows1(12) = 100
        '分類４
        colwRows1(13) = 100
        '分類５
        colwRows1(14) = 100
        '分類６
        colwRows1(15) = 100
        '分類７
        colwRows1(16) = 100
        '分類８
        colwRows1(17) = 100
        '難易度
        colwRows1(18) = 50
        '解答方式
        colwRows1(19) = 50
        'メモ
        colwRows1(20) = 100
        '問題ｺｰﾄﾞ
        colwRows1(21) = 60

        '追加分
        'NyushiInfo
        colwRows1(22) = 0
        'FileID
        colwRows1(23) = 0
        '検索条件
        colwRows1(24) = 0

        'プロパティ設定
        With dgResult
            ' Row headers are hidden, so RowHeaderWidth has a visible effect only if headers are
            ' turned on again.
            .CaptionVisible = False
            .RowHeadersVisible = False
            .RowHeaderWidth = 20
        End With


        'データグリッドテーブルスタイル設定
        With TS1
            .MappingName = "t_MainIndex"
            .SelectionBackColor = Color.RoyalBlue
            .SelectionForeColor = Color.White
            .AllowSorting = True
        End With

        'データグリッドカラムタイル設定

        ReDim clm1(UBound(pb_sMappingNameTbl1))
        ' Index 0 gets a check-box column and every other index gets a read-only text column.
        ' Column 0 of the bound table is therefore expected to hold Boolean values.
        For f = LBound(clm1) To UBound(clm1)
            If f = 0 Then
                clm1(f) = New DataGridBoolColumn
            Else
                clm1(f) = New DataGridTextBoxColumn
            End If
            '問題のテレコと変わりのマークのときはセンタリング
            If f = 1 Or f = 2 Or f = 3 Then
                ' Columns 1 to 3 are centered.
                clm1(f).Alignment = HorizontalAlignment.Center
            End If
            With clm1(f)
                .MappingName = pb_sMappingNameTbl1(f)
                ' The header text is the mapping name itself.
                .HeaderText = pb_sMappingNameTbl1(f)
                .Width = colwRows1(f)
                .NullText = " "
                .ReadOnly = True
            End With
            TS1.GridColumnStyles.Add(clm1(f))
        Next f
        '
        'グリッドにテーブルスタイルを追加
        dgResult.TableStyles.Add(TS1)
        '
        dgResult.AllowDrop = False

        'データグリッド　AllowSorting
        dgResult.AllowSorting = True

        ' From this point, the LostFocus handlers read dgResult until pv_iActiveGrid is changed
        ' again.
        pv_iActiveGrid = tpcNum.dpResults
    End Sub
    
    '****************************************************
    '機能：お気に入り欄の表示
    '****************************************************
    Private Sub SetDataGrid2()
        ' Uses the same column set as SetDataGrid1, but every column from index 9 onward has width
        ' 0, so only columns 0 to 8 are shown. It also creates the empty t_Wel table itself, with
        ' a Boolean column 0 and String columns for the rest, and binds dgWel to it.
        Dim colwRows1(24) As Integer
        Dim f As Integer
        'List1 カラム幅
        'ﾁｪｯｸ
        colwRows1(0) = 35
        '編集
        colwRows1(1) = 35
        '解答
        colwRows1(2) = 35
        '年度
        colwRows1(3) = 35
        '校種
        colwRows1(4) = 50
        '県名
        colwRows1(5) = 50
        '大学
        colwRows1(6) = 80
        '学部学科
        colwRows1(7) = 90
        '日程
        colwRows1(8) = 80
        '大問
        colwRows1(9) = 0
        '分類１
        colwRows1(10) = 0
        '分類２
        colwRows1(11) = 0
        '分類３
        colwRows1(12) = 0
        '分類４
        colwRows1(13) = 0
        '分類５
        colwRows1(14) = 0
        '分類６
        colwRows1(15) = 0
        '分類７
        colwRows1(16) = 0
        '分類８
        colwRows1(17) = 0
        '難易度
        colwRows1(18) = 0
        '解答方式
        colwRows1(19) = 0
        'メモ
        colwRows1(20) = 0
        '問題ｺｰﾄﾞ
        colwRows1(21) = 0

        '追加分
        'NyushiInfo
        colwRows1(22) = 0
        'FileID
        colwRows1(23) = 0
        '検索条件
        colwRows1(24) = 0


        'データグリッドテーブル設定
        Dim ds As DataSet = New DataSet("ts_Wel")
        Dim dt As DataTable

        Try

            'プロパティ設定
            With Me.dgWel
                ' A click does not focus the tray (SetStyle is protected): Mono's DataGrid throws
                ' when it enters or leaves the tray while the tray is empty.
                GetType(Control).GetMethod("SetStyle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Me.dgWel, New Object() {ControlStyles.Selectable, False})
                .CaptionVisible = False
                .RowHeadersVisible = False
                .RowHeaderWidth = 20
            End With

            'データテーブル作成
            dt = ds.Tables.Add("t_Wel")

            'データグリッドテーブルスタイル設定
            Dim TS1 As DataGridTableStyle = New DataGridTableStyle
            With TS1
                .MappingName = "t_Wel"
                .SelectionBackColor = Color.LightGray
                .SelectionForeColor = Color.Black
                .AllowSorting = False
            End With

            'データグリッドカラムタイル設定

            Dim clm1(UBound(pb_sMappingNameTbl1)) As DataGridColumnStyle
            For f = LBound(clm1) To UBound(clm1)
                If f = 0 Then
                    ' The table's column types match the column styles: Boolean for the check-box
                    ' column and String for the text columns.
                    clm1(f) = New System.Windows.Forms.DataGridBoolColumn
                    'データテーブルにカラム追加
                    'データタイプ定義
                    dt.Columns.Add(pb_sMappingNameTbl1(f), System.Type.GetType("System.Boolean"))
                Else
                    clm1(f) = New DataGridTextBoxColumn
                    'データテーブルにカラム追加
                    'データタイプ定義
                    dt.Columns.Add(pb_sMappingNameTbl1(f), System.Type.GetType("System.String"))
                End If
                '問題のテレコと変わりのマークのときはセンタリング
                If f = 1 Or f = 2 Or f = 3 Then
                    clm1(f).Alignment = HorizontalAlignment.Center
                End If
                With clm1(f)
                    .MappingName = pb_sMappingNameTbl1(f)
                    .HeaderText = pb_sMappingNameTbl1(f)
                    .Width = colwRows1(f)
                    .NullText = " "
                    .ReadOnly = True
                End With
                TS1.GridColumnStyles.Add(clm1(f))
            Next f
            '
            'グリッドにテーブルスタイルを追加
            dgWel.TableStyles.Add(TS1)
            ' Binds dgWel to the t_Wel table built above. The table starts with no rows, so the
            ' grid stays empty until rows are added to it.
            dgWel.SetDataBinding(ds, "t_Wel")
            '
            dgWel.AllowDrop = True
            'データグリッド　AllowSorting
            dgWel.AllowSorting = False

        Catch ex As Exception
            MessageBox.Show("frmMain:SetDataGrid2：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End Try
    End Sub
    
    '****************************************************
    '機能：検索結果の件数と現在行を表示し、先頭行のプレビューを表示する
    '****************************************************
    Private Sub ShowRecords()
        ' Shows the row count, selects the first row and previews it. With zero rows it stops
        ' after showing 0 as the count, and leaves the current-row box and the preview as they
        ' were.
        Dim iMaxRow As Integer
        Try
            iMaxRow = GetMaxRow(dgResult)
            lblMaxRecCount.Text = CStr(iMaxRow)
            If iMaxRow = 0 Then Exit Sub
            ' Setting CurrentRowIndex moves the current row, while Select only highlights it, so
            ' both are set.
            dgResult.CurrentRowIndex = 0
            dgResult.Select(0)
            ' The row box counts from 1, so row index 0 is shown as 1.
            txtRecCount.Text = CStr(dgResult.CurrentCell.RowNumber + 1)
            ShowCurrentPreview(dgResult)
        Catch ex As Exception
            MessageBox.Show("frmMain:ShowRecords：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '****************************************************
    '機能：簡易表示欄(txtKaniHyouji)をプレビュー欄の大きさに合わせる
    '****************************************************
    Private Sub ResizePreviewArea()
        ' Places the lock and size buttons at the right edge of PanelRightBtm and stretches
        ' txtKaniHyouji to meet them. Its height runs down to the top of the preview tab, or to
        ' the bottom of the panel when the tab is hidden. For example, a client width of 400 and a
        ' 20-wide lock button put the button's Left at 376, and a box whose Top is 10 with the tab
        ' at 200 gets a height of 186.
        Dim iBottom As Integer
        If TabCtrPreview.Visible Then
            iBottom = TabCtrPreview.Top
        Else
            iBottom = PanelRightBtm.ClientSize.Height
        End If
        btnLockKaniHyouji.Left = PanelRightBtm.ClientSize.Width - btnLockKaniHyouji.Width - 4
        btnSizeKaniHyouji.Left = btnLockKaniHyouji.Left - btnSizeKaniHyouji.Width
        txtKaniHyouji.Width = btnLockKaniHyouji.Right - txtKaniHyouji.Left
        ' Math.Max keeps the height from going negative when the tab sits above the box's top plus
        ' its 4-pixel margin.
        txtKaniHyouji.Height = Math.Max(0, iBottom - txtKaniHyouji.Top - 4)
    End Sub

    ''' <summary>
    ''' Returns the number of rows in the grid's bound table. The DataSet and table are read outside
    ''' the Try, so a grid without a DataSet throws to the caller; ShowRecords catches that in its
    ''' own handler.
    ''' </summary>
    Public Function GetMaxRow(ByRef DataGrid As System.Windows.Forms.DataGrid) As Integer
        Dim dsData As System.Data.DataSet
        Dim dtData As System.Data.DataTable

        dsData = DataGrid.DataSource
        dtData = dsData.Tables(DataGrid.DataMember)

        Try
            GetMaxRow = dtData.Rows.Count
            Exit Function
        Catch ex As Exception
            MessageBox.Show("(GetMaxRow)エラー番号：" & CStr(Err.Number) & vbCrLf & Err.Description, "エラー")
            Exit Function
        End Try
    End Function
    

End Class
