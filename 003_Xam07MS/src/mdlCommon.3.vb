' Moves search-history records of the TestLogIndex table between the database and a CSV file.
' Export_His_CSV takes the records from GetAllHistory and writes a header plus one line per
' record, quoting text fields and doubling any quotes inside them. Inport_His_CSV reads such a
' file back. It uses ChkCSVFormat on the header to pick the 2003 or 2004 column layout, then
' splits each line with divideHistoryData and QuoteEnd. Each imported row gets a fresh TestKey and
' TestID from GetMaxTestRenban and GetMaxTestID before AddTestLogIndex inserts it. The functions
' return "" on success or error text otherwise, and Set_SubjectCode fills the module's subject
' names for code "M" before calling ReadRegistry.
Imports System.IO
Imports System.data.oledb
Partial Module mdlCommon


#Region "TestLogIndexテーブル関連"
    ''' <summary>
    ''' 検索履歴をCSVファイルに出力する
    ''' </summary>
    ''' <param name="sCSVFileName"></param>
    ''' <returns>正常終了:"",異常終了:""以外</returns>
    ''' <remarks></remarks>
    Public Function Export_His_CSV(ByVal sCSVFileName As String) As String
        Dim arrSearchHistoryData() As HISTORYINDEX

        Dim iData As Integer
        Dim WorkString1 As String
        Dim sErrMsg As String
        Dim sRet As String
        Dim FS As FileStream
        Dim SW As StreamWriter

        Try
            sErrMsg = ""
            ' On failure the result becomes "code:description", built from GetAllHistory's return
            ' value and the message it put in sErrMsg, and no file is created or touched.
            sRet = GetAllHistory(arrSearchHistoryData, sErrMsg)
            If sRet <> "" Then
                sErrMsg = sRet & ":" & sErrMsg

                '処理結果の履歴を代入
                Export_His_CSV = sErrMsg
                Exit Function

            End If

            '----CSVファイル作成----
            '既に存在していたら、
            If System.IO.File.Exists(sCSVFileName) Then

                '削除
                System.IO.File.Delete(sCSVFileName)

            End If

            'ファイルオープン
            FS = File.OpenWrite(sCSVFileName)
            'Shift-JIS使用位置変更
            SW = New StreamWriter(FS, System.Text.Encoding.Default)
            '書込位置をファイルの末尾へ
            SW.BaseStream.Seek(0, SeekOrigin.End)

            ' The header has 15 columns and so 14 commas, more than the 10 that ChkCSVFormat
            ' needs, so a file written here is always read back with the 2004 layout.
            WorkString1 = "ﾃｽﾄｷｰ" & "," & "ﾃｽﾄID" & "," & "作成日時" & "," & _
                            "FileNo" & "," & "年度" & "," & "大学" & "," & "日程・方式" & "," & _
                            "学部・学科" & "," & "問" & "," & "検索条件" & "," & "メモ" & "," & _
                            "DaimonNo" & "," & "校種" & "," & "県" & "," & "問題作成時名称"
            SW.WriteLine(WorkString1)

            For iData = 0 To UBound(arrSearchHistoryData, 1)

                WorkString1 = arrSearchHistoryData(iData).iTestKey.ToString & ","
                WorkString1 = WorkString1 & arrSearchHistoryData(iData).iTestID.ToString & ","
                ' The date is written unquoted in FORMAT_DATETIME. The importer parses it with
                ' CDate, so this format must be one that CDate accepts under the current culture.
                WorkString1 = WorkString1 & arrSearchHistoryData(iData).dateDate.ToString(FORMAT_DATETIME) & ","

                ' Text fields are quoted, with each quote inside them doubled. divideHistoryData
                ' ends each field at the next single quote, so the column order and quoting here
                ' must match it.
                WorkString1 = WorkString1 & """" & Replace(arrSearchHistoryData(iData).sFileNo, """", """""") & """" & ","
                WorkString1 = WorkString1 & """" & Replace(arrSearchHistoryData(iData).sNendoCode, """", """""") & """" & ","
                WorkString1 = WorkString1 & """" & Replace(arrSearchHistoryData(iData).sDaigakumei, """", """""") & """" & ","
                WorkString1 = WorkString1 & """" & Replace(arrSearchHistoryData(iData).sNitteiHoushiki, """", """""") & """" & ","
                WorkString1 = WorkString1 & """" & Replace(arrSearchHistoryData(iData).sGakubuGakka, """", """""") & """" & ","

                ' The question number is the only unquoted column after the date. The importer
                ' reads it up to the next comma, so it must stay unquoted.
                WorkString1 = WorkString1 & arrSearchHistoryData(iData).iMondaiNo & ","
                WorkString1 = WorkString1 & """" & Replace(arrSearchHistoryData(iData).sFindItems, """", """""") & """" & ","

                ' The memo column always gets a quoted single space, which keeps the column count
                ' and positions that the 2004 layout expects.
                WorkString1 = WorkString1 & """ "","

                WorkString1 = WorkString1 & """" & Replace(arrSearchHistoryData(iData).sDaimonNo, """", """""") & """" & ","
                WorkString1 = WorkString1 & """" & Replace(arrSearchHistoryData(iData).sKousyuName, """", """""") & """" & ","
                WorkString1 = WorkString1 & """" & Replace(arrSearchHistoryData(iData).sPrefName, """", """""") & """" & ","
                WorkString1 = WorkString1 & """" & Replace(arrSearchHistoryData(iData).sSetName, """", """""") & """"
                SW.WriteLine(WorkString1)

            Next

            ' Flush comes before Close so buffered lines reach the file. Closing SW also closes
            ' FS, so the following FS.Close has nothing left to do.
            SW.Flush()
            SW.Close()
            FS.Close()

            Export_His_CSV = sErrMsg

        Catch TestLogIndexExportException As Exception

            ' Closing SW flushes the lines written so far, so a partial file can remain after a
            ' failure. The message is built from Err, which holds the exception caught here.
            If Not SW Is Nothing Then SW.Close()
            sErrMsg = Err.Number & ":" & Err.Description
            Export_His_CSV = sErrMsg
        End Try

    End Function

    ''' <summary>
    ''' TestLogIndexテーブルにCSVを取り込む
    ''' </summary>
    ''' <param name="sCSVFileName"></param>
    ''' <returns>正常終了:"",異常終了:""以外</returns>
    ''' <remarks></remarks>
    Public Function Inport_His_CSV(ByVal sCSVFileName As String) As String

        Dim iTestKey As Integer
        Dim iTestId As Integer
        ' -1 serves as the "previous file TestID", so the first row always fetches a new TestID
        ' unless its own TestID is -1.
        Dim iBefTestId As Integer = -1
        Dim sErrMsg As String
        Dim sRet As String
        Dim bFlg As Boolean
        Dim strFileinfo As HISTORYINDEX
        ' It is declared As Object, so ReadLine and close are bound at run time, which is why
        ' their letter case varies below.
        Dim oStrm As Object
        Dim WorkString1 As String
        Dim iYear As Integer

        Try

            sErrMsg = ""

            bFlg = False


            'ファイルオープン
            Try
                ' Encoding.Default is the system ANSI code page, the same one Export_His_CSV
                ' writes with, and a file in another encoding gives garbled text. If opening
                ' fails, pb_csMsg_09 is returned with no error number.
                oStrm = New StreamReader(sCSVFileName, System.Text.Encoding.Default)
            Catch pSrcFileException As Exception
                sErrMsg = pb_csMsg_09
                Inport_His_CSV = sErrMsg
                Exit Function
            End Try

            WorkString1 = oStrm.ReadLine()

            ' The layout is chosen once from the header and applies to every row that follows.
            iYear = ChkCSVFormat(WorkString1)

            ' Each loop pass parses one row. Only rows whose FileNo has "M" as its fifth character
            ' are inserted; others just set bFlg and are skipped. Each inserted TestKey is the
            ' table's current maximum plus one, read again for every row, so with an empty table
            ' the first row gets 1 and the next gets 2. A FileNo shorter than five characters
            ' throws and ends the import through the outer Catch.
            WorkString1 = oStrm.readline()

            'ファイル内の行ごとの処理
            While (Not WorkString1 Is Nothing)

                'タイトル行でない場合、
                strFileinfo = divideHistoryData(WorkString1, iYear)

                '教科記号が正しい場合、
                If strFileinfo.sFileNo.Substring(4, 1) = "M" Then

                    '最大のTestKey・TestIDを取得
                    'テーブルの最大テストキー取得
                    sRet = GetMaxTestRenban(iTestKey, sErrMsg)

                    'sRetが空文字でない場合、
                    If sRet <> "" Then

                        ' Rows inserted before this failure stay in the table; nothing is rolled
                        ' back.
                        oStrm.close()
                        '処理結果の履歴を代入
                        Inport_His_CSV = sRet

                        Exit Function

                    End If

                    'TestKeyを取得出来た場合
                    '取得した最大キーから１足す
                    strFileinfo.iTestKey = iTestKey + 1

                    ' A new TestID is fetched only when the file's TestID changes from the
                    ' previous row, so consecutive rows sharing an ID keep sharing one. Example:
                    ' file IDs 7, 7, 9 with a table maximum of 20 give 21, 21 (iTestId is still
                    ' 20), then 22, because the maximum is now 21.
                    If Not iBefTestId = strFileinfo.iTestID Then
                        'テーブルの最大テストID取得
                        sRet = GetMaxTestID(iTestId, sErrMsg)

                        'sRetが空文字でない場合、
                        If sRet <> "" Then

                            oStrm.close()
                            '処理結果の履歴を代入
                            Inport_His_CSV = sRet

                            Exit Function

                        End If

                        ' This must be saved before strFileinfo.iTestID is overwritten below, so
                        ' the comparison uses the file's own IDs and not the new ones.
                        iBefTestId = strFileinfo.iTestID
                    End If

                    'TestIDを取得出来た場合
                    '取得した最大キーから１足す
                    strFileinfo.iTestID = iTestId + 1

                    'INSERT文 実行
                    sRet = AddTestLogIndex(strFileinfo, sErrMsg)

                    ' On an insert failure the description in sErrMsg is returned, while the two
                    ' lookups above return their error-number result.
                    If sRet <> "" Then

                        oStrm.close()

                        '処理結果の履歴を代入
                        Inport_His_CSV = sErrMsg

                        Exit Function
                    End If

                Else

                    '教科記号が不正の場合、
                    bFlg = True

                End If

                WorkString1 = oStrm.readline()

            End While

            oStrm.close()

            '教科記号が不正の場合、
            If bFlg Then
                ' bFlg is set when at least one row was skipped. Matching rows were still
                ' inserted, yet this non-empty message is returned as the result.
                sErrMsg = "科目が異なる履歴データです。"
            End If

            '処理結果の履歴を代入
            Inport_His_CSV = sErrMsg

        Catch TestLogIndexImportException As Exception
            oStrm.close()
            ' This is reached for rows that divideHistoryData rethrows and for any other failure;
            ' rows inserted earlier remain in the table.
            sErrMsg = Err.Number & ":" & Err.Description

            Inport_His_CSV = sErrMsg
        End Try

    End Function

    ''' <summary>
    ''' 履歴用CSVデータ文字列を履歴型に変換する
    ''' </summary>
    ''' <param name="sBuffer"></param>
    ''' <param name="iYear"></param>
    ''' <returns>HISTORYINDEX型</returns>
    ''' <remarks></remarks>
    Public Function divideHistoryData(ByVal sBuffer As String, ByVal iYear As Integer) As HISTORYINDEX

        Dim iString As Integer
        Dim iCopy As Integer = 0
        Dim strHistory As HISTORYINDEX

        Try

            ' Fields are read left to right, with iCopy marking where the current field starts;
            ' unquoted fields end at the next comma.
            iString = sBuffer.IndexOf(",", iCopy)

            'TestKey
            strHistory.iTestKey = CInt(sBuffer.Substring(iCopy, iString - iCopy))
            iCopy = iString + 1

            'TestID
            iString = sBuffer.IndexOf(",", iCopy)
            strHistory.iTestID = CInt(sBuffer.Substring(iCopy, iString - iCopy))
            iCopy = iString + 1

            'Date
            iString = sBuffer.IndexOf(",", iCopy)
            strHistory.dateDate = CDate(sBuffer.Substring(iCopy, iString - iCopy))
            iCopy = iString + 1

            '***ファイルNo***
            'ダブルクォーテーションの位置
            iString = QuoteEnd(sBuffer, iCopy + 1)
            'ダブルクォーテーションを取り除く
            strHistory.sFileNo = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
            ' A quoted field works like this: for "A""B", with its opening quote at iCopy 0,
            ' QuoteEnd from 1 skips the pair at 2–3 and returns 5. Substring(1, 4) gives A""B,
            ' which unescapes to A"B. iString then moves to the comma at 6, and iCopy moves to 7,
            ' the next field's opening quote.
            iString = iString + 1
            iCopy = iString + 1

            '***年度・年度コード***
            iString = QuoteEnd(sBuffer, iCopy + 1)
            strHistory.sNendoCode = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
            iString = iString + 1
            iCopy = iString + 1

            '***大学***
            iString = QuoteEnd(sBuffer, iCopy + 1)
            strHistory.sDaigakumei = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
            iString = iString + 1
            iCopy = iString + 1

            '***日程方式***
            iString = QuoteEnd(sBuffer, iCopy + 1)
            strHistory.sNitteiHoushiki = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
            iString = iString + 1
            iCopy = iString + 1

            '***学部・学科***
            iString = QuoteEnd(sBuffer, iCopy + 1)
            strHistory.sGakubuGakka = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
            iString = iString + 1
            iCopy = iString + 1

            '***問No***
            iString = sBuffer.IndexOf(",", iCopy)
            ' The question number is unquoted and is read like the first three fields.
            strHistory.iMondaiNo = CInt(sBuffer.Substring(iCopy, iString - iCopy))
            iCopy = iString + 1

            '***検索条件***
            iString = QuoteEnd(sBuffer, iCopy + 1)
            strHistory.sFindItems = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
            iString = iString + 1
            iCopy = iString + 1

            '***メモ***
            iString = QuoteEnd(sBuffer, iCopy + 1)
            ' The memo is read in both layouts. In the 2003 layout it is the last field on the
            ' line.
            strHistory.sMemo = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
            iString = iString + 1
            iCopy = iString + 1

            ' A 2004-layout file has four more quoted fields. For older files, DaimonNo is built
            ' from the first six characters of FileNo plus the question number in hexadecimal
            ' (question 12 appends "C"). The school-type and prefecture names become a single
            ' space, and the folder name becomes the TestID as text. A FileNo under six characters
            ' throws.
            If iYear >= 2004 Then

                '***問題作成時、DaimonNo***
                iString = QuoteEnd(sBuffer, iCopy + 1)
                strHistory.sDaimonNo = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
                iString = iString + 1
                iCopy = iString + 1

                '***問題作成時、校種***
                iString = QuoteEnd(sBuffer, iCopy + 1)
                strHistory.sKousyuName = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
                iString = iString + 1
                iCopy = iString + 1

                '***問題作成時、県***
                iString = QuoteEnd(sBuffer, iCopy + 1)
                strHistory.sPrefName = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
                iString = iString + 1
                iCopy = iString + 1

                '***問題作成時、問題フォルダ名称***
                iString = QuoteEnd(sBuffer, iCopy + 1)
                strHistory.sSetName = Replace(sBuffer.Substring(iCopy + 1, iString - iCopy - 1), """""", """")
                iString = iString + 1
                iCopy = iString + 1

            Else

                'DaimonNo
                strHistory.sDaimonNo = strHistory.sFileNo.Substring(0, 6) & Hex(strHistory.iMondaiNo)

                '校種
                strHistory.sKousyuName = " "
                '県
                strHistory.sPrefName = " "
                '問題フォルダ名称
                strHistory.sSetName = strHistory.iTestID.ToString
            End If

            Return strHistory

        Catch ex As Exception
            ' A row that cannot be read is shown and thrown on, so the caller stores no partial
            ' record and ends the import with the error.
            Call MsgBox("エラー：" & Err.Number & vbCrLf & Err.Description)

            '処理結果の履歴を代入
            divideHistoryData = strHistory
            ' Throw passes the original exception to the caller, so the assignment just before it
            ' is never seen as a return value.
            Throw
        End Try

    End Function

    ' 引用符で囲まれた項目の閉じ引用符の位置（項目内の引用符は "" と二重になっている）
    Private Function QuoteEnd(ByVal sBuffer As String, ByVal iStart As Integer) As Integer
        ' iStart is just past the opening quote, so the first quote found is either the closing
        ' one or the first of a doubled pair.
        Dim iEnd As Integer = sBuffer.IndexOf(""""c, iStart)
        ' A quote followed by another quote is an escaped one, so both are skipped and the search
        ' resumes after them. A lone quote at the end of the line ends the loop as the closing
        ' quote.
        Do While iEnd >= 0 AndAlso iEnd + 1 < sBuffer.Length AndAlso sBuffer.Chars(iEnd + 1) = """"c
            iEnd = sBuffer.IndexOf(""""c, iEnd + 2)
        Loop
        ' The result is -1 when no closing quote exists; the caller's Substring then gets a
        ' negative length and throws.
        Return iEnd
    End Function

    ''' <summary>
    ''' 履歴用CSV判定
    ''' </summary>
    ''' <param name="sTitle"></param>
    ''' <returns>2003:2003年度用、2004:2004年度用</returns>
    ''' <remarks></remarks>
    Public Function ChkCSVFormat(ByVal sTitle As String) As Integer

        Dim iCommaCount As Integer
        Dim iCommaPos As Integer

        iCommaCount = 0

        iCommaPos = 0
        Do While True
            ' The search starts at iCommaPos + 1, so a comma at index 0 is never counted. A
            ' Nothing title throws here.
            iCommaPos = sTitle.IndexOf(",", iCommaPos + 1)
            If iCommaPos = -1 Then
                Exit Do
            End If

            iCommaCount += 1
        Loop
        ' The 15-column export header has 14 commas and returns 2004. A header with at most 10
        ' commas, up to 11 columns, returns 2003.
        If iCommaCount > 10 Then
            ChkCSVFormat = 2004
        Else
            ChkCSVFormat = 2003
        End If

    End Function

    ''' <summary>
    ''' TestLogIndexテーブルの最大テストキーの値を取得する
    ''' </summary>
    ''' <param name="iTestKey"></param>
    ''' <returns>正常終了:"",異常終了:""以外</returns>
    ''' <remarks></remarks>
    Public Function GetMaxTestRenban(ByRef iTestKey As Integer, ByRef sErrMsg As String) As String

        Dim sdsCounter As DataSet
        Dim sdrowCount As DataRow
        Dim sdtbCount As DataTable
        Dim sSQL As String
        Dim sAdapter As OleDbDataAdapter

        ' The connection is never opened here. Fill opens a closed connection itself and closes it
        ' again when done.
        Dim conn As OleDbConnection = New OleDbConnection

        sdsCounter = New DataSet("DS_FILENO")



        Try

            conn.ConnectionString = CreateDBConnStr()

            sSQL = "SELECT "
            sSQL = sSQL & "MAX(TestKey) "
            sSQL = sSQL & "FROM TestLogIndex "

            sAdapter = New OleDbDataAdapter(sSQL, conn)
            'FillDataSetの呼び出し

            sAdapter.Fill(sdsCounter, DT_MAININDEX)

            sdtbCount = sdsCounter.Tables(DT_MAININDEX)


            '1行目
            Try
                ' MAX over an empty table yields one row holding DBNull. Assigning that to an
                ' Integer throws, and this Catch turns it into 0, so the caller's first key
                ' becomes 1.
                sdrowCount = sdtbCount.Rows(0)

                'TestKeyからデータ取得
                iTestKey = sdrowCount(0)

                sErrMsg = ""

            Catch GetMaxNaiyouException As Exception

                iTestKey = 0

                sErrMsg = ""

            End Try

            conn.Close()

            GetMaxTestRenban = sErrMsg

        Catch GetMaxTestKeyException As Exception
            sErrMsg = Err.Description
            ' Err.Number is converted to text, so a failure returns a non-empty number string and
            ' the description goes to sErrMsg.
            GetMaxTestRenban = Err.Number
        End Try
    End Function

    ''' <summary>
    ''' TestLogIndexテーブルの最大テストIDの値を取得する
    ''' </summary>
    ''' <param name="iTestID"></param>
    ''' <returns>正常終了:"",異常終了:""以外</returns>
    ''' <remarks></remarks>
    Public Function GetMaxTestID(ByRef iTestID As Integer, ByRef sErrMsg As String) As String

        Dim sdsCounter As DataSet
        Dim sdrowCount As DataRow
        Dim sdtbCount As DataTable
        Dim sSQL As String
        Dim sAdapter As OleDbDataAdapter

        Dim conn As OleDbConnection = New OleDbConnection

        sdsCounter = New DataSet("DS_FILENO")

        Try

            conn.ConnectionString = CreateDBConnStr()

            sSQL = "SELECT "
            sSQL = sSQL & "MAX(TestID) "
            sSQL = sSQL & "FROM TestLogIndex "

            sAdapter = New OleDbDataAdapter(sSQL, conn)
            'FillDataSetの呼び出し

            sAdapter.Fill(sdsCounter, DT_MAININDEX)

            sdtbCount = sdsCounter.Tables(DT_MAININDEX)


            '1行目
            Try
                sdrowCount = sdtbCount.Rows(0)

                ' As with TestKey, an empty table's DBNull maximum throws on assignment and the
                ' Catch below gives 0.
                iTestID = sdrowCount(0)

                sErrMsg = ""

            Catch GetMaxNaiyouException As Exception

                iTestID = 0

                sErrMsg = ""

            End Try

            conn.Close()

            GetMaxTestID = sErrMsg

        Catch GetMaxTestIDException As Exception
            sErrMsg = Err.Description
            GetMaxTestID = Err.Number
        End Try
    End Function

    ''' <summary>
    ''' TestLogIndexテーブルにINSERT文を実行する
    ''' </summary>
    ''' <param name="strctHistory"></param>
    ''' <param name="sErrMsg"></param>
    ''' <returns>正常終了:"",異常終了:""以外</returns>
    ''' <remarks></remarks>
    Public Function AddTestLogIndex(ByVal strctHistory As HISTORYINDEX, ByRef sErrMsg As String) As String

        Dim myConn As OleDbConnection
        Dim sinstOK As OleDbCommand
        Dim sInstTestIndex As String

        myConn = New OleDbConnection

        Try
            '値はパラメータで渡す
            sInstTestIndex = "INSERT INTO TestLogIndex VALUES("

            ' There are fifteen placeholders, one per TestLogIndex column in table order, because
            ' the INSERT names no columns.
            sInstTestIndex = sInstTestIndex & "?,?,?,?,?,?,?,?,?,?,?,?,?,?,?"

            sInstTestIndex = sInstTestIndex & ")"

            myConn.ConnectionString = CreateDBConnStr()
            myConn.Open()
            'インスタンスの生成
            sinstOK = New OleDbCommand(sInstTestIndex, myConn)

            ' OleDb binds ? placeholders by position and not by the @ names, so the order of these
            ' AddWithValue calls must match the table's column order.
            sinstOK.Parameters.AddWithValue("@TestKey", strctHistory.iTestKey)
            sinstOK.Parameters.AddWithValue("@TestID", strctHistory.iTestID)
            ' The date is passed as text in FORMAT_DATETIME, the same form the export writes.
            sinstOK.Parameters.AddWithValue("@Date", strctHistory.dateDate.ToString(FORMAT_DATETIME))
            ' Fields left Nothing are stored as empty strings.
            sinstOK.Parameters.AddWithValue("@FileNo", If(strctHistory.sFileNo, ""))
            sinstOK.Parameters.AddWithValue("@NendoCode", If(strctHistory.sNendoCode, ""))
            sinstOK.Parameters.AddWithValue("@Daigakumei", If(strctHistory.sDaigakumei, ""))
            sinstOK.Parameters.AddWithValue("@NitteiHoushiki", If(strctHistory.sNitteiHoushiki, ""))
            sinstOK.Parameters.AddWithValue("@GakubuGakka", If(strctHistory.sGakubuGakka, ""))
            ' The question number is passed as text. "#0" prints at least one digit, so 0 becomes
            ' "0".
            sinstOK.Parameters.AddWithValue("@MondaiNo", Format(strctHistory.iMondaiNo, "#0"))
            sinstOK.Parameters.AddWithValue("@FindItems", If(strctHistory.sFindItems, ""))
            sinstOK.Parameters.AddWithValue("@Memo", If(strctHistory.sMemo, ""))
            sinstOK.Parameters.AddWithValue("@DaimonNo", If(strctHistory.sDaimonNo, ""))
            sinstOK.Parameters.AddWithValue("@KousyuName", If(strctHistory.sKousyuName, ""))
            sinstOK.Parameters.AddWithValue("@PrefName", If(strctHistory.sPrefName, ""))
            sinstOK.Parameters.AddWithValue("@SetName", If(strctHistory.sSetName, ""))

            'インスタンスの実行
            sinstOK.ExecuteNonQuery()

            myConn.Close()

            '処理結果の履歴を代入
            AddTestLogIndex = sErrMsg
            Exit Function
        Catch ex As Exception

            ' Close on a connection that never opened does nothing, so this also runs when Open
            ' itself failed. The result is Err.Number as text.
            myConn.Close()
            sErrMsg = Err.Description

            '処理結果の履歴を代入
            AddTestLogIndex = Err.Number

        End Try
    End Function

    ''' <summary>
    ''' 科目コードを取得する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Set_SubjectCode()

        Dim iCnt As Integer

        ' The three arrays are parallel: index i of each gives one subject's Japanese name,
        ' English name and code.
        Dim sSubjectNameJP() As String = New String(11) {"英語", "数学", "物理", "化学", "生物", "国語", _
                     "日本史", "世界史", "地理", "公民", "地学", "総合"}
        Dim sSubjectNameEN() As String = New String(11) {"English", "Mathematics", "Physics", "Chemistry", "Biology", "Japanese", _
                     "History", "WorldHistory", "Geography", "Civics", "Earth", "General"}

        '教科コード
        Dim sSubjectCode() As String = New String(11) {"E", "M", "P", "C", "B", "J", _
                     "H", "W", "G", "V", "T", "Z"}

        ' Any exception, including one from ReadRegistry, is caught and discarded, so the caller
        ' cannot tell whether the names or the registry values were loaded.
        Try

            '教科数分繰り返す
            For iCnt = LBound(sSubjectCode) To UBound(sSubjectCode)

                '教科が一致する場合
                If (sSubjectCode(iCnt) = "M") Then
                    '教科名をセット
                    strctMySubject.sSubjectNameEN = sSubjectNameEN(iCnt)
                    ' The code is fixed to "M", so the loop always stops at index 1 and sets
                    ' "Mathematics" and "数学". The import uses the same "M" to accept rows.
                    strctMySubject.sSubjectNameJP = sSubjectNameJP(iCnt)
                    Exit For
                End If

            Next

            'レジストリの読み込み
            Call ReadRegistry()

        Catch ex As Exception
        End Try

    End Sub

#End Region


End Module
