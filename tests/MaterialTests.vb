Imports System.Reflection
Imports Xam07M_S

''' <summary>A question's material (PDF, text, word processor, audio) from dgResult and dgWel.</summary>
Public Class MaterialTests

    ''' <summary>Starts the main window with the word processor sWpApp and makes the row of sDaimonNo
    ''' current in dgResult, or (bTray) puts it in the test tray by btnPutTray and makes its row current.</summary>
    Private Shared Function Start(ByVal sDaimonNo As String, ByVal bTray As Boolean, Optional ByVal sWpApp As String = "Word") As frmMain
        Dim f As frmMain = Sandbox.OpenMain()
        mdlCommon.strctMySubject.sInitWpApp = sWpApp
        Dim t As DataTable = Sandbox.GridRows(f.dgResult)
        Dim iRow As Integer = 0
        Do Until CStr(t.Rows(iRow)(21)) = sDaimonNo
            iRow += 1
        Loop
        f.dgResult.CurrentRowIndex = iRow
        If bTray Then
            f.dgResult.Item(iRow, 0) = True
            f.btnPutTray.PerformClick()
            f.dgWel.CurrentRowIndex = 0
        End If
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>What the word-processor stand-in printed while act ran.</summary>
    Private Shared Function WpOutput(ByVal act As Action) As String
        Dim out As New StringWriter
        Dim oldOut As TextWriter = Console.Out
        Console.SetOut(out)
        Try
            act()
        Finally
            Console.SetOut(oldOut)
        End Try
        Return out.ToString().Replace(vbCrLf, vbLf)
    End Function

    ''' <summary>The path that Process.Start ran while act ran: the material file sFile of the sample
    ''' install is made an executable script that records how it was started.</summary>
    Private Shared Function Started(ByVal sFile As String, ByVal act As Action) As String
        Dim sPath As String = Path.Combine(Sandbox.InstallDir, sFile)
        Dim sLog As String = Path.Combine(Sandbox.Root, "started.log")
        Dim bOrig As Byte() = File.ReadAllBytes(sPath)
        File.Delete(sLog)
        File.WriteAllText(sPath, "#!/bin/sh" & vbLf & "echo ""$0"" > '" & sLog & "'" & vbLf)
        Process.Start("chmod", "+x """ & sPath & """").WaitForExit()
        Try
            act()
            Dim t As DateTime = Now.AddSeconds(10)
            Do Until File.Exists(sLog) OrElse Now > t
                Threading.Thread.Sleep(50)
            Loop
            Return File.ReadAllText(sLog).Trim().Replace("\", "/")
        Finally
            File.WriteAllBytes(sPath, bOrig)
            Process.Start("chmod", "-x """ & sPath & """").WaitForExit()
        End Try
    End Function

    ' The exam's PDF (first six characters of the question code & "0.PDF"), by button.
    <Fact>
    Public Sub PdfOpensTheExamPdf()
        Using w As New DialogWatcher, f As frmMain = Start("G005M12", False)
            Assert.True(f.btnDispPDF.Enabled)
            Assert.EndsWith("/Data2006/PDF/G005/G005M10.PDF", Started("Data2006/PDF/G005/G005M10.PDF", Sub() f.btnDispPDF.PerformClick()))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' The question's text from the test tray, by context menu.
    <Fact>
    Public Sub TextOpensTheQuestionText()
        Using w As New DialogWatcher, f As frmMain = Start("D001M12", True)
            Assert.EndsWith("/Data2003/TXT/D001/D001M12.TXT", Started("Data2003/TXT/D001/D001M12.TXT", Sub() f.conMenuTray_Text.PerformClick()))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' Text without material: the button is off and the menu shows the code's own message.
    <Fact>
    Public Sub MissingTextShowsMessage()
        Using w As New DialogWatcher, f As frmMain = Start("D004M11", False)
            Assert.False(f.btnDispText.Enabled)
            f.conMenuResult_Text.PerformClick()
            Assert.Equal({"指定されたファイルが存在しません。" & vbNewLine & "ファイル名：" & Sandbox.InstallDir & "/Data2003\TXT\D004\D004M11.TXT"}, w.Messages.ToArray())
        End Using
    End Sub

    ' Before 2004: a new document from the template holding the title, then the question and
    ' its answer copied between the bookmarks of the exam's one file.
    <Fact>
    Public Sub Before2004BuildsTheQuestionFromTheTemplate()
        Using w As New DialogWatcher, f As frmMain = Start("D001M12", False)
            Dim s As String = WpOutput(Sub() f.btnDispWpApp.PerformClick())
            Assert.Contains("Word: new document from template " & Sandbox.InstallDir & "/Temp\Word\B5縦-無地.dot" & vbLf & _
                            "D001M12" & vbLf & "2003年　数学　", s)
            Assert.Contains(vbLf & vbLf & vbLf & "【２】" & vbLf & "さいころを2回投げるとき、出た目の和が7になる確率を求めよ。" & vbLf & vbLf & _
                            "【解答２】" & vbLf & "1/6" & vbLf & vbLf & vbLf & "Word: cursor at: ", s)
            Assert.DoesNotContain("【３】", s)
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' From 2004 on, in Ichitaro from the tray: the whole exam, each question file after the title.
    <Fact>
    Public Sub WholeExamInIchitaro()
        Using w As New DialogWatcher, f As frmMain = Start("G005M12", True, "Ichitaro")
            Dim s As String = WpOutput(Sub() f.conMenuTray_WpAll.PerformClick())
            Assert.Contains("Ichitaro: new document from template " & Sandbox.InstallDir & "/Temp\Ichitaro\B5縦-無地.jtt", s)
            Dim iAt As Integer() = {s.IndexOf("G005M10"), s.IndexOf("第1問"), s.IndexOf("8/3"), s.IndexOf("第2問"), s.IndexOf("第3問"), s.IndexOf("27/4")}
            For i As Integer = 1 To UBound(iAt)
                Assert.True(iAt(i - 1) >= 0 AndAlso iAt(i - 1) < iAt(i), s)
            Next
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' From 2004 on: the question's file opened read-only with the cursor at its answer.
    <Fact>
    Public Sub AnswerOpensTheFileAtTheAnswer()
        Using w As New DialogWatcher, f As frmMain = Start("G005M13", False)
            Dim s As String = WpOutput(Sub() f.btnDispWpAppAns.PerformClick())
            Assert.StartsWith("Word: " & Sandbox.InstallDir & "/Data2006\Word\G005\G005M13.DOC (read-only)" & vbLf & "【問題】", s)
            Assert.EndsWith("Word: cursor at: 【解答】", s.TrimEnd())
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ' The question's audio, through the handler of the button the designer hides.
    <Fact>
    Public Sub AudioPlaysTheQuestionMp3()
        Using w As New DialogWatcher, f As frmMain = Start("D001M11", False)
            Dim h As MethodInfo = f.GetType().GetMethod("btnListenSound_Click", BindingFlags.NonPublic Or BindingFlags.Instance)
            Assert.EndsWith("/Data2003/voice/D001/D001M11.mp3", Started("Data2003/voice/D001/D001M11.mp3", _
                                                                        Sub() h.Invoke(f, {Nothing, EventArgs.Empty})))
            Assert.Empty(w.Messages)
        End Using
    End Sub

End Class
