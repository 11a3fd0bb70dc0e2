' Shows the state of the connected Oracle database on one form: server, service, version and
' uptime labels, the instance parameters in objGrid, optional per-data-file tablespace usage in
' objGridTb, and the archive log mode. A refresh runs through pPutOracleInfo, which is guarded by
' mbolGetData and calls ServerInfo, then SetTableSpaceInfo only when ChkTb is checked, then
' PutOraParameter and PutArchiveLogMode, in that order. Each grid filler re-initialises its own
' grid before adding rows, so a refresh replaces the old data rather than appending to it. The
' unit and tablespace check boxes are read from a per-form settings file at load and written back
' when the form closes for a reason other than the user. Every query goes through the shared
' connection pOraConn.
Imports Oracle.ManagedDataAccess.Client
Public Class frmOracleInfo
    Private mRetval As Integer = 0
    ''' <summary>
    ''' Stays False until the Shown event, so the Resize handler ignores the resize events raised
    ''' while the form is still being created and laid out.
    ''' </summary>
    Private mActiveForm As Boolean = False
    ''' <summary>
    ''' Set at the start of pPutOracleInfo and cleared at its end, so a second refresh that starts
    ''' meanwhile returns at once instead of rebuilding the grids mid-fill.
    ''' </summary>
    Private mbolGetData As Boolean = False          '~データ取得状態の場合Trueとなる
    ''' <summary>
    ''' Pixels kept free below objGrid when the Resize handler recomputes the grid height.
    ''' </summary>
    Private mUNDER_MARGIN As Integer = 40           'Formの下マージン

    ''' <summary>
    ''' Column positions in objGrid: the parameter Name goes in column 0, its Value in 1 and its
    ''' Desc in 2, which matches the headers set in GridIni.
    ''' </summary>
    Private Const mCOL_GROUPNAME As Integer = 0
    Private Const mCOL_NAME As Integer = 1      'スプレッドカラム位置定数
    Private Const mCOL_VALUE As Integer = 2

    '----Table Space----
    Private Const mCOL_TABLESPACE As Integer = 0    'スプレッドカラム位置定数
    ''' <summary>
    ''' These indexes must follow the header order set in GridIni's sibling GridTbIni, because
    ''' SetTableSpaceInfo writes each cell by constant while the headers are set by literal index.
    ''' </summary>
    Private Const mCOL_TOTAL As Integer = 1         'スプレッドカラム位置定数
    Private Const mCOL_USED As Integer = 2          'スプレッドカラム位置定数
    Private Const mCOL_FREE As Integer = 3          'スプレッドカラム位置定数
    Private Const mCOL_RATE As Integer = 4          'スプレッドカラム位置定数
    Private Const mCOL_MAXBYTES As Integer = 5          'スプレッドカラム位置定数
    Private Const mCOL_FILE_NAME As Integer = 6          'スプレッドカラム位置定数
    Private Const mCOL_PATH_NAME As Integer = 7          'スプレッドカラム位置定数
    Private Const mCOL_STAUTS As Integer = 8          'スプレッドカラム位置定数
    Private Const mCOL_AUTOEXTENSIBLE As Integer = 9          'スプレッドカラム位置定数
    ''' <summary>
    ''' Also used as the multiplier for objGrid's first column width in GridIni, giving 20 * 10 =
    ''' 200 pixels.
    ''' </summary>
    Private Const mCOL_ONLINE_STATUS As Integer = 10

    Private Sub frmOracleInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close by the user is always cancelled, and the title-bar close button is removed at
        ' load, so settings are saved only when something else closes the form, such as the parent
        ' window or the application shutting down.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True

        Else
            '----設定format保存----
            pGetSaveFormSetting(eGetSave.eSave, Me, False, False, True, False, False, False, False, False)

            ' Runs after the shared form settings are saved, and writes the two check box states
            ' to this form's own ini file.
            Call GetSaveFormSetting(eGetSave.eSave)


        End If
    End Sub

    Private Sub frmOracleInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '----Set設定保存----
        pGetSaveFormSetting(eGetSave.eGet, Me, False, False, True, False, False, False, False, False)

        ' Restores the unit and tablespace options from this form's own settings file after the
        ' shared form settings.
        Call GetSaveFormSetting(eGetSave.eGet)

        'Form 閉じるボタン除去
        Call pRemoveTitleBarCloseButtom(Me)
        ' Both grids get their columns and styles here, before any refresh fills them.
        Call GridIni()
        Call GridTbIni()
    End Sub

    Private Sub frmOracleInfo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize


        ' Skips the layout until Shown has set mActiveForm; Shown then calls this handler once
        ' itself.
        If mActiveForm = False Then Exit Sub

        ' For example, a form 1000 wide with a left margin of 20 and a grid Left of 8 gives 1000 -
        ' 20 - 40 = 940; the tablespace grid takes the same width, but only objGrid's height
        ' follows the form.
        objGrid.Width = (Me.Width - pLEFT_MARGIN) - (objGrid.Left * 5)
        objGridTb.Width = objGrid.Width
        objGrid.Height = Me.Height - objGrid.Location.Y - mUNDER_MARGIN

    End Sub

    Private Sub frmOracleInfo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        mActiveForm = True
        ' Applies the first real layout now that the form has its final size.
        Call frmOracleInfo_Resize(sender, e)


    End Sub


    '============================================================================
    ' 機能      : Excel出力ボタンのクリックイベント
    '
    ' 機能説明  : データグリッドの内容をExcelファイルに出力します.
    '             パラメータデフォルト名はtemporacleparam.csv
    '
    '============================================================================
    Private Sub CmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExcel.Click
        'ファイル名を指定する必要
        Dim strDefaultFileName As String
        ' Only objGrid, the parameter list, is exported; the tablespace grid is not passed to the
        ' export routine.
        Dim iRet As basComm.eRetCode

        '=================<処理開始>==========================

        '接続済みチェック
        If pbolOraConn = eRetCode.failed Then
            ' Nothing is exported while the shared connection flag equals failed.
            GoTo PROC_EXIT
        End If

        strDefaultFileName = "temporacleparam.csv"
        ' The default file name is passed to the shared export routine together with the grid and
        ' two flags whose meaning is defined by that routine.
        iRet = pPutDataGrid2Excel(strDefaultFileName, objGrid, True, False)


PROC_EXIT:
        Exit Sub

    End Sub

    Private Sub CmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRefresh.Click

        '=================<処理開始>==========================

        '接続済みチェック
        If pbolOraConn = eRetCode.failed Then
            ' Refresh is refused when the connection flag equals failed, before the in-progress
            ' check.
            GoTo PROC_EXIT
        End If

        '~Grid~取得処理中の場合は処理を行わない
        If mbolGetData = True Then
            GoTo PROC_EXIT
        End If

        ' The Boolean result is not needed here; any tablespace error has already been shown in a
        ' message box inside SetTableSpaceInfo.
        Call pPutOracleInfo()

PROC_EXIT:
        Exit Sub

    End Sub

    ''' <summary>
    ''' Public entry that resets both grids to empty, configured columns without querying the
    ''' database.
    ''' </summary>
    Public Sub pFormIni()

        Call GridIni()
        Call GridTbIni()

    End Sub

    Private Sub GridIni()
        ' Base unit for the column widths below: 200 pixels for the first column and 20 * 20 = 400
        ' for each of the other two.
        Dim mCOLUMN_WIDTH As Integer = 20

        Try
            '自動行追加をFalse
            objGrid.AllowUserToAddRows = False

            '----すべてのセルの編集を禁止----
            objGrid.EditMode = DataGridViewEditMode.EditProgrammatically

            '行の高さ
            objGrid.RowTemplate.Height = 20
            objGrid.RowTemplate.MinimumHeight = 20

            '行サイズ設定禁止
            objGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            'ヘッダー行の高さ
            objGrid.ColumnHeadersHeight = 25

            objGrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Setting RowCount to 0 before ColumnCount clears any rows from a previous refresh, so
            ' calling this again resets the grid.
            objGrid.RowCount = 0
            ' The literal header and width indexes below rely on exactly three columns existing
            ' after this line.
            objGrid.ColumnCount = 3

            objGrid.Columns(0).HeaderText = "項目名"
            objGrid.Columns(1).HeaderText = "値"
            objGrid.Columns(2).HeaderText = "説明"

            objGrid.Columns(mCOL_GROUPNAME).Width = mCOLUMN_WIDTH * (mCOL_ONLINE_STATUS)
            objGrid.Columns(mCOL_NAME).Width = mCOLUMN_WIDTH * 20
            objGrid.Columns(mCOL_VALUE).Width = mCOLUMN_WIDTH * 20

            '先頭列を固定する。(ロック)
            objGrid.Columns(0).Frozen = True

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any exception in the setup is swallowed, so a failure leaves the grid partly configured
    ''' instead of stopping the load.
    ''' </summary>
    Private Sub GridTbIni()

        Try
            '=================<処理開始>==========================

            '自動行追加をFalse
            objGridTb.AllowUserToAddRows = False

            '----すべてのセルの編集を禁止----
            objGridTb.EditMode = DataGridViewEditMode.EditProgrammatically

            '行の高さ
            objGridTb.RowTemplate.Height = 20
            objGridTb.RowTemplate.MinimumHeight = 20

            '行サイズ設定禁止
            objGridTb.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

            'ヘッダー行の高さ
            objGridTb.ColumnHeadersHeight = 25

            objGridTb.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            objGridTb.RowCount = 0
            ' Eleven columns, indexed 0 to 10 by the mCOL_ constants from TABLESPACE_NAME through
            ' ONLINE_STATUS.
            objGridTb.ColumnCount = 11

            objGridTb.Columns(0).HeaderText = "TABLESPACE_NAME"
            objGridTb.Columns(1).HeaderText = "TOTAL"
            objGridTb.Columns(2).HeaderText = "USED"
            objGridTb.Columns(3).HeaderText = "FREE"
            objGridTb.Columns(4).HeaderText = "RATE"
            objGridTb.Columns(5).HeaderText = "MAXBYTES"
            objGridTb.Columns(6).HeaderText = "FILE_NAME"
            objGridTb.Columns(7).HeaderText = "PATH_NAME"
            objGridTb.Columns(8).HeaderText = "STAUTS"
            objGridTb.Columns(9).HeaderText = "AUTOEXTENSIBLE"
            objGridTb.Columns(mCOL_ONLINE_STATUS).HeaderText = "ONLINE_STATUS"

            objGridTb.Columns(0).Frozen = True
            ' Columns 1 to 5 (TOTAL, USED, FREE, RATE, MAXBYTES) are numeric, so they are
            ' right-aligned and their format is set to the shared number format, which the
            ' tablespace SortCompare handler checks for.
            objGridTb.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            objGridTb.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            objGridTb.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            objGridTb.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            objGridTb.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' TOTAL, USED, FREE and MAXBYTES are later stored as already formatted strings, so
            ' this format mainly marks them as numeric for sorting; RATE is stored as a number.
            objGridTb.Columns(1).DefaultCellStyle.Format = pDATAGRIDVIEW_FORMAT_NUMBER
            objGridTb.Columns(2).DefaultCellStyle.Format = pDATAGRIDVIEW_FORMAT_NUMBER
            objGridTb.Columns(3).DefaultCellStyle.Format = pDATAGRIDVIEW_FORMAT_NUMBER
            objGridTb.Columns(4).DefaultCellStyle.Format = pDATAGRIDVIEW_FORMAT_NUMBER
            objGridTb.Columns(5).DefaultCellStyle.Format = pDATAGRIDVIEW_FORMAT_NUMBER


        Catch ex As Exception

        End Try
    End Sub
    Private Function SetTableSpaceInfo() As eRetCode

        ' Stays failed unless every row has been read without an exception; pPutOracleInfo uses it
        ' to add or remove this form in the frmTables window list.
        Dim mRetCode As eRetCode = eRetCode.failed
        Dim mSQL As String = ""

        Dim objCommand As New OracleCommand
        Dim objReader As OracleDataReader = Nothing
        Dim i As Integer = 0
        Dim mRecCnt As Integer = 0
        Dim minfParam() As pinfParam
        Dim mstrMSG As String = ""
        Dim mstrFilename As String = ""
        Dim mUnit As Double = 1
        '=================<処理開始>==========================

        'グリッド初期化
        Call GridTbIni()

        'Display出力
        Call frmMDI.pPutStatusMessage("TableSpace情報出力中です...", True, False, False)

        'テーブルスペースの単位指定
        If ChkTani.Checked = True Then
            ' Divisor of 1048576 bytes per MB when the unit box is checked; otherwise 1, so sizes
            ' are shown in bytes.
            mUnit = 1048576  '-MB
        End If

        ' Returns one row per data file, not per tablespace: each data file is joined to its
        ' tablespace's online status and to per-tablespace totals, so a tablespace with three
        ' files shows the same TOTAL, USED, FREE and RATE on three rows.
        mSQL = "Select " & vbCrLf
        mSQL = mSQL & " df.TABLESPACE_NAME" & vbCrLf
        mSQL = mSQL & ",df.FILE_NAME " & vbCrLf
        mSQL = mSQL & ",df.STATUS " & vbCrLf
        mSQL = mSQL & ",df.AUTOEXTENSIBLE " & vbCrLf
        mSQL = mSQL & ",df.BYTES " & vbCrLf
        mSQL = mSQL & ",df.USER_BYTES " & vbCrLf
        mSQL = mSQL & ",df.MAXBYTES " & vbCrLf
        mSQL = mSQL & ",dt.STATUS ONLINE_STAUS" & vbCrLf
        mSQL = mSQL & ",sp.TOTAL_M" & vbCrLf
        mSQL = mSQL & ",sp.USED_M" & vbCrLf
        mSQL = mSQL & ",sp.FREE_M" & vbCrLf
        mSQL = mSQL & ",sp.RATE" & vbCrLf
        mSQL = mSQL & " From dba_data_files df" & vbCrLf
        mSQL = mSQL & vbTab & "INNER JOIN dba_tablespaces dt" & vbCrLf
        mSQL = mSQL & "       ON df.tablespace_name =dt.tablespace_name" & vbCrLf
        mSQL = mSQL & "   LEFT OUTER JOIN( " & vbCrLf
        mSQL = mSQL & "       SELECT " & vbCrLf
        ' The unit is concatenated into the SQL as the divisor. For example, with MB and a
        ' tablespace of 104857600 bytes of which 26214400 are free, TOTAL_M is 100, USED_M is 75,
        ' FREE_M is 25 and RATE is (1 - 0.25) * 100 = 75.00.
        mSQL = mSQL & "           T.TABLESPACE_NAME, TRUNC(T.BYTES/(" & mUnit & "),0) TOTAL_M" & vbCrLf
        mSQL = mSQL & "           , ROUND((T.BYTES - SUM(F.BYTES)) / (" & mUnit & "),0) USED_M" & vbCrLf
        mSQL = mSQL & "           , ROUND(SUM(F.BYTES) / (" & mUnit & "),0) FREE_M" & vbCrLf
        mSQL = mSQL & "           , ROUND((1-SUM(F.BYTES) / T.BYTES) * 100,2) RATE " & vbCrLf
        mSQL = mSQL & "       FROM SYS.DBA_FREE_SPACE F" & vbCrLf
        mSQL = mSQL & "           , (SELECT TABLESPACE_NAME, SUM(BYTES) BYTES FROM SYS.DBA_DATA_FILES GROUP BY TABLESPACE_NAME) " & vbCrLf
        ' The (+) outer join keeps tablespaces that have no rows in DBA_FREE_SPACE; for those,
        ' SUM(F.BYTES) is NULL, so USED_M, FREE_M and RATE come back NULL while TOTAL_M still has
        ' a value.
        mSQL = mSQL & "       T WHERE T.TABLESPACE_NAME = F.TABLESPACE_NAME(+) " & vbCrLf
        mSQL = mSQL & "       GROUP BY T.TABLESPACE_NAME, T.BYTES " & vbCrLf
        mSQL = mSQL & "   ) sp" & vbCrLf
        mSQL = mSQL & "       ON df.tablespace_name = sp.tablespace_name" & vbCrLf
        ' Ordering by tablespace name keeps all data files of one tablespace on adjacent rows.
        mSQL = mSQL & "order by df.tablespace_name" & vbCrLf

        With objCommand
            .Connection = pOraConn
            .CommandText = mSQL

            Try
                objReader = .ExecuteReader

                Do While objReader.Read = True

                    mRecCnt = mRecCnt + 1
                    ' The grid grows by one row per record read, so the row count always equals
                    ' the number of files read so far.
                    objGridTb.RowCount = mRecCnt

                    objGridTb.Item(mCOL_TABLESPACE, mRecCnt - 1).Value = UCase(objReader.Item("TABLESPACE_NAME").ToString)
                    objGridTb.Item(mCOL_TOTAL, mRecCnt - 1).Value = Format(basComm.pIn2Numeric(objReader.Item("TOTAL_M")), "#,##0")
                    objGridTb.Item(mCOL_USED, mRecCnt - 1).Value = Format(basComm.pIn2Numeric(objReader.Item("USED_M")), "#,##0")
                    objGridTb.Item(mCOL_FREE, mRecCnt - 1).Value = Format(basComm.pIn2Numeric(objReader.Item("FREE_M")), "#,##0")
                    objGridTb.Item(mCOL_RATE, mRecCnt - 1).Value = basComm.pIn2Numeric(objReader.Item("RATE"))
                    ' MAXBYTES comes straight from the data file view in bytes, so it is divided
                    ' by the unit here on the client rather than in the SQL.
                    objGridTb.Item(mCOL_MAXBYTES, mRecCnt - 1).Value = Format(basComm.pIn2Numeric(objReader.Item("MAXBYTES")) / mUnit, "#,##0")
                    ' The full data file path is lowercased and then split into the file name and
                    ' its directory for two separate columns.
                    objGridTb.Item(mCOL_FILE_NAME, mRecCnt - 1).Value = System.IO.Path.GetFileName(LCase(objReader.Item("FILE_NAME").ToString))
                    objGridTb.Item(mCOL_PATH_NAME, mRecCnt - 1).Value = System.IO.Path.GetDirectoryName(LCase(objReader.Item("FILE_NAME").ToString))
                    objGridTb.Item(mCOL_STAUTS, mRecCnt - 1).Value = UCase(objReader.Item("STATUS").ToString)
                    objGridTb.Item(mCOL_AUTOEXTENSIBLE, mRecCnt - 1).Value = objReader.Item("AUTOEXTENSIBLE").ToString
                    ' The reader key must match the column alias ONLINE_STAUS in the query
                    ' exactly.
                    objGridTb.Item(mCOL_ONLINE_STATUS, mRecCnt - 1).Value = objReader.Item("ONLINE_STAUS").ToString

                Loop

                mRetCode = eRetCode.ok
                objReader.Close()

            Catch ex As Exception
                ' Any query or read error is shown in a critical message box, and the function
                ' then returns failed.
                mstrMSG = "TABLESPACE 情報の取得に失敗しました."
                mstrMSG = mstrMSG & vbCrLf & " " & ex.Message
                mstrMSG = mstrMSG & vbCrLf & "のエラーがありました."
                MsgBox(mstrMSG, MsgBoxStyle.Critical, "確認")
            Finally
                ' The command is disposed on both the success path and the error path.
                .Dispose()
            End Try
        End With


        'Display出力
        Call frmMDI.pPutStatusMessage("", False, False, False)

        Return mRetCode

    End Function
    Public Function pPutOracleInfo() As Boolean

        Dim mbolRet As Boolean = False
        Dim bolRet As Boolean = False
        Dim mstrMSG As String = ""
        Dim mRetCode As eRetCode

        '~Grid~取得処理中の場合は処理を行わない
        If mbolGetData = True Then
            ' Returns False when a refresh is already running, because mbolRet starts as False.
            GoTo PROC_EXIT
        End If

        mbolGetData = True

        '----Server名/Version----
        Call frmMDI.pPutStatusMessage("Server取得中...", False, False, False)
        ' Server details come first, so the labels are filled even if a later step fails.
        Call ServerInfo()

        If ChkTb.Checked = True Then
            Call frmMDI.pPutStatusMessage("TableSpace取得中...", False, False, False)
            mRetCode = Me.SetTableSpaceInfo
            If mRetCode = eRetCode.ok Then
                mbolRet = True
                ' The window list keeps this form's title only after a successful tablespace read
                ' and removes it after a failed one.
                Call frmTables.pLstWindowListAdd(Me.Text, False)
            Else
                mbolRet = False
                Call frmTables.pLstWindowListDel(Me.Text)
            End If
        Else
            ' With tablespaces not requested, the result is True; the parameter and archive steps
            ' below never change the return value.
            mbolRet = True
        End If

        Call frmMDI.pPutStatusMessage("Parameter取得中...", False, False, False)
        Call PutOraParameter()
        Call frmMDI.pPutStatusMessage("ArchiveLogMode取得中...", False, False, False)
        Call PutArchiveLogMode()

        ' Reached only when every step above returns normally; the guard is then released so the
        ' next refresh can run.
        mbolGetData = False
        Call frmMDI.pPutStatusMessage("", False, False, False)
PROC_EXIT:
        Return mbolRet
    End Function


    'Parameter Grid出力
    Private Sub PutOraParameter()

        Dim mstrSQL As String = ""
        Dim mACTIVE_INST As Integer
        Dim mResult As Integer
        Dim mOwner As String = Nothing
        Dim mRecCnt As Integer = 0
        Dim minfParam() As pinfParam
        Dim mstrMSG As String = ""
        Dim i As Integer = 0
        Dim mRow As Integer = 0

        'グリッド初期化
        Call GridIni()

        ' Starts with a one-element array that the shared routine fills.
        ReDim minfParam(0)

        '----Display出力----
        Call frmMDI.pPutStatusMessage("Parameters情報出力中です...", False, False, False)

        ' The result goes to the shared pRetVal and the message text is not shown, so the grid is
        ' filled from whatever the array holds after the call.
        pRetVal = pODPOraGetParameters(pOraConn, minfParam, mstrMSG)

        ' The row count follows the array's upper bound, so an array with upper bound 4 gives five
        ' rows and a one-element array gives one row.
        objGrid.RowCount = UBound(minfParam) + 1

        For mRecCnt = 0 To UBound(minfParam)

            ' mRow is always mRecCnt + 1, so row mRow - 1 is the same index as the array element.
            mRow = mRow + 1
            objGrid.Item(mCOL_GROUPNAME, mRow - 1).Value = minfParam(mRecCnt).Name
            objGrid.Item(mCOL_NAME, mRow - 1).Value = minfParam(mRecCnt).Value
            objGrid.Item(mCOL_VALUE, mRow - 1).Value = minfParam(mRecCnt).Desc

        Next

        'Display出力
        Call frmMDI.pPutStatusMessage("", False, False, False)

    End Sub


    Private Sub SpreadTb_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles objGridTb.CellContentClick

    End Sub

    Private Sub SpreadTb_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles objGridTb.CellPainting

        ' Only row header cells (column index -1) of data rows are custom drawn; column header
        ' cells and normal cells keep their default painting.
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then

            'セルを描画する
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            'セル境界を少し縮小する
            Dim cellRect As Rectangle = e.CellBounds
            ' Shrinks the text area by 2 pixels on each side so the number does not touch the
            ' header border.
            cellRect.Inflate(-2, -2)


            '描画する文字列
            Dim drawStr As String = (e.RowIndex + 1).ToString()

            ' Drawn after the default paint, so the number sits on top of the header background.
            System.Windows.Forms.TextRenderer.DrawText(e.Graphics, drawStr, e.CellStyle.Font, cellRect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)

            '描画が完了したことを知らせる
            e.Handled = True
        End If
    End Sub

    Private Sub objGrid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles objGrid.CellPainting

        ' The same row-number drawing as the tablespace grid, for the parameter grid.
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            'セルを描画する
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            'セル境界を少し縮小する
            Dim cellRect As Rectangle = e.CellBounds
            cellRect.Inflate(-2, -2)

            '描画する文字列
            Dim drawStr As String = (e.RowIndex + 1).ToString()

            TextRenderer.DrawText(e.Graphics, drawStr, e.CellStyle.Font, cellRect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)

            '描画が完了したことを知らせる
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Keeps ChkTani and ChkTb in a small text file of key:value lines next to the application's
    ''' other per-user data; eGet reads the file into the check boxes and eSave overwrites it from
    ''' them.
    ''' </summary>
    Private Sub GetSaveFormSetting(ByVal bolGet As eGetSave)

        Dim mstrPathFileName As String = ""
        Dim mstrPath As String = Nothing
        Dim mstrLine As String = ""
        Dim sKey As String = ""
        Dim mCol As Integer = 0
        Dim strVal As String = ""
        Dim dblVal As Double = 0
        Dim bolVal As Boolean = False


        mstrPath = pGetPath2AppDataRoamingGalratecAppExeRoute()

        ' The file name is built from the form's Name plus "_setting.ini", so each form gets its
        ' own file.
        mstrPathFileName = pAdd_PathFile(mstrPath, Me.Name & "_setting.ini")

        If bolGet = eGetSave.eGet Then

            '----デフォルト値----
            ChkTb.Checked = False

            If System.IO.File.Exists(mstrPathFileName) = True Then
                Dim objStreamReader As New System.IO.StreamReader(mstrPathFileName)
                Try
                    Do
                        mstrLine = objStreamReader.ReadLine

                        If mstrLine <> "" Then
                            ' Lines without a colon, such as the dashed separators, are skipped.
                            mCol = InStr(mstrLine, ":")
                            If mCol > 0 Then
                                ' The key keeps its trailing colon. For example,
                                ' "FROM_CHKTANI:True" gives the key "FROM_CHKTANI:" and the value
                                ' "True", which matches "TRUE" after UCase, so bolVal is True; any
                                ' other value reads as False.
                                sKey = Mid(mstrLine, 1, mCol)
                                strVal = Mid(mstrLine, mCol + 1)
                                dblVal = pIn2Numeric(strVal)
                                If UCase(strVal) = "TRUE" Then
                                    bolVal = True
                                Else
                                    bolVal = False
                                End If

                                If sKey = "FROM_CHKTANI:" Then
                                    ChkTani.Checked = bolVal
                                ElseIf sKey = "FROM_TABLESPACE:" Then
                                    ChkTb.Checked = bolVal


                                Else

                                End If
                            End If
                        End If
                    Loop While mstrLine IsNot Nothing

                Catch ex As Exception

                Finally
                    ' Any read or parse error is swallowed, and the reader is closed whatever
                    ' happens.
                    objStreamReader.Close()
                End Try
            End If


        Else

            ' The old file is deleted, and a new one is written in full with the current states.
            If System.IO.File.Exists(mstrPathFileName) = True Then

                'ファイルがある場合は削除
                System.IO.File.Delete(mstrPathFileName)
            End If

            Dim objStr As New System.IO.StreamWriter(mstrPathFileName)

            Try

                objStr.WriteLine("-----------------------------------")
                ' Boolean.ToString writes "True" or "False", the form the load branch compares
                ' case-insensitively.
                objStr.WriteLine("FROM_CHKTANI:" & ChkTani.Checked.ToString)
                objStr.WriteLine("FROM_TABLESPACE:" & ChkTb.Checked.ToString)
                objStr.WriteLine("-----------------------------------")

            Catch ex As Exception

            Finally
                objStr.Close()
            End Try


        End If

    End Sub


    'Archive Log Display
    Private Sub PutArchiveLogMode()

        Dim mslzTotalLogBytes As Double = 0                 'Archive領域容量
        Dim mslzUsedLogBytes As Double = 0               'Archive使用容量
        Dim mResult As Integer = 0

        ' Both labels are made visible on the first refresh.
        lblArchiveLog.Visible = True
        lblArchiveSize.Visible = True

        ' 現在のARCHIVEモードを取得する
        pRetVal = pODPGetOraArchiveMode(pOraConn)

        ' A failed result is shown as No Archive Log Mode, and the size label is blanked.
        If pRetVal = eRetCode.failed Then
            lblArchiveLog.Text = "No Archive Log Mode"
            lblArchiveSize.Text = " "
        Else


            '----archiveログ使用状況を取得する----
            lblArchiveLog.Text = "Archive Log Mode"
            pRetVal = pODPGetOraArchiveLogSize(pOraConn, mslzTotalLogBytes, mslzUsedLogBytes)

            If pRetVal = eRetCode.failed Then
                lblArchiveSize.Text = "ArchiveSize取得失敗"
            Else
                ' The two values are printed with thousands separators and an MB suffix as
                ' returned by the shared routine, with no unit conversion here.
                lblArchiveSize.Text = Format(mslzUsedLogBytes, "#,##0") & " / " & Format(mslzTotalLogBytes, "#,##0") & " MB (使用/設定)"
            End If

        End If

    End Sub


    'Serer情報の設定
    Private Sub ServerInfo()

        Dim mstrSQL As String = ""
        Dim mResult As Integer
        Dim mOwner As String = Nothing
        Dim mstrMSG As String = ""
        Dim mstrserverstartuptime As String = ""
        Dim mdtetserverstartuptime As Date

        Dim mEndStart As TimeSpan

        '----Server名----
        lblOraServer.Text = pODPGetOraServerName(pOraConn)
        lblServiceName.Text = pODPGetOraServiceName(pOraConn)
        lblVersion.Text = pODPGetOraVersion(pOraConn)

        '----Oracle Server起動時間----
        mstrserverstartuptime = pODPGetOraStartUpTime(pOraConn)

        Try

            ' The startup time is returned as text and parsed with CDate using the current
            ' culture; if parsing fails, the catch below shows only the raw text.
            mdtetserverstartuptime = CDate(mstrserverstartuptime)

            mEndStart = New TimeSpan(0)

            mEndStart = Date.Now.Subtract(mdtetserverstartuptime)

            ' The uptime is shown as days and then hh:mm:ss. For example, a server started 3 days,
            ' 4 hours, 5 minutes and 6 seconds ago shows "03d - 04:05:06"; past 99 days, the day
            ' field simply shows more digits.
            lblStartUpTime.Text = mstrserverstartuptime & " -- " & Format(mEndStart.Days, "00") & "d - " & Format(mEndStart.Hours, "00") & ":" & Format(mEndStart.Minutes, "00") & ":" & Format(mEndStart.Seconds, "00")



        Catch ex As Exception
            lblStartUpTime.Text = mstrserverstartuptime


        End Try

    End Sub

    ''' <summary>
    ''' Takes over sorting only for columns whose default format equals the shared number format;
    ''' all other columns keep the grid's default comparison.
    ''' </summary>
    Private Sub objGrid_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles objGrid.SortCompare

        Dim mDefFormat As String = e.Column.DefaultCellStyle.Format
        If mDefFormat = pDATAGRIDVIEW_FORMAT_NUMBER Then
            ' Val reads each cell as a number, and CInt rounds the difference to an integer sign
            ' value; for example, 10 and 2.5 give 7.5, which rounds to 8, so the first cell sorts
            ' after the second.
            e.SortResult = CInt(Val(e.CellValue1) - Val(e.CellValue2))
            e.Handled = True
        Else
        End If

        'e.Handled プロパティーの値を True に設定して値を返すことで、
        'イベントを処理したことを知らせる

    End Sub
    Private Sub objGridTb_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles objGridTb.SortCompare

        Dim mDefFormat As String = e.Column.DefaultCellStyle.Format
        If mDefFormat = pDATAGRIDVIEW_FORMAT_NUMBER Then
            ' Commas are removed before Val because these cells hold formatted strings and Val
            ' stops at the first comma. For example, "1,024" against "512" gives 1024 - 512, so
            ' the sign is 1, whereas Val("1,024") alone would give 1.
            e.SortResult = Math.Sign(Val(Replace(Convert.ToString(e.CellValue1), ",", "")) - Val(Replace(Convert.ToString(e.CellValue2), ",", "")))
            e.Handled = True
        Else
        End If

        'e.Handled プロパティーの値を True に設定して値を返すことで、
        'イベントを処理したことを知らせる

    End Sub

    Private Sub ChkTani_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkTani.CheckedChanged
        If ChkTani.Checked = False Then
            ' An unchecked box takes the form's background color, and a checked one is shown in
            ' light green, so the active options stand out.
            ChkTani.BackColor = BackColor
        Else
            ChkTani.BackColor = Color.LightGreen
        End If
    End Sub
    Private Sub ChkTb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkTb.CheckedChanged
        If ChkTb.Checked = False Then
            ChkTb.BackColor = BackColor
        Else
            ChkTb.BackColor = Color.LightGreen
        End If
    End Sub

    ''' <summary>
    ''' This handler and the four label click handlers below have empty bodies, so clicking these
    ''' labels does nothing.
    ''' </summary>
    Private Sub lblOraServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOraServer.Click

    End Sub

    Private Sub lblArchiveLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblArchiveLog.Click

    End Sub

    Private Sub lblArchiveSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblArchiveSize.Click

    End Sub

    Private Sub lblServiceName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblServiceName.Click

    End Sub

    Private Sub lblVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVersion.Click

    End Sub
End Class
