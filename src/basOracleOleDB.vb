''' <summary>
''' Opens, uses and closes an OleDbConnection to Oracle through the OraOLEDB provider, runs DDL/DML
''' scripts, and reads single values from Oracle's dynamic performance views and USER_OBJECTS. The
''' caller creates the connection object and passes it to pOLEDBOraConnect, which sets its
''' connection string and opens it. Every query helper then borrows that open connection, builds a
''' fresh OleDbCommand and disposes the command before returning. pOLEDBOraDisConnect closes and
''' disposes the connection at the end. Status comes back as basComm.eRetCode with any message text
''' in ByRef rMsg, while the value getters swallow exceptions and fall back to "" or failed.
''' </summary>
Module basOracleOleDB
    '----------------------------------------------------------------------------
    '　機能：OracleClientをつかった接続を行う.
    '　引数：strUser       - [in]  connectするユーザー
    '　　　　strPass       - [in]  connectするパスワード
    '　　　　strDataSource - [in]  connectをするデータソース
    '　　　　rConn         - [out] connectしたOleDbConnectionオブジェクト
    '　　　　rMsg          - [out] エラーメッセージが入ります.
    '　戻値：basComm.eRetCode.ok     = 接続成功, basComm.eRetCode.failed = 接続失敗
    '----------------------------------------------------------------------------
    Public Function pOLEDBOraConnect(strUser As String, strPass As String, strDataSource As String, ByRef rConn As System.Data.OleDb.OleDbConnection, ByRef rMsg As String) As basComm.eRetCode
        Dim connStr As String
        connStr = ""
        ' Starts as failed and becomes ok only after Open returns without throwing.
        pOLEDBOraConnect = basComm.eRetCode.failed

        ' Data source, user and password are spliced into the OraOLEDB provider string exactly as
        ' given, with no quoting.
        connStr = "Provider=OraOLEDB.Oracle.1;Persist Security Info=True;Data Source=" & strDataSource & ";User ID=" & strUser & ";Password=" & strPass & ";"

        Try
            ' rConn must already be a closed connection object. Setting ConnectionString on an
            ' open one throws, and so does a Nothing reference, and both cases land in the Catch.
            rConn.ConnectionString = connStr
            rConn.Open()

            pOLEDBOraConnect = basComm.eRetCode.ok

        Catch ex As Exception
            ' rMsg is written only on failure, so after a successful call it still holds whatever
            ' the caller passed in.
            rMsg = "接続に失敗しました."
            rMsg = rMsg & vbCrLf & " " & ex.Message
            rMsg = rMsg & vbCrLf & "のエラーがありました."
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：OracleClientをつかった切断を行う.
    '　引数：objConn - [in]  切断するOleDbConnectionオブジェクト
    '　　　　rMsg    - [out] エラーメッセージが入ります.
    '　戻値：basComm.eRetCode.ok     = 切断成功, basComm.eRetCode.failed = 切断失敗
    '----------------------------------------------------------------------------
    Public Function pOLEDBOraDisConnect(objConn As System.Data.OleDb.OleDbConnection, ByRef rMsg As String) As basComm.eRetCode
        pOLEDBOraDisConnect = basComm.eRetCode.failed

        Try
            ' Close then Dispose act on the caller's object.
            objConn.Close()
            objConn.Dispose()
            objConn.ConnectionString = Nothing
            ' objConn is ByVal, so this clears only the local reference and the caller's variable
            ' still points at the disposed object.
            objConn = Nothing

            pOLEDBOraDisConnect = basComm.eRetCode.ok

        Catch ex As Exception
            rMsg = "切断に失敗しました."
            rMsg = rMsg & vbCrLf & " " & ex.Message
            rMsg = rMsg & vbCrLf & "のエラーがありました."
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：OracleClientをつかって、サーバ名を取得する.
    '　引数：objConn - [in]OleDbConnectionオブジェクト
    '　戻値：string  = サーバ名
    '----------------------------------------------------------------------------
    Public Function pOLEDBGetOraServerName(objConn As System.Data.OleDb.OleDbConnection) As String
        Dim strServerName As String
        Dim sSql As String
        Dim lRecodeCount As Integer

        Dim objCmd As System.Data.OleDb.OleDbCommand
        Dim objRec As System.Data.OleDb.OleDbDataReader

        objCmd = New System.Data.OleDb.OleDbCommand
        objRec = Nothing
        strServerName = ""
        ' Needs SELECT access to v$instance. A missing privilege, a closed connection or any other
        ' error is swallowed and yields "".
        sSql = "select host_name from v$instance"
        lRecodeCount = -1
        pOLEDBGetOraServerName = ""

        objCmd.Connection = objConn
        objCmd.CommandText = sSql

        Try
            ' Only the first row is read. v$instance normally has one row per connected instance.
            objRec = objCmd.ExecuteReader()

            '一覧へ格納.
            If objRec.Read() Then
                pOLEDBGetOraServerName = basComm.pIn2String(objRec("host_name"), False, "", False)
            End If
            objRec.Close()
        Catch ex As Exception
        Finally
            ' Runs on both paths, so the command is released even when the query throws.
            objCmd.Dispose()
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：OleDbをつかって、SQL文を実行する.
    '　引数：Sql           - [in]DDL文
    '　　　　objConn       - [in]OleDbConnectionオブジェクト
    '　　　　intRequestTimeOut - [in] コマンドの実行のタイムアウトを秒数で指定。
    '　　　　                          [省略可]省略した場合、0(無制限).
    '　　　　rMsg          - [out]エラーメッセージが入ります.
    '　　　　bolChkSeparator - [in] 指定されたSQL文に;が複数ある場合複数に分けて実行するか(True=する, False=しない)
    '                                [省略可]省略した場合、True
    '　　　　bolMessage1Line - [in] エラーメッセージを1行で作成するか? (True=する, False=しない)
    '                                [省略可]省略した場合、False
    '　戻値：basComm.eRetCode.ok     = 実行成功, basComm.eRetCode.failed = 実行失敗
    '----------------------------------------------------------------------------
    Public Function pOLEDBExecSql2DDL(Sql As String, _
                                        objConn As System.Data.OleDb.OleDbConnection, _
                                        Optional ByVal intRequestTimeOut As Integer = 0, _
                                        Optional ByRef rMsg As String = Nothing, _
                                        Optional ByVal bolChkSeparator As Boolean = True, _
                                        Optional ByVal bolMessage1Line As Boolean = False) As basComm.eRetCode
        Dim objCmd As System.Data.OleDb.OleDbCommand
        Dim strMsg As String
        Dim i As Integer
        Dim bolExecError As Boolean
        Dim strSplit() As String
        Dim j As Integer

        j = 0
        ' Stays failed unless the whole loop finishes with no statement raising an exception.
        pOLEDBExecSql2DDL = basComm.eRetCode.failed
        objCmd = New System.Data.OleDb.OleDbCommand
        strMsg = ""
        ' i is the 1-based position of the first TRUNCATE, or 0 when it is absent, and it is
        ' reused later as the loop counter. Example: "truncate table t" gives i=1, and TABLE is
        ' found at 10, which is greater than 1, so the prompt appears.
        i = InStr(UCase(Sql), "TRUNCATE")
        ' This matches case-insensitively anywhere in the script, including comments and literals.
        ' It fires when "TABLE" appears anywhere after the first "TRUNCATE". If the user answers No,
        ' the function returns failed without touching rMsg. DefaultButton2 makes No the default
        ' answer.
        If i > 0 AndAlso InStr(i, UCase(Sql), "TABLE") > i Then
            strMsg = "TRUNCATE TABLE　を実行しようとしています。"
            strMsg = strMsg & vbCrLf & "テーブルの内容が全て消えます."
            strMsg = strMsg & vbCrLf & "復元できません."
            strMsg = strMsg & vbCrLf & "実行しますか?"
            ' The answer is stored in the basComm module member pRetMsgBox, so it remains readable
            ' by other code after this call.
            basComm.pRetMsgBox = MsgBox(strMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "確認")
            If pRetMsgBox = MsgBoxResult.No Then
                Exit Function
            End If
        End If

        ' strSplit starts as a single element holding the whole text, so UBound is always 0 at the
        ' check below. With bolChkSeparator True, the text is therefore always cut at every ';',
        ' including any inside literals or PL/SQL blocks.
        ReDim strSplit(0)
        strSplit(0) = Sql
        If bolChkSeparator = True Then
            If UBound(strSplit) = 0 Then
                strSplit = Split(Sql, ";")
            End If
        End If

        bolExecError = False
        ' rMsg is overwritten here, so any text the caller passed in is lost once execution
        ' starts.
        rMsg = "DDL/DMLの実行"
        For i = 0 To UBound(strSplit)
            ' This trimmed, whitespace-stripped copy only decides whether the piece is blank. Line
            ' breaks and tabs are removed from the test copy, not from the SQL that is sent.
            Sql = Trim(strSplit(i))

            If InStr(Sql, vbCrLf) > 0 Then
                Sql = Replace(Sql, vbCrLf, "")
            End If
            If InStr(Sql, vbLf) > 0 Then
                Sql = Replace(Sql, vbLf, "")
            End If
            If InStr(Sql, vbCr) > 0 Then
                Sql = Replace(Sql, vbCr, "")
            End If
            If InStr(Sql, vbTab) > 0 Then
                Sql = Replace(Sql, vbTab, "")
            End If

            ' Skips blank pieces, such as the one after a trailing ';'. The i+1 numbering still
            ' counts them: in "a;;b", b is reported as statement 3.
            If Sql = "" Then
                GoTo NextLine
            End If

            ' Restores the untrimmed piece, so the statement reaches Oracle with its original line
            ' breaks and tabs.
            Sql = strSplit(i)        'SQLを作成.
            rMsg = rMsg & vbCrLf & "------------------------------------------"
            ' One command object is reused for every piece. A timeout of 0 means OleDbCommand
            ' waits without limit.
            objCmd.Connection = objConn
            objCmd.CommandTimeout = intRequestTimeOut
            objCmd.CommandText = Sql

            Try
                ' A failure does not stop the loop, so later statements still run and nothing here
                ' undoes the ones that already succeeded.
                objCmd.ExecuteNonQuery()
                rMsg = rMsg & vbCrLf & (i + 1).ToString & " のSQL文、正常終了しました."
            Catch ex As Exception
                If bolMessage1Line = False Then
                    rMsg = rMsg & vbCrLf & (i + 1).ToString & " のSQL文"
                    rMsg = rMsg & vbCrLf & "SQL実行に失敗しました."
                    rMsg = rMsg & vbCrLf & " " & ex.Message
                    rMsg = rMsg & vbCrLf & "のエラーがありました."
                Else
                    ' In one-line mode rMsg is replaced by the latest exception text alone, so the
                    ' header and earlier results are dropped and only the last failure survives.
                    rMsg = ex.Message
                End If
                bolExecError = True
            End Try
NextLine:
        Next i
        objCmd.Dispose()

        ' ok means every non-blank piece ran. A script containing only blanks or semicolons also
        ' returns ok.
        If bolExecError = False Then
            pOLEDBExecSql2DDL = basComm.eRetCode.ok
        End If
    End Function

    '----------------------------------------------------------------------------
    '　機能：OracleClientをつかって、DB名を取得する.
    '　引数：objConn - [in]OleDbConnectionオブジェクト
    '　戻値：string  = DB名
    '----------------------------------------------------------------------------
    Public Function pOLEDBGetOraServiceName(objConn As System.Data.OleDb.OleDbConnection) As String
        Dim strDBName As String
        Dim sSql As String
        Dim lRecodeCount As Integer

        Dim objCmd As System.Data.OleDb.OleDbCommand
        Dim objRec As System.Data.OleDb.OleDbDataReader

        objCmd = New System.Data.OleDb.OleDbCommand
        objRec = Nothing
        strDBName = ""
        ' service_names can hold a comma-separated list of names, and the value is returned as
        ' stored.
        sSql = "" & _
               "Select value from V$PARAMETER"
        sSql = sSql & " where name = 'service_names'"

        lRecodeCount = -1
        pOLEDBGetOraServiceName = ""

        objCmd.Connection = objConn
        objCmd.CommandText = sSql

        Try
            ' Errors and a missing row both leave the default "".
            objRec = objCmd.ExecuteReader()

            '一覧へ格納.
            If objRec.Read() Then
                pOLEDBGetOraServiceName = basComm.pIn2String(objRec("value"), False, "", False)
            End If
            objRec.Close()
        Catch ex As Exception
        Finally
            objCmd.Dispose()
        End Try
    End Function
    '----------------------------------------------------------------------------
    '　機能：OracleClientをつかって、ARCHIVELOGモードの状態を取得する.
    '　　　　ARCHIVELOGモードならば、basComm.eRetCode.ok
    '　　　　ARCHIVELOGモードでないならば、basComm.eRetCode.failed
    '　引数：objConn   - [in] OleDbConnectionオブジェクト
    '　戻値：basComm.eRetCode.ok     = ARCHIVELOGモードである, basComm.eRetCode.failed = ARCHIVELOGモードでない
    '----------------------------------------------------------------------------
    Public Function pOLEDBGetOraArchiveMode(objConn As System.Data.OleDb.OleDbConnection) As basComm.eRetCode
        Dim strLogMode As String
        Dim sSql As String
        Dim lRecodeCount As Integer

        Dim objCmd As System.Data.OleDb.OleDbCommand
        Dim objRec As System.Data.OleDb.OleDbDataReader

        objCmd = New System.Data.OleDb.OleDbCommand
        objRec = Nothing
        strLogMode = ""
        ' failed covers NOARCHIVELOG, an empty result and any exception alike, so callers cannot
        ' tell an error apart from a database that is not in ARCHIVELOG mode.
        pOLEDBGetOraArchiveMode = basComm.eRetCode.failed


        sSql = "" & _
               "select name,created,log_mode from v$database"
        lRecodeCount = -1

        objCmd.Connection = objConn
        objCmd.CommandText = sSql

        Try
            objRec = objCmd.ExecuteReader()

            '一覧へ格納.
            If objRec.Read() Then
                strLogMode = basComm.pIn2String(objRec("log_mode"), False, "", False)
                ' The comparison is exact and case-sensitive against the log_mode text.
                If strLogMode = "ARCHIVELOG" Then
                    pOLEDBGetOraArchiveMode = basComm.eRetCode.ok
                End If
            End If
            objRec.Close()
        Catch ex As Exception
        Finally
            objCmd.Dispose()
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：OracleClientをつかって、アーカイブログのサイズ情報を取得する.
    '　　　　取得出来れば、basComm.eRetCode.ok
    '　　　　取得できなければ、basComm.eRetCode.failedを返します.
    '　引数：objConn    - [in]OleDbConnectionオブジェクト
    '　　　　rSize      - [out] 最大サイズが入ります.
    '　　　　rUsedSize  - [out] 使用サイズが入ります.
    '　戻値：basComm.eRetCode.ok     = 取得成功, basComm.eRetCode.failed = 取得失敗
    '----------------------------------------------------------------------------
    Public Function pOLEDBGetOraArchiveLogSize(objConn As System.Data.OleDb.OleDbConnection, ByRef rSize As Double, ByRef rUsedSize As Double) As basComm.eRetCode
        Dim sSql As String
        Dim lRecodeCount As Integer

        Dim objCmd As System.Data.OleDb.OleDbCommand
        Dim objRec As System.Data.OleDb.OleDbDataReader

        objCmd = New System.Data.OleDb.OleDbCommand
        objRec = Nothing
        ' Both outputs are zeroed first, so an exception leaves 0 and 0 rather than stale values.
        pOLEDBGetOraArchiveLogSize = basComm.eRetCode.failed
        rSize = 0
        rUsedSize = 0

        ' A UNION of two one-row selects, each tagged by a literal name column: the configured
        ' recovery-area limit and the bytes (blocks × block size) of archived logs not marked
        ' deleted. The differing tags keep UNION's duplicate removal from merging them. With no
        ' archived logs, SUM returns NULL.
        sSql = "select "
        sSql = sSql & " to_number(value) as value "
        sSql = sSql & " ,'settingsize' as name "
        sSql = sSql & " from v$parameter "
        sSql = sSql & "   where name = 'db_recovery_file_dest_size'"
        sSql = sSql & " union "
        sSql = sSql & "   SELECT "
        sSql = sSql & vbTab & "SUM(BLOCKS*BLOCK_SIZE) as value"
        sSql = sSql & " ,'logsize' as name"
        sSql = sSql & " FROM v$archived_log "
        sSql = sSql & " WHERE deleted<>'YES'"
        lRecodeCount = -1

        objCmd.Connection = objConn
        objCmd.CommandText = sSql

        Try
            objRec = objCmd.ExecuteReader()

            '一覧へ格納.
            Do While objRec.Read()
                ' Rows are matched by tag rather than by position because UNION does not guarantee
                ' row order.
                If objRec("name") = "settingsize" Then
                    rSize = basComm.pIn2Numeric(objRec("value"))
                ElseIf objRec("name") = "logsize" Then
                    rUsedSize = basComm.pIn2Numeric(objRec("value"))
                End If
            Loop
            ' Success depends only on the limit. If db_recovery_file_dest_size is 0, the call
            ' returns failed even when rUsedSize was filled. Example: a limit of 4294967296 and
            ' 1073741824 used gives ok with both values set.
            If rSize > 0 Then
                pOLEDBGetOraArchiveLogSize = basComm.eRetCode.ok
            End If
            objRec.Close()
        Catch ex As Exception
        Finally
            objCmd.Dispose()
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：OracleClientをつかって、オブジェクトタイプからオブジェクト一覧を取得する.
    '        取得出来れば、basComm.eRetCode.ok
    '        取得できなければ、basComm.eRetCode.failedを返します.
    '　引数：objConn    - [in] OleDbConnectionオブジェクト
    '　　　　strType    - [in] オブジェクトタイプ
    '　　　　rList()    - [out] オブジェクト名の一覧が入ります.
    '　　　　rMsg       - [out] エラーメッセージが入ります.
    '　戻値：basComm.eRetCode.ok     = 取得成功, basComm.eRetCode.failed = 取得失敗
    '----------------------------------------------------------------------------
    Public Function pOLEDBGetObjectType2tList(objConn As System.Data.OleDb.OleDbConnection, strType As String, ByRef rList() As String, Optional ByRef rMsg As String = "") As basComm.eRetCode

        Dim sSql As String
        Dim lRecodeCount As Integer

        Dim objCmd As System.Data.OleDb.OleDbCommand
        Dim objRec As System.Data.OleDb.OleDbDataReader

        objCmd = New System.Data.OleDb.OleDbCommand
        objRec = Nothing
        lRecodeCount = -1
        pOLEDBGetObjectType2tList = basComm.eRetCode.failed

        ' rList is reset to a single element. lRecodeCount of -1 means no row has been stored yet.
        ReDim rList(0)

        sSql = "Select OBJECT_NAME From USER_OBJECTS"
        ' OleDb binds '?' placeholders by position, so the name passed to AddWithValue is only a
        ' label.
        sSql = sSql & " Where OBJECT_TYPE = ? "

        objCmd.Connection = objConn
        objCmd.CommandText = sSql
        ' A Nothing type becomes "" so the parameter always carries a value. The match uses =, so
        ' the text must equal the stored form, such as "TABLE".
        objCmd.Parameters.AddWithValue("OBJECT_TYPE", If(strType, ""))

        Try
            objRec = objCmd.ExecuteReader()

            '一覧へ格納.
            Do While objRec.Read()
                lRecodeCount = lRecodeCount + 1
                ' The first row reuses slot 0, so n rows produce exactly n elements. With no rows,
                ' rList keeps its single empty slot.
                ReDim Preserve rList(lRecodeCount)
                rList(lRecodeCount) = objRec("OBJECT_NAME").ToString
            Loop
            objRec.Close()
            ' An empty result returns failed even though the query succeeded, and in that case
            ' rMsg is left untouched.
            If lRecodeCount > -1 Then
                pOLEDBGetObjectType2tList = basComm.eRetCode.ok
            End If
        Catch ex As Exception
            rMsg = "パラメータ一覧の取得に失敗しました."
            rMsg = rMsg & vbCrLf & " " & ex.Message
            rMsg = rMsg & vbCrLf & "のエラーがありました."
        Finally
            objCmd.Dispose()
        End Try

    End Function

    '----------------------------------------------------------------------------
    '　機能：OleDbをつかって、oracleのバージョン情報を取得する.
    '　引数：objConn - [in] OleDbConnectionオブジェクト
    '　戻値：string  = バージョン
    '----------------------------------------------------------------------------
    Public Function pOLEDBGetOraVersion(objConn As System.Data.OleDb.OleDbConnection) As String
        Dim strVersion As String
        Dim sSql As String
        Dim lRecodeCount As Integer

        Dim objCmd As System.Data.OleDb.OleDbCommand
        Dim objRec As System.Data.OleDb.OleDbDataReader

        objCmd = New System.Data.OleDb.OleDbCommand
        objRec = Nothing
        strVersion = ""
        sSql = "" & _
               "select VERSION from V$INSTANCE"
        lRecodeCount = -1
        pOLEDBGetOraVersion = ""

        objCmd.Connection = objConn
        objCmd.CommandText = sSql

        ' Any error or a missing row returns "".
        Try
            objRec = objCmd.ExecuteReader()

            '一覧へ格納.
            If objRec.Read() Then
                pOLEDBGetOraVersion = basComm.pIn2String(objRec("VERSION"), False, "", False)
            End If
            objRec.Close()
        Catch ex As Exception
        Finally
            objCmd.Dispose()
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：OleDbをつかって、oracleの起動時刻を取得する.
    '　引数：objConn - [in] OleDbConnectionオブジェクト
    '　戻値：string  = 起動時刻
    '----------------------------------------------------------------------------
    Public Function pOLEDBGetOraStartUpTime(objConn As System.Data.OleDb.OleDbConnection) As String
        Dim strTime As String
        Dim sSql As String
        Dim lRecodeCount As Integer

        Dim objCmd As System.Data.OleDb.OleDbCommand
        Dim objRec As System.Data.OleDb.OleDbDataReader

        objCmd = New System.Data.OleDb.OleDbCommand
        objRec = Nothing
        strTime = ""
        sSql = "" & _
               "select STARTUP_TIME from V$INSTANCE"
        lRecodeCount = -1
        pOLEDBGetOraStartUpTime = ""

        objCmd.Connection = objConn
        objCmd.CommandText = sSql

        Try
            objRec = objCmd.ExecuteReader()

            '一覧へ格納.
            If objRec.Read() Then
                ' The text form comes from basComm.pIn2String's conversion of the returned value.
                ' Errors yield "".
                pOLEDBGetOraStartUpTime = basComm.pIn2String(objRec("STARTUP_TIME"), False, "", False)
            End If
            objRec.Close()
        Catch ex As Exception
        Finally
            objCmd.Dispose()
        End Try
    End Function
End Module
