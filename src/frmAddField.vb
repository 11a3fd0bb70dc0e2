' Manages the audit columns, update triggers, LOG_ copy tables and history triggers of an Oracle
' schema from one form. Each listing button scans every table of the connected user and fills
' LstTables with the tables that qualify. The user moves the chosen names into LstCreate, and an
' action button runs one helper per name. Each result is logged to LstLog as a ○ or × line, and
' names that succeeded are removed from LstCreate so that failures stay for a retry.
' mbolGetTableList marks a running job, and an owner picked in CmbOwner with its password points
' the LOG_ tables at another schema.
Imports Oracle.ManagedDataAccess.Client

Public Class frmAddField

    ''' <summary>
    ''' Busy flag shared by every long job. It is True while a scan or DDL loop runs and goes back
    ''' to False at the end. The loops call Application.DoEvents, so a second click could otherwise
    ''' start a nested run on the same list boxes. Every job handler returns at once while the flag
    ''' is True.
    ''' </summary>
    Private mbolGetTableList As Boolean = False '処理中(True:処理中）
    Private Const mMSG_NO As String = ""
    ''' <summary>
    ''' Holds the upper-cased text of the last CmdFind_Click search. If the text is unchanged, the
    ''' next search continues after the current selection; if it changed, the search restarts at the
    ''' top.
    ''' </summary>
    Private mPrevFindMoji As String = ""

    ''' <summary>
    ''' Runs CreateField over the names in LstCreate. The empty-list message comes before the busy
    ''' test, so it still shows while another job runs.
    ''' </summary>
    Private Sub CmdCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCreate.Click
        If LstCreate.Items.Count = 0 Then
            MsgBox("作成対象がありません.", MsgBoxStyle.Information, "確認")
            Exit Sub
        End If
        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見

        ' CreateField shows the log panel again with a fresh log. Its eRetCode result is only
        ' stored in the shared pRetVal and is not acted on here.
        pRetVal = CreateField()
    End Sub

    ''' <summary>
    ''' Shares CreateDeleteTrigger with CmdTriggerCreate_Click. False selects the removal branch for
    ''' each name in LstCreate.
    ''' </summary>
    Private Sub CmdTriggerDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTriggerDel.Click
        If LstCreate.Items.Count = 0 Then
            MsgBox("削除対象がありません.", MsgBoxStyle.Information, "確認")
            Exit Sub
        End If
        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見

        pRetVal = CreateDeleteTrigger(False)
    End Sub

    ''' <summary>
    ''' Lists tables that carry at least one of the twelve TRG_ columns that GetTableField2ListBox
    ''' looks for. A non-empty result enables CmdFieldDel. A SysDba session is refused before the
    ''' busy test.
    ''' </summary>
    Private Sub CmdGetTableFd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGetTableFd.Click
        Dim strMsg1 As String
        If pSysDba = True Then
            strMsg1 = "SysDbaでは処理できません。"
            MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If
        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見
        pRetVal = GetTableField2ListBox(False)
    End Sub


    ''' <summary>
    ''' Runs DeleteLogField over LstCreate after the empty-list and busy checks.
    ''' </summary>
    Private Sub CmdFieldDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFieldDel.Click
        If LstCreate.Items.Count = 0 Then
            MsgBox("削除対象がありません.", MsgBoxStyle.Information, "確認")
            Exit Sub
        End If
        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見
        pRetVal = DeleteLogField()
    End Sub

    ''' <summary>
    ''' BringToFront comes first so the panel lies over the lists whenever the toggle makes it
    ''' visible.
    ''' </summary>
    Private Sub CmdLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLog.Click
        PanLog.BringToFront()
        PanLog.Visible = Not PanLog.Visible
    End Sub

    ''' <summary>
    ''' Lists tables missing any of the twelve TRG_ columns, that is, where the count is not 12. A
    ''' non-empty result enables CmdCreate.
    ''' </summary>
    Private Sub CmdGetTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGetTable.Click
        Dim strMsg1 As String
        If pSysDba = True Then
            strMsg1 = "SysDbaでは処理できません。"
            MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If
        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見
        pRetVal = GetTableField2ListBox(True)
    End Sub

    ''' <summary>
    ''' Lists tables that have TRG_ columns but do not have exactly one trigger named
    ''' TRG_&lt;table&gt;_UPD. A non-empty result enables CmdTriggerCreate.
    ''' </summary>
    Private Sub CmdGetTableTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGetTableTrigger.Click
        Dim strMsg1 As String
        If pSysDba = True Then
            strMsg1 = "SysDbaでは処理できません。"
            MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If
        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見
        pRetVal = GetTableField2ListBox(False, True)
    End Sub

    ''' <summary>
    ''' The selected name is added to LstCreate through pAddListBoxItem and then removed from
    ''' LstTables by its text. The add must come first because the removal clears SelectedItem.
    ''' </summary>
    Private Sub CmdAdd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd1.Click
        If LstTables.Items.Count = 0 Then Exit Sub
        If LstTables.SelectedIndex = -1 Then Exit Sub 'アサインされていない

        pAddListBoxItem(LstTables.SelectedItem.ToString, LstCreate, True, False, True, False, False, False, True)

        LstTables.Items.Remove(LstTables.SelectedItem.ToString)
    End Sub

    ''' <summary>
    ''' Sorted is switched off while the names are added, so the list is not re-sorted for each
    ''' item. Switching it back on sorts once, and EndUpdate then repaints. LstTables is emptied in
    ''' one call afterwards.
    ''' </summary>
    Private Sub CmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddAll.Click
        Dim i1 As Integer = 0
        If LstTables.Items.Count = 0 Then Exit Sub

        LstCreate.BeginUpdate()
        LstCreate.Sorted = False


        For i1 = 0 To LstTables.Items.Count - 1
            LstCreate.Items.Add(LstTables.Items.Item(i1).ToString)
        Next

        LstTables.Items.Clear()

        LstCreate.Sorted = True
        LstCreate.EndUpdate()
        LstCreate.Focus()
    End Sub

    ''' <summary>
    ''' Mirror of CmdAdd1_Click. It moves the selected LstCreate name back to LstTables.
    ''' </summary>
    Private Sub CmdDel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel1.Click
        If LstCreate.Items.Count = 0 Then Exit Sub
        If LstCreate.SelectedIndex = -1 Then Exit Sub 'アサインされていない

        pAddListBoxItem(LstCreate.SelectedItem.ToString, LstTables, True, False, True, False, False, False, True)

        LstCreate.Items.Remove(LstCreate.SelectedItem.ToString)
    End Sub


    ''' <summary>
    ''' Mirror of CmdAddAll_Click. It returns every name to LstTables, which is sorted once at the
    ''' end.
    ''' </summary>
    Private Sub CmdDellAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDellAll.Click
        Dim i1 As Integer = 0
        If LstCreate.Items.Count = 0 Then Exit Sub

        LstTables.BeginUpdate()
        LstTables.Sorted = False

        For i1 = 0 To LstCreate.Items.Count - 1
            LstTables.Items.Add(LstCreate.Items.Item(i1).ToString)
        Next
        LstCreate.Items.Clear()

        LstTables.Sorted = True
        LstTables.EndUpdate()

        LstTables.Focus()
    End Sub

    ''' <summary>
    ''' Runs CreateDeleteTrigger with True, the creation branch, over the names in LstCreate.
    ''' </summary>
    Private Sub CmdTriggerCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTriggerCreate.Click
        If LstCreate.Items.Count = 0 Then
            MsgBox("作成対象がありません.", MsgBoxStyle.Information, "確認")
            Exit Sub
        End If
        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見

        pRetVal = CreateDeleteTrigger(True)
    End Sub

    ''' <summary>
    ''' Searches LstTables for the first item containing the text, comparing case-insensitively
    ''' through UCase on both sides. The search continues from the item after the current selection.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        Dim i1 As Integer = 0
        Dim exeR As String = ""

        TxtFind.Focus()
        If IsNull(TxtFind.Text, True) = True Then Exit Sub
        If LstTables.Items.Count = 0 Then Exit Sub

        Dim iStart As Integer = 0
        Dim iSameMoji As Boolean = True
        exeR = UCase(TxtFind.Text)
        ' On the first search mPrevFindMoji is still empty, so iSameMoji stays True and the search
        ' starts after any current selection.
        If IsNull(mPrevFindMoji, True) = False Then
            If exeR <> mPrevFindMoji Then
                iStart = 0
                iSameMoji = False
            End If
        End If
        If iSameMoji = True Then
            If LstTables.SelectedIndex = -1 Then
                iStart = 0
            Else
                iStart = LstTables.SelectedIndex + 1
            End If
        End If


        ' Example with items DEPT, EMP, EMP_HIST and search text emp. The first click selects EMP
        ' at index 1. The next click starts at 2 and selects EMP_HIST. A third click starts at 3,
        ' finds nothing and leaves the selection as it is, because the search does not wrap to the
        ' top.
        For i1 = iStart To LstTables.Items.Count - 1
            If InStr(UCase(LstTables.Items.Item(i1).ToString), exeR) > 0 Then
                LstTables.SelectedIndex = i1
                Exit For
            End If
        Next
        mPrevFindMoji = exeR
    End Sub

    ''' <summary>
    ''' Lists source tables that have no LOG_ table yet. A non-blank owner is first checked with
    ''' pODPChkUserName, and on failure that call's message replaces the SysDba text in strMsg1
    ''' before it is shown. The owner check runs before the busy test.
    ''' </summary>
    Private Sub CmdGetHisTablesNO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGetHisTablesNO.Click
        Dim strMsg1 As String = "SysDbaでは処理できません。"
        If pSysDba = True Then
            MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If
        If IsNull(CmbOwner.Text, True) = False Then
            pRetVal = pODPChkUserName(pOraConn, CmbOwner.Text, strMsg1)
            If pRetVal = eRetCode.failed Then
                MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
                mbolGetTableList = False
                Exit Sub
            End If
        End If
        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見

        pRetVal = GetLogTable2ListBox(True)
    End Sub

    ''' <summary>
    ''' Lists tables that have exactly one trigger named TRG_&lt;table&gt;_UPD. A non-empty result
    ''' enables CmdTriggerDel.
    ''' </summary>
    Private Sub CmdGetTableTriggerOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGetTableTriggerOK.Click
        Dim strMsg1 As String
        If pSysDba = True Then
            strMsg1 = "SysDbaでは処理できません。"
            MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If
        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見
        pRetVal = GetTableTrigger2ListBox(True)
    End Sub

    ''' <summary>
    ''' Serves both history trigger listings. It is clicked directly for tables without a history
    ''' trigger, and CmdGetHisTriggerOK_Click calls it for tables that have one.
    ''' </summary>
    Private Sub CmdGetHisTriggerNO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGetHisTriggerNO.Click
        Dim strMsg1 As String = "SysDbaでは処理できません。"
        If pSysDba = True Then
            MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If
        If IsNull(CmbOwner.Text, True) = False Then
            pRetVal = pODPChkUserName(pOraConn, CmbOwner.Text, strMsg1)
            If pRetVal = eRetCode.failed Then
                MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
                mbolGetTableList = False
                Exit Sub
            End If
        End If

        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見
        ' When this handler is clicked directly, sender is CmdGetHisTriggerNO and the first
        ' argument is True. When it is forwarded from CmdGetHisTriggerOK_Click, sender is that
        ' button, so the argument is False and tables that have the trigger are listed.
        pRetVal = GetLogTable2ListBox(sender IsNot CmdGetHisTriggerOK, True)

    End Sub

    ''' <summary>
    ''' Lists tables whose LOG_ table already exists. GetLogTable2ListBox then enables
    ''' CmdDropHisTable.
    ''' </summary>
    Private Sub CmdGetHisTablesOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGetHisTablesOK.Click
        Dim strMsg1 As String = "SysDbaでは処理できません。"
        If pSysDba = True Then
            MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If
        If IsNull(CmbOwner.Text, True) = False Then
            pRetVal = pODPChkUserName(pOraConn, CmbOwner.Text, strMsg1)
            If pRetVal = eRetCode.failed Then
                MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
                mbolGetTableList = False
                Exit Sub
            End If
        End If

        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見
        pRetVal = GetLogTable2ListBox(False)
    End Sub

    ''' <summary>
    ''' Checks run in this order before CreateLogHisTrigger: empty list, SysDba, owner existence,
    ''' then the busy flag.
    ''' </summary>
    Private Sub CmdCreateHisTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCreateHisTrigger.Click
        If LstCreate.Items.Count = 0 Then
            MsgBox("作成対象がありません.", MsgBoxStyle.Information, "確認")
            Exit Sub
        End If
        Dim strMsg1 As String = "SysDbaでは処理できません。"
        If pSysDba = True Then
            MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If
        If IsNull(CmbOwner.Text, True) = False Then
            pRetVal = pODPChkUserName(pOraConn, CmbOwner.Text, strMsg1)
            If pRetVal = eRetCode.failed Then
                MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
                mbolGetTableList = False
                Exit Sub
            End If
        End If

        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見

        pRetVal = CreateLogHisTrigger(True)
    End Sub

    Private Sub frmAddField_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Saves the form settings and hands the chosen owner and password back to frmTables.
        ' frmAddField_Load reads them there on the next open.
        pGetSaveFormSetting(eGetSave.eSave, Me, False, False, True, False, False, False, False, False)
        frmTables.TxtLogOwner.Text = CmbOwner.Text
        frmTables.TxtLogOwnerPass.Text = TxtPassWord.Text
    End Sub

    Private Sub frmAddField_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Restores the saved form settings before the log panel is laid out.
        pGetSaveFormSetting(eGetSave.eGet, Me, False, False, True, False, False, False, False, False)

        PanLog.Visible = False '処理Log の出力見
        PanLog.Left = 0
        PanLog.Width = Me.Width - LstLog.Left * 2
        ' Docks the log panel at the bottom of the form. For example, a form 600 high with a
        ' 200-high panel and a 23-pixel caption gives 600 - 200 - 27.6, which is stored as about
        ' 372.
        PanLog.Top = Me.Height - PanLog.Height - SystemInformation.CaptionHeight * 1.2
        PanLog.BringToFront()

        LstLog.Width = PanLog.Width - LstLog.Left * 2
        '最初に必須コマンドボタンの状態を設定
        CmdCreate.Enabled = False   'フィールド項目追加 ボタン
        CmdTriggerCreate.Enabled = False '更新トリガー 作成
        CmdTriggerDel.Enabled = False    '更新トリガー 削除

        ' SetCmbBox must fill CmbOwner before the owner saved on frmTables can be matched against
        ' its items.
        SetCmbBox()

        Dim i1 As Integer = 0
        ' Restores the last owner by a case-insensitive match against the combo items. With no
        ' match, CmbOwner keeps no selection.
        Dim strOwner As String = UCase(pIn2String(frmTables.TxtLogOwner.Text, False, "", False))
        For i1 = 0 To CmbOwner.Items.Count - 1
            If UCase(CmbOwner.Items(i1).ToString) = strOwner Then
                CmbOwner.SelectedIndex = i1
                Exit For
            End If
        Next

        TxtPassWord.Text = pIn2String(frmTables.TxtLogOwnerPass.Text, False, "", False)
    End Sub

    Private Sub CmdReadMe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReadMe.Click
    End Sub


    ''' <summary>
    ''' Creates LOG_ tables for the names in LstCreate through CreateLogTable, either in the user's
    ''' schema or in the chosen owner's schema.
    ''' </summary>
    Private Sub CmdCreateHisTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCreateHisTable.Click
        If LstCreate.Items.Count = 0 Then
            MsgBox("作成対象がありません.", MsgBoxStyle.Information, "確認")
            Exit Sub
        End If
        Dim strMsg1 As String = "SysDbaでは処理できません。"
        If pSysDba = True Then
            MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If

        '処理中(True:処理中）
        If mbolGetTableList = True Then Exit Sub
        PanLog.Visible = False '処理Log の出力見

        ' With an owner chosen, a password is required. The owner's login is tested by connecting
        ' and disconnecting at once, so bad credentials stop the run before any table is created.
        ' CreateLogTable needs the same login afterwards for its grants.
        If IsNull(CmbOwner.Text, True) = False Then
            If IsNull(TxtPassWord.Text, True) = True Then
                strMsg1 = "ログ作成先ユーザーのパスワードが未設定です."
                MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
                Exit Sub
            End If

            Dim OraConn As New OracleConnection
            pRetVal = pODPOraConnect(CmbOwner.Text, TxtPassWord.Text, pDataSource, pSysDba, OraConn, strMsg1)
            If pRetVal = eRetCode.failed Then
                strMsg1 = "ログ作成先ユーザーにログオンできませんでした."
                MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
                Exit Sub
            End If
            pODPOraDisConnect(OraConn, strMsg1)
        End If

        pRetVal = CreateLogTable()
    End Sub

    Private Sub CmdDropHisTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDropHisTable.Click
        If LstCreate.Items.Count = 0 Then
            MsgBox("削除対象がありません.", MsgBoxStyle.Information, "確認")
            Exit Sub
        End If

        Dim strMsg1 As String = "スキーマ先のテーブルを削除(Drop)します."
        Dim ExeSql As String = ""
        Dim i1 As Integer = 0
        If LstCreate.Items.Count = 0 Then
            strMsg1 = "削除対象のテーブルが未設定です."
            MsgBox(strMsg1, MsgBoxStyle.Critical, "確認")
            Exit Sub
        End If
        ' The header lines are SQL comments. They remind the user to drop the triggers first and
        ' that nothing runs until [実行] is pressed in the SQL window.
        ExeSql = "--ログテーブル削除(Drop)SQL" & vbCrLf
        ExeSql = ExeSql & "--ログテーブルを削除する前にTriggerを削除して下さい." & vbCrLf
        ExeSql = ExeSql & "--内容確認の上、[実行]ボタンを押して下さい." & vbCrLf

        For i1 = 0 To LstCreate.Items.Count - 1
            ' The script is only shown in the SQL window, not run here. Each table maps to
            ' <owner>.LOG_<table>, or LOG_<table> with no owner.
            ExeSql = ExeSql & "DROP TABLE " & If(IsNull(CmbOwner.Text, True), "", CmbOwner.Text & ".") & "LOG_" & LstCreate.Items.Item(i1).ToString & ";" & vbCrLf
        Next

        pOpenSQLWindows(ExeSql, Me, "", frmMDI.objMenuOptionSQLWindow.Checked, True, False, False, "")
    End Sub
    Private Sub CmdGetHisTriggerOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGetHisTriggerOK.Click
        ' 未定義一覧取得と同じ確認の後, 履歴Triggerのあるテーブルを一覧する.
        CmdGetHisTriggerNO_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Opens a query on USER_TRIGGERS in the SQL window for inspection. Nothing is changed here.
    ''' </summary>
    Private Sub CmdSQLTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSQLTrigger.Click
        Dim exeR As String = "Select * From USER_TRIGGERS"
        pOpenSQLWindows(exeR, Me, "USER_TRIGGERS", frmMDI.objMenuOptionSQLWindow.Checked, True, False, False, "")
    End Sub
    ''' <summary>
    ''' Resets the form by emptying the search text and all three lists and hiding the log panel. It
    ''' then calls pEnabledCommandBoutton with False, False and then with True, True, the same pair
    ''' of calls that brackets each job.
    ''' </summary>
    Private Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        TxtFind.Text = ""
        LstTables.Items.Clear()
        LstCreate.Items.Clear()
        LstLog.Items.Clear()
        PanLog.Visible = False '処理Log の出力見

        pEnabledCommandBoutton(Me, False, False, True)
        pEnabledCommandBoutton(Me, True, True, True)

    End Sub

    ''' <summary>
    ''' Pressing Enter in the search box runs the same search as CmdFind. A blank box does nothing.
    ''' </summary>
    Private Sub TxtFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFind.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                '検索ワードの設定がある
                If IsNull(TxtFind.Text, True) = True Then
                    '何もしない
                Else
                    CmdFind_Click(sender, e)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Double-clicking moves the item exactly as CmdAdd1 does.
    ''' </summary>
    Private Sub LstTables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTables.DoubleClick
        CmdAdd1_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Double-clicking moves the item back exactly as CmdDel1 does.
    ''' </summary>
    Private Sub LstCreate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCreate.DoubleClick
        CmdDel1_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Scans every table of the connected user and counts the twelve TRG_ column names each one
    ''' has. bolOk True lists tables with fewer than all twelve. bolOk False lists tables with at
    ''' least one. bolChkTrigger True lists tables with columns that lack exactly one
    ''' TRG_&lt;table&gt;_UPD trigger. Both lists are emptied first.
    ''' </summary>
    Private Function GetTableField2ListBox(ByVal bolOk As Boolean, Optional ByVal bolChkTrigger As Boolean = False) As eRetCode
        GetTableField2ListBox = eRetCode.failed

        Dim i1 As Integer = 0
        Dim i2 As Integer = 0
        Dim strMsg2 As String = ""

        Dim infFd() As pinfFd = Nothing 'テーブルのフィールド定義
        Dim strTable() As String 'テーブル名

        Dim iLogCnt As Integer = 0
        Dim strTrigger As String = ""
        Dim infTgr() As pinfTrg = Nothing 'テーブルのトリガー定義

        Dim bolHasTrigger As Boolean = False

        ReDim strTable(0)
        LstCreate.Items.Clear()
        LstTables.Items.Clear()

        ' The flag stays False until the connection succeeds, so a failed connect leaves no busy
        ' state behind.
        mbolGetTableList = False '処理中(True:処理中）
        frmMDI.pPutStatusMessage("調査中です...", True, False, True)
        pEnabledCommandBoutton(Me, False, False, True)
        pRetVal = pOracleConnect(strMsg2)
        If pRetVal = eRetCode.failed Then
            MsgBox(strMsg2, MsgBoxStyle.Critical, "確認")
        Else
            mbolGetTableList = True '処理中(True:処理中）

            pRetVal = pODPOraGetTableList(pOraConn, strTable, strMsg2, "")
            If pRetVal <> eRetCode.failed Then

                LstTables.Sorted = False

                For i1 = 0 To UBound(strTable)
                    iLogCnt = 0
                    frmMDI.objStatusLabel.Text = strTable(i1) & " を調査中..."
                    ' pStop ends the scan early. The tables already listed are kept and the button
                    ' enabling below still runs.
                    If pStop = True Then Exit For

                    Application.DoEvents()

                    pRetVal = pODPGetTableName2ColumnInfo(pOraConn, "", strTable(i1), infFd, strMsg2)

                    If pRetVal = eRetCode.ok Then
                        For i2 = 0 To UBound(infFd)
                            ' Column names are upper-cased before the match, so the case of the
                            ' stored names does not matter. Each of the twelve names adds one to
                            ' iLogCnt, so a fully prepared table reaches 12.
                            Select Case UCase(infFd(i2).FieldName)
                                Case "TRG_MKYMD", "TRG_MKCOMPUTER", "TRG_MKIP", "TRG_MKOSUSER", _
                                     "TRG_MKORAUSER", "TRG_MKMODULE", _
                                     "TRG_UPYMD", "TRG_UPCOMPUTER", "TRG_UPIP", "TRG_UPOSUSER", _
                                     "TRG_UPORAUSER", "TRG_UPMODULE"
                                    iLogCnt += 1

                            End Select
                        Next
                        '結果表示
                        If bolOk Then
                            'ログ項目が揃っていないテーブルを表示
                            If iLogCnt <> 12 Then
                                LstTables.Items.Add(strTable(i1))
                            End If
                        Else
                            ' Without the trigger check, any one TRG_ column qualifies the table
                            ' for field deletion.
                            If bolChkTrigger = False Then
                                If iLogCnt > 0 Then
                                    LstTables.Items.Add(strTable(i1))
                                End If
                            Else
                                ' In trigger mode only tables with TRG_ columns are checked, and
                                ' iLogCnt is reused as the count of triggers that match. The
                                ' expected name is TRG_<table>_UPD upper-cased, so orders gives
                                ' TRG_ORDERS_UPD. The table is listed unless exactly one of its
                                ' triggers has that name.
                                If iLogCnt > 0 Then
                                    bolHasTrigger = False
                                    iLogCnt = 0
                                    strTrigger = UCase("TRG_" & strTable(i1) & "_UPD")
                                    pRetVal = pGetTableName2TriggerInfo(pOraConn, "", strTable(i1), infTgr, strMsg2)
                                    If pRetVal = eRetCode.ok Then
                                        For i2 = 0 To UBound(infTgr)
                                            '作成対象のTable名と一致するかを?
                                            If UCase(infTgr(i2).TriggerName) = strTrigger Then
                                                iLogCnt += 1
                                            End If
                                        Next
                                    End If

                                    If bolHasTrigger = False Then
                                        If iLogCnt <> 1 Then
                                            LstTables.Items.Add(strTable(i1))
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    End If
                    ' DoEvents also runs at every fifth table (i1 = 0, 5, 10 and so on), in
                    ' addition to the call at the loop head, to keep the form responsive.
                    If i1 Mod 5 = 0 Then Application.DoEvents() 'イベント発生
                Next

                ' Sorting was off while rows were added; switching it on sorts the whole list in
                ' one pass.
                LstTables.Sorted = True
                frmMDI.objStatusLabel.Text = ""
                Application.DoEvents() 'イベント発生
            End If
            mbolGetTableList = False '処理中(True:処理中）
        End If
        ' Returns ok only when at least one table was listed. An empty list returns failed and
        ' disables CmdCreate. Otherwise the button that acts on this listing is enabled:
        ' CmdCreate, CmdFieldDel or CmdTriggerCreate.
        If LstTables.Items.Count = 0 Then
            CmdCreate.Enabled = False
        Else
            GetTableField2ListBox = eRetCode.ok
            If bolChkTrigger = False Then
                If bolOk Then
                    CmdCreate.Enabled = True
                Else
                    CmdFieldDel.Enabled = True
                End If
            Else
                CmdTriggerCreate.Enabled = True
            End If
        End If
        frmMDI.pPutStatusMessage("", False, False, False)
        pEnabledCommandBoutton(Me, True, True, True)

    End Function

    ''' <summary>
    ''' For every table, counts the triggers named TRG_&lt;table&gt;_UPD. bolFindTrigger False lists
    ''' tables without exactly one such trigger, and True lists tables with exactly one. There is no
    ''' pStop check in this loop.
    ''' </summary>
    Private Function GetTableTrigger2ListBox(ByVal bolFindTrigger As Boolean) As eRetCode
        GetTableTrigger2ListBox = eRetCode.failed

        Dim i1 As Integer = 0
        Dim i2 As Integer = 0
        Dim strMsg2 As String = ""

        Dim infTgr() As pinfTrg = Nothing 'テーブルのトリガー定義
        Dim strTable() As String 'テーブル名


        Dim iLogCnt As Integer = 0
        Dim strTrigger As String = ""
        Dim strTargetTrigger As String = ""

        ReDim strTable(0)
        LstCreate.Items.Clear()
        LstTables.Items.Clear()

        mbolGetTableList = False '処理中(True:処理中）
        pEnabledCommandBoutton(Me, False, False, True)
        pRetVal = pOracleConnect(strMsg2)
        If pRetVal = eRetCode.failed Then
            MsgBox(strMsg2, MsgBoxStyle.Critical, "確認")
        Else
            mbolGetTableList = True '処理中(True:処理中）

            pRetVal = pODPOraGetTableList(pOraConn, strTable, strMsg2, "")
            If pRetVal <> eRetCode.failed Then

                LstTables.Sorted = False

                For i1 = 0 To UBound(strTable)
                    iLogCnt = 0
                    frmMDI.objStatusLabel.Text = strTable(i1) & " を調査中..."
                    Application.DoEvents()

                    strTargetTrigger = UCase("TRG_" & strTable(i1) & "_UPD")
                    pRetVal = pGetTableName2TriggerInfo(pOraConn, "", strTable(i1), infTgr, strMsg2)
                    If pRetVal = eRetCode.ok Then
                        For i2 = 0 To UBound(infTgr)
                            '作成対象のTable名と一致するかを?
                            strTrigger = UCase(infTgr(i2).TriggerName)
                            If strTrigger = strTargetTrigger Then
                                iLogCnt += 1
                            End If
                        Next
                    End If
                    ' A table with zero matches is listed for creation, and so is one with two or
                    ' more. Only a count of exactly 1 lists it for deletion.
                    If bolFindTrigger = False Then
                        If iLogCnt <> 1 Then LstTables.Items.Add(strTable(i1))
                    Else
                        If iLogCnt = 1 Then LstTables.Items.Add(strTable(i1))
                    End If

                    If i1 Mod 5 = 0 Then Application.DoEvents() 'イベント発生
                Next

                LstTables.Sorted = True
                frmMDI.objStatusLabel.Text = ""
                Application.DoEvents() 'イベント発生
            End If

            ' Returns ok whenever the connection succeeded, even if the table list came back
            ' failed or the listing is empty. Only a non-empty listing enables a button.
            GetTableTrigger2ListBox = eRetCode.ok
            If LstTables.Items.Count > 0 Then
                If bolFindTrigger = False Then
                    CmdTriggerCreate.Enabled = True
                Else
                    CmdTriggerDel.Enabled = True
                End If
            End If
        End If

        mbolGetTableList = False '処理中(True:処理中）
        pEnabledCommandBoutton(Me, True, True, True)

    End Function

    ''' <summary>
    ''' Calls pODPCreateTableName2LogField for each name in LstCreate and logs each outcome.
    ''' Successful names are collected and removed from LstCreate afterwards, so failures stay
    ''' listed. It returns ok whenever the connection succeeded.
    ''' </summary>
    Private Function CreateField() As eRetCode
        CreateField = eRetCode.failed
        Dim i1 As Integer = 0
        Dim i2 As Integer = 0
        Dim strMsg1 As String = ""
        Dim strMsg2 As String = ""

        Dim infFd() As pinfFd = Nothing 'テーブルのフィールド定義


        Dim iLogCnt As Integer = 0
        Dim strTrigger As String = ""

        Dim strTable() As String 'テーブル名
        ' Starts at -1 so that the first success, after the increment, writes index 0 of the array
        ' that ReDim strTable(0) made. The second success grows the array to index 1, and so on.
        Dim iTableCnt As Integer = -1 'テーブル名の添字(0から始まるため-1)
        Dim bolHasMoreRecord As Boolean = False


        ReDim strTable(0)
        LstLog.Items.Clear()
        PanLog.Visible = True 'Log を出力する
        If LstLog.Enabled = True Then LstLog.Focus()

        mbolGetTableList = True '処理中(True:処理中）
        pEnabledCommandBoutton(Me, False, True, True)
        pRetVal = pOracleConnect(strMsg2)
        If pRetVal = eRetCode.failed Then
            MsgBox(strMsg2, MsgBoxStyle.Critical, "確認")
        Else
            mbolGetTableList = True '処理中(True:処理中）

            For i1 = 0 To LstCreate.Items.Count - 1
                iLogCnt = 0

                strTrigger = LstCreate.Items.Item(i1).ToString
                frmMDI.objStatusLabel.Text = strTrigger & " に追加中..."
                '対象のTable名のLogカラムを作成する
                pRetVal = pODPCreateTableName2LogField(pOraConn, "", strTrigger, strMsg2)
                If pRetVal = eRetCode.ok Then
                    iTableCnt += 1
                    ReDim Preserve strTable(iTableCnt)
                    strTable(iTableCnt) = strTrigger
                    strMsg1 = "○:正常終了しました." & strTrigger
                    pAddListBoxItem(strMsg1, LstLog, False, False, True, False, True, False, True)
                Else
                    strMsg1 = "×:作成失敗しました." & strTrigger
                    pAddListBoxItem(strMsg1, LstLog, False, False, True, False, False, False, True)
                    strMsg1 = vbTab & strMsg2
                    pAddListBoxItem(strMsg1, LstLog, False, False, False, False, True, True, True)
                    ' When the error text contains ORA-01013, a closing line is added to the log
                    ' noting that the record count seems large.
                    If InStr(UCase(strMsg2), "ORA-01013") > 0 Then
                        bolHasMoreRecord = True '2008.05.24
                    End If
                End If
                Application.DoEvents() 'イベント発生
            Next

            ' Names are removed after the loop, not inside it, because removing from LstCreate
            ' while i1 walks forward would shift the remaining indexes and skip items. If nothing
            ' succeeded, strTable(0) is still the empty string, and the iTableCnt test keeps it
            ' from being used.
            If iTableCnt > -1 Then
                '正常に処理されたTable名は,対象から削除する
                For i1 = 0 To UBound(strTable)
                    LstCreate.Items.Remove(strTable(i1))
                Next
            End If
            If bolHasMoreRecord = True Then
                strMsg1 = "!!レコード件数が多いようです."
                pAddListBoxItem(strMsg1, LstLog, False, False, True, False, False, False, True)
            End If

            LstTables.Sorted = True
            frmMDI.objStatusLabel.Text = ""
            Application.DoEvents() 'イベント発生
            CreateField = eRetCode.ok
        End If
        mbolGetTableList = False '処理中(True:処理中）

        pEnabledCommandBoutton(Me, True, True, True)

    End Function

    ''' <summary>
    ''' Walks LstCreate once. bolCreate True calls pCreateTableName2LogTrigger for each name, and
    ''' False calls pDeleteTableName2LogTrigger. Both branches log ○ or × and collect the successful
    ''' names for removal from LstCreate after the loop.
    ''' </summary>
    Private Function CreateDeleteTrigger(ByVal bolCreate As Boolean) As eRetCode
        CreateDeleteTrigger = eRetCode.failed
        Dim i1 As Integer = 0
        Dim i2 As Integer = 0
        Dim strMsg1 As String = ""
        Dim strMsg2 As String = ""

        Dim infFd() As pinfFd = Nothing 'テーブルのフィールド定義


        Dim iLogCnt As Integer = 0
        Dim strTrigger As String = ""

        Dim strTable() As String 'テーブル名
        Dim iTableCnt As Integer = -1 'テーブル名の添字(0から始まるため-1)


        ReDim strTable(0)
        LstLog.Items.Clear()
        ' BeginUpdate holds LstLog's repaint until EndUpdate at the end, so the log appears in one
        ' piece when the loop finishes.
        LstLog.BeginUpdate()

        PanLog.Visible = True 'Log を出力する

        mbolGetTableList = True '処理中(True:処理中）
        pEnabledCommandBoutton(Me, False, True, True)
        pRetVal = pOracleConnect(strMsg2)
        If pRetVal = eRetCode.failed Then
            MsgBox(strMsg2, MsgBoxStyle.Critical, "確認")
        Else
            mbolGetTableList = True '処理中(True:処理中）

            For i1 = 0 To LstCreate.Items.Count - 1
                iLogCnt = 0


                If bolCreate = True Then
                    strTrigger = LstCreate.Items.Item(i1).ToString
                    frmMDI.objStatusLabel.Text = strTrigger & " に追加中..."
                    '対象のTable名のLogトリガーを作成する
                    pRetVal = pCreateTableName2LogTrigger(pOraConn, "", strTrigger, strMsg2)
                    If pRetVal = eRetCode.ok Then
                        iTableCnt += 1
                        ReDim Preserve strTable(iTableCnt)
                        strTable(iTableCnt) = strTrigger
                        strMsg1 = "○:正常終了しました." & strTrigger
                        pAddListBoxItem(strMsg1, LstLog, False, False, True, False, True, False, True)
                    Else
                        strMsg1 = "×:作成失敗しました." & strTrigger
                        pAddListBoxItem(strMsg1, LstLog, False, False, True, False, False, False, True)
                        strMsg1 = vbTab & strMsg2
                        pAddListBoxItem(strMsg1, LstLog, False, False, False, False, True, True, True)
                    End If
                Else
                    'TriggerをDeleteする
                    strTrigger = LstCreate.Items.Item(i1).ToString
                    pRetVal = pDeleteTableName2LogTrigger(pOraConn, "", LstCreate.Items.Item(i1).ToString, strMsg2)
                    If pRetVal = eRetCode.ok Then
                        iTableCnt += 1
                        ReDim Preserve strTable(iTableCnt)
                        strTable(iTableCnt) = strTrigger
                        strMsg1 = "○:正常終了しました." & strTrigger
                        pAddListBoxItem(strMsg1, LstLog, False, False, True, False, True, False, True)
                    Else
                        strMsg1 = "×:作成失敗しました." & strTrigger
                        pAddListBoxItem(strMsg1, LstLog, False, False, True, False, False, False, True)
                        strMsg1 = vbTab & strMsg2
                        pAddListBoxItem(strMsg1, LstLog, False, False, False, False, True, True, True)
                    End If
                End If
                Application.DoEvents() 'イベント発生
            Next
            LstTables.Sorted = True

            ' Removal happens after the loop for the same reason as in CreateField; failed names
            ' remain for a retry.
            If iTableCnt > -1 Then
                '正常に処理されたTable名は,対象から削除する
                For i1 = 0 To UBound(strTable)
                    LstCreate.Items.Remove(strTable(i1))
                Next
            End If

            frmMDI.objStatusLabel.Text = ""
            Application.DoEvents() 'イベント発生
            CreateDeleteTrigger = eRetCode.ok
        End If

        mbolGetTableList = False '処理中(True:処理中）

        LstLog.EndUpdate()

        pEnabledCommandBoutton(Me, True, True, True)
    End Function


    ''' <summary>
    ''' Calls pODPDeleteTableName2LogField for each name in LstCreate, passing no owner. It follows
    ''' the same logging, ORA-01013 note and removal-after-loop pattern as CreateField.
    ''' </summary>
    Private Function DeleteLogField() As eRetCode
        DeleteLogField = eRetCode.failed
        Dim i1 As Integer = 0
        Dim i2 As Integer = 0
        Dim strMsg1 As String = ""
        Dim strMsg2 As String = ""

        Dim infFd() As pinfFd = Nothing 'テーブルのフィールド定義


        Dim iLogCnt As Integer = 0
        Dim strLogTable As String = ""

        Dim strTable() As String 'テーブル名
        Dim iTableCnt As Integer = -1 'テーブル名の添字(0から始まるため-1)
        Dim bolHasMoreRecord As Boolean = False


        ReDim strTable(0)
        LstLog.Items.Clear()
        PanLog.Visible = True 'Log を出力する
        If LstLog.Enabled = True Then LstLog.Focus()

        mbolGetTableList = True '処理中(True:処理中）
        pEnabledCommandBoutton(Me, False, True, True)
        pRetVal = pOracleConnect(strMsg2)
        If pRetVal = eRetCode.failed Then
            MsgBox(strMsg2, MsgBoxStyle.Critical, "確認")
        Else
            mbolGetTableList = True '処理中(True:処理中）

            For i1 = 0 To LstCreate.Items.Count - 1
                iLogCnt = 0

                strLogTable = LstCreate.Items.Item(i1).ToString
                frmMDI.objStatusLabel.Text = strLogTable & " の削除中..."
                '対象のTable名のLogカラムを削除する
                pRetVal = pODPDeleteTableName2LogField(pOraConn, strLogTable, strMsg2)
                If pRetVal = eRetCode.ok Then
                    iTableCnt += 1
                    ReDim Preserve strTable(iTableCnt)
                    strTable(iTableCnt) = strLogTable
                    strMsg1 = "○:正常終了しました." & strLogTable
                    pAddListBoxItem(strMsg1, LstLog, False, False, True, False, True, False, True)
                Else
                    strMsg1 = "×:削除失敗しました." & strLogTable
                    pAddListBoxItem(strMsg1, LstLog, False, False, True, False, False, False, True)
                    strMsg1 = vbTab & strMsg2
                    pAddListBoxItem(strMsg1, LstLog, False, False, False, False, True, True, True)
                    If InStr(UCase(strMsg2), "ORA-01013") > 0 Then
                        bolHasMoreRecord = True '2008.05.24
                    End If
                End If
                Application.DoEvents() 'イベント発生
            Next

            ' Only names whose deletion succeeded leave LstCreate; failed names remain for a
            ' retry.
            If iTableCnt > -1 Then
                '正常に処理されたTable名は,対象から削除する
                For i1 = 0 To UBound(strTable)
                    LstCreate.Items.Remove(strTable(i1))
                Next
            End If

            LstTables.Sorted = True
            frmMDI.objStatusLabel.Text = ""
            Application.DoEvents() 'イベント発生
            DeleteLogField = eRetCode.ok
        End If
        mbolGetTableList = False '処理中(True:処理中）

        pEnabledCommandBoutton(Me, True, True, True)

    End Function

    ''' <summary>
    ''' bolNotCreate True lists source tables without a LOG_ table, or without a history trigger
    ''' when bolChkTrigger is True. False lists tables whose LOG_ table (or history trigger) exists.
    ''' </summary>
    Private Function GetLogTable2ListBox(ByVal bolNotCreate As Boolean, Optional ByVal bolChkTrigger As Boolean = False) As eRetCode
        Dim strMsg2 As String = ""
        Dim strTable1() As String
        Dim strTable2() As String
        Dim i1 As Integer = 0
        Dim i2 As Integer = 0

        Dim strLog As String = ""
        Dim intTotalCnt1 As Integer = 0
        Dim intTotalCnt2 As Integer = 0
        Dim bolExistLogTable As Boolean = False
        Dim strTriggerName As String = ""
        Dim bolMyOwner As Boolean = False

        ReDim strTable1(0)
        ReDim strTable2(0)

        ' The log schema counts as the own schema when no owner is chosen or the combo text matches
        ' the login user, compared case-insensitively.
        If IsNull(CmbOwner.Text, True) OrElse UCase(CmbOwner.Text) = UCase(frmTables.TxtUser.Text) Then bolMyOwner = True

        LstTables.Items.Clear()
        LstCreate.Items.Clear()
        LstTables.BeginUpdate()
        mbolGetTableList = False '処理中(True:処理中）
        frmMDI.pPutStatusMessage("調査中です...", True, False, True)
        pEnabledCommandBoutton(Me, False, False, True)
        pRetVal = pOracleConnect(strMsg2)
        If pRetVal = eRetCode.failed Then
            MsgBox(strMsg2, MsgBoxStyle.Critical, "確認")
        Else
            mbolGetTableList = True '処理中(True:処理中）

            'Log格納先オーナーのテーブル名を取得する
            pRetVal = pODPOraGetTableList(pOraConn, strTable1, strMsg2, "")
            If pRetVal <> eRetCode.failed Then

                ' Without an owner, LOG_ names are looked up in the user's own list, so strTable2
                ' simply refers to strTable1. Otherwise the owner's table names are fetched.
                If IsNull(CmbOwner.Text, True) = True Then
                    strTable2 = strTable1
                Else
                    'オーナー指定がある場合は,そのオーナーのテーブル名もget
                    pRetVal = pODPOraGetTableList(pOraConn, strTable2, strMsg2, CmbOwner.Text)
                End If


                intTotalCnt1 = UBound(strTable1)
                intTotalCnt2 = UBound(strTable2)

                For i1 = 0 To intTotalCnt1 '単一のoracleユーザーでアクセスしている前提なので、画面(フォーム)に表示されている一覧を参照
                    frmMDI.objStatusLabel.Text = strTable1(i1) & " を調査中..."
                    If pStop = True Then Exit For
                    Application.DoEvents()

                    ' Example in the own schema with ORDERS, LOG_ORDERS and ITEMS, and
                    ' bolNotCreate True. LOG_ORDERS is skipped, ORDERS finds LOG_ORDERS and is
                    ' left out, and ITEMS is listed.
                    bolExistLogTable = False
                    ' In the own schema a name starting LOG_ is itself a log table and is skipped;
                    ' InStr returning 1 means the prefix is at position 1. With another owner
                    ' chosen, bolMyOwner is False and no table is skipped.
                    strLog = strTable1(i1)
                    '自分自身で作成したテーブルは、先頭が「LOG_」のものがログテーブル
                    If InStr(strLog, "LOG_") = 1 And bolMyOwner = True Then
                        'ログテーブル自身は対象外
                    Else
                        strLog = "LOG_" & strLog
                        'テーブル一覧に含まれているか？
                        For i2 = intTotalCnt2 To 0 Step -1
                            If strLog = strTable2(i2) Then bolExistLogTable = True : Exit For
                        Next
                        If bolChkTrigger = False Then
                            If bolNotCreate Then
                                'Logテーブルを作成してない分
                                If bolExistLogTable = False Then LstTables.Items.Add(strTable1(i1))
                            Else
                                If bolExistLogTable = True Then LstTables.Items.Add(strTable1(i1))
                            End If
                        Else
                            'Triggerの存在チェック
                            If bolNotCreate Then
                                pRetVal = pODPChkHisLogTrigger(pOraConn, "", strTable1(i1), strMsg2)
                                If pRetVal = eRetCode.failed Then LstTables.Items.Add(strTable1(i1)) '2008.10.26
                            Else
                                pRetVal = pODPChkHisLogTrigger(pOraConn, "", strTable1(i1), strMsg2)
                                If pRetVal = eRetCode.ok Then LstTables.Items.Add(strTable1(i1))
                            End If
                        End If
                    End If
                    If i1 Mod 5 = 0 Then Application.DoEvents() 'イベント発生
                Next
            End If
        End If

        ' The buttons are enabled after the scan whatever its outcome, including a failed
        ' connection. The history trigger listing enables CmdCreateHisTrigger only in its
        ' not-created mode.
        pEnabledCommandBoutton(Me, True, True, True)

        If bolChkTrigger = False Then
            If bolNotCreate = True Then
                CmdCreateHisTable.Enabled = True
            Else
                CmdDropHisTable.Enabled = True
            End If
        Else
            If bolNotCreate = True Then
                CmdCreateHisTrigger.Enabled = True
            End If

        End If


        frmMDI.pPutStatusMessage("", False, False, False)
        frmMDI.objStatusLabel.Text = ""
        LstTables.EndUpdate()
        mbolGetTableList = False '処理中(True:処理中）

    End Function

    '----------------------------------------------------------------------------------------------------
    '  機能     : ログ・テーブルの作成(他ユーザーの作成も実施する)
    '  返却値   : 成功 = pcOK  , 失敗 = failed
    '----------------------------------------------------------------------------------------------------
    Private Function CreateLogTable() As eRetCode
        CreateLogTable = eRetCode.failed '作成失敗を初期設定
        Dim i1 As Integer = 0
        Dim i2 As Integer = 0
        Dim strMsg1 As String = ""
        Dim strMsg2 As String = ""

        Dim infFd() As pinfFd = Nothing 'テーブルのフィールド定義

        Dim strLTable As String = ""
        Dim strLogTable As String = ""
        'SelectしたTable名を->"LOG_"となる
        Dim ExeSql As String = ""
        Dim strTable() As String 'テーブル名
        Dim iTableCnt As Integer = -1 'テーブル名の添字(0から始まるため-1)
        Dim strLogTableAll() As String 'ログテーブル名
        Dim iLogTableCntAll As Integer = -1 'ログテーブル名の添字(0から始まるため-1)


        Dim strOwner As String = ""
        Dim strOwner2 As String = ""
        ReDim infFd(0)
        ReDim strTable(0)
        ReDim strLogTableAll(0)
        ' strOwner carries a trailing dot for prefixing names in the DDL text, for example
        ' HIST.LOG_ORDERS. strOwner2 is the bare name passed to pODPCreateTableName2LogField. Both
        ' are empty when no owner is chosen.
        If IsNull(CmbOwner.Text, True) = True Then
            strOwner = ""
            strOwner2 = ""
        Else
            strOwner = CmbOwner.Text & "."
            strOwner2 = CmbOwner.Text
        End If
        For i1 = 0 To LstCreate.Items.Count - 1
            ' Selecting each item shows the user which table is being processed.
            LstCreate.SelectedIndex = i1
            strLTable = LstCreate.Items.Item(i1).ToString
            strLogTable = "LOG_" & strLTable

            frmMDI.pPutStatusMessage(strLTable & "処理中です...", False, False, True)
            If pStop = True Then Exit For

            '項目取得
            pRetVal = pODPGetTableName2ColumnInfo(pOraConn, "", strLTable, infFd, strMsg2)
            'DDL実行
            If pRetVal = eRetCode.ok Then
                'テーブル作成SQL 作成
                ExeSql = "CREATE TABLE " & strOwner & strLogTable & vbCrLf
                ExeSql = ExeSql & " ( " & vbCrLf

                ' Builds one column line per field. The first line is prefixed with spaces and
                ' every later line with a comma, so the list has no trailing comma.
                For i2 = 0 To UBound(infFd)
                    If i2 = 0 Then
                        ExeSql = ExeSql & "  "
                    Else
                        ExeSql = ExeSql & ", "
                    End If
                    ExeSql = ExeSql & " " & infFd(i2).FieldName

                    ' Type text is upper-cased only for the match; the original Type text is
                    ' written. For example, VARCHAR2 with LenAll 20 gives VARCHAR2(20); NUMBER
                    ' with LenAll 10 and LenDecimal 2 gives NUMBER(10,2); NUMBER with LenDecimal 0
                    ' gives NUMBER(10); DATE is written bare.
                    Select Case UCase(infFd(i2).Type)
                        Case "CHAR", "VARCHAR2", "NVARCHAR2"
                            '長さはCharのバイト数
                            ExeSql = ExeSql & " " & infFd(i2).Type & "(" & infFd(i2).LenAll & ") "
                        Case "NUMBER"
                            '整数部、小数点以下桁を考慮
                            If infFd(i2).LenDecimal = 0 Then
                                '長さは全体の桁数
                                ExeSql = ExeSql & " " & infFd(i2).Type & "(" & infFd(i2).LenAll & ") "
                            Else
                                '長さは全体の桁数、小数点以下の桁数
                                ExeSql = ExeSql & " " & infFd(i2).Type & "(" & infFd(i2).LenAll & "," & infFd(i2).LenDecimal & ") "
                            End If
                        Case Else
                            ExeSql = ExeSql & " " & infFd(i2).Type
                    End Select

                    ' Every column is declared NULL, so the log copy keeps the source types but
                    ' not their NOT NULL rules.
                    ExeSql = ExeSql & " NULL " & vbCrLf
                Next 'Fieldの数繰り返す

                ExeSql = ExeSql & " ) " & vbCrLf
            End If 'pODPGetTableName2ColumnInfo 終わり（項目取得の後）

            'テーブルを作成する
            pRetVal = pODPExecSql2DDL(ExeSql, pOraConn, 0, strMsg2, True, False, 0)
            If pRetVal = eRetCode.failed Then
                'テーブル作成エラー
                strMsg1 = "×:作成失敗しました." & strLTable
                pAddListBoxItem(strMsg1, LstLog, False, False, True, False, False, False, True)
                strMsg1 = vbTab & strMsg2
                pAddListBoxItem(strMsg1, LstLog, False, False, False, False, True, True, True)
                '次のLog作成先
            Else
                ' Two lists are kept. strTable holds the source names to remove from LstCreate,
                ' and strLogTableAll holds the LOG_ names to grant on later.
                iTableCnt += 1
                ReDim Preserve strTable(iTableCnt)
                strTable(iTableCnt) = strLTable

                iLogTableCntAll += 1
                ReDim Preserve strLogTableAll(iLogTableCntAll)
                strLogTableAll(iLogTableCntAll) = strLogTable

                strMsg1 = "○:正常終了しました." & strLTable
                pAddListBoxItem(strMsg1, LstLog, False, False, True, False, True, False, True)
                'LOG_テーブルの項目を追加
                pRetVal = pODPCreateTableName2LogField(pOraConn, strOwner2, strLogTable, strMsg2)
                If pRetVal = eRetCode.failed Then
                    strMsg1 = "×:作成失敗しました." & strLogTable
                    pAddListBoxItem(strMsg1, LstLog, False, False, True, False, False, False, True)
                    strMsg1 = vbTab & strMsg2
                    pAddListBoxItem(strMsg1, LstLog, False, False, False, False, True, True, True)
                End If

            End If
        Next
        LstTables.Sorted = True
        If iTableCnt > -1 Then
            '正常に処理されたTable名は,対象から削除する
            For i1 = 0 To UBound(strTable)
                LstCreate.Items.Remove(strTable(i1))
            Next
        End If

        ' For another owner, the login connects as that owner and grants SELECT, INSERT, UPDATE
        ' and DELETE to pUser on each LOG_ table. The unqualified names resolve in the owner's own
        ' schema.
        If IsNull(CmbOwner.Text, True) = False Then
            '実行ユーザーがCreateUser以外の場合
            Dim LogTablConn As OracleConnection = Nothing
            strMsg2 = "他ユーザーにログテーブルを作成した場合は、"
            strMsg2 = strMsg2 & vbCrLf & "Select/Insert/Update/Delete権限が必要となります."
            strMsg2 = strMsg2 & vbCrLf & "権限付与を実施します."
            MsgBox(strMsg2, MsgBoxStyle.Information, "確認")

            LogTablConn = New OracleConnection
            pRetVal = pODPOraConnect(CmbOwner.Text, TxtPassWord.Text, pDataSource, pSysDba, LogTablConn, strMsg2)
            If pRetVal = eRetCode.ok Then
                For i1 = 0 To UBound(strLogTableAll)
                    '▲select,insert,update,deleteの使用権限を与える
                    ExeSql = "grant select,insert,update,delete on " & strLogTableAll(i1) & " to " & pUser
                    ' The function's result is set only here, so it reflects the last grant.
                    ' Without an owner it keeps the initial failed.
                    CreateLogTable = pODPExecSql2DDL(ExeSql, LogTablConn, 0, strMsg2, False, False, 0)

                    If CreateLogTable = eRetCode.failed Then
                        '権限付与に失敗
                        strMsg1 = "×:権限付与に失敗しました." & strLogTableAll(i1)
                        pAddListBoxItem(strMsg1, LstLog, False, False, True, False, True, False, True)
                    Else
                        '権限付与成功
                        strMsg1 = "○:権限付与正常終了しました." & strLogTableAll(i1)
                        pAddListBoxItem(strMsg1, LstLog, False, False, True, False, True, False, True)
                    End If
                Next
                pODPOraDisConnect(LogTablConn, strMsg2)
            End If
        End If 'IsNull(CmbOwner.Text, True) 終わり 「他ユーザー作成」


        frmMDI.pPutStatusMessage("", False, False, False)
        PanLog.Visible = True
        Application.DoEvents() 'イベント発生
    End Function
    '----------------------------------------------------------------------------------------------------
    '  機能     : 他ユーザー一覧 表 の生成
    '----------------------------------------------------------------------------------------------------
    Private Sub SetCmbBox()

        ' The blank first item stands for no owner, meaning the user's own schema. If the user
        ' list cannot be read, the combo is disabled and keeps only that item.
        Dim strMsg1 As String = ""
        Dim strUser() As String
        Dim i1 As Integer = 0
        ReDim strUser(0)
        CmbOwner.Items.Clear()
        CmbOwner.Items.Add("")
        'Oracleに接続しているユーザー一覧
        pRetVal = pODPGetUserName(pOraConn, strUser, strMsg1, False)
        If pRetVal = eRetCode.failed Then
            CmbOwner.Enabled = False
            Exit Sub
        End If

        For i1 = 0 To UBound(strUser)
            'Set
            CmbOwner.Items.Add(strUser(i1))
        Next i1
    End Sub

    '----------------------------------------------------------------------------------------------------
    '  機能     : 履歴トリガーの作成 'Ver0.10.01
    '  返却値   : 成功 = pcOK  , 失敗 = failed
    '  内容     : 履歴トリガーを作成する
    '----------------------------------------------------------------------------------------------------
    Private Function CreateLogHisTrigger(ByVal bolCreate As Boolean) As eRetCode
        ' Calls pODPCreateLogHisTrigger for each name in LstCreate with the trimmed owner and logs
        ' each outcome directly to LstLog.
        Dim i1 As Integer = 0
        Dim strOwner As String = ""
        Dim strMsg2 As String = ""
        Dim strSQL As String

        Dim strTable() As String 'テーブル名
        Dim iTableCnt As Integer = -1 'テーブル名の添字(0から始まるため-1)
        Dim bolHasMoreRecord As Boolean = False

        ReDim strTable(0)
        LstLog.Items.Clear()

        mbolGetTableList = False '処理中(True:処理中）
        frmMDI.pPutStatusMessage("Triggerを作成中です...", True, False, True)
        pEnabledCommandBoutton(Me, False, False, True)

        If IsNull(CmbOwner.Text, True) = True Then
            strOwner = ""
        Else
            ' The owner is trimmed here but used untrimmed elsewhere, such as in CreateLogTable's
            ' prefixes.
            strOwner = Trim(CmbOwner.Text)
        End If

        For i1 = 0 To LstCreate.Items.Count - 1
            LstCreate.SelectedIndex = i1
            frmMDI.pPutStatusMessage(LstCreate.Items.Item(i1).ToString & " を処理中です...", False, False, False)
            'Create Trigger
            pRetVal = pODPCreateLogHisTrigger(pOraConn, strOwner, LstCreate.Items.Item(i1).ToString, strMsg2)
            If pRetVal = eRetCode.failed Then
                LstLog.Items.Add("×:作成失敗しました." & LstCreate.Items.Item(i1).ToString)
                LstLog.Items.Add(vbTab & strMsg2)
            Else
                LstLog.Items.Add(LstCreate.Items.Item(i1).ToString & " を作成ました.")
            End If
        Next

        ' With bolCreate True, the whole list is cleared, whatever failed. A query on USER_ERRORS
        ' for TRIGGER rows is then opened so that compile errors can be read. Its first line is an
        ' SQL comment holding the USER_TRIGGERS query.
        If bolCreate = True Then
            LstCreate.Items.Clear()
            CmdCreateHisTrigger.Enabled = True
            strSQL = "--Select * From USER_TRIGGERS " & vbCrLf
            strSQL = strSQL & "Select * From USER_ERRORS "
            strSQL = strSQL & " Where TYPE = 'TRIGGER' "

            pOpenSQLWindows(strSQL, Me, "USER_ERRORS", frmMDI.objMenuOptionSQLWindow.Checked, True, False, False, "")
        End If

        frmMDI.pPutStatusMessage("", False, False, False)
        PanLog.Visible = True
        ' The button ends disabled, so a new history trigger listing is needed before another run.
        CmdCreateHisTrigger.Enabled = False
        pEnabledCommandBoutton(Me, True, True, True)

    End Function

    Private Sub CmdCloseLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCloseLog.Click
        PanLog.Visible = False
    End Sub

End Class
