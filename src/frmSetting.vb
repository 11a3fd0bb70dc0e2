' Provides the settings dialog for the current connection and user. On load it restores the window
' layout, and on first show it reads the saved system settings into the shared pinfSys record and
' the controls. The Update button validates the inputs, copies them back into pinfSys, and saves
' them keyed by connection and user. Other buttons prune setting folders for connections no longer
' listed in frmTables, and script, import or open the ZZ_TABLEINFO_ management table and its
' kanri_table.txt file.
Imports Oracle.ManagedDataAccess.Client

Public Class frmSetting
    ''' <summary>
    ''' Read at the start of CmdRef_Click; while True, the folder dialog is not opened.
    ''' </summary>
    Private mbolEvents As Boolean = False       '連続イベント発生Flag
    ''' <summary>
    ''' Set on the first Shown event so that settings are loaded only once, even if Shown is raised
    ''' again.
    ''' </summary>
    Private mbolShow As Boolean = False         '画面初期表示Flag
    Private Sub frmSetting_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        '画面のClose
        pGetSaveFormSetting(eGetSave.eSave, Me, True, False, True, False, False, False,
                            False, False)
    End Sub

    Private Sub frmSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Shows the "preparing" label until frmSetting_Shown clears it after the settings are
        ' loaded.
        pShowMessageLabel(Me, Me.lblMessage, True, "準備中...", 3)

        '画面定義の取得
        pGetSaveFormSetting(eGetSave.eGet, Me, False, False, True, False, False, False,
                            False, False)
    End Sub

    Private Sub frmSetting_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If mbolShow = True Then
            Exit Sub
        End If
        mbolShow = True
        ' Lets the form paint before the settings are read, so the user sees the preparing message
        ' during the load.
        System.Windows.Forms.Application.DoEvents()

        'システムファイル設定情報読み込み
        pGetSystemSetting()
        pShowMessageLabel(Me, lblMessage, False, "準備中...", 3)
    End Sub

    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click
        '閉じる
        Me.Close()
    End Sub


    Private Sub CmdUpDate_Click(sender As Object, e As EventArgs) Handles CmdUpDate.Click
        '更新
        'パラメータのチェック
        pRetVal = ChkForm()
        ' Any validation failure leaves pinfSys untouched and keeps the dialog open, because
        ' ChkForm has already shown the message.
        If pRetVal = eRetCode.failed Then
            Exit Sub
        End If
        With pinfSys
            .PathPut = pIn2String(Me.TxtPathPut.Text)
            .intRequestTimeOut = pIn2Number(Me.TxtTimeOut.Text)
            .intChkRecCount = pIn2Number(Me.TxtMaxRec.Text)
            .intSampleRecNum = pIn2Number(Me.TxtSampleRowNum.Text)
            .chkExecuteDDL = Me.ChkDDL.Checked
            .bolPutExcelFile2Time = Me.ChkSQLWindowsExcelTime.Checked
            .bolPutSQLTriggerField = Me.ChkPutSQLTrigger.Checked
            .bolDDLHistory2Save = Me.ChkDDLHistrory2Save.Checked
            .bolUpDateData = Me.ChkUpDateData.Checked
            .bolSaveHistoryDropSQL = Me.ChkSaveDropSQL.Checked

            ' Clamps the timeout to the range 0 to 120, so 300 becomes 120 and -5 becomes 0; the
            ' value later becomes the command timeout in ImportFileToKanriTable.
            If .intRequestTimeOut < 0 Then .intRequestTimeOut = 0
            If .intRequestTimeOut > 120 Then .intRequestTimeOut = 120

            If .intSampleRecNum > 1000 Then .intRequestTimeOut = 1000

            ' Persists the whole pinfSys record for the current connection and user, so each
            ' connection/user pair keeps its own settings.
            pGetSaveSystemSetting(pIn2String(pinfConn.Connect), pIn2String(pinfConn.User),
                                  eGetSave.eSave, pinfSys)

            ' Receives the inverse of the DDL checkbox, so a checked box passes False.
            pSQLWindowSetChkSelect(Not Me.ChkDDL.Checked)

            Me.Close()
        End With
    End Sub

    Private Sub CmdDeskTop_Click(sender As Object, e As EventArgs) Handles CmdDeskTop.Click
        '選択したフォルダにテキストを設定
        Me.TxtPathPut.Text = pGetPath2DeskTop()
    End Sub

    Private Sub CmdRef_Click(sender As Object, e As EventArgs) Handles CmdRef.Click
        '参照
        If Me.mbolEvents = True Then Exit Sub

        'フォルダー選択ダイアログを表示
        Dim myFolder As String

        myFolder = pOpenFolderDialog("フォルダを選択して下さい.", "", False)
        ' An empty result from the dialog is treated as a cancel, and the existing path is kept.
        If IsNull(myFolder) = True Then
            '処理中止
            Exit Sub
        End If

        Me.TxtPathPut.Text = myFolder
    End Sub

    Private Sub CmdClean_Click(sender As Object, e As EventArgs) Handles CmdClean.Click
        Dim lngRet As MsgBoxResult = MsgBoxResult.No         '確認
        Dim strXX As String = "設定フォルダの掃除をします." & vbCrLf & "不要なファイルを削除します."

        lngRet = MessageBox.Show(Me, strXX, "確認", MessageBoxButtons.YesNo,
                                 MessageBoxIcon.Question)

        ' MessageBox.Show returns a DialogResult, and its No value equals MsgBoxResult.No (7), so
        ' this test detects the user's No.
        If lngRet = MsgBoxResult.No Then
            Exit Sub
        End If

        '実行
        pShowMessageLabel(Me, lblMessage, True, "設定フォルダの掃除中...", 3)
        DeleteSettingFolder()
        pShowMessageLabel(Me, lblMessage, False, "設定フォルダの掃除中...", 3)


    End Sub

    Private Sub CmdCreateTableInfo_Click(sender As Object, e As EventArgs) Handles CmdCreateTableInfo.Click
        '管理テーブルの作成
        Dim lngRet As MsgBoxResult = MsgBoxResult.No         '確認
        Dim strXX As String = "管理テーブルを作成します." & vbCrLf & "管理テーブル名は、ZZ_TABLEINFO_です."
        Dim strSQL As String = ""

        lngRet = MessageBox.Show(Me, strXX, "確認", MessageBoxButtons.YesNo,
                                 MessageBoxIcon.Question)


        If lngRet = MsgBoxResult.No Then
            Exit Sub
        End If


        '実行
        strSQL = "-- [実行]後、テーブルリストを[Refresh]/[Save]してください."
        ' Builds a CREATE TABLE script with table_name as the primary key and both date columns
        ' defaulting to sysdate; statements are separated by semicolons so the SQL window can run
        ' them in sequence.
        strSQL = strSQL & vbCrLf & " CREATE TABLE ZZ_TABLEINFO_("
        strSQL = strSQL & vbCrLf & " table_name" & vbTab & "varchar2(100)   Not NULL " & vbTab & "-- テーブル名"
        strSQL = strSQL & vbCrLf & "," & "jpn_name" & vbTab & "    varchar2(200)   NULL " & vbTab & "-- 論理名"
        strSQL = strSQL & vbCrLf & "," & "table_comment" & vbTab & "varchar2(1000)   NULL " & vbTab & "-- コメント"
        strSQL = strSQL & vbCrLf & "," & "date_create" & vbTab & "date DEFAULT sysdate  NULL " & vbTab & "-- 作成日"
        strSQL = strSQL & vbCrLf & "," & "date_update" & vbTab & "date DEFAULT sysdate  NULL " & vbTab & "-- 更新日"
        strSQL = strSQL & vbCrLf & ",CONSTRAINT PK_ZZ_TABLEINFO_ PRIMARY KEY(table_name) "
        strSQL = strSQL & vbCrLf & "); "

        ' Seeds one row per table owned by the user; the LEFT OUTER JOIN keeps tables with no
        ' comment, which get a NULL jpn_name.
        strSQL = strSQL & vbCrLf & " INSERT INTO ZZ_TABLEINFO_ ("
        strSQL = strSQL & vbCrLf & " table_name,jpn_name"
        strSQL = strSQL & vbCrLf & ")"
        strSQL = strSQL & vbCrLf & " Select "
        strSQL = strSQL & vbCrLf & "  t.TABLE_NAME"
        strSQL = strSQL & vbCrLf & " ,c.COMMENTS "
        strSQL = strSQL & vbCrLf & " From USER_TABLES t "
        strSQL = strSQL & vbCrLf & "   LEFT OUTER JOIN USER_TAB_COMMENTS c "
        strSQL = strSQL & vbCrLf & "       ON t.TABLE_NAME = c.TABLE_NAME"
        strSQL = strSQL & vbCrLf & " order by 1;"

        'SQL Windowで開く
        pOpenSQLWindows(strSQL, Me, "", frmMDI.objMenuOptionSQLWindow.Checked)

    End Sub

    Private Sub CmdImportTableInfo_Click(sender As Object, e As EventArgs) Handles CmdImportTableInfo.Click

        Dim lngRet As MsgBoxResult = MsgBoxResult.No         '確認
        Dim strXX As String = "ファイルから管理テーブル" & vbCrLf & "の情報を取込作成します."

        lngRet = MessageBox.Show(Me, strXX, "確認", MessageBoxButtons.YesNo,
                                 MessageBoxIcon.Question)


        If lngRet = MsgBoxResult.No Then
            Exit Sub
        End If

        '実行
        pShowMessageLabel(Me, lblMessage, True, "取込中です...", 3)
        ' Rows are only updated, so the table must already exist and be seeded by the Create
        ' button's script.
        ImportFileToKanriTable()

        pShowMessageLabel(Me, lblMessage, False, "設定フォルダの掃除中...", 3)

    End Sub

    Private Sub CmdOpenTableInfo_Click(sender As Object, e As EventArgs) Handles CmdOpenTableInfo.Click
        '保存している、管理テーブルを開きます.
        Dim lngRet As MsgBoxResult = MsgBoxResult.No         '確認
        Dim strXX As String = "管理テーブルの" & vbCrLf & "保存ファイルを開きます."

        lngRet = MessageBox.Show(Me, strXX, "確認", MessageBoxButtons.YesNo,
                                 MessageBoxIcon.Question)


        If lngRet = MsgBoxResult.No Then
            Exit Sub
        End If

        '実行
        Dim strPath As String = pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
        ' Opens the same per-connection kanri_table.txt file that ImportFileToKanriTable reads.
        Dim strFile As String = pAdd_PathFileNet(strPath, "kanri_table.txt")

        Dim xlAppW As Microsoft.Office.Interop.Excel.Application
        xlAppW = New Microsoft.Office.Interop.Excel.Application
        pOpenExcelToText(xlAppW, strFile, True)
        ' The Excel window is left open for the user; only this form's reference is dropped.
        xlAppW.Visible = True
        xlAppW = Nothing

    End Sub

    '--------------------------------------------
    'オプション　チェックボックスClick
    '--------------------------------------------
    Private Sub ChkUpDateData_CheckedChanged(sender As Object, e As EventArgs) Handles ChkUpDateData.CheckedChanged
        'データの更新可能
        If Me.ChkUpDateData.Checked = False Then
            ' Checked options are highlighted light green, and unchecked ones revert to the form's
            ' background. Because pGetSystemSetting sets Checked, a loaded True value is
            ' highlighted as well.
            Me.ChkUpDateData.BackColor = Me.BackColor
        Else
            Me.ChkUpDateData.BackColor = Drawing.Color.LightGreen
        End If
    End Sub

    Private Sub ChkSaveDropSQL_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSaveDropSQL.CheckedChanged
        'Drop/Create履歴を残す
        If Me.ChkSaveDropSQL.Checked = False Then
            Me.ChkSaveDropSQL.BackColor = Me.BackColor
        Else
            Me.ChkSaveDropSQL.BackColor = Drawing.Color.LightGreen
        End If
    End Sub

    Private Sub ChkDDLHistrory2Save_CheckedChanged(sender As Object, e As EventArgs) Handles ChkDDLHistrory2Save.CheckedChanged
        'ＤＤＬ＞履歴に保存する
        If Me.ChkDDLHistrory2Save.Checked = False Then
            Me.ChkDDLHistrory2Save.BackColor = Me.BackColor
        Else
            Me.ChkDDLHistrory2Save.BackColor = Drawing.Color.LightGreen
        End If
    End Sub

    Private Sub ChkPutSQLTrigger_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPutSQLTrigger.CheckedChanged
        'TRG_????は出力しない
        If Me.ChkPutSQLTrigger.Checked = False Then
            Me.ChkPutSQLTrigger.BackColor = Me.BackColor
        Else
            Me.ChkPutSQLTrigger.BackColor = Drawing.Color.LightGreen
        End If
    End Sub

    Private Sub ChkSQLWindowsExcelTime_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSQLWindowsExcelTime.CheckedChanged
        'エクセルのファイル名に時間をつける
        If Me.ChkSQLWindowsExcelTime.Checked = False Then
            Me.ChkSQLWindowsExcelTime.BackColor = Me.BackColor
        Else
            Me.ChkSQLWindowsExcelTime.BackColor = Drawing.Color.LightGreen
        End If
    End Sub

    Private Sub ChkDDL_CheckedChanged(sender As Object, e As EventArgs) Handles ChkDDL.CheckedChanged
        'ＤＤＬは実行しない
        If Me.ChkDDL.Checked = False Then
            Me.ChkDDL.BackColor = Me.BackColor
        Else
            Me.ChkDDL.BackColor = Drawing.Color.LightGreen
        End If
    End Sub

    ''' <summary>
    ''' Loads the saved settings for the current connection and user into pinfSys, then mirrors them
    ''' into the controls.
    ''' </summary>
    Public Sub pGetSystemSetting()
        'システムファイル設定情報読み込み

        pGetSaveSystemSetting(pIn2String(pinfConn.Connect), pinfConn.User,
                              eGetSave.eGet, pinfSys)
        With pinfSys
            Me.TxtPathPut.Text = pIn2String(.PathPut)

            Me.TxtTimeOut.Text = pIn2String(.intRequestTimeOut)

            ' Non-positive stored counts fall back to defaults, 10000 for the check count and 1000
            ' for sample rows. The default is also written back into pinfSys, not just shown.
            If .intChkRecCount <= 0 Then .intChkRecCount = 10000
            Me.TxtMaxRec.Text = pIn2String(.intChkRecCount)

            If .intSampleRecNum <= 0 Then .intSampleRecNum = 1000
            Me.TxtSampleRowNum.Text = pIn2String(.intSampleRecNum)


            Me.ChkDDL.Checked = .chkExecuteDDL
            Me.ChkSQLWindowsExcelTime.Checked = .bolPutExcelFile2Time
            Me.ChkPutSQLTrigger.Checked = .bolPutSQLTriggerField
            Me.ChkDDLHistrory2Save.Checked = .bolDDLHistory2Save

            Me.ChkUpDateData.Checked = .bolUpDateData
            Me.ChkSaveDropSQL.Checked = .bolSaveHistoryDropSQL
        End With
    End Sub

    ''' <summary>
    ''' Checks run in order, and only the first failure is reported. For example, an empty path with
    ''' a bad max-records value reports only the path.
    ''' </summary>
    Private Function ChkForm() As eRetCode
        'フォーム上の入力内容の不備チェック
        Dim Ctl As TextBox = Me.TxtPathPut
        Dim strMsg As String = ""

        ChkForm = eRetCode.ok
        '出力先フォルダの必須チェック
        If IsNull(Me.TxtPathPut.Text) = True Then
            Ctl = Me.TxtPathPut
            strMsg = "データ出力先フォルダが未設定です."
        ElseIf IsNumeric(Me.TxtMaxRec.Text) = False Then
            Ctl = Me.TxtMaxRec
            strMsg = "出力確認に数字以外が設定されています."
        ElseIf pIn2Numeric(Me.TxtMaxRec.Text) > 10000 Then
            Ctl = Me.TxtMaxRec
            strMsg = "最大10,000まで指定できます."
        ElseIf IsNumeric(Me.TxtSampleRowNum.Text) = False Then
            Ctl = Me.TxtMaxRec
            strMsg = "出力確認に数字以外が設定されています."
        ElseIf pIn2Numeric(Me.TxtSampleRowNum.Text) > 1000 Then
            Ctl = Me.TxtMaxRec
            strMsg = "最大1000まで指定できます."

        End If

        ' An empty message means every check passed, so the result stays ok.
        If strMsg <> "" Then
            ChkForm = eRetCode.failed
            MsgBox(strMsg, vbCritical, "確認")

        End If

    End Function

    ''' <summary>
    ''' Deletes every subfolder of the settings folder whose path does not match the connection/user
    ''' folder of any entry in frmTables.lstDb.
    ''' </summary>
    Private Sub DeleteSettingFolder()
        'Connect/User情報にないフォルダを無効なデータとして削除する
        Dim strPath As String = pGetPath2Setting()

        Dim strFolder As String = ""
        Dim strDirs() As String = Nothing
        Dim strCompDirs() As String = Nothing
        Dim strCheckPath As String = ""
        Dim lngCompCnt As Integer = -1

        Dim saConnectUser() As String = Nothing
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim strMsg As String = ""

        Try
            strDirs = IO.Directory.GetDirectories(strPath)
            '0件時は処理なし
            If strDirs.Length = 0 Then
                Exit Sub
            End If

            'frmTablesのリストより、連携しているユーザの配列
            For i = 0 To frmTables.lstDb.Items.Count - 1
                ' Each list item is expected to hold connection and user separated by a tab; items
                ' with fewer fields are skipped.
                saConnectUser = Split(CStr(frmTables.lstDb.Items.Item(i)), vbTab)
                If saConnectUser.Length < 2 Then
                    Continue For
                End If
                strCheckPath = pGetPath2ConnectUser(saConnectUser(0), saConnectUser(1))

                If strCheckPath.Length = 0 Then
                    '処理なし
                Else
                    lngCompCnt += 1
                    ReDim Preserve strCompDirs(lngCompCnt)
                    strCompDirs(lngCompCnt) = strCheckPath
                End If
            Next

            ' If no listed connection yields a folder path, the method returns before deleting
            ' anything.
            If lngCompCnt <= -1 Then
                Exit Sub
            End If

            '連携している情報をコッピング
            For i = 0 To strCompDirs.Length - 1
                For j = 0 To strDirs.Length - 1
                    ' The comparison ignores case and needs the returned path to match a
                    ' GetDirectories full path exactly otherwise. For example, a listed pair
                    ' mapping to the same path as the first directory blanks that entry, so it
                    ' survives the delete loop.
                    If strCompDirs(i).ToLower = strDirs(j).ToLower Then
                        strDirs(j) = ""
                        Exit For
                    End If
                Next
            Next

            '一致しない配下を削除する
            For i = 0 To strDirs.Length - 1
                ' Blanked entries are the folders still in use.
                If strDirs(i).Length = 0 Then
                    Continue For
                End If
                ' Any exception, including one from a delete partway through, stops the loop and
                ' is reported by the Catch block; folders deleted before that point stay deleted.
                pFolderDelete(strDirs(i))

            Next

        Catch ex As Exception
            strMsg = "DeleteSettingFolderでエラーがありました"
            strMsg = strMsg & vbCrLf & " " & ex.Message
            strMsg = strMsg & vbCrLf & "のエラーがありました."
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Reads kanri_table.txt from the current connection/user folder and updates the Japanese name
    ''' and comment of the matching ZZ_TABLEINFO_ rows.
    ''' </summary>
    Public Sub ImportFileToKanriTable()
        '管理テーブルFileから、管理テーブルにImportする

        Dim strPath As String = pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
        Dim strFile As String = pAdd_PathFileNet(strPath, "kanri_table.txt")

        Dim strIn As String = ""
        Dim saText() As String = Nothing

        Dim strSQL As String = ""
        Dim OraCmd As OracleCommand = New OracleCommand()
        Dim Sr As System.IO.StreamReader = Nothing

        Dim strMsg As String = ""

        Try
            'Select用コマンド
            OraCmd.Connection = pOraConn
            ' Uses the timeout saved by the Update button, which is clamped to 0 to 120.
            OraCmd.CommandTimeout = pinfSys.intRequestTimeOut

            '読込データ宣言
            Sr = New System.IO.StreamReader(strFile,
                                                 System.Text.Encoding.GetEncoding("Shift-JIS"))
            Do
                strIn = Sr.ReadLine()
                ' At end of file ReadLine returns Nothing, and VB treats Nothing as equal to "".
                ' Continue Do then jumps to the Loop Until test, which ends the loop.
                If strIn = "" Then
                    Continue Do
                End If
                '
                saText = Split(strIn, vbTab)
                ' Only lines with exactly five tab-separated fields are used, and only the first
                ' three matter: table name, Japanese name and comment. A line with four fields is
                ' skipped silently.
                If saText.Length <> 5 Then
                    Continue Do
                End If
                strSQL = " UpDate ZZ_TABLEINFO_"
                strSQL = strSQL & " Set "
                strSQL = strSQL & " jpn_name = :jpn_name "
                strSQL = strSQL & " ,table_comment = :table_comment "
                strSQL = strSQL & " ,date_update = SYSDATE "
                strSQL = strSQL & " Where table_name = :table_name "

                OraCmd.CommandText = strSQL
                ' Binding by name lets table_name be added last even though it appears last in the
                ' WHERE clause, and it keeps parameter order independent of the SQL text.
                OraCmd.BindByName = True
                OraCmd.Parameters.Clear()
                OraCmd.Parameters.Add(New OracleParameter("jpn_name", saText(1)))
                OraCmd.Parameters.Add(New OracleParameter("table_comment", saText(2)))
                OraCmd.Parameters.Add(New OracleParameter("table_name", saText(0)))
                ' An unknown table name updates zero rows without error, so such lines have no
                ' effect.
                OraCmd.ExecuteNonQuery()
            Loop Until strIn Is Nothing
            Sr.Close()
        Catch ex As Exception
            strMsg = "ImportFileToKanriTable.でエラーがありました"
            strMsg = strMsg & vbCrLf & " " & ex.Message
            strMsg = strMsg & vbCrLf & "のエラーがありました."
            MessageBox.Show(Me, strMsg, "確認", MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)

        Finally
            ' Runs on both success and failure, so the reader is closed and the command released
            ' even when a line's update throws.
            If Sr IsNot Nothing Then Sr.Close()
            OraCmd.Dispose()
        End Try
    End Sub


End Class
