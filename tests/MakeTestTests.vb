Imports Xam07M_S

' Making a test (btnMakeTest -> frmMakeTestWiz), then the history tree.
Public Class MakeTestTests

    ' Two tray rows, one from 2003 (【ｎ】 bookmarks) and one from 2006 (one file per question):
    ' an empty name is refused, then a named test is built in the Word stand-in from the template
    ' (order 0: problems, then answers; info line FileNo and 年度) and recorded as one new set.
    <Fact>
    Public Sub MakeTestBuildsDocumentAndRecordsSet()
        Sandbox.Ensure()
        Sandbox.Install()
        Dim out As New StringWriter
        Dim oldOut As TextWriter = Console.Out
        Try
            Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
                Dim tRes As DataTable = Sandbox.GridRows(f.dgResult)
                For i As Integer = 0 To tRes.Rows.Count - 1
                    If Array.IndexOf({"G005M11", "D001M12"}, CStr(tRes.Rows(i)(21))) >= 0 Then f.dgResult.Item(i, 0) = True
                Next
                f.btnPutTray.PerformClick()
                w.OnForm = Sub(frm As Form)
                               w.OnForm = Nothing
                               frm.Controls("txtSetName").Text = ""
                               CType(frm.Controls("btnOK"), Button).PerformClick()
                               frm.Controls("txtSetName").Text = "作成テスト"
                               CType(frm.Controls("btnOK"), Button).PerformClick()
                           End Sub
                Console.SetOut(out)
                Try
                    f.btnMakeTest.PerformClick()
                Finally
                    Console.SetOut(oldOut)
                End Try

                Assert.Equal({mdlCommon.pb_csMsg_14}, w.Messages.ToArray())
                Dim sDoc As String = out.ToString()
                Dim sParts() As String = {"【問題１】" & vbCrLf & "D001M10　2003年度", "さいころを2回", _
                                          "【問題２】" & vbCrLf & "G005M11　2006年度", "放物線 y=x^2", _
                                          "【解答１】", "1/6", "【解答２】", "8/3"}
                Dim iAt As Integer = 0
                For Each sPart As String In sParts
                    iAt = sDoc.IndexOf(sPart, iAt)
                    Assert.True(iAt >= 0, sPart & vbLf & sDoc)
                Next

                Assert.Equal("4|3|D001M12|作成テスト" & vbLf & "5|3|G005M11|作成テスト", _
                             Sandbox.Sql("Index.mdb", "SELECT TestKey,TestID,DaimonNo,SetName FROM TestLogIndex WHERE TestID=3 ORDER BY TestKey"))
                Dim nDay As TreeNode = f.tvHistory.Nodes(0)
                Assert.Equal(Today.ToString("yyyy/MM/dd"), nDay.Text)
                Assert.Equal("作成テスト", nDay.Nodes(0).Text)
                Assert.Equal(2, nDay.Nodes(0).Nodes.Count)
            End Using
        Finally
            Sandbox.Install()    ' the new set is not left in the history of later tests
        End Try
    End Sub

End Class
