' Runs a SQL text against an Oracle connection through the managed ODP.NET provider and shows the
' result in a DataGridView, recording each result column's name, type label and 1-based position
' in a list. There are two routes. pODPExecSql2Select reads rows one by one with a data reader and
' writes the cells itself. pODPExecSql2SelectDataSet fills a DataTable through a data adapter,
' binds it to the grid and hands the adapter back. Both routes reset the grid with pGridIni, strip
' semicolons, can wrap the text in EXPLAIN PLAN FOR and then read the DBMS_XPLAN output, and turn
' an Oracle error into a message plus a position in the SQL; pODPTheradExecute runs the DataTable
' route from the pinfP fields.
Imports System.Data
Imports Oracle.ManagedDataAccess.Client
Imports System

Public Class clsOracleODPSelect
    Dim mOraConn As OracleConnection
    Dim objGrid As DataGridView
    ''' <summary>
    ''' Receives the adapter created by pODPExecSql2SelectDataSet, because pODPTheradExecute passes
    ''' it ByRef; after a run it holds the adapter that filled the grid.
    ''' </summary>
    Dim mOraAdpter As OracleDataAdapter
    ''' <summary>
    ''' Inputs for pODPTheradExecute. They must be filled in before it runs, and its retBol field
    ''' receives the Boolean result.
    ''' </summary>
    Public pinfP As pinfThreadParam
    ''' <summary>
    ''' Replaced with a new list of minfColumn entries by each pODPTheradExecute run.
    ''' </summary>
    Public pInfColmn As Collections.ArrayList
    Public pThreadingStart As Boolean = False

    ''' <summary>
    ''' Takes no arguments, so it fits a ThreadStart delegate. It reads everything from pinfP and
    ''' writes the result to pinfP.retBol; because pinfP is a field, the With block assigns into the
    ''' stored structure, not a copy. pThreadingStart is True while the call runs.
    ''' </summary>
    Public Sub pODPTheradExecute()

        pThreadingStart = True

        With pinfP
            .retBol = pODPExecSql2SelectDataSet(.Sql, .OraConn, .objGrid, mOraAdpter, .intMaxRowNum, .bolPutExplainPlan, pInfColmn)
        End With

        pThreadingStart = False
    End Sub
    Public Structure pinfThreadParam
        Public Sql As String
        Public OraConn As OracleConnection
        Public objGrid As DataGridView
        Public intMaxRowNum As Integer
        Public bolPutExplainPlan As Boolean
        Public retBol As Boolean
    End Structure
    ''' <summary>
    ''' Reader-based route that writes each row into the grid cells directly, so a row limit, a
    ''' confirmation prompt or a stop request can end the read midway. Errors appear in message
    ''' boxes rather than being returned; the Oracle error box depends on bolMessagePut. rinfErrPos
    ''' receives the 1-based position in the SQL of the name quoted in the first Oracle error.
    ''' rInfColmn gets one entry per column only when at least one row comes back.
    ''' </summary>
    Public Sub pODPExecSql2Select(ByVal Sql As String _
                            , ByVal objConn As OracleConnection _
                            , ByRef objGrid As DataGridView _
                            , Optional ByRef rInfColmn As ArrayList = Nothing _
                            , Optional ByRef rinfErrPos As Integer = 0 _
                            , Optional lngMaxRowNo As Long = 1000 _
                            , Optional bolPutExplainPlan As Boolean = False _
                            , Optional bolMessagePut As Boolean = True _
                            )

        Dim ret As eRetCode = eRetCode.failed
        Dim objOraCmd As New OracleCommand
        Dim objOraRead As OracleDataReader = Nothing
        Dim objData As Object
        Dim strErrMsg As String = ""
        Dim strWk As String
        Dim intLoop As Integer = 0
        Dim intRecCount As Integer = 0
        Dim bolMsgChk As Boolean = False
        Dim intErrPos As Integer
        Dim intMaxLen As Integer = 0
        Dim strErrMsg2 As String = ""
        Dim sw As New Stopwatch
        Dim Tspn As TimeSpan = New TimeSpan
        Dim infColumn As New minfColumn


        ' Switches to the wait cursor only if the default cursor is showing; the cursor goes back
        ' to default at the end.
        If Cursor.Current = Cursors.Default Then
            Cursor.Current = Cursors.WaitCursor
        End If
        ' Cleared first so that a stop request left over from an earlier run does not end this
        ' one.
        basOracleODP.pSelectSQLExecuteStop = False

        pControlRedrawOff(objGrid)

        'VIEWの情報　かつ　内容表示ならば、最大LEG数より、Long型　BufferSizeをセットする
        If InStr(UCase(Sql), "_VIEWS") > 0 Then
            ' For any SQL mentioning _VIEWS, the longest view text in DBA_VIEWS sizes the LONG
            ' fetch buffer so that view text is not cut short. On failure intMaxLen becomes -1,
            ' which asks the provider to fetch whole LONG values; without the lookup it stays 0.
            Try
                objOraCmd.Connection = objConn
                objOraCmd.CommandText = "SELECT MAX(TEXT_LENGTH) AS MAXLEN FROM DBA_VIEWS"
                objOraRead = objOraCmd.ExecuteReader
                If objOraRead.Read = True Then
                    intMaxLen = pIn2Numeric(objOraRead.Item("MAXLEN"))
                End If
                objOraRead.Close()
                objOraRead.Dispose()

            Catch ex As Exception
                intMaxLen = -1
                MsgBox("(e01)" & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.Information, "確認")
            End Try
        End If
        '実行計画を取得する場合、「explain plan for xxx」とする
        If bolPutExplainPlan = True Then
            If InStr(UCase(Sql), "EXPLAIN PLAN FOR") = 0 Then
                ' The prefix is added only once, so text that already contains EXPLAIN PLAN FOR is
                ' left as it is. The statement fills PLAN_TABLE, which the display query below
                ' then reads.
                Sql = "EXPLAIN PLAN FOR" & ControlChars.NewLine & Sql
            End If
        End If

        'gridをイニシャル
        pGridIni(objGrid)

        'セミコロンがあれば、削除する
        If InStr(Sql, ";") > 0 Then
            ' Every semicolon is removed wherever it stands, because a statement sent through
            ' OracleCommand must not end with one.
            Sql = Replace(Sql, ";", "")
        End If

        ' Times only the span until the reader is open, not the row loop.
        sw.Start()

        objOraCmd.Connection = objConn
        objOraCmd.CommandTimeout = pinfSys.intRequestTimeOut
        objOraCmd.CommandType = CommandType.Text
        objOraCmd.CommandText = Sql
        '最大LONG長さをセット
        objOraCmd.InitialLONGFetchSize = intMaxLen

        Try
            strErrMsg = ""
            If bolPutExplainPlan = True Then
                ' The EXPLAIN statement returns no rows, so it runs as a non-query. The same
                ' command is then pointed at DBMS_XPLAN.DISPLAY, and Sql keeps that text for the
                ' footer rows and for the error position.
                objOraCmd.ExecuteNonQuery()
                Sql = "SELECT PLAN_TABLE_OUTPUT FROM TABLE(DBMS_XPLAN.DISPLAY('PLAN_TABLE',NULL,'SERIAL'))"
                objOraCmd.CommandText = Sql
            End If
            objOraRead = objOraCmd.ExecuteReader()

            'カウンターストップ
            sw.Stop()
            'カウンター時間をセット
            Tspn = sw.Elapsed

            Do While objOraRead.Read = True
                intRecCount = intRecCount + 1
                ' Columns are built only when the first row arrives, so a query that returns no
                ' rows leaves the grid without columns and leaves rInfColmn unchanged.
                If intRecCount = 1 Then
                    'ヘッダーの作成
                    For intLoop = 0 To objOraRead.FieldCount - 1
                        'レイアウトを作成
                        infColumn.strColumnName = objOraRead.GetName(intLoop).ToString
                        'インスタンスは、c#のため小文字にしておく
                        infColumn.strType = getTypeJPN(objOraRead.GetFieldType(intLoop).Name.ToString)
                        infColumn.intNum = intLoop + 1
                        ' rInfColmn defaults to Nothing, and a new list is made when the caller
                        ' passes none. infColumn is a structure, so each Add stores a copy, and
                        ' reusing the variable does not change entries already added.
                        If rInfColmn Is Nothing Then rInfColmn = New ArrayList
                        rInfColmn.Add(infColumn)

                        objGrid.Columns.Add("COL_" & intLoop.ToString, objOraRead.GetName(intLoop).ToString)
                        ' Matches on the lowercased .NET type name of the field; for example,
                        ' Decimal becomes decimal and takes the right-aligned numeric style.
                        Select Case objOraRead.GetFieldType(intLoop).Name.ToLower
                            Case "number", "dec", "numeic", "float", "real", "double precision", "pls_integer", "simple_integer", "decimal"
                                'rightAlign
                                objGrid.Columns(intLoop).DefaultCellStyle.Format = "#.0"
                                objGrid.Columns(intLoop).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Case "date"
                                objGrid.Columns(intLoop).DefaultCellStyle.Format = "'yyyy/MM/dd hh:mm:ss'"
                                objGrid.Columns(intLoop).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                            Case Else
                                '値型以外、左詰めとする
                                objGrid.Columns(intLoop).DefaultCellStyle.Format = 1
                                objGrid.Columns(intLoop).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        End Select

                    Next

                End If

                ' Grows the grid by one row per record read. The grid has no DataSource here, so
                ' it is unbound and RowCount can be set.
                objGrid.RowCount = intRecCount
                For intLoop = 0 To objOraRead.FieldCount - 1
                    Try
                        ' DBNull is shown as the text (null), the same text pGridIni sets as the
                        ' grid's null display.
                        If objOraRead.IsDBNull(intLoop) = True Then
                            objGrid.Item(intLoop, intRecCount - 1).Value = "(null)"
                        Else
                            If objOraRead.GetFieldType(intLoop).Name.ToLower = "string" Then
                                objGrid.Item(intLoop, intRecCount - 1).Value = Trim(objOraRead.Item(intLoop).ToString)
                            Else
                                objGrid.Item(intLoop, intRecCount - 1).Value = Trim(objOraRead.Item(intLoop).ToString)
                            End If
                        End If
                        '[実行計画]　COST　が大きいcellを警告色にする
                        If bolPutExplainPlan = True Then
                            ' In plan mode, any cell whose text contains ACCESS FULL after its
                            ' first character is coloured red.
                            If InStr(Trim(objOraRead.Item(intLoop).ToString), "ACCESS FULL") > 1 Then
                                objGrid.Item(intLoop, intRecCount - 1).Style.BackColor = Color.Red
                            End If
                        End If

                    Catch ex As Exception
                        ' A failure in one cell shows a message box and the loop moves on to the
                        ' next column, so one bad value does not end the read.
                        MsgBox("(e02)" & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.Information, "確認")
                    End Try
                Next

                ' An lngMaxRowNo of 0 means no hard limit. Once the count passes
                ' pinfSys.intChkRecCount, the user is asked once, tracked by bolMsgChk, whether to
                ' go on; No is the default button, and answering No stops the read.
                If lngMaxRowNo = 0 Then
                    '上限
                    If intRecCount > pinfSys.intChkRecCount Then
                        If bolMsgChk = False Then
                            bolMsgChk = True
                            strErrMsg = "出力が" & Format(pinfSys.intChkRecCount, "#,##0") & "件を超えました."
                            strErrMsg = strErrMsg & ControlChars.NewLine & "このまま、出力しますか?"
                            pRetMsgBox = MsgBox(strErrMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "確認")
                            If pRetMsgBox = MsgBoxResult.No Then
                                strErrMsg = "出力を、中止しました."
                                Exit Do
                            End If
                        End If
                    End If
                    Debug.Print(intRecCount)
                Else
                    ' Checked after the row is written. With lngMaxRowNo 1000, the 1000th row is
                    ' shown and then the loop ends, leaving exactly 1000 rows.
                    If intRecCount >= lngMaxRowNo Then
                        strErrMsg = "出力を制限しました."
                        Exit Do
                    End If
                End If

                ' Application.DoEvents lets pending UI events run during a long read, including
                ' anything that sets the stop flag checked next.
                If (intRecCount Mod 100) <> 0 Then
                    Application.DoEvents()
                End If
                ' The flag is cleared as it is honoured, so the next run starts fresh.
                If basOracleODP.pSelectSQLExecuteStop = True Then
                    basOracleODP.pSelectSQLExecuteStop = False
                    Exit Do
                End If
            Loop
            ret = eRetCode.ok

            If bolPutExplainPlan = True Then
                If objGrid.ColumnCount > 0 Then
                    'レコードを追加
                    objGrid.RowCount = objGrid.RowCount + 5
                    objGrid.Item(0, objGrid.RowCount - 5).Value = "■実行計画は、下記の手順で処理"
                    objGrid.Item(0, objGrid.RowCount - 4).Value = "1.Select文の前方に、EXPLAIN PLAN FOR を付与"
                    objGrid.Item(0, objGrid.RowCount - 3).Value = "2.SQL文を実行"
                    objGrid.Item(0, objGrid.RowCount - 2).Value = "3.下記、SQL文を実行し、内容を出力"
                    objGrid.Item(0, objGrid.RowCount - 1).Value = " " & Sql
                    objGrid.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                End If
            Else
                'EditOnF2に戻す
                objGrid.EditMode = DataGridViewEditMode.EditOnF2
            End If
            objOraRead.Close()

            'オートサイズ
            Dim gs As System.Drawing.Graphics = objGrid.CreateGraphics()
            ' Caps each column at the width of 20 letter w in the grid font. For example, if w
            ' measures 9 pixels, columns wider than 180 pixels are cut to 180.
            Dim intMaxPix As Integer = gs.MeasureString("w", objGrid.Font).Width * 20
            gs.Dispose()

            For Each objCol As DataGridViewColumn In objGrid.Columns
                If objCol.Width > intMaxPix Then
                    objCol.Width = intMaxPix
                End If
            Next
        Catch ex As OracleException
            Dim oraErr As OracleErrorCollection = Nothing
            Dim orEr As OracleError = Nothing
            Dim intWk As Integer = 0
            Dim intCnt As Integer = 0
            Dim strClmName As String = ""

            oraErr = ex.Errors
            strErrMsg = "SQL実行に失敗しました."
            ' Only the first error's message is searched for a quoted name, while all the messages
            ' are joined into strErrMsg.
            strWk = oraErr(0).Message
            For intWk = 0 To oraErr.Count - 1
                strErrMsg = strErrMsg & ControlChars.NewLine & " " & oraErr.Item(intWk).Message
            Next
            strErrMsg = strErrMsg & ControlChars.NewLine & "のエラーがありました."
            ' Oracle often quotes the offending identifier, as in ORA-00904 "COLX": invalid
            ' identifier. Its 1-based position in the uppercased SQL goes to rinfErrPos, or 0 if
            ' it is absent. Sql may still carry the EXPLAIN PLAN FOR prefix here, which shifts the
            ' position.
            intErrPos = InStr(strWk, """")
            If intErrPos > 0 Then
                intCnt = InStr(intErrPos + 1, strWk, """")
                ' Takes the text after the first double quote, up to just before the closing
                ' one. Example: quotes at 12 and 20 give Mid(strWk, 13, 7),
                ' which is characters 13 to 19.
                If intCnt > intErrPos Then
                    strClmName = Mid(strWk, intErrPos + 1, intCnt - 1 - intErrPos)
                    rinfErrPos = InStr(UCase(Sql), UCase(strClmName))
                End If
            End If
            If bolMessagePut Then
                MsgBox(strErrMsg, MsgBoxStyle.Critical Or MsgBoxStyle.Information, "確認")
            End If

        Finally
            ' Closes the reader if the loop ended early or an error came before the Close above.
            If objOraRead IsNot Nothing AndAlso Not objOraRead.IsClosed Then objOraRead.Close()
            objOraCmd.Dispose()
        End Try
        Call pControlRedrawOn(objGrid)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' DataTable route that fills a table through an OracleDataAdapter, binds it to the grid and
    ''' returns True on success. Nothing goes to message boxes: the Oracle error text goes to rMsg,
    ''' the 0-based position of the quoted name to rInStPt, and the elapsed time text to rTime.
    ''' objOraAdpter receives the adapter that filled the grid.
    ''' </summary>
    Public Function pODPExecSql2SelectDataSet(ByVal Sql As String _
                            , ByVal objConn As OracleConnection _
                            , ByRef objGrid As DataGridView _
                            , ByRef objOraAdpter As OracleDataAdapter _
                            , Optional ByVal intMaxRowNum As Integer = 0 _
                            , Optional ByVal bolPutExplainPlan As Boolean = False _
                            , Optional ByRef rInfColumn As ArrayList = Nothing _
                            , Optional ByRef rTime As String = "" _
                            , Optional ByRef rErr As Boolean = False _
                            , Optional ByRef rMsg As String = "" _
                            , Optional ByRef rInStPt As Integer = 0 _
                            ) As Boolean

        Dim bolRet As Boolean = False

        Dim objOraCmd As New OracleCommand
        Dim objOraRead As OracleDataReader = Nothing
        Dim strWk As String
        Dim intLoop As Integer = 0
        Dim intRecCount As Integer = 0
        Dim intErrPos As Integer
        Dim intMaxLen As Integer = 0
        Dim strErrMsg2 As String = ""
        Dim sw As New Stopwatch
        Dim Tspn As TimeSpan = New TimeSpan
        Dim objDtb As New DataTable
        Dim infColumn As New minfColumn
        Dim strTypeChk As String = ""

        Cursor.Current = Cursors.WaitCursor
        pControlRedrawOff(objGrid)
        'gridをイニシャル
        pGridIni(objGrid)
        ' The column list is replaced on every call, even when the query fails, so callers never
        ' see the columns of an earlier run.
        rInfColumn = New ArrayList

        'VIEWの情報　かつ　内容表示ならば、最大LEG数より、Long型　BufferSizeをセットする
        If InStr(UCase(Sql), "_VIEWS") > 0 Then
            ' Same LONG sizing lookup as in pODPExecSql2Select, but a failure is ignored without a
            ' message and intMaxLen stays 0.
            Try
                objOraCmd.Connection = objConn
                objOraCmd.CommandText = "SELECT MAX(TEXT_LENGTH) AS MAXLEN FROM DBA_VIEWS"
                objOraRead = objOraCmd.ExecuteReader
                If objOraRead.Read = True Then
                    intMaxLen = pIn2Numeric(objOraRead.Item("MAXLEN"))
                End If
                objOraRead.Close()
                objOraRead.Dispose()

            Catch ex As Exception
            End Try
        End If
        '実行計画を取得する場合、「explain plan for xxx」とする
        If bolPutExplainPlan = True Then
            If InStr(UCase(Sql), "EXPLAIN PLAN FOR") = 0 Then
                Sql = "EXPLAIN PLAN FOR" & ControlChars.NewLine & Sql
            End If
        End If

        'セミコロンがあれば、削除する
        If InStr(Sql, ";") > 0 Then
            Sql = Replace(Sql, ";", "")
        End If

        sw.Start()

        rMsg = ""
        Try
            ' A new adapter is made on every call, replacing the one the caller passed in.
            objOraAdpter = New OracleDataAdapter(Sql, objConn)
            ' An intMaxRowNum of 0 fills every row. Otherwise Fill(0, n, table) loads at most n
            ' rows from the start; for example, 500 gives rows 1 to 500.
            If intMaxRowNum = 0 Then
                objOraAdpter.Fill(objDtb)
            Else
                objOraAdpter.Fill(0, intMaxRowNum, objDtb)
            End If
            ' Binding generates the grid columns from the table, which is why the loop below runs
            ' only when columns exist; the EXPLAIN statement yields none.
            objGrid.DataSource = objDtb

            If objGrid.ColumnCount > 0 Then
                For intLoop = 0 To objDtb.Columns.Count - 1
                    ' The full type name is lowercased and the system. prefix dropped; for
                    ' example, System.Decimal gives decimal and System.Int16 gives int16.
                    strTypeChk = objDtb.Columns(intLoop).DataType.ToString.ToLower
                    If strTypeChk.IndexOf("system.") > -1 Then
                        strTypeChk = strTypeChk.Replace("system.", "")
                    End If
                    'レイアウトを作成
                    infColumn.strColumnName = objDtb.Columns(intLoop).ColumnName.ToString
                    'インスタンスは、c#のため小文字にしておく
                    infColumn.strType = getTypeJPN(strTypeChk)
                    infColumn.intNum = intLoop + 1
                    rInfColumn.Add(infColumn)

                    Select Case strTypeChk
                        Case "number", "dec", "numeic", "float", "real", "double precision", "pls_integer", "simple_integer", "decimal", "int16", "single"
                            'rightAlign
                            objGrid.Columns(intLoop).DefaultCellStyle.Format = pDATAGRIDVIEW_FORMAT_NUMBER
                            objGrid.Columns(intLoop).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Case "date", "datetime"
                            objGrid.Columns(intLoop).DefaultCellStyle.Format = pDATAGRIDVIEW_DATE
                            objGrid.Columns(intLoop).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        Case Else
                            '値型以外、左詰めとする
                            objGrid.Columns(intLoop).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    End Select

                    ' Each column is sized to its content and then capped at 200 pixels.
                    objGrid.AutoResizeColumn(intLoop, DataGridViewAutoSizeColumnMode.AllCells)
                    If objGrid.Columns(intLoop).Width > 200 Then
                        objGrid.Columns(intLoop).Width = 200
                    End If
                Next

            End If

            'カウンターストップ
            sw.Stop()
            'カウンター時間をセット
            Tspn = sw.Elapsed

            ' In plan mode the method calls itself once with the display query and default
            ' arguments, so the inner call runs in normal mode. It resets the grid and rInfColumn
            ' again, replaces objOraAdpter, and fills all of them with the plan lines; its result
            ' becomes this call's result.
            If bolPutExplainPlan = True Then
                '「SELECT PLAN_TABLE_OUTPUT  FROM table(dbms_xplan.display())」 で実行計画の結果を出力する
                Sql = "SELECT PLAN_TABLE_OUTPUT FROM TABLE(DBMS_XPLAN.DISPLAY('PLAN_TABLE',NULL,'SERIAL'))"
                bolRet = pODPExecSql2SelectDataSet(Sql, objConn, objGrid, objOraAdpter, , , rInfColumn, , , rMsg, rInStPt)
                If bolRet Then
                    pDataGridViewAutoFit(objGrid, True)
                    objGrid.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                End If
            Else
                ' The builder derives insert, update and delete commands for the adapter from its
                ' select text, so changes to the bound table can be written back through
                ' objOraAdpter.
                Dim oraCmdBld As New OracleCommandBuilder
                oraCmdBld.DataAdapter = objOraAdpter

                'EditOnF2に戻す
                objGrid.EditMode = DataGridViewEditMode.EditOnF2

            End If
            ' In plan mode bolRet already holds the inner call's result and is left as it is.
            If bolPutExplainPlan = False Then bolRet = True
        Catch ex As OracleException
            Dim oraErr As OracleErrorCollection = Nothing
            Dim orEr As OracleError = Nothing
            Dim intWk As Integer = 0
            Dim intCnt As Integer = 0
            Dim strClmName As String = ""

            oraErr = ex.Errors
            rMsg = "SQL実行に失敗しました."
            strWk = oraErr(0).Message
            For intWk = 0 To oraErr.Count - 1
                rMsg = rMsg & ControlChars.NewLine & " " & oraErr.Item(intWk).Message
            Next
            rMsg = rMsg & ControlChars.NewLine & "のエラーがありました."
            intErrPos = InStr(strWk, """")
            If intErrPos > 0 Then
                intCnt = InStr(intErrPos + 1, strWk, """")
                If intCnt > intErrPos Then
                    strClmName = Mid(strWk, intErrPos + 1, intCnt - 1 - intErrPos)
                    ' Unlike rinfErrPos in pODPExecSql2Select, this position is 0-based: a name
                    ' found at character 8 gives 7, and a name that is not found gives -1.
                    rInStPt = InStr(UCase(Sql), UCase(strClmName)) - 1
                End If
            End If
            bolRet = False

        Catch ex As Exception
            ' Other exceptions give an rMsg with a single message and leave rInStPt unchanged.
            rMsg = "SQL実行に失敗しました."
            rMsg = rMsg & ControlChars.NewLine & " " & ex.Message
            rMsg = rMsg & ControlChars.NewLine & "のエラーがありました."
            bolRet = False

        Finally
            objOraCmd.Dispose()
        End Try
        Cursor.Current = Cursors.Default

        ' Tspn covers the fill and the column setup up to the stop; for example, 2.345 seconds
        ' gives 2秒345ミリ秒. If an exception came first, Tspn stays zero and the text reads 0秒0ミリ秒.
        rTime = Int(Tspn.TotalSeconds) & "秒" & Tspn.Milliseconds & "ミリ秒"

        pControlRedrawOn(objGrid)

        Return bolRet
    End Function

    ''' <summary>
    ''' One result column: its name, the type label from getTypeJPN and its 1-based position. Being
    ''' a structure, each Add to an ArrayList boxes a copy, so the loops can reuse one variable.
    ''' </summary>
    Private Structure minfColumn
        Public strColumnName As String
        Public strType As String
        Public strValue As String
        Public intNum As Integer
    End Structure
    ''' <summary>
    ''' Lowercases a type name, drops any system. prefix and maps decimal, string and datetime to
    ''' Japanese labels. Other names come back lowercased; for example, System.Int32 gives int32.
    ''' </summary>
    Private Function getTypeJPN(strType As String) As String
        Dim strRet As String = strType.ToLower
        If strRet.IndexOf("system.") > -1 Then
            strRet = strRet.Replace("system.", "")
        End If
        Select Case strRet.ToLower
            Case "decimal"
                strRet = "数値"
            Case "string"
                strRet = "文字"
            Case "datetime"
                strRet = "日付/時間"
            Case Else
        End Select
        Return strRet
    End Function
    ''' <summary>
    ''' gridにselect文で取得した内容を表示のため初期化
    ''' </summary>
    ''' <param name="objGrid"></param>
    Public Sub pGridIni(ByRef objGrid As DataGridView)
        Try
            '新しい行に変更可
            objGrid.AllowUserToAddRows = False
            'ユーザーが列幅を変更可能にする
            objGrid.AllowUserToResizeColumns = True
            ' Cells can be changed only by code; the DataTable route later switches to EditOnF2 in
            ' normal mode.
            objGrid.EditMode = DataGridViewEditMode.EditProgrammatically
            objGrid.RowTemplate.Height = 15
            objGrid.RowTemplate.MinimumHeight = 15
            objGrid.AllowUserToResizeRows = False

            objGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            objGrid.ColumnHeadersHeight = 25
            'クリックリストのセルのテキスト表示位置
            objGrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' The DataSource is detached before Columns.Clear and Rows.Clear, because rows of a
            ' bound grid cannot be cleared this way.
            objGrid.DataSource = ""
            objGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            objGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            objGrid.Columns.Clear()
            ' クリップボードにコピー時のデータ精度を指定
            objGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText

            ' (null) is shown for null cells and is also treated as null when bound values are
            ' written back.
            objGrid.DefaultCellStyle.NullValue = "(null)"
            objGrid.DefaultCellStyle.DataSourceNullValue = "(null)"
            '列幅をautoサイズ
            pDataGridViewAutoFit(objGrid, False)
            'レコード削除
            objGrid.Rows.Clear()

        Catch ex As Exception
            ' Any failure during the reset is only printed to the debug output, so the caller
            ' carries on with a partly reset grid.
            Debug.Print(ex.Message)

        End Try
    End Sub
End Class
