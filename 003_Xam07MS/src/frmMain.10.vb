' Serves the buttons and menu items that open material for the selected row of the results grid or
' the dpWel grid: an mp3, a PDF, a text view, a Word or Ichitaro document, or an info view. Each
' handler moves focus to txtDummy, plays Type.wav, then acts on the grid named by pv_iActiveGrid
' if that grid has rows. The helpers read the row through GetSelectedLine_dbResult, take the file
' name from column 21, find a data folder in strctMySubject.sDataDir at the year minus 2000, show
' a wait cursor, and either report a missing file or open it through the shell or COM automation.
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Security.AccessControl
Imports SearchTreeLib
Imports System.IO
Imports System.Data.OleDb
Imports System.Text.UTF8Encoding

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "プライベート変数の宣言"
    '現在のタブ上で選択されている行のDataGridを返す

#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Gives the grid's current row index, which every file helper below uses to read the selected
    ''' row. If reading it throws, as with a Nothing grid, the error number and text are shown and
    ''' the function falls through to its default return of 0, so callers then read row 0.
    ''' </summary>
    Private Function GetSelectedLine_dbResult(ByRef DataGrid As DataGrid) As Integer
        Try
            '現在の選択行を返す
            Return DataGrid.CurrentRowIndex

        Catch ex As Exception
            MessageBox.Show("(GetSelectedLine_dbResult)エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try
    End Function


    '//*********************************************************
    '//  Name            :btnListenSound_Click
    '//  Outline         :音声
    '//  Arguments       :
    '//  Returns         :
    '//  Remarks         :
    '//  History         :2005.11.XX Created
    '//*********************************************************
    Private Sub btnListenSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListenSound.Click, MenuEOpenSound.Click
        ' Focus leaves the grid for txtDummy, and DoEvents lets the resulting messages run before
        ' the sound plays and the row is read. The same prelude opens every click handler below.
        Me.ActiveControl = Me.txtDummy
        Application.DoEvents()

        Call PlaySound("Type.wav")

        ' Only the results grid and the dpWel grid are served; any other value of pv_iActiveGrid
        ' does nothing. A grid whose GetMaxRow is 0 is skipped, so no row is ever read from an
        ' empty grid.
        Select Case pv_iActiveGrid
            Case tpcNum.dpResults
                If Me.GetMaxRow(Me.dgResult) > 0 Then
                    OpenFileSound(Me.dgResult)
                End If

            Case tpcNum.dpWel
                If Me.GetMaxRow(Me.dgWel) > 0 Then
                    OpenFileSound(Me.dgWel)
                End If
        End Select
    End Sub

    '//*********************************************************
    '//  Name            :btnDispPDF_Click
    '//  Outline         :ＰＤＦ
    '//  Arguments       :
    '//  Returns         :
    '//  Remarks         :
    '//  History         :2005.11.XX Created
    '//*********************************************************
    Private Sub btnDispPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDispPDF.Click, MenuEEditPDF.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()

        Call PlaySound("Type.wav")

        ' Opens the PDF for the selected row through DispFile; with its default bExistCheck of
        ' False, a missing file is reported to the user.
        Select Case pv_iActiveGrid
            Case tpcNum.dpResults
                If Me.GetMaxRow(Me.dgResult) > 0 Then
                    Call Me.DispFile("PDF", Me.dgResult)
                End If

            Case tpcNum.dpWel
                If Me.GetMaxRow(Me.dgWel) > 0 Then
                    Call Me.DispFile("PDF", Me.dgWel)
                End If
        End Select
    End Sub

    '//*********************************************************
    '//  Name            :btnDispText_Click
    '//  Outline         :テキスト
    '//  Arguments       :
    '//  Returns         :
    '//  Remarks         :
    '//  History         :2005.11.XX Created
    '//*********************************************************
    Private Sub btnDispText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDispText.Click, MenuEEditText.Click
        Me.ActiveControl = txtDummy
        Application.DoEvents()

        Call PlaySound("Type.wav")

        ' The text view goes through DispTxtFile with False as its second argument, under the same
        ' grid choice and empty-grid guard as the other handlers.
        Select Case pv_iActiveGrid
            Case tpcNum.dpResults
                If Me.GetMaxRow(Me.dgResult) > 0 Then
                    Call Me.DispTxtFile(Me.dgResult, False)
                End If

            Case tpcNum.dpWel
                If Me.GetMaxRow(Me.dgWel) > 0 Then
                    Call Me.DispTxtFile(Me.dgWel, False)
                End If

        End Select
    End Sub

#End Region

#Region "ファイルを開く処理"


    '//*********************************************************
    '//  Name            :OpenFile
    '//  Outline         :選択した行のファイルを開く
    '//  Arguments       :[i]grdData DataGrid：開く行を含むDataGrid
    '//                  :[i]bOpen    Boolean ：実際に開かない場合はFalse
    '//  Returns         :     Boolean : ファイル存在状況（存在する：True/存在しない：False）
    '//  Remarks         :
    '//  History         :2003.11.29 Created
    '//  History         :2005.11.15 ファイル形式を自由に扱えるよう修正
    '//*********************************************************
    Private Function OpenFileSound(ByRef grdData As DataGrid, Optional ByVal bOpen As Boolean = True) As Boolean
        ' Returns True when the .mp3 for the selected row exists and, with bOpen True, was handed
        ' to the shell. With bOpen False the method only checks existence and shows nothing when
        ' the file is missing.
        Dim iLine As Integer
        Dim sWk As String
        Dim sFilePath As String
        Dim sFileName As String
        Dim sYear As String

        Dim bOpenRet As Boolean = True

        '2005.12.07 ファイルが存在しない場合にカーソルが砂時計のまま
        Dim currentcursor As Cursor

        ' The cursor in effect on entry is saved so that each exit path, including the error
        ' paths, can put it back before a message box shows.
        currentcursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Try
            iLine = GetSelectedLine_dbResult(grdData)
            sFileName = GetStringFromDataGrid(grdData, iLine, 21)
            ' The year folder is the first four characters of column 21, and the full value is the
            ' file name. A value shorter than four characters throws and ends in the outer error
            ' message with a False result.
            sYear = GetStringFromDataGrid(grdData, iLine, 21).Substring(0, 4)

            'ファイルパスを組み立てる

            sFilePath = strctMySubject.sDataDir(GetYearByFileName(sFileName) - 2000)

            ' Example: a column 21 value of 2005A1 gives the data dir plus \voice\2005\2005A1.mp3;
            ' the data dir is the sDataDir entry at GetYearByFileName minus 2000, so a year of
            ' 2005 uses index 5.
            sWk = sFilePath & "\voice\" & sYear & "\" & sFileName & ".mp3"

            'ファイルの存在を確認
            If Not File.Exists(sWk) Then
                ' Exit Try jumps to the statements after End Try, so the cursor is still restored
                ' and bOpenRet returned on both the silent and the reported exit.
                bOpenRet = False

                '存在しない場合は、エラーメッセージを出して処理終了

                If Not bOpen Then
                    Exit Try
                End If
                Cursor.Current = currentcursor
                MessageBox.Show("指定されたファイルが存在しません。" & vbCrLf & _
                                "ファイル名：" & sWk, _
                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            If bOpen Then
                Try
                    ' Process.Start opens the file with whatever program the system associates
                    ' with .mp3. If that throws, the result becomes False and the user is told no
                    ' player is installed.
                    Process.Start(sWk)

                Catch ex As Exception 'ファイルが開けない場合にエラーになる
                    bOpenRet = False
                    Cursor.Current = currentcursor
                    MsgBox("mp3ファイルを再生できるプレーヤーがインストールされていません", MsgBoxStyle.Exclamation, "エラー")

                End Try
            End If


        Catch ex As Exception
            bOpenRet = False
            Cursor.Current = currentcursor
            MessageBox.Show("frmMain:OpenFileSound：" & Err.Number & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = currentcursor
        Return bOpenRet
    End Function

    '//*********************************************************
    '//  Name            :DispFile
    '//  Outline         :ファイルを表示する
    '//  Arguments       :[i]sFileType 
    '//  Returns         :
    '//  Remarks         :
    '//  History         :2005.11.15 参考コード流用
    '//*********************************************************
    Private Function DispFile(ByVal sFileType As String, ByRef DataGrid As DataGrid, Optional ByVal bExistCheck As Boolean = False) As Boolean
        ' Starts at True and becomes False only when bExistCheck is True and the file is missing.
        ' A missing file reported by message box, a failed open, or a caught error all still
        ' return True.
        DispFile = True

        Dim iLineNum As Integer
        Dim sPath, sFileName As String
        Dim sYear As String
        Dim sFileExtension As String
        Dim sDirName As String

        'sFileTypeによるファイル種類の設定
        If sFileType = "PDF" Then
            sDirName = "\PDF\"
            sFileExtension = "0.PDF"
        ElseIf sFileType = "TXT" Then
            sDirName = "\TXT0\"
            sFileExtension = "0.TXT"
        ElseIf sFileType = "Word" Then
            sDirName = "\Word\"
            sFileExtension = "0.DOC"
        ElseIf sFileType = "Ichitaro" Then
            sDirName = "\Ichitaro\"
            sFileExtension = "0.jtd"
        End If

        Try
            ' Unlike OpenFileSound, this method sets the form's own Cursor property and resets it
            ' to Default rather than to a saved value.
            Me.Cursor = Cursors.WaitCursor

            iLineNum = GetSelectedLine_dbResult(DataGrid)
            ' The file name is the first six characters of column 21 and the year folder its first
            ' four, and the suffix chosen above starts with 0. Example: 20051234 gives name 200512
            ' and, for PDF, the data dir plus \PDF\2005\2005120.PDF.
            sFileName = GetStringFromDataGrid(DataGrid, iLineNum, 21).Substring(0, 6)        '問題テキストファイル名(問題小分類コード+枝番号+ファイル番号)
            sYear = GetStringFromDataGrid(DataGrid, iLineNum, 21).Substring(0, 4)           '西暦

            'ファイルパスを組み立てる
            sPath = strctMySubject.sDataDir(GetYearByFileName(sFileName) - 2000) & sDirName & _
                        sYear & "\" & sFileName & sFileExtension        '.DocのDataDir部分を修正

            'ファイルの存在を確認
            If Not System.IO.File.Exists(sPath) Then
                ' The cursor is reset before either early exit, because Exit Function inside the
                ' Try leaves without reaching the reset that follows the open.
                Me.Cursor = Cursors.Default
                If bExistCheck Then
                    DispFile = False
                    Exit Function
                End If
                MessageBox.Show("指定されたファイルが存在しません。" & vbCrLf & _
                                "ファイル名：" & sPath, _
                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' When bExistCheck is True the file has been found, so the method returns True without
            ' opening it.
            If Not bExistCheck Then
                ' Process.Start uses the shell association for the extension. If it throws, only
                ' the PDF case tells the user (about Acrobat Reader); other types fail silently,
                ' and the cursor is reset after this block.
                Try
                    'ファイルを開く
                    Process.Start(sPath)
                Catch ex As Exception
                    'ファイルが開けない場合にエラーになる

                    If sFileType = "PDF" Then
                        Me.Cursor = Cursors.Default
                        MessageBox.Show("Acrobat Readerがインストールされていません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End Try
            End If
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("(DispFile)エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try

    End Function

    '//*********************************************************
    '//  Name            :btnDispWpApp_Click
    '//  Outline         :MS Word / Ichitaro
    '//  Arguments       :
    '//  Returns         :
    '//  Remarks         :
    '//  History         :2005.11.XX Created
    '//*********************************************************
    Private Sub btnDispWpApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDispWpApp.Click
        ' Opens the word-processor document in its question-only form: bZenmon False, no existence
        ' check, and no jump to the answer.
        Me.ActiveControl = Me.txtDummy
        Application.DoEvents()

        Call PlaySound("Type.wav")

        Select Case pv_iActiveGrid
            Case tpcNum.dpResults
                If Me.GetMaxRow(Me.dgResult) > 0 Then
                    Call Me.DispWpFile(False, Me.dgResult, False, False)
                End If

            Case tpcNum.dpWel
                If Me.GetMaxRow(Me.dgWel) > 0 Then
                    Call Me.DispWpFile(False, Me.dgWel, False, False)
                End If
        End Select
    End Sub

    '//*********************************************************
    '//  Name            :btnDispWpAppAll_Click
    '//  Outline         :MS Word / Ichitaro（全文を表示）
    '//  Arguments       :
    '//  Returns         :
    '//  Remarks         :
    '//  History         :2005.11.XX Created
    '//*********************************************************
    Private Sub btnDispWpAppAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDispWpAppAll.Click, MenuEEditDoc.Click
        ' Same as the question-only handler but with bZenmon True, which for years from 2004
        ' builds a title and goes through DispWpFile_C instead of DispWpFile_A.
        Me.ActiveControl = txtDummy
        Application.DoEvents()

        Call PlaySound("Type.wav")

        Select Case pv_iActiveGrid
            Case tpcNum.dpResults
                If Me.GetMaxRow(Me.dgResult) > 0 Then
                    Call Me.DispWpFile(True, Me.dgResult, False, False)
                End If

            Case tpcNum.dpWel
                If Me.GetMaxRow(Me.dgWel) > 0 Then
                    Call Me.DispWpFile(True, Me.dgWel, False, False)
                End If

        End Select
    End Sub

    '//*********************************************************
    '//  Name            :btnDispWpAppAns_Click
    '//  Outline         :MS Word / Ichitaro（解答のみ表示）
    '//  Arguments       :
    '//  Returns         :
    '//  Remarks         :
    '//  History         :2005.11.XX Created
    '//*********************************************************
    Private Sub btnDispWpAppAns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDispWpAppAns.Click
        ' Passes bJumpAns True so that, once the document opens, the view is moved to the answer.
        Me.ActiveControl = txtDummy
        Application.DoEvents()

        Call PlaySound("Type.wav")

        Select Case pv_iActiveGrid
            Case tpcNum.dpResults
                If Me.GetMaxRow(Me.dgResult) > 0 Then
                    Call Me.DispWpFile(False, Me.dgResult, False, True)
                End If

            Case tpcNum.dpWel
                If Me.GetMaxRow(Me.dgWel) > 0 Then
                    Call Me.DispWpFile(False, Me.dgWel, False, True)
                End If
        End Select
    End Sub

    '//*********************************************************
    '//  Name            :btnDispInfo_Click
    '//  Outline         :問題情報
    '//  Arguments       :
    '//  Returns         :
    '//  Remarks         :
    '//  History         :2005.11.XX Created
    '//*********************************************************
    Private Sub btnDispInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDispInfo.Click
        ' Shows the information view for the selected row via DispFileInfo, with False as its
        ' second argument.
        Me.ActiveControl = txtDummy
        Application.DoEvents()

        Call PlaySound("Type.wav")

        Select Case pv_iActiveGrid
            Case tpcNum.dpResults
                If Me.GetMaxRow(Me.dgResult) > 0 Then
                    Call Me.DispFileInfo(Me.dgResult, False)
                End If

            Case tpcNum.dpWel
                If Me.GetMaxRow(Me.dgWel) > 0 Then
                    Call Me.DispFileInfo(Me.dgWel, False)
                End If
        End Select
    End Sub

    '//*********************************************************
    '//  Name            :DispWpFile
    '//  Outline         :Word/Ichitaroを表示する
    '//  Arguments       :[i]bZenmon   Boolean : 問題概要の表示も含める場合はTrue
    '//                  :[i]bJumpAns  Boolean : 問題文の表示時に解答までジャンプする場合はTrue
    '//                  :[i]DataGrid  DataGrid : Word/Ichitaroを表示する対象のDataGrid
    '//  Returns         : Boolean : 指定したファイルがない場合はFalse
    '//  Remarks         :
    '//  History         :2005.11.XX Created
    '//  History         :2007.02.09 データグリッドから全角スペースを抜く
    '//*********************************************************
    Private Function DispWpFile(ByVal bZenmon As Boolean, ByRef DataGrid As DataGrid, ByVal bExistCheck As Boolean, Optional ByVal bJumpAns As Boolean = True) As Boolean
        ' Chooses one of three display routines from the year of the file name and bZenmon, and
        ' returns what that routine returns. An exception is shown as a message and leaves the
        ' result at its starting True.
        Dim RetVal As Boolean

        RetVal = True

        Dim sFileName, sDaimonPos As String
        Dim iLineNum, iYear As Integer
        Dim iFileID As Integer

        'データグリッドから削った全角スペース分を追加
        Dim sTitle As String

        Dim currentcursor As Cursor

        currentcursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Try
            iLineNum = GetSelectedLine_dbResult(DataGrid)
            sFileName = GetStringFromDataGrid(DataGrid, iLineNum, 21)        '問題テキストファイル名(問題小分類コード+枝番号+ファイル番号)
            sDaimonPos = GetStringFromDataGrid(DataGrid, iLineNum, pv_ciColumnDaimonID)            '問題位置番号
            ' The file ID cell is converted implicitly to Integer, so a non-numeric value throws
            ' here and ends in the error message.
            iFileID = GetStringFromDataGrid(DataGrid, iLineNum, pv_ciColumnFileID)           'ファイルID
            iYear = GetYearByFileName(sFileName)

            ' From 2004 on, bZenmon True goes to DispWpFile_C with a title and bZenmon False goes
            ' to DispWpFile_A. Before 2004 the roles flip: bZenmon True goes to DispWpFile_A and
            ' False goes to DispWpFile_B with the title and question position.
            If iYear >= 2004 Then
                If bZenmon Then
                    '問題概要の文字列

                    ''最後桁を 0 にして全門とする
                    sTitle = VB.Left(sFileName, sFileName.Length - 1) & "0" & vbCrLf

                    ' The title is three lines: the file name with its last character replaced by
                    ' 0, then year, Japanese subject name and column 22 joined by full-width
                    ' spaces, then a blank line. Example: a file name of 2005123 puts 2005120 on
                    ' the first line.
                    sTitle = sTitle & iYear.ToString() & _
                             "年　" & strctMySubject.sSubjectNameJP & "　" & _
                             GetStringFromDataGrid(DataGrid, iLineNum, 22) & Chr(13) & Chr(10)

                    sTitle = sTitle & vbCrLf
                    ''この中に出力

                    RetVal = DispWpFile_C(sFileName, iYear, sTitle, bExistCheck)
                Else
                    '''位置を決める

                    RetVal = DispWpFile_A(sFileName, iYear, bExistCheck, bJumpAns)
                End If
            Else
                If bZenmon Then
                    '前門ＪＯＢ制御
                    RetVal = DispWpFile_A(sFileName, iYear, bExistCheck, bJumpAns)
                Else
                    '前門ＪＯＢ制御
                    sTitle = sFileName & vbCrLf
                    ' Before 2004 the title's first line keeps the file name unchanged, and
                    ' sDaimonPos from the question-position column is passed to DispWpFile_B along
                    ' with the title.
                    sTitle = sTitle & iYear.ToString() & _
                             "年　" & strctMySubject.sSubjectNameJP & "　" & _
                             GetStringFromDataGrid(DataGrid, iLineNum, 22) & Chr(13) & Chr(10)

                    sTitle = sTitle & vbCrLf
                    RetVal = DispWpFile_B(sFileName, iYear, sDaimonPos, sTitle, bExistCheck, bJumpAns)
                    '2007.02.09 戻り値を格納する変数が抜けていたので追加
                End If
            End If
        Catch ex As Exception
            Cursor.Current = currentcursor
            MessageBox.Show("(DispWpFile)エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try
        Cursor.Current = currentcursor
        Return RetVal

    End Function

    '//*********************************************************
    '//  Name            :DispWpFileWithLine 
    '//  Outline         :Word/Ichitaroを表示する（行指定）
    '//  Arguments       :[i]bZenmon   Boolean : 問題概要の表示も含める場合はTrue
    '//                  :[i]DataGrid  DataGrid : Word/Ichitaroを表示する対象のDataGrid
    '//                  :[i]iLineNum  Integer : 表示する行
    '//                  :[i]bExistCheck  Boolean : 問題・解答の存在チェックのみの場合はTrue
    '//  Returns         : Boolean : 指定したファイルがない場合はFalse
    '//  Remarks         :
    '//  History         :2005.11.XX Created
    '//  History         :2007.02.09 データグリッドから全角スペースを抜く
    '//*********************************************************
    Private Function DispWpFileWithLine(ByVal bZenmon As Boolean, _
                                       ByRef DataGrid As DataGrid, _
                                       ByVal iLineNum As Integer, _
                                       Optional ByVal bExistCheck As Boolean = False) As Boolean
        ' Does the same dispatch as DispWpFile for an explicit row instead of the grid's current
        ' row, and always passes False for the answer jump, so documents open at their start. With
        ' bExistCheck True the called routine only reports whether the files exist.
        Dim RetVal As Boolean

        RetVal = True
        Dim sFileName, sDaimonPos As String
        Dim iYear As Integer
        Dim iFileID As Integer

        'データグリッドから削った全角スペース分を追加
        Dim sTitle As String

        Dim currentcursor As Cursor

        currentcursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Try
            sFileName = GetStringFromDataGrid(DataGrid, iLineNum, 21)        '問題テキストファイル名(問題小分類コード+枝番号+ファイル番号)
            sDaimonPos = GetStringFromDataGrid(DataGrid, iLineNum, pv_ciColumnDaimonID)            '問題位置番号
            iFileID = GetStringFromDataGrid(DataGrid, iLineNum, pv_ciColumnFileID)           'ファイルID
            iYear = GetYearByFileName(sFileName)

            If iYear >= 2004 Then
                If bZenmon Then
                    '問題概要の文字列
                    '最後桁を 0 にして全門とする

                    sTitle = VB.Left(sFileName, sFileName.Length - 1) & "0" & vbCrLf

                    sTitle = sTitle & iYear.ToString() & _
                             "年　" & strctMySubject.sSubjectNameJP & "　" & _
                             GetStringFromDataGrid(DataGrid, iLineNum, 22) & Chr(13) & Chr(10)

                    sTitle = sTitle & vbCrLf

                    'この中に出力

                    RetVal = DispWpFile_C(sFileName, iYear, sTitle, bExistCheck)
                Else
                    ''位置を決める

                    RetVal = DispWpFile_A(sFileName, iYear, bExistCheck, False)
                End If
            Else
                If bZenmon Then
                    '前門ＪＯＢ制御

                    RetVal = DispWpFile_A(sFileName, iYear, bExistCheck, False)
                Else
                    '前門ＪＯＢ制御
                    sTitle = sFileName & vbCrLf
                    sTitle = sTitle & iYear.ToString() & _
                             "年　" & strctMySubject.sSubjectNameJP & "　" & _
                             GetStringFromDataGrid(DataGrid, iLineNum, 22) & Chr(13) & Chr(10)

                    sTitle = sTitle & vbCrLf

                    RetVal = DispWpFile_B(sFileName, iYear, sDaimonPos, sTitle, bExistCheck, False)
                End If
            End If

        Catch ex As Exception
            Cursor.Current = currentcursor
            MessageBox.Show("(DispWpFileWithLine)エラー番号：" & Err.Number & vbCrLf & Err.Description, "エラー")
        End Try
        Cursor.Current = currentcursor
        Return RetVal

    End Function

    '//*********************************************************
    '//  Name            :DispWpFile_A
    '//  Outline         :現状のＷＯＲＤ表示
    '//  Arguments       :[i]sDaimonNo    String    : 問題テキストファイル名
    '//                  :[i]iYear        Integer   : 西暦
    '//                  :[i]bExistCheck  Boolean   : 問題・解答の存在チェックのみの場合はTrue
    '//                  :[i]bJumpAns     Boolean   : Word/Ichitaroを開いた後に解答に飛ぶ場合はTrue
    '//  Returns         : Boolean : 指定したファイルがない場合はFalse
    '//  Remarks         :
    '//  History         :2005.11.XX Created
    '//*********************************************************
    Private Function DispWpFile_A(ByVal sDaimonNo As String, ByVal iYear As Integer, ByVal bExistCheck As Boolean, ByVal bJumpAns As Boolean) As Boolean
        ' Returns False when GetFileNo reports an error or the file is missing, and True once the
        ' file exists, whether or not it was opened. A non-empty return from GetFileNo is treated
        ' as error text; its second argument supplies sTemp, the document name used in the path.
        Dim RetVal As Boolean
        RetVal = False

        Dim wkApp As Object
        Dim sPos, sPath, sFileName As String       'sPos:問題位置番号
        Dim sTemp As String
        Dim iDaimonPos As Integer
        Dim sWPFileExtention As String

        sFileName = GetFileNo(sDaimonNo, sTemp, iDaimonPos)
        If sFileName <> "" Then
            MessageBox.Show(sFileName, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        End If

        ' The word processor is chosen by comparing sInitWpApp case-insensitively with word; any
        ' other value selects Ichitaro. The path is then the sDataDir entry for iYear minus 2000,
        ' the folder, sTemp's first four characters as a subfolder, and sTemp plus the extension,
        ' so sTemp 2005120 gives \Word\2005\2005120.DOC.
        If strctMySubject.sInitWpApp.ToLower = "word" Then
            sPath = "\Word\"
            sWPFileExtention = ".DOC"
        Else
            sPath = "\Ichitaro\"
            sWPFileExtention = ".JTD"
        End If
        'ファイルパスを組み立てる
        sFileName = strctMySubject.sDataDir(iYear - 2000) & sPath & sTemp.Substring(0, 4) & "\" & sTemp & sWPFileExtention

        'ファイルの存在を確認

        If Dir(sFileName) = "" Then
            ' Dir returns an empty string when nothing matches the path, which makes it the
            ' existence test. With bExistCheck True the missing file is not reported and False is
            ' returned.
            If Not bExistCheck Then
                MessageBox.Show("指定されたファイルが存在しません。" & vbCrLf & _
                                     "ファイル名：" & sFileName, _
                                     "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Function
        End If

        If Not bExistCheck Then
            If strctMySubject.sInitWpApp.ToLower = "word" Then
                ' wkApp is declared As Object, so every call on it is resolved at run time;
                ' CreateObject starts a new Word instance.
                wkApp = VB.CreateObject("Word.Application")
                ' The third argument of Documents.Open is ReadOnly, so the data file is opened
                ' read-only. If it cannot be opened, the hidden Word is closed before the error
                ' goes on to the caller.
                Try
                    wkApp.Documents.Open(sFileName, , True)
                Catch ex As Exception
                    wkApp.Quit()
                    Throw
                End Try
                If bJumpAns Then
                    ' From 2004 the document is moved to the name 【解答】. Older documents use an
                    ' entry of pv_csBookMarkAnsA chosen by the last character of sDaimonNo minus
                    ' 1, so a name ending in 3 uses entry 2.
                    If iYear >= 2004 Then
                        wkApp.Selection.GoTo(-1, , , "【解答】")
                    Else
                        sPos = ""
                        Try
                            ' A last character that is not a digit, or an index outside the array,
                            ' throws here and is swallowed, leaving the document at its start.
                            sPos = pv_csBookMarkAnsA(Microsoft.VisualBasic.Right(sDaimonNo, 1) - 1)
                            wkApp.Selection.GoTo(-1, , , sPos)
                        Catch ex As Exception
                            '取得できない場合は、頭出しをしない
                        End Try
                    End If
                End If
            Else
                ' The Ichitaro open has no handler of its own, so a failure in it reaches the
                ' caller's Catch, which shows the error message.
                wkApp = VB.CreateObject("JXW.Application")
                wkApp.Documents.Open(sFileName, , , , , , , 3)

                If bJumpAns Then
                    If iYear >= 2004 Then
                        wkApp.TaroLibrary.JumpBookmark("【解答】")
                    Else
                        sPos = ""
                        Try
                            sPos = pv_csBookMarkAnsA(Microsoft.VisualBasic.Right(sDaimonNo, 1) - 1)
                            wkApp.TaroLibrary.JumpBookmark(sPos)
                        Catch ex As Exception
                            '取得できない場合は、頭出しをしない
                        End Try
                    End If
                End If
            End If

            ' Only now is the application made visible and brought forward. Releasing the wkApp
            ' reference leaves the application running with the document open for the user.
            wkApp.Visible = True
            wkApp.Activate()

            wkApp = Nothing
        End If
        Return True
    End Function

#End Region

End Class
