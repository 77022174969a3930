Imports Xam07M_S

Public Class MenuItemTests

    ' Accepts the program's next file dialog with sPath, as a user types the name and clicks Open/Save.
    Private Shared Sub AcceptFile(ByVal w As DialogWatcher, ByVal dlg As FileDialog, ByVal sPath As String)
        Dim bDone As Boolean
        w.OnForm = Sub(d As Form)
                       If bDone Then Exit Sub
                       bDone = True
                       Ctl(Of ComboBox)(dlg, "fileNameComboBox").Text = sPath
                       Ctl(Of Button)(dlg, "openSaveButton").PerformClick()
                   End Sub
    End Sub

    ' Makes sPath an executable script that records sTag when it is started, so that the program's
    ' Process.Start of that path can be seen (Mono executes such a file directly).
    Private Shared Sub MakeRecorder(ByVal sPath As String, ByVal sTag As String)
        Directory.CreateDirectory(Path.GetDirectoryName(sPath))
        File.WriteAllText(sPath, "#!/bin/sh" & vbLf & "echo " & sTag & " >> """ & Path.Combine(Sandbox.Root, "started.txt") & """" & vbLf)
        Process.Start("chmod", "+x """ & sPath & """").WaitForExit()
    End Sub

    Private Shared Function Started(ByVal sTag As String) As Boolean
        Dim sFile As String = Path.Combine(Sandbox.Root, "started.txt")
        For i As Integer = 1 To 50
            If File.Exists(sFile) AndAlso File.ReadAllText(sFile).Contains(sTag) Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    Private Shared Function Leaves(ByVal nodes As TreeNodeCollection) As Integer
        Dim iCount As Integer
        For Each n As TreeNode In nodes
            iCount += If(n.Nodes.Count = 0, 1, Leaves(n.Nodes))
        Next
        Return iCount
    End Function

    ' The history exported to CSV imports back into the history tree as new sets.
    <Fact>
    Public Sub HistoryExportImportsBackIntoTree()
        Dim f As frmMain = Sandbox.OpenMain()
        Dim sCsv As String = Path.Combine(Sandbox.Root, "history.csv")
        File.Delete(sCsv)
        ' A quote inside a text field comes back as it was.
        Const sQuoted As String = "'>' || char(34) || '2006年' || char(34)"
        Sandbox.Sql("Index.mdb", "UPDATE TestLogIndex SET FindItems = " & sQuoted & " WHERE TestKey = 2")
        Try
            Using w As New DialogWatcher
                AcceptFile(w, Ctl(Of FileDialog)(f, "SaveFileDialog1"), sCsv)
                Ctl(Of MenuItem)(f, "MenuTHistoryExp").PerformClick()
                Dim iRows As Integer = File.ReadAllLines(sCsv).Length - 1
                Assert.True(iRows > 0)
                AcceptFile(w, Ctl(Of FileDialog)(f, "OpenFileDialog1"), sCsv)
                Ctl(Of MenuItem)(f, "MenuTHistoryInp").PerformClick()
                Assert.Empty(w.Messages)
                Assert.Equal(2 * iRows, Leaves(Ctl(Of TreeView)(f, "tvHistory").Nodes))
                Assert.Equal("2", Sandbox.Sql("Index.mdb", "SELECT COUNT(*) FROM TestLogIndex WHERE FindItems = " & sQuoted))
                ' A row whose question number is not a number ends the import with an error and is not stored.
                Dim sLines() As String = File.ReadAllLines(sCsv, Text.Encoding.Default)
                File.WriteAllLines(sCsv, {sLines(0), sLines(1).Replace(""",1,""", """,x,""")}, Text.Encoding.Default)
                AcceptFile(w, Ctl(Of FileDialog)(f, "OpenFileDialog1"), sCsv)
                Ctl(Of MenuItem)(f, "MenuTHistoryInp").PerformClick()
                Assert.Equal(2, w.Messages.Count)
                Assert.Equal(CStr(2 * iRows), Sandbox.Sql("Index.mdb", "SELECT COUNT(*) FROM TestLogIndex"))
            End Using
        Finally
            f.Close()
            Sandbox.Install()
        End Try
    End Sub

    ' The search results are written as CSV without the check column; over 1000 rows are refused.
    <Fact>
    Public Sub ResultExportWritesTheListedRows()
        Dim f As frmMain = Sandbox.OpenMain()
        Dim sCsv As String = Path.Combine(Sandbox.Root, "result.csv")
        File.Delete(sCsv)
        Try
            Dim g As DataGrid = Ctl(Of DataGrid)(f, "dgResult")
            Dim t As DataTable = CType(g.DataSource, DataSet).Tables(g.DataMember)
            Using w As New DialogWatcher
                AcceptFile(w, Ctl(Of FileDialog)(f, "SaveFileDialog1"), sCsv)
                Ctl(Of MenuItem)(f, "MenuTResultExp").PerformClick()
                Dim sLines() As String = File.ReadAllLines(sCsv)
                Assert.Equal(t.Rows.Count + 1, sLines.Length)
                Assert.Equal(t.Columns(1).ColumnName, sLines(0).Split(","c)(0))
                Assert.Equal("""" & t.Rows(0)(1).ToString() & """", sLines(1).Split(","c)(0))

                File.Delete(sCsv)
                Do While t.Rows.Count <= 1000
                    t.ImportRow(t.Rows(0))
                Loop
                Ctl(Of MenuItem)(f, "MenuTResultExp").PerformClick()
                Assert.Equal({"エクスポート処理する行が多すぎます。" & vbCrLf & "1000件以内に絞りこんでください。"}, w.Messages)
                Assert.False(File.Exists(sCsv))
            End Using
        Finally
            f.Close()
        End Try
    End Sub

    ' File > 終了 closes the main window.
    <Fact>
    Public Sub ExitClosesMainWindow()
        Dim f As frmMain = Sandbox.OpenMain()
        Ctl(Of MenuItem)(f, "MenuExit").PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    ' File > PDF/Word/一太郎/ライブラリを開く: the dialog starts in the newest set-up year's folder
    ' (the template folder for the library) and the chosen file is opened.
    <Theory>
    <InlineData("MenuFOpenPDF", "Data2006/PDF", "zz.pdf")>
    <InlineData("MenuFOpenWord", "Data2006/Word", "zz.doc")>
    <InlineData("MenuFOpenIchitaro", "Data2006/Ichitaro", "zz.jtd")>
    <InlineData("MenuFOpenLib", "Temp/Word", "zz.dot")>
    Public Sub FileOpenOpensTheChosenFile(ByVal sMenu As String, ByVal sDir As String, ByVal sName As String)
        Dim f As frmMain = Sandbox.OpenMain()
        Dim sFile As String = Path.Combine(Sandbox.InstallDir, sDir, sName)
        Dim sInitDir As String = Nothing
        MakeRecorder(sFile, sMenu)
        Dim oOut As TextWriter = Console.Out
        Dim oNew As New StringWriter
        Try
            Console.SetOut(oNew)
            Using w As New DialogWatcher
                AcceptFile(w, Ctl(Of FileDialog)(f, "OpenFileDialog1"), sFile)
                Ctl(Of MenuItem)(f, sMenu).PerformClick()
                Assert.Empty(w.Messages)
            End Using
        Finally
            Console.SetOut(oOut)
            f.Close()
            File.Delete(sFile)
        End Try
        Assert.Equal(Path.Combine(Sandbox.InstallDir, sDir), Ctl(Of FileDialog)(f, "OpenFileDialog1").InitialDirectory.Replace("\", "/").TrimEnd("/"c).Replace("//", "/"))
        Assert.True(If(sName.EndsWith(".pdf"), Started(sMenu), oNew.ToString().Contains(sFile)))
    End Sub

    ' Tools > 問題データのインストール starts the copy tool beside the menu.
    <Fact>
    Public Sub InstallDataStartsCopyTool()
        Dim f As frmMain = Sandbox.OpenMain()
        MakeRecorder(Path.Combine(Sandbox.InstallDir, "XamCopyTool.exe"), "XamCopyTool")
        Try
            Ctl(Of MenuItem)(f, "MenuTInstData").PerformClick()
            Assert.True(Started("XamCopyTool"))
        Finally
            f.Close()
            File.Delete(Path.Combine(Sandbox.InstallDir, "XamCopyTool.exe"))
        End Try
    End Sub

    ' Help > はじめに/操作方法/PDFマニュアル: the menu's "not found" message while the file is
    ' missing, then the file is started.
    <Theory>
    <InlineData("MenuHAtFirst", "HtmlFiles/index.htm", "ファイル(index.htm)が見つかりません")>
    <InlineData("MenuHTut", "HtmlFiles/tutorial/index.htm", "ファイル(index.htm)が見つかりません")>
    <InlineData("MenuHPDFManual", "ManualXam07.pdf", "マニュアルファイル(ManualXam07.pdf)が見つかりません")>
    Public Sub HelpItemStartsItsFile(ByVal sMenu As String, ByVal sFile As String, ByVal sMsg As String)
        Dim f As frmMain = Sandbox.OpenMain()
        sFile = Path.Combine(Sandbox.InstallDir, sFile)
        File.Delete(sFile)
        Try
            Using w As New DialogWatcher
                Ctl(Of MenuItem)(f, sMenu).PerformClick()
                Assert.Equal({sMsg}, w.Messages)
            End Using
            MakeRecorder(sFile, sMenu)
            Ctl(Of MenuItem)(f, sMenu).PerformClick()
            Assert.True(Started(sMenu))
        Finally
            f.Close()
            File.Delete(sFile)
        End Try
    End Sub

    ' Help > ユーザーページ starts URL_INFO. Mono runs a URL as a path relative to the current
    ' folder, so a recorder at that relative path sees the start.
    <Fact>
    Public Sub UserPageStartsInfoUrl()
        Dim f As frmMain = Sandbox.OpenMain()
        Dim sCwd As String = Environment.CurrentDirectory
        Try
            Environment.CurrentDirectory = Sandbox.Root
            MakeRecorder(Path.Combine(Sandbox.Root, "https:/www.publisher.example/user/xam2007/info.php"), "UserPage")
            Ctl(Of MenuItem)(f, "MenuHUserPage").PerformClick()
            Assert.True(Started("UserPage"))
        Finally
            Environment.CurrentDirectory = sCwd
            f.Close()
        End Try
    End Sub

End Class
