' Supports the SQL form by running a batch of semicolon-separated Oracle DDL/DML with a
' per-statement log, saving and restoring form settings and an item list in small text files,
' resetting the two grids, and colouring SQL keywords in the rich text box. ExecSql2DDL splits the
' batch, runs each piece with ExecuteNonQuery on one reused command, and appends the results to
' TxtSQLErr while updating the status labels. Font choices flow from SetFontName and
' SetFontSize2SQLTextBox into TxtSQL and the history list, and SetFontSize2SQLTextBox persists
' them through GetSaveFormSetting. SetTextBoxSQLColor loads a keyword file once into the shared
' pstrStringColors list and hands each keyword to SetColorKeyWord.
Imports Oracle.ManagedDataAccess.Client
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class frmSQL
    Inherits System.Windows.Forms.Form

    Private Function ExecSql2DDL(ByVal Sql As String, ByVal objConn As OracleConnection) As eRetCode
        ' Starts as failed, so the early return after a declined TRUNCATE prompt reports failure.
        ExecSql2DDL = eRetCode.failed
        Dim objCmd As New OracleCommand
        Dim strMsg As String = ""
        Dim lngCnt As New Long
        Dim ii As Integer = 0
        Dim jj As Integer = 0
        Dim bolCmd As Boolean = False
        Dim ss() As String
        Dim bolErr As Boolean = False
        Dim strIn As String

        Dim foundIndex As Integer = 0
        Dim sboDBIn As String = ""
        Dim sboDBOut As String = ""
        Dim swOut As New Stopwatch
        Dim swIn As New Stopwatch
        Dim iSqlCnt As Integer = 0 'SQL文の総数

        pShowMessageLabel(Me, Me.lblMessage, True, "処理中です...", 3)
        mStop = False
        ' The upper-cased copy is used only for the TRUNCATE test, so the keyword is found in any
        ' case; the statements themselves run as typed.
        sboDBIn = UCase(Sql)    'SQL文のすべてを大文字に変換
        foundIndex = InStr(sboDBIn, "TRUNCATE")    'SQL文にTRUNCATEが存在するか？
        'TRUNCATEのコマンドは処理に時間がかかるため、
        'メッセージを出力する.
        If foundIndex > 0 AndAlso InStr(foundIndex, sboDBIn, "TABLE") > foundIndex Then
            ' The prompt appears only when TABLE occurs somewhere after the first TRUNCATE, e.g.
            ' 'TRUNCATE TABLE T1' gives TRUNCATE at 1 and TABLE at 10; No is the default button,
            ' and choosing it clears the busy label and returns without running anything.
            strIn = "TRUNCATE TABLE　を実行しようとしています。"
            strIn = strIn & vbCrLf & "テーブルの内容が全て消えます."
            strIn = strIn & vbCrLf & "復元できません."
            strIn = strIn & vbCrLf & "実行しますか?"
            pRetMsgBox = MsgBox(strIn, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 _
                         Or MsgBoxStyle.Question, "確認")
            If pRetMsgBox = MsgBoxResult.No Then
                pShowMessageLabel(Me, Me.lblMessage, False, "処理中です...", 3)
                Exit Function
            End If
        End If

        ReDim ss(0)
        TxtSQLErr.Visible = False
        CmdCloseLog.Visible = False

        CmdStop.Visible = Me.pStopButton
        CmdStop.Enabled = True
        CmdStop.BringToFront()

        Me.objlblStatusNum.Text = " "

        ss = Split(Sql, ";")    '1文にまとめられたSQL文をSQL文を;で分割する.
        ' The count includes empty pieces: 'A;B;' splits into three, the trailing blank is skipped
        ' below, but the status still reads '/003'.
        iSqlCnt = ss.Length
        TxtSQLErr.Text = "DDL/DMLの実行"
        TxtSQLErr.Visible = True

        TxtSQLErr.Focus()

        CmdCloseLog.Visible = True
        Application.DoEvents()

        'グリッドの初期化
        Dim objSelect As New clsOracleODPSelect
        objSelect.pGridIni(objGrid)

        ' swOut times the whole loop, including skipped pieces and UI updates; swIn below times
        ' only each ExecuteNonQuery.
        swOut.Start()
        '複数の場合は分けて行う
        For ii = 0 To UBound(ss)
            ' mStop is cleared at entry and checked before each statement, so a stop request takes
            ' effect between statements, never during one; the DoEvents calls let such a request
            ' be processed.
            If mStop Then
                Me.CmdStop.Visible = False
                Exit For
            End If

            ' The trimmed copy, with line breaks, tabs and semicolons removed, only decides
            ' whether the piece is blank; a piece of pure whitespace is skipped without being
            ' sent.
            Sql = Trim(ss(ii))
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
            If InStr(Sql, ";") > 0 Then
                Sql = Replace(Sql, ";", "")
            End If
            If Sql = "" Then
                Continue For
            End If
            ' The untrimmed original is restored, so the statement runs with its own line breaks
            ' and spacing intact.
            Sql = ss(ii)

            strMsg = strMsg & vbCrLf & "------------------------------------------"

            Sql = Replace(Sql, ";", "")
            ' Numbering uses the piece index, so skipped blank pieces still count: the third piece
            ' shows '(003/...)' even if the second was blank.
            Me.objlblStatus.Text = "SQL (" & (ii + 1).ToString("000") & "/" & iSqlCnt.ToString("000") & ") を実行中です...."
            Application.DoEvents()


            ' The one OracleCommand is reused, with connection, timeout and text set again for
            ' each statement.
            objCmd.Connection = objConn
            objCmd.CommandTimeout = pinfSys.intRequestTimeOut

            objCmd.CommandText = Sql
            Try

                ' ExecuteNonQuery's affected-row count goes into the success line, with this
                ' statement's own elapsed time.
                swIn.Restart()
                'ExecuteNonQueryの場合
                lngCnt = objCmd.ExecuteNonQuery
                swIn.Stop()
                bolCmd = True
                strMsg = "■" & (ii + 1).ToString("000") & " のSQL文、正常終了しました.( " & CStr(lngCnt) & "件) " & pobjStopWatchToTimeString(swIn) & " ) "

            Catch oExcept As OracleException
                ' Only OracleException is caught here: a failing statement is logged with every
                ' message in its error collection and the loop moves on to the next piece, while
                ' any other exception leaves the method.
                Dim objErr As OracleErrorCollection = Nothing
                Dim oErr As OracleError = Nothing
                objErr = oExcept.Errors
                strMsg = "×" & (ii + 1).ToString() & "件目のSQL文"
                For jj = 0 To objErr.Count - 1
                    strMsg = strMsg & vbCrLf & " " & objErr.Item(jj).Message

                Next
            Finally
                ' bolCmd is never reset inside the loop, so after the first success the command is
                ' disposed and replaced after every later statement, failed ones included.
                If bolCmd Then
                    objCmd.Dispose()
                    objCmd = New OracleCommand
                End If
            End Try
            ' Each statement's result line is appended below the previous ones, building a running
            ' log in TxtSQLErr.
            Me.TxtSQLErr.Text = Me.TxtSQLErr.Text & vbCrLf & strMsg
        Next ii
        swOut.Stop()
        ' The total time is put above the log rather than after it.
        Me.TxtSQLErr.Text = "処理時間 : " & pobjStopWatchToTimeString(swOut) & vbCrLf & Me.TxtSQLErr.Text

        TxtSQLErr.Visible = True
        CmdCloseLog.Visible = True

        If Not bolErr Then
            ExecSql2DDL = eRetCode.ok
        End If

        ' The busy label, status text and stop button are reset once the loop ends, whether it
        ' finished or was stopped.
        pShowMessageLabel(Me, Me.lblMessage, False, "処理中です...", 3)
        Me.objlblStatus.Text = ""

        CmdStop.Visible = False
    End Function


    ''' <summary>
    ''' eGet reads this form's settings file and applies the known keys to controls; any other value
    ''' rewrites the file from the current control values.
    ''' </summary>
    Private Sub GetSaveFormSetting(ByVal bolGet As eGetSave)
        Dim strWFile As String = ""
        Dim strWork As String = pGetPath2AppDataRoamingGalratecAppExeRoute()
        Dim strIn As String = ""
        Dim strKey As String = ""
        Dim intCol As Integer = 0
        Dim strVal As String = ""
        Dim dblCol As Double = 0
        Dim bolCol As Boolean = False

        ' One file per form name, under the roaming application data path.
        strWFile = pAdd_PathFile(strWork, Me.Name & "_setting.ini")
        If bolGet = eGetSave.eGet Then
            If File.Exists(strWFile) Then
                Dim objReader As New System.IO.StreamReader(strWFile)
                With objReader

                    Try
                        Do
                            strIn = objReader.ReadLine()
                            ' In VB a Nothing string compares equal to "", so at end of file this
                            ' jump also goes straight to the loop test, which then stops.
                            If strIn = "" Then GoTo CONTINUE_READ
                            intCol = InStr(strIn, ":")
                            If intCol > 0 Then
                                ' The key keeps its colon: 'FORM_BAR_TOP:120' gives key
                                ' 'FORM_BAR_TOP:' and value '120', matching the Case labels; lines
                                ' without a colon, such as the dashed separators, are skipped.
                                strKey = Mid(strIn, 1, intCol)
                                strVal = Mid(strIn, intCol + 1)
                                dblCol = pIn2Numeric(strVal)
                                If UCase(strVal) = "TRUE" Then
                                    bolCol = True
                                Else
                                    bolCol = False
                                End If
                                Select Case strKey
                                    Case "FROM_NUM:"
                                        Me.TxtMaxNum.Text = dblCol.ToString()
                                    Case "FORM_FONTSIZE:"
                                        ' A font size is applied only when positive; the other
                                        ' keys are applied as read, and keys without a Case are
                                        ' ignored.
                                        If dblCol > 0 Then
                                            Me.CmbFontSize.Text = dblCol.ToString()
                                        End If
                                    Case "FORM_FONTNAME:"
                                        Me.cmbFontName.Text = strVal
                                    Case "FORM_BAR_TOP:"
                                        Me.lblBar.Top = CInt(dblCol)
                                    Case Else
                                End Select
                            End If
CONTINUE_READ:
                        Loop While strIn IsNot Nothing
                    Catch ex As Exception

                    Finally
                        ' Read errors are swallowed, leaving whatever was applied before the
                        ' failure in place; the reader is closed either way.
                        .Close()
                    End Try
                End With
            End If
        Else
            ' The file is deleted and rewritten whole, one 'KEY:value' line per setting between
            ' two dashed lines, in the form the eGet branch parses.
            If File.Exists(strWFile) Then
                File.Delete(strWFile)
            End If
            Dim objWrite As New System.IO.StreamWriter(strWFile)
            With objWrite
                Try
                    .WriteLine("-----------------------------------")
                    .WriteLine("FROM_CHKSELECT:" & Me.ChkSelect.Checked.ToString)
                    .WriteLine("FROM_NUM:" & Me.TxtMaxNum.Text.ToString)
                    .WriteLine("FORM_FONTSIZE:" & Me.CmbFontSize.Text.ToString)
                    .WriteLine("FORM_FONTNAME:" & Me.cmbFontName.Text.ToString)
                    .WriteLine("FORM_BAR_TOP:" & Me.lblBar.Top.ToString)
                    .WriteLine("-----------------------------------")
                Catch ex As Exception

                Finally
                    .Close()
                End Try

            End With

        End If

    End Sub

    ''' <summary>
    ''' Resets objGrid to an empty grid that users can't edit or add rows to, with a fixed 25-pixel
    ''' header and 15-pixel rows.
    ''' </summary>
    Private Sub GridIni() 'sort処理
        ' mGridEvents stays True through the reset and is cleared afterwards, also after the Catch
        ' has shown an error, since nothing exits early.
        mGridEvents = True
        Try

            objGrid.AllowUserToAddRows = False 'レコード追加を不能にする
            ' The data source is detached before rows and columns are cleared, because a bound
            ' grid's rows can't be cleared directly.
            objGrid.DataSource = ""
            objGrid.Rows.Clear()
            objGrid.Columns.Clear()
            objGrid.EditMode = DataGridViewEditMode.EditProgrammatically
            objGrid.RowTemplate.Height = 15
            objGrid.RowTemplate.MinimumHeight = 13
            '列ヘッダーの高さを変更不能にする
            objGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            objGrid.ColumnHeadersHeight = 25

            objGrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            'データグリッドをクリア
            objGrid.RowCount = 0
            objGrid.ColumnCount = 0
        Catch ex As Exception
            Dim strMsg As String = ""
            strMsg = "objGridの初期化に失敗しました."
            strMsg = strMsg & vbCrLf & " " & ex.Message
            strMsg = strMsg & vbCrLf & "のエラーがありました."
            MsgBox(strMsg, MsgBoxStyle.Critical, "確認")
        End Try
        mGridEvents = False
    End Sub

    ''' <summary>
    ''' Rebuilds objGridF as a fixed 30-row, three-column list headed name, type and display order,
    ''' all read-only and without row headers.
    ''' </summary>
    Private Sub GridFIni(Optional ByVal bolkata2Desc As Boolean = False) 'sort処理
        Try
            mGridEvents = True
            objGridF.AllowUserToAddRows = False 'レコード追加を不能にする
            objGridF.Rows.Clear()
            objGridF.Columns.Clear()
            objGridF.EditMode = DataGridViewEditMode.EditProgrammatically
            objGridF.RowTemplate.Height = 15
            objGridF.RowTemplate.MinimumHeight = 13
            '列ヘッダーの高さを変更不能にする
            objGridF.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            objGridF.ColumnHeadersHeight = 25
            objGridF.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            'データグリッドをクリア
            objGridF.RowCount = 30
            objGridF.ColumnCount = 3

            objGridF.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText

            objGridF.AllowUserToResizeRows = False
            objGridF.RowHeadersVisible = False
            objGridF.Columns.Item(0).HeaderText = "項目名"
            objGridF.Columns.Item(1).HeaderText = "型"
            objGridF.Columns.Item(2).HeaderText = "表示順"

            For Each objCol As DataGridViewColumn In objGridF.Columns
                objCol.ReadOnly = True
                objCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                objCol.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                ' This second AutoSizeMode assignment replaces the first, so columns fit all cells
                ' rather than only displayed ones.
                objCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

                Select Case objCol.Index
                    Case 0, 1, 3
                    Case 2
                        ' Only the display-order column takes the numeric display format from
                        ' pDATAGRIDVIEW_FORMAT_NUMBER.
                        objCol.DefaultCellStyle.Format = CStr(pDATAGRIDVIEW_FORMAT_NUMBER)
                End Select
            Next
        Catch ex As Exception
            Dim strMsg As String = ""

            strMsg = "objGridFの初期化に失敗しました."
            strMsg = strMsg & vbCrLf & " " & ex.Message
            strMsg = strMsg & vbCrLf & "のエラーがありました."
            MsgBox(strMsg, MsgBoxStyle.Critical, "確認")
        End Try
        mGridEvents = False
    End Sub

    ''' <summary>
    ''' Each call toggles the history window; when this call hides it, nothing more is done.
    ''' </summary>
    Private Sub OpenSQLHistory()
        frmSQLHistory.Visible = Not frmSQLHistory.Visible
        If Not frmSQLHistory.Visible Then
            Exit Sub
        End If
        ' The history form's saved settings are read back through pGetSaveFormSetting with eGet
        ' each time it is shown.
        pGetSaveFormSetting(eGetSave.eGet, frmSQLHistory, True, False, True, False, False, False, False, False)

        ' The history form is given references to this form and to its SQL text box.
        frmSQLHistory.pobjForm = Me
        frmSQLHistory.pobjText = Me.TxtSQL

        frmSQLHistory.LstHistory.BeginUpdate()
        frmSQLHistory.LstHistory.Focus()

        ' When the list has items but none is selected, the last item is selected; an existing
        ' selection is kept.
        If frmSQLHistory.LstHistory.Items.Count > 0 Then
            If frmSQLHistory.LstHistory.SelectedIndex = -1 Then
                frmSQLHistory.LstHistory.SelectedIndex = frmSQLHistory.LstHistory.Items.Count - 1
            End If
        End If
        frmSQLHistory.LstHistory.EndUpdate()

        ' The form is activated first (sent back first: under Mono, showing it puts it first among
        ' the MDI windows without raising it) and then the list, so typing lands in the list.
        frmSQLHistory.SendToBack() : frmSQLHistory.Activate()
        frmSQLHistory.LstHistory.Focus()

    End Sub

    ''' <summary>
    ''' Applies the chosen font name and size to TxtSQL and the history list, then saves the form
    ''' settings.
    ''' </summary>
    Private Sub SetFontSize2SQLTextBox()
        Dim fontName As Font
        Dim SelectSize As Single = CSng(pIn2Numeric(Me.CmbFontSize.Text))

        Dim SelectFont As String = Me.cmbFontName.Text
        ' An empty font name falls back to the box's current font name.
        If SelectFont.Length = 0 Then SelectFont = Me.TxtSQL.Font.Name
        Try
            ' Sizes of 8 or less aren't applied, e.g. '8' leaves the current font, yet that text
            ' is still saved below and shown again on the next load.
            If SelectSize > 8 Then
                fontName = New Font(SelectFont, SelectSize)
                Me.TxtSQL.Font = fontName
                frmSQLHistory.LstHistory.Font = fontName
            End If
            fontName = New Font(SelectFont, SelectSize)
        Catch ex As Exception

        End Try
        ' Saving runs even when creating the font threw, since the Catch swallows the error.
        GetSaveFormSetting(eGetSave.eSave)
    End Sub

    ''' <summary>
    ''' Opens a font dialog preset with TxtSQL's font and colour and, on OK, applies both to TxtSQL
    ''' only; the history list keeps its font.
    ''' </summary>
    Private Sub SetForeColor2(ByVal intSt As Integer, ByVal intEnd As Integer)
        Dim myFont As Font = Nothing
        Dim dlgMyFont As New System.Windows.Forms.FontDialog

        '設定を入れる.
        dlgMyFont.Font = Me.TxtSQL.Font
        dlgMyFont.Color = Me.TxtSQL.ForeColor

        'その他設定
        dlgMyFont.MaxSize = 24
        ' Choices are limited to 9 through 24 points.
        dlgMyFont.MinSize = 9

        ' Set the FontMustExist property to true to require that the
        ' selected font exist.
        dlgMyFont.FontMustExist = True

        ' Set the ShowColor property, which toggles the display of
        ' color choices in the settings dialog box, to true to
        ' enable the user to set the font color.
        dlgMyFont.ShowColor = True

        ' Set the ShowEffects property, which controls the display
        ' of underline, strikethrough, and text color options, to
        ' true to make these options available.
        dlgMyFont.ShowEffects = True

        ' Set the ShowHelp property to true to display a Help button
        ' in the font dialog box.
        dlgMyFont.ShowHelp = True

        ' Set the ShowApply property to true to display an Apply button
        ' in the font dialog box.
        dlgMyFont.ShowApply = True

        ' ScriptsOnly leaves symbol and OEM fonts out of the list.
        dlgMyFont.ScriptsOnly = True

        ' Set the FixedPitchOnly property to true to display only
        ' fonts whose characters are the same width in the font
        ' dialog box.
        dlgMyFont.FixedPitchOnly = True

        ' If the user clicks OK in the dialog box, set the text box
        ' font to the user-selected font and the font color to the
        ' user-selected color.
        dlgMyFont.ShowColor = True
        If dlgMyFont.ShowDialog() = DialogResult.OK Then
            Me.TxtSQL.Font = dlgMyFont.Font
            Me.TxtSQL.ForeColor = dlgMyFont.Color

        End If
    End Sub


    ''' <summary>
    ''' Takes a '|'-separated row, reads the index name from its fourth field and fills objGridF
    ''' with that index's column names and types; it returns ok only after the grid has been filled.
    ''' </summary>
    Private Function PutIndexField(ByVal strRowData As String) As eRetCode
        PutIndexField = eRetCode.failed

        Dim ss() As String
        Dim IndexName As String = ""
        Dim arrFieldname() As String
        Dim arrType() As String
        Dim strMsg As String = ""
        Dim ii As Integer = 0
        Dim jj As Integer = 0
        ReDim ss(0)
        ReDim arrFieldname(0)
        ReDim arrType(0)

        ss = Split(strRowData, "|")
        ' At least five fields are needed: 'a|b|c|IDX1|d' gives UBound 4 and index name 'IDX1',
        ' while a four-field row returns failed before the grid is touched.
        If Not UBound(ss) > 3 Then
            Exit Function
        End If

        ' The grid is reset before the lookup, so a failed lookup leaves it empty with its 30
        ' blank rows.
        Call GridFIni(True)
        Try
            IndexName = Trim(ss(3)) 'Oracleでは名前にスペースは入れられない.
            If IsNull(IndexName, True) Then
                Exit Function
            End If
            ' The lookup uses the shared pOraConn; arrFieldname and arrType are then read in
            ' parallel, entry jj of each giving one grid row.
            pRetVal = pODPGetIndexName2IndexFields(pOraConn, IndexName, arrFieldname, arrType, strMsg)
            If pRetVal = eRetCode.failed Then
                Exit Function
            End If
            ' The row count is set to match the field count exactly; the display-order column is
            ' left empty.
            objGridF.RowCount = UBound(arrFieldname) + 1
            For jj = 0 To UBound(arrFieldname)
                objGridF(0, jj).Value = arrFieldname(jj).ToString()
                objGridF(1, jj).Value = arrType(jj).ToString()
            Next jj
            PutIndexField = eRetCode.ok
        Catch ex As Exception
            ' An exception's message goes into strMsg and the result stays failed.
            strMsg = ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Public entry that reloads lstItem from its saved file.
    ''' </summary>
    Public Sub GetItem()
        GetSaveItem(eGetSave.eGet)
    End Sub


    ''' <summary>
    ''' eGet loads lstItem from item.lst, one item per non-blank line; any other value writes the
    ''' list back, one item per line.
    ''' </summary>
    Private Sub GetSaveItem(ByVal bolGet As eGetSave)
        Dim strWFile As String = ""
        ' The file sits in a folder per connection and user, created first if needed, so each
        ' login keeps its own list.
        Dim strWork As String = pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
        Dim strIn As String = ""
        Dim kk As Integer = 0
        Dim strKey As String = ""
        Dim strVal As String = ""
        Dim intCol As Integer = 0
        Dim dblCol As Double = 0

        'アプリケーションデータパス
        pCreatePath(strWork)
        '保存ファイル
        strWFile = pAdd_PathFileNet(strWork, "item.lst")
        If bolGet = eGetSave.eGet Then
            ' The list is cleared before reading, so a missing file leaves it empty; BeginUpdate
            ' and EndUpdate bracket the whole load.
            lstItem.BeginUpdate()
            lstItem.Items.Clear()
            If File.Exists(strWFile) Then
                Dim objReader As New System.IO.StreamReader(strWFile)
                With objReader

                    Try
                        Do
                            strIn = objReader.ReadLine()
                            ' End of file gives Nothing, which equals "" here, so this jump also
                            ' reaches the loop test and the read ends.
                            If strIn = "" Then GoTo CONTINUE_READ
                            lstItem.Items.Add(strIn)
CONTINUE_READ:
                        Loop While strIn IsNot Nothing
                    Catch ex As Exception

                    Finally
                        .Close()
                    End Try
                End With
            End If
            lstItem.EndUpdate()
        Else

            ' The file is deleted and rewritten whole on each save.
            If File.Exists(strWFile) Then
                File.Delete(strWFile)
            End If
            Dim objWrite As New System.IO.StreamWriter(strWFile)
            With objWrite
                Try
                    For kk = 0 To lstItem.Items.Count - 1
                        '名前の改行は<CRLF>に変換する
                        strIn = Replace(Replace(Replace(lstItem.Items.Item(kk).ToString(), vbCrLf, "<CRLF>"), vbLf, "<CRLF>"), vbCr, "<CRLF>")
                        .WriteLine(strIn)
                    Next

                Catch ex As Exception

                Finally
                    .Close()
                End Try

            End With

        End If

    End Sub


    ''' <summary>
    ''' Finds the last token in Sql bounded by a space, line feed or comma, returning its start in
    ''' rPtSt and its length in rPtLen; the defaults of 0 and the whole length stand when nothing
    ''' better is found or an exception is swallowed.
    ''' </summary>
    Private Sub SqlTextStartEnd(ByVal Sql As String, ByRef rPtSt As Integer, ByRef rPtLen As Integer)

        Dim intPtSt As Integer = 0
        Dim tmpSt1 As Integer = 0
        Dim tmpSt2 As Integer = 0
        Dim tmpSt3 As Integer = 0
        Dim intPtLen As Integer = -1
        Dim tmpLen1 As Integer = -1
        Dim tmpLen2 As Integer = -1
        Dim tmpLen3 As Integer = -1
        Dim intHikaku As Integer = Sql.Length

        rPtSt = intPtSt
        rPtLen = Sql.Length

        Try
            'SQL COMMAND と思われる前のスペースを求める.
            tmpSt1 = Sql.LastIndexOf(" ", intHikaku)    '前のスペース
            tmpSt2 = Sql.LastIndexOf(vbLf, intHikaku)
            tmpSt3 = Sql.LastIndexOf(",", intHikaku)

            If tmpSt1 = -1 Then
                tmpSt1 = 0
            End If

            If tmpSt2 = -1 Then
                tmpSt2 = 0
            End If

            If tmpSt3 = -1 Then
                tmpSt3 = 0
            End If

            If tmpSt1 = 0 And tmpSt2 = 0 And tmpSt3 = 0 Then
            Else

                'SQL COMMAND と思われるスペース
                intPtSt = inNum3MaxNum(tmpSt1, tmpSt2, tmpSt3)
                rPtSt = intPtSt
            End If

            'あとのスペースを求める.
            If intHikaku > intPtSt Then
                '存在すれば
                tmpLen1 = Sql.IndexOf(" ", intPtSt + 1) '後ろのスペース
                tmpLen2 = Sql.IndexOf(vbLf, intPtSt + 1)
                tmpLen3 = Sql.IndexOf(",", intPtSt + 1)
            End If

            ' Ends are searched from intPtSt + 1, and a missing one becomes 0; if all three are
            ' missing, tmpLen2 is set to the text's length so the token can run to the end.
            If tmpLen1 = -1 Then
                tmpLen1 = 0
            End If

            If tmpLen2 = -1 Then
                tmpLen2 = 0
            End If
            If tmpLen3 = -1 Then
                tmpLen3 = 0
            End If

            If tmpLen1 = 0 And tmpLen2 = 0 And tmpLen3 = 0 Then
                tmpLen2 = Sql.Length
            End If
            'SQL COMMAND と思われるスペース
            intPtLen = inNum3MinNum(tmpLen1, tmpLen2, tmpLen3)
            ' A length is taken only from a positive end, as end minus start; anything not
            ' positive falls back to the full length.
            If intPtLen > 0 Then
                rPtLen = intPtLen - intPtSt
            End If

            If Not rPtLen > 0 Then
                rPtLen = Sql.Length
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills cmbFontName from the MDI form's font list, sorting once after all adds, and then shows
    ''' TxtSQL's current font name.
    ''' </summary>
    Private Sub SetFontName()
        Dim ii As Integer = 0
        cmbFontName.Sorted = False
        For ii = 0 To frmMDI.cmbFont.Items.Count - 1
            cmbFontName.Items.Add(frmMDI.cmbFont.Items.Item(ii))
        Next ii
        cmbFontName.Sorted = True
        cmbFontName.Text = TxtSQL.Font.Name
    End Sub

    ''' <summary>
    ''' Recolours keywords in TxtSQL from a keyword file, writing a default file first when
    ''' pChk_File doesn't return ok for it.
    ''' </summary>
    Private Sub SetTextBoxSQLColor()
        Dim strFNA As String
        Dim bolOpen As Boolean
        Dim readFile As StreamReader
        Dim writeFile As StreamWriter
        Dim ii As Integer
        Dim tmpVal As String

        Try
            ' '.' doesn't match a line feed, so each break that follows a character gets a space
            ' before it: 'FROM\nEMP' becomes 'FROM \nEMP', letting a line-ending keyword match its
            ' space-terminated entry. Each call adds another space, and setting Text drops earlier
            ' colouring, which the loop below reapplies.
            Dim pattern As String = "(.)(\n)"
            Dim replacement As String = "$1 $2"
            Me.TxtSQL.Text = Regex.Replace(Me.TxtSQL.Text, pattern, replacement)

        Catch ex As Exception

        End Try

        strFNA = pGetFileStringColor()

        'ファイルチェック - なければ、ファイルを書く
        bolOpen = False
        readFile = Nothing
        writeFile = Nothing
        ii = 0
        tmpVal = ""

        bolOpen = False
        ' An existing file is read as it is; the defaults are written only when the check doesn't
        ' return ok.
        pRetVal = pChk_File(strFNA)
        If pRetVal = eRetCode.ok Then
            GoTo READ_FILE
        End If

        Try
            writeFile = New StreamWriter(strFNA)
            bolOpen = True
            writeFile.WriteLine("#----+----+----+----+----+----+----+----+----+----+")
            writeFile.WriteLine("# SQL文で、指定文字の文字色を青にする.")
            writeFile.WriteLine("# 文字の指定は、文字列_ (スペース)を一文字追加する.")

            writeFile.WriteLine("# SetTextBoxSQLColor()関数で、")
            writeFile.WriteLine("# 文字列<改行コード>は、文字列_(スペース)<改行コード>となる.")
            writeFile.WriteLine("#----+----+----+----+----+----+----+----+----+----+")
            writeFile.WriteLine("")
            ' Entries end in a space so a keyword matches only when followed by one, e.g. 'IN '
            ' doesn't match inside 'INTO'; ' TO ', ' AS ', ' ASC ' and ' DESC ' also need a space
            ' before them.
            writeFile.WriteLine("INSERT ")
            writeFile.WriteLine("INTO ")
            writeFile.WriteLine("UPDATE ")
            writeFile.WriteLine("DELETE ")
            writeFile.WriteLine("MERGE ")
            writeFile.WriteLine("ALTER ")
            writeFile.WriteLine("TABLE ")
            writeFile.WriteLine("ADD ")
            writeFile.WriteLine("TYPE ")
            writeFile.WriteLine("COMMENT ")
            writeFile.WriteLine("COLUMN ")
            writeFile.WriteLine("IS ")
            writeFile.WriteLine("VALUES ")
            writeFile.WriteLine("SET ")

            writeFile.WriteLine("*")
            writeFile.WriteLine(",")
            writeFile.WriteLine(".")
            writeFile.WriteLine("/")

            writeFile.WriteLine("=")
            writeFile.WriteLine(">")
            writeFile.WriteLine("<")

            writeFile.WriteLine(".")
            writeFile.WriteLine("(")
            writeFile.WriteLine(")")

            writeFile.WriteLine("SET ")

            writeFile.WriteLine("SELECT ")
            writeFile.WriteLine("FROM ")
            writeFile.WriteLine("WHERE ")

            writeFile.WriteLine("INNER ")
            writeFile.WriteLine("LEFT ")

            writeFile.WriteLine("JOIN ")
            writeFile.WriteLine("ON ")

            writeFile.WriteLine("AND ")
            writeFile.WriteLine("OR ")
            writeFile.WriteLine("DISTINCT ")

            writeFile.WriteLine("BY ")

            writeFile.WriteLine(" TO ")
            writeFile.WriteLine(" AS ")
            writeFile.WriteLine(" ASC ")
            writeFile.WriteLine(" DESC ")

            writeFile.WriteLine("GROUP ")
            writeFile.WriteLine("ORDER ")
            writeFile.WriteLine("IN ")

            writeFile.WriteLine("% ")
            writeFile.WriteLine("; ")

            writeFile.WriteLine("UNION ")
            writeFile.WriteLine("EXISTS ")
            writeFile.WriteLine("GRANT ")
            writeFile.WriteLine("HAVING ")

            writeFile.WriteLine("CASE ")
            writeFile.WriteLine("WHEN ")
            writeFile.WriteLine("THEN ")
            writeFile.WriteLine("ELSE ")
            writeFile.WriteLine("END ")

            writeFile.WriteLine("CAST ")
            writeFile.WriteLine("CAST(")

            writeFile.WriteLine("NULL ")

        Catch ex As Exception
        Finally
            If bolOpen = True Then
                writeFile.Close()
                writeFile.Dispose()
            End If
        End Try


READ_FILE:
        bolOpen = False
        ' pstrStringColors is filled only while empty, so the file is read once and later changes
        ' to it take effect only after the list is emptied.
        If pstrStringColors.Count > 0 Then
            GoTo LOAD
        End If
        'オープン
        Try
            readFile = New StreamReader(strFNA)
            bolOpen = True
            Do
                tmpVal = readFile.ReadLine()
                If IsNothing(tmpVal) Then
                    GoTo CONTINUE1
                End If
                If tmpVal.Trim().Length = 0 Then
                    GoTo CONTINUE1
                End If
                ' Any line containing '#' anywhere is skipped, not only lines starting with it;
                ' blank lines are skipped too, and kept entries are upper-cased with their
                ' trailing spaces preserved.
                If tmpVal.IndexOf("#") > -1 Then
                    GoTo CONTINUE1
                End If
                pstrStringColors.Add(tmpVal.ToUpper)
CONTINUE1:
            Loop While tmpVal IsNot Nothing
        Catch ex As Exception
        Finally
            If bolOpen = True Then
                readFile.Close()
                readFile.Dispose()
            End If
        End Try

        '色設定をする.
LOAD:
        If pstrStringColors.Count = 0 Then GoTo CONTINUE2

        ' Entries containing 'INTO ', 'UPDATE ' or 'DELETE ' are red and all others blue, so in
        ' 'INSERT INTO T' INSERT is blue and INTO red; keywords are applied in list order, so a
        ' later overlapping entry repaints text coloured earlier.
        For ii = 0 To pstrStringColors.Count - 1
            If pstrStringColors(ii).IndexOf("INTO ") > -1 Then
                SetColorKeyWord(Me.TxtSQL, pstrStringColors(ii), Color.Red)

            ElseIf pstrStringColors(ii).IndexOf("UPDATE ") > -1 Then
                SetColorKeyWord(Me.TxtSQL, pstrStringColors(ii), Color.Red)

            ElseIf pstrStringColors(ii).IndexOf("DELETE ") > -1 Then
                SetColorKeyWord(Me.TxtSQL, pstrStringColors(ii), Color.Red)

            Else
                SetColorKeyWord(Me.TxtSQL, pstrStringColors(ii), Color.Blue)

            End If
        Next ii
CONTINUE2:

    End Sub


    ''' <summary>
    ''' Bolds and colours every case-insensitive occurrence of strKeyword in objText, then restores
    ''' the user's selection.
    ''' </summary>
    Private Sub SetColorKeyWord(ByVal objText As RichTextBox, ByVal strKeyword As String, ByVal color As Color)
        Dim index As Integer = 0
        Dim start As Integer
        Dim selectionStartOriginal As Object = objText.SelectionStart
        Dim selectionLengthOriginal As Object = objText.SelectionLength

        strKeyword = strKeyword.ToLower()
        Try
            Do
                ' The search resumes after each match, so matches never overlap: in 'select a from
                ' b', 'from ' is found at 9, five characters are selected, and the next search
                ' starts at 14.
                start = objText.Text.ToLower().IndexOf(strKeyword, index)
                If start = -1 Then
                    Exit Do
                End If
                objText.Select(start, strKeyword.Length)
                ' Bold is built from each match's current font, so the family and size set
                ' elsewhere are kept (the box's font where Mono gives none, as across a wrap).
                objText.SelectionFont = New Font( _
                      If(objText.SelectionFont, objText.Font), FontStyle.Bold)
                objText.SelectionColor = color
                index = start + strKeyword.Length
            Loop
            ' The selection saved at entry is put back after all matches; an exception swallowed
            ' mid-loop skips this restore.
            objText.Select(CInt(selectionStartOriginal), CInt(selectionLengthOriginal))

        Catch ex As Exception

        End Try

    End Sub

End Class
