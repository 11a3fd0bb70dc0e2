' Handles the events of the SQL window form: running the typed statement, stepping through
' statements run in this session, exporting the result grid to a CSV file, filling bookmarks and a
' saved-item list, and editing the grid with changes written back through mOraAdpter. Several
' flags shared with the rest of the class gate the handlers: mbolShown and mbolEventsReadSQL make
' the text box handlers return early, mGridEvents suppresses row-number painting and status
' updates, and mKeyControl with mSQLDoubleClickEvent guard the double-click token selection. One
' right-click menu serves both the text box and the grid, so each MouseDown handler sets which
' items are enabled before the menu opens. A confirmed row deletion calls CmdUpDate_Click at once,
' so the database is updated without a separate click.
Partial Public Class frmSQL
    Inherits System.Windows.Forms.Form

#Region "event"
    '---------------------------------------------------------------
    '　ＳＱＬ実行
    '---------------------------------------------------------------
    Private Sub CmdExecute_Click(sender As System.Object, e As System.EventArgs) Handles CmdExecute.Click
        ' The checks run in a fixed order: a failed connection state exits silently, an empty
        ' statement is only reported in the status label, and a missing data source raises a
        ' blocking message box.
        If pbolOraConn = eRetCode.failed Then
            Exit Sub
        End If

        If IsNull(TxtSQL.Text, True) Then
            objlblStatus.Text = "SQL文が未入力です."
            Return
        End If
        If pDataSource = "" Then
            Dim strMsg As String = "データベースにログインしていません."
            MsgBox(strMsg, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If
        ' Despite its name this holds ChkSelect's enabled state, so it can be put back after
        ' ExecuteSQL whatever the execution does to the check box.
        Dim strOutMark As Boolean = ChkSelect.Enabled
        Dim eRet As eRetCode
        eRet = ExecuteSQL()
        ' Only a successful run stores the max-rows and font-size settings through
        ' pSQLWindowSetPara and re-runs the sort on frmTables.
        If eRet = eRetCode.ok Then
            pSQLWindowSetPara(TxtMaxNum.Text, CmbFontSize.Text, Me)
            frmTables.CmdSort_Click(sender, e)
        End If
        ChkSelect.Enabled = strOutMark

        ' Puts the caret after the last character so the user keeps typing at the end of the
        ' statement.
        TxtSQL.SelectionStart = TxtSQL.TextLength
        TxtSQL.Focus()

    End Sub
    '---------------------------------------------------------------
    '　最近実行したＳＱＬを開く
    '---------------------------------------------------------------
    Private Sub CmdHistory_Click(sender As System.Object, e As System.EventArgs) Handles CmdHistory.Click

        ' The history is opened only when a connection object exists; focus is returned to the SQL
        ' box first.
        If pOraConn Is Nothing Then
            Exit Sub
        End If


        '----------------
        '　フォーカス
        '----------------
        TxtSQL.Focus()

        OpenSQLHistory()

        Exit Sub
    End Sub
    '---------------------------------------------------------------
    '　EXCEL 出力
    '---------------------------------------------------------------
    Private Sub CmdExcel_Click(sender As System.Object, e As System.EventArgs) Handles CmdExcel.Click
        '----------------
        '　フォーカス
        '----------------
        TxtSQL.Focus()

        ' The count label is converted with pIn2Numeric, so empty or non-numeric text that
        ' converts to zero is treated the same as a grid with no rows.
        If pIn2Numeric(objlblStatusNum.Text) = 0 Then
            Dim strMsg As String = "出力するデータが存在しません."
            MsgBox(strMsg, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If

        ' Without bolPutExcelFile2Time every export reuses one file name; with it, the
        ' yyyyMMddHHmmss stamp adds 14 digits, so two exports within the same second still share a
        ' name.
        Dim strWorkfile As String = "temptemp.csv"
        If pinfSys.bolPutExcelFile2Time Then
            strWorkfile = "temptemp_" & Format(Now(), "yyyyMMddHHmmss") & ".csv"
        End If
        pPutDataGrid2Excel(strWorkfile, objGrid, True, False)

    End Sub

    '---------------------------------------------------------------
    '　ブックマーク［＜］
    '---------------------------------------------------------------
    Private Sub CmdBookMarkS_Click(sender As System.Object, e As System.EventArgs) Handles CmdBookMarkS.Click
        '----------------
        '　フォーカス
        '----------------
        TxtSQL.Focus()

        ' The text is split on LF only, so with CRLF text each piece keeps its trailing CR.
        Dim strSQL As String = TxtSQL.Text
        Dim sBuf() As String
        sBuf = Split(strSQL, vbLf)
        Dim i As Integer = 0

        ' The bookmark form is shown as a child of the main MDI window.
        frmSQLBookMark.MdiParent = frmMDI

        ' Lines whose trimmed text starts with "--" fill the bookmark name first and the comment
        ' second, and only while those boxes are empty; further comment lines are dropped and all
        ' other lines are appended to the bookmark's SQL box. For "--Sales", "--monthly", "SELECT
        ' 1", "FROM dual" the name is "Sales", the comment "monthly" and the SQL the last two
        ' lines. Replace strips every "--" in the line, not just the leading one.
        For i = 0 To sBuf.Length - 1
            If sBuf(i).Trim.IndexOf("--") = 0 Then
                If frmSQLBookMark.TxtBookMark.Text.Length = 0 Then
                    frmSQLBookMark.TxtBookMark.Text = sBuf(i).Replace("--", "")
                ElseIf frmSQLBookMark.TxtComment.Text.Length = 0 Then
                    frmSQLBookMark.TxtComment.Text = sBuf(i).Replace("--", "")
                End If
            Else
                If frmSQLBookMark.TxtSQL.Text.Length = 0 Then
                    frmSQLBookMark.TxtSQL.Text = frmSQLBookMark.TxtSQL.Text & sBuf(i)
                Else
                    frmSQLBookMark.TxtSQL.Text = frmSQLBookMark.TxtSQL.Text & vbCrLf & sBuf(i)
                End If
            End If
        Next

        frmSQLBookMark.Show()
        frmSQLBookMark.Focus()

    End Sub
    '---------------------------------------------------------------
    '　ブックマーク［＞］
    '---------------------------------------------------------------
    Private Sub CmdBookMarkF_Click(sender As System.Object, e As System.EventArgs) Handles CmdBookMarkF.Click
        '----------------
        '　フォーカス
        '----------------
        TxtSQL.Focus()

        ' Toggles the bookmark panel; when it appears, this form is moved right to the panel's
        ' width if its left edge is inside it.
        frmMDI.PanBookMark.Visible = Not (frmMDI.PanBookMark.Visible)
        If frmMDI.PanBookMark.Visible Then
            If Me.Left < frmMDI.PanBookMark.Width Then
                Me.Left = frmMDI.PanBookMark.Width
            End If
            frmMDI.LstBookMark.Focus()
        End If

    End Sub
    '---------------------------------------------------------------
    Private Sub cmdResetHeight_Click(sender As System.Object, e As System.EventArgs) Handles cmdResetHeight.Click
        ' The splitter bar goes back to half the form height and pResizeForm lays the controls out
        ' around it.
        lblBar.Top = Me.Height / 2
        pResizeForm()
        If TxtSQL.Text.Length = 0 Then
            TxtSQL.SelectionStart = 0
        Else
            TxtSQL.SelectionStart = TxtSQL.Text.Length
        End If
        TxtSQL.Focus()   '右クリックメニューでフォーカス失われるため追加
    End Sub
    Private Sub cmdMin_Click(sender As System.Object, e As System.EventArgs) Handles cmdMin.Click
        ' mbolResize is raised only while the two size assignments run and is cleared before
        ' pResizeForm lays the form out once.
        mbolResize = True
        '幅を本来の戻す
        Me.Width = 827
        Me.Height = 602
        mbolResize = False
        pResizeForm()
    End Sub

    Private Sub CmbFontSize_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbFontSize.SelectedIndexChanged

        ' Changes before the form is shown are ignored, and a SelectedIndex of -1 means no size is
        ' chosen, so nothing is applied.
        If mbolShown = False Then Exit Sub
        If CmbFontSize.SelectedIndex <> -1 Then
            SetFontSize2SQLTextBox()

            ' The size is applied to the SQL box first, then both the size and name combo boxes
            ' are passed to pSQLWindowSetFontSize.
            pSQLWindowSetFontSize(Me, CmbFontSize, cmbFontName)
        End If
        TxtSQL.Focus()

    End Sub
    Private Sub objMenuPopUpClear_Click(sender As System.Object, e As System.EventArgs) Handles objMenuPopUpClear.Click
        ' Clearing the statement also hides lblMessage.
        TxtSQL.Text = ""
        If lblMessage.Visible Then
            lblMessage.Visible = False
        End If
    End Sub
    Private Sub objMenuPopUpPaste_Click(sender As System.Object, e As System.EventArgs) Handles objMenuPopUpPaste.Click
        ' ClipBoardPaste is called only when the clipboard text is not blank according to IsNull.
        If Not (IsNull(Clipboard.GetText, True)) Then
            ClipBoardPaste(Clipboard.GetText)
        End If

    End Sub
    ''' <summary>
    ''' Copies the trimmed statement, not a selection, to the clipboard with two line breaks
    ''' appended; any clipboard exception is swallowed.
    ''' </summary>
    Private Sub objMenuPopUpSelectALL_Click(sender As System.Object, e As System.EventArgs) Handles objMenuPopUpSelectALL.Click
        Dim strText As String

        Try
            strText = TxtSQL.Text.Trim
            strText = strText.Replace(vbCr, vbCrLf)
            strText = strText.Replace(vbLf, vbCrLf)

            Clipboard.SetText(strText & vbCrLf & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub objMenuPopUpCodeVB_Click(sender As System.Object, e As System.EventArgs) Handles objMenuPopUpCodeVB.Click
        ' With no statement, a fixed message is placed on the clipboard instead of code.
        If IsNull(TxtSQL.Text, True) Then
            Clipboard.Clear()
            Clipboard.SetText("SQL文はないよ")
            Exit Sub
        End If
        Dim buf As String = ""
        Dim i As Integer = 0

        ' A single-element array covers text without LF; otherwise CRs are removed before
        ' splitting so no line carries a stray CR.
        Dim sBuf(0) As String
        If InStr(TxtSQL.Text, vbLf) = 0 Then
            sBuf(0) = TxtSQL.Text
        Else
            sBuf = Split(Replace(TxtSQL.Text, vbCr, ""), vbLf)
        End If
        ' Produces VB source: the first line assigns and later lines append with a leading space
        ' inside the quotes, so the joined string keeps words apart. "SELECT *" and "FROM t"
        ' become Sql = "SELECT *" and Sql &= " FROM t".
        For i = 0 To UBound(sBuf)
            If i = 0 Then
                buf = buf & " Sql = """ & sBuf(i) & """" & vbCrLf
            Else
                buf = buf & " Sql &= "" " & sBuf(i) & """" & vbCrLf
            End If
        Next
        Clipboard.Clear()
        Clipboard.SetText(buf)
    End Sub
    Private Sub objMenuPopUpCodePLSQL_Click(sender As System.Object, e As System.EventArgs) Handles objMenuPopUpCodePLSQL.Click
        ' Same splitting as the VB copy, but each line is only indented by one space and ended
        ' with CRLF, giving text that can be pasted into PL/SQL as is.
        If IsNull(TxtSQL.Text, True) Then
            Clipboard.Clear()
            Clipboard.SetText("SQL文はないよ")
            Exit Sub
        End If
        Dim buf As String = ""
        Dim i As Integer = 0

        Dim sBuf(0) As String
        If InStr(TxtSQL.Text, vbLf) = 0 Then
            sBuf(0) = TxtSQL.Text
        Else
            sBuf = Split(Replace(TxtSQL.Text, vbCr, ""), vbLf)
        End If
        For i = 0 To UBound(sBuf)
            buf = buf & " " & sBuf(i) & vbCrLf
        Next
        Clipboard.Clear()
        Clipboard.SetText(buf)
    End Sub
    Private Sub objMenuPopUpPutIndex_Click(sender As System.Object, e As System.EventArgs) Handles objMenuPopUpPutIndex.Click
        Dim strText As String = ""

        ' Reads the current grid cell in upper case; only text containing both "INDEX " and
        ' "SCAN", such as "index range scan", is passed to PutIndexField, and any other value does
        ' nothing.
        strText = UCase(pIn2String(objGrid(objGrid.CurrentCell.ColumnIndex, objGrid.CurrentCell.RowIndex).Value, False, "", False))
        If InStr(strText, "INDEX ") > 0 Then
            If InStr(strText, "SCAN") > 0 Then
                PutIndexField(strText)
            End If
        End If

    End Sub
    Private Sub CmdExcel2_Click(sender As System.Object, e As System.EventArgs) Handles CmdExcel2.Click
        '----------------
        '　フォーカス
        '----------------
        TxtSQL.Focus()

        ' Same checks and file naming as the Excel button; only the export routine differs.
        If pIn2Numeric(objlblStatusNum.Text) = 0 Then
            Dim strMsg As String = "出力するデータが存在しません."
            MsgBox(strMsg, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If

        Dim strWorkfile As String = "temptemp.csv"
        If pinfSys.bolPutExcelFile2Time Then
            strWorkfile = "temptemp_" & Format(Now(), "yyyyMMddHHmmss") & ".csv"
        End If
        pPutDataGrid2ExcelTate(strWorkfile, objGrid)

    End Sub
    Private Sub objMenuPopUpWhere_Click(sender As System.Object, e As System.EventArgs) Handles objMenuPopUpWhere.Click
        ' The target is chosen by the active control's name: the grid builds the condition from
        ' the current cell, the two value lists from their selected item, and any other control
        ' does nothing.
        If ActiveControl.Name.ToLower = "objgrid" Then
            SetWhereGridtoSQL()
        ElseIf ActiveControl.Name.ToLower = "lstvalue" Then
            SetWhereLstValuetoSQL(LstValue)
        ElseIf ActiveControl.Name.ToLower = "lstvaluewhere" Then
            SetWhereLstValuetoSQL(LstValueWhere)
        End If
    End Sub
    '------------------------------------------------------------------------------
    '　最後のエラーを閉じる
    Private Sub CmdCloseLog_Click(sender As System.Object, e As System.EventArgs) Handles CmdCloseLog.Click
        ' Hiding the error box also lets objGrid_CellPainting draw row numbers again, since it
        ' returns early while TxtSQLErr is visible.
        CmdCloseLog.Visible = False
        TxtSQLErr.Visible = False
    End Sub
    '------------------------------------------------------------------------------
    '　SQL文にダブルクリックイベント
    '　機能：ダブルクリックされたカラム位置を特定
    Private Sub TxtSQL_DoubleClick(sender As System.Object, e As System.EventArgs) Handles TxtSQL.DoubleClick
        ' Selects the token around the caret, bounded by the nearest space, LF or comma on each
        ' side. It does nothing while Ctrl is held (mKeyControl from KeyDown and KeyUp), while
        ' mbolEventsReadSQL is set, on empty text, or while an earlier call still has
        ' mSQLDoubleClickEvent set.
        If mbolEventsReadSQL Then Exit Sub
        If mKeyControl Then
            Exit Sub
        End If

        If TxtSQL.Text.Length = 0 Then
            Exit Sub
        End If
        If mSQLDoubleClickEvent Then
            Exit Sub
        End If
        If mSQLDoubleClickEvent = False Then
            mSQLDoubleClickEvent = True
        Else
            Exit Sub
        End If

        Dim iCurr As Integer = TxtSQL.SelectionStart
        Dim NextSpc As Integer = 0
        Dim SpcNum As Integer = 0
        Dim NextLocSpc As Integer = 0
        Dim LocSpcNum As Integer = 0
        Dim NextComma As Integer = 0
        Dim CommaNum As Integer = 0

        ' Each LastIndexOf searches backward from the caret; -1 is mapped to 0, so a delimiter at
        ' index 0 counts the same as none.
        SpcNum = TxtSQL.Text.LastIndexOf(" ", iCurr)
        LocSpcNum = TxtSQL.Text.LastIndexOf(vbLf, iCurr)
        CommaNum = TxtSQL.Text.LastIndexOf(",", iCurr)

        If SpcNum = -1 Then
            SpcNum = 0
        End If
        If LocSpcNum = -1 Then
            LocSpcNum = 0
        End If
        If CommaNum = -1 Then
            CommaNum = 0
        End If

        ' With no delimiter before the caret, the start stays at the current SelectionStart and
        ' only the end is searched.
        If SpcNum = 0 And LocSpcNum = 0 And CommaNum = 0 Then
            GoTo L_DoubleClick_1
        End If
        '最大値を求める
        iCurr = inNum3MaxNum(SpcNum, LocSpcNum, CommaNum)

        ' The selection starts just after the closest delimiter. In "SELECT a,bcd FROM t" with the
        ' caret on "c" (index 10), the space is at 6 and the comma at 8, so the maximum is 8 and
        ' the start becomes 9.
        If iCurr > -1 Then
            TxtSQL.SelectionStart = iCurr + 1
        End If

L_DoubleClick_1:
        iCurr = TxtSQL.SelectionStart

        ' Searching from iCurr + 1 skips the character at the start itself.
        NextSpc = TxtSQL.Text.IndexOf(" ", iCurr + 1)
        NextLocSpc = TxtSQL.Text.IndexOf(vbLf, iCurr + 1)
        NextComma = TxtSQL.Text.IndexOf(",", iCurr + 1)
        If NextSpc = -1 Then
            NextSpc = 0
        End If
        If NextLocSpc = -1 Then
            NextLocSpc = 0
        End If
        If NextComma = -1 Then
            NextComma = 0
        End If
        ' When no delimiter follows, the end is the text length, so the selection runs to the end
        ' of the statement.
        If NextSpc = 0 And NextLocSpc = 0 And NextComma = 0 Then
            NextLocSpc = TxtSQL.Text.Length
        End If

        Dim iSelL As Integer
        '最小値を求める
        iSelL = inNum3MinNum(NextSpc, NextLocSpc, NextComma)
        ' The length is the end index minus the start, so the ending delimiter stays unselected;
        ' an end of 12 with a start of 9 selects "bcd".
        If iSelL > 0 Then
            TxtSQL.SelectionLength = iSelL - iCurr
        End If

        ' Cleared at the end of every path, including the jump taken when no delimiter precedes
        ' the caret.
        mSQLDoubleClickEvent = False

    End Sub

    Private Sub TxtSQL_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtSQL.KeyDown
        If mbolEventsReadSQL Then Exit Sub
        ' Any key pressed with Ctrl sets the flag, and any key release clears it, so a
        ' double-click during a Ctrl chord is ignored.
        If e.Control Then
            mKeyControl = True
        End If

    End Sub
    Private Sub TxtSQL_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtSQL.KeyUp
        If mbolEventsReadSQL Then Exit Sub
        mKeyControl = False
    End Sub
    Private Sub TxtSQL_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TxtSQL.MouseDown
        If mbolEventsReadSQL Then Exit Sub
        ' A right-click in the SQL box enables the text-oriented menu items and disables the grid
        ' ones; objGrid_MouseDown sets the opposite, and the group-copy item is disabled in both.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            objMenuPopup2.Enabled = True
            objMenuPopUpPutIndex.Visible = False
            objMenuPopUpPaste.Enabled = True
            objMenuPopUpClear.Enabled = True
            objMenuPopUpCodeVB.Enabled = True
            objMenuPopUpCodePLSQL.Enabled = True
            objMenuPopUpSaveItem.Enabled = True
            objMenuPopUpWhere.Enabled = False
            objMenuPopUpGroup.Enabled = False
            objMenuPopUpGroupCopy.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' SQL文入力スタート
    ''' </summary>
    Private Sub TxtSQL_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtSQL.TextChanged
        If mbolEventsReadSQL Then Exit Sub
        If mbolShown = False Then
            Exit Sub
        End If

        ' Any edit after the form is shown clears pOpenSelectTable.
        If pOpenSelectTable Then
            pOpenSelectTable = False
        End If

        Dim strSQL As String = TxtSQL.Text
        Dim iStart As Integer = 0
        Dim iEnd As Integer = 0

        ' Substring treats iEnd as a length, and any range exception from it is swallowed.
        SqlTextStartEnd(TxtSQL.Text, iStart, iEnd)

        Try
            strSQL = strSQL.Substring(iStart, iEnd).Trim
        Catch ex As Exception
        End Try

    End Sub

    Private Sub objGrid_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles objGrid.CellClick
    End Sub
    Private Sub objGrid_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles objGrid.CellFormatting
        ' Missing cells, DBNull values and the literal text "(null)" are shaded light gray; every
        ' other formatted cell is set to white.
        If IsNull(objGrid(e.ColumnIndex, e.RowIndex), True) Or IsNothing(objGrid(e.ColumnIndex, e.RowIndex)) Or IsDBNull(objGrid(e.ColumnIndex, e.RowIndex).Value) Then
            objGrid(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.LightGray
        ElseIf pIn2String(objGrid(e.ColumnIndex, e.RowIndex).Value, False, "", False) = "(null)" Then
            objGrid(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.LightGray
        Else
            objGrid(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.White
        End If
    End Sub
    '------------------------------------------------------------------------------
    '　機能：データグリッドの行削除時に削除するか確認する
    '------------------------------------------------------------------------------
    Sub objGrid_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles objGrid.UserDeletingRow
        Dim ans As MsgBoxResult
        ' The default button is No, so Enter keeps the row. On Yes the grid removes the row and
        ' objGrid_UserDeletedRow writes the changes to the database.
        ans = MsgBox("選択行を削除しますか?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "確認")

        If ans = MsgBoxResult.No Then
            e.Cancel = True
        End If
    End Sub
    Private Sub objGrid_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles objGrid.UserDeletedRow
        ' Runs right after a confirmed deletion, so the removed row is sent to the database
        ' through CmdUpDate_Click.
        CmdUpDate_Click(sender, e)
    End Sub
    '------------------------------------------------------------------------------
    '　機能：データグリッドのペイントイベント
    '　処理：行番号の描画
    '------------------------------------------------------------------------------
    Private Sub objGrid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles objGrid.CellPainting
        ' Row numbers are not drawn while mGridEvents is set or the error box is shown.
        If mGridEvents Then
            Exit Sub
        End If
        If TxtSQLErr.Visible Then
            Exit Sub
        End If

        ' Column index -1 is the row header; only header cells of real rows (row index 0 or more)
        ' are custom-painted.
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            Select Case e.ColumnIndex
                Case Is = -1     '行番号
                    'セルの再描画
                    e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

                    Dim indexRect As Rectangle = e.CellBounds

                    ' Shrinks the rectangle by 2 pixels on every side, so a 40 by 22 header draws
                    ' its number in 36 by 18.
                    indexRect.Inflate(-2, -2)

                    '行数の描画
                    TextRenderer.DrawText(e.Graphics, _
                        (e.RowIndex + 1).ToString(), _
                        e.CellStyle.Font, _
                        indexRect, _
                        e.CellStyle.ForeColor, _
                        TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)

                    ' Marking the event handled stops the grid painting its default header over
                    ' the number; row index 0 shows "1".
                    e.Handled = True
                Case Else
            End Select
        End If

    End Sub
    Private Sub objGrid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles objGrid.CellValueChanged
        '変更があったフィールドをピンク色にする
        objGrid(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.LightPink
    End Sub
    ''' <summary>
    ''' 選択フィールド
    ''' </summary>
    Private Sub objGrid_CurrentCellChanged(sender As Object, e As EventArgs) Handles objGrid.CurrentCellChanged
        ' The status label shows the first 50 characters of the current cell, so a 120-character
        ' value shows characters 1 to 50; exceptions, such as when there is no current cell, are
        ' ignored.
        If mGridEvents = False Then
            Try
                objlblStatus.Text = Mid(objGrid.CurrentCell.Value, 1, 50)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Having a handler, even an empty one, stops the grid showing its default error dialog for
    ''' data errors.
    ''' </summary>
    Private Sub objGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles objGrid.DataError
    End Sub

    Private Sub objGrid_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles objGrid.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            '空データでメニュー不要の場合（非活性に）
            If objGrid.RowCount = 0 Then
                ' With no rows the whole menu is disabled, so right-clicking an empty grid offers
                ' nothing.
                objMenuPopup2.Enabled = False
                Return
            End If

            objMenuPopUpPutIndex.Visible = False
            objMenuPopUpPaste.Enabled = False
            objMenuPopUpClear.Enabled = False
            objMenuPopUpCodeVB.Enabled = False
            objMenuPopUpCodePLSQL.Enabled = False
            objMenuPopUpSaveItem.Enabled = False
            objMenuPopUpWhere.Enabled = True
            objMenuPopUpGroup.Enabled = True
            objMenuPopUpGroupCopy.Enabled = False
        End If

    End Sub
    '------------------------------------------------------------------------------
    '　機能：ブックマークに登録
    Private Sub objMenuPopUpSaveItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles objMenuPopUpSaveItem.Click
        ' Saves the selected text to lstItem. LFs become the marker "<CRLF>" so each item stays on
        ' one line; lstItem_DoubleClick turns them back, and CRs are kept as they are.
        Dim OpStart As Integer = TxtSQL.SelectionStart
        Dim OpLen As Integer = TxtSQL.SelectedText.Length
        Dim strOp As String = ""

        If TxtSQL.Text.Length = 0 Then
            Exit Sub
        End If
        If OpLen = 0 Then
            Exit Sub
        End If

        strOp = TxtSQL.Text.Substring(OpStart, OpLen)

        If strOp.IndexOf(vbLf) <> -1 Then
            strOp = strOp.Replace(vbLf, "<CRLF>")
        End If

        Dim iBefore As Integer = lstItem.Items.Count
        pAddListBoxItem(strOp, lstItem, True, False, True, False, False, False, True)

        ' When pAddListBoxItem leaves the item count unchanged, nothing is saved or passed to
        ' pSQLWindowSetItem.
        If iBefore = lstItem.Items.Count Then
            Exit Sub
        End If

        GetSaveItem(eGetSave.eSave)

        pSQLWindowSetItem(strOp, Me, lstItem)

    End Sub

    '---------------------------------------------------------------
    '　停止
    '---------------------------------------------------------------
    Private Sub CmdStop_Click(sender As System.Object, e As System.EventArgs) Handles CmdStop.Click
        ' Raises mStop for code that checks it, hides the button and lets pending window messages
        ' run.
        mStop = True
        CmdStop.Visible = False
        Application.DoEvents()
    End Sub
    '---------------------------------------------------------------
    Private Sub lblBar_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lblBar.MouseUp

        ' The mouse position on release, in client coordinates, sets where the SQL box ends;
        ' objGrid's left offset is used as the margin. With Y = 300, a margin of 8 and a bar
        ' height of 6, TxtSQL becomes 286 high and the bar sits 8 below its bottom.
        Dim p As Point = Windows.Forms.Cursor.Position
        Dim pp As Point = Me.PointToClient(p)
        Dim X As Integer = pp.X
        Dim Y As Integer = pp.Y
        Dim stinf As pinfWH = pGetFormClientSize(Me) 'クライエイントサイズ

        Dim Space As Integer = objGrid.Left()
        Dim lblHeight As Integer = lblBar.Height

        TxtSQL.Height = Y - Space - lblHeight
        lblBar.Top = TxtSQL.Top + TxtSQL.Height + Space

        ' The form is laid out again for the new heights, then the bar position is passed to
        ' pSQLWindowSetBar.
        frmSQL_Resize(sender, e)

        pSQLWindowSetBar(Me, lblBar)

    End Sub

    Private Sub objGrid_SortCompare(sender As Object, e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles objGrid.SortCompare

        Dim strFormat As String = e.Column.DefaultCellStyle.Format

        If strFormat = pDATAGRIDVIEW_FORMAT_NUMBER Then
            ' Numeric columns compare by value, so "10" sorts after "9". Math.Sign of the
            ' difference gives the order, so a gap below 1 is not rounded to equal and a large
            ' one does not overflow. Other columns keep the grid's default text comparison.
            e.SortResult = Math.Sign(Val(e.CellValue1) - Val(e.CellValue2))
            e.Handled = True
        End If

    End Sub
    Private Sub objGridF_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles objGridF.RowEnter

        ' Selecting a row in objGridF scrolls objGrid to the column whose 1-based number is in
        ' that row's third cell. The indexer takes (column, row), so a value of 3 shows column
        ' index 2 of row 0 first; errors go to the status label.
        If mGridEvents Then Exit Sub

        Try

            If objGrid.RowCount = 0 Then
                'フリーズしていることがある
                Exit Sub
            End If

            If objGrid.RowCount = 0 Then
                Exit Sub
            End If
            Dim iRow As Integer = pIn2Number(objGridF(2, e.RowIndex).Value)

            objGrid.FirstDisplayedCell = objGrid(iRow - 1, 0)

        Catch ex As Exception
            objlblStatus.Text = ex.Message
        End Try
    End Sub

    Private Sub objGridF_SortCompare(sender As Object, e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles objGridF.SortCompare

        Dim strFormat As String = e.Column.DefaultCellStyle.Format

        ' Numeric columns of this grid compare by Val of the cell values; other columns keep the
        ' default comparison.
        If strFormat = pDATAGRIDVIEW_FORMAT_NUMBER Then
            e.SortResult = (Val(e.CellValue1) - Val(e.CellValue2))
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' SQL実行器へ
    ''' </summary>
    Private Sub CmdSQLWindow_Click(sender As System.Object, e As System.EventArgs) Handles CmdSQLWindow.Click
        TxtSQL.Focus()
        ' Focus returns to the SQL box, then the main window's SQL tool-strip handler runs.
        frmMDI.objToolStripSQL_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 履歴ダブルクリック
    ''' </summary>
    Private Sub lstItem_DoubleClick(sender As Object, e As EventArgs) Handles lstItem.DoubleClick

        ' Appends the selected saved item on a new line, turning each "<CRLF>" marker back into
        ' LF; "a<CRLF>b" adds LF, "a", LF, "b".
        If lstItem.Items.Count = 0 Then
            Exit Sub
        End If
        If lstItem.SelectedIndex = -1 Then
            Exit Sub
        End If
        '最終行に設定
        TxtSQL.Text &= vbLf & lstItem.Text.Replace("<CRLF>", vbLf)
        '選択状態を解除
        TxtSQL.SelectionStart = TxtSQL.Text.Length
    End Sub
    ''' <summary>
    ''' すべて削除
    ''' </summary>
    Private Sub objMenuItemDelAll_Click(sender As Object, e As EventArgs) Handles objMenuItemDelAll.Click
        If lstItem.Items.Count = 0 Then
            Exit Sub
        End If
        Dim ans As MsgBoxResult
        ans = MsgBox("全て削除します.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")
        If ans = MsgBoxResult.Yes Then
            ' After confirmation the list is emptied through pSQLWindowDelItem and the empty list
            ' is saved with GetSaveItem.
            pSQLWindowDelItem("", lstItem, True)
            GetSaveItem(eGetSave.eSave)
        End If
    End Sub

    ''' <summary>
    ''' 1個削除
    ''' </summary>
    Private Sub objMenuItemDel1_Click(sender As Object, e As EventArgs) Handles objMenuItemDel1.Click

        If lstItem.SelectedIndex = -1 Then
            Exit Sub
        End If
        ' Removes the selected item by its text, then saves the list.
        pSQLWindowDelItem(lstItem.Text, lstItem, False)
        GetSaveItem(eGetSave.eSave)

    End Sub

    ''' <summary>
    ''' データグリッドかビューに入力された内容をコミット
    ''' </summary>
    Private Sub CmdUpDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUpDate.Click

        Try
            ' A grid with no data source has nothing to write. Update sends the data source's
            ' changes through mOraAdpter; success shows lblCommit and a failure shows the error
            ' text in a dialog.
            If objGrid.DataSource Is Nothing Then
                Exit Sub
            End If

            mOraAdpter.Update(objGrid.DataSource)

            lblCommit.Visible = True

        Catch ex As Exception
            MsgBox("更新でエラーがありました." & vbCrLf & " " & ex.Message & vbCrLf & "のエラーがありました", MsgBoxStyle.Critical, "確認")
        End Try

    End Sub



    ''' <summary>
    ''' 前の履歴を表示
    ''' </summary>
    Private Sub CmdPrev_Click(sender As Object, e As EventArgs) Handles CmdPrev.Click
        If LstHistoryCurr.Items.Count <> 0 Then
            ' mSQLIndexCurr walks back through LstHistoryCurr and stops at 0; a failed read leaves
            ' the statement unchanged.
            If mSQLIndexCurr <> 0 Then
                mSQLIndexCurr -= 1
                Try
                    TxtSQL.Text = LstHistoryCurr.Items(mSQLIndexCurr)
                Catch ex As Exception
                End Try
            End If
        End If
        TxtSQL.Focus()
    End Sub
    ''' <summary>
    ''' 次の履歴を表示
    ''' </summary>
    Private Sub CmdNext_Click(sender As Object, e As EventArgs) Handles CmdNext.Click
        If LstHistoryCurr.Items.Count <> 0 Then
            ' Steps forward while the index differs from the item count; a read that throws leaves
            ' the statement unchanged.
            If mSQLIndexCurr <> LstHistoryCurr.Items.Count Then
                Try
                    mSQLIndexCurr += 1
                    Try
                        TxtSQL.Text = LstHistoryCurr.Items(mSQLIndexCurr)
                    Catch ex As Exception
                    End Try

                Catch ex As Exception
                End Try
            End If
        End If

        TxtSQL.Focus()
    End Sub

    ''' <summary>
    ''' rightメニュー　カラムのグループ
    ''' </summary>
    Private Sub objMenuPopUpGroup_Click(sender As Object, e As EventArgs) Handles objMenuPopUpGroup.Click
        ' Grouping works from mPrevSQL; when it is empty nothing happens.
        Dim strSQL As String = mPrevSQL

        If strSQL.Length = 0 Then
            Exit Sub
        End If

        Try
            Dim iCurr As Integer = objGrid.CurrentCell.ColumnIndex
            Dim strValue As String = objGrid.Columns(iCurr).HeaderText
            Dim strNumType As String = ""


            ' Date/time and text column types get a single-quote mark in TxtMark and all other
            ' types get none; SetColumnValueList then fills the value list for the column's header
            ' name, and any exception is ignored.
            strNumType = minfColumn(iCurr).strType
            If strNumType = "日付/時間" OrElse strNumType = "文字" Then
                TxtMark.Text = "'"
            Else
                TxtMark.Text = ""
            End If

            SetColumnValueList(strSQL, strValue)

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' コピー
    ''' </summary>
    Private Sub objMenuPopUpGroupCopy_Click(sender As Object, e As EventArgs) Handles objMenuPopUpGroupCopy.Click
        If LstValue.Items.Count = 0 Then
            Exit Sub
        End If
        Dim strData As String = ""
        Dim i As Integer = 0

        Try
            Clipboard.Clear()

            ' Joins all values with CRLF and no trailing break: items A, B and C become "A", CRLF,
            ' "B", CRLF, "C".
            For i = 0 To LstValue.Items.Count - 1
                If i = 0 Then
                    strData = LstValue.Items(i).ToString
                Else
                    strData = strData & vbCrLf & LstValue.Items(i).ToString
                End If
            Next
            Clipboard.SetText(strData)


        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' 値一覧を閉じる
    ''' </summary>
    Private Sub CmdCloseValue_Click(sender As Object, e As EventArgs) Handles CmdCloseValue.Click
        PanValue.Visible = False
    End Sub

    ''' <summary>
    ''' where に追加
    ''' </summary>
    Private Sub LstValue_DoubleClick(sender As Object, e As EventArgs) Handles LstValue.DoubleClick

        ' Double-clicking a value goes to objMenuPopUpWhere_Click, which picks the list from the
        ' active control's name.
        If LstValue.SelectedIndex = -1 Then
            Exit Sub
        End If
        If LstValue.Items.Count = 0 Then
            Exit Sub
        End If
        objMenuPopUpWhere_Click(sender, e)

    End Sub

#End Region

#Region "プロパティ"
#End Region

End Class
