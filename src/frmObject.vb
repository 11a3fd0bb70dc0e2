' Browses an Oracle schema in an MDI child window: pExecute maps a catalog key or a table name to
' a SELECT, loads the rows into objGrid through the DataSet helper, and lists each result column's
' name, type and order in objGridF. Menu handlers act on the selected row. Some compose ALTER
' statements and hand them to a new frmSQL window for the user to run; others kill sessions after
' confirmation and then call pExecute again to reload. The flags mbolGetData, mbolEvents, mStop
' and mGridEvents are shared across handlers to block re-entry during loads, stop a running fetch
' and mute RowEnter while the field list is rebuilt. The word-wrap checkbox state is read from a
' per-form ini file on load and written back on close.
Imports Oracle.ManagedDataAccess.Client
Imports System.IO
Public Class frmObject
    ''' <summary>
    ''' Stays False until Shown, so Resize events raised while the form is still loading are ignored
    ''' and the word-wrap handler does not touch TxtSQL before Load applies the setting itself.
    ''' </summary>
    Private mActiveForm As Boolean = False                      'フォーム・ロード完了フラグ
    Private mUNDER_MARGIN As Integer = 40                       '一覧の下部余白

    Private Const mMSG_FORMTITLE As String = "情報"             'MsgBoxタイトル
    ''' <summary>
    ''' True while rows are being loaded; ExecSql2Select refuses to start a second load, and the
    ''' cell click and current-cell handlers return early so the status label is not overwritten
    ''' mid-fetch.
    ''' </summary>
    Private mbolGetData As Boolean = False                      'データー取得中フラグ
    ''' <summary>
    ''' Set by CmdStop_Click; ExecSql2Select checks it after each row, and pExecute clears it after
    ''' reporting the stop in the status label.
    ''' </summary>
    Private mStop As Boolean = False                            'データー取得中止フラグ
    ''' <summary>
    ''' Re-entry guard for menu and button actions: each handler sets it on entry and clears it on
    ''' exit, so a second click arriving while it is set (for example while a MsgBox is open) does
    ''' nothing.
    ''' </summary>
    Private mbolEvents As Boolean = False                       '無効イベントフラグ
    'オラクル・ベース用
    Private clsOraSelect As New clsOracleODPSelect
    ''' <summary>
    ''' Last SQL text loaded successfully through the DataSet path; when the next query is
    ''' identical, objGridF is left as it is instead of being rebuilt. It is cleared on failure so
    ''' that the next success always rebuilds the list.
    ''' </summary>
    Private mPrevSQL As String = ""
    ''' <summary>
    ''' Data adapter handed to the DataSet helper on each load.
    ''' </summary>
    Private mOraAdpter As OracleDataAdapter                     'DataAdapter
    ''' <summary>
    ''' One session row of the V$SESSION listing, filled by GridGetSessionInfo2Rec from the grid
    ''' columns headed SID, SERIAL#, MACHINE and PROGRAM; strMsg carries the reason when the row
    ''' cannot be used.
    ''' </summary>
    Private Structure minfSession
        ''' <summary>
        ''' Compared against strMachine so that sessions running on the database server itself are
        ''' refused.
        ''' </summary>
        Public strOraServer As String                           'server名
        Public strMachine As String                             '指定のコンピュータ名
        Public strSId As String                                 'Session ID
        Public strSerial As String                              'serial
        Public strProgram As String                             'プログラム名
        Public strMsg As String                                 'エラー・メッセージ
    End Structure
    'データグリッド用：user項目
    Private Const mCOL_項目名 As Integer = 0
    Private Const mCOL_型 As Integer = 1
    Private Const mCOL_表示順 As Integer = 2
    ''' <summary>
    ''' Highest column index of objGridF; GridFIni sets ColumnCount to this plus one, giving the
    ''' three columns name, type and display order.
    ''' </summary>
    Private Const mCOL_MAX As Integer = 2
    ''' <summary>
    ''' Set by GridFIni while objGridF is cleared and rebuilt, so that RowEnter, which fires as rows
    ''' change, does not try to scroll objGrid to a column that does not exist yet.
    ''' </summary>
    Private mGridEvents As Boolean = False                      'イベント止める

    Private Sub frmObject_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' When the whole application shuts down through Application.Exit, the per-form saving and
        ' the window-list removal are skipped.
        If e.CloseReason = CloseReason.ApplicationExitCall Then
            Exit Sub
        End If

        ' pFormClose stores the common form settings and removes this window's caption from
        ' frmTables' list; after that, the word-wrap state is written to the ini file.
        pFormClose()

        '情報取得・設定
        GetSaveFormSetting(eGetSave.eSave)

    End Sub

    Private Sub frmObject_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '情報取得・設定
        basCommForm.pGetSaveFormSetting(eGetSave.eGet, Me, True, False, True, False, False, False, False, False)
        'タイトルバーの[×]ボタン（ＯＳが提供する機能）を無効にする
        basWinAPI.pRemoveTitleBarCloseButtom(Me)

        'GridのIni
        pGridIni()
        'フィールド
        PanDDL.Visible = False
        ' CmdStop is placed exactly over CmdRefresh. During a fetch, Stop is shown and Refresh is
        ' disabled, and both return to their normal state when loading ends.
        CmdStop.Visible = False
        CmdStop.Left = CmdRefresh.Left
        CmdStop.Top = CmdRefresh.Top
        '
        CmdSave.Visible = False
        objGridF.Visible = True
        '情報取得・設定
        GetSaveFormSetting(eGetSave.eGet)

        ' All row actions start disabled; pExecute enables only those that fit the listing being
        ' shown (compile for errors, lock/unlock for users, session kill for sessions).
        objMenuCOMPILE.Enabled = False          'コンパイルメニュー
        objMenuCOMPILEAll.Enabled = False       'コンパイルメニュー
        objMenuUserLock.Enabled = False         'ユーザロック
        objMenuUserUnLock.Enabled = False       'ユーザロック解除
        objMenuSessionDel.Enabled = False       'セッション削除
        objMenuSessionDelMachine.Enabled = False    'セッション削除(指定端末)

        'detail：折返し
        TxtSQL.WordWrap = Not ChkWordwrap.Checked

        '窓情報：表示
        Call basCommForm.pAddListBoxItem(Me.Text, frmTables.LstWindow, True, False, True, False, False, False, True)

    End Sub

    Private Sub frmObject_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

        Dim w As basCommForm.pinfWH
        If mActiveForm Then
            ' objGrid.Left serves as the uniform margin. With a client area 1000 wide,
            ' objGridF.Width 200 and objGrid.Left 10, objGrid becomes 1000-200-30 = 770 wide and
            ' objGridF starts at 1000-200-10 = 790, leaving a 10-pixel gap on each side of the
            ' field list. The height subtracts the grid's top, the status strip and two margins.
            w = basCommForm.pGetFormClientSize(Me)

            '一覧：再描画
            objGrid.Width = w.w - objGridF.Width - objGrid.Left * 3
            objGrid.Height = w.h - objGrid.Top - objStatus.Height - objGrid.Left * 2

            '項目一覧：再描画
            objGridF.Height = objGrid.Height
            objGridF.Left = w.w - objGridF.Width - objGrid.Left

            'クリップボード
            CmdClipbord.Left = w.w - CmdClipbord.Width - objGrid.Left
            ' lblSQL fills the space between lblObject and the clipboard button, with one margin
            ' on each side.
            lblSQL.Width = CmdClipbord.Left - lblObject.Left - lblObject.Width - objGrid.Left * 2
            lblSQL.Left = lblObject.Left + lblObject.Width + objGrid.Left
            'ddl
            PanDDL.Left = w.w - PanDDL.Width - objGrid.Left
            PanDDL.Height = objGrid.Height
            TxtSQL.Height = PanDDL.Height - TxtSQL.Top

            'SAVE
            CmdSave.Left = lblSQL.Left + lblSQL.Width - CmdSave.Width

        End If

    End Sub

    Private Sub frmObject_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Marks the layout as ready; from here on, Resize and the word-wrap checkbox act on the
        ' controls, and the call below lays the form out once.
        mActiveForm = True
        '再描画
        Call frmObject_Resize(sender, e)
    End Sub

    Private Sub ChkWordwrap_CheckedChanged(sender As Object, e As EventArgs) Handles ChkWordwrap.CheckedChanged

        'detail：折返し
        If mActiveForm Then TxtSQL.WordWrap = Not ChkWordwrap.Checked

        ' A checked box means TxtSQL does not wrap, and the light green background marks that
        ' state. Before Shown only the colour changes here, because Load applies the wrap setting
        ' after the ini file has set the checkbox.
        If ChkWordwrap.Checked = False Then
            ChkWordwrap.BackColor = Me.BackColor
        Else
            ChkWordwrap.BackColor = Color.LightGreen
        End If

    End Sub

    Private Sub CmdRefresh_Click(sender As Object, e As EventArgs) Handles CmdRefresh.Click
        ' Nothing is reloaded without a live connection; otherwise the object key kept in
        ' lblObject is run again through pExecute.
        If pbolOraConn = eRetCode.failed Then Exit Sub
        '再描画
        Call pExecute(lblObject.Text)
    End Sub

    Private Sub CmdExcel_Click(sender As Object, e As EventArgs) Handles CmdExcel.Click

        If IsNull(lblObject.Text, True) = True Then Exit Sub

        ' The CSV file name is the object key with characters rejected by pReplaceNGAscii replaced
        ' by '.'; an empty key exports nothing.
        Dim strFile As String = pReplaceNGAscii(lblObject.Text, False, ".") & ".csv"

        '情報：一覧
        Call pPutDataGrid2Excel(strFile, objGrid, True, False)

    End Sub

    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click

        ' Toggles the DDL panel instead of closing the form.
        PanDDL.Visible = Not PanDDL.Visible

    End Sub

    '-----------------------------
    '　DDL文：表示
    '-----------------------------
    Private Sub objMenuDDL_Click(sender As Object, e As EventArgs) Handles objMenuDDL.Click

        Dim strBuf As String = ""
        Dim strObject As String = ""

        ' The object name is taken from column 0 of the current row, so the action relies on the
        ' listing having the object name first; with no current row, nothing happens.
        If objGrid.CurrentRow Is Nothing Then Exit Sub
        strObject = objGrid.Item(0, objGrid.CurrentRow.Index).Value.ToString

        strBuf = basOracleODP.pODPGetObjectDDL(pOraConn, strObject)

        ' frmDDL is the shared default instance, so every request reuses one window and overwrites
        ' its text.
        If frmDDL.Visible = False Then
            frmDDL.Visible = True
        End If

        ' An empty DDL result shows a not-supported message followed by the object name, instead
        ' of blank text.
        If IsNull(strBuf, True) = True Then
            frmDDL.TxtSQL.Text = "対象外のobjectです." & strObject
        Else
            frmDDL.TxtSQL.Text = strBuf
        End If

        'フォーム：表示
        frmDDL.Activate()
        frmDDL.TxtSQL.Focus()

    End Sub

    Private Sub CmdClipbord_Click(sender As Object, e As EventArgs) Handles CmdClipbord.Click
        ' Any exception is swallowed, including the one Clipboard.SetText raises for empty text,
        ' so an empty SQL label just leaves the clipboard cleared.
        Try

            'クリップボード：クリア
            Clipboard.Clear()

            'クリップボード：書込み
            Clipboard.SetText(lblSQL.Text.ToString)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmdStop_Click(sender As Object, e As EventArgs) Handles CmdStop.Click


        '中止の指示
        mStop = True

        ' mStop is polled by the row loop in ExecSql2Select, and pExecute reports the stop when it
        ' finishes. The shared pSelectSQLExecuteStop flag is set as well, and DoEvents lets the
        ' label and button changes repaint at once.
        CmdStop.Visible = False

        pSelectSQLExecuteStop = True
        objStatusLabel.Text = "【出力を中止ました】"

        Application.DoEvents()

    End Sub

    Private Sub CmdCopyDDL_Click(sender As Object, e As EventArgs) Handles CmdCopyDDL.Click

        'クリップボード：クリア
        Clipboard.Clear()

        'クリップボード：書込み
        If TxtSQL.Text.Length > 0 Then
            ' The length check avoids the exception SetText raises on empty text; with no DDL the
            ' clipboard stays empty after Clear.
            Clipboard.SetText(TxtSQL.Text)
        End If

    End Sub

    Private Sub objGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles objGrid.CellContentClick

    End Sub
    Private Sub objGridF_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles objGridF.SortCompare

        Dim objDefCellStyle As DataGridViewCellStyle = e.Column.DefaultCellStyle

        ' Only the display-order column carries the number format (set in GridFIni), so it alone
        ' is compared numerically. Values 3 and 10 give 3 - 10 = -7, so 3 sorts first, whereas a
        ' text comparison would put "10" before "3". Other columns fall through and keep the
        ' default sort.
        Select Case objDefCellStyle.Format
            Case pDATAGRIDVIEW_FORMAT_NUMBER    '#,##0
                e.SortResult = Val(e.CellValue1) - Val(e.CellValue2)
                e.Handled = True
            Case Else
        End Select

    End Sub
    Private Sub objGridF_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles objGridF.RowEnter

        ' Ignored while GridFIni is rebuilding the field list.
        If mGridEvents Then Exit Sub

        Try
            If objGrid.RowCount = 0 Then Exit Sub
            If objGrid.RowCount = 0 Then Exit Sub
            '選択行フォーカス：表示
            Dim intRow As Integer = pIn2Number(objGridF.Item(mCOL_表示順, e.RowIndex).Value)    '項目番号を　１番目の0オリジンへ
            ' Picking a field in the list scrolls objGrid sideways: the display-order value minus
            ' one is used as the column index in row 0, so an order of 3 makes column index 2 the
            ' first displayed column. Any failure, such as an index out of range, is shown in the
            ' status label instead of being raised.
            objGrid.FirstDisplayedCell = objGrid(intRow - 1, 0)
        Catch ex As Exception
            objStatusLabel.Text = ex.Message
        End Try

    End Sub
    Private Sub objGrid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles objGrid.CellPainting
        ' Only row-header cells of data rows are custom drawn. The default parts are painted
        ' first; then the 1-based row number is drawn right-aligned and vertically centred inside
        ' the cell shrunk by 2 pixels on each side, so row index 0 shows "1".
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            '描画する
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            'フォントの色が変わるので、セルのテキストはすべて描画
            Dim r As Rectangle = e.CellBounds
            r.Inflate(-2, -2)
            '内側にセットする
            TextRenderer.DrawText(
              e.Graphics,
              (e.RowIndex + 1).ToString(),
              e.CellStyle.Font,
              r,
              e.CellStyle.ForeColor,
              TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
            ' Handled stops the grid from painting the header again over the number.
            e.Handled = True
        End If
    End Sub

    '-----------------------------
    ' １テーブル：コンパイル.
    '-----------------------------
    Private Sub objMenuCOMPILE_Click(sender As Object, e As EventArgs) Handles objMenuCOMPILE.Click

        ' mbolEvents blocks a second request while this one is still building its window.
        If mbolEvents Then Exit Sub
        mbolEvents = True

        Dim strSql As String = ""
        Dim objSQL As New frmSQL()
        Dim strTable As String = ""
        Dim strType As String = ""
        ' On the errors listing, column 0 is the object name and column 1 its type, so a row
        ' ("MY_PROC", "PROCEDURE") gives "ALTER PROCEDURE MY_PROC COMPILE;". The statement is not
        ' executed here; it is placed in a new frmSQL window for the user to run.
        strTable = objGrid.Item(0, objGrid.CurrentRow.Index).Value.ToString
        strType = objGrid.Item(1, objGrid.CurrentRow.Index).Value.ToString

        strSql = "ALTER " & strType & " " & strTable & " COMPILE;"


        '子画面：制御
        pSqlWindowCount += 1

        '開いているSQL画面数： 
        If frmMDI.objMenuOptionSQLWindow.Checked = False Then
            '子画面：表示
            objSQL.MdiParent = frmMDI
            ' Unless frmMDI's SQL-window option is checked, the new window becomes an MDI child of
            ' frmMDI and is told so through pMdiParent.
            objSQL.pMdiParent = True
        End If

        '開いているSQL画面数： frmTables.LstWindowに追加.
        objSQL.Tag = pSqlWindowCount.ToString
        ' pSqlWindowCount is raised for every new SQL window, and its value goes into Tag and the
        ' caption: the third window gets " ( 3 ) " appended. Each entry added to
        ' frmTables.LstWindow therefore has a distinct caption.
        objSQL.Text &= " ( " & pSqlWindowCount.ToString & " ) "
        Call basCommForm.pAddListBoxItem(objSQL.Text, frmTables.LstWindow, True, False, True, False, False, False, True)
        objSQL.Show()
        ' The SQL text is set after Show, once the window exists on screen.
        objSQL.TxtSQL.Text = strSql


        mbolEvents = False

    End Sub
    '
    ' 全てコンパイル
    '
    Private Sub objMenuCOMPILEAll_Click(sender As Object, e As EventArgs) Handles objMenuCOMPILEAll.Click

        If mbolEvents Then Exit Sub
        mbolEvents = True

        Dim strSql As String = ""
        Dim objSQL As New frmSQL()
        Dim i As Integer = 0
        Dim strTable As String = ""
        Dim strType As String = ""

        strSql = "--再コンパイル"

        ' Every grid row adds one ALTER line, separated by CRLF, under a comment header; an object
        ' listed on several error rows gets the same line several times.
        For i = 0 To objGrid.Rows.Count - 1
            strTable = objGrid.Item(0, i).Value.ToString
            strType = objGrid.Item(1, i).Value.ToString
            strSql &= vbCrLf & "ALTER " & strType & " " & strTable & " COMPILE;"
        Next
        ' Window numbering, parenting and registration follow the same steps as the single
        ' compile.
        pSqlWindowCount += 1

        '開いているSQL画面数： 
        If frmMDI.objMenuOptionSQLWindow.Checked = False Then
            '子画面：表示
            objSQL.MdiParent = frmMDI
            objSQL.pMdiParent = True
        End If
        '開いているSQL画面数： frmTables.LstWindowに追加.
        objSQL.Tag = pSqlWindowCount.ToString
        objSQL.Text &= " ( " & pSqlWindowCount.ToString & " ) "
        Call basCommForm.pAddListBoxItem(objSQL.Text, frmTables.LstWindow, True, False, True, False, False, False, True)
        objSQL.Show()
        objSQL.TxtSQL.Text = strSql

        mbolEvents = False

    End Sub

    Private Sub objToolTip_Popup(sender As Object, e As PopupEventArgs) Handles objToolTip.Popup

    End Sub

    '
    '　ユーザー・ロック
    '
    Private Sub objMenuUserLock_Click(sender As Object, e As EventArgs) Handles objMenuUserLock.Click

        If mbolEvents Then Exit Sub
        mbolEvents = True

        Dim strSql As String = ""
        Dim objSQL As New frmSQL()
        Dim i As Integer = 0
        Dim strUser As String = ""

        strSql = "--ユーザーロック"
        ' Column 0 of the users listing holds the user name, so APP_USER gives "ALTER USER
        ' APP_USER ACCOUNT LOCK;" below a comment line. Like the compile actions, it is only
        ' placed in a new SQL window, not executed.
        strUser = objGrid.Item(0, objGrid.CurrentRow.Index).Value.ToString
        strSql &= vbCrLf & "ALTER USER " & strUser & " ACCOUNT LOCK;"

        pSqlWindowCount += 1
        '開いているSQL画面数： 
        If frmMDI.objMenuOptionSQLWindow.Checked = False Then
            '子画面：表示
            objSQL.MdiParent = frmMDI
            objSQL.pMdiParent = True
        End If

        '開いているSQL画面数： frmTables.LstWindowに追加.
        objSQL.Tag = pSqlWindowCount.ToString
        objSQL.Text &= " ( " & pSqlWindowCount.ToString & " ) "
        Call basCommForm.pAddListBoxItem(objSQL.Text, frmTables.LstWindow, True, False, True, False, False, False, True)
        objSQL.Show()
        objSQL.TxtSQL.Text = strSql

        mbolEvents = False

    End Sub
    '
    '　ユーザー・ロック解除
    '
    Private Sub objMenuUserUnLock_Click(sender As Object, e As EventArgs) Handles objMenuUserUnLock.Click

        If mbolEvents Then Exit Sub
        mbolEvents = True

        Dim strSql As String = ""
        Dim objSQL As New frmSQL()
        Dim i As Integer = 0
        Dim strUser As String = ""

        strSql = "--ユーザーロック解除"
        strUser = objGrid.Item(0, objGrid.CurrentRow.Index).Value.ToString
        ' Same steps as the lock action, with ACCOUNT UNLOCK.
        strSql &= vbCrLf & "ALTER USER " & strUser & " ACCOUNT UNLOCK;"


        pSqlWindowCount += 1
        '開いているSQL画面数： 
        If frmMDI.objMenuOptionSQLWindow.Checked = False Then
            '子画面：表示
            objSQL.MdiParent = frmMDI
            objSQL.pMdiParent = True
        End If
        '開いているSQL画面数： frmTables.LstWindowに追加.
        objSQL.Tag = pSqlWindowCount.ToString
        objSQL.Text &= " ( " & pSqlWindowCount.ToString & " ) "
        '開いているSQL画面数： frmTables.LstWindowに追加.
        Call basCommForm.pAddListBoxItem(objSQL.Text, frmTables.LstWindow, True, False, True, False, False, False, True)
        objSQL.Show()
        objSQL.TxtSQL.Text = strSql

        mbolEvents = False

    End Sub

    Private Sub objMenuSessionDel_Click(sender As Object, e As EventArgs) Handles objMenuSessionDel.Click
        ' DelSession shows its own confirmation and messages; mbolEvents keeps a second click from
        ' starting another kill while those dialogs are open.
        If mbolEvents Then Exit Sub
        mbolEvents = True
        '
        '削除処理
        Call DelSession()

        mbolEvents = False
    End Sub

    Private Sub objMenuSessionDelMachine_Click(sender As Object, e As EventArgs) Handles objMenuSessionDelMachine.Click

        If mbolEvents Then Exit Sub
        mbolEvents = True

        Dim rInf As New minfSession
        Dim strMsg As String = ""
        '指定のセッション情報を取得
        pRetVal = GridGetSessionInfo2Rec(objGrid.CurrentRow.Index, rInf)
        If pRetVal = eRetCode.failed Then
            MsgBox(rInf.strMsg, MsgBoxStyle.Critical, "確認")
        Else
            strMsg = "指定されたコンピュータ." & rInf.strMachine & " の"
            strMsg &= vbCrLf & "全てのセッションを削除さます."
            pRetMsgBox = MsgBox(strMsg, vbQuestion + vbYesNo, "確認")
            If pRetMsgBox = vbYes Then
                '指定端末のセッションを全て削除
                pRetVal = DelSessionMachine(rInf.strMachine)
            End If
        End If

        mbolEvents = False

    End Sub

    Private Sub objGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles objGrid.CellClick

        If mbolGetData Then Exit Sub

    End Sub

    Private Sub objGrid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles objGrid.CellFormatting

        ' Runs for each cell as it is formatted for display: empty or DBNull cells get a light
        ' grey background, all others white. Rows loaded by ExecSql2Select hold the text "(null)"
        ' for database nulls, so those cells stay white.
        If IsNull(objGrid.Item(e.ColumnIndex, e.RowIndex), True) = True Or IsNothing(objGrid.Item(e.ColumnIndex, e.RowIndex)) = True Or IsDBNull(objGrid.Item(e.ColumnIndex, e.RowIndex).Value) = True Then
            objGrid.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.LightGray
        Else
            objGrid.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.White
        End If

    End Sub

    Private Sub objGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles objGrid.DataError

    End Sub

    Private Sub objGrid_CurrentCellChanged(sender As Object, e As EventArgs) Handles objGrid.CurrentCellChanged

        If mbolGetData Then Exit Sub

        Try
            ' Shows the selected cell's value in the status bar; the exception when there is no
            ' current cell, or when the value cannot become text, is ignored.
            objStatusLabel.Text = objGrid.CurrentCell.Value
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click

        ' Saving the user list needs a live connection; the button is made visible only for the
        ' users listing.
        If pbolOraConn = eRetCode.failed Then Exit Sub
        If mbolEvents Then Exit Sub
        mbolEvents = True

        Call SaveUserList()

        mbolEvents = False

    End Sub

    '=========================================================================
    ' 機能　：ウィンドウを閉じます.
    ' 備考　：
    '=========================================================================
    Private Sub CloseWindow(strTitle As String)

        ' Closes the first open form whose caption equals strTitle. Leaving the loop straight
        ' after Close matters: closing removes the form from OpenForms, and continuing the For
        ' Each over the changed collection would throw.
        For Each f As Form In My.Application.OpenForms
            If f.Text = strTitle Then
                f.Close()
                Exit For
            End If
        Next

    End Sub

    '-------------------------------------------------------------------------------
    '   機能：セッション切断.
    '   引数：[I/ ]
    ' 戻り値：エラー・コードを返します.成功:eRet.OK,失敗:eRet.failed
    '   備考：
    '-------------------------------------------------------------------------------
    Private Function DelSession() As eRetCode

        DelSession = eRetCode.failed

        Dim strBuf As String = ""
        Dim strSql As String = ""
        Dim intNo As Integer = 0

        Dim rInf As New minfSession
        Dim strSessions As String = ""
        Dim intRowNo As Integer = objGrid.CurrentRow.Index      '選択している行
        Dim strMsg As String = ""

        ' The server name is filled in first so GridGetSessionInfo2Rec does not look it up again.
        ' That function then rejects rows missing SID, SERIAL# or MACHINE, and sessions on the
        ' server itself.
        rInf.strOraServer = pODPGetOraServerName(pOraConn)  'server名
        pRetVal = GridGetSessionInfo2Rec(intRowNo, rInf)
        If pRetVal = eRetCode.failed Then
            MsgBox(rInf.strMsg, MsgBoxStyle.Critical, "確認")
            Exit Function
        End If
        strMsg = "指定のセッションを削除します."
        strMsg &= vbCrLf & "コンピュータ名:" & rInf.strMachine
        strMsg &= vbCrLf & "プログラム名  :" & rInf.strProgram
        pRetMsgBox = MsgBox(strMsg, vbQuestion + vbYesNo, "確認")
        If pRetMsgBox = vbNo Then Exit Function

        ' Oracle identifies a session by "sid,serial#": SID 123 and SERIAL# 4567 give alter system
        ' kill session '123,4567'. The statement goes through the DDL executor with a 10000
        ' timeout argument, and a failure shows the returned message and stops before any reload.
        strSql = "alter system kill session '" & rInf.strSId & "," & rInf.strSerial & "'"
        pRetVal = pODPExecSql2DDL(strSql, pOraConn, 10000, strMsg, False, False, 0)
        If pRetVal = eRetCode.failed Then
            MsgBox(strMsg, vbCritical, "確認")
            Exit Function
        End If
        strMsg = "セッション削除に成功しました."
        strMsg &= vbCrLf & "セッション情報を再読込します."
        ' After success, the listing is reloaded so the killed session leaves the grid.
        MsgBox(strMsg, vbInformation, "確認")
        '再描画
        Call pExecute(lblObject.Text)

    End Function
    '
    '指定端末のセッションを全て削除
    '
    Private Function DelSessionMachine(strMachine As String) As eRetCode

        DelSessionMachine = eRetCode.failed

        Dim intNo As Integer = 0
        ' rInf is reused across rows; its server name is looked up on the first call and then
        ' kept, since GridGetSessionInfo2Rec clears every other field on each call.
        Dim rInf As New minfSession
        Dim strSql As String = ""
        Dim strMsg As String = ""

        ' Rows are read from the grid as it stood before any kill, because the reload happens only
        ' after the loop. Each row whose MACHINE equals strMachine exactly and that passes the
        ' checks is killed; a failed kill shows its message and the loop goes on.
        For intNo = 0 To objGrid.RowCount - 1
            If GridGetSessionInfo2Rec(intNo, rInf) = eRetCode.ok AndAlso rInf.strMachine = strMachine Then
                strSql = "alter system kill session '" & rInf.strSId & "," & rInf.strSerial & "'"
                pRetVal = pODPExecSql2DDL(strSql, pOraConn, 10000, strMsg, False, False, 0)
                If pRetVal = eRetCode.failed Then MsgBox(strMsg, vbCritical, "確認")
            End If
        Next
        ' The completion message and the reload follow whatever the individual results were.
        strMsg = "セッション削除に成功しました."
        strMsg &= vbCrLf & "セッション情報を再読込します."
        MsgBox(strMsg, vbInformation, "確認")
        '再描画
        Call pExecute(lblObject.Text)

    End Function

    Private Function ExecSql2Select(Sql As String, objConn As OracleConnection) As eRetCode

        Dim intRet As eRetCode = eRetCode.failed

        Dim objCommand As New OracleCommand
        Dim dr As OracleDataReader = Nothing

        Dim strInf As String = ""

        Dim intField As Integer = 0
        Dim intRow As Integer = 0
        Dim intCount As Integer = 0
        Dim intConstRecNo As Integer = 0
        Dim bolGridIni As Boolean = False
        Dim max_len As Integer = 0

        ' Returns without loading while another load is running.
        If mbolGetData Then Exit Function

        '状態表示
        frmMDI.pPutStatusMessage(objStatusLabel.Text, True, False, False)
        ' DoEvents lets the status text repaint before the grid is frozen.
        Application.DoEvents()


        '描画停止
        Call pControlRedrawOff(objGrid)
        ' Redraw and auto-fit stay off for the whole load and are restored at the end, so filling
        ' many rows does not resize columns on each one.
        Call pDataGridViewAutoFit(objGrid, False)
        Cursor.Current = Cursors.WaitCursor
        mbolGetData = True

        PanDDL.Visible = False
        '
        'LONG 項目の取り出し
        If InStr(UCase(Sql), "_VIEWS") > 0 Then 'viewsの場合
            ' For queries naming a *_VIEWS dictionary view, the longest view text in DBA_VIEWS
            ' becomes the LONG fetch size, so the LONG TEXT column comes back whole. If that
            ' lookup fails, -1 is used, which for ODP.NET means fetching the entire LONG value.
            Try
                objCommand.Connection = objConn
                objCommand.CommandText = "SELECT MAX(TEXT_LENGTH) AS MAXLEN FROM DBA_VIEWS"
                dr = objCommand.ExecuteReader()

                If dr.Read Then

                    max_len = pIn2Numeric(dr.Item("MAXLEN"))
                End If

                '読み込み終了
                dr.Close()
                '解放
                dr.Dispose()

            Catch ex As Exception
                max_len = -1
            End Try

        End If

        ' Results are always ordered: a query without ORDER BY (checked case-insensitively) gets "
        ' ORDER BY 1", so "select * from emp" becomes "select * from emp ORDER BY 1". Semicolons
        ' are then removed, because the Oracle client rejects a statement ending in ";".
        If InStr(UCase(Sql), "ORDER BY") = 0 Then Sql &= " ORDER BY 1"

        If InStr(Sql, ";") > 0 Then Sql = Replace(Sql, ";", "")

        Call pGridIni() 'クリア

        ' The stop flag is reset before the Stop button appears, so a click from an earlier run
        ' cannot end this one. Refresh and export stay disabled until the load finishes.
        mStop = False
        CmdStop.Visible = True
        CmdRefresh.Enabled = False
        CmdExcel.Enabled = False
        objStatusLabel.Text = "SQL実行中です...."
        Application.DoEvents()

        With objCommand
            .Connection = objConn
            'タイムアウト
            .CommandTimeout = pinfSys.intRequestTimeOut
            .CommandType = CommandType.Text
            .CommandText = Sql
            .InitialLONGFetchSize = max_len
        End With

        'SQL実行
        Try
            '
            objGrid.VirtualMode = True
            objStatusLabel.Text = "データ出力中です...."
            Application.DoEvents()

            strInf = ""
            ' Rows are pulled one at a time; objGrid.RowCount grows by one for each row, and the
            ' new row's cells are filled directly.
            dr = objCommand.ExecuteReader()
            While dr.Read

                intCount = intCount + 1

                '表示
                If intCount Mod 100 = 0 Then
                    ' Every 100th row (100, 200, ...) updates the count and calls DoEvents, which
                    ' is also when a Stop click gets processed; mStop is then seen at the end of
                    ' that row.
                    objStatusLabel.Text = "データ出力中です...." & "( " & Format(intCount, "#,##0") & " )"
                    Application.DoEvents()
                End If

                ' On a grid without columns, setting RowCount makes the DataGridView add one text
                ' column, which is why the first result column below renames Columns(0) instead of
                ' adding it.
                objGrid.RowCount = intCount

                '一覧項目：先頭行
                If intCount = 1 Then
                    '描画停止
                    Call pControlRedrawOff(objGridF)

                    ' The field list is rebuilt from the reader's schema when the first row
                    ' arrives. It gets one row per result column, holding the column name, its
                    ' type name as converted by pgetTypeJPN, and its 0-based position.
                    Call GridFIni()
                    Call pDataGridViewAutoFit(objGridF, False)
                    '
                    objGridF.RowCount = dr.FieldCount
                    '列数項目一覧
                    For intField = 0 To dr.FieldCount - 1

                        '一覧項目：先頭行
                        If intCount = 1 Then
                            '
                            '項目名
                            If intField = 0 Then
                                ' The first column is frozen so it stays visible while scrolling
                                ' sideways, and it is sized to its cell contents. The other
                                ' columns are added as COL_1, COL_2, ... with the database column
                                ' name as header.
                                objGrid.Columns(0).HeaderText = Trim(dr.GetName(intField).ToString)
                                objGrid.Columns(0).Frozen = True
                                objGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
                                objGrid.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
                            Else
                                objGrid.Columns.Add("COL_" & intField.ToString, dr.GetName(intField).ToString)
                            End If

                            objGridF.Item(mCOL_項目名, intField).Value = dr.GetName(intField).ToString
                            '型名
                            objGridF.Item(mCOL_型, intField).Value = pgetTypeJPN(dr.GetFieldType(intField).Name.ToString)
                            objGridF.Item(mCOL_表示順, intField).Value = intField
                        End If

                    Next
                    '描画許可
                    Call pControlRedrawOn(objGridF)
                    Call pDataGridViewAutoFit(objGridF, True)
                End If

                '項目の読込
                For intField = 0 To dr.FieldCount - 1
                    'NULL値の場合、ＩＳＮＵＬＬ
                    If dr.IsDBNull(intField) = True Then
                        ' Database nulls are shown as the text "(null)". Every value is trimmed,
                        ' and non-string columns are right-aligned, with their style set once
                        ' while the first row is read.
                        objGrid.Item(intField, intCount - 1).Value = "(null)"
                    Else
                        '文字項目：TRIM
                        If dr.GetFieldType(intField).Name = "String" Then
                            objGrid.Item(intField, intCount - 1).Value = Trim(dr.Item(intField).ToString)
                        Else
                            objGrid.Item(intField, intCount - 1).Value = Trim(dr.Item(intField).ToString)
                            '右寄せ
                            If intCount = 1 Then
                                objGrid.Columns(intField).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            End If
                        End If

                    End If

                Next

                'データー件数の限界を応えた場合　メッセージ付き中止
                If intConstRecNo = 0 Then
                    ' When the row count passes pinfSys.intChkRecCount, the user is asked whether
                    ' to go on, with No as the default button. With a limit of 10000, the question
                    ' comes after row 10001 is shown, and No ends the read keeping the rows
                    ' already loaded; bolGridIni makes sure it is asked only once.
                    If intCount > pinfSys.intChkRecCount Then
                        If bolGridIni Then
                            'すでに表示、メッセージ表示中の場合
                        Else
                            bolGridIni = True
                            strInf = "出力が" & Format(pinfSys.intChkRecCount, "#,##0") & "件を超えました."
                            strInf &= vbCrLf & "このまま、出力しますか?"
                            pRetMsgBox = MsgBox(strInf, vbQuestion + vbYesNo + vbDefaultButton2, "確認")
                            If pRetMsgBox = vbNo Then
                                strInf = "出力を、中止しました."
                                Exit While
                            End If
                        End If
                    End If
                    'データー件数の限界を越えていない場合、限界を越えたときのメッセージ：用解除メッセージ
                Else
                    If intCount >= intConstRecNo Then
                        strInf = "出力を制限しました."
                        Exit While
                    End If
                End If

                '中止の指示
                If mStop Then
                    ' A stop request ends the read after the current row, keeping what was loaded.
                    strInf = "出力を中止しました..."
                    Exit While
                End If

            End While

            ' When no other message was set, the status reports the number of rows read.
            If strInf = "" Then
                strInf = intCount.ToString & " 件出力しました."
            End If

            objStatusLabel.Text = strInf
            intRet = eRetCode.ok

            'Reader終了処理
            dr.Close()

        Catch oraex As Exception
            ' Any error from the query or the reader is reported in the status label; the result
            ' stays failed, and the grid keeps the rows read before the error.
            strInf = "SQL実行に失敗しました. " & oraex.Message & " のエラーがありました."
            objStatusLabel.Text = strInf
        Finally
            objCommand.Dispose()
        End Try

        ' UI state is restored and redraw switched back on whether the read succeeded or not.
        CmdStop.Visible = False
        CmdRefresh.Enabled = True
        CmdExcel.Enabled = True
        mbolGetData = False
        Cursor.Current = Cursors.Default

        '描画許可
        Call pControlRedrawOn(objGrid)
        Call pDataGridViewAutoFit(objGrid, True)

        objGrid.Refresh()

        ExecSql2Select = intRet

    End Function

    '-------------------------------------------------------------------------------
    '   機能： 情報取得・設定
    '   引数： bolGet　：　取得と設定の区分
    ' 戻り値： 
    '   備考： IniFileに保存
    '-------------------------------------------------------------------------------
    Private Sub GetSaveFormSetting(bolGet As eGetSave)

        Dim strFile As String = ""
        ' Settings live in "<form name>Control.ini" inside the per-user folder returned by the
        ' path helper.
        Dim strPath As String = pGetPath2AppDataRoamingGalratecAppExeRoute()
        Dim strCol As String = ""
        Dim strRecord As String = ""
        Dim intCount As Integer = 0
        '
        Dim strItem As String = ""
        Dim dblVal As Double = 0
        Dim bolVal As Boolean = False

        'IniFile：char
        strFile = strPath & "\" & Me.Name & "Control.ini"

        '情報：読込み
        If bolGet = eGetSave.eGet Then
            'IniFile有り？
            If System.IO.File.Exists(strFile) = True Then
                Dim sr As New StreamReader(strFile)
                ' Read errors are swallowed and the reader is closed in Finally, leaving the
                ' controls at whatever had been read so far.
                Try
                    'すべてのデータを読み込む
                    Do
                        ' Each line is split at its first colon, with the key keeping the colon:
                        ' "FROM_CHKWORDWRAP:True" gives key "FROM_CHKWORDWRAP:" and value "True".
                        ' The value is read both as a number and as a Boolean that is True only
                        ' for a case-insensitive "TRUE"; separator lines have no colon and are
                        ' skipped.
                        strRecord = sr.ReadLine()
                        ' At end of file ReadLine returns Nothing, which VB compares equal to "",
                        ' so the last pass does nothing and the Loop Until test ends the loop.
                        If strRecord <> "" Then
                            intCount = InStr(strRecord, ":")
                            If intCount > 0 Then
                                strItem = Mid(strRecord, 1, intCount)
                                strCol = Mid(strRecord, intCount + 1)
                                dblVal = pIn2Numeric(strCol)
                                If UCase(strCol) = "TRUE" Then
                                    bolVal = True
                                Else
                                    bolVal = False
                                End If

                                'chk：折り返し
                                Select Case strItem
                                    ' Only the word-wrap key is recognised; other keys are
                                    ' ignored.
                                    Case "FROM_CHKWORDWRAP:"
                                        ChkWordwrap.Checked = bolVal
                                    Case Else
                                End Select
                            End If
                        End If

                    Loop Until strRecord Is Nothing
                Catch ex As Exception
                Finally
                    '閉じる
                    sr.Close()
                End Try
            End If
        Else
            '消去
            If System.IO.File.Exists(strFile) = True Then
                ' Saving rewrites the file from scratch: it is deleted, then the key line is
                ' written between two dashed separator lines, with the value from Boolean.ToString
                ' ("True" or "False").
                System.IO.File.Delete(strFile)
            End If

            Dim sw As New StreamWriter(strFile)
            Try
                sw.WriteLine("-----------------------------------")
                'chk：折り返し
                sw.WriteLine("FROM_CHKWORDWRAP:" & ChkWordwrap.Checked.ToString)
                sw.WriteLine("-----------------------------------")

            Catch ex As Exception
            Finally
                '閉じる
                sw.Close()
            End Try
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '   機能：指定のセッション情報を取得.
    '   引数：[I/ ]intRowNo :行
    '       ：rInf
    ' 戻り値：エラー・コードを返します.成功:eRet.OK,失敗:eRet.failed
    '   備考：
    '-------------------------------------------------------------------------------
    Private Function GridGetSessionInfo2Rec(intRowNo As Integer, ByRef rInf As minfSession) As eRetCode

        GridGetSessionInfo2Rec = eRetCode.failed

        Dim strColumn As String = ""
        Dim i As Integer = 0

        ' All session fields except the server name are cleared first, so values from a previously
        ' examined row cannot leak into this one; the server name is looked up only if the caller
        ' has not supplied it.
        rInf.strMachine = ""
        rInf.strMsg = ""
        If IsNull(rInf.strOraServer, True) = True Then
            rInf.strOraServer = pODPGetOraServerName(pOraConn)  'server名
        End If
        rInf.strProgram = ""
        rInf.strSerial = ""
        rInf.strSerial = ""
        rInf.strSId = ""

        ' Columns are found by header text, case-insensitively, so the result does not depend on
        ' column order; only SID, SERIAL#, MACHINE and PROGRAM are read.
        For i = 0 To objGrid.ColumnCount - 1 Step 1
            strColumn = objGrid.Columns(i).HeaderText.ToString
            Select Case UCase(strColumn)
                Case "SID"          'Session ID
                    rInf.strSId = objGrid.Item(i, intRowNo).Value
                Case "MACHINE"      '指定のコンピュータ名
                    rInf.strMachine = objGrid.Item(i, intRowNo).Value
                Case "SERIAL#"      'serial
                    rInf.strSerial = objGrid.Item(i, intRowNo).Value
                Case "PROGRAM"      'プログラム名
                    rInf.strProgram = objGrid.Item(i, intRowNo).Value
                Case Else
            End Select
        Next

        ' Checks run in order. A MACHINE containing the server name is refused first (server
        ' DBHOST and machine WORKGRP\DBHOST, for example); then a missing MACHINE, SID or SERIAL#
        ' fails. Only a row passing both checks returns ok, and strMsg holds the reason for the
        ' caller's message box.
        If InStr(rInf.strMachine, rInf.strOraServer) > 0 Then
            rInf.strMsg = "Oracleサーバー上のセッションは削除できません."
        ElseIf rInf.strMachine = "" Or rInf.strSId = "" Or rInf.strSerial = "" Then
            rInf.strMsg = "セッション情報の取得に失敗しました."
        Else
            GridGetSessionInfo2Rec = eRetCode.ok
        End If


    End Function

    Public Sub pExecute(strObject As String)
        Dim strSql As String = ""

        Dim bolFillDataSet As Boolean = True

        Dim strTableName As String = ""

        ' An empty object key does nothing.
        If IsNull(strObject, True) = True Then Exit Sub

        Me.Focus()
        lblSQL.Text = ""
        objStatusLabel.Text = ""

        objMenuDDL.Enabled = True                   'DDLメニュー

        'ユーザー：プロシージャの場合
        objMenuCOMPILE.Enabled = False              'コンパイルメニュー
        ' Every row action is reset to disabled and the save button hidden before the Select Case
        ' enables the ones that suit the chosen listing, so actions from a previous listing never
        ' carry over.
        objMenuCOMPILEAll.Enabled = False           '全てコンパイルメニュー
        objMenuUserLock.Enabled = False            'ユーザロック
        objMenuUserUnLock.Enabled = False           'ユーザロック解除
        objMenuSessionDel.Enabled = False           'セッション削除
        objMenuSessionDelMachine.Enabled = False    'セッション削除(指定端末)
        CmdSave.Visible = False

        ' strObject is one of the pMSG_ constants, a "-" prefixed key for a monitoring query, or a
        ' plain name listed with "Select *". strTableName only labels the status message shown
        ' while loading.
        Select Case strObject
            Case pMSG_TABLES
                strTableName = "USER_TABLES:"
                ' The table list is left-joined to the table comments so that tables without a
                ' comment still appear.
                strSql = "Select t.*,c.COMMENTS From USER_TABLES t"
                strSql &= " 	LEFT OUTER JOIN USER_TAB_COMMENTS c"
                strSql &= " 	ON t.TABLE_NAME = c.TABLE_NAME"
            Case pMSG_INDEX
                strTableName = "USER_INDEXES:"
                strSql = "SELECT "
                strSql &= " i.*"
                strSql &= ", u.MONITORING"
                strSql &= ", u.USED"
                ' The index list is left-joined to v$object_usage, so MONITORING and USED are
                ' filled only for indexes that have usage rows.
                strSql &= " FROM USER_INDEXES i"
                strSql &= " 	    LEFT OUTER JOIN v$object_usage u"
                strSql &= "	ON i.index_name  = u.index_name"
                strSql &= "	AND i.table_name = u.table_name"
            Case pMSG_PROCEDURE
                bolFillDataSet = False
                strTableName = "USER_OBJECTS PROCEDURE:"
                strSql = "Select * from USER_PROCEDURES where OBJECT_TYPE = 'PROCEDURE'"
            Case pMSG_FUNCTION
                bolFillDataSet = False
                strTableName = "USER_OBJECTS FUNCTION:"
                strSql = "Select * From USER_OBJECTS Where OBJECT_TYPE = 'FUNCTION'"
            Case pMSG_PACKAGE
                bolFillDataSet = False
                strTableName = "ALL_PROCEDURES"
                strSql = "Select * From ALL_PROCEDURES Where OBJECT_TYPE = 'PACKAGE'"
            Case pMSG_TRIGGER
                strTableName = "USER_TRIGGERS:"
                strSql = "Select * From USER_TRIGGERS"
            Case pMSG_SYNONYM
                strTableName = "USER_SYNONYMS:"
                strSql = "Select * From USER_SYNONYMS"
            Case pMSG_SNAPSHOT
                strTableName = "USER_OBJECTS SNAPSHOT:"
                strSql = "Select * From USER_OBJECTS Where OBJECT_TYPE = 'SNAPSHOT'"
            Case pMSG_DATABASELINK
                strTableName = "USER_DB_LINKS:"
                strSql = "Select * From USER_DB_LINKS"
            Case pMSG_ERRORS
                strTableName = "USER_ERRORS:"
                strSql = "Select * From USER_ERRORS"
                ' The errors listing is the only one that enables the compile actions; its first
                ' two columns are the object name and type those actions read.
                objMenuCOMPILE.Enabled = True  'コンパイルメニュー
                objMenuCOMPILEAll.Enabled = True    '全てコンパイルメニュー
            Case pMSG_LOCK          'ロック情報
                objMenuDDL.Enabled = False
                bolFillDataSet = False
                strTableName = "v$lock:"
                strSql = "select"
                strSql &= " s.*"
                strSql &= ",id1,id2"
                ' decode turns lock codes into readable labels: types TM and TX become table lock
                ' and row lock, any other type "Other", and LMODE 3, for instance, becomes row
                ' exclusive (SX). The left join keeps sessions that hold no lock.
                strSql &= ",decode(l.type ,'TM' ,'表ロック' ,'TX' ,'行ロック',null,null,'Other') ltype"
                strSql &= ",decode(l.LMODE ,0 ,'なし' ,1 ,'Null' ,2,'行共有(SS)',3,'行排他(SX)',4,'共有(S)',5,'共有/行排他(SSX)',6,'排他(X)',null,null,'Other') lmode"
                strSql &= ",decode(l.request,0 ,'なし' ,1 ,'Null' ,2,'行共有(SS)',3,'行排他(SX)',4,'共有(S)',5,'共有/行排他(SSX)',6,'排他(X)',null,null,'Other') lrequest"
                strSql &= ",decode(l.block,0,'障害にはなっていない',1,'障害となっている',null,null,'Other') lblock"
                strSql &= " From "
                strSql &= " v$session s"
                strSql &= "	LEFT OUTER JOIN  v$lock l"
                strSql &= "	ON s.sid  = l.sid"
            Case pMSG_SESSION       'Session
                objMenuDDL.Enabled = False
                bolFillDataSet = False
                strTableName = "v$session:"
                strSql = "Select "
                strSql &= " v.MACHINE"
                strSql &= " ,v.PROGRAM"
                strSql &= " ,v.* "
                strSql &= " From V$SESSION v"
                strSql &= " where user# <> 0"
                strSql &= " order by v.machine"
                '
                strSql = "Select  "
                strSql &= " v.MACHINE "
                strSql &= " ,v.PROGRAM "
                ' Idle time since the previous execution, as hh:mm: sysdate - PREV_EXEC_START is a
                ' fraction of a day turned into an interval, so 0.0625 day gives hour 1 and minute
                ' 30, shown as "01:30". Only the hour and minute fields are taken, so 1.5 days
                ' shows "12:00". TRIM removes the sign space that to_char leaves.
                strSql &= " ,TRIM(to_char(extract(hour   from NumToDsInterval(sysdate-v.PREV_EXEC_START,'day')),'00'))"
                strSql &= "  || ':' ||"
                strSql &= " TRIM(to_char(extract(minute from NumToDsInterval(sysdate-v.PREV_EXEC_START,'day')),'00'))"
                strSql &= " 未使用時間"
                strSql &= " ,to_char(v.SQL_EXEC_START,'yy/mm/dd hh24:mi') SQL_EXEC_START"
                strSql &= " ,to_char(v.PREV_EXEC_START,'yy/mm/dd hh24:mi') PREV_EXEC_START"
                strSql &= " ,v.*  "
                strSql &= " From V$SESSION v where user# <> 0 order by v.machine"
                ' Only the session listing enables the kill actions, since GridGetSessionInfo2Rec
                ' needs its SID, SERIAL# and MACHINE columns.
                objMenuSessionDel.Enabled = True
                objMenuSessionDelMachine.Enabled = True
            Case pMSG_ALL
                objMenuDDL.Enabled = True                   'DDLメニュー
                strTableName = "OBJECT_TYPE:"
                strSql = "Select * from USER_OBJECTS ORDER BY OBJECT_TYPE"
            Case pMSG_GRANTS
                objMenuDDL.Enabled = False
                strTableName = "DBA_TAB_PRIVS JOIN DBA_TABLE:"
                strSql = "Select p.*  from DBA_TAB_PRIVS p  "
                strSql &= " INNER JOIN DBA_TABLES t  "
                strSql &= " ON p.table_name = t.table_name"
                ' The user name from frmTables is upper-cased and each quote doubled before it
                ' goes into the literal, so ab'c becomes 'AB''C'.
                strSql &= " where   p.GRANTEE = '" & Replace(UCase(frmTables.TxtUser.Text), "'", "''") & "' "
                strSql &= " OR p.OWNER = '" & Replace(UCase(frmTables.TxtUser.Text), "'", "''") & "'"
                strSql &= " order by p.table_name "
            Case pMSG_USERS
                objMenuDDL.Enabled = False
                ' The users listing is the only one that shows the save button and enables
                ' lock/unlock.
                CmdSave.Visible = True
                strTableName = "DBA_USERS:"
                bolFillDataSet = False
                strSql = "Select * "
                strSql &= " from dba_users "
                strSql &= " order by ACCOUNT_STATUS DESC,username "

                objMenuDDL.Enabled = False                  'DDLメニュー
                objMenuUserLock.Enabled = True      'ユーザロック
                objMenuUserUnLock.Enabled = True    'ユーザロック解除
            Case pMSG_EXECUTE_SQL   'SQL文実行
                ' Jumps past the SQL construction to the shared execution block.
                GoTo DataGridView
            Case Else
                objMenuDDL.Enabled = False
                ' A key without "-" is treated as an object name, so "EMP" runs "Select * from EMP
                ' order by 1". Keys with "-" are compared in lower case against the monitoring
                ' queries below.
                If InStr(strObject, "-") = 0 Then
                    strSql = "Select * "
                    strSql &= " from " & strObject
                    strSql &= " order by 1 "
                Else
                    Select Case strObject.ToLower
                        Case "-indexmonitor"        'Indexの使用状況

                            strTableName = "V$OBJECT_USAGE:"
                            strSql = "SELECT * FROM V$OBJECT_USAGE"

                        Case "-session"             'セッション

                            strTableName = "v$license:"
                            strSql = "SELECT * FROM v$license"
                            ' Text after "--" is an SQL line comment; it travels with the
                            ' statement and also shows in lblSQL.
                            strSql &= " --最大同時接続数は、V$LICENSE ビュー の SESSIONS_HIGHWATER 列"

                        Case "-v$rollstat-sum(xacts)"         'トランザクション数
                            strTableName = "V$ROLLSTAT:"
                            strSql = "SELECT SUM(XACTS) トランザクション数 FROM V$ROLLSTAT"

                        Case "-tableindex"          '占有領域と使用済み領域

                            strTableName = "USER_SEGMENTS:"
                            strSql = "SELECT SEGMENT_NAME,"
                            strSql &= " SEGMENT_TYPE,"
                            strSql &= " TABLESPACE_NAME,"
                            ' Sizes are divided by 1024 twice, so BYTES and the extent sizes are
                            ' shown in megabytes.
                            strSql &= " BYTES /1024/1024 BYTES,"
                            strSql &= " BLOCKS,"
                            strSql &= " EXTENTS,"
                            strSql &= " INITIAL_EXTENT /1024/1024 INITIAL_EXTENT,"
                            strSql &= " NEXT_EXTENT /1024/1024 NEXT_EXTENT,"
                            strSql &= " MIN_EXTENTS,"
                            strSql &= " MAX_EXTENTS MAX_EXTENTS,"
                            strSql &= " PCT_INCREASE"
                            strSql &= " FROM USER_SEGMENTS"
                            strSql &= " WHERE SEGMENT_TYPE IN ('TABLE','INDEX')"
                            strSql &= " ORDER BY SEGMENT_TYPE,"
                            strSql &= " SEGMENT_NAME"

                        Case "-objectused"          'DBオブジェクト使用量

                            strTableName = "DBA_SEGMENTS:"
                            strSql = "SELECT DBAS.SEGMENT_NAME,DBAS.OWNER,DBAS.SEGMENT_TYPE,"
                            strSql &= " TRUNC(DBAS.BYTES/1024,0) AREA_M,"
                            ' USED_M is the table's block count times the db_block_size parameter,
                            ' divided by 1024, shown beside the segment's BYTES/1024; owners whose
                            ' name contains SYS are left out.
                            strSql &= " TRUNC(DBAT.BLOCKS*PARA.VALUE/1024,0) USED_M"
                            strSql &= " FROM DBA_SEGMENTS DBAS,"
                            strSql &= " DBA_TABLES DBAT,V$PARAMETER PARA"
                            strSql &= " WHERE DBAS.SEGMENT_NAME = DBAT.TABLE_NAME"
                            strSql &= " AND PARA.NAME = 'db_block_size'"
                            strSql &= " AND DBAS.OWNER not like ('%SYS%')"
                            strSql &= " ORDER BY DBAS.SEGMENT_NAME,DBAS.SEGMENT_TYPE"

                        Case "-sqldisk"             'SQL実行効率

                            strTableName = "V$SQLAREA:"
                            ' Picks the statements whose disk reads exceed the average of those
                            ' already above the overall average, heaviest first; the command type
                            ' is abbreviated through decode.
                            strSql = "SELECT DECODE(COMMAND_TYPE, 2,'INS',3,'SEL',6,'UPD',7,'DEL','?') SQLTYPE,"
                            strSql &= " SUBSTR(SQL_TEXT,1,1024) LONG_TEXT,"
                            strSql &= " FIRST_LOAD_TIME,EXECUTIONS,DISK_READS,BUFFER_GETS"
                            strSql &= " FROM V$SQLAREA"
                            strSql &= " WHERE DISK_READS > "
                            strSql &= " 	(SELECT AVG(DISK_READS)"
                            strSql &= " 	FROM"
                            strSql &= " 	(SELECT DISK_READS"
                            strSql &= " 		FROM V$SQLAREA"
                            strSql &= " 		WHERE DISK_READS >"
                            strSql &= " 		(SELECT AVG(DISK_READS)"
                            strSql &= " 	FROM V$SQLAREA)"
                            strSql &= " 	)"
                            strSql &= " )"
                            strSql &= " ORDER BY DISK_READS DESC,BUFFER_GETS"

                        Case "-commit"              'コミットとロールバック回数

                            strTableName = "V$SYSSTAT:"
                            ' Two one-row selects joined by union give the commit and rollback
                            ' counts as separate rows.
                            strSql = "SELECT 'COMMIT' kbn,VALUE FROM V$SYSSTAT WHERE NAME = 'user commits'"
                            strSql &= " union"
                            strSql &= " SELECT 'ROLLBACK' kbn,VALUE FROM V$SYSSTAT WHERE NAME = 'user rollbacks'"

                        Case "-rollbackzou"             'ロールバック・セグメントの増加要求回数

                            strTableName = "V$WAITSTAT:"
                            strSql = "SELECT * FROM V$WAITSTAT WHERE CLASS = 'undo header'"
                            strSql &= " --インスタンス起動時からの SQL 文発行時までのロールバック・セグメントの競合を調べる事が出来る。"
                            strSql &= " --実行結果、COUNT、TIME 共に 0 より大きく、特に TIME の値が大きい場合には競合が発生している。"
                            strSql &= " --ロールバック･セグメントを増やす事を検討する。"
                        Case "-rollbackhit"             'ロールバック使用率

                            strTableName = "V$ROLLSTAT:"
                            strSql = "SELECT R.NAME NAME,"
                            strSql &= " S.GETS GETS,"
                            strSql &= " S.WAITS WAITS,"
                            ' Hit rate per rollback segment: 1000 gets with 10 waits give
                            ' (1000-10)*100/1000 = 99.
                            strSql &= " (S.GETS - S.WAITS) * 100 / GETS HIT_RATE,"
                            strSql &= " S.SHRINKS SHR,"
                            strSql &= " S.EXTENDS EXDS,"
                            strSql &= " S.EXTENTS EXTS,"
                            strSql &= " S.HWMSIZE HWM"
                            strSql &= " FROM V$ROLLSTAT S,"
                            strSql &= " V$ROLLNAME R"
                            strSql &= " WHERE S.USN = R.USN"

                        Case "-datadic"         'データ・ディクショナリ・キャッシュ使用率

                            strTableName = "V$ROWCACHE:"
                            strSql = "SELECT SUM(GETS) Gets"
                            strSql &= " ,SUM(GETMISSES) Misses"
                            ' Dictionary cache hit rate: 2000 gets with 50 misses give
                            ' 100*(1-50/2000) = 97.5. Rows with GETS 0 are left out of the sums.
                            strSql &= " ,ROUND(100*(1-(SUM(GETMISSES) / SUM(GETS))),3) Hit_Rate"
                            strSql &= " FROM V$ROWCACHE"
                            strSql &= " WHERE GETS <> 0"
                        Case "-libray"          'ライブラリキャッシュ

                            strTableName = "V$LIBRARYCACHE:"
                            strSql = "SELECT SUM(PINS) Executions,"
                            strSql &= " SUM(RELOADS) Misses,"
                            ' Library cache hit rate from reloads per pin, computed the same way
                            ' as the dictionary cache rate.
                            strSql &= " ROUND(100*(1-(SUM(RELOADS) / SUM(PINS))),3) Hit_Rate"
                            strSql &= " FROM V$LIBRARYCACHE"

                        Case "-tablespacefree"          '使用中、空き領域

                            strTableName = "DBA_DATA_FILES:"
                            strSql = "SELECT T.TABLESPACE_NAME,"
                            strSql &= " TRUNC(T.BYTES/(1024*1024),0) TOTAL_M,"
                            strSql &= " ROUND((T.BYTES - SUM(F.BYTES)) / (1024*1024),0) USED_M,"
                            strSql &= " ROUND(SUM(F.BYTES) / (1024*1024),0) FREE_M,"
                            strSql &= " ROUND((1-SUM(F.BYTES) / T.BYTES)*100,2) RATE"
                            strSql &= " FROM SYS.DBA_FREE_SPACE F,"
                            strSql &= " (SELECT TABLESPACE_NAME,"
                            strSql &= " SUM(BYTES) BYTES"
                            strSql &= " FROM SYS.DBA_DATA_FILES"
                            strSql &= " GROUP BY TABLESPACE_NAME) T"
                            ' The (+) outer join keeps tablespaces without free-space rows. Used
                            ' and free space are in megabytes, and RATE is the used percentage:
                            ' 100 MB total with 25 MB free gives RATE 75.
                            strSql &= " WHERE T.TABLESPACE_NAME = F.TABLESPACE_NAME(+)"
                            strSql &= " GROUP BY T.TABLESPACE_NAME,"
                            strSql &= " T.BYTES"
                            strSql &= " "
                        Case "-executesql"
                            strTableName = "gV$SESSION gV$sqlarea:"
                            strSql = "select "
                            strSql &= " a.INST_ID "
                            strSql &= ",a.SCHEMANAME "
                            strSql &= ",a.SQL_ID "
                            strSql &= ",a.WAIT_CLASS "
                            strSql &= ",a.EVENT "
                            strSql &= ",b.SQL_FULLTEXT "
                            ' Elapsed seconds of the running statement: the day difference times
                            ' 86400, truncated to two decimals.
                            strSql &= ",trunc((sysdate - a.SQL_EXEC_START) * 24 * 60 * 60,2) as ""経過"""
                            strSql &= ",a.WAIT_TIME "
                            strSql &= ",substr(b.SQL_TEXT,1, 60) as sql_head "
                            strSql &= " From"
                            strSql &= "     gV$SESSION a "
                            strSql &= "     ,gV$sqlarea b"
                            ' Only ACTIVE sessions are joined to their SQL by instance and SQL_ID,
                            ' ordered by instance and then by statement start.
                            strSql &= " where a.status = 'ACTIVE'"
                            strSql &= " and a.INST_ID = b.INST_ID"
                            strSql &= " and a.SQL_ID = b.SQL_ID"
                            strSql &= " order by a.INST_ID,a.SQL_EXEC_START "
                        Case Else
                    End Select
                End If
        End Select

DataGridView:

        ' Nothing runs unless a data source has been set by logon.
        Dim strMsg As String
        Dim intCount As Integer

        Dim alist As Collections.ArrayList
        Dim bolChkSQL As Boolean

        '接続しているか確認.
        If IsNull(pDataSource, True) Then
            strMsg = "ログオンされていません."
            MsgBox(strMsg, vbCritical, "確認")
        Else

            CmdStop.Visible = True
            ' lblObject keeps the key so that Refresh and the session actions can run the same
            ' listing again; lblSQL shows the SQL for the clipboard button.
            lblObject.Text = strObject
            lblSQL.Text = strSql

            frmMDI.pPutStatusMessage(strTableName & "取得中です....", True, True, False)

            bolFillDataSet = True
            'ユーザー・テーブル：取得手法の選択
            'Dataset取込みの場合
            If bolFillDataSet = True Then

                intCount = 0
                bolChkSQL = False
                alist = New Collections.ArrayList
                '
                '結果、読込み中フラグON
                mbolGetData = True
                ' The helper fills objGrid and returns True on success, putting one entry per
                ' result column (name, type, order) into alist. mbolGetData is held True around
                ' the call so the grid click handlers stay quiet.
                bolChkSQL = clsOraSelect.pODPExecSql2SelectDataSet(strSql, pOraConn, objGrid, mOraAdpter, 0, False, alist, "", False, "", 0)
                If bolChkSQL = False Then
                    ' On failure, both grids are emptied and mPrevSQL is cleared, so the next
                    ' successful query rebuilds the field list.
                    Try
                        objGrid.DataSource = ""
                        objGrid.Rows.Clear()
                        objGrid.Columns.Clear()
                    Catch ex As Exception

                    End Try
                    '項目一覧クリア
                    objGridF.Rows.Clear()
                    objGridF.Columns.Clear()
                    mPrevSQL = ""

                Else
                    If alist.Count = 0 Then
                    Else
                        Dim bolChange As Boolean = False
                        ' The field list is rebuilt only when the SQL differs from the last
                        ' successful one; a Refresh of the same listing keeps the existing list.
                        If mPrevSQL = strSql Then
                        Else
                            'SQL文が変わった場合
                            bolChange = True
                        End If

                        If bolChange = True Then
                            Call GridFIni()
                            Call pDataGridViewAutoFit(objGridF, False)
                            objGridF.RowCount = alist.Count
                            For intCount = 0 To alist.Count - 1
                                ' alist entries are read late-bound by member name; each one gives
                                ' a row of name, type and display order.
                                objGridF.Item(mCOL_項目名, intCount).Value = alist(intCount).strColumnName
                                objGridF.Item(mCOL_型, intCount).Value = alist(intCount).strType
                                objGridF.Item(mCOL_表示順, intCount).Value = alist(intCount).intNum
                            Next
                            Call pDataGridViewAutoFit(objGridF, True)
                        End If
                    End If
                    mPrevSQL = strSql

                End If
                mbolGetData = False

            Else
                'Data Reader：取込み
                pRetVal = ExecSql2Select(strSql, pOraConn)
            End If
            CmdStop.Visible = False

        End If


        '中止の場合、ステータス・ラベル：書き直し
        If mStop Then
            ' A stop is reported once and the flag cleared. Otherwise, the status shows the grid
            ' row count with thousands separators, so 12345 appears as "12,345".
            mStop = False
            objStatusLabel.Text = "処理を【中止】しました."
        Else
            objStatusLabel.Text = objGrid.RowCount.ToString("#,##0")
        End If
        ' Clears the MDI status message set at the start of the load.
        frmMDI.pPutStatusMessage("", False, False, False)
        Application.DoEvents()

    End Sub

    '-------------------------------------------------------------------------------
    '   機能：一覧の初期化.
    '   引数：
    ' 戻り値：
    '   備考：
    '-------------------------------------------------------------------------------
    Public Sub pGridIni()

        ' Resets objGrid to an empty, read-only grid with a fixed row height; users can still
        ' resize the header height and the row-header width. Exceptions here are ignored.
        Try
            ' 編集不可
            objGrid.AllowUserToAddRows = False
            objGrid.EditMode = DataGridViewEditMode.EditProgrammatically
            ' 行の高さ
            objGrid.RowTemplate.Height = 18
            objGrid.RowTemplate.MinimumHeight = 18
            objGrid.ColumnHeadersHeight = 30
            '列ヘッダーの左寄せ
            objGrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' 高さの変更をユーザーが行えるようにする
            objGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
            '行ヘッダーも、変更可能にする
            objGrid.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
            ' Rows are cleared before columns; the next load builds the columns anew.
            objGrid.Rows.Clear()
            objGrid.Columns.Clear()

        Catch ex As Exception
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '   機能：後処理を行います.
    '   引数：
    ' 戻り値：
    '   備考：
    '-------------------------------------------------------------------------------
    Public Sub pFormClose()

        '情報取得・設定
        basCommForm.pGetSaveFormSetting(eGetSave.eSave, Me, True, False, True, False, False, False, False, False)

        ' The entry is removed by caption, so Me.Text must still match what pAddListBoxItem
        ' registered in Load.
        frmTables.pLstWindows2Remove(Me.Text)

    End Sub
    '-------------------------------------------------------------------------------
    '   機能：一覧の初期化.
    '   引数：
    ' 戻り値：
    '   備考：
    '-------------------------------------------------------------------------------
    Private Sub GridFIni()
        Try
            ' mGridEvents stays True for the whole rebuild so that RowEnter does nothing; it is
            ' cleared after the Try, including when an error was shown.
            mGridEvents = True

            ' 編集不可
            objGridF.AllowUserToAddRows = False
            objGridF.Rows.Clear()
            objGridF.Columns.Clear()
            objGridF.EditMode = DataGridViewEditMode.EditProgrammatically
            ' 行の高さ
            objGridF.RowTemplate.Height = 15
            objGridF.RowTemplate.MinimumHeight = 13
            ' 高さの変更をユーザーが行えないようにする
            objGridF.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            objGridF.ColumnHeadersHeight = 25
            '列ヘッダーの左寄せ
            objGridF.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            'クリア
            objGridF.RowCount = 30
            ' Three columns follow from mCOL_MAX. The 30 rows set just before are placeholders
            ' that callers replace by setting RowCount to the real number of result columns.
            objGridF.ColumnCount = mCOL_MAX + 1
            objGridF.RowHeadersVisible = False

            'タイトル・サイズ変更
            objGridF.Columns(mCOL_項目名).HeaderText = "項目名"
            objGridF.Columns(mCOL_型).HeaderText = "型"
            objGridF.Columns(mCOL_表示順).HeaderText = "表示順"

            For Each col As DataGridViewColumn In objGridF.Columns
                col.ReadOnly = True
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                col.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                Select Case col.Index
                    ' Giving the display-order column the number format is what makes SortCompare
                    ' sort it numerically.
                    Case mCOL_表示順
                        col.DefaultCellStyle.Format = pDATAGRIDVIEW_FORMAT_NUMBER       '#,##0
                    Case Else
                End Select
            Next

        Catch ex As Exception
            Dim strBody As String = ""
            strBody = "objGridFの初期化に失敗しました."
            strBody &= vbCrLf & " " & ex.Message
            strBody &= vbCrLf & "のエラーがありました."
            MsgBox(strBody, vbCritical, "確認")
        End Try
        mGridEvents = False
    End Sub
    Private Sub CmdField_Click(sender As Object, e As EventArgs)

        ' Toggles the field list; it is not shown while objGrid has no rows.
        If objGridF.Visible = False Then
            If objGrid.RowCount = 0 Then Exit Sub
            objGridF.BringToFront()
            objGridF.Visible = True

        Else
            objGridF.Visible = False
        End If

    End Sub
    '-------------------------------------------------------------------------------
    '   機能：
    '   引数：
    ' 戻り値：
    '   備考：
    '-------------------------------------------------------------------------------
    Private Sub SaveUserList()

        Dim strUserList() As String = Nothing
        Dim i As Integer = -1
        Dim j As Integer = 0
        Dim bufTable As String = ""
        Dim bufUser As String = ""
        Dim intLen As Integer = 0

        ' Nothing is saved for an empty grid. The first loop finds the longest non-empty name in
        ' column 0, and adding 2 gives the padded width: if the longest name is 11 characters,
        ' every name is padded to 13 before a tab and the value of column 3, so the saved lines
        ' line up.
        If objGrid.RowCount = 0 Then
            Exit Sub
        End If
        '最大位置
        For j = 0 To objGrid.RowCount - 1
            bufTable = pIn2String(objGrid.Item(0, j).Value, False, "", False)
            If bufTable.Length = 0 Then Continue For
            If Len(bufTable) > intLen Then
                intLen = Len(bufTable)
            End If
        Next

        intLen += 2

        For j = 0 To objGrid.RowCount - 1
            bufTable = pIn2String(objGrid.Item(0, j).Value, False, "", False)
            If bufTable.Length = 0 Then Continue For
            bufUser = pIn2String(objGrid.Item(3, j).Value, False, "", False)
            i += 1
            ' The array grows by one element per non-empty row; because i starts at -1 it is
            ' always the last index, so i > -1 means at least one line was built.
            ReDim Preserve strUserList(i)
            strUserList(i) = pAddRightSpace(bufTable, intLen) & vbTab & bufUser
        Next

        ' The list is stored through pGetSaveOraUserList under the current connection's Connect
        ' value; nothing is written when no lines were built.
        If i > -1 Then
            '書込み
            pGetSaveOraUserList(eGetSave.eSave, pinfConn.Connect, strUserList)
        End If

    End Sub

End Class
