Imports Oracle.ManagedDataAccess.Client
Imports System.Text.RegularExpressions

''' <summary>
''' Oracle access through ODP.NET (Oracle.ManagedDataAccess). The queries read the data dictionary
''' (USER_/ALL_ views, V$ views) and take their values as bind variables. The OleDB twins in
''' basOracleOleDB give the SQL, messages and result shapes followed here.
''' </summary>
Module basOracleODP

    ''' <summary>SELECT出力の中止指示(中止ボタンで True).</summary>
    Public pSelectSQLExecuteStop As Boolean = False
    ''' <summary>データディクショナリのビュー名一覧(DICTIONARY). pODPOraGetDicList が設定する.</summary>
    Public pstrOracleDicWord() As String = Nothing

    Public Enum eOracleDataType
        eString = 0
        eNumber
        eDate
        eOther = -1
    End Enum

    ''' <summary>
    ''' Filled by pGetTableName2UserTables. The numbers are Doubles because they come through
    ''' pIn2Numeric, and LastAnaDay is Nothing (Date.MinValue) when LAST_ANALYZED is NULL.
    ''' </summary>
    Public Structure pinfUserTables
        Public TableSpace As String
        Public RowNum As Double
        Public Block As Double
        Public AvgRowLen As Double
        Public SampleSize As Double
        Public LastAnaDay As Date
        Public Temporary As Boolean
    End Structure

    ''' <summary>
    ''' One column name and comment pair, as passed to pODPOraUpDateColumnComment.
    ''' </summary>
    Public Structure pinfColumn
        Public strColumnName As String
        Public strComment As String
    End Structure

    ''' <summary>
    ''' レコード管理フィールド(pFD_ADD_COUNT = 13 項目). 0-5 が登録, 6-11 が更新, 12 がレコード作成モード.
    ''' </summary>
    Private ReadOnly mLogFd() As String = {pFD_TRG_MKYMD, pFD_TRG_MKCOMPUTER, pFD_TRG_MKIP, pFD_TRG_MKOSUSER, pFD_TRG_MKORAUSER, pFD_TRG_MKMODULE,
                                           pFD_TRG_UPYMD, pFD_TRG_UPCOMPUTER, pFD_TRG_UPIP, pFD_TRG_UPOSUSER, pFD_TRG_UPORAUSER, pFD_TRG_UPMODULE,
                                           pFD_CREATE_RECORD_MODE}
    ''' <summary>管理フィールドの値: 日付, PC, IP, OSユーザ, ORACLEユーザ, モジュール.</summary>
    Private ReadOnly mLogVal() As String = {"SYSDATE", "SYS_CONTEXT('USERENV','HOST')", "SYS_CONTEXT('USERENV','IP_ADDRESS')",
                                            "SYS_CONTEXT('USERENV','OS_USER')", "SYS_CONTEXT('USERENV','SESSION_USER')", "SYS_CONTEXT('USERENV','MODULE')"}

#Region "接続・SQL実行"
    '----------------------------------------------------------------------------
    '　機能：ODP.NETをつかった接続を行う.
    '　引数：strUser/strPass/strDataSource - [in] ユーザー, パスワード, データソース
    '　　　　bolSysDba - [in] True = SYSDBA で接続
    '　　　　rConn     - [out] 接続したOracleConnection
    '　　　　rMsg      - [out] エラーメッセージ(失敗時のみ)
    '　戻値：eRetCode.ok = 接続成功, eRetCode.failed = 接続失敗
    '----------------------------------------------------------------------------
    Public Function pODPOraConnect(strUser As String, strPass As String, strDataSource As String, bolSysDba As Boolean,
                                   ByRef rConn As OracleConnection, ByRef rMsg As String) As eRetCode
        Dim connStr As String = "Data Source=" & strDataSource & ";User Id=" & strUser & ";Password=" & strPass
        ' DBA Privilege=SYSDBA is the ODP.NET connection-string attribute that opens the session
        ' with SYSDBA rights.
        If bolSysDba Then connStr &= ";DBA Privilege=SYSDBA"
        Try
            ' rConn is assigned before Open, so after a failed Open the caller still holds the
            ' unopened object. rMsg is written only on failure.
            rConn = New OracleConnection(connStr)
            rConn.Open()
            Return eRetCode.ok
        Catch ex As Exception
            rMsg = mErrMsg("接続に失敗しました.", ex)
            Return eRetCode.failed
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：切断する. 接続文字列を空にする(pOracleConnect が再接続を判断する).
    '　引数：objConn - [in] 切断するOracleConnection,  rMsg - [out] エラーメッセージ
    '　戻値：eRetCode.ok = 切断成功, eRetCode.failed = 切断失敗
    '----------------------------------------------------------------------------
    Public Function pODPOraDisConnect(objConn As OracleConnection, ByRef rMsg As String) As eRetCode
        Try
            ' Close, clearing the connection string and Dispose run in that order. If Close
            ' throws, the later steps are skipped and failed is returned.
            objConn.Close()
            objConn.ConnectionString = ""
            objConn.Dispose()
            Return eRetCode.ok
        Catch ex As Exception
            rMsg = mErrMsg("切断に失敗しました.", ex)
            Return eRetCode.failed
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：DDL/DML文を実行する.
    '　引数：Sql               - [in] SQL文
    '　　　　objConn           - [in] OracleConnection
    '　　　　intRequestTimeOut - [in] タイムアウト秒(0 = 無制限)
    '　　　　rMsg              - [out] 実行結果(文ごとの正常終了/エラー)
    '　　　　bolChkSeparator   - [in] ; で分けて実行するか(PL/SQL は False)
    '　　　　bolMessage1Line   - [in] True = エラー時 rMsg を Oracle のエラー1行にする
    '　　　　rRecCount         - [out] 処理件数の合計
    '　戻値：eRetCode.ok = 全て成功, eRetCode.failed = 失敗あり(または TRUNCATE を取り消した)
    '----------------------------------------------------------------------------
    Public Function pODPExecSql2DDL(Sql As String, objConn As OracleConnection,
                                    Optional ByVal intRequestTimeOut As Integer = 0,
                                    Optional ByRef rMsg As String = Nothing,
                                    Optional ByVal bolChkSeparator As Boolean = True,
                                    Optional ByVal bolMessage1Line As Boolean = False,
                                    Optional ByRef rRecCount As Integer = 0) As eRetCode
        Dim strSplit() As String = {Sql}
        ' This is a plain text search over the upper-cased SQL: the prompt appears when TABLE
        ' occurs after the first TRUNCATE. For "truncate table t", i is 1 and TABLE is found at
        ' 10.
        Dim i As Integer = InStr(UCase(Sql), "TRUNCATE")
        Dim bolExecError As Boolean = False
        Dim objCmd As OracleCommand

        If i > 0 AndAlso InStr(i, UCase(Sql), "TABLE") > i Then
            ' DefaultButton2 makes No the default answer, and the answer also stays in pRetMsgBox.
            pRetMsgBox = MsgBox("TRUNCATE TABLE　を実行しようとしています。" & vbCrLf & "テーブルの内容が全て消えます." & vbCrLf & "復元できません." & vbCrLf & "実行しますか?",
                                MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "確認")
            ' Declining returns failed before any statement runs and before rMsg is set.
            If pRetMsgBox = MsgBoxResult.No Then Return eRetCode.failed
        End If

        ' Split cuts at every semicolon, so a trailing ; leaves an empty last piece, which the
        ' loop skips.
        If bolChkSeparator Then strSplit = Split(Sql, ";")
        rMsg = "DDL/DMLの実行"
        rRecCount = 0
        objCmd = New OracleCommand
        objCmd.Connection = objConn
        objCmd.CommandTimeout = intRequestTimeOut
        ' i is reused here as the piece index after holding the TRUNCATE position.
        For i = 0 To UBound(strSplit)
            ' 改行・タブだけの部分は実行しない(番号は部分の順番のまま)
            If Trim(Replace(Replace(Replace(strSplit(i), vbCr, ""), vbLf, ""), vbTab, "")) = "" Then Continue For
            rMsg &= vbCrLf & "------------------------------------------"
            objCmd.CommandText = strSplit(i)
            Try
                ' ExecuteNonQuery gives -1 for statements without a row count, such as DDL, and
                ' Max keeps those at 0. So a CREATE followed by an UPDATE of 5 rows totals 5.
                rRecCount += Math.Max(objCmd.ExecuteNonQuery(), 0)
                ' Numbers count pieces, including skipped blank ones: in "A;;B" the statement B is
                ' reported as 3.
                rMsg &= vbCrLf & (i + 1).ToString & " のSQL文、正常終了しました."
            Catch ex As Exception
                If bolMessage1Line Then
                    ' With bolMessage1Line, the whole rMsg is replaced by the latest error text
                    ' and earlier results are dropped. Callers that run a single statement use
                    ' this to get only the Oracle message.
                    rMsg = ex.Message
                Else
                    rMsg &= vbCrLf & (i + 1).ToString & " のSQL文" & vbCrLf & mErrMsg("SQL実行に失敗しました.", ex)
                End If
                ' The loop goes on after an error, so later statements still run, and the result
                ' is failed if any piece failed.
                bolExecError = True
            End Try
        Next
        objCmd.Dispose()
        Return If(bolExecError, eRetCode.failed, eRetCode.ok)
    End Function

    '----------------------------------------------------------------------------
    '　機能：SQLがデータディクショナリ(USER_/ALL_/DBA_/V$ ビュー, DUAL)を参照しているか.
    '　　　　ディクショナリの行は更新できないため、SQL窓の更新ボタンの判定に使う.
    '　引数：objConn - [in] OracleConnection,  Sql - [in] SQL文
    '　戻値：eRetCode.ok = 参照している, eRetCode.failed = 参照していない
    '----------------------------------------------------------------------------
    Public Function pChkSQLtoDictionary(objConn As OracleConnection, Sql As String) As eRetCode
        ' The view list is loaded once and cached. If loading fails it stays Nothing and is
        ' retried on the next call, and DUAL is still detected in the meantime.
        If pstrOracleDicWord Is Nothing Then pODPOraGetDicList(objConn)
        ' Every identifier-like word of the upper-cased SQL is checked, including words in string
        ' literals and comments. Allowing $ and # after the first character keeps names such as
        ' V$SESSION whole. For example, "select * from user_tables" yields USER_TABLES, which is
        ' in the list, so the result is ok.
        For Each objWord As Match In Regex.Matches(UCase(Sql), "[A-Z_][A-Z0-9_$#]*")
            If objWord.Value = "DUAL" Then Return eRetCode.ok
            If pstrOracleDicWord IsNot Nothing AndAlso Array.IndexOf(pstrOracleDicWord, objWord.Value) > -1 Then Return eRetCode.ok
        Next
        Return eRetCode.failed
    End Function
#End Region

#Region "サーバ情報"
    '----------------------------------------------------------------------------
    '　機能：サーバ名 / サービス名 / バージョン / 起動時刻 を取得する.
    '　引数：objConn - [in] OracleConnection
    '　戻値：string  = 取得値(取得できなければ "")
    '----------------------------------------------------------------------------
    Public Function pODPGetOraServerName(objConn As OracleConnection) As String
        ' mGetValue returns "" when the query fails, for example when the session cannot read
        ' V$INSTANCE, and also when it returns no row.
        Return mGetValue(objConn, "select host_name from v$instance")
    End Function

    Public Function pODPGetOraServiceName(objConn As OracleConnection) As String
        Return mGetValue(objConn, "Select value from V$PARAMETER where name = 'service_names'")
    End Function

    Public Function pODPGetOraVersion(objConn As OracleConnection) As String
        Return mGetValue(objConn, "select VERSION from V$INSTANCE")
    End Function

    Public Function pODPGetOraStartUpTime(objConn As OracleConnection) As String
        ' Convert.ToString turns the DATE value into text, so its layout follows the current
        ' culture.
        Return mGetValue(objConn, "select STARTUP_TIME from V$INSTANCE")
    End Function

    '----------------------------------------------------------------------------
    '　機能：ARCHIVELOGモードかどうかを取得する.
    '　戻値：eRetCode.ok = ARCHIVELOGモードである, eRetCode.failed = でない(取得失敗を含む)
    '----------------------------------------------------------------------------
    Public Function pODPGetOraArchiveMode(objConn As OracleConnection) As eRetCode
        ' Any other text gives failed, including NOARCHIVELOG and the "" of a failed query.
        Return If(mGetValue(objConn, "select log_mode from v$database") = "ARCHIVELOG", eRetCode.ok, eRetCode.failed)
    End Function

    '----------------------------------------------------------------------------
    '　機能：アーカイブログのサイズ(バイト)を取得する.
    '　引数：rSize - [out] 設定サイズ(db_recovery_file_dest_size),  rUsedSize - [out] 使用サイズ
    '　戻値：eRetCode.ok = 設定サイズを取得できた, eRetCode.failed = 取得失敗
    '----------------------------------------------------------------------------
    Public Function pODPGetOraArchiveLogSize(objConn As OracleConnection, ByRef rSize As Double, ByRef rUsedSize As Double) As eRetCode
        Dim rows As List(Of Object()) = Nothing
        rSize = 0
        rUsedSize = 0
        ' Two single-row queries are joined by UNION and tagged in the name column, so the loop
        ' finds each value by its tag rather than by row order. SUM over no rows is NULL, which
        ' pIn2Numeric reads as 0. A failed query leaves rows empty, both sizes 0 and the result
        ' failed.
        mSelect(objConn, "select to_number(value) as value, 'settingsize' as name from v$parameter where name = 'db_recovery_file_dest_size'" &
                         " union SELECT SUM(BLOCKS*BLOCK_SIZE) as value, 'logsize' as name FROM v$archived_log WHERE deleted<>'YES'", rows, "", "")
        For Each varRow As Object() In rows
            If pIn2String(varRow(1), False, "", False) = "settingsize" Then rSize = pIn2Numeric(varRow(0))
            If pIn2String(varRow(1), False, "", False) = "logsize" Then rUsedSize = pIn2Numeric(varRow(0))
        Next
        ' Only the configured size decides the result: a used size of 0 with a limit set is still
        ' ok.
        Return If(rSize > 0, eRetCode.ok, eRetCode.failed)
    End Function

    '----------------------------------------------------------------------------
    '　機能：初期化パラメータ(V$PARAMETER)の一覧を取得する.
    '　引数：rParam() - [out] 名前, 値, 説明,  rMsg - [out] エラーメッセージ
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗
    '----------------------------------------------------------------------------
    Public Function pODPOraGetParameters(objConn As OracleConnection, ByRef rParam() As pinfParam, ByRef rMsg As String) As eRetCode
        Dim rows As List(Of Object()) = Nothing
        pODPOraGetParameters = mSelect(objConn, "Select NAME, VALUE, DESCRIPTION From V$PARAMETER Order by NAME", rows, rMsg, "パラメータ一覧の取得に失敗しました.")
        ' rows is never Nothing because mSelect creates the list first. With no rows, rParam still
        ' gets one empty element, so callers must check the return value rather than the array
        ' length.
        ReDim rParam(Math.Max(rows.Count - 1, 0))
        For i As Integer = 0 To rows.Count - 1
            rParam(i).Name = pIn2String(rows(i)(0), False, "", False)
            rParam(i).Value = pIn2String(rows(i)(1), False, "", False)
            rParam(i).Desc = pIn2String(rows(i)(2), False, "", False)
        Next
    End Function

    '----------------------------------------------------------------------------
    '　機能：ユーザーの全インデックスの使用監視を開始/解除する(ALTER INDEX ... MONITORING USAGE).
    '　引数：bolOn - [in] True = 開始, False = 解除,  rMsg - [out] エラーメッセージ
    '　戻値：eRetCode.ok = 全て成功, eRetCode.failed = 失敗あり
    '----------------------------------------------------------------------------
    Public Function pODPIndexMonitoring(objConn As OracleConnection, bolOn As Boolean, ByRef rMsg As String) As eRetCode
        Dim strIndex() As String = Nothing
        Dim strErr As String = ""
        ' mSelect sets rMsg only on an exception. So when the caller passes an empty rMsg, a
        ' failed result that leaves it empty means there were no rows.
        If mGetList(objConn, "Select INDEX_NAME From USER_INDEXES Where INDEX_TYPE <> 'LOB' Order by INDEX_NAME", strIndex, rMsg, "インデックス一覧の取得に失敗しました.") = eRetCode.failed Then
            If IsNull(rMsg, True) Then rMsg = "インデックスがありません."
            Return eRetCode.failed
        End If
        ' rMsg is cleared so that it collects only the per-index failures. Each ALTER runs on its
        ' own with one-line errors, and a failure does not stop the remaining indexes.
        rMsg = ""
        For Each strName As String In strIndex
            If pODPExecSql2DDL("ALTER INDEX " & strName & If(bolOn, " MONITORING USAGE", " NOMONITORING USAGE"), objConn, 0, strErr, False, True) = eRetCode.failed Then
                rMsg &= vbCrLf & " " & strName & " : " & strErr
            End If
        Next
        If rMsg = "" Then Return eRetCode.ok
        ' The result is this heading followed by one line per failed index, in the form " NAME :
        ' error".
        rMsg = "インデックス監視の設定に失敗しました." & rMsg
        Return eRetCode.failed
    End Function
#End Region

#Region "一覧"
    '----------------------------------------------------------------------------
    '　機能：ユーザー一覧(ALL_USERS)を取得する.
    '　引数：rList() - [out] ユーザー名,  rMsg - [out] エラーメッセージ
    '　　　　bolOracleUser - [in] True = Oracle管理のユーザー(SYS 等)も含める
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗(0件を含む)
    '----------------------------------------------------------------------------
    Public Function pODPGetUserName(objConn As OracleConnection, ByRef rList() As String, ByRef rMsg As String, Optional bolOracleUser As Boolean = False) As eRetCode
        ' Unless bolOracleUser is True, only accounts with ORACLE_MAINTAINED = 'N' are listed.
        Return mGetList(objConn, "Select USERNAME From ALL_USERS" & If(bolOracleUser, "", " Where ORACLE_MAINTAINED = 'N'") & " Order by USERNAME",
                        rList, rMsg, "ユーザー一覧の取得に失敗しました.")
    End Function

    '----------------------------------------------------------------------------
    '　機能：ユーザーが存在するか確認する.
    '　引数：strUser - [in] ユーザー名,  rMsg - [out] エラーメッセージ
    '　戻値：eRetCode.ok = 存在する, eRetCode.failed = 存在しない(または確認失敗)
    '----------------------------------------------------------------------------
    Public Function pODPChkUserName(objConn As OracleConnection, strUser As String, ByRef rMsg As String) As eRetCode
        Dim strErr As String = ""
        Dim strList() As String = Nothing
        ' The name is trimmed and upper-cased because unquoted names are stored in upper case in
        ' the data dictionary, so " scott " matches SCOTT.
        pODPChkUserName = mGetList(objConn, "Select USERNAME From ALL_USERS Where USERNAME = :USERNAME", strList, strErr, "ユーザーの確認に失敗しました.",
                                   "USERNAME", UCase(Trim(strUser)))
        ' A failed result with no error text means no row was found, so the not-found message is
        ' used; a query error keeps its own text. rMsg is untouched on success.
        If pODPChkUserName = eRetCode.failed Then rMsg = If(strErr = "", "ユーザー(" & strUser & ")が存在しません.", strErr)
    End Function

    '----------------------------------------------------------------------------
    '　機能：表領域名の一覧(USER_TABLESPACES)を取得する.
    '　引数：rList() - [out] 表領域名,  strWhere - [in] 追加の条件(例 "CONTENTS = 'PERMANENT'". "" = 全て)
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗
    '----------------------------------------------------------------------------
    Public Function pODPGetTableSpaceNameList(objConn As OracleConnection, ByRef rList() As String, Optional strWhere As String = "") As eRetCode
        ' strWhere is appended as raw SQL. Errors are discarded because rMsg and the heading are
        ' both passed as "".
        Return mGetList(objConn, "Select TABLESPACE_NAME From USER_TABLESPACES" & If(IsNull(strWhere, True), "", " Where " & strWhere) & " Order by TABLESPACE_NAME",
                        rList, "", "")
    End Function

    '----------------------------------------------------------------------------
    '　機能：テーブル名の一覧を取得する(ごみ箱 BIN$ は除く).
    '　引数：rList() - [out] テーブル名,  rMsg - [out] エラーメッセージ
    '　　　　strOwner - [in] オーナー("" = ログインユーザー)
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗(0件を含む)
    '----------------------------------------------------------------------------
    Public Function pODPOraGetTableList(objConn As OracleConnection, ByRef rList() As String, ByRef rMsg As String, Optional strOwner As String = "") As eRetCode
        ' mDic gives "USER_TABLES Where 1 = 1" or "ALL_TABLES Where OWNER = :OWNER", so the And
        ' clause always fits. The OWNER value is always passed, but mSelect binds it only when
        ' :OWNER is in the SQL. Recycle-bin names start with BIN$.
        Return mGetList(objConn, "Select TABLE_NAME From " & mDic("TABLES", strOwner) & " And TABLE_NAME Not Like 'BIN$%' Order by TABLE_NAME",
                        rList, rMsg, "テーブル一覧の取得に失敗しました.", "OWNER", UCase(Trim(strOwner)))
    End Function

    '----------------------------------------------------------------------------
    '　機能：テーブル(とビュー)の一覧を取得する.
    '　引数：rTable()  - [out] 名前. 管理テーブルに論理名があれば "名前 @ 論理名"
    '　　　　rType()   - [out] TABLE / VIEW
    '　　　　rMsg      - [out] エラーメッセージ
    '　　　　bolView   - [in] True = ビューも含める
    '　　　　rMaxLen   - [out] rTable の最大文字数
    '　　　　strWhere  - [in] OBJECT_NAME の条件(例 " OBJECT_NAME Like('A%')". "" = 全て)
    '　　　　bolZZTableInfo - [in] True = 管理テーブル ZZ_TABLEINFO_ の論理名を付ける
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗(0件を含む)
    '----------------------------------------------------------------------------
    Public Function pODPOraGetTableViewList(objConn As OracleConnection, ByRef rTable() As String, ByRef rType() As String, ByRef rMsg As String,
                                            bolView As Boolean, ByRef rMaxLen As Integer, Optional strWhere As String = "", Optional bolZZTableInfo As Boolean = False) As eRetCode
        Dim rows As List(Of Object()) = Nothing
        Dim strSql As String = "Select o.OBJECT_NAME, o.OBJECT_TYPE" & If(bolZZTableInfo, ", z.JPN_NAME", "") & " From USER_OBJECTS o"
        ' LEFT OUTER JOIN keeps objects that have no row in ZZ_TABLEINFO_; their JPN_NAME comes
        ' back NULL.
        If bolZZTableInfo Then strSql &= " LEFT OUTER JOIN ZZ_TABLEINFO_ z ON z.TABLE_NAME = o.OBJECT_NAME"
        strSql &= " Where o.OBJECT_TYPE In ('TABLE'" & If(bolView, ",'VIEW'", "") & ") And o.OBJECT_NAME Not Like 'BIN$%'"
        ' strWhere is appended as raw SQL after the fixed conditions.
        If Not IsNull(strWhere, True) Then strSql &= " And " & strWhere
        pODPOraGetTableViewList = mSelect(objConn, strSql & " Order by o.OBJECT_NAME", rows, rMsg, "テーブル一覧の取得に失敗しました.")

        rMaxLen = 0
        ' With zero rows, both arrays still get one empty element. rType is sized from rTable so
        ' the two stay parallel.
        ReDim rTable(Math.Max(rows.Count - 1, 0))
        ReDim rType(UBound(rTable))
        For i As Integer = 0 To rows.Count - 1
            rTable(i) = pIn2String(rows(i)(0), False, "", False)
            ' The third column exists only when bolZZTableInfo is True, and AndAlso keeps
            ' rows(i)(2) from being read otherwise. For example, EMP with the logical name Staff
            ' becomes "EMP @ Staff".
            If bolZZTableInfo AndAlso Not IsNull(rows(i)(2), True) Then rTable(i) &= " @ " & pIn2String(rows(i)(2), False, "", False)
            rType(i) = pIn2String(rows(i)(1), False, "", False)
            ' rMaxLen is the length in characters of the longest display text, measured after the
            ' logical name is added.
            rMaxLen = Math.Max(rMaxLen, Len(rTable(i)))
        Next
    End Function

    '----------------------------------------------------------------------------
    '　機能：他ユーザーから SELECT 権限を受けているテーブルの一覧を取得する.
    '　引数：strGrantee - [in] 権限を受けたユーザー
    '　　　　rOwner()/rTable() - [out] オーナー, テーブル名
    '　　　　rMsg      - [out] エラーメッセージ
    '　　　　intMaxNum - [in] 最大件数(0 = 全て)
    '　　　　strLike   - [in] TABLE_NAME の条件(例 " Like('A%')". "" = 全て)
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗(0件を含む)
    '----------------------------------------------------------------------------
    Public Function pODPOraGetGrantsTableList(objConn As OracleConnection, strGrantee As String, ByRef rOwner() As String, ByRef rTable() As String,
                                              ByRef rMsg As String, Optional intMaxNum As Integer = 0, Optional strLike As String = "") As eRetCode
        Dim rows As List(Of Object()) = Nothing
        ' DISTINCT merges rows that differ only in columns not selected, such as the grantor.
        ' strLike must start with an operator because it follows TABLE_NAME directly.
        pODPOraGetGrantsTableList = mSelect(objConn, "Select Distinct OWNER, TABLE_NAME From USER_TAB_PRIVS Where GRANTEE = :GRANTEE And PRIVILEGE = 'SELECT'" &
                                            If(IsNull(strLike, True), "", " And TABLE_NAME" & strLike) & " Order by OWNER, TABLE_NAME",
                                            rows, rMsg, "権限テーブル一覧の取得に失敗しました.", "GRANTEE", UCase(Trim(strGrantee)))
        ' The limit is applied after all rows are fetched: 120 rows with intMaxNum 100 removes
        ' rows 100 to 119.
        If intMaxNum > 0 AndAlso rows.Count > intMaxNum Then rows.RemoveRange(intMaxNum, rows.Count - intMaxNum)
        ReDim rOwner(Math.Max(rows.Count - 1, 0))
        ReDim rTable(UBound(rOwner))
        For i As Integer = 0 To rows.Count - 1
            rOwner(i) = pIn2String(rows(i)(0), False, "", False)
            rTable(i) = pIn2String(rows(i)(1), False, "", False)
        Next
    End Function

    '----------------------------------------------------------------------------
    '　機能：データディクショナリのビュー名(DICTIONARY)を pstrOracleDicWord に取得する.
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗(pstrOracleDicWord はそのまま)
    '----------------------------------------------------------------------------
    Public Function pODPOraGetDicList(objConn As OracleConnection) As eRetCode
        Dim strList() As String = Nothing
        pODPOraGetDicList = mGetList(objConn, "Select TABLE_NAME From DICTIONARY Order by TABLE_NAME", strList, "", "")
        ' The cache is replaced only on success, so a failed refresh keeps the previous list.
        If pODPOraGetDicList = eRetCode.ok Then pstrOracleDicWord = strList
    End Function
#End Region

#Region "テーブル情報"
    '----------------------------------------------------------------------------
    '　機能：テーブルの項目定義を取得する.
    '　引数：strOwner - [in] オーナー("" = ログインユーザー),  strTable - [in] テーブル名
    '　　　　rFd()    - [out] 項目名, 型, 桁数(精度, 精度なしNUMBERは38, 他はバイト長), 小数桁, Null可
    '　　　　rMsg     - [out] エラーメッセージ
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗(項目なしを含む)
    '----------------------------------------------------------------------------
    Public Function pODPGetTableName2ColumnInfo(objConn As OracleConnection, strOwner As String, strTable As String, ByRef rFd() As pinfFd, ByRef rMsg As String) As eRetCode
        Dim rows As List(Of Object()) = Nothing
        ' COLUMN_ID gives the table's definition order. The owner is upper-cased, but the table
        ' name is bound as given, so it must match the stored case.
        pODPGetTableName2ColumnInfo = mSelect(objConn, "Select COLUMN_NAME, DATA_TYPE, DATA_LENGTH, DATA_PRECISION, DATA_SCALE, NULLABLE From " & mDic("TAB_COLUMNS", strOwner) &
                                              " And TABLE_NAME = :TABLE_NAME Order by COLUMN_ID", rows, rMsg, "テーブルフィールド情報の取得に失敗しました.",
                                              "OWNER", UCase(Trim(strOwner)), "TABLE_NAME", strTable)
        ReDim rFd(Math.Max(rows.Count - 1, 0))
        For i As Integer = 0 To rows.Count - 1
            With rFd(i)
                .FieldName = pIn2String(rows(i)(0), False, "", False)
                .Type = pIn2String(rows(i)(1), False, "", False)
                ' Precision wins when present, NUMBER without one gets 38, and other types use
                ' DATA_LENGTH in bytes. So NUMBER(10,2) gives 10 and 2, plain NUMBER gives 38 and
                ' 0, and VARCHAR2(20 BYTE) gives 20.
                If Not IsNull(rows(i)(3)) Then
                    .LenAll = pIn2Numeric(rows(i)(3))
                ElseIf .Type = "NUMBER" Then
                    .LenAll = 38
                Else
                    .LenAll = pIn2Numeric(rows(i)(2))
                End If
                .LenDecimal = pIn2Numeric(rows(i)(4))
                ' NULLABLE holds Y or N, and any other value is read as not nullable.
                .NullIs = (pIn2String(rows(i)(5), False, "", False) = "Y")
            End With
        Next
    End Function

    '----------------------------------------------------------------------------
    '　機能：テーブルの統計情報(USER_TABLES)を取得する.
    '　引数：strTable - [in] テーブル名,  rInf - [out] 表領域, 行数, ブロック数, 平均行長, サンプル数, 最終分析日, 一時表
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗
    '----------------------------------------------------------------------------
    Public Function pGetTableName2UserTables(objConn As OracleConnection, strTable As String, ByRef rInf As pinfUserTables) As eRetCode
        Dim rows As List(Of Object()) = Nothing
        pGetTableName2UserTables = mSelect(objConn, "Select TABLESPACE_NAME, NUM_ROWS, BLOCKS, AVG_ROW_LEN, SAMPLE_SIZE, LAST_ANALYZED, TEMPORARY From USER_TABLES Where TABLE_NAME = :TABLE_NAME",
                                           rows, "", "", "TABLE_NAME", strTable)
        ' Without a row, rInf is left untouched and failed is returned.
        If pGetTableName2UserTables = eRetCode.failed Then Exit Function
        Dim varRow() As Object = rows(0)
        rInf.TableSpace = pIn2String(varRow(0), False, "", False)
        rInf.RowNum = pIn2Numeric(varRow(1))
        rInf.Block = pIn2Numeric(varRow(2))
        rInf.AvgRowLen = pIn2Numeric(varRow(3))
        rInf.SampleSize = pIn2Numeric(varRow(4))
        ' NULL statistics, as on a table that has never been analyzed, become 0 and Nothing
        ' instead of raising.
        rInf.LastAnaDay = If(IsNull(varRow(5)), Nothing, CDate(varRow(5)))
        rInf.Temporary = (pIn2String(varRow(6), False, "", False) = "Y")
    End Function

    '----------------------------------------------------------------------------
    '　機能：テーブルのレコード件数を取得する(Count(*)).
    '　引数：strTable - [in] テーブル名,  rCount - [out] 件数,  rMsg - [out] エラーメッセージ
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗
    '----------------------------------------------------------------------------
    Public Function pGetTableName2RecordCount(objConn As OracleConnection, strTable As String, ByRef rCount As Double, ByRef rMsg As String) As eRetCode
        Dim rows As List(Of Object()) = Nothing
        ' The table name is concatenated, so an owner-qualified name also works. Count(*) always
        ' returns one row, so failed here means the query itself failed.
        pGetTableName2RecordCount = mSelect(objConn, "Select Count(*) From " & strTable, rows, rMsg, "レコード件数の取得に失敗しました.")
        If pGetTableName2RecordCount = eRetCode.ok Then rCount = pIn2Numeric(rows(0)(0))
    End Function

    '----------------------------------------------------------------------------
    '　機能：テーブルコメントを取得する.  戻値：コメント(なければ "")
    '----------------------------------------------------------------------------
    Public Function pODPGetTableComment(objConn As OracleConnection, strTable As String) As String
        ' "" cannot distinguish a missing comment from a missing table or a failed query.
        Return mGetValue(objConn, "Select COMMENTS From USER_TAB_COMMENTS Where TABLE_NAME = :TABLE_NAME", "TABLE_NAME", strTable)
    End Function

    '----------------------------------------------------------------------------
    '　機能：テーブルコメントを更新する. 失敗時はメッセージを表示する.
    '　戻値：eRetCode.ok = 更新成功, eRetCode.failed = 更新失敗
    '----------------------------------------------------------------------------
    Public Function pODPOraUpDateTableComment(objConn As OracleConnection, strTable As String, strComment As String) As eRetCode
        ' Quotes are doubled so the comment stays one SQL literal: "it's" becomes 'it''s'. The
        ' separator check is off, so a ; inside the comment does not split the statement.
        Return mExecComment(objConn, "COMMENT ON TABLE " & strTable & " IS '" & Replace(strComment, "'", "''") & "'")
    End Function

    '----------------------------------------------------------------------------
    '　機能：項目コメントを更新する(全項目). 失敗した項目で止めてメッセージを表示する.
    '　引数：strTable - [in] テーブル名,  infColumn() - [in] 項目名とコメント
    '　戻値：eRetCode.ok = 更新成功, eRetCode.failed = 更新失敗
    '----------------------------------------------------------------------------
    Public Function pODPOraUpDateColumnComment(objConn As OracleConnection, strTable As String, infColumn() As pinfColumn) As eRetCode
        For Each inf As pinfColumn In infColumn
            ' Stops at the first failure. Comments already set on earlier columns stay set,
            ' because COMMENT is DDL.
            If mExecComment(objConn, "COMMENT ON COLUMN " & strTable & "." & inf.strColumnName & " IS '" & Replace(inf.strComment, "'", "''") & "'") = eRetCode.failed Then
                Return eRetCode.failed
            End If
        Next
        Return eRetCode.ok
    End Function

    '----------------------------------------------------------------------------
    '　機能：インデックスの項目名と型を取得する(項目順).
    '　引数：strIndex - [in] インデックス名,  rName()/rType() - [out] 項目名, 型,  rMsg - [out] エラーメッセージ
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗
    '----------------------------------------------------------------------------
    Public Function pODPGetIndexName2IndexFields(objConn As OracleConnection, strIndex As String, ByRef rName() As String, ByRef rType() As String, ByRef rMsg As String) As eRetCode
        Dim rows As List(Of Object()) = Nothing
        ' The outer join keeps index columns that have no match in USER_TAB_COLUMNS, and their
        ' type comes back as "". COLUMN_POSITION keeps the key order.
        pODPGetIndexName2IndexFields = mSelect(objConn, "Select i.COLUMN_NAME, c.DATA_TYPE From USER_IND_COLUMNS i LEFT OUTER JOIN USER_TAB_COLUMNS c" &
                                               " ON c.TABLE_NAME = i.TABLE_NAME AND c.COLUMN_NAME = i.COLUMN_NAME Where i.INDEX_NAME = :INDEX_NAME Order by i.COLUMN_POSITION",
                                               rows, rMsg, "インデックス情報の取得に失敗しました.", "INDEX_NAME", strIndex)
        ReDim rName(Math.Max(rows.Count - 1, 0))
        ReDim rType(UBound(rName))
        For i As Integer = 0 To rows.Count - 1
            rName(i) = pIn2String(rows(i)(0), False, "", False)
            rType(i) = pIn2String(rows(i)(1), False, "", False)
        Next
    End Function

    '----------------------------------------------------------------------------
    '　機能：オブジェクトのDDLを取得する. 種別は USER_OBJECTS(オーナー付きは ALL_OBJECTS)から求め,
    '　　　　DBMS_METADATA.GET_DDL で取得する. PACKAGE は仕様部と本体を合わせて返す.
    '　引数：strObject - [in] オブジェクト名("オーナー.名前" も可)
    '　戻値：string = DDL(対象外・取得できなければ "")
    '----------------------------------------------------------------------------
    Public Function pODPGetObjectDDL(objConn As OracleConnection, strObject As String) As String
        Dim strName As String = Trim(strObject)
        Dim strOwner As String = ""
        Dim strType As String
        Dim i As Integer = InStr(strName, ".")

        ' The owner part is upper-cased but the name part is not, so "scott.EMP" gives owner SCOTT
        ' and name EMP.
        If i > 0 Then
            strOwner = UCase(Left(strName, i - 1))
            strName = Mid(strName, i + 1)
        End If
        ' PACKAGE は PACKAGE BODY より前に並ぶ
        strType = mGetValue(objConn, "Select OBJECT_TYPE From " & mDic("OBJECTS", strOwner) & " And OBJECT_NAME = :OBJECT_NAME Order by OBJECT_TYPE",
                            "OWNER", strOwner, "OBJECT_NAME", strName)
        ' An empty type means there is no such object or the lookup failed. mGetValue took the
        ' first row of the sorted types.
        If strType = "" Then Return ""
        ' GET_DDL expects underscores instead of spaces, so MATERIALIZED VIEW becomes
        ' MATERIALIZED_VIEW, while DATABASE LINK is named DB_LINK.
        strType = If(strType = "DATABASE LINK", "DB_LINK", Replace(strType, " ", "_"))
        ' The :OWNER argument is added only when there is an owner; otherwise GET_DDL uses the
        ' current schema. The OWNER pair is always passed, and mSelect skips it when :OWNER is
        ' absent from the SQL.
        Return mGetValue(objConn, "Select DBMS_METADATA.GET_DDL(:OBJECT_TYPE, :OBJECT_NAME" & If(strOwner = "", "", ", :OWNER") & ") From DUAL",
                         "OBJECT_TYPE", strType, "OBJECT_NAME", strName, "OWNER", strOwner)
    End Function
#End Region

#Region "管理テーブル ZZ_TABLEINFO_"
    '----------------------------------------------------------------------------
    '　機能：管理テーブル ZZ_TABLEINFO_ がユーザーにあるか確認する.
    '　戻値：eRetCode.ok = ある, eRetCode.failed = ない
    '----------------------------------------------------------------------------
    Public Function pODPOraChkZZTableInfo(objConn As OracleConnection) As eRetCode
        ' Any returned name means the table exists; a failed query also reads as missing.
        Return If(mGetValue(objConn, "Select TABLE_NAME From USER_TABLES Where TABLE_NAME = :TABLE_NAME", "TABLE_NAME", "ZZ_TABLEINFO_") = "", eRetCode.failed, eRetCode.ok)
    End Function

    '----------------------------------------------------------------------------
    '　機能：管理テーブルからテーブルの論理名を取得する.  戻値：論理名(なければ "")
    '----------------------------------------------------------------------------
    Public Function pODPOraGetTableInfotoJPNName(objConn As OracleConnection, strTable As String) As String
        Return mGetValue(objConn, "Select JPN_NAME From ZZ_TABLEINFO_ Where TABLE_NAME = :TABLE_NAME", "TABLE_NAME", strTable)
    End Function

    '----------------------------------------------------------------------------
    '　機能：管理テーブルの論理名を更新する(行がなければ追加). 失敗時はメッセージを表示する.
    '　戻値：eRetCode.ok = 更新成功, eRetCode.failed = 更新失敗
    '----------------------------------------------------------------------------
    Public Function pODPOraUpDateZZTableInfo(objConn As OracleConnection, strTable As String, strJPNName As String) As eRetCode
        ' BindByName lets the INSERT below reuse both parameters even though it lists them in the
        ' other order.
        Dim objCmd As New OracleCommand("Update ZZ_TABLEINFO_ Set JPN_NAME = :JPN_NAME, DATE_UPDATE = SYSDATE Where TABLE_NAME = :TABLE_NAME", objConn)
        Try
            objCmd.BindByName = True
            objCmd.Parameters.Add(New OracleParameter("JPN_NAME", strJPNName))
            objCmd.Parameters.Add(New OracleParameter("TABLE_NAME", strTable))
            ' No updated row means the table has no entry yet, so one is inserted instead. The
            ' insert does not name DATE_UPDATE.
            If objCmd.ExecuteNonQuery() = 0 Then
                objCmd.CommandText = "Insert Into ZZ_TABLEINFO_ (TABLE_NAME, JPN_NAME) Values (:TABLE_NAME, :JPN_NAME)"
                objCmd.ExecuteNonQuery()
            End If
            Return eRetCode.ok
        Catch ex As Exception
            ' Errors are shown in a message box here rather than returned as text.
            MsgBox(mErrMsg("論理名の更新に失敗しました.", ex), MsgBoxStyle.Critical, "確認")
            Return eRetCode.failed
        Finally
            objCmd.Dispose()
        End Try
    End Function
#End Region

#Region "テーブルログ管理"
    '----------------------------------------------------------------------------
    '　機能：テーブルにレコード管理フィールド(13項目)のうち無いものを追加する(ALTER TABLE ADD).
    '　引数：strOwner - [in] オーナー("" = ログインユーザー),  strTable - [in] テーブル名
    '　　　　rMsg     - [out] エラーメッセージ(1行)
    '　戻値：eRetCode.ok = 追加成功(追加なしを含む), eRetCode.failed = 失敗
    '----------------------------------------------------------------------------
    Public Function pODPCreateTableName2LogField(objConn As OracleConnection, strOwner As String, strTable As String, ByRef rMsg As String) As eRetCode
        Dim lstFd As List(Of String) = Nothing
        Dim strAdd As String = ""
        If mGetFieldNames(objConn, strOwner, strTable, lstFd, rMsg) = eRetCode.failed Then Return eRetCode.failed
        For i As Integer = 0 To UBound(mLogFd)
            ' Only missing fields are added, each typed by its position: indexes 0 and 6 are DATE,
            ' 12 is VARCHAR2(1), and all others are VARCHAR2(100). When none are present, the
            ' clause lists all 13.
            If Not lstFd.Contains(mLogFd(i)) Then strAdd &= If(strAdd = "", "", ", ") & mLogFd(i) & If(i = 12, " VARCHAR2(1)", If(i Mod 6 = 0, " DATE", " VARCHAR2(100)"))
        Next
        If strAdd = "" Then Return eRetCode.ok
        ' All missing columns go into a single ALTER TABLE ... ADD (...) statement, and an error
        ' comes back as one line.
        Return pODPExecSql2DDL("ALTER TABLE " & mOwn(strOwner) & strTable & " ADD (" & strAdd & ")", objConn, pinfSys.intRequestTimeOut, rMsg, False, True)
    End Function

    '----------------------------------------------------------------------------
    '　機能：テーブルからレコード管理フィールドを削除する(ALTER TABLE DROP).
    '　　　　更新トリガーは管理フィールドを参照するため, あれば先に削除する.
    '　引数：strTable - [in] テーブル名,  rMsg - [out] エラーメッセージ(1行)
    '　戻値：eRetCode.ok = 削除成功(対象なしを含む), eRetCode.failed = 失敗
    '----------------------------------------------------------------------------
    Public Function pODPDeleteTableName2LogField(objConn As OracleConnection, strTable As String, ByRef rMsg As String) As eRetCode
        Dim lstFd As List(Of String) = Nothing
        Dim strDrop As String
        If mGetFieldNames(objConn, "", strTable, lstFd, rMsg) = eRetCode.failed Then Return eRetCode.failed
        ' Only the management fields the table actually has are dropped, in mLogFd order; if none
        ' are present, the result is ok.
        strDrop = String.Join(", ", mLogFd.Where(Function(s) lstFd.Contains(s)))
        If strDrop = "" Then Return eRetCode.ok
        ' A failed check, whether because there is no trigger or because the query failed, skips
        ' the trigger drop and goes straight to dropping the columns.
        If mChkTrigger(objConn, "", pTRG_HEADER & strTable & pTRG_UPDATE, rMsg) = eRetCode.ok Then
            If pDeleteTableName2LogTrigger(objConn, "", strTable, rMsg) = eRetCode.failed Then Return eRetCode.failed
        End If
        ' Unlike the add path, the table is not owner-qualified here, so this works on the login
        ' user's table.
        Return pODPExecSql2DDL("ALTER TABLE " & strTable & " DROP (" & strDrop & ")", objConn, pinfSys.intRequestTimeOut, rMsg, False, True)
    End Function

    '----------------------------------------------------------------------------
    '　機能：テーブルのトリガー一覧を取得する.
    '　引数：strOwner - [in] オーナー("" = ログインユーザー),  strTable - [in] テーブル名
    '　　　　rTrg()   - [out] トリガー名, イベント,  rMsg - [out] エラーメッセージ
    '　戻値：eRetCode.ok = 取得成功, eRetCode.failed = 取得失敗(トリガーなしを含む)
    '----------------------------------------------------------------------------
    Public Function pGetTableName2TriggerInfo(objConn As OracleConnection, strOwner As String, strTable As String, ByRef rTrg() As pinfTrg, ByRef rMsg As String) As eRetCode
        Dim rows As List(Of Object()) = Nothing
        ' Uses the same USER_/ALL_ switch as the other lists; with zero rows, rTrg still has one
        ' empty element.
        pGetTableName2TriggerInfo = mSelect(objConn, "Select TRIGGER_NAME, TRIGGERING_EVENT From " & mDic("TRIGGERS", strOwner) & " And TABLE_NAME = :TABLE_NAME Order by TRIGGER_NAME",
                                            rows, rMsg, "トリガー情報の取得に失敗しました.", "OWNER", UCase(Trim(strOwner)), "TABLE_NAME", strTable)
        ReDim rTrg(Math.Max(rows.Count - 1, 0))
        For i As Integer = 0 To rows.Count - 1
            rTrg(i).TriggerName = pIn2String(rows(i)(0), False, "", False)
            rTrg(i).TriggerEvent = pIn2String(rows(i)(1), False, "", False)
        Next
    End Function

    '----------------------------------------------------------------------------
    '　機能：更新トリガー TRG_<テーブル>_UPD を作成する. 登録時に TRG_MK*, 登録・更新時に TRG_UP* を設定する.
    '　引数：strOwner - [in] オーナー("" = ログインユーザー),  strTable - [in] テーブル名,  rMsg - [out] エラーメッセージ(1行)
    '　戻値：eRetCode.ok = 作成成功, eRetCode.failed = 作成失敗
    '----------------------------------------------------------------------------
    Public Function pCreateTableName2LogTrigger(objConn As OracleConnection, strOwner As String, strTable As String, ByRef rMsg As String) As eRetCode
        ' Lines are joined with LF, and the statement runs with the separator check off because
        ' the PL/SQL body contains many semicolons.
        Dim strSql As String = "CREATE OR REPLACE TRIGGER " & mOwn(strOwner) & pTRG_HEADER & strTable & pTRG_UPDATE & vbLf &
                               "BEFORE INSERT OR UPDATE ON " & mOwn(strOwner) & strTable & vbLf & "FOR EACH ROW" & vbLf & "BEGIN" & vbLf & "IF INSERTING THEN" & vbLf
        For i As Integer = 0 To 11
            ' i Mod 6 pairs creation field i and update field i+6 with the same value, so fields 0
            ' and 6 both get SYSDATE.
            strSql &= ":NEW." & mLogFd(i) & " := " & mLogVal(i Mod 6) & ";" & vbLf
            ' END IF after the sixth line makes the TRG_MK* assignments run only on INSERT, while
            ' the TRG_UP* assignments after it run on both INSERT and UPDATE.
            If i = 5 Then strSql &= "END IF;" & vbLf
        Next
        Return pODPExecSql2DDL(strSql & "END;", objConn, 0, rMsg, False, True)
    End Function

    '----------------------------------------------------------------------------
    '　機能：更新トリガー TRG_<テーブル>_UPD を削除する.
    '　戻値：eRetCode.ok = 削除成功, eRetCode.failed = 削除失敗(rMsg はエラー1行)
    '----------------------------------------------------------------------------
    Public Function pDeleteTableName2LogTrigger(objConn As OracleConnection, strOwner As String, strTable As String, ByRef rMsg As String) As eRetCode
        Return pODPExecSql2DDL("DROP TRIGGER " & mOwn(strOwner) & pTRG_HEADER & strTable & pTRG_UPDATE, objConn, 0, rMsg, False, True)
    End Function

    '----------------------------------------------------------------------------
    '　機能：履歴トリガー TRG_HIS_<テーブル> があるか確認する.
    '　戻値：eRetCode.ok = ある, eRetCode.failed = ない(または確認失敗)
    '----------------------------------------------------------------------------
    Public Function pODPChkHisLogTrigger(objConn As OracleConnection, strOwner As String, strTable As String, ByRef rMsg As String) As eRetCode
        Return mChkTrigger(objConn, strOwner, pTRG_HISHEADER & strTable, rMsg)
    End Function

    '----------------------------------------------------------------------------
    '　機能：履歴トリガー TRG_HIS_<テーブル> を作成する. 登録・更新・削除の行を履歴テーブル LOG_<テーブル> へ
    '　　　　複写し, TRG_MK* に処理時の情報, CREATE_RECORD_MODE に I(登録)/U(更新)/D(削除) を設定する.
    '　引数：strOwner - [in] 履歴テーブルのオーナー("" = ログインユーザー),  strTable - [in] テーブル名
    '　　　　rMsg     - [out] エラーメッセージ(1行)
    '　戻値：eRetCode.ok = 作成成功, eRetCode.failed = 作成失敗
    '----------------------------------------------------------------------------
    Public Function pODPCreateLogHisTrigger(objConn As OracleConnection, strOwner As String, strTable As String, ByRef rMsg As String) As eRetCode
        Dim lstFd As List(Of String) = Nothing
        Dim strIf() As String = {"IF DELETING THEN", "ELSIF INSERTING THEN", "ELSE"}
        Dim strMode() As String = {"D", "I", "U"}
        Dim strCols As String
        Dim strSql As String

        ' Fields are read from the login user's table, while strOwner qualifies only the LOG_
        ' table.
        If mGetFieldNames(objConn, "", strTable, lstFd, rMsg) = eRetCode.failed Then Return eRetCode.failed
        ' 管理フィールドは複写せず, 履歴の作成情報を入れる
        lstFd = lstFd.Where(Function(s) Array.IndexOf(mLogFd, s) < 0).ToList()
        ' The column order is the table fields, then the six creation fields, then the mode, and
        ' the VALUES list below must follow the same order. For a table with columns A and B, this
        ' gives A, B, the six TRG_MK* names, then CREATE_RECORD_MODE.
        strCols = String.Join(",", lstFd.Concat(mLogFd.Take(6)).Concat({pFD_CREATE_RECORD_MODE}))
        strSql = "CREATE OR REPLACE TRIGGER " & pTRG_HISHEADER & strTable & vbLf & "AFTER INSERT OR UPDATE OR DELETE ON " & strTable & vbLf &
                 "FOR EACH ROW" & vbLf & "BEGIN" & vbLf
        For i As Integer = 0 To 2
            ' DELETE uses :OLD because :NEW holds no values for a deleted row. INSERT and the ELSE
            ' (update) branch copy the new values.
            Dim strPre As String = If(i = 0, ":OLD.", ":NEW.")
            ' VALUES holds the :OLD. or :NEW. fields, then the six session expressions of mLogVal,
            ' then the quoted mode letter. For a delete on A and B: :OLD.A,:OLD.B,SYSDATE,...,'D'.
            strSql &= strIf(i) & vbLf & "INSERT INTO " & mOwn(strOwner) & pLOG_HEADER & strTable & " (" & strCols & ")" & vbLf &
                      "VALUES (" & String.Join(",", lstFd.Select(Function(s) strPre & s).Concat(mLogVal).Concat({"'" & strMode(i) & "'"})) & ");" & vbLf
        Next
        ' The loop emits the IF, ELSIF and ELSE branches, so a single END IF closes them all.
        Return pODPExecSql2DDL(strSql & "END IF;" & vbLf & "END;", objConn, 0, rMsg, False, True)
    End Function
#End Region

#Region "共通処理"
    '----------------------------------------------------------------------------
    '　機能：バインド変数付きの SELECT を実行し, 全行を取得する.
    '　引数：strSql  - [in] SELECT文(:名前 で値を参照)
    '　　　　rRows   - [out] 行(列値の配列)の一覧
    '　　　　rMsg    - [out] エラーメッセージ(失敗時のみ),  strErr - [in] その見出し
    '　　　　varBind - [in] 名前, 値, 名前, 値 ... (SQLに出てこない名前は渡さない)
    '　戻値：eRetCode.ok = 1行以上, eRetCode.failed = 0行または失敗
    '----------------------------------------------------------------------------
    Private Function mSelect(objConn As OracleConnection, strSql As String, ByRef rRows As List(Of Object()), ByRef rMsg As String, strErr As String,
                             ParamArray varBind() As Object) As eRetCode
        Dim objCmd As New OracleCommand(strSql, objConn)
        Dim objRec As OracleDataReader
        Dim i As Integer
        ' rRows is created before the Try, so callers always get a list, even after a failure, and
        ' can read Count without checking for Nothing.
        rRows = New List(Of Object())
        Try
            objCmd.BindByName = True
            ' Arguments come as name-value pairs. With none, UBound is -1 and the loop does not
            ' run.
            For i = 0 To UBound(varBind) - 1 Step 2
                ' A pair is bound only if :NAME appears in the upper-cased SQL, so one argument
                ' list serves both the USER_ and ALL_ forms of a query. Names must be given in
                ' upper case, since only the SQL is upper-cased.
                If InStr(UCase(strSql), ":" & varBind(i)) > 0 Then objCmd.Parameters.Add(New OracleParameter(varBind(i), varBind(i + 1)))
            Next
            objRec = objCmd.ExecuteReader()
            Do While objRec.Read()
                ' Each row is copied into its own array. NULL columns arrive as DBNull.Value,
                ' which is why callers read them through pIn2String, pIn2Numeric or IsNull.
                Dim varRow(objRec.FieldCount - 1) As Object
                For i = 0 To objRec.FieldCount - 1
                    varRow(i) = objRec.GetValue(i)
                Next
                rRows.Add(varRow)
            Loop
            objRec.Close()
        Catch ex As Exception
            ' rMsg is set only here, on an exception; zero rows leave it unchanged.
            rMsg = mErrMsg(strErr, ex)
            Return eRetCode.failed
        Finally
            objCmd.Dispose()
        End Try
        ' Zero rows and errors both give failed, and callers tell them apart by rMsg.
        Return If(rRows.Count > 0, eRetCode.ok, eRetCode.failed)
    End Function

    ''' <summary>先頭行・先頭列の値を文字列で返す. 0行やエラーは "".</summary>
    Private Function mGetValue(objConn As OracleConnection, strSql As String, ParamArray varBind() As Object) As String
        Dim rows As List(Of Object()) = Nothing
        If mSelect(objConn, strSql, rows, "", "", varBind) = eRetCode.failed Then Return ""
        ' Also returns "" when the first value is NULL.
        Return pIn2String(rows(0)(0), False, "", False)
    End Function

    ''' <summary>先頭列の値を一覧で返す. 0行なら要素1つ(Nothing)の配列.</summary>
    Private Function mGetList(objConn As OracleConnection, strSql As String, ByRef rList() As String, ByRef rMsg As String, strErr As String,
                              ParamArray varBind() As Object) As eRetCode
        Dim rows As List(Of Object()) = Nothing
        mGetList = mSelect(objConn, strSql, rows, rMsg, strErr, varBind)
        ' The array is filled whatever the result, so callers must read the return code before the
        ' contents.
        ReDim rList(Math.Max(rows.Count - 1, 0))
        For i As Integer = 0 To rows.Count - 1
            rList(i) = pIn2String(rows(i)(0), False, "", False)
        Next
    End Function

    ''' <summary>テーブルの項目名一覧. 項目が取れなければ failed とメッセージ.</summary>
    Private Function mGetFieldNames(objConn As OracleConnection, strOwner As String, strTable As String, ByRef rNames As List(Of String), ByRef rMsg As String) As eRetCode
        Dim infFd() As pinfFd = Nothing
        Dim strErr As String = ""
        mGetFieldNames = pODPGetTableName2ColumnInfo(objConn, strOwner, strTable, infFd, strErr)
        ' rNames is built even on failure, and then holds one Nothing entry from the placeholder
        ' element; callers stop on failed before using it.
        rNames = infFd.Select(Function(f) f.FieldName).ToList()
        If mGetFieldNames = eRetCode.failed Then rMsg = If(strErr = "", "テーブルの項目が取得できませんでした." & strTable, strErr)
    End Function

    ''' <summary>トリガーがあるか(ok = ある).</summary>
    Private Function mChkTrigger(objConn As OracleConnection, strOwner As String, strTrigger As String, ByRef rMsg As String) As eRetCode
        Dim strList() As String = Nothing
        ' The trigger name is upper-cased to match the dictionary. The owner pair is bound only in
        ' the ALL_TRIGGERS form.
        Return mGetList(objConn, "Select TRIGGER_NAME From " & mDic("TRIGGERS", strOwner) & " And TRIGGER_NAME = :TRIGGER_NAME", strList, rMsg,
                        "トリガー情報の取得に失敗しました.", "OWNER", UCase(Trim(strOwner)), "TRIGGER_NAME", UCase(strTrigger))
    End Function

    ''' <summary>COMMENT ON を実行し, 失敗時はメッセージを表示する.</summary>
    Private Function mExecComment(objConn As OracleConnection, strSql As String) As eRetCode
        Dim strMsg As String = ""
        ' The statement runs unsplit with one-line errors, so strMsg holds only the Oracle message
        ' shown in the box.
        mExecComment = pODPExecSql2DDL(strSql, objConn, 0, strMsg, False, True)
        If mExecComment = eRetCode.failed Then MsgBox("コメントの更新に失敗しました." & vbCrLf & " " & strMsg & vbCrLf & "のエラーがありました.", MsgBoxStyle.Critical, "確認")
    End Function

    ''' <summary>
    ''' ディクショナリの From 句: オーナーなしは USER_ビュー, ありは ALL_ビュー(OWNER = :OWNER).
    ''' 続けて " And 条件" を付ける.
    ''' </summary>
    Private Function mDic(strView As String, strOwner As String) As String
        ' Where 1 = 1 lets every caller append " And ..." in the same way; ("TABLES", "") gives
        ' "USER_TABLES Where 1 = 1".
        Return If(IsNull(strOwner, True), "USER_" & strView & " Where 1 = 1", "ALL_" & strView & " Where OWNER = :OWNER")
    End Function

    ''' <summary>オーナー修飾 "オーナー." (オーナーなしは "").</summary>
    Private Function mOwn(strOwner As String) As String
        ' Trims but keeps the case, so " scott " gives "scott.", which Oracle reads the same as
        ' SCOTT for unquoted names.
        Return If(IsNull(strOwner, True), "", Trim(strOwner) & ".")
    End Function

    Private Function mErrMsg(strTitle As String, ex As Exception) As String
        ' The message is laid out as the heading, then the exception text indented by one space,
        ' then a closing phrase on its own line.
        Return strTitle & vbCrLf & " " & ex.Message & vbCrLf & "のエラーがありました."
    End Function
#End Region

End Module
