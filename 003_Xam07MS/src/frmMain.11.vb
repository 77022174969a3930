' Assembles one question-and-answer document in Word or Ichitaro through late-bound COM
' automation, which is why Option Strict is off for the untyped calls on objWord. DispWpFile_B
' works out the source file path for one question and opens a blank B5 template. It writes the
' caller's info text into that template, then opens the year's source file twice: first to copy
' the question text between consecutive question bookmarks, then to copy the answer text between
' consecutive answer bookmarks. Each copied block is appended to the template, and the result is
' left open and visible. With bExistCheck set, it only checks that the source file exists and
' opens nothing.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'ファイルの表示（Wordの場合）
    Private Function DispWpFile_B(ByVal sDaimonNo As String, ByVal iYear As Integer, ByVal iDaimonID As Integer, _
                                       ByVal sInfo As String, ByVal bExistCheck As Boolean, ByVal bJumpAns As Boolean) As Boolean

        'ロード完了フラグ
        Dim bLoaded As Boolean = False
        ' objWord holds whichever application object is created, Word or Ichitaro; the outer error
        ' handler quits it only in Word mode.
        Dim objWord As Object

        Try
            'ファイル名の決定
            Dim sDaimonNoPath As String
            ' GetFileNo returns a message, and any non-empty message is shown before the function
            ' returns False, the default of its unset result.
            Dim errMsg = GetFileNo(sDaimonNo, sDaimonNoPath, iDaimonID)
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            Dim sAppExtName As String
            Dim sAppDirName As String
            Dim sTempWf As String
            ' The comparison ignores case, and any setting other than "word" falls through to
            ' Ichitaro.
            If strctMySubject.sInitWpApp.ToLower() = "word" Then
                sAppDirName = "\Word\"
                sAppExtName = ".DOC"

                sTempWf = strctMySubject.sInitTempDir + sAppDirName + "B5縦-無地.dot"
            Else ' "一太郎" then
                sAppDirName = "\Ichitaro\"
                sAppExtName = ".JTD"

                sTempWf = strctMySubject.sInitTempDir + sAppDirName + "B5縦-無地.jtt"
            End If

            ' The template is only required for a real display; in existence-check mode a missing
            ' template is ignored because only the source file matters.
            If Dir(sTempWf) = "" And bExistCheck = False Then
                MessageBox.Show("指定されたファイルが存在しません。" & vbCr & vbLf & _
                "ファイル名：" & sTempWf, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' sDataDir is indexed by the year's offset from 2000, and the first four characters of
            ' the file number name a subfolder. For example, year 2015 with file number "ABCD12"
            ' under Word gives sDataDir(15) + "\Word\ABCD\ABCD12.DOC". A file number shorter than
            ' four characters makes Substring throw, and the outer handler catches it.
            sDaimonNoPath = strctMySubject.sDataDir(iYear - 2000) + sAppDirName + sDaimonNoPath.Substring(0, 4) + "\" + sDaimonNoPath + sAppExtName

            'ファイルの存在を確認する
            If Dir(sDaimonNoPath) = "" Then
                ' In check mode a missing file returns False with no message, so callers can probe
                ' silently.
                If bExistCheck = True Then
                    Exit Function
                Else
                    MessageBox.Show("指定されたファイルが存在しません。" & vbCr & vbLf & _
                    "ファイル名：" & sDaimonNoPath, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            End If

            ' Reaching here in check mode means the file exists, so nothing is opened and the
            ' function goes straight to returning True.
            If bExistCheck = True Then
            Else
                If strctMySubject.sInitWpApp.ToLower() = "word" Then
                    objWord = CreateObject("Word.Application")

                    ' Documents.Add makes a new document from the template and sInfo goes into it
                    ' first, so that new document is the target that remains after each source
                    ' window is closed.
                    With objWord

                        ' テンプレートを開く。
                        .Documents.Add(sTempWf)

                        ' テンプレートに貼り付ける
                        .Selection.InsertAfter(sInfo)

                        'タイトルフォームのファイルを開く
                        .Documents.Open(sDaimonNoPath)

                        'デフォルトのテンプレートの１を選択
                        '« リンク「発行者」に飛ぶ。
                        Try
                            ' -1 is Word's bookmark GoTo target. The start bookmark is element
                            ' iDaimonID - 1, so iDaimonID 1 uses element 0. If it is missing, only
                            ' the source window is closed and the reference dropped; Word itself
                            ' is not quit, and the function returns False.
                            .Selection.Goto(-1, , , pv_csBookMarkDocA(iDaimonID - 1))
                        Catch ex As Exception
                            .ActiveWindow.Close()
                            objWord = Nothing
                            MessageBox.Show("ブックマークが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End Try

                        ' 最終位置（見出しの前）
                        Dim iStartPos As Integer
                        Dim iEndPos As Integer

                        ' The start position is recorded before moving on, so SetRange can span
                        ' from this question's bookmark to the next one.
                        iStartPos = .Selection.Start

                        'タイトルフォームの発行者候補の選択
                        Try
                            .Selection.Goto(-1, , , pv_csBookMarkDocA(iDaimonID))
                        Catch ex As Exception
                            ' When the following question has no bookmark, the end falls back to
                            ' the first answer bookmark, and Goto(3, 3, 1) (line, previous, one)
                            ' steps back a line so the answer heading is not copied.
                            .Selection.Goto(-1, , , pv_csBookMarkAnsA(0))
                            .Selection.Goto(3, 3, 1)
                        End Try


                        ' もう一つの位置（見出し）
                        iEndPos = .Selection.Start

                        'コピー
                        .Selection.SetRange(iStartPos, iEndPos)
                        ' The copy goes through the system clipboard, replacing whatever it held.
                        .Selection.Copy()

                        '文書を閉じる
                        .ActiveWindow.Close()

                        '最終行に移動
                        .Selection.EndKey(6)

                        '改行
                        '（これで上の発行なんかは付かない）
                        .Selection.Collapse(0)

                        ' テンプレートに貼り付ける
                        .Selection.InsertAfter(vbCrLf)

                        ' 上記部分をコピー＆ペースト
                        .Selection.Paste()

                        .Selection.Goto(3)

                        'ファイルを開く（解答）
                        .Documents.Open(sDaimonNoPath)

                        '« リンク「発行者」に飛ぶ。
                        .Selection.Goto(-1, , , pv_csBookMarkAnsA(iDaimonID - 1))

                        'ブックマークの開始位置を記録する。
                        iStartPos = .Selection.Start

                        ' The answer range ends at the next answer bookmark, otherwise at a
                        ' bookmark named 【解答】, otherwise at the end of the whole source document
                        ' (EndKey unit 6).
                        Try
                            .Selection.Goto(-1, , , pv_csBookMarkAnsA(iDaimonID))

                        Catch ex As Exception
                            Try
                                .Selection.Goto(-1, , , "【解答】")
                            Catch ex1 As Exception
                                .Selection.EndKey(6)
                            End Try
                        End Try

                        iEndPos = .Selection.Start


                        'コピー
                        .Selection.SetRange(iStartPos, iEndPos)
                        .Selection.Copy()

                        '文書を閉じる
                        .ActiveWindow.Close()

                        '末尾の改行に移動
                        .Selection.EndKey(6)

                        .Selection.Collapse(0) '閉じる（改行はそのままの状態になる）

                        ' テンプレートに貼り付ける
                        .Selection.InsertAfter(vbCrLf)

                        ' 上記部分をコピー＆ペースト
                        .Selection.Paste()

                        'テンプレートの設定を押さえているので画面イメージの更新ができない為
                        '設定を戻す
                        .Visible = True

                        ' The last character of sDaimonNo is read as a number, and one is
                        ' subtracted to pick the answer bookmark, from the J array when
                        ' iInitTastuMode is nonzero; a number ending in "3" uses element 2. A
                        ' non-numeric last character or a missing bookmark sends the cursor to the
                        ' document start instead.
                        If bJumpAns Then
                            Dim strFindLabelPos As String = ""
                            Try
                                If strctMySubject.iInitTastuMode Then
                                    'J条件（正解・誤針）を追加する。
                                    strFindLabelPos = pv_csBookMarkAnsJ(CDbl(Microsoft.VisualBasic.Right(sDaimonNo, 1)) - 1)
                                Else
                                    strFindLabelPos = pv_csBookMarkAnsA(CDbl(Microsoft.VisualBasic.Right(sDaimonNo, 1)) - 1)
                                End If

                                objWord.Selection.GoTo(-1, , , strFindLabelPos)
                                ' HomeKey with no unit moves to the start of the bookmark's line.
                                .Selection.HomeKey()
                            Catch ex As Exception
                                .Selection.HomeKey(6)
                            End Try
                        Else
                            .Selection.HomeKey(6)
                        End If
                    End With

                    objWord.Activate()

                    ' Only the reference is released, so Word stays open with the assembled
                    ' document; because objWord is Nothing from here on, the outer handler will
                    ' not quit it.
                    objWord = Nothing

                Else
                    ' The Ichitaro branch repeats the same steps through TaroLibrary, marking
                    ' ranges with RangeMode, RangeStart and RangeEnd instead of character
                    ' positions, and keeps the window hidden until assembly ends.
                    objWord = CreateObject("JXW.Application")
                    With objWord

                        '画面を隠す
                        .Visible = False

                        .Documents.Open(sTempWf)

                        ' テンプレートに貼り付ける
                        .TaroLibrary.Insert(sInfo, 0)

                        .TaroLibrary.Delete()

                        'タイトルフォームのファイルを開く
                        .Documents.Open(sDaimonNoPath, , , , , , , 3)

                        'デフォルトのテンプレートの１を選択
                        '« リンク「発行者」に飛ぶ。
                        Try
                            .TaroLibrary.JumpBookmark(pv_csBookMarkDocA(iDaimonID - 1))

                        Catch ex As Exception
                            ' When the start bookmark is missing, both the library session and the
                            ' application are quit before the function returns False.
                            .TaroLibrary.Quit()
                            .Quit()
                            objWord = Nothing
                            MessageBox.Show("ブックマークが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End Try

                        '範囲指定開始
                        .TaroLibrary.RangeMode = 2

                        ' 最終位置（見出しの前）
                        .TaroLibrary.RangeStart()

                        'タイトルフォームの発行者候補の選択
                        Try
                            .TaroLibrary.JumpBookmark(pv_csBookMarkDocA(iDaimonID))
                        Catch ex As Exception
                            ' The fallback is the first answer bookmark; the CursorUp and
                            ' StartOfLine that follow pull the range end back to the start of the
                            ' previous line in both the found and fallback cases.
                            .TaroLibrary.JumpBookmark(pv_csBookMarkAnsA(0))
                        End Try

                        '上に一行移動
                        .TaroLibrary.CursorUp()
                        '行の先頭に移動
                        .TaroLibrary.StartOfLine(1)

                        ' もう一つの位置（見出し）
                        .TaroLibrary.RangeEnd()

                        'コピー
                        .TaroLibrary.Clip()

                        '文書を閉じる
                        .TaroLibrary.Quit


                        '最終行に移動
                        .TaroLibrary.JumpEnd()

                        ' 上記部分をコピー＆ペースト
                        .TaroLibrary.Paste()

                        'ファイルを開く（解答）
                        .Documents.Open(sDaimonNoPath, , , , , , , 3)

                        '« リンク「発行者」に飛ぶ。
                        .TaroLibrary.JumpBookmark(pv_csBookMarkAnsA(iDaimonID - 1))

                        '範囲指定開始
                        .TaroLibrary.RangeMode = 2

                        ' 最終位置（見出しの前）
                        .TaroLibrary.RangeStart()

                        'タイトルフォームの発行者候補の選択
                        Try
                            .TaroLibrary.JumpBookmark(pv_csBookMarkAnsA(iDaimonID))

                        Catch ex As Exception
                            Try
                                ' The fallback order matches Word: next answer bookmark, then
                                ' 【解答】, then the document end.
                                .TaroLibrary.JumpBookmark("【解答】")
                            Catch ex1 As Exception
                                .TaroLibrary.JumpEnd()
                            End Try
                        End Try

                        .TaroLibrary.CursorUp()
                        '行の先頭に移動
                        .TaroLibrary.StartOfLine(1)

                        ' もう一つの位置（見出し）
                        .TaroLibrary.RangeEnd()

                        'コピー
                        .TaroLibrary.Clip()

                        '文書を閉じる
                        .TaroLibrary.Quit

                        '末尾の改行に移動
                        .TaroLibrary.JumpEnd()
                        ' After moving to the end and down a line, the range mode set for copying
                        ' is cancelled before the paste.
                        .TaroLibrary.NextLine()
                        .TaroLibrary.CancelAllRange()

                        ' 上記部分をコピー＆ペースト
                        .TaroLibrary.Paste()

                        If bJumpAns Then
                            Dim strFindLabelPos As String = ""
                            Try
                                If strctMySubject.iInitTastuMode Then
                                    'J条件（正解・誤針）を追加する。
                                    strFindLabelPos = pv_csBookMarkAnsJ(CDbl(Microsoft.VisualBasic.Right(sDaimonNo, 1)) - 1)
                                Else
                                    strFindLabelPos = pv_csBookMarkAnsA(CDbl(Microsoft.VisualBasic.Right(sDaimonNo, 1)) - 1)
                                End If

                                objWord.TaroLibrary.ErrorBreakMode(, , 0)

                                ' Unlike the Word branch, the answer label is located here by
                                ' searching for its text, with ErrorBreakMode set just before the
                                ' search.
                                objWord.TaroLibrary.JumpSearchString(strFindLabelPos, 3, 0)
                            Catch ex As Exception
                                .TaroLibrary.JumpStart()
                            End Try
                        Else
                            .TaroLibrary.JumpStart()
                        End If

                        ' The window is shown only once the document is fully assembled.
                        .Visible = True
                    End With
                End If
            End If

            ' This line is reached only in check mode with the file present, or after a full
            ' display.
            bLoaded = True
        Catch ex As Exception
            ' Err.Number and Err.Description reflect the caught exception. Only a still-held Word
            ' instance is quit, an Ichitaro instance is left running, and the function returns
            ' False.
            MessageBox.Show("(DispWpFile_B)エラー番号：" & Err.Number & vbCr & vbLf & Err.Description, "エラー")
            If strctMySubject.sInitWpApp.ToLower() = "word" Then
                If Not objWord Is Nothing Then objWord.Quit()
                objWord = Nothing
            End If
            Exit Function
        End Try

        Return bLoaded
    End Function

End Class
