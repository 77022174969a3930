Imports SearchTreeLib
Imports System.Data.OleDb


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Before the form's own controls are created, a splash form is shown and painted, and DoEvents
    ''' lets it appear during the setup calls below. The splash form is closed in the Finally block
    ''' of frmMain_Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        pv_frmStartUp = New frmStartUp
        pv_frmStartUp.Show()
        pv_frmStartUp.Refresh()
        Application.DoEvents()

        ' デザイナの Checked 設定が SetKeyWord と SetDaibunruiWord を呼び、DB を検索するため、
        ' 設定と DB ファイル名を先に読む。旧バージョンのデータフォルダを引き継いだ後は読み直す
        Call Set_SubjectCode()
        Call GetOldXamDataDir()
        Call Set_SubjectCode()
        Call SetDBFileName()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

#End Region

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '選択年度のデータフォルダが見つからない場合は参照先を尋ねる
            If Not CheckDataDir() Then
                ' The program ends here; a form closed inside its own Load fails under Mono.
                End
            End If

            '「編集・解答」あり を表す名称
            pv_sHensyu_Exist = GetExistName()
            pv_sKaitou_Exist = pv_sHensyu_Exist

            ' The grids, SQL and search tree are set up before GetRecords fills dgResult and
            ' ShowRecords displays the records.
            Call SetDataGrid1()
            Call SetDataGrid2()
            Call InitSQL()
            Call InitSearchTree()
            Call GetRecords(dgResult)
            Call ShowRecords()
            Call SetKeitouWord()
            Call SetGyouWord()
            Call SetChiikiWord()
            Call SetPreViewEnable()

            MenuEPreView.Checked = True
            MenuESearchCommand.Checked = True
            ' The preview panel's width is stored only after the preview menu item is checked.
            pv_iPreviewWidth = PanelRight.Width

            '履歴ツリーは Timer1 で表示する
            Timer1.Enabled = True

            ' Clicking the menu item runs the web update through the same handler a user's click
            ' would use.
            If IsWebUpdateExecute(strctMySubject.iUpdateMode) Then
                MenuTWebUpdate.PerformClick()
            End If
        Catch ex As Exception
            MessageBox.Show("frmMain:frmMain_Load：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            pv_frmStartUp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 選択されている年度のデータフォルダが無い場合、frmDataRef で参照先を尋ねる。
    ''' 終了が選ばれたら False を返す。
    ''' </summary>
    Private Function CheckDataDir() As Boolean
        ' Index 0 to 7 stands for years 2000 to 2007 and matches sDataDir, so iYear 3 gives the
        ' label "2003年度".
        Dim bSelect() As Boolean = {strctMySubject.b2000, strctMySubject.b2001, strctMySubject.b2002, strctMySubject.b2003, _
                                    strctMySubject.b2004, strctMySubject.b2005, strctMySubject.b2006, strctMySubject.b2007}
        Dim iYear As Integer
        For iYear = 0 To 7
            ' A year is skipped when it is not selected or its path is empty. Result 2 leaves the
            ' loop for that year, and any result other than 2 or 3 checks the folder again.
            Do While bSelect(iYear) And strctMySubject.sDataDir(iYear) <> "" _
                    And Not System.IO.Directory.Exists(strctMySubject.sDataDir(iYear))
                Dim oDataRef As New frmDataRef
                oDataRef.pb_sCDROM = "Xam2007 " & strctMySubject.sSubjectNameJP & " " & CStr(2000 + iYear) & "年度"
                oDataRef.ShowDialog()
                If oDataRef.pb_iResult = 3 Then Return False
                If oDataRef.pb_iResult = 2 Then Exit Do
            Loop
        Next
        Return True
    End Function

    ''' <summary>
    ''' ExistIndex から「あり」を表す名称を取得する
    ''' </summary>
    Private Function GetExistName() As String
        Dim cn As New OleDbConnection
        Dim ds As New DataSet
        cn.ConnectionString = CreateDBConnStr()
        ' OleDb matches "?" parameters by position, so the name "ExistID" passed below does not
        ' bind it.
        Dim da As New OleDbDataAdapter("SELECT ExistName FROM ExistIndex WHERE ExistID=?", cn)
        da.SelectCommand.Parameters.AddWithValue("ExistID", 1)
        da.Fill(ds, "ExistIndex")
        ' If no row has ExistID 1, Rows(0) throws, and the Catch in frmMain_Load reports the
        ' error.
        Return CStr(ds.Tables("ExistIndex").Rows(0).Item(0))
    End Function

End Class
