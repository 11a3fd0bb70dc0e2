' Shows the structure of one Oracle table or view and turns it into SQL text and export files. A
' table load reads column definitions, key flags, storage statistics and the index list into
' objGrid, and mirrors each column into the minfFd array in load order. A view load instead puts
' the view's SQL text into TxtSQL, which takes the grid's place. When ChkData is on, sample rows
' fill objGridData, and that checkbox state is kept in a per-form ini file. Buttons and popup
' menus read the grid's selected cells or minfFd to build SELECT, ALTER TABLE and ANALYZE
' statements for SQL windows, VB source for SELECT, INSERT and UPDATE on the clipboard, or CSV and
' Excel files; many handlers share mbolEvents as a busy flag, and CreateSelectSQL depends on a
' prior table load having filled minfFd and mFdCount.
Imports System.IO

''' <summary>
''' Several instances can exist. The main one (pSubWindow False) hides its title-bar close button
''' and refuses user closing, while sub windows close normally and remove themselves from frmTables'
''' window list.
''' </summary>
Public Class frmTableInfo
    ''' <summary>
    ''' Stays False until the Shown event, so the Resize handler, which also fires while the form is
    ''' created and loaded, only lays out controls once they have their final sizes.
    ''' </summary>
    Dim mActiveForm As Boolean = False
    ''' <summary>
    ''' Horizontal gap in pixels between CmdGetRow's right edge and CmdExcel's left edge, measured
    ''' once in Load from the designer layout.
    ''' </summary>
    Dim mintButtonInterval As Integer = 0
    ''' <summary>
    ''' True while CmdGetRow's record count query runs, so a re-entering click returns before
    ''' another count is started.
    ''' </summary>
    Dim mRunWait As Boolean = False

    ''' <summary>
    ''' Busy flag: many handlers return at once when it is set, set it while they work and clear it
    ''' before leaving. Load also sets it so that restoring ChkData from the ini file does not run
    ''' ChkData_CheckedChanged, which would save the setting straight back and relayout before the
    ''' form is shown.
    ''' </summary>
    Dim mbolEvents As Boolean = False
    ''' <summary>
    ''' When True, objGrid_RowEnter skips scrolling the sample-data grid.
    ''' </summary>
    Dim mbolGridEvents As Boolean = False

    '起動中のフォームから起動の場合のSQL用
    Public pSubWindow As Boolean = False

    ''' <summary>
    ''' Runs the "Select * From" sample query into objGridData for both table and view loads.
    ''' </summary>
    Dim clsOraSelect As New clsOracleODPSelect

    ''' <summary>
    ''' Data adapter handed to clsOraSelect for the sample query together with minfColumn; this form
    ''' reads neither of them itself.
    ''' </summary>
    Dim mOraAdpter As Oracle.ManagedDataAccess.Client.OracleDataAdapter

    Dim minfColumn As New ArrayList     'allSpreadObject内で使用するフィールド情報(clsDataFieldInfo型)

    ''' <summary>
    ''' Pixels kept free below the lowest stacked control when Resize gives objGrid the remaining
    ''' height.
    ''' </summary>
    Private mUNDER_MARGIN As Integer = 40
    Private mINTERVAL As Integer = mCOL_SET_LENGTH

    ''' <summary>
    ''' Name of the object last loaded with success, including any owner prefix as typed. Each load
    ''' clears it first, so it is empty after a failed load; CmdGetRow counts the rows of this name.
    ''' </summary>
    Private mTableName As String = ""
    ''' <summary>
    ''' Result of the last reload started by CmdRefresh, taken through CInt of the loader's Boolean,
    ''' so True is stored as -1 and False as 0.
    ''' </summary>
    Private mRetval As Integer = 0

    ''' <summary>
    ''' Row limit for the sample query. When 0 at load time it is set from pinfSys.intSampleRecNum,
    ''' and to 100 if that is 0 too; this form does not reset it afterwards.
    ''' </summary>
    Public pintPutDataRow As Integer = 0

    ''' <summary>
    ''' Column indexes of objGrid; they must match the order in which GridIni adds the columns.
    ''' Columns 0 to 6 are shown, 7 to 11 are hidden helpers filled by the table load.
    ''' </summary>
    Private Const mCOL_COLUMNNAME As Integer = 0
    Public Const mCOL_PKEY As Integer = 1
    Public Const mCOL_DATATYPE As Integer = 2
    Private Const mCOL_LENGTH As Integer = 3
    Private Const mCOL_NULL As Integer = 4
    Private Const mCOL_DEFAULT As Integer = 5
    Private Const mCOL_COMMENT As Integer = 6
    Private Const mCOL_CHAR_LENGTH As Integer = 7
    Private Const mCOL_DATA_PRECISION As Integer = 8
    Private Const mCOL_DATA_SCALE As Integer = 9
    ''' <summary>
    ''' Hidden flag column: "0" when a column has no length to print (CHAR_LENGTH 0 and both
    ''' precision and scale empty, as for DATE or an unconstrained NUMBER), "1" otherwise.
    ''' CreateAlterTableSQL omits the "(length)" part for "0". The same constant also serves as a
    ''' padding width of 10 in the index list.
    ''' </summary>
    Private Const mCOL_SET_LENGTH As Integer = 10
    ''' <summary>
    ''' Hidden 1-based load order (column_id order). It survives user sorting, so CreateSelectSQL
    ''' uses it minus 1 as the minfFd index and objGrid_RowEnter uses it minus 1 as the sample-grid
    ''' column index.
    ''' </summary>
    Private Const mCOL_表示順 As Integer = 11

    ''' <summary>
    ''' lblObject holds one of these after a load, and handlers compare it to choose between table
    ''' behaviour (grid, generated SELECT) and view behaviour (TxtSQL text).
    ''' </summary>
    Private Const mMSG_TABLE As String = "TABLE"
    Private Const mMSG_VIEW As String = "VIEW"
    ''' <summary>
    ''' Captions for CmdDDL; pFormIni and the DDL toggle put the button back to the first one.
    ''' </summary>
    Private Const mMSG_DDL確認 As String = "DDL確認"
    Private Const mMSG_DDL閉 As String = "DDL閉じる"

    Dim mPasteFlag As Boolean = False

    ''' <summary>
    ''' One entry per table column in load order, valid from index 0 to mFdCount. mFdCount is -1
    ''' when nothing is loaded; pFormIni then leaves a single blank element that the first ReDim
    ''' Preserve of the next load overwrites at index 0.
    ''' </summary>
    Private minfFd() As minfFeild
    Private mFdCount As Integer = 0

    ''' <summary>
    ''' Chooses the ADD, MODIFY or DROP form of the script built by CreateAlterTableSQL.
    ''' </summary>
    Private Enum eAlterTable As Integer
        eAdd = 1
        eModify = 2
        eDrop = 3
    End Enum

    ''' <summary>
    ''' Per-column facts kept apart from the grid, so SQL generation works in load order regardless
    ''' of how the user has sorted objGrid.
    ''' </summary>
    Private Structure minfFeild
        Dim ColumnName As String        'フィールド名
        Dim TypeName As String          '型名
        ''' <summary>
        ''' LenAll and LenDecimal are filled only for columns without CHAR_USED: NUMBER(10,2) gives
        ''' 10 and 2, other such types give DATA_LENGTH and 0.
        ''' </summary>
        Dim LenAll As Integer           '長さ
        Dim LenDecimal As Integer       '小数点以下
        Dim Key As Boolean              'キー True:あり、False:なし
        Dim NullIs As Boolean           'Null True:あり、False:なし
        ''' <summary>
        ''' 1-based position in load order, the same number as the hidden 表示順 grid column.
        ''' </summary>
        Dim RowNo As Integer            'レコード番号
        ''' <summary>
        ''' Set by CreateSelectSQL with bolSelect True for columns that have at least one selected
        ''' cell; that call first clears it on every entry.
        ''' </summary>
        Dim bolSelect As Boolean        '選択
    End Structure

    ''' <summary>
    ''' The ChkData setting is saved to the ini file on every path. Beyond that, an application exit
    ''' does nothing more, a sub window removes its title from frmTables' window list, and the main
    ''' window saves its placement through pFormClose.
    ''' </summary>
    Public Sub frmTableInfo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If e.CloseReason = CloseReason.ApplicationExitCall Then
        ElseIf Me.pSubWindow Then
            Call frmTables.pLstWindows2Remove(Me.Text)
        Else
            Me.pFormClose()
        End If
        Call Me.GetSaveFormSetting(eGetSave.eSave)
    End Sub

    ''' <summary>
    ''' Only the main window (pSubWindow False) cancels a user close, which keeps it alive for
    ''' reuse; sub windows close normally, and other close reasons are never cancelled here.
    ''' </summary>
    Private Sub frmTableInfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.pSubWindow Then
        Else
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub frmTableInfo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim rtn As eRetCode = eRetCode.none

        mbolEvents = True

        ' Restores the saved placement; when that fails the form is moved to position 0,0.
        rtn = pGetSaveFormSetting(eGetSave.eGet, Me, True, False, True, False, False, False, False, False)
        If rtn = eRetCode.failed Then
            Me.Left = 0
            Me.Top = 0
        End If

        ' Reads the ini file, setting ChkData and the sample-grid visibility while mbolEvents
        ' still blocks the checkbox handler.
        Call Me.GetSaveFormSetting(eGetSave.eGet)

        ' The main window gets no title-bar close button, matching FormClosing, which cancels its
        ' user close.
        If Not Me.pSubWindow Then
            Call pRemoveTitleBarCloseButtom(Me)
        Else

        End If

        mintButtonInterval = CmdExcel.Left - CmdGetRow.Left - CmdGetRow.Width
        TxtSQL.Visible = False


        ' Kept False here; Shown switches it on and runs the first layout.
        mActiveForm = False

        lblTitle.BackColor = lblTable.BackColor

        ' The edit-mode label sits over the grid's top-left corner and is only visible while
        ' column comments are being edited.
        lblEditColumnMode.Visible = False
        lblEditColumnMode.Left = objGrid.Left
        lblEditColumnMode.Top = objGrid.Top

        CmdPasteColumn.Visible = False
        CmdClose.Top = 0

        lblWk.Visible = False

        mbolEvents = False

        ' The logical-name controls appear only when pbolZZTableInfo is set, which the table and
        ' view loaders check against the database.
        TxtJPNName.Visible = pbolZZTableInfo
        CmdUpdateJPN.Visible = pbolZZTableInfo
        frmTables.CmdSaveTableInfo.Visible = pbolZZTableInfo
    End Sub


    ''' <summary>
    ''' Stacks objGrid, TxtComment, lstIndex and, when visible, objGridData vertically and gives
    ''' objGrid whatever height remains. Example: form height 600, grid top 80, comment 24, index
    ''' list 100 and margin 40 leave a grid of 356; with a 150-high data grid showing it shrinks to
    ''' 206.
    ''' </summary>
    Public Sub frmTableInfo_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Dim wh As New pinfWH

        If mActiveForm Then
            wh = pGetFormClientSize(Me)

            ' The grid width is the client width minus the info panel's width and five times its
            ' left offset, so the panel keeps its place at the left.
            objGrid.Width = wh.w - PanInfo.Width - PanInfo.Left * 5
            objGridData.Width = objGrid.Width

            TxtComment.Width = objGrid.Width - CmdUpDateCommect.Width - pLEFT_MARGIN

            lstIndex.Width = objGrid.Width

            If Not objGridData.Visible Then
                objGrid.Height = Me.Height - objGrid.Location.Y - TxtComment.Height - lstIndex.Height - mUNDER_MARGIN
                TxtComment.Top = objGrid.Location.Y + objGrid.Height
                lstIndex.Top = TxtComment.Location.Y + TxtComment.Height
            Else
                ' Same stacking, with the sample grid placed under the index list.
                objGrid.Height = Me.Height - objGrid.Location.Y - TxtComment.Height - lstIndex.Height - objGridData.Height - mUNDER_MARGIN
                TxtComment.Top = objGrid.Location.Y + objGrid.Height
                lstIndex.Top = TxtComment.Location.Y + TxtComment.Height
                objGridData.Top = lstIndex.Location.Y + lstIndex.Height
                ' The sample grid then gets its own width from its left offset, replacing the
                ' shared width set above.
                objGridData.Width = wh.w - objGridData.Left * 3
            End If

            CmdUpDateCommect.Top = TxtComment.Top
            CmdUpDateCommect.Left = TxtComment.Left + TxtComment.Width + pLEFT_MARGIN

            ' TxtSQL, which shows a view's text and is hidden for tables, covers exactly the grid
            ' area.
            TxtSQL.Top = objGrid.Top
            TxtSQL.Left = objGrid.Left

            ' When the sample grid is showing, the text box gives up that grid's height.
            If Not objGridData.Visible Then
                TxtSQL.Height = wh.h - objGrid.Top * 2
            Else
                TxtSQL.Height = wh.h - objGrid.Top * 2 - objGridData.Height
            End If

            TxtSQL.Width = objGrid.Width

            CmdEditColumnComment.Top = CmdUpDateCommect.Top + CmdUpDateCommect.Height + lblTitle.Top
            CmdEditColumnComment.Left = CmdUpDateCommect.Left

            ' The paste button follows the edit-mode label, using lblTitle.Top as the gap; the
            ' close button sits at the right edge in the same row.
            CmdPasteColumn.Left = lblTitle.Top + lblEditColumnMode.Left + lblEditColumnMode.Width
            CmdClose.Top = CmdPasteColumn.Top
            CmdClose.Left = wh.w - CmdClose.Width - pLEFT_MARGIN

        End If

    End Sub

    ''' <summary>
    ''' Sets mActiveForm before calling Resize directly, since Resize does nothing until then.
    ''' </summary>
    Private Sub frmTableInfo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        mActiveForm = True
        Call frmTableInfo_Resize(sender, e)
    End Sub

    ''' <summary>
    ''' データグリッドをエクセル出力する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExcel.Click
        ' Writes the column-definition grid to a CSV named "templayout_<name>.csv", with the name
        ' first passed through pReplaceNGAscii. An empty object name or a set busy flag ends the
        ' call before anything happens.
        Dim strMsg As String = "出力するデータが存在しません."
        Dim strFile As String = ""

        If IsNull(TxtObjectName.Text, True) Then Exit Sub
        If mbolEvents Then Exit Sub
        mbolEvents = True

        If objGrid.RowCount = 0 Then
            MsgBox(strMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
            mbolEvents = False
            Exit Sub
        End If

        strFile = Trim(TxtObjectName.Text)
        strFile = pReplaceNGAscii(strFile, False, ".")
        Call pPutDataGrid2Excel("templayout_" & strFile & ".csv", objGrid, True, False)

        mbolEvents = False

    End Sub


    ''' <summary>
    ''' エクセル出力ER(複数のテーブルを集約してER図の作成)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdExcelER_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExcelER.Click
        ' Selects the name cell of every row so that CreateExcelER, which reads
        ' objGrid.SelectedCells, includes every row, then deselects those cells again. Redraw is
        ' suspended meanwhile; any exception is swallowed, so the flag, redraw and status message
        ' are restored afterwards either way.
        If mbolEvents Then Exit Sub
        pControlRedrawOff(objGrid)

        mbolEvents = True

        frmMDI.pPutStatusMessage("Excel-ER出力中です", True, False, False)

        Try
            For ix As Integer = 0 To objGrid.Rows.Count - 1 Step 1
                objGrid(0, ix).Selected = True
            Next
            Call CreateExcelER()

            For ix As Integer = 0 To objGrid.Rows.Count - 1 Step 1
                objGrid(0, ix).Selected = False
            Next
        Catch ex As Exception

        End Try

        pControlRedrawOn(objGrid)
        mbolEvents = False

        frmMDI.pPutStatusMessage("", False, False, False)

    End Sub


    ''' <summary>
    ''' ボタン押下時にpObjectGettoolStripMenuItemの設定値で、
    ''' Select結果を取得し、フォームに設定する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdGetRow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdGetRow.Click
        ' Replaces the row-count box with an exact count from pGetTableName2RecordCount for
        ' mTableName. The count shown before (from the statistics or an earlier count) decides
        ' whether to ask first: above 100,000 the user must confirm. Command buttons are disabled
        ' while the query runs.
        Dim dblWork As Double = 0
        Dim strMsg As String = ""
        Dim strTableName As String = ""

        If IsNull(TxtObjectName.Text, True) Then Exit Sub

        If mbolEvents Then Exit Sub
        mbolEvents = True

        If mRunWait Then Exit Sub

        strMsg = "対象テーブルのレコード件数を取得します." & vbCrLf
        strMsg &= "取得時間がかかる、数分かかる場合があります." & vbCrLf
        strMsg &= "処理しますか?"

        strTableName = mTableName

        If pIn2Number(TxtRowNum.Text) > 100000 Then
            pRetMsgBox = MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")
            If pRetMsgBox = MsgBoxResult.No Then
                mbolEvents = False
                Exit Sub
            End If
        End If

        mRunWait = True
        pEnabledCommandBoutton(Me, False, False, True)

        pRetVal = pGetTableName2RecordCount(pOraConn, strTableName, dblWork, strMsg)

        If pRetVal = eRetCode.ok Then
            ' On success the count is shown with thousands separators, e.g. 1234567 as
            ' "1,234,567"; on failure the old text stays.
            TxtRowNum.Text = Format(dblWork, "#,##0")
        End If

        pEnabledCommandBoutton(Me, True, False, True)
        mRunWait = False

        mbolEvents = False

    End Sub

    ''' <summary>
    ''' ボタン押下でSQLウィンドウの起動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdSQLWhere_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSQLWhere.Click
        ' For a table, opens a SQL window with a SELECT of every column and a WHERE on the key
        ' columns, whose values are type-name placeholders; for a view, the window gets the view's
        ' text unchanged.
        Dim strSQL As String = ""

        If IsNull(TxtObjectName.Text, True) Then Exit Sub
        If mbolEvents Then Exit Sub
        mbolEvents = True

        If lblObject.Text = mMSG_TABLE Then
            strSQL = CreateSelectSQL(True)
        Else
            strSQL = TxtSQL.Text
        End If

        Call pOpenSQLWindows(strSQL, Me, TxtObjectName.Text, frmMDI.objMenuOptionSQLWindow.Checked, True, False, False, "")
        mbolEvents = False

    End Sub

    ''' <summary>
    ''' ボタン押下でSQLウィンドウの起動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdSQLWhereSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSQLWhereSelect.Click
        ' Like CmdSQLWhere, but the WHERE lists the columns that have a selected cell instead of
        ' the key columns.
        Dim strSQL As String = ""

        If IsNull(TxtObjectName.Text, True) Then Exit Sub
        If mbolEvents Then Exit Sub
        mbolEvents = True

        If lblObject.Text = mMSG_TABLE Then
            strSQL = CreateSelectSQL(False, True)
        Else
            strSQL = TxtSQL.Text
        End If

        Call pOpenSQLWindows(strSQL, Me, TxtObjectName.Text, frmMDI.objMenuOptionSQLWindow.Checked, True, False, False, "")
        mbolEvents = False

    End Sub

    ''' <summary>
    ''' ボタン押下でSQLウィンドウの起動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdSQLSelection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSQLSelection.Click
        ' Builds a SELECT of the columns whose rows hold selected cells, in SelectedCells order,
        ' and opens it in a SQL window. Every selected cell adds its row's column name, so two
        ' selected cells in one row list that name twice.
        Dim intWork As Integer = 0
        Dim strSQL As String = "Select " & vbCrLf
        Dim strFrom As String = ""
        Dim strMsg As String = ""

        If IsNull(TxtObjectName.Text, True) Then Exit Sub
        If mbolEvents Then Exit Sub
        mbolEvents = True

        For Each objCell As DataGridViewCell In objGrid.SelectedCells
            intWork += 1
            ' The break is added before the name is appended, so it falls before the 5th, 10th and
            ' later names: six cells give "Select", "A,B,C,D" and ",E,F" on three lines.
            If intWork Mod 5 = 0 Then
                strSQL &= vbCrLf
            End If

            If intWork = 1 Then
                strSQL &= objGrid(0, objCell.RowIndex).Value.ToString
            Else
                strSQL &= "," & objGrid(0, objCell.RowIndex).Value.ToString
            End If
        Next

        ' With nothing selected a message is shown and no window opens.
        If intWork = 0 Then
            strMsg = "選択されていません."
            MsgBox(strMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
            mbolEvents = False
            Exit Sub
        End If

        strSQL &= vbCrLf & " From " & TxtObjectName.Text

        Call pOpenSQLWindows(strSQL, Me, TxtObjectName.Text, frmMDI.objMenuOptionSQLWindow.Checked, True, False, False, "")
        mbolEvents = False

    End Sub

    ''' <summary>
    ''' ＤＤＬの確認
    ''' ＤＤＬのソースが表示されていればＤＤＬを削除、それ以外ならＤＤＬソースの取得，表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdDDL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDDL.Click

        ' Toggles between two states: when TxtSQL is showing it is hidden and the caption reset;
        ' otherwise the object's DDL is fetched into frmDDL, which is shown and focused. An empty
        ' DDL result leaves frmDDL as it was.
        Dim strDDL As String = ""

        If IsNull(TxtObjectName.Text, True) Then Exit Sub
        If mbolEvents Then Exit Sub
        mbolEvents = True

        ' After a view load TxtSQL is visible, so the first click hides the view text instead of
        ' fetching DDL.
        If TxtSQL.Visible Then
            TxtSQL.Visible = False
            CmdDDL.Text = mMSG_DDL確認
        Else
            frmMDI.pPutStatusMessage("DDL取得中...", True, False, False)

            strDDL = pODPGetObjectDDL(pOraConn, TxtObjectName.Text)
            If IsNull(strDDL, True) Then
            Else
                If frmDDL.Visible = False Then
                    frmDDL.Visible = True
                End If
                frmDDL.TxtSQL.Text = strDDL

                frmDDL.Activate()
                frmDDL.TxtSQL.Focus()
            End If

            frmMDI.pPutStatusMessage("", False, False, False)

        End If
        mbolEvents = False
    End Sub

    ''' <summary>
    ''' 論理名の更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdUpdateJPN_Click(sender As Object, e As EventArgs) Handles CmdUpdateJPN.Click
        ' Saves TxtJPNName as the object's logical name, then asks frmTables to reload its list so
        ' the new name shows there. Both text boxes must be non-empty.
        If TxtJPNName.Text.Length = 0 Then
            Exit Sub
        End If
        If TxtObjectName.Text.Length = 0 Then
            Exit Sub
        End If
        Call pShowMessageLabel(frmMDI, frmMDI.lblMessage, True, "保存中です...", 3)

        pODPOraUpDateZZTableInfo(pOraConn, TxtObjectName.Text, TxtJPNName.Text)
        frmTables.pPutTableInfo()

        Call pShowMessageLabel(frmMDI, frmMDI.lblMessage, False, "保存中です...", 3)

    End Sub

    ''' <summary>
    ''' Select文を作成しクリップボードに保持
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub objPopUpVBSelect_Click(sender As Object, e As EventArgs) Handles objPopUpVBSelect.Click
        ' Copies VB source that rebuilds a SELECT of the selected columns in a variable named Sql,
        ' five names per "Sql &=" line. Cells are walked from the end of SelectedCells to the
        ' start.
        Dim intRows As Integer = 0
        Dim gc As DataGridViewSelectedCellCollection = Nothing

        intRows = objGrid.SelectedCells.Count
        gc = objGrid.SelectedCells

        Dim strSource As String = "Sql = ""Select """ & vbCrLf
        Dim intWk As Integer = 0
        Dim bolNewLine As Boolean = False
        Dim intCnt As Integer = 0

        ' intWk counts names on the current line: at 1 a new line opens, with a leading comma
        ' except for the very first name, and at 5 the string literal is closed and the counter
        ' reset. Seven cells give Sql &= "A,B,C,D,E" and then Sql &= ",F,G".
        For ix As Integer = gc.Count - 1 To 0 Step -1
            intWk += 1
            If intWk = 1 Then
                bolNewLine = False
                If ix = gc.Count - 1 Then
                    strSource &= "Sql &= """ & objGrid(0, gc(ix).RowIndex).Value
                Else
                    strSource &= "Sql &= ""," & objGrid(0, gc(ix).RowIndex).Value
                End If
            Else
                bolNewLine = False
                strSource &= "," & objGrid(0, gc(ix).RowIndex).Value
                If intWk = 5 Then
                    intWk = 0
                    strSource &= """" & vbCrLf
                    bolNewLine = True
                End If
            End If
        Next

        ' Closes the literal when the last line stopped short of five names; after an exact
        ' multiple of five it is already closed.
        If Not bolNewLine Then
            strSource &= """"
        End If

        strSource &= vbCrLf
        strSource &= "Sql &= "" From " & TxtObjectName.Text & """"

        Clipboard.Clear()
        Clipboard.SetText(strSource)

    End Sub

    ''' <summary>
    ''' InSert文を作成しクリップボードに保持
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub objPopUpVBInsert_Click(sender As Object, e As EventArgs) Handles objPopUpVBInSert.Click

        ' Copies VB source for an INSERT of the selected columns. Only tables are handled; for
        ' anything else the clipboard receives a short message instead.
        Dim intRows As Integer = 0
        Dim gc As DataGridViewSelectedCellCollection = Nothing

        intRows = objGrid.SelectedCells.Count
        gc = objGrid.SelectedCells

        Dim strSource As String = "Sql = ""InSert Into " & TxtObjectName.Text & """" & vbCrLf
        Dim strValues As String = ""
        Dim strValue As String = ""
        Dim strType As String = ""
        Dim intCnt As Integer = 0
        Dim bolQuotations As Boolean = False

        If Not UCase(Me.lblObject.Text) = mMSG_TABLE Then
            Clipboard.Clear()
            Clipboard.SetText("Table以外は処理できない")
            Exit Sub
        End If
        strSource &= "Sql &= ""(""" & vbCrLf
        For ix As Integer = gc.Count - 1 To 0 Step -1
            bolQuotations = False
            If ix = gc.Count - 1 Then
                strSource &= "Sql &= "" " & objGrid(0, gc(ix).RowIndex).Value & """"
            Else
                strSource &= "Sql &= ""," & objGrid(0, gc(ix).RowIndex).Value & """"
            End If
            strSource &= vbCrLf

            strType = pIn2String(objGrid(2, gc(ix).RowIndex).Value, False, "", False)

            ' Character and date types get their type name in single quotes as the value
            ' placeholder, other types the bare type name.
            Select Case UCase(strType)
                Case "CHAR", "VARCHAR2", "DATE", "DATETIME", "NVARCHAR2"
                    bolQuotations = True
                Case Else
            End Select
            If Not bolQuotations Then
                strValues = " " & strType
            Else
                strValues = "'" & strType & "'"
            End If

            ' The double quote ends the VB string literal, and the tab plus apostrophe turn the
            ' column name into a VB comment, e.g. Sql &= ",'varchar2'"<tab>'ENAME.
            strValues &= """" & vbTab & "'" & objGrid(0, gc(ix).RowIndex).Value
            ' The first processed cell starts strValue with "=", discarding any earlier text;
            ' later cells append to it.
            If ix = gc.Count - 1 Then
                strValue = "Sql &= "" " & strValues & vbCrLf
            Else
                strValue &= "Sql &= ""," & strValues & vbCrLf
            End If

        Next
        strSource &= "Sql &= "") Values (""" & vbCrLf
        strSource &= strValue
        strSource &= "Sql &= "") """
        strSource &= vbCrLf

        Clipboard.Clear()
        Clipboard.SetText(strSource)


    End Sub

    ''' <summary>
    ''' Copies VB source for an UPDATE of the selected columns. Key columns (Key cell "○") go to the
    ''' WHERE and all others to the SET list, each as "NAME = typename" with character and date
    ''' types quoted. Tables only.
    ''' </summary>
    Private Sub objPopUpVBUpDate_Click(sender As Object, e As EventArgs) Handles objPopUpVBUpdate.Click
        Dim intRows As Integer = 0
        Dim gc As DataGridViewSelectedCellCollection = Nothing

        intRows = objGrid.SelectedCells.Count
        gc = objGrid.SelectedCells

        Dim strSource As String = "Sql = ""UpDate " & TxtObjectName.Text & """" & vbCrLf
        Dim strValues As String = ""
        Dim strType As String = ""
        Dim intCnt As Integer = 0
        Dim bolQuotations As Boolean = False
        Dim bolWhere As Boolean = False

        Dim strWhere() As String
        Dim intWhere As Integer = -1
        Dim strValueName As String = ""
        Dim strValueType As String = ""
        Dim strValueKey As String = ""
        Dim intCntSet As Integer = 0

        If Not UCase(Me.lblObject.Text) = mMSG_TABLE Then
            Clipboard.Clear()
            Clipboard.SetText("Table以外は処理できない")
            Exit Sub
        End If

        ' The array exists with one slot before any key is found; the first key column takes slot
        ' 0 as intWhere goes from -1 to 0, and each further key grows it by one.
        ReDim strWhere(0)
        '
        strSource &= "Sql &= "" Set """ & vbCrLf
        For ix As Integer = gc.Count - 1 To 0 Step -1
            strValueName = pIn2String(objGrid(0, gc(ix).RowIndex).Value, False, "", False)
            strValueType = pIn2String(objGrid(2, gc(ix).RowIndex).Value, False, "", False)
            strValueKey = pIn2String(objGrid(1, gc(ix).RowIndex).Value, False, "", False)

            Select Case UCase(strValueType)
                Case "CHAR", "VARCHAR2", "DATE", "DATETIME", "NVARCHAR2"
                    strValueType = "'" & strValueType & "'"
                Case Else

            End Select

            If strValueKey = "○" Then
                intWhere += 1
                ReDim Preserve strWhere(intWhere)
                strWhere(intWhere) = strValueName & " = " & strValueType
            Else
                intCntSet += 1
                If intCntSet = 1 Then
                    strSource &= "Sql &= "" " & strValueName & " = " & strValueType & """"
                Else
                    strSource &= "Sql &= ""," & strValueName & " = " & strValueType & """"
                End If
                strSource &= vbCrLf
            End If
        Next
        ' With no selected key column no WHERE is written; with only key columns the SET list
        ' stays empty.
        If Not intWhere < 0 Then
            For ix = 0 To UBound(strWhere)
                If ix = 0 Then
                    strSource &= "Sql &= "" Where " & strWhere(ix) & """"
                Else
                    strSource &= "Sql &= "" And " & strWhere(ix) & """"
                End If
                strSource &= vbCrLf
            Next
        End If

        Clipboard.Clear()
        Clipboard.SetText(strSource)

    End Sub

    ''' <summary>
    ''' Exports the sample-data grid to a CSV named after the object; with
    ''' pinfSys.bolPutExcelFile2Time set, a yyyyMMddHHmmss timestamp is added before ".csv".
    ''' </summary>
    Public Sub CmdExcelData_Click(sender As Object, e As EventArgs) Handles CmdExcelData.Click
        Dim strFile As String = ""
        Dim strMsg As String = "出力するデータが存在しません."

        If objGridData.RowCount = 0 Then
            MsgBox(strMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
            Exit Sub
        End If

        strFile = TxtObjectName.Text & ".csv"
        If pinfSys.bolPutExcelFile2Time Then
            strFile = TxtObjectName.Text & Format(Now(), "yyyyMMddHHmmss") & ".csv"
        End If
        Call pPutDataGrid2Excel(strFile, objGridData, True, False)

    End Sub

    ''' <summary>
    ''' リフレッシュの実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdRefresh_Click(sender As Object, e As EventArgs) Handles CmdRefresh.Click
        ' Reloads the current object through the table or the view loader, chosen by comparing the
        ' object label case-insensitively with "table".
        If mbolEvents Then Exit Sub
        mbolEvents = True

        If LCase(lblObject.Text) = "table" Then
            mRetval = CInt(pORAGetTableName2ColumnInfo(TxtObjectName.Text, False))
        Else
            mRetval = CInt(pORAGetViewName2SQL(TxtObjectName.Text, False))
        End If


        mbolEvents = False

    End Sub


    ''' <summary>
    ''' ボタン押下でSQLウィンドウの起動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub CmdSQL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSQL.Click
        ' Opens a SELECT of every column without WHERE for a table, or the view's text for a view.
        Dim strSQL As String = ""

        If IsNull(TxtObjectName.Text, True) Then Exit Sub
        If mbolEvents Then Exit Sub
        mbolEvents = True

        If lblObject.Text = mMSG_TABLE Then
            strSQL = CreateSelectSQL(False)
        Else
            strSQL = TxtSQL.Text
        End If

        Call pOpenSQLWindows(strSQL, Me, TxtObjectName.Text, frmMDI.objMenuOptionSQLWindow.Checked, True, True, False, "")

        mbolEvents = False

    End Sub

    ''' <summary>
    ''' Draws 1-based row numbers into the row headers: the header is painted normally first, the
    ''' number is then right-aligned inside a rectangle inset by 2 pixels, and Handled stops the
    ''' grid painting over it.
    ''' </summary>
    Private Sub objGrid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles objGrid.CellPainting

        '行ヘッダーセルを描画するか調べる
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            '行ヘッダーのセルを描画する
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            '行番号を描画する範囲を決定する
            'e.CellBounds.Inflateメソッドを使う
            Dim indexRect As Rectangle = e.CellBounds
            indexRect.Inflate(-2, -2)
            '行番号を描画する
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.CellStyle.Font, indexRect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Only columns formatted with pDATAGRIDVIEW_FORMAT_NUMBER (the length column) are compared
    ''' numerically; others fall through to the default comparison. Val stops at the comma, so
    ''' "10,2" sorts as 10, and "8" comes before "20" because 8 - 20 = -12 is negative.
    ''' </summary>
    Private Sub objGrid_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles objGrid.SortCompare
        Dim strFormat As String = ""

        strFormat = e.Column.DefaultCellStyle.Format
        Select Case strFormat
            Case pDATAGRIDVIEW_FORMAT_NUMBER
                e.SortResult = CInt(Val(e.CellValue1) - Val(e.CellValue2))
                e.Handled = True
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' When the sample grid is shown, scrolls it sideways so the data column of the entered row's
    ''' table column comes first. The hidden load order minus 1 is the data-column index, since both
    ''' the load query and Select * follow column_id. Errors are shown in the status bar.
    ''' </summary>
    Private Sub objGrid_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles objGrid.RowEnter
        If mbolGridEvents Then Exit Sub
        If objGridData.Visible = True Then
            Try
                If objGridData.RowCount = 0 Then
                    Exit Sub
                End If

                If objGridData.RowCount = 0 Then
                    Exit Sub
                End If

                Dim intCol As Integer = 0
                intCol = CInt(pIn2Number(objGrid.Item(mCOL_表示順, e.RowIndex).Value))

                'アクティブなセルを設定
                objGridData.FirstDisplayedCell = objGridData.Item(intCol - 1, 0)
            Catch ex As Exception
                frmMDI.objStatusLabel.Text = ex.Message
            End Try
        End If

    End Sub

    ''' <summary>
    ''' 統計情報の取得
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdTableInfo_Click(sender As Object, e As EventArgs) Handles CmdTableInfo.Click
        ' Opens a new numbered SQL window holding an ANALYZE statement for the object, without
        ' running it. A displayed row count above 100,000 gives ESTIMATE with a 10 percent sample;
        ' 0 or any count up to 100,000 gives COMPUTE.
        If IsNull(TxtObjectName.Text, True) Then Exit Sub
        If mbolEvents Then Exit Sub
        mbolEvents = True

        Dim fm As New frmSQL
        Dim dblRec As Double = 0
        Dim strSQL As String = ""
        '件数を実施する前に結果がでない様に、事前に統計情報を取得するSQL文を実施する

        dblRec = pIn2Number(TxtRowNum.Text)

        ' Increments the shared window counter; the new number goes into the window's Tag and
        ' title, and the title is registered in frmTables.LstWindow.
        pSqlWindowCount += 1

        ' The window becomes an MDI child unless the separate-window option is checked.
        If Not frmMDI.objMenuOptionSQLWindow.Checked Then
            fm.MdiParent = frmMDI
            fm.pMdiParent = True
        End If
        fm.Tag = pSqlWindowCount.ToString
        fm.Text &= " ( " & pSqlWindowCount.ToString & " ) "

        Call pAddListBoxItem(fm.Text, frmTables.LstWindow, True, False, True, False, False, False, True)

        fm.Show()

        If dblRec = 0 Then
            strSQL = "ANALYZE TABLE " & TxtObjectName.Text & " COMPUTE STATISTICS;"
        ElseIf dblRec > 100000 Then
            strSQL = "ANALYZE TABLE " & TxtObjectName.Text & " ESTIMATE STATISTICS SAMPLE 10 PERCENT;"
        Else
            strSQL = "ANALYZE TABLE " & TxtObjectName.Text & " COMPUTE STATISTICS;"
        End If

        fm.ChkSelect.Checked = False
        fm.TxtSQL.Text = strSQL
        mbolEvents = False

    End Sub

    ''' <summary>
    ''' グリッドのフィールドを全て選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub objPopUpSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles objPopUpSelectAll.Click
        ' Adds the name cell of every row to the selection, leaving other selected cells selected,
        ' and scrolls back to the first row.
        Dim ix As Integer = 0

        If mbolEvents Then Exit Sub

        mbolEvents = True

        If objGrid.RowCount = 0 Then
            mbolEvents = False
            Exit Sub
        End If

        For ix = 0 To objGrid.RowCount - 1
            objGrid(0, ix).Selected = True
        Next

        objGrid.FirstDisplayedScrollingRowIndex = 0
        mbolEvents = False
    End Sub

    ''' <summary>
    ''' グリッドのフィールドをの選択を解除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub objPopUpSelectAllClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles objPopUpSelectAllClear.Click
        ' Deselects the name cell of every row; cells in other columns keep their selection.
        Dim ix As Integer = 0

        If mbolEvents Then Exit Sub

        mbolEvents = True

        If objGrid.RowCount = 0 Then
            mbolEvents = False
            Exit Sub
        End If

        For ix = 0 To objGrid.RowCount - 1
            objGrid(0, ix).Selected = False
        Next

        objGrid.FirstDisplayedScrollingRowIndex = 0
        mbolEvents = False

    End Sub


    ''' <summary>
    ''' Opens a SQL window that groups and orders by the current cell's column, which lists its
    ''' distinct values. Any exception, e.g. with no current cell, is swallowed.
    ''' </summary>
    Private Sub objMenuPopUpGroup_Click(sender As Object, e As EventArgs) Handles objMenuPopUpGroup.Click
        Try

            Dim strSQL As String = ""
            Dim intRow As Integer = objGrid.CurrentCell.RowIndex
            Dim strColumnName As String = pIn2String(objGrid(0, intRow).Value, False, "", False)

            strSQL = "Select "
            strSQL &= vbCrLf & strColumnName
            strSQL &= vbCrLf & " From " & TxtObjectName.Text
            strSQL &= vbCrLf & " Group by " & strColumnName
            strSQL &= vbCrLf & " Order by " & strColumnName

            Call pOpenSQLWindows(strSQL, Me, TxtObjectName.Text, frmMDI.objMenuOptionSQLWindow.Checked, True, True, False, "")
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' キーリストクリック時にグリッドの対象キー項目を黄色に設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LstIndex_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lstIndex.Click

        ' Highlights the key cells of the columns in the clicked index entry.
        If lstIndex.Items.Count = 0 Then Exit Sub

        If IsNull(lstIndex.SelectedItem, True) Then Exit Sub

        GridRowSelectIndex()

    End Sub

    ''' <summary>
    ''' エクセル出力ER(複数のテーブルを集約してER図の作成)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub objPopUpExcelER_Click(ByVal sender As Object, ByVal e As EventArgs) Handles objPopUpExcelER.Click

        ' Unlike CmdExcelER, uses the current selection as it is.
        If mbolEvents Then Exit Sub

        mbolEvents = True
        Call CreateExcelER()
        mbolEvents = False

    End Sub

    ''' <summary>
    ''' コメントの更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdUpDateCommect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdUpDateCommect.Click
        ' Outside edit mode, saves TxtComment as the table comment. In edit mode, saves every
        ' row's column comment; on failure the form stays in edit mode, on success the edit-mode
        ' toggle is called to leave it.
        Dim rtn As eRetCode = eRetCode.failed

        If Me.lblEditColumnMode.Visible = False Then
            rtn = pODPOraUpDateTableComment(pOraConn, TxtObjectName.Text, TxtComment.Text)
        Else
            rtn = UpdateColumnComment()
            If rtn = eRetCode.failed Then
                Exit Sub
            End If
            Call Me.CmdEditColumnComment_Click(sender, e)

        End If

    End Sub

    ''' <summary>
    ''' Columnコメントの編集モードに移行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub CmdEditColumnComment_Click(sender As Object, e As EventArgs) Handles CmdEditColumnComment.Click

        ' Toggles column-comment edit mode. Entering makes the COMMENT column writable, shows the
        ' paste button and gives the update button the label's colours, so it is clear that it now
        ' saves column comments; leaving restores the colours and read-only state.
        lblEditColumnMode.Visible = Not lblEditColumnMode.Visible

        CmdPasteColumn.Visible = lblEditColumnMode.Visible

        If lblEditColumnMode.Visible Then
            CmdUpDateCommect.BackColor = lblEditColumnMode.BackColor
            CmdUpDateCommect.ForeColor = lblEditColumnMode.ForeColor
            GridEditModeOnOff(True)
            objGrid.Columns(6).DefaultCellStyle.WrapMode = DataGridViewTriState.True

        Else
            CmdUpDateCommect.BackColor = CmdEditColumnComment.BackColor
            CmdUpDateCommect.ForeColor = CmdEditColumnComment.ForeColor
            GridEditModeOnOff(False)
        End If

    End Sub

    ''' <summary>
    ''' Columnコメントの貼り付け処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdPasteColumn_Click(sender As Object, e As EventArgs) Handles CmdPasteColumn.Click
        ' Pastes clipboard lines into the COMMENT column starting at the current row, one line per
        ' row, stopping at the last row. Example: current row index 3, five lines, six rows: rows
        ' 3 to 5 get the first three lines and the rest are dropped. Lines are split on CRLF, so a
        ' trailing CRLF gives a final empty line that clears the next row's comment if there is
        ' one.
        Dim intRow As Integer = 0
        Dim strCB As String = ""
        Dim strCBList() As String
        Dim intAllRow As Integer = 0

        intRow = objGrid.CurrentRow.Index
        strCB = Clipboard.GetText()

        If strCB.Length = 0 Then Exit Sub
        strCBList = Split(strCB, vbCrLf)

        intAllRow = objGrid.Rows.Count

        If strCBList.Length = 0 Then Exit Sub

        For i As Integer = 0 To strCBList.Length - 1 Step 1
            If i + intRow >= intAllRow Then
                Exit Sub
            End If
            objGrid(mCOL_COMMENT, intRow + i).Value = strCBList(i)
        Next

    End Sub

    ''' <summary>
    ''' キー・非キー項目の検索
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdFindColumn_Click(sender As Object, e As EventArgs) Handles CmdFindColumn.Click
        ' Opens a query on USER_TAB_COLUMNS listing every table of the current schema that has a
        ' column with one of the selected names. "Order by 2" sorts by the view's second column,
        ' COLUMN_NAME.
        Dim strSQL As String = "select * from " & vbCrLf & " user_tab_columns " & vbCrLf & "where column_name IN "
        Dim gc As DataGridViewSelectedCellCollection = Nothing
        Dim intWk As Integer = 0
        Dim strCols As String = ""

        gc = objGrid.SelectedCells

        For ix As Integer = gc.Count - 1 To 0 Step -1
            If strCols.Length = 0 Then
                strCols = "'" & objGrid(0, gc(ix).RowIndex).Value & "' "
            Else
                strCols &= ",'" & objGrid(0, gc(ix).RowIndex).Value & "' "
            End If
        Next
        strSQL &= " (" & strCols & ")"
        strSQL &= vbCrLf & " Order by 2"

        Call pOpenSQLWindows(strSQL, Me, "Columns", frmMDI.objMenuOptionSQLWindow.Checked, True, False, False, "")

    End Sub

    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Each ALTER TABLE menu item passes its kind to CreateAlterTableSQL, which reads the selected
    ''' rows.
    ''' </summary>
    Private Sub objPopUpAlterTableAdd_Click(sender As Object, e As EventArgs) Handles objPopUpAlterTableAdd.Click
        '選択行からスクリプト作成

        Call CreateAlterTableSQL(eAlterTable.eAdd)
    End Sub
    Private Sub objPopUpAlterTableModify_Click(sender As Object, e As EventArgs) Handles objPopUpAlterTableModify.Click
        '選択行からスクリプト作成

        Call CreateAlterTableSQL(eAlterTable.eModify)

    End Sub
    Private Sub objPopUpAlterTableDrop_Click(sender As Object, e As EventArgs) Handles objPopUpAlterTableDrop.Click
        '選択行からスクリプト作成

        Call CreateAlterTableSQL(eAlterTable.eDrop)

    End Sub


    ''' <summary>
    ''' Shows or hides the sample grid and its export button, saves the choice at once and
    ''' relayouts; the data itself is fetched only by the next load.
    ''' </summary>
    Private Sub ChkData_CheckedChanged(sender As Object, e As EventArgs) Handles ChkData.CheckedChanged
        If mbolEvents Then Exit Sub

        objGridData.Visible = ChkData.Checked
        CmdExcelData.Visible = ChkData.Checked

        Call GetSaveFormSetting(eGetSave.eSave)
        Call frmTableInfo_Resize(sender, e)

        If Not ChkData.Checked Then
            ChkData.BackColor = Me.BackColor
        Else
            ChkData.BackColor = Color.LightGreen
        End If
    End Sub

    ''' <summary>
    ''' Builds an ALTER TABLE script for the selected rows and opens it in a SQL window. ADD and
    ''' MODIFY write each column as name, type, optional "(length)", optional DEFAULT and NOT NULL,
    ''' followed by "Comment on column" statements; DROP writes names only. A file
    ''' "&lt;name&gt;_add.sql", "_Modify.sql" or "_Drop.sql" in the output folder is only deleted
    ''' and checked here.
    ''' </summary>
    Private Sub CreateAlterTableSQL(ByVal eAlt As eAlterTable)
        Dim strPath As String = frmSetting.TxtPathPut.Text
        Dim strFileName As String = pReplaceInvalidChar(TxtObjectName.Text, True)
        Dim gc As DataGridViewSelectedCellCollection = Nothing
        Dim intWk As Integer = 0
        Dim strFile As String = ""
        '
        Dim strTable As String = TxtObjectName.Text
        Dim strALT As String = ""
        Dim strSize As String = ""
        Dim strColumn As String = ""
        Dim strwork As String = ""
        Dim intCnt As Integer = 0
        '
        Dim strComment As String = ""
        Dim bolDrop As Boolean = False
        Dim bolType As eOracleDataType = eOracleDataType.eOther

        ' Falls back to the desktop when the configured output folder fails the check.
        If pChk_Folder(strPath) = eRetCode.failed Then strPath = pGetPath2DeskTop()

        Select Case eAlt
            Case eAlterTable.eAdd
                strFileName &= "_add.sql"
                strALT = "ALTER TABLE " & strTable & " ADD("
            Case eAlterTable.eDrop

                strFileName &= "_Drop.sql"
                strALT = "ALTER TABLE " & strTable & " DROP("
                bolDrop = True
            Case eAlterTable.eModify

                strFileName &= "_Modify.sql"
                strALT = "ALTER TABLE " & strTable & " " & " MODIFY("
        End Select

        strFileName = pAdd_PathFileNet(strPath, strFileName)

        '存在すれば削除
        pFileDelete(strFileName, "")

        gc = objGrid.SelectedCells

        ' If the file still exists after the delete attempt, a message is shown and the SQL window
        ' opens with only the "ALTER TABLE ... (" header.
        If pChk_File(strFileName) = eRetCode.ok Then
            strFile = "ファイルが使用中のようです."
            strFile &= vbCrLf & " " & strFileName
            MsgBox(strFile, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
        Else
            strALT &= vbCrLf

            For ix As Integer = gc.Count - 1 To 0 Step -1
                intCnt += 1
                strColumn = CStr(objGrid(0, gc(ix).RowIndex).Value)
                'カラム名，タイプ，長さ，Null許可の順
                strSize = strColumn
                If bolDrop Then
                Else
                    strwork = " " & objGrid(2, gc(ix).RowIndex).Value
                    strSize &= strwork
                    ' Example: a varchar2 row with length "20", default 'A' and Null "×" gives
                    ' "NAME varchar2(20) DEFAULT 'A' NOT NULL "; a DATE row has SET_LENGTH "0" and
                    ' gets no parentheses, and a NUMBER row with length "10,2" gets "(10,2)".
                    If objGrid(mCOL_SET_LENGTH, gc(ix).RowIndex).Value = "0" Then
                    Else
                        strSize &= "(" & objGrid(3, gc(ix).RowIndex).Value & ")"
                    End If

                    If Not objGrid(5, gc(ix).RowIndex).Value.ToString.Trim = "" Then
                        strSize &= " DEFAULT " & objGrid(5, gc(ix).RowIndex).Value
                    End If
                    If objGrid(4, gc(ix).RowIndex).Value.ToString.Trim = "×" Then
                        strSize &= " NOT NULL "
                    End If

                    If Not objGrid(6, gc(ix).RowIndex).Value.ToString.Trim = "" Then
                        strComment &= " Comment on column " & strTable & "." & strColumn & " is  '" & objGrid(6, gc(ix).RowIndex).Value.ToString.Trim & "';" & vbCrLf
                    End If

                End If
                ' The first column gets only a tab, later ones a tab and a leading comma.
                If intCnt = 1 Then
                    strALT &= vbTab & strSize & vbCrLf
                Else
                    strALT &= vbTab & "," & strSize & vbCrLf
                End If
            Next
            strALT &= ")" & vbCrLf
            strALT &= ";" & vbCrLf
            If strComment.Length > 0 Then
                strALT &= vbCrLf
                strALT &= strComment & ";" & vbCrLf
            End If
        End If
        Try
            Call pOpenSQLWindows(strALT, Me, TxtObjectName.Text, frmMDI.objMenuOptionSQLWindow.Checked, True, True, False, "")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the info fields and TxtSQL, hides TxtSQL and the temporary label, and resets minfFd
    ''' to empty with mFdCount -1. With bolCrearSpread left True it also rebuilds objGrid's columns
    ''' through GridIni.
    ''' </summary>
    Public Sub pFormIni(Optional bolCrearSpread As Boolean = True)
        If bolCrearSpread Then
            Call GridIni()
        End If

        lblObject.Text = ""
        TxtTableSpace.Text = ""
        TxtRowNum.Text = ""
        TxtBlock.Text = ""
        TxtRowLen.Text = ""
        TxtSize.Text = ""
        TxtDate.Text = ""
        TxtSQL.Text = ""
        TxtComment.Text = ""

        TxtSQL.Visible = False
        TxtObjectName.Text = ""
        lblTemporary.Visible = False
        CmdDDL.Text = mMSG_DDL確認

        mFdCount = -1

        '簡易作成
        ReDim minfFd(0)
        CreateInfFd(minfFd(0))

    End Sub
    ''' <summary>
    ''' テーブル名よりカラム情報の取得
    ''' </summary>
    ''' <param name="strTbName">表名称</param>
    ''' <param name="bolPutData">データの取得あり．デフォルトはなし</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function pORAGetTableName2ColumnInfo(ByVal strTbName As String, Optional bolPutData As Boolean = False) As Boolean
        ' Loads a table's column definitions into objGrid and minfFd, then its statistics, index
        ' list, optional sample data, logical name and comment. A name typed as "OWNER.TABLE" is
        ' split at the first period and read from the DBA_ dictionary views filtered by owner; a
        ' plain name is read from the USER_ views. The return value is rtn converted to Boolean,
        ' with rtn set to ok only when at least one column row was read.
        Dim rtn As eRetCode = eRetCode.failed
        Dim strSql As String = ""
        Dim cmd As New Oracle.ManagedDataAccess.Client.OracleCommand
        Dim dr As Oracle.ManagedDataAccess.Client.OracleDataReader = Nothing
        Dim strMsg As String = ""
        Dim intCount As Integer = 0
        Dim intCountALl As Integer = 0
        Dim strWork As String = ""
        Dim strWork2 As String = ""
        Dim gw As System.Drawing.Graphics
        Dim strOwner As String = ""      'オーナー
        Dim intPeriod As Integer = InStr(strTbName, ".")
        Dim bolOwner As Boolean = False
        Dim strTableName As String = strTbName
        Dim bolAT_Length_Get As Boolean = False

        gw = Me.CreateGraphics()

        frmMDI.pPutStatusMessage("取得中...", False, False, False)
        Call pEnabledCommandBoutton(Me, False, False, True)

        Me.BringToFront()
        mTableName = ""

        ' An empty name returns False before the form is cleared.
        If strTbName = "" Then Exit Function

        Cursor.Current = Cursors.WaitCursor

        Call pFormIni()
        Call GridIni()

        lblObject.Text = mMSG_TABLE
        lstIndex.Items.Clear()

        TxtSQL.Visible = False
        objGrid.Visible = True
        Call pControlRedrawOff(objGrid)
        CmdTableInfo.Visible = True

        TxtObjectName.Text = strTbName

        ' Example: "APP.ORDERS" gives owner "APP" and table "ORDERS"; TxtObjectName keeps the full
        ' text, which later becomes the FROM of the sample query.
        If intPeriod > 0 Then
            bolOwner = True
            strOwner = Mid(strTbName, 1, intPeriod - 1)     'オーナー
            strTableName = Mid(strTbName, intPeriod + 1)    'テーブル名
        End If


        '接続の確立
        pRetVal = pOracleConnect(strMsg)
        If pRetVal = eRetCode.failed Then
            Call pControlRedrawOn(objGrid)
            Call pEnabledCommandBoutton(Me, True, False, True)
            Cursor.Current = Cursors.Default
            Return False
        End If


        ' Columns are read by name, except ordinal 3 (DATA_PRECISION) and ordinal 6
        ' (ICOLUMN_NAME), which are tested by position, so the select list order must stay as it
        ' is.
        strSql = "Select "
        strSql &= " c.COLUMN_NAME"
        strSql &= ",c.DATA_TYPE"
        strSql &= ",c.DATA_LENGTH"
        strSql &= ",c.DATA_PRECISION"
        strSql &= ",c.DATA_SCALE "
        strSql &= ",c.NULLABLE "
        strSql &= ",i.COLUMN_NAME ICOLUMN_NAME"
        strSql &= ",c.CHAR_LENGTH "
        strSql &= ",c.DATA_DEFAULT "
        '字データタイプ，フィｰルドコメント，の取得
        strSql &= ",cc.COMMENTS "
        strSql &= ",c.CHAR_USED "  'Char_Length、Byte_Length どっちか

        ' The subquery lists columns of indexes whose name equals the name of a constraint on the
        ' same table, as is usual for the index behind a primary key or unique constraint; Group
        ' by keeps one row per column when it belongs to several. A column with a match gets a
        ' non-null ICOLUMN_NAME and is shown as a key.
        If Not bolOwner Then
            strSql &= " From USER_TAB_COLUMNS  c"
            strSql &= "   LEFT OUTER JOIN "
            strSql &= "   ("
            strSql &= "       Select "
            strSql &= "           i.table_name,i.COLUMN_NAME "
            strSql &= "           From USER_IND_COLUMNS i"
            strSql &= "           INNER JOIN USER_CONSTRAINTS  cc "
            strSql &= "           ON i.table_name = cc.table_name "
            strSql &= "           AND i.INDEX_NAME = cc.CONSTRAINT_NAME "
            strSql &= "           Group by i.table_name,i.COLUMN_NAME "
            strSql &= "   ) i"
            strSql &= "   ON c.TABLE_NAME = i.TABLE_NAME "
            strSql &= "   AND c.COLUMN_NAME = i.COLUMN_NAME "
        Else
            strSql &= " From DBA_TAB_COLUMNS  c"
            strSql &= "   LEFT OUTER JOIN "
            strSql &= "   ("
            strSql &= "       Select "
            strSql &= "           i.table_name,i.COLUMN_NAME "
            strSql &= "           From DBA_IND_COLUMNS i"
            strSql &= "           INNER JOIN DBA_CONSTRAINTS  cc "
            strSql &= "           ON i.TABLE_OWNER = :p_owner "
            strSql &= "           AND cc.OWNER = :p_owner "
            strSql &= "           AND i.table_name = cc.table_name "
            strSql &= "           AND i.INDEX_NAME = cc.CONSTRAINT_NAME "
            strSql &= "           Group by i.table_name,i.COLUMN_NAME "
            strSql &= "   ) i"
            strSql &= "   ON c.OWNER = :p_owner "
            strSql &= "   AND c.TABLE_NAME = i.TABLE_NAME "
            strSql &= "   AND c.COLUMN_NAME = i.COLUMN_NAME "
        End If


        ' Column comments are joined separately; with an owner the join also matches OWNER.
        strSql &= " LEFT OUTER JOIN " & If(bolOwner, "DBA_COL_COMMENTS", "USER_COL_COMMENTS") & " cc"
        strSql &= "   ON  c.TABLE_NAME = cc.TABLE_NAME "
        strSql &= "   AND c.COLUMN_NAME = cc.COLUMN_NAME "
        If bolOwner Then strSql &= "   AND c.OWNER = cc.OWNER "

        ' Table and owner are passed as bind parameters, so the typed name is not pasted into the
        ' SQL text.
        strSql &= " Where c.TABLE_NAME = :p_table "
        If bolOwner Then strSql &= " And c.OWNER = :p_owner "

        strSql &= " Order by c.column_id"

        With cmd
            .Connection = pOraConn
            .CommandText = strSql
            ' BindByName lets :p_owner appear several times in the text while being added once.
            .BindByName = True
            If bolOwner Then
                .Parameters.Add(New Oracle.ManagedDataAccess.Client.OracleParameter("p_owner", strOwner))
            End If
            .Parameters.Add(New Oracle.ManagedDataAccess.Client.OracleParameter("p_table", strTableName))
            'LONGサイズの設定（BoxSizeを取得するプロシージャで格納した場合でも固定で1000？を設定）
            '(JAVAで頑張れば何とかなるだろう。）
            .InitialLONGFetchSize = 1000
            '設定した場合のみ実行前に取得することが出来る（接続後でも）
            Try

                frmMDI.pPutStatusMessage("フィールド情報出力中...", False, False, False)
                dr = .ExecuteReader

                ' Each row grows minfFd and objGrid by one. mFdCount starts at -1 from pFormIni,
                ' so the first row lands at index 0 and mFdCount stays equal to intCount - 1.
                Do While dr.Read
                    mFdCount += 1

                    ReDim Preserve minfFd(mFdCount)

                    intCount += 1
                    objGrid.RowCount = intCount
                    If intCount = 1 Then

                    End If

                    ' Column names are kept in upper case and type names in lower case, both in
                    ' the grid and in minfFd.
                    minfFd(mFdCount).ColumnName = UCase(dr("COLUMN_NAME").ToString)
                    minfFd(mFdCount).TypeName = LCase(dr("DATA_TYPE").ToString)


                    objGrid(0, intCount - 1).Value = UCase(dr("COLUMN_NAME").ToString)
                    objGrid(2, intCount - 1).Value = LCase(dr("DATA_TYPE").ToString)
                    If dr.IsDBNull(6) Then
                        '非キー項目セット
                        strWork = ""
                        minfFd(mFdCount).Key = False
                    Else
                        'キー項目セット

                        strWork = "○"
                        minfFd(mFdCount).Key = True
                    End If

                    objGrid(1, intCount - 1).Value = strWork

                    ' CHAR_USED is filled for character types, and then the length column shows
                    ' CHAR_LENGTH. Otherwise an empty DATA_PRECISION gives DATA_LENGTH (e.g. 7 for
                    ' DATE) or a blank for an unconstrained number, and a present precision gives
                    ' "precision,scale", e.g. "10,2" for NUMBER(10,2).
                    strWork2 = pIn2String(dr("CHAR_USED").ToString, False, "", False)
                    If strWork2.Length = 0 Then
                        bolAT_Length_Get = False
                    Else
                        bolAT_Length_Get = True
                    End If
                    If bolAT_Length_Get Then
                        strWork = dr("CHAR_LENGTH").ToString
                    Else
                        If dr.IsDBNull(3) Then
                            If objGrid(2, intCount - 1).Value.ToString.ToLower = "number" Then
                                strWork = ""
                            Else
                                strWork = dr("DATA_LENGTH").ToString
                            End If
                            minfFd(mFdCount).LenAll = CInt(pIn2Number(strWork))
                            minfFd(mFdCount).LenDecimal = 0
                        Else
                            strWork = dr("DATA_PRECISION").ToString & "," & dr("DATA_SCALE").ToString
                            minfFd(mFdCount).LenAll = CInt(pIn2Number(dr("DATA_PRECISION")))
                            minfFd(mFdCount).LenDecimal = CInt(pIn2Number(dr("DATA_SCALE")))
                        End If
                    End If
                    objGrid(mCOL_LENGTH, intCount - 1).Value = strWork

                    '
                    strWork = pIn2String(dr("NULLABLE").ToString, False, "", False)
                    ' NULLABLE "Y" shows "○" and anything else "×"; CreateAlterTableSQL writes NOT
                    ' NULL for "×".
                    If strWork = "Y" Then
                        strWork = "○"
                        minfFd(mFdCount).NullIs = True
                    Else
                        strWork = "×"
                        minfFd(mFdCount).NullIs = False
                    End If
                    '
                    minfFd(mFdCount).RowNo = intCount
                    objGrid(4, intCount - 1).Value = strWork

                    'デフォルト
                    '2011.3.25 数字コンマ除去
                    objGrid(5, intCount - 1).Value = pIn2String(dr("DATA_DEFAULT").ToString, False, "", False)

                    strWork = pIn2String(dr("COMMENTS").ToString, False, "", False)

                    objGrid(6, intCount - 1).Value = strWork
                    objGrid(7, intCount - 1).Value = pIn2String(dr("CHAR_LENGTH").ToString, False, "", False)
                    objGrid(8, intCount - 1).Value = pIn2String(dr("DATA_PRECISION").ToString, False, "", False)
                    objGrid(9, intCount - 1).Value = pIn2String(dr("DATA_SCALE").ToString, False, "", False)

                    ' Example: DATE has CHAR_LENGTH 0 and null precision and scale, giving "0";
                    ' VARCHAR2(20) and NUMBER(10,2) give "1".
                    If objGrid(7, intCount - 1).Value = "0" And objGrid(8, intCount - 1).Value = "" And objGrid(9, intCount - 1).Value = "" Then
                        objGrid(mCOL_SET_LENGTH, intCount - 1).Value = "0"
                    Else
                        objGrid(mCOL_SET_LENGTH, intCount - 1).Value = "1"
                    End If

                    '2011.9.29 水曜 システムコメント表示プログラム不具合改修
                    objGrid(mCOL_表示順, intCount - 1).Value = intCount

                Loop
                ' Columns are fitted to their content only after all rows are in.
                dr.Close()

                If intCount > 0 Then
                    rtn = eRetCode.ok
                    mTableName = strTbName
                End If

                objGrid.AutoResizeColumn(mCOL_COLUMNNAME, DataGridViewAutoSizeColumnMode.AllCells)

                objGrid.AutoResizeColumn(mCOL_DATATYPE, DataGridViewAutoSizeColumnMode.AllCells)
                objGrid.AutoResizeColumn(mCOL_LENGTH, DataGridViewAutoSizeColumnMode.AllCells)
            Catch ex As Exception
                strMsg = "テーブルフィールド情報の取得に失敗しました."
                strMsg &= vbCrLf & " " & ex.Message
                strMsg &= vbCrLf & "のエラーがありました."

                MsgBox(strMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
            Finally
                .Dispose()
            End Try
        End With

        Call pControlRedrawOn(objGrid)
        objGrid.Refresh()

        '
        '
        Call PutTableName2TableInfo(strTableName)
        ' Statistics are looked up by the bare table name, the index list by owner and name.
        Call ORAPutTableName2IndexInfo(strOwner, strTableName)

        ' Sample rows come from "Select * From" the full typed name, capped at pintPutDataRow
        ' rows.
        If ChkData.Checked Then
            'データ取得
            Dim strSel As String = ""
            Dim bolFldNames As Boolean = False
            Dim strDataID As String = ""
            Dim intSelLine As Integer = 0
            Dim bolRet As Boolean

            frmMDI.pPutStatusMessage("データ出力中...", False, False, False)
            If pintPutDataRow = 0 Then
                pintPutDataRow = pinfSys.intSampleRecNum
                If pintPutDataRow = 0 Then pintPutDataRow = 100
            End If

            strSql = "Select * From " & TxtObjectName.Text
            bolRet = clsOraSelect.pODPExecSql2SelectDataSet(strSql, pOraConn, objGridData, mOraAdpter, pintPutDataRow, False, minfColumn, strSel, bolFldNames, strDataID, intSelLine)

        End If

        ' The dictionary check runs until it succeeds once; after that pbolZZTableInfo stays True
        ' and later loads skip the check.
        If Not pbolZZTableInfo Then
            '以前確認してない，もしくはNGの場合は確認実施
            pRetVal = pODPOraChkZZTableInfo(pOraConn)
            If pRetVal = eRetCode.ok Then
                pbolZZTableInfo = True
            Else
                pbolZZTableInfo = False
            End If
        End If
        TxtJPNName.Visible = pbolZZTableInfo
        CmdUpdateJPN.Visible = pbolZZTableInfo
        frmTables.CmdSaveTableInfo.Visible = pbolZZTableInfo


        TxtJPNName.Text = pODPOraGetTableInfotoJPNName(pOraConn, TxtObjectName.Text)

        frmMDI.pPutStatusMessage("", False, False, False)
        TxtComment.Text = pODPGetTableComment(pOraConn, strTableName)

        Call pEnabledCommandBoutton(Me, True, False, True)
        Cursor.Current = Cursors.Default

        Return CBool(rtn)

    End Function

    ''' <summary>
    ''' Loads a view: its SQL text goes to TxtSQL, which replaces the hidden grid, and minfFd stays
    ''' empty. The text is read from USER_VIEWS by the name exactly as given, so an owner prefix is
    ''' not split off. rtn becomes ok once the text query runs, even when no row matched and TxtSQL
    ''' stays empty.
    ''' </summary>
    Public Function pORAGetViewName2SQL(ByVal strView As String, Optional bolPutData As Boolean = False) As Boolean
        Dim rtn As eRetCode = eRetCode.failed
        Dim strSql As String = ""
        Dim cmd As New Oracle.ManagedDataAccess.Client.OracleCommand
        Dim dr As Oracle.ManagedDataAccess.Client.OracleDataReader = Nothing
        Dim strMsg As String = ""
        Dim intCount As Integer = 0
        Dim intCountALl As Integer = 0
        Dim strWork As String = ""
        Dim strWork2 As String = ""

        frmMDI.pPutStatusMessage("view取得中...", False, False, False)
        Call pEnabledCommandBoutton(Me, False, False, True)

        Me.BringToFront()
        mTableName = ""

        lstIndex.Items.Clear()

        ' An empty name returns False.
        If strView = "" Then Exit Function

        CmdTableInfo.Visible = False
        Cursor.Current = Cursors.WaitCursor

        '共通
        Call pFormIni()
        lblObject.Text = mMSG_VIEW

        ' TxtSQL is brought in front because it overlays the grid area.
        TxtSQL.BringToFront()
        TxtSQL.Visible = True

        objGrid.Visible = False


        TxtObjectName.Text = strView

        '接続の確立
        pRetVal = pOracleConnect(strMsg)
        If pRetVal = eRetCode.failed Then
            Call pEnabledCommandBoutton(Me, True, False, True)
            Cursor.Current = Cursors.Default
            Return False
        End If

        Try

            'sSQL(Text_Length)の値取得準備
            With cmd
                .Connection = pOraConn
                ' MAX(TEXT_LENGTH) over all views sizes the LONG fetch so the whole TEXT column
                ' arrives with the row. If this query fails, for example without rights on
                ' DBA_VIEWS, intCount becomes -1, which fetches the whole LONG.
                .CommandText = "SELECT MAX(TEXT_LENGTH) AS MAXLEN FROM DBA_VIEWS"
                dr = .ExecuteReader
                If dr.Read Then
                    intCount = CInt(pIn2Numeric(dr("MAXLEN")))
                End If
                dr.Close()
                dr.Dispose()
            End With

        Catch ex As Exception
            intCount = -1
        End Try


        ' The view name is passed as the bind parameter :p_view.
        strSql = "SELECT VIEW_NAME,TEXT "
        strSql &= " From USER_VIEWS"
        strSql &= " Where VIEW_NAME = :p_view "

        With cmd
            .Connection = pOraConn
            .CommandText = strSql
            .BindByName = True
            .Parameters.Add(New Oracle.ManagedDataAccess.Client.OracleParameter("p_view", strView))

            'Text_Length の値を基に頭出しを設定
            .InitialLONGFetchSize = intCount
            '設定した場合のみ実行前に取得することが出来る（接続後でも）
            Try

                frmMDI.pPutStatusMessage("フィールド情報出力中...", False, False, False)
                dr = .ExecuteReader
                If dr.Read Then
                    strWork = CStr(dr("TEXT"))
                    ' The stored text uses LF line ends; the TextBox needs CRLF to break lines.
                    strWork = Replace(strWork, vbLf, vbCrLf)
                    TxtSQL.Text = strWork
                End If
                rtn = eRetCode.ok
                mTableName = strView

            Catch ex As Exception
                strMsg = "ビュー情報の取得に失敗しました."
                strMsg &= vbCrLf & " " & ex.Message
                strMsg &= vbCrLf & "のエラーがありました."

                MsgBox(strMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
            Finally
                .Dispose()
            End Try
        End With

        ' Same sample-data step as in the table loader.
        If ChkData.Checked Then
            'データ取得
            Dim strSel As String = ""
            Dim bolFldNames As Boolean = False
            Dim strDataID As String = ""
            Dim intSelLine As Integer = 0
            Dim bolRet As Boolean

            frmMDI.pPutStatusMessage("データ出力中...", False, False, False)
            If pintPutDataRow = 0 Then
                pintPutDataRow = pinfSys.intSampleRecNum
                If pintPutDataRow = 0 Then pintPutDataRow = 100
            End If

            strSql = "Select * From " & TxtObjectName.Text
            bolRet = clsOraSelect.pODPExecSql2SelectDataSet(strSql, pOraConn, objGridData, mOraAdpter, pintPutDataRow, False, minfColumn, strSel, bolFldNames, strDataID, intSelLine)

        End If

        If Not pbolZZTableInfo Then
            '以前確認してない，もしくはNGの場合は確認実施
            pRetVal = pODPOraChkZZTableInfo(pOraConn)
            If pRetVal = eRetCode.ok Then
                pbolZZTableInfo = True
            Else
                pbolZZTableInfo = False
            End If
        End If
        TxtJPNName.Visible = pbolZZTableInfo
        CmdUpdateJPN.Visible = pbolZZTableInfo
        frmTables.CmdSaveTableInfo.Visible = pbolZZTableInfo

        TxtJPNName.Text = pODPOraGetTableInfotoJPNName(pOraConn, TxtObjectName.Text)


        frmMDI.pPutStatusMessage("", False, False, False)
        Call pEnabledCommandBoutton(Me, True, False, True)
        Cursor.Current = Cursors.Default

        Return CBool(rtn)

    End Function

    ''' <summary>
    ''' Collects the name and comment of every grid row, changed or not, and passes them all to
    ''' pODPOraUpDateColumnComment, returning its result. With no rows the array is empty because of
    ''' ReDim to -1.
    ''' </summary>
    Private Function UpdateColumnComment() As eRetCode

        Dim infColumn() As pinfColumn = Nothing
        ReDim infColumn(objGrid.Rows.Count - 1)
        Dim ix As Integer = 0

        For ix = 0 To objGrid.Rows.Count - 1 Step 1
            infColumn(ix).strColumnName = pIn2String(objGrid(0, ix).Value, False, "", False)
            infColumn(ix).strComment = pIn2String(objGrid(mCOL_COMMENT, ix).Value, False, "", False)
        Next

        UpdateColumnComment = pODPOraUpDateColumnComment(pOraConn, TxtObjectName.Text.Trim, infColumn)

    End Function

    ''' <summary>
    ''' Reads or writes the form's ini file "&lt;form name&gt;_setting.ini" in the application data
    ''' folder. Reading resets ChkData to False, then applies lines of the form "KEY:VALUE"; only
    ''' FROM_CHKDATA is recognised, and its value counts as True when it reads "true" in any case.
    ''' Writing replaces the file with that one setting between dashed lines.
    ''' </summary>
    Private Sub GetSaveFormSetting(bolGet As eGetSave)
        Dim strFile As String = ""
        Dim strPath As String = pGetPath2AppDataRoamingGalratecAppExeRoute()
        Dim strWork As String = ""
        Dim strItem As String = ""
        Dim intAT As Integer = 0
        Dim strSet As String = ""
        Dim dblSet As Double = 0
        Dim bolSet As Boolean = False


        strFile = pAdd_PathFile(strPath, Me.Name & "_setting.ini")

        If bolGet = eGetSave.eGet Then

            ChkData.Checked = False
            If File.Exists(strFile) Then
                Dim sr As New System.IO.StreamReader(strFile)
                Try
                    Do
                        strWork = sr.ReadLine
                        ' ReadLine returns Nothing at end of file; Nothing compares equal to "" in
                        ' VB, so that pass skips the body and Loop Until ends the loop.
                        If Not strWork = "" Then
                            intAT = InStr(strWork, ":")
                            If intAT > 0 Then
                                ' The key keeps its colon ("FROM_CHKDATA:") because Mid takes up
                                ' to and including it; lines without a colon, such as the dashed
                                ' separators, are skipped.
                                strItem = Mid(strWork, 1, intAT)
                                strSet = Mid(strWork, intAT + 1)

                                dblSet = pIn2Numeric(strSet)

                                If UCase(strSet) = "TRUE" Then
                                    bolSet = True
                                Else
                                    bolSet = False
                                End If

                                Select Case strItem
                                    Case "FROM_CHKDATA:"
                                        ChkData.Checked = bolSet
                                    Case Else
                                End Select
                            End If
                        End If
                    Loop Until strWork Is Nothing
                Catch ex As Exception

                Finally
                    sr.Close()
                End Try

            End If
            ' Visibility follows the checkbox whether or not the file existed.
            objGridData.Visible = ChkData.Checked
            CmdExcelData.Visible = ChkData.Checked
        Else
            If File.Exists(strFile) Then
                File.Delete(strFile)
            End If

            ' Any write error is swallowed; the writer is still closed.
            Dim sw As StreamWriter = New StreamWriter(strFile)
            Try
                sw.WriteLine("-----------------------------------")
                sw.WriteLine("FROM_CHKDATA:" & ChkData.Checked.ToString)
                sw.WriteLine("-----------------------------------")
            Catch ex As Exception

            Finally
                sw.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Only the COMMENT column toggles; GridIni leaves every column read-only.
    ''' </summary>
    Private Sub GridEditModeOnOff(bolEditOk As Boolean)
        objGrid.Columns(mCOL_COMMENT).ReadOnly = Not bolEditOk
    End Sub

    ''' <summary>
    ''' Rebuilds objGrid's twelve columns, all read-only and sortable. Each starting width is the
    ''' header text plus two full-width characters measured in the form font, scaled per column
    ''' (name and comment twice, type and length 1.25 times); columns 7 to 11 are hidden and the
    ''' name column is frozen. Errors are swallowed.
    ''' </summary>
    Private Sub GridIni()
        Dim strWork As String = ""
        Dim gw As System.Drawing.Graphics

        gw = Me.CreateGraphics()

        Try
            objGrid.AllowUserToAddRows = False

            objGrid.Rows.Clear()
            objGrid.Columns.Clear()

            objGrid.EditMode = DataGridViewEditMode.EditOnEnter
            objGrid.RowTemplate.Height = 18
            objGrid.RowTemplate.MinimumHeight = 18

            objGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            objGrid.ColumnHeadersHeight = 30

            objGrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Column names are "COL_" plus the index constant, so their order here defines the
            ' indexes used everywhere else.
            objGrid.Columns.Add("COL_" & mCOL_COLUMNNAME.ToString, "項目名")
            objGrid.Columns.Add("COL_" & mCOL_PKEY.ToString, "P")
            objGrid.Columns.Add("COL_" & mCOL_DATATYPE.ToString, "型")
            objGrid.Columns.Add("COL_" & mCOL_LENGTH.ToString, "長さ")
            objGrid.Columns.Add("COL_" & mCOL_NULL.ToString, "Null")
            objGrid.Columns.Add("COL_" & mCOL_DEFAULT.ToString, "DEFAULT")
            objGrid.Columns.Add("COL_" & mCOL_COMMENT.ToString, "COMMENT")
            objGrid.Columns.Add("COL_" & mCOL_CHAR_LENGTH.ToString, "CHAR_LENGTH")
            objGrid.Columns.Add("COL_" & mCOL_DATA_PRECISION.ToString, "DATA_PRECISION")
            objGrid.Columns.Add("COL_" & mCOL_DATA_SCALE.ToString, "DATA_SCALE")
            objGrid.Columns.Add("COL_" & mCOL_SET_LENGTH.ToString, "SET_LENGTH")

            '2011.9.29 水曜 システムコメント表示プログラム不具合改修
            objGrid.Columns.Add("COL_" & mCOL_表示順.ToString, "表示順")

            Dim col As DataGridViewColumn
            For Each col In objGrid.Columns
                objGrid.Columns(col.Index).ReadOnly = True
                col.SortMode = DataGridViewColumnSortMode.Automatic

                strWork = objGrid.Columns(col.Index).HeaderCell.Value & "ああ"

                col.Width = gw.MeasureString(strWork, Me.Font).Width

                Select Case col.Index
                    Case 0
                        col.Width = gw.MeasureString(strWork, Me.Font).Width * 2
                        objGrid.Columns(col.Index).CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                    Case 1, 4
                        col.Width = gw.MeasureString(strWork, Me.Font).Width * 1
                        objGrid.Columns(col.Index).CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

                    Case 2
                        col.Width = gw.MeasureString(strWork, Me.Font).Width * 1.25
                        objGrid.Columns(col.Index).CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                    Case 3
                        col.Width = gw.MeasureString(strWork, Me.Font).Width * 1.25
                        objGrid.Columns(col.Index).CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        ' This number format is what objGrid_SortCompare keys on for numeric
                        ' sorting.
                        col.DefaultCellStyle.Format = pDATAGRIDVIEW_FORMAT_NUMBER
                        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                    Case 5
                        col.Width = gw.MeasureString(strWork, Me.Font).Width * 1
                        objGrid.Columns(col.Index).CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case 6
                        col.Width = gw.MeasureString(strWork, Me.Font).Width * 2
                        objGrid.Columns(col.Index).CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        objGrid.Columns(6).DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    Case 7 To 11
                        col.Visible = False
                    Case Else
                        objGrid.Columns(col.Index).CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                End Select
            Next

            ' The name column stays in view while the grid scrolls sideways.
            objGrid.Columns(mCOL_COLUMNNAME).Frozen = True

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ウィンドウ上でのインデックスの位置へカレント行を移動する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GridRowSelectIndex()
        ' Highlights in yellow the Key cells of the rows whose column name appears in the selected
        ' index entry and scrolls the first such row to the top; every other Key cell is reset to
        ' white. Entries look like "name<tab>uniqueness<tab>col1<tab>col2...", so only entries
        ' with more than two tab-separated parts, i.e. with at least one column, are processed;
        ' "【インデックスなし】" has none.
        Dim strItem() As String
        Dim ix As Integer = 0
        Dim strField As String = ""
        Dim iy As Integer = 0
        Dim intItem As Integer = 0
        Dim intFirstRow As Integer = -1

        ReDim strItem(0)
        Try
            strItem = Split(lstIndex.SelectedItem.ToString, vbTab)
            intItem = UBound(strItem)

            If intItem > 1 Then
                For ix = 0 To objGrid.RowCount - 1
                    strField = objGrid(0, ix).Value

                    ' Under Mono the cells share the column template's style: each gets its own copy first.
                    objGrid(1, ix).Style = New DataGridViewCellStyle(objGrid(1, ix).Style) With {.BackColor = Color.White}

                    ' All parts are compared, including the padded index name and uniqueness text,
                    ' which normally match no column name.
                    For iy = 0 To intItem
                        If strField = strItem(iy) Then
                            objGrid(1, ix).Style.BackColor = Color.Yellow
                            If intFirstRow = -1 Then
                                intFirstRow = ix
                            End If
                            Exit For
                        End If
                    Next

                Next
                objGrid.FirstDisplayedScrollingRowIndex = intFirstRow
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills the statistics boxes from pGetTableName2UserTables; on failure they keep the values
    ''' cleared by pFormIni. Counts get thousands separators, the last analysis time the form
    ''' "yy/MM/dd HH:mm", and the temporary label shows for temporary tables.
    ''' </summary>
    Private Sub PutTableName2TableInfo(ByVal strTbName As String)
        Dim infWk As pinfUserTables
        Dim ix As Integer = 0

        infWk = New pinfUserTables

        pRetVal = pGetTableName2UserTables(pOraConn, strTbName, infWk)

        If pRetVal = eRetCode.failed Then Exit Sub

        TxtTableSpace.Text = infWk.TableSpace
        TxtRowNum.Text = Format(infWk.RowNum, "#,##0")
        TxtBlock.Text = Format(infWk.Block, "#,##0")
        TxtRowLen.Text = Format(infWk.AvgRowLen, "#,##0")
        TxtSize.Text = Format(infWk.SampleSize, "#,##0")
        TxtDate.Text = Format(infWk.LastAnaDay, "yy/MM/dd HH:mm")

        lblTemporary.Visible = infWk.Temporary

    End Sub

    ''' <summary>
    ''' Fills lstIndex with one entry per index of the table,
    ''' "name&lt;tab&gt;uniqueness&lt;tab&gt;columns", with the columns in position order. The first
    ''' entry whose uniqueness text contains "UNIQUE" is selected and its columns highlighted.
    ''' Errors are swallowed.
    ''' </summary>
    Private Sub ORAPutTableName2IndexInfo(ByVal strOwner As String, ByVal strTableName As String)
        Dim strSql As String = ""
        Dim cmd As New Oracle.ManagedDataAccess.Client.OracleCommand
        Dim dr As Oracle.ManagedDataAccess.Client.OracleDataReader = Nothing
        Dim strWork As String = ""
        Dim strIndex_I As String = ""
        Dim strColumn_I As String = ""
        Dim strIndex As String = ""
        Dim strColumn As String = ""
        Dim intCount As Integer = 0

        Dim intUnique As Integer = -1

        strSql = "SELECT  "
        strSql &= " i.index_name"
        strSql &= " ,i.UNIQUENESS"
        strSql &= " ,c.column_name"
        If IsNull(strOwner, True) Then
            strSql &= " FROM USER_INDEXES i"
            strSql &= " INNER JOIN user_ind_columns c"
            strSql &= " ON i.table_name = c.table_name"
            strSql &= " AND i.INDEX_NAME = c.INDEX_NAME"
        Else
            strSql &= " FROM DBA_INDEXES i"
            strSql &= " INNER JOIN DBA_ind_columns c"
            strSql &= " ON i.OWNER = :p_owner "
            strSql &= " AND i.OWNER = c.TABLE_OWNER"
            strSql &= " AND i.table_name = c.table_name"
            strSql &= " AND i.INDEX_NAME = c.INDEX_NAME"
        End If
        strSql &= " where i.table_name = :p_table"
        strSql &= " order by i.index_name,c.COLUMN_POSITION"

        Try
            With cmd
                .Connection = pOraConn
                .CommandText = strSql
                .BindByName = True
                If Not IsNull(strOwner, True) Then
                    .Parameters.Add(New Oracle.ManagedDataAccess.Client.OracleParameter("p_owner", strOwner))
                End If
                .Parameters.Add(New Oracle.ManagedDataAccess.Client.OracleParameter("p_table", strTableName))
                dr = .ExecuteReader

                ' Rows arrive ordered by index name and column position, so an index's rows are
                ' consecutive. When the name changes, the previous index is written out from
                ' strIndex, strColumn_I and strColumn, and strColumn restarts. Example: rows
                ' (PK_A, UNIQUE, ID), (PK_A, UNIQUE, SUB), (IX_B, NONUNIQUE, NAME) give
                ' "PK_A<tab>UNIQUE<tab>ID<tab>SUB" here and "IX_B<tab>NONUNIQUE<tab>NAME" after
                ' the loop, with name and uniqueness padded.
                Do While dr.Read
                    intCount += 1
                    strIndex_I = pAddRightSpace(Trim(dr("index_name")), 30)
                    If Not strIndex = "" Then
                        If Not strIndex_I = strIndex Then

                            strWork = strIndex & vbTab & strColumn_I & vbTab & strColumn

                            lstIndex.Items.Add(strWork)
                            strColumn = ""

                            If intUnique > -1 Then
                            Else
                                If strColumn_I.IndexOf("UNIQUE") = -1 Then
                                Else
                                    intUnique = lstIndex.Items.Count - 1
                                End If
                            End If
                        End If
                    End If

                    If strColumn = "" Then
                        '2010.11.16 較差に合わせ，こちらもスペースをセット
                        strColumn = Trim(dr("column_name"))
                    Else
                        strColumn &= vbTab & Trim(dr("column_name"))
                    End If
                    '次へ
                    strIndex = strIndex_I

                    ' Uniqueness is padded through pAddRightSpace to width 10 (mCOL_SET_LENGTH
                    ' reused as a width) and index names to 30, so entries line up.
                    strColumn_I = pAddRightSpace(pIn2String(dr("UNIQUENESS"), False, "", False), mCOL_SET_LENGTH)
                Loop

                ' The loop never writes out the last index, so it is added here; with no rows the
                ' entry "【インデックスなし】" is added instead.
                If intCount > 0 Then
                    strWork = strIndex & vbTab & strColumn_I & vbTab & strColumn
                Else
                    strWork = "【インデックスなし】"
                End If
                lstIndex.Items.Add(strWork)

                If intUnique > -1 Then
                Else
                    If strColumn_I.IndexOf("UNIQUE") = -1 Then
                    Else
                        intUnique = lstIndex.Items.Count - 1
                    End If
                End If

                '最終の要素がきてないのでカーソルを更新
                If intUnique = -1 Then
                Else

                    ' Setting SelectedIndex in code does not raise the list's Click event, so the
                    ' highlight routine is called directly.
                    lstIndex.SelectedIndex = intUnique

                    Call GridRowSelectIndex()

                End If

                dr.Close()

            End With

        Catch ex As Exception

        End Try

        cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Builds a SELECT of all columns from minfFd in load order. With bolWhere the WHERE holds the
    ''' key columns, otherwise with bolSelect the columns marked from the current selection; values
    ''' are type-name placeholders joined by "And". Returns "" when no table is loaded (mFdCount
    ''' -1).
    ''' </summary>
    Private Function CreateSelectSQL(Optional ByVal bolWhere As Boolean = True, Optional ByVal bolSelect As Boolean = False) As String
        Dim ix As Integer = 0
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        Dim strFrom As String = ""
        Dim intCnt As Integer = 0
        Dim bolOnes As Boolean = False
        Dim bolSub As Boolean = False
        Dim bolNetLine As Boolean = pinfSys.bolPutSQLTriggerField
        Dim bolHit As Boolean = False

        Dim bolFrom As Boolean = False
        Dim bolTo As Boolean = False

        If mFdCount = -1 Then Return ""

        If bolSelect Then
            For ix = 0 To mFdCount
                minfFd(ix).bolSelect = False
            Next

            Dim gc As DataGridViewSelectedCellCollection = objGrid.SelectedCells

            ' Marks the minfFd entry of each selected cell's row, found by its load order (表示順),
            ' so a sorted grid still marks the right column; two cells in one row mark it once.
            For ix = gc.Count - 1 To 0 Step -1
                minfFd(CInt(objGrid(mCOL_表示順, gc(ix).RowIndex).Value) - 1).bolSelect = True
            Next
        End If
        strSQL = "Select " & vbCrLf

        For ix = 0 To mFdCount
            intCnt += 1
            bolHit = False
            bolOnes = False
            ' The listed audit column names are left out of the select list when
            ' pinfSys.bolPutSQLTriggerField is set; when kept, the first of them is forced onto a
            ' new line by setting intCnt to 5.
            Select Case UCase(minfFd(ix).ColumnName)
                Case "CREATE_RECORD_MODE"
                    bolOnes = True
                Case "TRG_MKYMD"
                    bolOnes = True
                Case "TRG_MKCOMPUTER"
                    bolOnes = True
                Case "TRG_MKIP"
                    bolOnes = True
                Case "TRG_MKOSUSER"
                    bolOnes = True
                Case "TRG_MKORAUSER"
                    bolOnes = True
                Case "TRG_MKMODULE"
                    bolOnes = True
                Case "TRG_UPYMD"
                    bolOnes = True
                Case "TRG_UPCOMPUTER"
                    bolOnes = True
                Case "TRG_UPIP"
                    bolOnes = True
                Case "TRG_UPOSUSER"
                    bolOnes = True
                Case "TRG_UPORAUSER"
                    bolOnes = True
                Case "TRG_UPMODULE"
                    bolOnes = True
            End Select

            If bolOnes Then
                '2011.3.10 機能追加
                If Not bolSub Then
                    bolSub = True
                    intCnt = 5
                End If

                If bolNetLine Then
                    bolHit = True
                End If
            End If

            If bolHit Then
            Else
                If ix = 0 Then
                    strSQL &= " " & minfFd(ix).ColumnName
                Else
                    ' intCnt counts names since the last break, and a break precedes a name when
                    ' it reaches a multiple of 5. Columns A to J give " A,B,C,D", ",E,F,G,H,I" and
                    ' ",J": the first line has four names because intCnt restarts from 0 after the
                    ' first break.
                    If intCnt Mod 5 = 0 Then
                        strSQL &= vbCrLf
                        intCnt = 0
                    End If
                    strSQL &= "," & minfFd(ix).ColumnName
                End If
            End If

            ' WHERE conditions include key columns even when they were left out of the select
            ' list.
            If bolWhere Then
                If minfFd(ix).Key Then
                    If strWhere = "" Then
                        strWhere = "Where " & minfFd(ix).ColumnName & " = " & minfFd(ix).TypeName
                    Else
                        strWhere &= vbCrLf & " And " & minfFd(ix).ColumnName & " = " & minfFd(ix).TypeName
                    End If
                End If
            ElseIf bolSelect Then
                If minfFd(ix).bolSelect Then
                    If strWhere = "" Then
                        strWhere = "Where " & minfFd(ix).ColumnName & " = " & minfFd(ix).TypeName
                    Else
                        strWhere &= vbCrLf & " And " & minfFd(ix).ColumnName & " = " & minfFd(ix).TypeName
                    End If
                End If
            End If
        Next

        ' The FROM uses the object name as typed, owner prefix included.
        strSQL &= vbCrLf & " From " & TxtObjectName.Text
        If Not strWhere = "" Then
            strSQL &= vbCrLf & strWhere
        End If

        Return strSQL

    End Function

    Private Sub CreateInfFd(ByVal rInf As minfFeild)
        rInf.ColumnName = ""
        rInf.Key = False
        rInf.LenAll = 0
        rInf.LenDecimal = 0
        rInf.NullIs = False
        rInf.TypeName = ""
        rInf.RowNo = 0


    End Sub

    ''' <summary>
    ''' Saves this form's placement through the shared settings routine.
    ''' </summary>
    Public Sub pFormClose()
        Call pGetSaveFormSetting(eGetSave.eSave, Me, False, False, True, False, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Builds an Excel workbook listing the selected columns for an ER-style picture. A first
    ''' workbook gets the object name in A1 (merged with B1), one column name per row from B2 in
    ''' reverse SelectedCells order, a key icon in column A and a fill for key columns; it is saved
    ''' to a temporary .xls, embedded as an OLE object into a second workbook saved as
    ''' "&lt;name&gt;.xlsx" or "&lt;name&gt;_HHmmss.xlsx" in pinfSys.PathPut, and the temporary file
    ''' is deleted. Explorer is then opened on the target path.
    ''' </summary>
    Private Function CreateExcelER() As eRetCode
        Dim rtn As eRetCode = eRetCode.failed
        Dim strFile As String = ""
        Dim strTempFile As String = pAdd_PathFile(pGetPath2Temp(), "temptemp_" & Format(Now(), "yyyyMMddHHmmss") & ".xls")
        Dim intCount As Integer = objGrid.SelectedCells.Count
        Dim gc As DataGridViewSelectedCellCollection = objGrid.SelectedCells
        Dim strMsg As String = ""

        System.Windows.Forms.Application.DoEvents()

        ' The output folder must be configured and exist, and the target file must not exist yet;
        ' each failure shows a message and returns failed before Excel is started.
        If IsNull(pinfSys.PathPut, True) Then
            strMsg = "出力フォルダが未設定です."
            strMsg &= vbCrLf & "[オプション]⇒[設定]で指定して下さい."

            MsgBox(strMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
            Return eRetCode.failed
        ElseIf Not System.IO.Directory.Exists(pinfSys.PathPut) Then
            strMsg = "出力フォルダが存在しません."
            strMsg &= vbCrLf & "[オプション]⇒[設定]で指定して下さい."

            MsgBox(strMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
            Return eRetCode.failed
        End If

        strFile = TxtObjectName.Text
        If pinfSys.bolPutExcelFile2Time Then
            strFile = pAdd_PathFile(pinfSys.PathPut, strFile & "_" & Format(Now(), "HHmmss") & ".xlsx")
        Else
            strFile = pAdd_PathFile(pinfSys.PathPut, strFile & ".xlsx")
        End If
        '
        If System.IO.File.Exists(strFile) Then
            strMsg = "出力先作業ファイルが存在します."
            strMsg &= vbCrLf & "削除またはファイル名を変更して下さい."
            MsgBox(strMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
            Return eRetCode.failed
        End If

        Dim objXls As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim objXlsBooks As Microsoft.Office.Interop.Excel.Workbooks = Nothing
        Dim objXlsBook As Microsoft.Office.Interop.Excel.Workbook = Nothing

        Dim intLine As Integer = 0
        Dim intLineExcel As Integer = 0
        Dim strCell As String = ""
        Dim strIndex As String = ""

        Dim objPic As Object = Nothing

        Dim dblHeight As Double = 0
        Dim dblWidth As Double = 0
        Dim w As Double = 0
        Dim y As Double = 0

        Dim bolIConHit As Boolean = False
        ' The key icon is drawn only when the icon file exists.
        Dim strIConFile As String = pGetIConFile()
        If pChk_File(strIConFile) = eRetCode.ok Then
            bolIConHit = True
        End If

        frmMDI.pPutStatusMessage("Excel出力中です...", True, False, False)

        'エクセルファイル一覧
        Try

            objXls = New Microsoft.Office.Interop.Excel.Application

            objXlsBooks = objXls.Workbooks
            objXlsBook = objXlsBooks.Add

            '文字の長さや高さを求めるために，テキストボックスをコントロール エリア内に追加します。(非表示)

            With objXls.ActiveSheet.Shapes.AddTextbox(1, 75.75, 48.75, 129.0, 147.0)
                ' A temporary text box exposes the sheet's default font; it is copied onto the
                ' hidden lblWk and the box deleted again.
                .Name = "work"

                'テキストボックスを選択
                .Select()

                'テキストボックスのフォント、サイズを取得し、追加したテキストボックスを削除します。
                lblWk.Font = New System.Drawing.Font(objXls.Selection.Font.Name.ToString, objXls.Selection.Font.Size)

                'テキストボックスを削除
                .Delete()
            End With

            '文字の幅、高さをプロパティより求めます。
            dblHeight = lblWk.Height * 1.2 / 20     '行の高さ("#024.95")
            dblWidth = lblWk.Width / 1.5 / 20       '列の幅(0.6:全角の場合｡"AAAAAAAAAAA")
            w = dblWidth
            y = dblWidth


            '2011.2.15　行の高さ・列の幅を調整する処理を、文字の幅・高さから求めるように変更
            objXls.Columns("A:A").Select()      'フィールド名
            ' Column A is narrowed to hold just the key icon.
            objXls.Selection.ColumnWidth = 2.13

            '先頭行、先頭列にカーソルセット
            objXls.Range("A1").Select()
            intLineExcel = 1

            'インデックスリスト取得
            For ix As Integer = gc.Count - 1 To 0 Step -1

                ' Row 1 is kept for the title, so the first column name lands in row 2.
                intLineExcel += 1

                strIndex = pIn2String(objGrid(1, gc(ix).RowIndex).Value, False, "", False)
                If strIndex.Length = 0 Then
                Else
                    If bolIConHit Then
                        objXls.ActiveSheet.Cells(intLineExcel, 1).Select()
                        objXls.ActiveSheet.Pictures.Insert(strIConFile).Select()
                        'アイコン画像表示(0.7は縦横全体を7割の表示)
                        objXls.Selection.ShapeRange.ScaleWidth(0.7, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoScaleFrom.msoScaleFromTopLeft)
                        objXls.Selection.ShapeRange.ScaleHeight(0.7, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoScaleFrom.msoScaleFromTopLeft)

                        'セルの位置に合わせる
                        objXls.Selection.ShapeRange.Left = objXls.ActiveCell.Left
                        objXls.Selection.ShapeRange.Top = objXls.ActiveCell.Top
                    End If
                End If

                'フィールド名
                strCell = "B" & intLineExcel.ToString
                objXlsBook.ActiveSheet.Range(strCell).Value = objGrid(0, gc(ix).RowIndex).Value
                ' The fill marks key columns, those with a non-empty Key cell.
                If Not IsNull(objGrid(1, gc(ix).RowIndex).Value, True) Then
                    '色付け
                    objXlsBook.ActiveSheet.Range(strCell).Select()

                    With objXls.Selection.Interior
                        .ColorIndex = 38
                        .Pattern = 1
                    End With
                End If
            Next


            'オートフィット
            '全てのセルの幅をオートフィットする
            objXls.Cells.Select()       '全てのセルをオートフィット
            ' All columns are fitted to their content after filling.
            objXls.Cells.EntireColumn.AutoFit()

            '先頭行、先頭列にカーソルセット
            objXls.Range("B1").Select()

            strCell = "A1"
            ' The title is the object name in 【】 brackets.
            objXlsBook.ActiveSheet.Range(strCell).Value = "【" & TxtObjectName.Text & "】"


            objXlsBook.ActiveSheet.Range("A1").Select()
            With objXls.Selection.Interior
                .ColorIndex = 6
                .Pattern = 1
            End With
            objXls.Range("A1:B1").Select()

            'セルの結合(見出しに合わせる)
            objXls.Selection.Merge()

            With objXls.Selection
                '文字を左揃えする
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlLeft

                .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                .ShrinkToFit = True
            End With

            objXlsBook.ActiveSheet.Range("A1").Select()

            objXls.ActiveWindow.DisplayGridlines = False    '枠線を表示しない

            '保存
            objXlsBook.SaveAs(strTempFile)
            ' The first workbook must be saved and closed before it can be embedded by file name.
            objXlsBook.Close()

            '保存
            objXlsBook = objXlsBooks.Add
            objXlsBook.ActiveSheet.Range("B2").Select()

            ' Link:=False embeds a copy, so the temporary file can be deleted afterwards.
            objPic = objXlsBook.ActiveSheet.OLEObjects.Add(Filename:=strTempFile, Link:=False, DisplayAsIcon:=False)

            objPic.Select()


            With objXls.Selection.ShapeRange.Shadow
                .Type = Microsoft.Office.Core.MsoShadowType.msoShadow14
            End With

            ' Saved to the final path, whose absence was checked before Excel started.
            objXlsBook.SaveAs(strFile)
            objXlsBook.Close()

            objXls.Quit()

            rtn = eRetCode.ok


        Catch ex As Exception
            strMsg = "Excel化に失敗しました."
            strMsg &= vbCrLf & " " & ex.Message
            strMsg &= vbCrLf & "のエラーがありました."
            MsgBox(strMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "確認")
        Finally

            ' Releases the COM references in reverse order of acquisition whether or not the build
            ' succeeded.
            If System.Runtime.InteropServices.Marshal.IsComObject(objXlsBook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objXlsBook)
            If System.Runtime.InteropServices.Marshal.IsComObject(objXlsBooks) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objXlsBooks)
            If System.Runtime.InteropServices.Marshal.IsComObject(objXls) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objXls)

            objXlsBook = Nothing
            objXlsBooks = Nothing
            objXls = Nothing

        End Try

        Try
            ' A failure to delete the temporary file is ignored.
            System.IO.File.Delete(strTempFile)
        Catch ex As Exception

        End Try

        ' Explorer is opened with the target path after both blocks have run.
        Call pOpenExplorer(strFile)

        frmMDI.pPutStatusMessage("", False, False, False)

        Return rtn

    End Function
End Class
