' Runs the SQL typed in the form's editor against Oracle and shows the outcome in the result grid
' (objGrid), the column grid (objGridF) and the status labels. ExecuteSQL takes either the
' selected text or the whole editor text and classifies it with basOracle.pChkSQLtoSelect. It
' sends SELECT statements to clsOraSelect.pODPExecSql2SelectDataSet, sends FUNC and DESC to an
' "unsupported" message, and sends everything else to ExecSql2DDL. After a successful run it
' writes to the shared history list and the current-session list, and updates mPrevSQL and
' mPrevPlan, which the next call reads to decide whether the column grid is rebuilt. The two zzzzz
' functions load a query into the grids themselves: one reads cell by cell from a data reader, the
' other fills a DataTable and binds it.
Imports Oracle.ManagedDataAccess.Client
Partial Public Class frmSQL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns ok only when the SELECT load succeeds or ExecSql2DDL returns ok. Otherwise it stays
    ''' failed, for example when the connect fails or the mode is FUNC or DESC. No path uses Return,
    ''' so the cleanup at the end, which hides the busy message and re-enables the buttons, runs on
    ''' every path.
    ''' </summary>
    Private Function ExecuteSQL() As basComm.eRetCode
        ExecuteSQL = basComm.eRetCode.failed
        Dim mode As basOracle.eSQLMode
        Dim txt As String = ""
        Dim bolSQLSelect As Boolean
        Dim SearchSql As String = TxtSQL.Text
        Dim bolSuccess As Boolean = False
        Dim bolSuccessWhole As Boolean = False
        Dim strFieldHistory As String = ""
        Dim strErrorMessage As String = ""
        Dim bolErrorSQL As Boolean = False
        Dim intErrorLocate As Integer = 0
        Dim bolPutField As Boolean = True
        Dim i As Integer = 0
        Dim strMessage As String = ""
        ' intSelectStart is the 0-based caret position. Mid is 1-based, so intRealStartPos adds
        ' one. Example: a selection starting at caret 4 with length 6 gives Mid(text, 5, 6), which
        ' is the characters at 0-based positions 4 to 9.
        Dim intSelectStart As Integer = TxtSQL.SelectionStart
        Dim intRealStartPos As Integer = TxtSQL.SelectionStart
        Dim mSw As New Stopwatch
        Dim i_MaxRecNum As Integer
        i_MaxRecNum = basComm.pIn2Number(TxtMaxNum.Text) '' 取出し最大件数
        ''■初期処理
        If TxtSQL.SelectionLength = 0 Then
            ''
        Else
            intRealStartPos = intSelectStart + 1
            SearchSql = Mid(TxtSQL.Text, intRealStartPos, TxtSQL.SelectedText.Length)
        End If
        ' Coloring rewrites the text and so drops the selection: it comes after the selection is read.
        SetTextBoxSQLColor()
        If i_MaxRecNum = 0 Then i_MaxRecNum = basOracleTool.pinfSys.intSampleRecNum
        ' The command buttons stay disabled for the whole run and are re-enabled by the matching
        ' call near the end.
        basCommForm.pEnabledCommandBoutton(Me, False, False, True)
        basCommForm.pShowMessageLabel(Me, lblMessage, True, "処理中です....", 3)
        ' The mode chooses the branch below and is also checked against the SELECT-only guard.
        mode = basOracle.pChkSQLtoSelect(SearchSql)
        objlblStatusNum.Text = ""
        objlblStatusTime.Text = ""
        objlblStatus.Text = ""
        TxtSQLErr.Visible = False
        CmdCloseLog.Visible = False
        TxtSQL.Focus()
        pExecuteError = False
        frmSQLHistory.Visible = False
        CmdUpDate.Visible = False
        PanValue.Visible = False
        ' mGridEvents is true only while this method runs and is reset to false at the end.
        mGridEvents = True
        ' With ChkSelect on, only SELECT and DESC pass. A successful non-SELECT statement turns
        ' ChkSelect back on (see the Case Else branch), so each later DML or DDL run needs it
        ' unchecked again.
        If ChkSelect.Checked = True And mode <> basOracle.eSQLMode.eSelect And mode <> basOracle.eSQLMode.eDesc Then
            txt = "Select文以外は、実行できません."
            MsgBox(txt, MsgBoxStyle.Critical, "確認")
        Else
            ' The column grid is kept only when the same text is rerun and the previous run was
            ' not an explain plan. Example: running the same query twice without EXPLAIN skips the
            ' rebuild the second time, but if the first run used EXPLAIN the columns are refilled.
            If SearchSql = mPrevSQL And Not mPrevPlan Then
                bolPutField = False
            End If
            Try
                TxtSQLErr.Visible = False
                ' If the connect fails, Exit Try jumps straight to the cleanup and the result
                ' stays failed.
                basComm.pRetVal = basOracleTool.pOracleConnect(txt)
                If basComm.pRetVal = basComm.eRetCode.failed Then
                    Exit Try
                End If
                ' The stopwatch covers only the statement's branch and the grid fill. It is
                ' stopped after End Select.
                mSw.Start()
                Select Case mode
                    ' FUNC and DESC are never executed. bolSuccessWhole stays false, so neither
                    ' writes history or an elapsed time.
                    Case basOracle.eSQLMode.eFunc
                        strFieldHistory = "<FUNC>  " & vbTab
                        TxtSQLErr.Text = strFieldHistory & ":対応していません."
                        TxtSQLErr.Visible = True
                        Exit Select
                    Case basOracle.eSQLMode.eDesc
                        strFieldHistory = "<DESC>  " & vbTab
                        TxtSQLErr.Text = strFieldHistory & ":対応していません."
                        TxtSQLErr.Visible = True
                        Exit Select
                    Case basOracle.eSQLMode.eSelect
                        ' bolSQLSelect later lets SELECT statements into the history whatever the
                        ' save-drop-SQL setting is.
                        bolSQLSelect = True '' Select文のときは、行数が0だった時もヒストリーに記憶する
                        strFieldHistory = "<SELECT>" & vbTab
                        System.Windows.Forms.Application.DoEvents()
                        lblCommit.Visible = False
                        ' mbolReadData is true only while the grid is being loaded.
                        mbolReadData = True
                        ' The call fills objGrid through mOraAdpter up to i_MaxRecNum rows. It
                        ' also returns the column descriptions in minfColumn, plus the error flag,
                        ' the error text and a caret position for TxtSQLErr and the editor.
                        bolSuccess = clsOraSelect.pODPExecSql2SelectDataSet(SearchSql, basOracleTool.pOraConn, objGrid, mOraAdpter, i_MaxRecNum, ChkEXPLAIN.Checked, minfColumn, strMessage, bolErrorSQL, strErrorMessage, intErrorLocate)
                        mbolReadData = False
                        If Not bolSuccess Then '' 読込み失敗
                            TxtSQLErr.Text = strErrorMessage
                            TxtSQLErr.Visible = True
                            ' intErrorLocate is already a 0-based caret position, -1 when the name
                            ' is not found, which goes to the start.
                            If intErrorLocate < 0 Then
                                TxtSQL.SelectionStart = 0
                            Else
                                TxtSQL.SelectionStart = intErrorLocate
                            End If
                            ' Focus is only requested while the editor is enabled.
                            If TxtSQL.Enabled Then
                                TxtSQL.Focus()
                            End If
                        Else
                            bolSuccessWhole = True

                            ' The update button is hidden for explain plans, empty results, when
                            ' the system setting disallows updates, for queries containing " group
                            ' by ", and when pChkSQLtoDictionary returns ok. Only when none of
                            ' these apply is it shown.
                            If ChkEXPLAIN.Checked Then
                                CmdUpDate.Visible = False
                            Else
                                If objGrid.RowCount = 0 Then
                                    CmdUpDate.Visible = False
                                ElseIf basOracleTool.pinfSys.bolUpDateData = False Then
                                    CmdUpDate.Visible = False
                                Else
                                    Dim strChkGroup As String
                                    ' Line breaks become spaces and the text is lowercased, so
                                    ' "GROUP BY" written after a line break still matches " group
                                    ' by ".
                                    strChkGroup = basComm.pReplaseCRLFtoSpace(SearchSql).ToLower
                                    If strChkGroup.IndexOf(" group by ") > -1 Then
                                        CmdUpDate.Visible = False
                                    Else
                                        ExecuteSQL = basOracleODP.pChkSQLtoDictionary(basOracleTool.pOraConn, TxtSQL.Text)
                                        If ExecuteSQL = basComm.eRetCode.ok Then
                                            CmdUpDate.Visible = False
                                        Else
                                            CmdUpDate.Visible = True
                                        End If
                                    End If
                                End If
                            End If
                            ' The grid is editable exactly when the update button is shown.
                            If Not CmdUpDate.Visible Then
                                objGrid.ReadOnly = True
                            Else
                                objGrid.ReadOnly = False
                            End If
                            ' Each row of the column grid holds a column's name, type and number,
                            ' taken from minfColumn in the order returned.
                            If bolPutField Then
                                GridFIni(False)
                                If minfColumn.Count = 0 Then
                                    '' あることではない
                                Else
                                    objGridF.RowCount = minfColumn.Count
                                    For i = 0 To minfColumn.Count - 1
                                        objGridF.Item(0, i).Value = minfColumn(i).strColumnName
                                        objGridF.Item(1, i).Value = minfColumn(i).strType
                                        objGridF.Item(2, i).Value = minfColumn(i).intNum
                                    Next
                                End If
                            End If
                            ' The row count is shown with thousands separators, so 12345 rows
                            ' shows as "12,345".
                            objlblStatusNum.Text = objGrid.RowCount.ToString("#,##0")
                            basComm.pobjStopWatchToTimeString(mSw)
                            ExecuteSQL = basComm.eRetCode.ok
                        End If
                    Case Else
                        strFieldHistory = "<!>     " & vbTab
                        basComm.pRetVal = ExecSql2DDL(SearchSql, basOracleTool.pOraConn)
                        If basComm.pRetVal = basComm.eRetCode.ok Then
                            bolSuccessWhole = True
                            ChkSelect.Checked = True
                            ExecuteSQL = basComm.eRetCode.ok
                        Else
                            pExecuteError = True
                        End If
                        Exit Select
                End Select

                mSw.Stop()
                TxtSQL.Focus()
                ' Both history lists and the previous-SQL state change only after a successful
                ' run.
                If bolSuccessWhole Then
                    objlblStatusTime.Text = basComm.pobjStopWatchToTimeString(mSw)
                    '' 履歴に存在する場合、SQLのタブはテキストボックスに表示して、履歴に格納しない
                    Dim intCnt As Integer = frmSQLHistory.LstHistory.Items.Count
                    Dim Chk As String
                    ' Chk is the display form of the statement. Each LF is followed by a space and
                    ' tabs become "<TAB>". Example: "select *" CRLF "from t" becomes "select *"
                    ' CRLF " from t", and this is stored after a tag such as "<SELECT>" and a tab.
                    Chk = SearchSql.Replace(vbLf, vbLf & " ")
                    Chk = Chk.Replace(vbTab, "<TAB>")
                    ' pOpenSelectTable is a one-shot flag. It is cleared here and skips only the
                    ' shared history entry; the previous-SQL state and the current list are still
                    ' updated.
                    If pOpenSelectTable Then
                        pOpenSelectTable = False
                        GoTo EndSub0
                    End If
                    ' Non-SELECT statements reach the shared history only when
                    ' bolSaveHistoryDropSQL is set. The same test below also keeps them out of the
                    ' current list.
                    If Not basOracleTool.pinfSys.bolSaveHistoryDropSQL And Not bolSQLSelect Then
                        GoTo EndSub0
                    End If
                    basCommForm.pAddListBoxItem(strFieldHistory & Chk, frmSQLHistory.LstHistory, True, False, False, False, False, False, True)
EndSub0:
                    ' These two values feed the column-grid reuse check at the start of the next
                    ' run.
                    mPrevSQL = SearchSql
                    mPrevPlan = ChkEXPLAIN.Checked

                    If Not basOracleTool.pinfSys.bolSaveHistoryDropSQL And Not bolSQLSelect Then
                        Exit Try
                    End If

                    basCommForm.pAddListBoxItem(SearchSql, LstHistoryCurr, True, False, False, False, False, False, True)
                    ' Both branches leave mSQLIndexCurr on the last item of LstHistoryCurr; a
                    ' count of 1 gives 0.
                    If LstHistoryCurr.Items.Count = 1 Then
                        mSQLIndexCurr = 0
                    Else
                        mSQLIndexCurr = LstHistoryCurr.Items.Count - 1
                    End If
                End If
            Catch excp As Exception
                ' Any exception in the run is reported in a message box and then control continues
                ' to the normal cleanup.
                txt = "実行に失敗しました."
                txt &= vbCrLf & " " & excp.Message
                txt &= vbCrLf & "のエラーがありました."
                MsgBox(txt, MsgBoxStyle.Critical, "確認")
            End Try
        End If
        ' This cleanup mirrors the setup at the start and runs whether the statement ran, was
        ' refused or threw.
        basCommForm.pShowMessageLabel(Me, lblMessage, False, "", 3)
        mGridEvents = False
        basCommForm.pEnabledCommandBoutton(Me, True, False, True)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Function

    ''' <summary>
    ''' Executes Sql with a data reader and builds objGrid and objGridF row by row. It returns ok
    ''' when the read loop ends and failed on an OracleException. Columns are created from the first
    ''' row read, so a query with no rows leaves the grids without column setup.
    ''' </summary>
    Private Function zzzzzExecSql2Select(ByVal Sql As String, ByVal objConn As OracleConnection, Optional ByVal bolPutExplainPlan As Boolean = False) As basComm.eRetCode
        zzzzzExecSql2Select = basComm.eRetCode.failed
        Dim objCmd As New OracleCommand
        Dim objReader As OracleDataReader = Nothing
        Dim strMsg As String = ""
        Dim intCol As Integer = 0
        Dim intRow As Integer = 0
        Dim intMaxNum As Integer = 0
        Dim bolAsked As Boolean = False
        Dim intLongSize As Integer = 0
        Dim strErrMsg As String = ""
        Dim objSw As New Stopwatch
        Dim tsElapsed As New TimeSpan
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' For view dictionary queries, the longest view text in DBA_VIEWS sets
        ' InitialLONGFetchSize for the LONG TEXT column. On an error the size is -1, which
        ' fetches the whole LONG.
        If InStr(UCase(Sql), "_VIEWS") > 0 Then
            Try
                objCmd.Connection = objConn
                objCmd.CommandText = "SELECT MAX(TEXT_LENGTH) AS MAXLEN FROM DBA_VIEWS"
                objReader = objCmd.ExecuteReader()
                ' The longest TEXT_LENGTH in DBA_VIEWS becomes intLongSize; it stays 0 when no row
                ' is read.
                If objReader.Read() Then intLongSize = CInt(basComm.pIn2Numeric(objReader("MAXLEN")))
                objReader.Close()
                objReader.Dispose()
            Catch ex As Exception
                intLongSize = -1
            End Try
        End If
        If ChkEXPLAIN.Checked Then
            ' The prefix is added only when the text does not already contain it, compared in
            ' upper case.
            If InStr(UCase(Sql), "EXPLAIN PLAN FOR") = 0 Then Sql = "EXPLAIN PLAN FOR" & vbCrLf & Sql
        End If
        objlblStatusNum.Text = "0"
        ' A value of 0 means no hard cap: the user is instead asked once when the row count passes
        ' intChkRecCount.
        intMaxNum = CInt(basComm.pIn2Numeric(TxtMaxNum.Text))
        TxtSQLErr.Visible = False
        CmdCloseLog.Visible = False
        ' Every semicolon is removed from the statement text before execution.
        If InStr(Sql, ";") > 0 Then Sql = Replace(Sql, ";", "")
        GridIni()
        GridFIni(False)
        objlblStatusNum.Text = ""
        objlblStatus.Text = "SQL実行中です...."
        frmMDI.pPutStatusMessage(objlblStatus.Text, True, False, False)
        System.Windows.Forms.Application.DoEvents()
        objSw.Start()
        objCmd.Connection = objConn
        objCmd.CommandTimeout = basOracleTool.pinfSys.intRequestTimeOut
        objCmd.CommandType = CommandType.Text
        objCmd.CommandText = Sql
        objCmd.InitialLONGFetchSize = intLongSize
        Try
            objlblStatus.Text = "データ出力中です...."
            System.Windows.Forms.Application.DoEvents()
            strMsg = ""
            objReader = objCmd.ExecuteReader()
            ' The timing ends right after ExecuteReader, so tsElapsed excludes the time spent
            ' fetching rows into the grid.
            objSw.Stop()
            tsElapsed = objSw.Elapsed
            While objReader.Read()
                intRow += 1
                ' The grid grows by one row per record read. intRow is 1-based, so cells are
                ' written at intRow - 1.
                objGrid.RowCount = intRow
                For intCol = 0 To objReader.FieldCount - 1
                    ' Column headers and the column grid are set from the first record only.
                    ' Column 0 reuses the grid's existing column, and the others are added as
                    ' "COL_" plus their index.
                    If intRow = 1 Then
                        If intCol = 0 Then
                            objGrid.Columns(0).HeaderText = objReader.GetName(intCol).ToString
                            objGridF.RowCount = objReader.FieldCount
                        Else
                            objGrid.Columns.Add("COL_" & intCol.ToString, objReader.GetName(intCol).ToString)
                        End If
                        objGridF.Item(0, intCol).Value = objReader.GetName(intCol).ToString
                        objGridF.Item(1, intCol).Value = objReader.GetFieldType(intCol).Name
                        Select Case LCase(objReader.GetFieldType(intCol).Name)
                            Case "decimal"
                                objGrid.Columns(intCol).DefaultCellStyle.Format = "d"
                            Case Else
                                objGrid.Columns(intCol).DefaultCellStyle.Format = CStr(1)
                        End Select
                    End If
                    ' An error converting or writing a single cell is ignored, and the loop moves
                    ' on to the next column.
                    Try
                        ' NULL values are shown as "(null)". Non-string columns are right-aligned,
                        ' with the style set once on the first row.
                        If objReader.IsDBNull(intCol) Then
                            objGrid.Item(intCol, intRow - 1).Value = "(null)"
                        ElseIf objReader.GetFieldType(intCol).Name = "String" Then
                            objGrid.Item(intCol, intRow - 1).Value = Trim(objReader(intCol).ToString)
                        Else
                            objGrid.Item(intCol, intRow - 1).Value = Trim(objReader(intCol).ToString)
                            If intRow = 1 Then objGrid.Columns(intCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                        If bolPutExplainPlan Then
                            If InStr(Trim(objReader(intCol).ToString), "ACCESS FULL") > 1 Then objGrid.Item(intCol, intRow - 1).Style.BackColor = Color.Red
                        End If
                    Catch ex As Exception
                    End Try
                Next
                ' Example with intChkRecCount 1000 and no cap: after record 1001 the user is
                ' asked. "No" stops with a "stopped" message, and "Yes" continues without asking
                ' again. With a cap of 100, the loop stops once the 100th record has been written.
                If intMaxNum = 0 Then
                    If intRow > basOracleTool.pinfSys.intChkRecCount Then
                        If Not bolAsked Then
                            bolAsked = True
                            strMsg = "出力が" & Format(basOracleTool.pinfSys.intChkRecCount, "#,##0") & "件を超えました."
                            strMsg &= vbCrLf & "このまま、出力しますか?"
                            basComm.pRetMsgBox = MsgBox(strMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "確認")
                            If basComm.pRetMsgBox = MsgBoxResult.No Then
                                strMsg = "出力を、中止しました."
                                Exit While
                            End If
                        End If
                    End If
                ElseIf intRow >= intMaxNum Then
                    strMsg = "出力を制限しました."
                    Exit While
                End If
            End While
            objlblStatus.Text = strMsg
            zzzzzExecSql2Select = basComm.eRetCode.ok
            ' For an explain plan, five rows are appended in column 0: a heading, three step
            ' notes, and finally the executed text including its EXPLAIN PLAN FOR prefix.
            If bolPutExplainPlan Then
                If objGrid.ColumnCount > 0 Then
                    objGrid.RowCount = objGrid.RowCount + 5
                    objGrid.Item(0, objGrid.RowCount - 5).Value = "■実行計画は、下記の手順で処理"
                    objGrid.Item(0, objGrid.RowCount - 4).Value = "1.Select文の前方に、EXPLAIN PLAN FOR を付与"
                    objGrid.Item(0, objGrid.RowCount - 3).Value = "2.SQL文を実行"
                    objGrid.Item(0, objGrid.RowCount - 2).Value = "3.下記、SQL文を実行し、内容を出力"
                    objGrid.Item(0, objGrid.RowCount - 1).Value = " " & Sql
                    objGrid.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                End If
            End If
            objReader.Close()
        Catch ex As OracleException
            Dim objErrs As OracleErrorCollection = Nothing
            Dim objErr As OracleError = Nothing
            Dim intPos As Integer = 0
            Dim intPosEnd As Integer = 0
            Dim strObject As String = ""
            objErrs = ex.Errors
            strMsg = "SQL実行に失敗しました."
            strErrMsg = objErrs(0).Message
            For intCol = 0 To objErrs.Count - 1
                strMsg = strMsg & vbCrLf & " " & objErrs(intCol).Message
            Next
            strMsg &= vbCrLf & "のエラーがありました."
            intPos = InStr(strErrMsg, """")
            If intPos > 0 Then
                intPosEnd = InStr(intPos + 1, strErrMsg, """")
                strObject = Mid(strErrMsg, intPos + 2, intPosEnd - 2 - intPos)
                intPos = InStr(UCase(TxtSQL.Text), UCase(strObject))
                If intPos > 0 Then TxtSQL.SelectionStart = intPos
            End If
            TxtSQLErr.Visible = True
            TxtSQLErr.Text = strMsg
            CmdCloseLog.Visible = True
        Finally
            ' The command is disposed whether the query succeeded or raised an OracleException.
            objCmd.Dispose()
        End Try
        ' The status shows intRow, the number of records written into the grid before the loop
        ' ended or the error occurred.
        objlblStatusNum.Text = intRow.ToString
        frmMDI.pPutStatusMessage("", False, False, False)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Function

    ''' <summary>
    ''' This variant loads the whole result into a DataTable and binds it to objGrid instead of
    ''' writing cells. It returns ok after the fill and failed on an OracleException. Other
    ''' exceptions propagate after the command is disposed.
    ''' </summary>
    Private Function zzzzzExecSql2SelectDataSet(ByVal Sql As String, ByVal objConn As OracleConnection, Optional ByVal bolPutExplainPlan As Boolean = False) As basComm.eRetCode
        zzzzzExecSql2SelectDataSet = basComm.eRetCode.failed
        Dim objCmd As New OracleCommand
        Dim objReader As OracleDataReader = Nothing
        Dim strMsg As String = ""
        Dim intCol As Integer = 0
        Dim intRow As Integer = 0
        Dim intMaxNum As Integer = 0
        Dim bolAsked As Boolean = False
        Dim intLongSize As Integer = 0
        Dim strErrMsg As String = ""
        Dim objSw As New Stopwatch
        Dim tsElapsed As New TimeSpan
        Dim dtData As New DataTable
        Dim objAdapter As OracleDataAdapter = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        If InStr(UCase(Sql), "_VIEWS") > 0 Then
            Try
                objCmd.Connection = objConn
                objCmd.CommandText = "SELECT MAX(TEXT_LENGTH) AS MAXLEN FROM DBA_VIEWS"
                objReader = objCmd.ExecuteReader()
                If objReader.Read() Then intLongSize = CInt(basComm.pIn2Numeric(objReader("MAXLEN")))
                objReader.Close()
                objReader.Dispose()
            Catch ex As Exception
            End Try
        End If
        If ChkEXPLAIN.Checked Then
            If InStr(UCase(Sql), "EXPLAIN PLAN FOR") = 0 Then Sql = "EXPLAIN PLAN FOR" & vbCrLf & Sql
        End If
        objlblStatusNum.Text = "0"
        intMaxNum = CInt(basComm.pIn2Numeric(TxtMaxNum.Text))
        TxtSQLErr.Visible = False
        CmdCloseLog.Visible = False
        If InStr(Sql, ";") > 0 Then Sql = Replace(Sql, ";", "")
        GridIni()
        GridFIni(False)
        objlblStatusNum.Text = ""
        objlblStatus.Text = "SQL実行中です...."
        System.Windows.Forms.Application.DoEvents()
        objSw.Start()
        Try
            objlblStatus.Text = "データ出力中です...."
            lblMessage.Text = objlblStatus.Text
            lblMessage.Visible = True
            System.Windows.Forms.Application.DoEvents()
            strMsg = ""
            ' The statement is executed here into the "test" table and bound to the grid. The grid
            ' is then unbound and its rows and columns are cleared, and the statement is executed
            ' again by the Fill below.
            Dim objTestCmd As New OracleCommand(Sql, objConn)
            Dim objTestAdapter As New OracleDataAdapter
            Dim dsTest As New DataSet
            objTestAdapter.SelectCommand = objTestCmd
            objTestAdapter.Fill(dsTest, "test")
            objGrid.DataSource = dsTest
            objGrid.DataSource = dsTest.Tables("test")
            objGrid.DataSource = ""
            If objGrid.Rows.Count > 0 Then objGrid.Rows.Clear()
            If objGrid.Columns.Count > 0 Then objGrid.Columns.Clear()
            objAdapter = New OracleDataAdapter(Sql, objConn)
            ' The "*" safe mapping fetches every column as String, so numbers and dates reach the
            ' grid as text.
            objAdapter.SafeMapping.Add("*", GetType(String))
            objAdapter.Fill(dtData)
            ' The grid is bound to dtData, so the DataTable is where its rows live from here on.
            objGrid.DataSource = dtData
            objSw.Stop()
            tsElapsed = objSw.Elapsed
            objlblStatus.Text = strMsg
            zzzzzExecSql2SelectDataSet = basComm.eRetCode.ok
            If bolPutExplainPlan Then
                If objGrid.ColumnCount > 0 Then
                    ' The grid is bound to dtData, so the five note rows are added to the table.
                    For intRow = 1 To 5
                        dtData.Rows.Add()
                    Next
                    objGrid.Item(0, objGrid.RowCount - 5).Value = "■実行計画は、下記の手順で処理"
                    objGrid.Item(0, objGrid.RowCount - 4).Value = "1.Select文の前方に、EXPLAIN PLAN FOR を付与"
                    objGrid.Item(0, objGrid.RowCount - 3).Value = "2.SQL文を実行"
                    objGrid.Item(0, objGrid.RowCount - 2).Value = "3.下記、SQL文を実行し、内容を出力"
                    objGrid.Item(0, objGrid.RowCount - 1).Value = " " & Sql
                    objGrid.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                End If
            End If
        Catch ex As OracleException
            Dim objErrs As OracleErrorCollection = Nothing
            Dim objErr As OracleError = Nothing
            Dim intPos As Integer = 0
            Dim intPosEnd As Integer = 0
            Dim strObject As String = ""
            objErrs = ex.Errors
            strMsg = "SQL実行に失敗しました."
            strErrMsg = objErrs(0).Message
            For intCol = 0 To objErrs.Count - 1
                strMsg = strMsg & vbCrLf & " " & objErrs(intCol).Message
            Next
            strMsg &= vbCrLf & "のエラーがありました."
            intPos = InStr(strErrMsg, """")
            If intPos > 0 Then
                intPosEnd = InStr(intPos + 1, strErrMsg, """")
                strObject = Mid(strErrMsg, intPos + 2, intPosEnd - 2 - intPos)
                intPos = InStr(UCase(TxtSQL.Text), UCase(strObject))
                If intPos > 0 Then TxtSQL.SelectionStart = intPos
            End If
            TxtSQLErr.Visible = True
            TxtSQLErr.Text = strMsg
            CmdCloseLog.Visible = True
        Finally
            objCmd.Dispose()
        End Try
        ' The count is taken from the grid after binding, so for an explain plan it includes the
        ' five appended note rows.
        objlblStatusNum.Text = objGrid.RowCount.ToString("#,##0")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' This hides the progress label that was shown before the fill.
        lblMessage.Visible = False
    End Function

End Class
