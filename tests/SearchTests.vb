Imports System.Reflection
Imports Xam07M_S

''' <summary>
''' Searches through frmMain's own controls on the sample install; each test checks the
''' 問題ｺｰﾄﾞ (DaimonNo) of the rows found in dgResult.
''' </summary>
Public Class SearchTests

    ''' <summary>
    ''' PerformClick runs the button's Click handlers at once; DoEvents then drains the message
    ''' queue, so work the form posts during the search is done before the test reads dgResult.
    ''' </summary>
    Private Shared Sub Click(b As Button)
        b.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' OnKeyPress is protected on Control, so it is reached through reflection with NonPublic and
    ''' Instance flags; calling it raises the combo's KeyPress event with character 13, the carriage
    ''' return, as a typed Enter would, without needing focus or a real keystroke.
    ''' </summary>
    Private Shared Sub PressEnter(c As ComboBox)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyPressEventArgs(ChrW(13))})
    End Sub

    ''' <summary>
    ''' Joins each item's CStr with commas in list order, so a list's contents and its order are
    ''' checked as one string; an empty list gives "".
    ''' </summary>
    Private Shared Function Items(list As IEnumerable) As String
        Return String.Join(",", From o As Object In list Select CStr(o))
    End Function

    ' Free word in the memo, Enter in cboFreeWord; the word is saved in KeyIndex and only the
    ' newest 20 keywords are kept (the oldest sample keyword 接線 goes).
    <Fact>
    Public Sub FreeWordMemoSavesKeywordKeepingNewest20()
        ' The test adds keywords and a trigger to Index.mdb, so Sandbox.Install runs in Finally
        ' even when an assertion fails.
        Try
            Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
                f.rdoMemo.Checked = True
                f.cboFreeWord.Text = "頻出"
                PressEnter(f.cboFreeWord)
                Assert.Equal("G007M11,G008M12", Codes(f.dgResult))
                ' KeywordListOrder shows the sample's three keywords (接線 oldest); with 頻出 that
                ' makes 4, and 17 more make 21, so keeping 20 must drop exactly one, the oldest
                ' 接線.
                For i As Integer = 1 To 17
                    f.cboFreeWord.Text = "語" & i.ToString("00")
                    PressEnter(f.cboFreeWord)
                Next
                ' Each made-up word matches no row, so each adds one message and the earlier
                ' result stays in the grid, as in NoRecordRollsBack.
                Assert.Equal(17, w.Messages.Count)
                Assert.Equal("G007M11,G008M12", Codes(f.dgResult))
                ' Each comparison counts as 1 or 0 in the SUM, so the expected value means 20 rows
                ' in all, 接線 gone and 頻出 stored once; the columns come back joined by "|".
                Assert.Equal("20|0|1", Sandbox.Sql("Index.mdb", "SELECT COUNT(*), SUM(KeyWord='接線'), SUM(KeyWord='頻出') FROM KeyIndex"))
                Assert.Equal(20, f.cboFreeWord.Items.Count)
                ' A keyword that cannot be stored is reported.
                Sandbox.Sql("Index.mdb", "CREATE TRIGGER NoKey BEFORE INSERT ON KeyIndex BEGIN SELECT RAISE(ABORT, 'KeyIndex locked'); END")
                ' The trigger aborts every insert into KeyIndex, so saving 微分 fails and its error
                ' is the 18th message, at index 17 after the 17 from the loop.
                f.cboFreeWord.Text = "微分"
                PressEnter(f.cboFreeWord)
                Assert.Contains("KeyIndex locked", w.Messages(17))
            End Using
        Finally
            Sandbox.Install()
        End Try
    End Sub

    ' Free word with the other targets, through btnGo.
    <Fact>
    Public Sub FreeWordUniversityQuestionCategory()
        Try
            Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
                ' Each target radio is set before its word, and btnGo is clicked rather than
                ' pressing Enter.
                f.rdoDaigaku.Checked = True
                f.cboFreeWord.Text = "一般入試"
                Click(f.btnGo)
                Assert.Equal("D002M11,D002M12,G006M11,G006M12,G008M11,G008M12,G008M13", Codes(f.dgResult))
                f.rdoBunrui.Checked = True
                f.cboFreeWord.Text = "独立"
                Click(f.btnGo)
                Assert.Equal("G006M11,G008M12", Codes(f.dgResult))
                f.rdoMondai.Checked = True
                f.cboFreeWord.Text = "判別式"
                Click(f.btnGo)
                Assert.Equal("G008M12", Codes(f.dgResult))
                ' No messages means all three searches found rows.
                Assert.Empty(w.Messages)
            End Using
        Finally
            Sandbox.Install()
        End Try
    End Sub

    ' The keyword list newest first, or in 50音 order as Jet sorts it (kanji by reading).
    <Fact>
    Public Sub KeywordListOrder()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            ' Switching the order radio refills cboFreeWord's items at once, with no click.
            f.rdoHidukeJun.Checked = True
            Assert.Equal("面積,確率,接線", Items(f.cboFreeWord.Items))
            f.rdo50OnJun.Checked = True
            Assert.Equal("確率,接線,面積", Items(f.cboFreeWord.Items))
        End Using
    End Sub

    ' Year, then school type, one after the other.
    <Fact>
    Public Sub YearThenSchoolType()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            ' 2003 gives nine rows; 国立 then keeps four of them, so the second condition narrows
            ' the first.
            Click(f.btnJKNendo2003)
            Assert.Equal("D001M11,D001M12,D001M13,D002M11,D002M12,D003M11,D003M12,D003M13,D004M11", Codes(f.dgResult))
            Click(f.btnJKKousyuKokuritu)
            Assert.Equal("D003M11,D003M12,D003M13,D004M11", Codes(f.dgResult))
        End Using
    End Sub

    ' A condition that matches nothing says so and rolls back: 2006 and 国立 has no rows.
    <Fact>
    Public Sub NoRecordRollsBack()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            ' 2006 with 国立 matches nothing; after the message, 公立 gives only 2006 rows, which
            ' shows the failed 国立 was dropped and the 2006 condition kept.
            Click(f.btnJKNendo2006)
            Click(f.btnJKKousyuKokuritu)
            Assert.Equal({"該当するデータが１件もありません。"}, w.Messages.ToArray())
            Click(f.btnJKKousyuKouritu)
            Assert.Equal("G007M11,G007M12,G007M13,G008M11,G008M12,G008M13", Codes(f.dgResult))
        End Using
    End Sub

    ' Edited, answer, memo.
    <Fact>
    Public Sub EditedAnswerMemo()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            ' btnClearJoken resets the conditions, so the second chain of 回答なし and メモなし starts
            ' from all rows, not from G006M12.
            Click(f.btnJKHensyuNasi)
            Assert.Equal("D002M12,D004M11,G006M12,G008M12", Codes(f.dgResult))
            Click(f.btnJKKaitouAri)
            Assert.Equal("G006M12", Codes(f.dgResult))
            Click(f.btnJKMemoAri)
            Assert.Equal("G006M12", Codes(f.dgResult))
            Click(f.btnClearJoken)
            Click(f.btnJKKaitouNasi)
            Click(f.btnJKMemoNasi)
            Assert.Equal("D001M13,D002M12,D003M12,D004M11,G007M12", Codes(f.dgResult))
        End Using
    End Sub

    ' Category: 数学Ⅰ, 大分類 方程式と不等式, then NOT 中分類 二次方程式.
    <Fact>
    Public Sub CategoryAndNot()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            ' Each condition lives on its own tab page, which is selected first; ticking 数学Ⅰ fills
            ' the 大分類 list.
            f.TabCtrKensakuJoken.SelectedTab = f.TabPage2
            f.rdoKamoku_1.Checked = True
            Assert.Equal("方程式と不等式", Items(f.lboxJKDaibunrui.Items))
            f.lboxJKDaibunrui.SelectedIndex = 0
            Click(f.btnJKMondaiNaiyou)
            Assert.Equal("D001M11,D001M12,D001M13,D003M12,D004M11,G006M12,G007M11,G007M13,G008M11,G008M12", Codes(f.dgResult))
            ' Picking a 中分類 fills the 小分類 list; with NOT ticked, the three codes left all come
            ' from the ten before, so NOT narrows the current result.
            f.lboxJKCyubunrui.SelectedItem = "二次方程式"
            Assert.Equal("解の公式,判別式", Items(f.lboxJKSyoubunrui.Items))
            f.chkJKMondaiNaiyouNot.Checked = True
            Click(f.btnJKMondaiNaiyou)
            Assert.Equal("D001M13,G007M13,G008M11", Codes(f.dgResult))
        End Using
    End Sub

    ' Difficulty (難しい or やや難しい), then its NOT.
    <Fact>
    Public Sub DifficultyAndNot()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.TabCtrKensakuJoken.SelectedTab = f.TabPage3
            ' Indices 2 and 3 are the two difficulties named above; selecting both matches either.
            f.lboxJKNanido.SetSelected(2, True)
            f.lboxJKNanido.SetSelected(3, True)
            Click(f.btnJKNanido)
            Assert.Equal("D002M11,D002M12,D003M11,D003M12,G006M12,G007M11,G007M12,G008M13", Codes(f.dgResult))
            Click(f.btnClearJoken)
            f.lboxJKNanido.SetSelected(2, True)
            f.lboxJKNanido.SetSelected(3, True)
            f.chkJKNanidoNot.Checked = True
            Click(f.btnJKNanido)
            ' The 8 rows here and the 12 under NOT share no code and add up to 20.
            Assert.Equal("D001M11,D001M12,D001M13,D003M13,D004M11,G005M11,G005M12,G005M13,G006M11,G007M13,G008M11,G008M12", Codes(f.dgResult))
        End Using
    End Sub

    ' Answer format 記述 (also 記述・穴埋め), then NOT 記述 or マーク.
    <Fact>
    Public Sub AnswerFormatAndNot()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.TabCtrKensakuJoken.SelectedTab = f.TabPage4
            ' Index 0 alone is 記述, which also matches 記述・穴埋め; the NOT search below selects indices
            ' 0 and 1 together.
            f.lboxJKKaitou.SetSelected(0, True)
            Click(f.btnJKKaitou)
            Assert.Equal("D002M11,D002M12,D003M12,G007M11,G008M12,G008M13", Codes(f.dgResult))
            Click(f.btnClearJoken)
            f.lboxJKKaitou.SetSelected(0, True)
            f.lboxJKKaitou.SetSelected(1, True)
            f.chkJKKaitouNot.Checked = True
            Click(f.btnJKKaitou)
            Assert.Equal("D001M13,D003M11,D003M13,D004M11,G006M11,G006M12,G007M12,G007M13,G008M11", Codes(f.dgResult))
        End Using
    End Sub

    ' Schedule: March, then 後期; C方式; 前期.
    <Fact>
    Public Sub Schedule()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.TabCtrKensakuJoken.SelectedTab = f.TabPage8
            ' March gives four rows and 後期 keeps one, so the schedule buttons narrow each other;
            ' C方式 and 前期 each start again after a clear.
            Click(f.btnJKMar)
            Assert.Equal("D004M11,G008M11,G008M12,G008M13", Codes(f.dgResult))
            Click(f.btnJKKouki)
            Assert.Equal("D004M11", Codes(f.dgResult))
            Click(f.btnClearJoken)
            Click(f.btnJK_C)
            Assert.Equal("G008M11,G008M12,G008M13", Codes(f.dgResult))
            Click(f.btnClearJoken)
            Click(f.btnJKZenki)
            Assert.Equal("D003M11,D003M12,D003M13,G007M11,G007M12,G007M13", Codes(f.dgResult))
        End Using
    End Sub

    ' Faculty: the whole 医療系, then 理工系 / 工学・情報.
    <Fact>
    Public Sub Faculty()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.TabCtrKensakuJoken.SelectedTab = f.TabPage7
            ' The 系統 list holds only the two systems in the sample; picking one without a 分野
            ' matches the whole system, and picking a 分野 as well narrows it.
            Assert.Equal("理工系,医療系", Items(f.cmbJKKeitou.Items))
            f.cmbJKKeitou.SelectedItem = "医療系"
            Click(f.btnJKGakubu)
            Assert.Equal("D003M11,D003M12,D003M13,G008M11,G008M12,G008M13", Codes(f.dgResult))
            Click(f.btnClearJoken)
            f.cmbJKKeitou.SelectedItem = "理工系"
            f.cmbJKBunya.SelectedItem = "工学・情報"
            Click(f.btnJKGakubu)
            Assert.Equal("D002M11,D002M12,G006M11,G006M12", Codes(f.dgResult))
        End Using
    End Sub

    ' University by kana: the whole さ行, then か行 / き, then the whole あ行 (関西大学 filed
    ' under お for this test).
    <Fact>
    Public Sub UniversityByKana()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.TabCtrKensakuJoken.SelectedTab = f.TabPage6
            ' A 行 with no kana matches the whole row; a kana narrows it to universities under that
            ' kana.
            f.cmbJKKanaGyou.SelectedItem = "さ行"
            Click(f.btnJKDaigaku)
            Assert.Equal("D004M11,G007M11,G007M12,G007M13,G008M11,G008M12,G008M13", Codes(f.dgResult))
            Click(f.btnClearJoken)
            f.cmbJKKanaGyou.SelectedItem = "か行"
            f.cmbJKKana.SelectedItem = "き"
            Click(f.btnJKDaigaku)
            Assert.Equal("D003M11,D003M12,D003M13", Codes(f.dgResult))
            ' Moving university 7 to AiueoCode 105 puts it under あ行, so the あ行 search finds its
            ' G006 rows; the inner Finally restores the install while the form is still open.
            Sandbox.Sql("Index.mdb", "UPDATE UnivIndex SET AiueoCode=105 WHERE UnivCode=7")
            Try
                Click(f.btnClearJoken)
                f.cmbJKKanaGyou.SelectedItem = "あ行"
                Click(f.btnJKDaigaku)
                Assert.Equal("G006M11,G006M12", Codes(f.dgResult))
            Finally
                Sandbox.Install()
            End Try
        End Using
    End Sub

    ' Region: the whole 関東, then 近畿 / 大阪府.
    <Fact>
    Public Sub Region()
        Using w As New DialogWatcher, f As frmMain = Sandbox.OpenMain()
            f.TabCtrKensakuJoken.SelectedTab = f.TabPage5
            ' Only regions present in the sample are listed; a region alone matches all its
            ' prefectures, and a prefecture narrows it.
            Assert.Equal("関東,近畿", Items(f.cmbJKchiiki.Items))
            f.cmbJKchiiki.SelectedItem = "関東"
            Click(f.btnTiiki)
            Assert.Equal("D002M11,D002M12,D004M11,G007M11,G007M12,G007M13", Codes(f.dgResult))
            Click(f.btnClearJoken)
            f.cmbJKchiiki.SelectedItem = "近畿"
            f.cmbJKTodoufuken.SelectedItem = "大阪府"
            Click(f.btnTiiki)
            Assert.Equal("G006M11,G006M12", Codes(f.dgResult))
        End Using
    End Sub

End Class
