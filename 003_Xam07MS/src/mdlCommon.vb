' Holds the shared state and helpers for one subject's question search: message, sound and
' bookmark constants, the global parts of the search SQL statement, registry-based web update
' scheduling, and Jet connection strings. A search starts with InitSQL, which sets the field list,
' source query, year filter and sort order. Each MakeJoken method then appends one AND term to
' pb_sSQLstringWhere and calls MakeBaseSQL, which rebuilds pb_sSQLstring from the parts and calls
' AddSQLhistory. GetRecords runs pb_sSQLstring against the file that SetDBFileName stores in
' pb_sIndexFilePath, so SetDBFileName must run before either connection string is built.
Option Strict Off
Option Explicit On

Imports SearchTreeLib
Imports System.Data.OleDb

Partial Module mdlCommon

#Region "定数定義"
    ''' <summary>
    ''' Put into both CreateDBConnStr and CreateMasterDBConnStr as the Jet database password, so the
    ''' index file and its _Master companion must share it.
    ''' </summary>
    Public Const DB_PASSWD As String = "<DB_PASSWORD>"

    ''' <summary>
    ''' File names only; PlaySound resolves them against Application.StartupPath and does nothing
    ''' when the file is not there.
    ''' </summary>
    Public Const SOUND_SEARCH As String = "Click4.wav"
    Public Const SOUND_ACCIDENT As String = "Accident.wav"
    Public Const SOUND_CLICK As String = "Type.wav"

    ''' <summary>
    ''' GetRecords fills and binds the grid under this table name, and SetInitData expects pb_dtSet
    ''' to hold a table with the same name.
    ''' </summary>
    Public Const DT_MAININDEX As String = "t_MainIndex"

    Public Const VERSION_DEMO As String = "【体験版】"

    ''' <summary>
    ''' FORMAT_DATETIME is also the text layout of the WebUpdateTime registry value that
    ''' RecordWebUpdateTime writes and IsWebUpdateExecute reads back.
    ''' </summary>
    Public Const FORMAT_DATE As String = "yyyy/MM/dd"
    Public Const FORMAT_DATETIME As String = "yyyy/MM/dd HH:mm:ss"


#End Region

#Region "変数定義"

    'BTS Searchページ内で指定されている科目インデックス番号を取得
    Public pb_iSearchTreeIndex As Integer = -1 'BTSで検索された検索対象科目インデックス番号(-1は未検索を意味)

    ''' <summary>
    ''' These are the column aliases of the search SELECT: InitSQL uses indexes 0 to 24 as AS names,
    ''' so grid columns carry these names in this order. GetRecords writes False into column 0 of
    ''' every row, and index 24 is pb_ciKensakuJokenColNum, so reordering or removing entries shifts
    ''' both.
    ''' </summary>
    Public pb_sMappingNameTbl1() As String = {"ﾁｪｯｸ", "編集", "解答", _
                                            "年度", "校種", "県名", _
                                            "大学", "学部学科", "日程", _
                                            "大問", "分類１", "分類２", _
                                            "分類３", "分類４", "分類５", _
                                            "分類６", "分類７", "分類８", _
                                            "難易度", "解答方式", "メモ", _
                                            "問題ｺｰﾄﾞ", "NyushiInfo", "FileID", "検索条件"}
    Private pv_ciSubjectNum As Integer = 12

    Public strctMySubject As SUBJECT        '科目情報を格納する構造体

    Public strctUpdateLog() As UPDATE_LOG

    Public pb_bRefNone2007 As Boolean = False
    Public pb_bRefNone2006 As Boolean = False
    Public pb_bRefNone2005 As Boolean = False
    Public pb_bRefNone2004 As Boolean = False
    Public pb_bRefNone2003 As Boolean = False
    Public pb_bRefNone2002 As Boolean = False
    Public pb_bRefNone2001 As Boolean = False
    Public pb_bRefNone2000 As Boolean = False

    ''' <summary>
    ''' Question labels 1 to 20 in full-width Arabic numerals (A) and kanji numerals (J), with
    ''' matching answer labels; index n holds the label for question n+1. Twenty entries matches the
    ''' twenty-item limit in pb_csMsg_06 and pb_csMsg_11.
    ''' </summary>
    Public pv_csBookMarkDocA() As String = {"【１】", "【２】", "【３】", "【４】", "【５】", "【６】", "【７】", "【８】", "【９】", "【１０】", "【１１】", "【１２】", "【１３】", "【１４】", "【１５】", "【１６】", "【１７】", "【１８】", "【１９】", "【２０】"}
    Public pv_csBookMarkAnsA() As String = {"【解答１】", "【解答２】", "【解答３】", "【解答４】", "【解答５】", "【解答６】", "【解答７】", "【解答８】", "【解答９】", "【解答１０】", "【解答１１】", "【解答１２】", "【解答１３】", "【解答１４】", "【解答１５】", "【解答１６】", "【解答１７】", "【解答１８】", "【解答１９】", "【解答２０】"}
    Public pv_csBookMarkDocJ() As String = {"【一】", "【二】", "【三】", "【四】", "【五】", "【六】", "【七】", "【八】", "【九】", "【十】", "【十一】", "【十二】", "【十三】", "【十四】", "【十五】", "【十六】", "【十七】", "【十八】", "【十九】", "【二十】"}
    Public pv_csBookMarkAnsJ() As String = {"【解答一】", "【解答二】", "【解答三】", "【解答四】", "【解答五】", "【解答六】", "【解答七】", "【解答八】", "【解答九】", "【解答十】", "【解答十一】", "【解答十二】", "【解答十三】", "【解答十四】", "【解答十五】", "【解答十六】", "【解答十七】", "【解答十八】", "【解答十九】", "【解答二十】"}
    ''' <summary>
    ''' Only two labels, one for the question and one for the answer, with no numbering.
    ''' </summary>
    Public pv_csBookMark_2004() As String = {"【問題】", "【解答】"}


    Public pb_bAutoUpdate As Boolean = True
    Public pb_bNoAlert As Boolean = False

    ''' <summary>
    ''' Priority texts by index 0 to 3: high, medium, low, required.
    ''' </summary>
    Public pb_sPriorityText() As String = {"高", "中", "低", "必須"}

#End Region

#Region "定数定義(メッセージ等)"
    Const pv_csRegPath_2006 As String = "SOFTWARE\LANRILOR\XAM2006"   'XAM2006用レジストリキーパス
    Const pv_csRegPath_2005 As String = "SOFTWARE\LANRILOR\XAM2005"   'XAM2005用レジストリキーパス
    Const pv_csRegPath_2004 As String = "SOFTWARE\LANRILOR\XAM2004"   'XAM2004用レジストリキーパス
    Const pv_csRegPath_2003 As String = "SOFTWARE\LANRILOR\XAM2003"   'XAM2003用レジストリキーパス
    Const pv_csRegPath_2002 As String = "SOFTWARE\LANRILOR\XAM2002"   'XAM2002用レジストリキーパス

    Public Const MSGTTL_ERR As String = "エラー"
    Public Const MSGTTL_ASK As String = "確認"
    Public Const MSGTTL_MSG As String = "メッセージ"
    Public Const MSG_NORECORD As String = "該当するデータが１件もありません。"
    Public Const MSG_ERRDELNODE As String = "履歴の削除に失敗しました。"
    Public Const MSG_ERRDOCNONE As String = "ドキュメントファイルが存在しません。"
    Public Const MSG_ERREXISTWEL As String = "すでに追加されています。"
    Public Const MSG_ERREXISTWEL2 As String = "重複している問題があります。" & vbCrLf & "重複していない問題のみ追加します。"

    Public Const pb_csMsg_01 As String = "該当するデータが１件もありません。"
    Public Const pb_csMsg_02 As String = "作成する問題をテストトレイに追加してください。"
    Public Const pb_csMsg_03 As String = "チェックが１つもつけられていません。"
    Public Const pb_csMsg_04 As String = "テンプレートファイルが存在しません。"
    Public Const pb_csMsg_05 As String = "ドキュメントファイルが存在しません。"
    Public Const pb_csMsg_06 As String = "チェックの数が２０件を超えています。"
    Public Const pb_csMsg_07 As String = "チェック処理する行が多すぎます。"
    Public Const pb_csMsg_08 As String = "履歴の削除に失敗しました。"
    Public Const pb_csMsg_09 As String = "指定されたファイルが存在しません。"
    Public Const pb_csMsg_10 As String = "Acrobat Readerがインストールされていません。"
    Public Const pb_csMsg_11 As String = "１度にテスト作成できるのは２０までです。"
    Public Const pb_csMsg_12 As String = "編集なしの問題はテストトレイに入れられません。"
    Public Const pb_csMsg_13 As String = "編集なしの問題が含まれています。" & vbCrLf & "これをテストトレイに入れられませんでした。"
    Public Const pb_csMsg_14 As String = "名前の長さが０です。"
    Public Const pb_csMsg_15 As String = "キー登録をすませてから実行してください。"
    Public Const pb_csMsg_15s As String = "キー登録が必要です。"
    Public Const pb_csMsg_15demo As String = "体験版では設定できません。"
    Public Const pb_csMsg_16 As String = "ブックマークが見つかりません。"
    Public Const pb_csMsg_17 As String = "設定したデータフォルダは存在しません。"
    Public Const pb_csMsg_18 As String = "セットアップされていない年度のデータはトレイに入れられません。"
    ''' <summary>
    ''' Starts with a particle, so it reads as a full sentence only after a name is put in front of
    ''' it.
    ''' </summary>
    Public Const pb_csMsg_19 As String = "が正常にインストールされていません。"
    Public Const pb_csMsg_20 As String = "ワープロファイルが参照先にないためテストトレイに入れられません。"
    Public Const pb_csMsg_21 As String = "ワープロファイルが参照先にない問題が含まれています。" & vbCrLf & "これをテストトレイに入れられませんでした。"
    Public Const pb_csMsg_22 As String = "ワープロファイルが参照先にない問題や編集なしの問題が含まれています。" & vbCrLf & "これをテストトレイに入れられませんでした。"
    ''' <summary>
    ''' The text sets the export limit at 1000 rows; the check itself happens wherever this message
    ''' is shown.
    ''' </summary>
    Public Const pb_csMsg_23 As String = "エクスポート処理する行が多すぎます。" & vbCrLf & "1000件以内に絞りこんでください。"
    Public Const MSG_ERRDATADIRNONE As String = "設定したデータフォルダは存在しません。"
    Public Const MSG_ERRYEARNONE As String = "検索対象とする年度が選択されていません。" & vbCrLf & "いずれかの年度にチェックを入れてください。"
    Public Const MSG_ERRFILENONE As String = "Webアップデート対象とするファイルが選択されていません。" & vbCrLf & "いずれかのファイルにチェックを入れてください。"

#End Region

#Region "グローバル変数定義"

    ''' <summary>
    ''' InitSQL sets all four parts, the MakeJoken methods only append to pb_sSQLstringWhere, and
    ''' MakeBaseSQL joins them into pb_sSQLstring, which GetRecords runs.
    ''' </summary>
    Public pb_sSQLstring As String          '作成するSQLの本体
    Public pb_sSQLstringField As String     '作成するSQLの抽出項目
    Public pb_sSQLstringFrom As String      '作成するSQLの対象
    Public pb_sSQLstringWhere As String     '作成するSQLのWHERE条件
    Public pb_sSQLstringOrder As String     '作成するSQLのORDER条件
    Public pb_sSQLHistory() As String       'SQL条件履歴用の配列
    ''' <summary>
    ''' InitSQL resets this to -1 before its own MakeBaseSQL call, and each MakeBaseSQL call then
    ''' invokes AddSQLhistory.
    ''' </summary>
    Public pb_iSQLHistoryCount As Integer   '検索履歴用の配列位置 起動時に－１スタートで初期化する

    Public pb_sTblLinkData(,) As String     'テーブル用データ配列
    Public pb_dtSet As DataSet              '年度、日程、コード番号を格納するデータセットオブジェクト

    ''' <summary>
    ''' The last alias in pb_sMappingNameTbl1. InitSQL selects a single space under it, so the
    ''' column is never Null in a fresh result.
    ''' </summary>
    Public Const pb_ciKensakuJokenColNum As Integer = 24 '検索条件が記録されているカラムのインデックス
    Public pb_sWindowsPlatformID As String  'WindowsPlatformID値
    Public pb_sIndexFilePath As String      'インデックスファイルパス
    Public pb_sNewIndexFilePath As String   '新しいアップデートモードで使用するインデックスファイルパス
    Public pb_sOldIndexFilePath As String   '旧・アップデートモードで使用するインデックスファイルパス
    Public pb_sOldIndexFileVersion As String
    Public pb_sOldProgramName As String     'バージョンアップ前のプログラム名保持
    Public pb_sInstallDirMain As String     'Main..exeのあるディレクトリパスを保持する
    Public pb_bChangeConfigFlag As Boolean  'コンフィグの変更をしたかどうか
    Public pb_bConfigWriteSuccess As Boolean  'コンフィグの書き込みに成功したかどうか
#End Region

    ''' <summary>
    ''' Decides whether a web update is due. iUpdateMode is 0 for daily, 1 for weekly and 2 for
    ''' monthly; any other value returns False at once. A missing WebUpdateTime value returns True.
    ''' Any exception in the Try is swallowed and returns bResult as it stood, which is False unless
    ''' it was already set. Example in daily mode: if the last check was at 09:00, the result is
    ''' False at 08:59 the next day and True from 09:00.
    ''' </summary>
    Public Function IsWebUpdateExecute(ByRef iUpdateMode As Integer) As Boolean
        Dim sToday As Date                      '現在の日付
        Dim sRegDay As Date                     '前回更新日
        Dim bResult As Boolean = False          '戻り値用変数

        If (iUpdateMode < 0) Or (2 < iUpdateMode) Then
            '不当な設定値の場合は更新しない
            Exit Function
        End If

        ' Formatting and reparsing drops fractions of a second, so "now" has the same whole-second
        ' precision as the time stored by RecordWebUpdateTime.
        sToday = CDate(Format(Now, FORMAT_DATETIME))
        Try
            'レジストリから前回日付を取得
            Dim sRegDayData As Object
            sRegDayData = GetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "WebUpdateTime")
            If sRegDayData <> Nothing Then
                ' A stored value that CDate cannot convert throws, and the empty Catch leaves the
                ' result False.
                sRegDay = CDate("#" & CStr(sRegDayData) & "#")
            Else
                '前回日付が記録されていない場合は更新する
                bResult = True
                Exit Try
            End If

            ' A stored time later than now, such as one written before the clock was set back,
            ' suppresses the update instead of counting as overdue.
            If sToday <= sRegDay Then
                '起動日時が前回チェック日時以前なら更新しない
                Exit Try
            End If

            Select Case iUpdateMode
                Case 0  '毎日
                    If DateAdd(DateInterval.Hour, 24, sRegDay) <= sToday Then bResult = True
                Case 1  '毎週
                    If DateAdd(DateInterval.Day, 7, sRegDay) <= sToday Then bResult = True
                Case 2  '毎月
                    ' DateAdd by month clamps to the end of shorter months, so a check made on the
                    ' 31st becomes due on the last day of a 30-day following month.
                    If DateAdd(DateInterval.Month, 1, sRegDay) <= sToday Then bResult = True
            End Select

        Catch ex As Exception
        End Try

        Return bResult
    End Function

#Region "レジストリWrite関数"

    ''' <summary>
    ''' Like the other two Record methods, it writes under the subject's key built from pv_csRegPath
    ''' and sSubjectNameEN and swallows any failure, so the caller gets no sign that the write did
    ''' not happen.
    ''' </summary>
    Public Sub RecordWebUpdateMode(ByRef iMode As Integer)
        Try
            SetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "WebUpdateMode", CStr(iMode))
        Catch ex As Exception
        End Try
    End Sub
    Public Sub RecordWebUpdateFile(ByRef sFile As String)
        Try
            SetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "WebUpdateFile", sFile)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Saves the current time in FORMAT_DATETIME; calling this after an update check restarts the
    ''' daily, weekly or monthly interval in IsWebUpdateExecute.
    ''' </summary>
    Public Sub RecordWebUpdateTime()
        Try
            SetRegValue(pv_csHKEY_CURRENT_USER, pv_csRegPath & "\" & strctMySubject.sSubjectNameEN, "WebUpdateTime", Format(Now, FORMAT_DATETIME))
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Public Sub PlaySound(ByVal sFileName As String)
        'SOUND再生
        Dim oSound As clsSound
        oSound = New clsSound
        'ファイルが存在しなければ処理をやめる
        If Dir(Application.StartupPath & "\" & sFileName) = "" Then Exit Sub
        Try
            ' Any playback exception is swallowed; sounds are never allowed to interrupt the
            ' caller.
            oSound.PlaySoundFile(Application.StartupPath & "\" & sFileName)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads pb_sIndexFilePath at call time, so the string is only valid after SetDBFileName has
    ''' run for the current subject.
    ''' </summary>
    Public Function CreateDBConnStr() As String
        Dim sAns As String
        sAns = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & pb_sIndexFilePath _
                & ";Jet OLEDB:Database Password=" & DB_PASSWD & ";"
        Return sAns
    End Function

    ''' <summary>
    '''    インデックスファイル(科目のインストールフォルダの Index.mdb)のパスを設定する
    ''' </summary>
    Public Sub SetDBFileName()
        ' Adds a separator only when the folder lacks one: both "C:\X\" and "C:\X" give
        ' "C:\X\Index.mdb".
        If Strings.Right(strctMySubject.sInitInstallDir, 1) = "\" Then
            pb_sIndexFilePath = strctMySubject.sInitInstallDir & "Index.mdb"
        Else
            pb_sIndexFilePath = strctMySubject.sInitInstallDir & "\Index.mdb"
        End If
    End Sub

    Public Function CreateMasterDBConnStr() As String
        Dim sAns As String
        ' Drops the last four characters (".mdb") and appends "_Master.mdb", so "...\Index.mdb"
        ' becomes "...\Index_Master.mdb". A path shorter than four characters makes Left throw,
        ' and a Nothing path throws on .Length.
        sAns = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Microsoft.VisualBasic.Left(pb_sIndexFilePath, pb_sIndexFilePath.Length - 4) & "_Master.mdb" _
                & ";Jet OLEDB:Database Password=" & DB_PASSWD & ";"
        Return sAns
    End Function

    ''' <summary>
    '''    SELECT文を実行した後のデータレコードをデータグリッドに表示する
    ''' </summary>
    ''' <param name="grdData">SELECT文で生成されたレコードが表示されるDataGridオブジェクト</param>
    ''' <returns>検索結果の件数</returns>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/06/21
    ''' </history>
    Public Function GetRecords(ByRef grdData As DataGrid) As Integer
        'DataSetオブジェクトと、DataTableオブジェクトを作成して、
        'そこにデータを書き込んでその後データグリッドに表示する

        '作成したSQL文は、pb_sSQLstringに格納されている。
        Dim cn As New OleDbConnection()
        Dim ds As New DataSet("DS_RESULT")
        Dim da As OleDbDataAdapter
        Dim dt As DataTable
        Dim intCnt As Integer
        Dim iRowCnt As Integer
        Try

            cn.ConnectionString = mdlCommon.CreateDBConnStr
            ' The adapter opens the connection itself for Fill and closes it afterwards, so the
            ' later cn.Close has nothing left to close on this path.
            da = New OleDbDataAdapter(pb_sSQLstring, cn)
            ' Fill creates the table under DT_MAININDEX, and the alias names from InitSQL become
            ' its column names.
            da.Fill(ds, mdlCommon.DT_MAININDEX) 'もと"t_MainIndex"

            dt = ds.Tables(mdlCommon.DT_MAININDEX)

            '件数を取得
            intCnt = dt.Rows.Count

            If intCnt > 0 Then
                For iRowCnt = 0 To intCnt - 1
                    ' Column 0 arrives as Null from the "NULL AS" field, so each row is set to
                    ' False to give the check column a definite unchecked value.
                    dt.Rows.Item(iRowCnt).Item(0) = False
                Next iRowCnt
                ' Binding and cell selection happen only when rows exist; with zero rows the grid
                ' keeps whatever it was bound to before.
                grdData.SetDataBinding(ds, mdlCommon.DT_MAININDEX)

                '最初のセルを選択されている状態にする
                grdData.CurrentCell = New DataGridCell(0, 0)
            End If

            'DBのClose処理
            cn.Close()

        Catch ex As Exception
            ' Errors are shown to the user and the count is forced to 0, so callers handle a
            ' failure the same way as an empty result.
            MessageBox.Show("mdlCommon:GetRecords：" & Err.Number.ToString & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            intCnt = 0
        End Try

        Return intCnt

    End Function

#Region "GetInitData("

    ''' <summary>
    ''' Binds the grid to the global pb_dtSet rather than querying the database, and returns that
    ''' table's row count. If pb_dtSet or its table is missing, the Catch shows the error and the
    ''' function falls through with Integer's default of 0.
    ''' </summary>
    Public Function SetInitData(ByRef DataGrid As DataGrid) As Integer
        'データセットに格納されている検索条件を
        'データグリッドに表示する

        Dim dt As DataTable
        Dim intCnt As Integer

        Try
            dt = pb_dtSet.Tables(mdlCommon.DT_MAININDEX)

            '件数を取得
            intCnt = dt.Rows.Count

            DataGrid.SetDataBinding(pb_dtSet, mdlCommon.DT_MAININDEX)

            Return intCnt

        Catch ex As Exception
            MsgBox(Err.Number.ToString & ":" & Err.Description)
        End Try

    End Function

#End Region
    ''' <summary>
    ''' Joins the global parts into pb_sSQLstring, leaving out empty clauses. For example, Field
    ''' "a", From "q", Where "" and Order "x" give "SELECT a FROM q ORDER BY x". VB treats Nothing
    ''' as "" in these comparisons, so an unset Where or Order is also left out.
    ''' </summary>
    Private Sub MakeBaseSQL()

        '作成したSQL文は、pb_sSQLstringに格納する。
        pb_sSQLstring = "SELECT " & pb_sSQLstringField & " FROM " & pb_sSQLstringFrom

        'WHERE条件が設定されている場合、SQL文に追加
        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstring &= " WHERE " & pb_sSQLstringWhere
        End If

        'ORDER条件が設定されている場合、SQL文に追加
        If pb_sSQLstringOrder <> "" Then
            pb_sSQLstring &= " ORDER BY " & pb_sSQLstringOrder
        End If

        '検索結果が実行された時　記憶する項目
        AddSQLhistory()
    End Sub


    ''' <summary>
    '''    条件設定入力値を初期化する
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/08/12
    ''' </history>
    Public Sub InitSQL()
        Dim bYearWritten As Boolean = False 'OR条件をつける必要があるか判別

        ' Starts a new history sequence before the MakeBaseSQL call at the end records the base
        ' query.
        pb_iSQLHistoryCount = -1

        ' A Null placeholder for the check column; GetRecords overwrites it with False in every
        ' row.
        pb_sSQLstringField = "NULL AS " & mdlCommon.pb_sMappingNameTbl1(0) & ","                                     '編集フラグ
        pb_sSQLstringField &= "ExistIndex.ExistName AS " & mdlCommon.pb_sMappingNameTbl1(1) & ","                   '編集有無
        pb_sSQLstringField &= "ExistIndex_1.ExistName AS " & mdlCommon.pb_sMappingNameTbl1(2) & ","                 '解答有無
        pb_sSQLstringField &= "MainIndex.NendoCode AS " & mdlCommon.pb_sMappingNameTbl1(3) & ","                    '年度
        pb_sSQLstringField &= "KousyuIndex.KousyuName AS " & mdlCommon.pb_sMappingNameTbl1(4) & ","                 '校種名
        pb_sSQLstringField &= "PrefIndex.PrefName AS " & mdlCommon.pb_sMappingNameTbl1(5) & ","                     '県名
        pb_sSQLstringField &= "UnivIndex.UnivName AS " & mdlCommon.pb_sMappingNameTbl1(6) & ","                     '大学名
        pb_sSQLstringField &= "FileIndex.GakubuInfo AS " & mdlCommon.pb_sMappingNameTbl1(7) & ","                   '学部学科情報
        pb_sSQLstringField &= "FileIndex.NitteiInfo AS " & mdlCommon.pb_sMappingNameTbl1(8) & ","                   '日程情報
        pb_sSQLstringField &= "MainIndex.DaimonID AS " & mdlCommon.pb_sMappingNameTbl1(9) & ","                     '大問名（漢数字）
        pb_sSQLstringField &= "BunruiIndex.bunruiName AS " & mdlCommon.pb_sMappingNameTbl1(10) & ","                '分類名1
        pb_sSQLstringField &= "BunruiIndex_1.bunruiName AS " & mdlCommon.pb_sMappingNameTbl1(11) & ","              '分類名2
        pb_sSQLstringField &= "BunruiIndex_2.bunruiName AS " & mdlCommon.pb_sMappingNameTbl1(12) & ","              '分類名3
        pb_sSQLstringField &= "BunruiIndex_3.bunruiName AS " & mdlCommon.pb_sMappingNameTbl1(13) & ","              '分類名4
        pb_sSQLstringField &= "BunruiIndex_4.bunruiName AS " & mdlCommon.pb_sMappingNameTbl1(14) & ","              '分類名5
        pb_sSQLstringField &= "BunruiIndex_5.bunruiName AS " & mdlCommon.pb_sMappingNameTbl1(15) & ","              '分類名6
        pb_sSQLstringField &= "BunruiIndex_6.bunruiName AS " & mdlCommon.pb_sMappingNameTbl1(16) & ","              '分類名7
        pb_sSQLstringField &= "BunruiIndex_7.bunruiName AS " & mdlCommon.pb_sMappingNameTbl1(17) & ","              '分類名8
        pb_sSQLstringField &= "NanidoIndex.NanidoName AS " & mdlCommon.pb_sMappingNameTbl1(18) & ","                '難易度
        pb_sSQLstringField &= "KaihouIndex.KaihouName AS " & mdlCommon.pb_sMappingNameTbl1(19) & ","                '解答方式名
        pb_sSQLstringField &= "MainIndex.MainMemo AS " & mdlCommon.pb_sMappingNameTbl1(20) & ","                    '問題メモ
        pb_sSQLstringField &= "MainIndex.DaimonNo AS " & mdlCommon.pb_sMappingNameTbl1(21) & ","                    '問題コード
        pb_sSQLstringField &= "FileIndex.NyushiInfo AS " & mdlCommon.pb_sMappingNameTbl1(22) & ","
        pb_sSQLstringField &= "MainIndex.FileID AS " & mdlCommon.pb_sMappingNameTbl1(23) & ","
        ' The only field without a trailing comma, so it must stay last when fields are added.
        pb_sSQLstringField &= "' ' AS " & mdlCommon.pb_sMappingNameTbl1(pb_ciKensakuJokenColNum)                    '検索条件情報

        ' The FROM target is a saved query, not a table. The names ExistIndex_1 and BunruiIndex_1
        ' to BunruiIndex_7 used above must exist as aliases inside that query.
        pb_sSQLstringFrom = "検索結果表示用クエリ"     '検索対象クエリ

        ' A year filter is built only when at least one year flag is off. For example, if only
        ' b2005 and b2006 are set, the clause becomes "( MainIndex.NendoCode = 2005  or
        ' MainIndex.NendoCode = 2006 )".
        If (strctMySubject.b2007 = False) Or (strctMySubject.b2006 = False) Or _
            (strctMySubject.b2005 = False) Or (strctMySubject.b2004 = False) Or _
            (strctMySubject.b2003 = False) Or (strctMySubject.b2002 = False) Or _
            (strctMySubject.b2001 = False) Or (strctMySubject.b2000 = False) Then
            '対象年度のみを抽出する
            pb_sSQLstringWhere = "("
            If strctMySubject.b2000 Then
                pb_sSQLstringWhere &= " MainIndex.NendoCode = 2000 "
                ' bYearWritten records whether a year was already written, so "or" goes only
                ' between terms.
                bYearWritten = True
            End If
            If strctMySubject.b2001 Then
                If bYearWritten Then pb_sSQLstringWhere &= " or "
                pb_sSQLstringWhere &= " MainIndex.NendoCode = 2001 "
                bYearWritten = True
            End If
            If strctMySubject.b2002 Then
                If bYearWritten Then pb_sSQLstringWhere &= " or "
                pb_sSQLstringWhere &= " MainIndex.NendoCode = 2002 "
                bYearWritten = True
            End If
            If strctMySubject.b2003 Then
                If bYearWritten Then pb_sSQLstringWhere &= " or "
                pb_sSQLstringWhere &= " MainIndex.NendoCode = 2003 "
                bYearWritten = True
            End If
            If strctMySubject.b2004 Then
                If bYearWritten Then pb_sSQLstringWhere &= " or "
                pb_sSQLstringWhere &= " MainIndex.NendoCode = 2004 "
                bYearWritten = True
            End If
            If strctMySubject.b2005 Then
                If bYearWritten Then pb_sSQLstringWhere &= " or "
                pb_sSQLstringWhere &= " MainIndex.NendoCode = 2005 "
                bYearWritten = True
            End If
            If strctMySubject.b2006 Then
                If bYearWritten Then pb_sSQLstringWhere &= " or "
                pb_sSQLstringWhere &= " MainIndex.NendoCode = 2006 "
                bYearWritten = True
            End If
            If strctMySubject.b2007 Then
                If bYearWritten Then pb_sSQLstringWhere &= " or "
                pb_sSQLstringWhere &= " MainIndex.NendoCode = 2007 "
                bYearWritten = True
            End If
            pb_sSQLstringWhere &= ")"
        Else
            ' With all years enabled, this condition is used instead, which still leaves a
            ' non-empty WHERE for later MakeJoken calls to join with AND.
            pb_sSQLstringWhere = "MainIndex.FileID<>0"
        End If

        ' Every search starts sorted by file and then by question within the file, and later
        ' MakeJoken calls keep this order.
        pb_sSQLstringOrder = "FileID,DaimonID"


        MakeBaseSQL()
    End Sub

#Region "MakeJokenXXXXX"
#Region "年度"

    ''' <summary>
    '''     条件設定入力値を年度とするSQL文に書き換える
    ''' </summary>
    ''' <param name="iYear">年度</param>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/08/11
    ''' </history>
    Public Sub MakeJokenNendo(ByVal iYear As Integer)

        ' Traced: iYear 2005 gives 25, producing "RIGHT(LEFT(MainIndex.FileID,6),2) = 25", which
        ' compares the 5th and 6th characters of FileID.
        Dim iSeireki As Integer = 2030 - iYear

        ' Puts AND in front only when a condition already exists, so the first term has no leading
        ' AND; every MakeJoken method follows this pattern.
        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere &= " AND "
        End If

        pb_sSQLstringWhere &= "RIGHT(LEFT(MainIndex.FileID,6),2) = " & iSeireki

        MakeBaseSQL()

    End Sub

#End Region
#Region "校種"

    ''' <summary>
    '''     条件設定入力値を校種とするSQL文に書き換える
    ''' </summary>
    ''' <param name="iKousyuCode">コード[1、2、3]</param>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/08/11
    ''' </history>
    Public Sub MakeJokenKousyu(ByVal iKousyuCode As Integer)

        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere &= " AND "
        End If

        ' The code is written into the SQL unquoted, as a number.
        pb_sSQLstringWhere &= "UnivIndex.KousyuCode = " & CStr(iKousyuCode)

        MakeBaseSQL()

    End Sub

#End Region
#Region "編集有無"

    ''' <summary>
    '''     条件設定入力値を編集有無とするSQL文に書き換える
    ''' </summary>
    ''' <param name="bYesNo">有無</param>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/08/11
    ''' </history>
    Public Sub MakeJokenHensyuUmu(ByVal bYesNo As Boolean)

        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere &= " AND "
        End If

        ' Concatenating a Boolean yields the text "True" or "False", which Jet reads as its
        ' Boolean literals.
        pb_sSQLstringWhere &= "MainIndex.DocExistCode = " & bYesNo

        MakeBaseSQL()

    End Sub

#End Region
#Region "解答有無"

    ''' <summary>
    '''     条件設定入力値を解答有無とするSQL文に書き換える
    ''' </summary>
    ''' <param name="bYesNo">有無</param>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/08/11
    ''' </history>
    Public Sub MakeJokenKaitouUmu(ByVal bYesNo As Boolean)

        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere &= " AND "
        End If

        pb_sSQLstringWhere &= "MainIndex.AnsExistCode = " & bYesNo

        MakeBaseSQL()

    End Sub

#End Region
#Region "メモ有無"

    ''' <summary>
    '''     条件設定入力値をメモ有無とするSQL文に書き換える
    ''' </summary>
    ''' <param name="bYesNo">有無</param>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/08/11
    ''' </history>
    Public Sub MakeJokenMemoUmu(ByVal bYesNo As Boolean)

        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere &= " AND "
        End If

        If bYesNo = True Then
            ' A Null memo makes the <> comparison Null, so Null rows are excluded here; the other
            ' branch adds ISNULL so that it includes them.
            pb_sSQLstringWhere &= "TRIM(MainIndex.MainMemo)<>''"
        Else
            pb_sSQLstringWhere &= "(TRIM(MainIndex.MainMemo)='' OR ISNULL(MainIndex.MainMemo))"
        End If

        MakeBaseSQL()

    End Sub

#End Region
#Region "難易度"

    ''' <summary>
    '''     条件設定入力値を難易度とするSQL文に書き換える
    ''' </summary>
    ''' <param name="iNanidoCode">難易度コード		    [ex.1,2,3,4,5等]</param>
    ''' <param name="bNot">		論理("true"はnot検索、"false"はnot無し)</param>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/08/11
    ''' </history>
    Public Sub MakeJokenNanido(ByRef iNanidoCode() As Integer, ByRef bNot As Boolean)

        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere &= " AND "
        End If

        '難易度コードが複数指定された場合の処理
        pb_sSQLstringWhere &= "MainIndex.NanidoCode "

        ' NOT goes between the column and IN. For example, {1,3} with bNot gives
        ' "MainIndex.NanidoCode NOT IN(1,3)".
        If bNot = True Then
            pb_sSQLstringWhere &= "NOT "
        End If

        pb_sSQLstringWhere &= "IN("
        For i As Integer = LBound(iNanidoCode) To UBound(iNanidoCode)
            pb_sSQLstringWhere &= CStr(iNanidoCode(i))
            If i < UBound(iNanidoCode) Then
                pb_sSQLstringWhere &= ","
            End If
        Next
        pb_sSQLstringWhere &= ")"

        MakeBaseSQL()

    End Sub

#End Region
#Region "解答方式"

    ''' <summary>
    '''     条件設定入力値を解答方式とするSQL文に書き換える
    ''' </summary>
    ''' <param name="iKaihouCode">解答方式コード	    [ex.1,2,3,4,5等]</param>
    ''' <param name="bNot">		論理("true"はnot検索、"false"はnot無し)</param>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/08/11
    ''' </history>
    Public Sub MakeJokenKaitou(ByRef iKaihouCode() As Integer, ByRef bNot As Boolean)

        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere &= " AND "
        End If

        If bNot = True Then
            pb_sSQLstringWhere &= "NOT "
        End If

        '解答方式コードが複数指定された場合の処理
        If 1 <= UBound(iKaihouCode) Then
            pb_sSQLstringWhere &= "("
        End If
        For i As Integer = LBound(iKaihouCode) To UBound(iKaihouCode)
            ' Matches by substring of the code's text, so code 2 also matches stored codes that
            ' merely contain the digit 2, such as 12.
            pb_sSQLstringWhere &= "STR(MainIndex.KaihouCode) LIKE '%" & CStr(iKaihouCode(i)) & "%'"
            If i < UBound(iKaihouCode) Then
                pb_sSQLstringWhere &= " OR "
            End If
        Next
        If 1 <= UBound(iKaihouCode) Then
            pb_sSQLstringWhere &= ")"
        End If

        MakeBaseSQL()

    End Sub

#End Region
#Region "学部"

    ''' <summary>
    '''     条件設定入力値を学部とするSQL文に書き換える
    ''' </summary>
    ''' <param name="T_Keitou">系統情報</param>
    ''' <param name="bFlag">フラグ</param>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/08/11
    ''' </history>
    Public Sub MakeJokenGakubu(ByVal T_Keitou As DataTable, ByVal bFlag As Boolean)
        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere &= " AND "
        End If

        ' Only row 0 of T_Keitou is used, and quotes are doubled for the SQL literal. For a value
        ' of 35, bFlag gives "LIKE '%@3%'" and otherwise "LIKE '%@35%'". An empty table throws at
        ' Rows(0).
        If bFlag = True Then
            pb_sSQLstringWhere &= "FileIndex.GakubuCode LIKE '%@" & Replace(Left(CStr(T_Keitou.Rows(0).Item(0)), 1), "'", "''") & "%'"
        Else
            pb_sSQLstringWhere &= "FileIndex.GakubuCode LIKE '%@" & Replace(T_Keitou.Rows(0).Item(0).ToString(), "'", "''") & "%'"
        End If

        MakeBaseSQL()
    End Sub

#End Region
#Region "大学"

    ''' <summary>
    '''     条件設定入力値を大学とするSQL文に書き換える
    ''' </summary>
    ''' <param name="T_Daigaku">大学情報</param>
    ''' <param name="bFlag">フラグ</param>
    ''' <remarks></remarks>
    ''' <history>
    '''    Create    2005/08/11
    ''' </history>
    Public Sub MakeJokenDaigaku(ByVal T_Daigaku As DataTable, ByVal bFlag As Boolean)

        If pb_sSQLstringWhere <> "" Then
            pb_sSQLstringWhere &= " AND "
        End If

        If bFlag = True Then
            ' Only row 0 of T_Daigaku is used. With bFlag, the value is cut to its first digit
            ' and compared with the second-to-last digit of AiueoCode (the row digit): a value
            ' of 23 gives "LEFT(RIGHT(UnivIndex.AiueoCode,2),1) = 2", which matches an AiueoCode
            ' such as 21 or 25. The あ行 codes 101 to 105 have the row digit 0.
            If T_Daigaku.Rows(0).Item(0) = 101 Then
                pb_sSQLstringWhere &= "LEFT(RIGHT(UnivIndex.AiueoCode,2),1) = 0"
            Else
                pb_sSQLstringWhere &= "LEFT(RIGHT(UnivIndex.AiueoCode,2),1) = " & Left(CStr(T_Daigaku.Rows(0).Item(0)), 1)
            End If
        Else
            ' Without bFlag, the value is matched exactly and written unquoted, so it must be
            ' numeric.
            pb_sSQLstringWhere &= "UnivIndex.AiueoCode = " & T_Daigaku.Rows(0).Item(0)
        End If
        MakeBaseSQL()
    End Sub

#End Region
#End Region

End Module
