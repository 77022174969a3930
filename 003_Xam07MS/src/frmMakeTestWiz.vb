Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Public Class frmMakeTestWiz

#Region "プライベート変数"
    ' pb_sTblLinkData の行ごとの問題ファイル（空の行はテストに入れない）、ファイルNo、大問ID、問題番号
    Private pv_sFiles() As String
    ''' <summary>
    ''' MakeTestDocument sizes and fills these four arrays, and GetInfoLine and AddTestHistory read
    ''' them by the same row index i, so those two only see data after MakeTestDocument has run on
    ''' this form.
    ''' </summary>
    Private pv_sFileNos() As String
    Private pv_iDaimonIDs() As Integer
    ''' <summary>
    ''' Rows kept in the test get 1, 2, 3 ... in row order, and a declined row keeps 0, which is
    ''' never read because every reader skips rows whose file is empty.
    ''' </summary>
    Private pv_iMondaiNos() As Integer
#End Region

#Region "イベント プロシージャ"

    ''' <summary>
    ''' The list row shown as i+1 is pb_sTblLinkData row i, and the parts are later pasted in that
    ''' same row order, so the list numbering matches the order in the test.
    ''' </summary>
    Private Sub frmMakeTestWiz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'テストトレイでチェックされた問題（OpenMakeTestがpb_sTblLinkDataに入れたもの）を表示
        Dim i As Integer
        Dim oItem As ListViewItem

        lvwMondai.Items.Clear()
        For i = 0 To UBound(pb_sTblLinkData, 1)
            oItem = lvwMondai.Items.Add(CStr(i + 1))
            oItem.SubItems.Add(pb_sTblLinkData(i, 2))       '年度
            oItem.SubItems.Add(pb_sTblLinkData(i, 5))       '大学
            oItem.SubItems.Add(pb_sTblLinkData(i, 6))       '学部学科
            oItem.SubItems.Add(pb_sTblLinkData(i, 7))       '日程
            oItem.SubItems.Add(pb_sTblLinkData(i, 8))       '大問
            oItem.SubItems.Add(pb_sTblLinkData(i, 20))      '問題コード
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sSetName As String

        'セット名
        sSetName = Trim(txtSetName.Text)
        ' Trim makes a name of only spaces count as empty, so it is refused the same way.
        If sSetName = "" Then
            MessageBox.Show(pb_csMsg_14, MSGTTL_ERR, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtSetName.Focus()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Try
            ' 文書を作れなかった場合は記録せず、画面はそのまま（キャンセルで閉じる）
            If MakeTestDocument(sSetName) = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' 履歴をとる
            If LCase(strctMySubject.sTestMakeHistory) = "yes" Then
                ' Now is read once here, so every row logged for this test gets the same date.
                If AddTestHistory(sSetName, Now) = False Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' In a VB Catch block the Err object is filled from the caught exception, so this
            ' shows the number and text of ex.
            MessageBox.Show("(frmMakeTestWiz)エラー番号：" & Err.Number & vbCrLf & Err.Description, MSGTTL_ERR)
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default

        ' Only this path sets OK, so a caller using ShowDialog can tell a made test from a cancel
        ' or a failure, which leave the form open.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        '何も作らず、記録もしない
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region "テスト文書の作成"

    ''' <summary>
    ''' 既定のテンプレートから新しい文書を作り、各問題の問題部分と解答部分を問題ファイルの
    ''' ブックマークの間からコピーして、作成順（iTestMakeOrder）に貼り付ける。
    ''' </summary>
    Private Function MakeTestDocument(ByVal sSetName As String) As Boolean
        Dim i, n, iCount, iYear As Integer
        Dim sAppDirName, sAppExtName, sTempWf As String
        Dim sDaimonNo, sErrMsg, sHead, sStart, sEnd1, sEnd2 As String
        Dim sDocMark(), sAnsMark() As String
        Dim bAnswer As Boolean
        Dim bInfoDone() As Boolean
        Dim alParts As New ArrayList   '問題の行 * 2 + (0:問題 1:解答)
        Dim objWp As Object

        ' iCount is the last row index, not the count, so every ReDim below gives iCount+1 slots,
        ' one for each row.
        iCount = UBound(pb_sTblLinkData, 1)
        ReDim pv_sFiles(iCount)
        ReDim pv_sFileNos(iCount)
        ReDim pv_iDaimonIDs(iCount)
        ReDim pv_iMondaiNos(iCount)
        ReDim bInfoDone(iCount)

        ' Any value other than "word" (in any case) takes the Ichitaro branch; the same test is
        ' repeated at every step below, so all of them take the same branch.
        If strctMySubject.sInitWpApp.ToLower() = "word" Then
            sAppDirName = "\Word\"
            sAppExtName = ".DOC"
        Else ' "一太郎" then
            sAppDirName = "\Ichitaro\"
            sAppExtName = ".JTD"
        End If

        '既定のテンプレート
        sTempWf = strctMySubject.sInitTempDir & sAppDirName & strctMySubject.sDefTemplate
        ' Dir returns an empty string when the file does not exist.
        If Dir(sTempWf) = "" Then
            MessageBox.Show(pb_csMsg_04 & vbCrLf & "ファイル名：" & sTempWf, MSGTTL_ERR, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        '問題ファイルの決定と確認
        n = 0
        ' Every row is checked before the word processor is started, so a missing file or bad
        ' number stops here with nothing opened.
        For i = 0 To iCount
            sDaimonNo = pb_sTblLinkData(i, 20)
            iYear = GetYearByFileName(sDaimonNo)
            pv_iDaimonIDs(i) = Val(pb_sTblLinkData(i, 8))
            ' A non-empty return is the error text; after a success pv_sFileNos(i) must be at
            ' least four characters long, because Substring(0, 4) below takes the folder name from
            ' it.
            sErrMsg = GetFileNo(sDaimonNo, pv_sFileNos(i), pv_iDaimonIDs(i))
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, MSGTTL_ERR, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            ' 2004年以降は問題ごとのファイル、それ以前は試験全体のファイル
            pv_sFiles(i) = strctMySubject.sDataDir(iYear - 2000) & sAppDirName & pv_sFileNos(i).Substring(0, 4) & "\" & pv_sFileNos(i) & sAppExtName
            If Dir(pv_sFiles(i)) = "" Then
                MessageBox.Show(pb_csMsg_05 & vbCrLf & "ファイル名：" & pv_sFiles(i), MSGTTL_ERR, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            '１問ずつ問い合わせ
            If LCase(strctMySubject.sTestMakeOption) = "manual" Then
                If MsgBoxResult.No = MsgBox(CStr(i + 1) & "問目（" & sDaimonNo & "）をテストに入れますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, MSGTTL_ASK) Then
                    ' An empty path marks the row as left out everywhere after this, both in the
                    ' pasting loop and in AddTestHistory.
                    pv_sFiles(i) = ""
                End If
            End If
            If pv_sFiles(i) <> "" Then
                n = n + 1
                ' Numbering skips declined rows, so the headings have no gaps: with three rows and
                ' the second declined, the kept rows get 1 and 2.
                pv_iMondaiNos(i) = n
            End If
        Next
        If n = 0 Then
            ' When every row is declined, this returns without a message, and btnOK leaves the
            ' form open.
            Return False
        End If

        '作成順 0:講座毎（問題の後に解答） 1:別々（問題ごとに解答） 2:問題のみ 3:解答のみ
        Select Case strctMySubject.iTestMakeOrder
            Case 0
                For i = 0 To iCount : alParts.Add(i * 2) : Next
                For i = 0 To iCount : alParts.Add(i * 2 + 1) : Next
            Case 1
                For i = 0 To iCount : alParts.Add(i * 2) : alParts.Add(i * 2 + 1) : Next
            Case 2
                For i = 0 To iCount : alParts.Add(i * 2) : Next
            Case Else
                For i = 0 To iCount : alParts.Add(i * 2 + 1) : Next
        End Select

        If strctMySubject.sInitWpApp.ToLower() = "word" Then
            objWp = CreateObject("Word.Application")
            ' テンプレートを開く。
            objWp.Documents.Add(sTempWf)
            objWp.Selection.InsertAfter(sSetName & vbCrLf)
        Else
            objWp = CreateObject("JXW.Application")
            '画面を隠す
            objWp.Visible = False
            objWp.Documents.Open(sTempWf)
            objWp.TaroLibrary.Insert(sSetName & vbCrLf, 0)
            objWp.TaroLibrary.Delete()
        End If

        ' n is reused as the part code here; for example, n = 5 gives row 2 (5 \ 2) and, being
        ' odd, its answer.
        For Each n In alParts
            i = n \ 2
            bAnswer = (n Mod 2 = 1)
            If pv_sFiles(i) = "" Then Continue For

            'コピーする範囲のブックマーク（Nothing は無し：ジャンプが失敗して次の候補か文末へ）
            If GetYearByFileName(pb_sTblLinkData(i, 20)) >= 2004 Then
                If bAnswer Then
                    sStart = pv_csBookMark_2004(1)
                    sEnd1 = Nothing
                Else
                    sStart = pv_csBookMark_2004(0)
                    sEnd1 = pv_csBookMark_2004(1)
                End If
                sEnd2 = Nothing
            Else
                If strctMySubject.iInitTastuMode Then
                    sDocMark = pv_csBookMarkDocJ
                    sAnsMark = pv_csBookMarkAnsJ
                Else
                    sDocMark = pv_csBookMarkDocA
                    sAnsMark = pv_csBookMarkAnsA
                End If
                ' 次の問題のブックマークまで。最後の問題は最初の解答（解答は【解答】か文末）まで
                If bAnswer Then
                    ' The daimon ID is 1-based: question k starts at mark k-1 and ends at mark k;
                    ' for the last question (k greater than UBound) there is no next mark, so the
                    ' end falls back to sEnd2, and an ID of 0 would index -1 and throw.
                    sStart = sAnsMark(pv_iDaimonIDs(i) - 1)
                    sEnd1 = If(pv_iDaimonIDs(i) <= UBound(sAnsMark), sAnsMark(pv_iDaimonIDs(i)), Nothing)
                    sEnd2 = pv_csBookMark_2004(1)
                Else
                    sStart = sDocMark(pv_iDaimonIDs(i) - 1)
                    sEnd1 = If(pv_iDaimonIDs(i) <= UBound(sDocMark), sDocMark(pv_iDaimonIDs(i)), Nothing)
                    sEnd2 = sAnsMark(0)
                End If
            End If

            '見出し（【問題ｎ】／【解答ｎ】）と、問題の最初の部分の前に出力情報の行
            sHead = If(bAnswer, "【解答", "【問題") & StrConv(CStr(pv_iMondaiNos(i)), VbStrConv.Wide) & "】" & vbCrLf
            ' bInfoDone makes the info line appear once per row, before that row's first pasted
            ' part, which is the answer part when only answers are made.
            If bInfoDone(i) = False Then
                bInfoDone(i) = True
                If GetInfoLine(i) <> "" Then
                    sHead = sHead & GetInfoLine(i) & vbCrLf
                End If
            End If

            If strctMySubject.sInitWpApp.ToLower() = "word" Then
                ' Pasting stops at the first part whose start bookmark cannot be found, and the
                ' test is reported as not made.
                If CopyPartWord(objWp, pv_sFiles(i), sStart, sEnd1, sEnd2, sHead) = False Then
                    Return False
                End If
            Else
                If CopyPartTaro(objWp, pv_sFiles(i), sStart, sEnd1, sEnd2, sHead) = False Then
                    Return False
                End If
            End If
        Next

        If strctMySubject.sInitWpApp.ToLower() = "word" Then
            objWp.Visible = True
            ' 6 is wdStory, so the cursor goes to the top of the finished test.
            objWp.Selection.HomeKey(6)
            ' Word は開いたままにして、利用者が編集できるようにする
            objWp.Activate()
        Else
            objWp.TaroLibrary.JumpStart()
            objWp.Visible = True
        End If
        ' Only this reference is dropped; the word processor stays running with the test open.
        objWp = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Word: sFile の sStart から sEnd1（なければ sEnd2、それもなければ文末）までを、
    ''' 作成中の文書の末尾に見出し sHead に続けて貼り付ける。
    ''' </summary>
    Private Function CopyPartWord(ByVal objWord As Object, ByVal sFile As String, ByVal sStart As String, _
                                  ByVal sEnd1 As String, ByVal sEnd2 As String, ByVal sHead As String) As Boolean
        Dim iStartPos As Integer
        Dim iEndPos As Integer

        ' Opening sFile makes it the active document, so Selection works in the source file until
        ' ActiveWindow.Close, and afterwards it is back in the test document.
        With objWord
            .Documents.Open(sFile)
            Try
                ' What:=-1 is wdGoToBookmark; a missing start bookmark throws, so the source file
                ' is closed and False is returned.
                .Selection.Goto(-1, , , sStart)
            Catch ex As Exception
                .ActiveWindow.Close()
                MessageBox.Show(pb_csMsg_16 & vbCrLf & "ファイル名：" & sFile & "　" & sStart, MSGTTL_ERR, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try
            iStartPos = .Selection.Start

            Try
                .Selection.Goto(-1, , , sEnd1)
            Catch ex As Exception
                Try
                    .Selection.Goto(-1, , , sEnd2)
                Catch ex1 As Exception
                    .Selection.EndKey(6)
                End Try
            End Try
            ' The end is where the end bookmark (or the end of the file) begins, so the end
            ' bookmark's own text is not copied.
            iEndPos = .Selection.Start

            'コピー
            .Selection.SetRange(iStartPos, iEndPos)
            ' The copy goes through the system clipboard, so whatever was on it before is
            ' replaced.
            .Selection.Copy()

            '文書を閉じる
            .ActiveWindow.Close()

            '最終行に見出しを書き、その後に貼り付ける
            .Selection.EndKey(6)
            ' InsertAfter extends the selection over the heading, so the second EndKey collapses
            ' it to the end; without that step, Paste would overwrite the heading.
            .Selection.InsertAfter(vbCrLf & sHead)
            .Selection.EndKey(6)
            .Selection.Paste()
        End With
        Return True
    End Function

    ''' <summary>
    ''' 一太郎: CopyPartWord と同じことを TaroLibrary で行う。
    ''' </summary>
    Private Function CopyPartTaro(ByVal objTaro As Object, ByVal sFile As String, ByVal sStart As String, _
                                  ByVal sEnd1 As String, ByVal sEnd2 As String, ByVal sHead As String) As Boolean
        With objTaro
            ' The source file is opened as a separate document, so the TaroLibrary calls below
            ' work in it until Quit closes it.
            .Documents.Open(sFile, , , , , , , 3)
            Try
                .TaroLibrary.JumpBookmark(sStart)
            Catch ex As Exception
                .TaroLibrary.Quit()
                MessageBox.Show(pb_csMsg_16 & vbCrLf & "ファイル名：" & sFile & "　" & sStart, MSGTTL_ERR, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try

            '範囲指定開始
            .TaroLibrary.RangeMode = 2
            .TaroLibrary.RangeStart()

            Try
                .TaroLibrary.JumpBookmark(sEnd1)
            Catch ex As Exception
                Try
                    .TaroLibrary.JumpBookmark(sEnd2)
                Catch ex1 As Exception
                    .TaroLibrary.JumpEnd()
                End Try
            End Try

            '上に一行移動して行の先頭まで
            .TaroLibrary.CursorUp()
            .TaroLibrary.StartOfLine(1)
            .TaroLibrary.RangeEnd()

            'コピーして文書を閉じる
            .TaroLibrary.Clip()
            .TaroLibrary.Quit()

            '末尾に見出しを書き、その後に貼り付ける
            .TaroLibrary.JumpEnd()
            .TaroLibrary.CancelAllRange()
            .TaroLibrary.Insert(sHead, 0)
            .TaroLibrary.JumpEnd()
            .TaroLibrary.Paste()
            ' The line break here comes after the pasted part, whereas the Word version puts it
            ' before the heading.
            .TaroLibrary.InsertReturn()
        End With
        Return True
    End Function

    ''' <summary>
    ''' 出力情報の行。sTestOutPutInfo の各桁（FileNo, 年度, 日程・学部・学科, メモ, 検索条件,
    ''' 分類, 備考）が "1" の項目を並べる。
    ''' </summary>
    Private Function GetInfoLine(ByVal i As Integer) As String
        Dim sFlags As String = strctMySubject.sTestOutPutInfo & ""
        Dim sInfo As String = ""
        Dim j As Integer

        If Mid(sFlags, 1, 1) = "1" Then sInfo = sInfo & "　" & pv_sFileNos(i)
        If Mid(sFlags, 2, 1) = "1" Then sInfo = sInfo & "　" & pb_sTblLinkData(i, 2) & "年度"
        If Mid(sFlags, 3, 1) = "1" Then sInfo = sInfo & "　" & pb_sTblLinkData(i, 7) & "　" & pb_sTblLinkData(i, 6)
        If Mid(sFlags, 4, 1) = "1" Then sInfo = sInfo & "　メモ：" & pb_sTblLinkData(i, 19)
        If Mid(sFlags, 5, 1) = "1" Then sInfo = sInfo & "　検索条件：" & pb_sTblLinkData(i, 23)
        If Mid(sFlags, 6, 1) = "1" Then
            ' Columns 9 to 16 are each added when they are not empty, so blank classification
            ' slots leave no extra separators.
            For j = 9 To 16
                If pb_sTblLinkData(i, j) <> "" Then sInfo = sInfo & "　" & pb_sTblLinkData(i, j)
            Next
        End If
        If Mid(sFlags, 7, 1) = "1" Then sInfo = sInfo & "　備考：" & GetExtraMemo(pb_sTblLinkData(i, 20))

        ' Every item starts with a full-width space, and Mid from 2 removes only the first one; no
        ' items at all give "".
        Return Mid(sInfo, 2)
    End Function

    '備考（MainIndex.ExtraMemo）
    Private Function GetExtraMemo(ByVal sDaimonNo As String) As String
        Dim ds As New DataSet("DS_EXTRAMEMO")
        Dim cn As New OleDbConnection
        Dim da As OleDbDataAdapter

        cn.ConnectionString = CreateDBConnStr()
        da = New OleDbDataAdapter("SELECT MainIndex.ExtraMemo FROM MainIndex WHERE MainIndex.DaimonNo=?", cn)
        ' The ? marker is bound by position; appending "" makes a Nothing number become an empty
        ' string, so the parameter always has a value.
        da.SelectCommand.Parameters.Add(New OleDbParameter("@DaimonNo", sDaimonNo & ""))
        da.Fill(ds, DT_MAININDEX)
        cn.Close()
        If ds.Tables(DT_MAININDEX).Rows.Count > 0 Then
            ' Only the first matching row is used, and appending "" turns a DBNull memo into an
            ' empty string.
            Return ds.Tables(DT_MAININDEX).Rows(0).Item(0) & ""
        End If
        Return ""
    End Function

#End Region

#Region "履歴"

    ''' <summary>
    ''' テストに入れた問題を TestLogIndex に記録する。テストに新しい TestID を一つ、
    ''' 問題ごとに新しい TestKey を一つ使う。
    ''' </summary>
    Private Function AddTestHistory(ByVal sSetName As String, ByVal dDate As Date) As Boolean
        Dim i As Integer
        Dim iTestKey, iTestID As Integer
        Dim sRet As String
        Dim sErrMsg As String = ""
        Dim strctHis As HISTORYINDEX

        ' One ID per test: if the largest stored TestID is 41, every row of this test gets 42.
        sRet = GetMaxTestID(iTestID, sErrMsg)
        If sRet <> "" Then
            MessageBox.Show("(AddTestHistory)エラー番号：" & sRet & vbCrLf & sErrMsg, MSGTTL_ERR)
            Return False
        End If

        For i = 0 To UBound(pb_sTblLinkData, 1)
            If pv_sFiles(i) = "" Then Continue For

            ' The largest TestKey is read again for each row, after the previous row was written,
            ' so with 100 stored the rows get 101, 102 and so on.
            sRet = GetMaxTestRenban(iTestKey, sErrMsg)
            If sRet <> "" Then
                MessageBox.Show("(AddTestHistory)エラー番号：" & sRet & vbCrLf & sErrMsg, MSGTTL_ERR)
                Return False
            End If

            strctHis = New HISTORYINDEX
            With strctHis
                .iTestKey = iTestKey + 1
                .iTestID = iTestID + 1
                .dateDate = dDate
                .sFileNo = pv_sFileNos(i)
                .sNendoCode = pb_sTblLinkData(i, 2)
                .sKousyuName = pb_sTblLinkData(i, 3)
                .sPrefName = pb_sTblLinkData(i, 4)
                .sDaigakumei = pb_sTblLinkData(i, 5)
                .sGakubuGakka = pb_sTblLinkData(i, 6)
                .sNitteiHoushiki = pb_sTblLinkData(i, 7)
                ' The log stores the daimon ID of the row, not the number the question got in the
                ' test.
                .iMondaiNo = pv_iDaimonIDs(i)
                .sMemo = pb_sTblLinkData(i, 19)
                .sDaimonNo = pb_sTblLinkData(i, 20)
                .sFindItems = pb_sTblLinkData(i, 23)
                .sSetName = sSetName
            End With

            sRet = AddTestLogIndex(strctHis, sErrMsg)
            ' A failure part way leaves the rows already written in the log, and btnOK then keeps
            ' the form open.
            If sRet <> "" Then
                MessageBox.Show("(AddTestHistory)エラー番号：" & sRet & vbCrLf & sErrMsg, MSGTTL_ERR)
                Return False
            End If
        Next
        Return True
    End Function

#End Region

End Class
