Imports System.Reflection
Imports System.Linq

''' <summary>S31: テスト作成（btnMakeTest -> frmMakeTestWiz）</summary>
Public Class MakeTestTests

    Private Shared Function Member(ByVal o As Object, ByVal sName As String) As Object
        Return o.GetType().GetProperty(sName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(o)
    End Function

    <Fact>
    Public Sub MakeTest_MakesDocumentAndHistorySet()
        Sandbox.Ensure()
        Sandbox.Install()
        Dim messages As New List(Of String)
        Dim out As New StringWriter
        Dim oldOut As TextWriter = Console.Out
        Using f As New Xam07M_S.frmMain
            f.Show()
            Application.DoEvents()

            ' 2006年と2003年の問題を１問ずつ、チェックしてテストトレイへ
            Dim dgResult As DataGrid = CType(Member(f, "dgResult"), DataGrid)
            Dim dgWel As DataGrid = CType(Member(f, "dgWel"), DataGrid)
            Dim tRes As DataTable = CType(dgResult.DataSource, DataSet).Tables(dgResult.DataMember)
            Dim tWel As DataTable = CType(dgWel.DataSource, DataSet).Tables(dgWel.DataMember)
            For Each sNo As String In {"G005M11", "D001M12"}
                For Each r As DataRow In tRes.Rows
                    If CStr(r(21)) = sNo Then
                        Dim a As Object() = r.ItemArray
                        a(0) = True
                        tWel.Rows.Add(a)
                    End If
                Next
            Next

            Using w As New DialogWatcher
                w.OnForm = Sub(frm As Form)
                               w.OnForm = Nothing
                               Using w2 As New DialogWatcher
                                   ' 名前が空なら断られ、名前を入れれば作成して閉じる
                                   frm.Controls("txtSetName").Text = ""
                                   CType(frm.Controls("btnOK"), Button).PerformClick()
                                   frm.Controls("txtSetName").Text = "S31テスト"
                                   CType(frm.Controls("btnOK"), Button).PerformClick()
                                   messages.AddRange(w2.Messages)
                               End Using
                           End Sub
                Console.SetOut(out)
                Try
                    f.GetType().GetMethod("btnMakeTest_Click", BindingFlags.NonPublic Or BindingFlags.Instance) _
                        .Invoke(f, New Object() {Nothing, EventArgs.Empty})
                Finally
                    Console.SetOut(oldOut)
                End Try
            End Using

            Assert.Equal(New String() {"名前の長さが０です。"}, messages.ToArray())

            ' 作成順 0（問題をまとめて、その後に解答）、出力情報 FileNo と年度
            Dim sDoc As String = out.ToString()
            Dim iAt() As Integer = {sDoc.IndexOf("【問題１】" & vbCrLf & "G005M11　2006年度"), sDoc.IndexOf("放物線 y=x^2"), _
                                    sDoc.IndexOf("【問題２】" & vbCrLf & "D001M10　2003年度"), sDoc.IndexOf("さいころを2回"), _
                                    sDoc.IndexOf("【解答１】"), sDoc.IndexOf("8/3"), sDoc.IndexOf("【解答２】"), sDoc.IndexOf("1/6")}
            For i As Integer = 1 To UBound(iAt)
                Assert.True(iAt(i - 1) >= 0 AndAlso iAt(i - 1) < iAt(i), sDoc)
            Next

            ' TestLogIndex から作り直された履歴ツリー：今日の日付の下に新しいセットと２問
            Dim tv As TreeView = CType(Member(f, "tvHistory"), TreeView)
            Dim nDay As TreeNode = tv.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = Today.ToString("yyyy/MM/dd"))
            Dim nSet As TreeNode = nDay.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "S31テスト")
            Assert.Equal(New String() {"G005M11|2006|", "D001M12|2003|"}, _
                         nSet.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text.Substring(0, 13)).ToArray())
            f.Close()
        End Using
    End Sub

End Class
