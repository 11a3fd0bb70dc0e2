' Serves as the main MDI window of an Oracle tool. It hosts the table, object, info, history and
' DDL child forms, routes menu and toolbar clicks to them, and keeps a bookmark list whose entries
' are pasted into the active SQL window. Load restores the saved layout and allocates a 60-slot
' history before the first sample of memory, swap, CPU and disk figures. Each later sample, from
' the timer or the buttons, shifts that history and redraws a line graph. Actions run under the
' mStartTrn or mbolEvents guard and report progress through pPutStatusMessage, whose DoEvents lets
' other events run meanwhile. Closing saves logon, bookmark, history and window settings, then
' closes every other form.
Imports Oracle.ManagedDataAccess.Client

Public Class frmMDI
    ''' <summary>BookMark の読込(eOraConnect = eGetSave.eGet)/保存(eNONE = eGetSave.eSave). pGetSaveBookMark へ渡す.</summary>
    Public Enum eGetSaveBookMark
        eOraConnect = basComm.eGetSave.eGet
        eNONE = basComm.eGetSave.eSave
    End Enum
    ''' <summary>
    ''' Holds the last MsgBox answer from the exit and delete-all confirmations, which is then
    ''' compared against MsgBoxResult.Yes.
    ''' </summary>
    Private mRetval As Integer = 0
    ''' <summary>
    ''' Set by a mouse click on LstBookMark and cleared once a selected bookmark has been copied
    ''' into the SQL window.
    ''' </summary>
    Private mClicklstBookMark As Boolean = False
    ''' <summary>
    ''' Text of the last bookmark item whose selection was handled; Load resets it to empty.
    ''' </summary>
    Private mPrevLstBookMarkSelectItem As String = ""
    ''' <summary>
    ''' Re-entry guard for toolbar and menu actions. Each handler returns at once while it is True
    ''' and sets it around its own call, so clicks that DoEvents processes during a running action
    ''' are ignored.
    ''' </summary>
    Private mStartTrn As Boolean = False
    ''' <summary>
    ''' One-shot flag so the Shown work, filling the font list, happens only the first time.
    ''' </summary>
    Private mActiveForm As Boolean = False
    ''' <summary>
    ''' Shared guard for LstBookMark_SelectedIndexChanged and the table-analyze menu. While either
    ''' one runs, the other handler and nested selection events return without doing any work.
    ''' </summary>
    Private mbolEvents As Boolean = False
    'パフォーマンス
    Private minfCPU As System.Diagnostics.PerformanceCounter = Nothing
    Private minfDisk As System.Diagnostics.PerformanceCounter = Nothing
    Private mbolinfCpu As Boolean = False
    Private mbolinfDisk As Boolean = False
    ''' <summary>
    ''' When True, clearing the status message leaves the status colours, the overlay label and
    ''' basOracleTool.pStop as they are.
    ''' </summary>
    Public pDisEnabledMessage As Boolean = False
    'Memory
    Private minfMem As minfMemHistory
    Public Structure minfMemHistory
        ''' <summary>
        ''' Index of the newest sample, or -1 when no sample has been taken yet.
        ''' </summary>
        Dim intCount As Integer
        ''' <summary>
        ''' Highest usable index. Load sets it to 59, and because a VB upper bound is inclusive each
        ''' ReDim gives 60 slots.
        ''' </summary>
        Dim intMaxCount As Integer
        Dim infMem() As minfMemory
        Dim infSwap() As minfMemory
        ''' <summary>
        ''' These hold whole numbers, because SetMemoryDiskInfo rounds the percentages with CInt
        ''' before storing them.
        ''' </summary>
        Dim intCpuBusy() As Double
        Dim intDiskBusy() As Double
    End Structure
    Structure minfMemory
        ''' <summary>
        ''' Both fields hold bytes, as read from My.Computer.Info.
        ''' </summary>
        Dim dblFree As Double
        Dim dblMax As Double
    End Structure

    ''' <summary>
    ''' Runs the shutdown sequence once, since ApplicationClosed sets pAppCloseing before
    ''' Application.Exit is called. Other forms are saved and closed before this form's own position
    ''' and its .extend.ini menu state are written. Any exception is swallowed, so the window still
    ''' closes.
    ''' </summary>
    Private Sub frmMDI_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Application.Exit raises this again (Mono has no re-entry guard): only the first pass runs.
        If basOracleTool.pAppCloseing Then Exit Sub
        Try
            '終了処理
            ApplicationClosed()
            ' Uses the same flag pattern as the restore call in Load, so the same properties are
            ' written that were read.
            basCommForm.pGetSaveFormSetting(basComm.eGetSave.eSave, Me, True, False, True, False, False, False, False, False)
            GetSaveFormSetting(basComm.eGetSave.eSave)
            Application.Exit()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Restores the saved layout first, then wires the fixed child forms to this MDI parent and
    ''' shows them in a set order. The history arrays and the graph bitmap must exist before
    ''' GetPcInfo runs, because SetMemoryDiskInfo writes into the arrays and PutGraph draws into
    ''' PicG.Image.
    ''' </summary>
    Private Sub frmMDI_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '自フォーム復元
        basCommForm.pGetSaveFormSetting(basComm.eGetSave.eGet, Me, True, False, True, False, False, False, False, False)
        GetSaveFormSetting(basComm.eGetSave.eGet)


        PanBookMark.Visible = False
        lblMessage.Visible = False
        objProgressBar.Visible = False
        frmTables.MdiParent = Me : frmTableInfo.MdiParent = Me : frmOracleInfo.MdiParent = Me : frmObject.MdiParent = Me : frmSQLHistory.MdiParent = Me : frmDDL.MdiParent = Me
        ' frmSQLHistory is shown and then hidden, and frmDDL is only hidden, so both exist as
        ' children without appearing. frmTableInfo's close button is hidden here.
        frmOracleInfo.Show() : frmObject.Show() : frmTableInfo.Show() : frmTableInfo.CmdClose.Visible = False : frmTables.Show() : frmSQLHistory.Show() : frmSQLHistory.Visible = False : frmDDL.Visible = False
        ' Stores the captions of frmObject and frmOracleInfo in shared module fields for use
        ' outside this form.
        basOracleTool.pFormObject = frmObject.Text : basOracleTool.pFormOracleInfo = frmOracleInfo.Text
        Me.Text = basOracleTool.pAppTitle
        ' Registers the frmOracleInfo caption in the window list on frmTables, the same list that
        ' new SQL windows are added to.
        basCommForm.pAddListBoxItem(frmOracleInfo.Text, frmTables.LstWindow, True, False, True, False, False, False, True)
        mPrevLstBookMarkSelectItem = ""

        '(パフォーマンス)
        PanPCInfo.Visible = False
        ' A maximum of 59 with a count of -1 means 60 slots and no sample yet; the first
        ' SetMemoryDiskInfo call raises the count to 0.
        minfMem.intMaxCount = 59 : minfMem.intCount = -1
        ReDim minfMem.infMem(minfMem.intMaxCount)
        ReDim minfMem.infSwap(minfMem.intMaxCount)
        ReDim minfMem.intCpuBusy(minfMem.intMaxCount)
        ReDim minfMem.intDiskBusy(minfMem.intMaxCount)

        ' PutGraph draws into this bitmap through Graphics.FromImage, so it must be created at the
        ' picture box's current size before any sample is plotted.
        PicG.Image = New Bitmap(PicG.Width, PicG.Height)
        basOracleTool.pChkKeyBmp(PicKey)
        '(--END: パフォーマンス)

        Call GetPcInfo()


    End Sub

    ''' <summary>
    ''' Keeps the PC-info panel at the right edge, leaving a gap equal to the toolbar height. A
    ''' client width of 1000, a panel width of 300 and a toolbar height of 25 give Left 675.
    ''' </summary>
    Private Sub frmMDI_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        Dim whClient As basCommForm.pinfWH = basCommForm.pGetFormClientSize(Me)
        PanPCInfo.Left = whClient.w - PanPCInfo.Width - ToolStrip.Height
    End Sub

    ''' <summary>
    ''' Shown can fire more than once; mActiveForm makes sure the font list is filled only once.
    ''' </summary>
    Private Sub frmMDI_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If mActiveForm Then
            Exit Sub
        Else
            mActiveForm = True
        End If

        SetFontName()
    End Sub

    Private Sub CmdCloseBookMark_Click(sender As System.Object, e As System.EventArgs) Handles CmdCloseBookMark.Click
        PanBookMark.Visible = False
    End Sub

    Private Sub LstBookMark_Click(sender As Object, e As System.EventArgs) Handles LstBookMark.Click
        mClicklstBookMark = True
    End Sub

    ''' <summary>
    ''' Copies a bookmark into the active SQL window. The first two tab-separated fields become '--'
    ''' comment lines, and the third has its line-break and tab markers restored. For example,
    ''' 'A&lt;tab&gt;B&lt;tab&gt;SELECT 1&lt;CRLF&gt;FROM DUAL' gives four lines: --A, --B, SELECT
    ''' 1, FROM DUAL. mbolEvents is set during the copy, so selection changes raised meanwhile are
    ''' ignored.
    ''' </summary>
    Private Sub LstBookMark_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles LstBookMark.SelectedIndexChanged
        Dim strBuff() As String
        Dim strText As String = ""

        If mbolEvents Then Exit Sub
        If LstBookMark.Visible Then
        Else
            Exit Sub
        End If
        If LstBookMark.Items.Count = 0 Then
            Exit Sub
        End If

        If LstBookMark.SelectedIndex = -1 Then
            Exit Sub
        End If

        mbolEvents = True

        strBuff = Split(LstBookMark.SelectedItem.ToString, vbTab)
        ' Items with fewer or more than three fields are not copied, but they are still recorded
        ' as the last selected item below.
        If UBound(strBuff) = 2 Then
            strText = Replace(strBuff(2), "<CRLF>", vbLf)
            ' Lower-case '<crlf>' markers are converted too, while '<TAB>' is matched only in
            ' upper case.
            strText = Replace(strText, "<CRLF>".ToLower, vbLf)
            strText = Replace(strText, "<TAB>", vbTab)

            ' Any failure while writing to the active SQL window is ignored, and the bookmark
            ' selection stays as it is.
            Try
                pfrmActiveSQLWindow.TxtSQL.Text = "--" & strBuff(0) & vbLf & "--" & strBuff(1) & vbLf & strText
                If mClicklstBookMark Then
                    mClicklstBookMark = False
                End If
            Catch ex As Exception

            End Try
        End If

        mPrevLstBookMarkSelectItem = LstBookMark.SelectedItem.ToString
        mbolEvents = False

    End Sub

    ''' <summary>
    ''' Only asks for confirmation; the shutdown work happens in frmMDI_FormClosing, which
    ''' Application.Exit raises.
    ''' </summary>
    Private Sub objMenuFileEnd_Click(sender As System.Object, e As System.EventArgs) Handles objMenuFileEnd.Click
        Dim msg As String

        msg = "アプリを終了します."
        mRetval = MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")
        If mRetval = MsgBoxResult.Yes Then
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Opens a new settings window as an MDI child on each click. If it would extend past the MDI
    ''' client area it is moved to the edge: with a display width of 800, Left 500 and width 400,
    ''' 900 &gt; 800, so Left becomes 0.
    ''' </summary>
    Private Sub objMenuOptionSetting_Click(sender As System.Object, e As System.EventArgs) Handles objMenuOptionSetting.Click
        Dim frm As frmSetting

        frm = New frmSetting
        frm.MdiParent = Me : frm.TopMost = True : frm.Show()
        If frm.Left + frm.Width > Me.DisplayRectangle.Width Then frm.Left = 0
        If frm.Top + frm.Height > Me.DisplayRectangle.Height Then frm.Top = 0
        frm.Focus()
    End Sub

    ''' <summary>
    ''' Removal is by value, so when two bookmarks hold identical text the ListBox removes the first
    ''' matching entry. The change is written out when pSaveLogonSetting saves the list on close.
    ''' </summary>
    Private Sub objMenuDel_Click(sender As System.Object, e As System.EventArgs) Handles objMenuDel.Click
        If LstBookMark.Items.Count = 0 Then
            Exit Sub
        End If

        If LstBookMark.SelectedIndex = -1 Then
            Exit Sub
        End If

        LstBookMark.Items.Remove(LstBookMark.SelectedItem.ToString)


    End Sub

    ''' <summary>
    ''' Clears the in-memory list only after confirmation; pSaveLogonSetting writes the emptied list
    ''' out on close.
    ''' </summary>
    Private Sub objMenuDelAll_Click(sender As System.Object, e As System.EventArgs) Handles objMenuDelAll.Click
        Dim msg As String

        If LstBookMark.Items.Count = 0 Then
            Exit Sub
        End If

        msg = "SQLブックマークを全て削除します."
        mRetval = MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")
        If mRetval = MsgBoxResult.Yes Then
            LstBookMark.Items.Clear()
        End If
    End Sub

    Private Sub objMenuOptionAddField_Click(sender As System.Object, e As System.EventArgs) Handles objMenuOptionAddField.Click
        ' Uses the frmAddField default instance, so repeated clicks bring the same window forward
        ' instead of creating another.
        frmAddField.MdiParent = Me : frmAddField.Show() : frmAddField.Focus()
    End Sub

    ''' <summary>
    ''' Delegates entirely to frmTables.pCmdSQL_Click, passing the toolbar's sender and event
    ''' arguments through.
    ''' </summary>
    Public Sub objToolStripSQL_Click(sender As System.Object, e As System.EventArgs) Handles objToolStripSQL.Click
        frmTables.pCmdSQL_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Setting the default instance to Nothing after the modal dialog closes means the next click
    ''' builds a new About box.
    ''' </summary>
    Private Sub objMenuAbout_Click(sender As System.Object, e As System.EventArgs) Handles objMenuAbout.Click
        frmAboutBox.ShowDialog() : frmAboutBox = Nothing
    End Sub

    ''' <summary>
    ''' Asks for confirmation before checking mStartTrn, so the question can appear while another
    ''' action is running. Answering No, or finding the guard set, ends the handler without work.
    ''' </summary>
    Private Sub objMenuOptionIndexMonOn_Click(sender As System.Object, e As System.EventArgs) Handles objMenuOptionIndexMonOn.Click
        Dim msg As String

        msg = "インデックス使用監視を設定します."
        basComm.pRetMsgBox = MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")
        If basComm.pRetMsgBox = MsgBoxResult.No Then Exit Sub

        If mStartTrn Then Exit Sub

        mStartTrn = True
        SetIndexMonitor(True)
        mStartTrn = False
    End Sub

    Private Sub objMenuOptionIndexMonOff_Click(sender As System.Object, e As System.EventArgs) Handles objMenuOptionIndexMonOff.Click
        Dim msg As String

        msg = "インデックス使用監視を解除します."
        basComm.pRetMsgBox = MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")
        If basComm.pRetMsgBox = MsgBoxResult.No Then Exit Sub

        If mStartTrn Then Exit Sub

        mStartTrn = True
        SetIndexMonitor(False)
        mStartTrn = False
    End Sub

    Private Sub objMenuOptionTableSpaceMove_Click(sender As System.Object, e As System.EventArgs) Handles objMenuOptionTableSpaceMove.Click
        ' Creates a new instance on each click, unlike the default-instance frmAddField.
        Dim frm = New frmTableSpaceChange

        frm.MdiParent = Me : frm.Show() : frm.Focus()

    End Sub

    ''' <summary>
    ''' Each object button follows one pattern: return if mStartTrn is set, set it, send a fixed
    ''' basOracleTool message key to frmObject, then clear it.
    ''' </summary>
    Private Sub objToolIndex_Click(sender As System.Object, e As System.EventArgs) Handles objToolIndex.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_INDEX)
        mStartTrn = False
    End Sub

    Private Sub objToolProcedure_Click(sender As System.Object, e As System.EventArgs) Handles objToolProcedure.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_PROCEDURE)
        mStartTrn = False
    End Sub

    Private Sub objToolFunction_Click(sender As System.Object, e As System.EventArgs) Handles objToolFunction.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_FUNCTION)
        mStartTrn = False
    End Sub

    Private Sub objToolPackage_Click(sender As System.Object, e As System.EventArgs) Handles objToolPackage.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_PACKAGE)
        mStartTrn = False
    End Sub

    Private Sub objToolTrigger_Click(sender As System.Object, e As System.EventArgs) Handles objToolTrigger.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_TRIGGER)
        mStartTrn = False
    End Sub

    Private Sub objToolSynonym_Click(sender As System.Object, e As System.EventArgs) Handles objToolSynonym.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_SYNONYM)
        mStartTrn = False
    End Sub

    Private Sub objToolSnapshot_Click(sender As System.Object, e As System.EventArgs) Handles objToolSnapshot.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_SNAPSHOT)
        mStartTrn = False
    End Sub

    Private Sub objToolDataBaseLink_Click(sender As System.Object, e As System.EventArgs) Handles objToolDataBaseLink.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_DATABASELINK)
        mStartTrn = False
    End Sub

    Private Sub objToolErrors_Click(sender As System.Object, e As System.EventArgs) Handles objToolErrors.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_ERRORS)
        mStartTrn = False
    End Sub

    Private Sub objToolLock_Click(sender As System.Object, e As System.EventArgs) Handles objToolLock.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_LOCK)
        mStartTrn = False
    End Sub

    Private Sub objToolSession_Click(sender As System.Object, e As System.EventArgs) Handles objToolSession.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_SESSION)
        mStartTrn = False
    End Sub

    Private Sub objToolAll_Click(sender As System.Object, e As System.EventArgs) Handles objToolAll.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_ALL)
        mStartTrn = False
    End Sub

    Private Sub objToolTables_Click(sender As System.Object, e As System.EventArgs) Handles objToolTables.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_TABLES)
        mStartTrn = False
    End Sub


    Private Sub objToolGrants_Click(sender As System.Object, e As System.EventArgs) Handles objToolGrants.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_GRANTS)
        mStartTrn = False
    End Sub

    ''' <summary>
    ''' Unlike the buttons above, this passes the menu item's Tag as the key, and the Object value
    ''' is converted to String for the call.
    ''' </summary>
    Private Sub objToolSeq_Click(sender As System.Object, e As System.EventArgs) Handles objToolSeq.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolSeq.Tag)
        mStartTrn = False
    End Sub

    Private Sub objFileMenuHelp_Click(sender As System.Object, e As System.EventArgs) Handles objFileMenuHelp.Click
        MsgBox("工事中です...", MsgBoxStyle.Information, "確認")
    End Sub

    Private Sub objToolHelp_Click(sender As System.Object, e As System.EventArgs) Handles objToolHelp.Click
        MsgBox("工事中です...", MsgBoxStyle.Information, "確認")
    End Sub

    ''' <summary>
    ''' Uses mbolEvents rather than mStartTrn, so bookmark selection handling is also blocked while
    ''' the analyze script is built.
    ''' </summary>
    Private Sub objMenuOptionTableInfo_Click(sender As System.Object, e As System.EventArgs) Handles objMenuOptionTableInfo.Click
        If mbolEvents Then Exit Sub
        mbolEvents = True
        PutTableInfo2Analyze()
        mbolEvents = False
    End Sub


    Private Sub objToolUsers_Click(sender As System.Object, e As System.EventArgs) Handles objToolUsers.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(basOracleTool.pMSG_USERS)
        mStartTrn = False
    End Sub

    ''' <summary>
    ''' Each of the "Other" menu items passes its own Tag value to frmObject under the same
    ''' mStartTrn guard.
    ''' </summary>
    Private Sub objToolOtherSGA_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherSGA.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherSGA.Tag)
        mStartTrn = False
    End Sub


    Private Sub objToolOtherTableSpaceFree_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherTableSpaceFree.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherTableSpaceFree.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherverion_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherverion.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherverion.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherCommit_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherCommit.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherCommit.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherDataDic_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherDataDic.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherDataDic.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherLibray_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherLibray.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherLibray.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherObjectUsed_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherObjectUsed.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherObjectUsed.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherRollBackHit_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherRollBackHit.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherRollBackHit.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherRollBackZou_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherRollBackZou.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherRollBackZou.Tag)
        mStartTrn = False
    End Sub


    Private Sub objToolOtherRollStat_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherRollStat.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherRollStat.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherSession_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherSession.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherSession.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherSQLDisk_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherSQLDisk.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherSQLDisk.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherTableIndex_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherTableIndex.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherTableIndex.Tag)
        mStartTrn = False

    End Sub

    ''' <summary>
    ''' Uses the same placement rule as the settings window: the form moves to 0 on any axis where
    ''' it would overrun the MDI client area.
    ''' </summary>
    Private Sub objMenuOptionSource_Click(sender As System.Object, e As System.EventArgs) Handles objMenuOptionSource.Click
        Dim frm As frmSourcePut

        frm = New frmSourcePut
        frm.MdiParent = Me : frm.TopMost = True : frm.Show()
        If frm.Left + frm.Width > Me.DisplayRectangle.Width Then frm.Left = 0
        If frm.Top + frm.Height > Me.DisplayRectangle.Height Then frm.Top = 0
        frm.Focus()

    End Sub

    ''' <summary>
    ''' Not made an MDI child. It starts at this window's screen position and is then checked
    ''' against the MDI display rectangle, moving to 0 on any axis where it would overrun.
    ''' </summary>
    Private Sub objMenuOptionDDLFile_Click(sender As System.Object, e As System.EventArgs) Handles objMenuOptionDDLFile.Click
        Dim frm As frmDDLFile

        frm = New frmDDLFile
        frm.TopMost = True : frm.Left = Me.Left : frm.Top = Me.Top : frm.Show()
        If frm.Left + frm.Width > Me.DisplayRectangle.Width Then frm.Left = 0
        If frm.Top + frm.Height > Me.DisplayRectangle.Height Then frm.Top = 0
        frm.Focus()

    End Sub

    Private Sub objMenuOptionIMPEXP_Click(sender As System.Object, e As System.EventArgs) Handles objMenuOptionIMPEXP.Click
        Dim frm As frmIMPEXP

        frm = New frmIMPEXP
        frm.MdiParent = Me : frm.TopMost = True : frm.Show()
        If frm.Left + frm.Width > Me.DisplayRectangle.Width Then frm.Left = 0
        If frm.Top + frm.Height > Me.DisplayRectangle.Height Then frm.Top = 0
        frm.Focus()

    End Sub

    Private Sub objToolOtherSGASTAT_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherSGASTAT.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherSGASTAT.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherSpParameter_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherSpParameter.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherSpParameter.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherIndex_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherIndex.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherIndex.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherDic_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherDic.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherDic.Tag)
        mStartTrn = False
    End Sub

    Private Sub objToolOtherSQLExecute_Click(sender As System.Object, e As System.EventArgs) Handles objToolOtherSQLExecute.Click
        If mStartTrn Then Exit Sub
        mStartTrn = True
        ExecuteObject2frmObject(objToolOtherSQLExecute.Tag)
        mStartTrn = False
    End Sub

    ''' <summary>
    ''' Each tick adds one sample to the history and redraws the graph, whether or not the panel is
    ''' visible.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Call GetPcInfo()
    End Sub

    Private Sub CmdClosePanPCInfo_Click(sender As System.Object, e As System.EventArgs) Handles CmdClosePanPCInfo.Click
        PanPCInfo.Visible = False
    End Sub

    ''' <summary>
    ''' Toggles the panel, and takes a sample at once when the panel becomes visible so the figures
    ''' are current.
    ''' </summary>
    Private Sub objToolPcInfo_Click(sender As System.Object, e As System.EventArgs) Handles objToolPcInfo.Click
        PanPCInfo.Visible = Not PanPCInfo.Visible
        If PanPCInfo.Visible Then Call GetPcInfo()
    End Sub

    Private Sub CmdRefesh_Click(sender As System.Object, e As System.EventArgs) Handles CmdRefesh.Click
        Call GetPcInfo()
    End Sub

    ''' <summary>
    ''' Opens the colour settings text file whose path basOracleTool supplies.
    ''' </summary>
    Private Sub objMenuStringColor_Click(sender As System.Object, e As System.EventArgs) Handles objMenuStringColor.Click
        Dim strFile As String = basOracleTool.pGetFileStringColor()
        basComm.pOpenTextFile(strFile)
    End Sub


    ''' <summary>
    ''' Takes one sample and redraws the graph, then refreshes the machine, user, address, OS and
    ''' uptime labels.
    ''' </summary>
    Private Sub GetPcInfo()
        SetMemoryDiskInfo()
        lblCompName.Text = Environment.MachineName.ToString
        lblUserName.Text = Environment.UserName
        lblIpAddress.Text = basSystemInfo.pGetIpAddress("")
        lblOSversion.Text = basSystemInfo.pGetOSVersion(basSystemInfo.eOsVersion.win2000)
        lblTime.Text = basComm.pGetSyetemUpTime()

    End Sub


    ''' <summary>
    ''' Takes one sample: total and free physical and virtual memory in bytes, plus CPU and disk
    ''' busy percentages. It shows the sizes in the labels, appends the sample to minfMem and
    ''' redraws. Once 60 samples exist, the oldest is dropped by shifting every slot left by one, so
    ''' the newest always sits at intCount. Any exception abandons the sample silently.
    ''' </summary>
    Private Sub SetMemoryDiskInfo()
        Try
            Dim infFree As minfMemory

            Dim inti As Integer
            'Swap
            Dim infSwapFree As minfMemory
            Dim intCpuBusy As Integer
            Dim intDiskBusy As Integer

            infFree = New minfMemory
            infSwapFree = New minfMemory
            intCpuBusy = 0
            intDiskBusy = 0

            infFree.dblMax = My.Computer.Info.TotalPhysicalMemory
            ' Divides by 1048576 bytes per MB, so 8589934592 bytes shows as "8,192 MB".
            lblMemory.Text = Format(infFree.dblMax / (1048576), "#,##0") & " MB"

            infFree.dblFree = My.Computer.Info.AvailablePhysicalMemory
            lblMemoryFree.Text = Format(infFree.dblFree / (1048576), "#,##0") & " MB"

            '***Swap
            infSwapFree.dblMax = My.Computer.Info.TotalVirtualMemory
            ' dblMax and dblFree stay in bytes, like both infFree fields.
            ' Above 9999 MB the labels switch to GB, so 16384 MB shows as "16 GB".
            If infSwapFree.dblMax / 1048576 > 9999 Then
                lblSwapSize.Text = Format(infSwapFree.dblMax / (1024 * 1024 * 1024), "#,##0") & " GB"

                infSwapFree.dblFree = My.Computer.Info.AvailableVirtualMemory
                lblSwapFreeSize.Text = Format(infSwapFree.dblFree / (1024 * 1024 * 1024), "#,##0") & " GB"

            Else
                lblSwapSize.Text = Format(infSwapFree.dblMax / (1048576), "#,##0") & " MB"

                infSwapFree.dblFree = My.Computer.Info.AvailableVirtualMemory
                lblSwapFreeSize.Text = Format(infSwapFree.dblFree / (1048576), "#,##0") & " MB"
            End If

            '***前回回収データの削除
            minfMem.intCount = minfMem.intCount + 1

            ' The percentages are rounded to whole numbers here. The first call to each function
            ' also creates its performance counter.
            intCpuBusy = CInt(GetPerformance2CPUBusyPar())
            intDiskBusy = CInt(GetPerformance2DiskBusyPar())

            ' Shift step: on the 61st call intCount reaches 60 and is clamped back to 59. Slots 1
            ' to 59 then move to 0 to 58, and the new sample goes into slot 59.
            If minfMem.intMaxCount < minfMem.intCount Then
                minfMem.intCount = minfMem.intMaxCount
                For inti = 0 To minfMem.intMaxCount - 1
                    minfMem.infMem(inti) = minfMem.infMem(inti + 1)
                    minfMem.infSwap(inti) = minfMem.infSwap(inti + 1)
                    minfMem.intCpuBusy(inti) = minfMem.intCpuBusy(inti + 1)
                    minfMem.intDiskBusy(inti) = minfMem.intDiskBusy(inti + 1)

                Next
            End If

            minfMem.infMem(minfMem.intCount) = infFree
            minfMem.infSwap(minfMem.intCount) = infSwapFree
            minfMem.intCpuBusy(minfMem.intCount) = intCpuBusy
            minfMem.intDiskBusy(minfMem.intCount) = intDiskBusy

            ' Redraws even after the first sample, although PutGraph needs at least two samples to
            ' draw a line.
            PutGraph()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Redraws the graph from scratch: a black background, grey grid lines every 4 slots, then
    ''' segments between consecutive samples. Memory and swap plot free bytes against the larger of
    ''' the two totals in slot 0. CPU and disk plot busy percent against 90: with a height of 100, a
    ''' 45% reading lands at y = 100 - 100*45/90 = 50. Nothing is drawn before the first sample or
    ''' when both totals are zero, but the picture is invalidated either way.
    ''' </summary>
    Private Sub PutGraph()
        Dim inti As Integer = 0
        Dim maxMen As Double = 0
        ' Horizontal step per slot, derived from the picture width and intMaxCount.
        Dim x As Double = PicG.Width / (minfMem.intMaxCount - 1)
        Dim lngRatio As Double = 0
        Dim INIT_LINE As Double = PicG.Height
        ' Draws into the bitmap created in Load; the Graphics object and the pens are disposed at
        ' the end.
        Dim g As System.Drawing.Graphics = Graphics.FromImage(PicG.Image)
        Dim p1 As Pen = New Pen(Color.Blue, 1.0F)
        Dim p2 As Pen = New Pen(Color.Blue, 1.0F)
        Dim pCpu As Pen = New Pen(Color.Red, 1.0F)
        Dim pDis As Pen = New Pen(Color.White, 1.0F)
        Dim intNextXpos As Integer = 0
        Dim intPrevXpos As Integer = 0
        Dim intNextYposMem As Integer = 0
        Dim intPrevYposMem As Integer = 0
        Dim startPoint As Point = New Point(0, 10)
        Dim EndPoint As Point = New Point(10, 0)
        Dim penWidth As Integer = 1

        If minfMem.intCount = -1 Then
        Else
            If minfMem.infSwap(0).dblMax = 0 And minfMem.infMem(0).dblMax = 0 Then
            Else
                If minfMem.infSwap(0).dblMax > minfMem.infMem(0).dblMax Then
                    maxMen = minfMem.infSwap(0).dblMax
                Else
                    maxMen = minfMem.infMem(0).dblMax
                End If

                ' Pixels per byte: a height of 100 and a 16 GB maximum give 100 / 17179869184.
                lngRatio = (PicG.Height) / maxMen

                g.FillRectangle(Brushes.Black, 0, 0, PicG.Width, PicG.Height)

                p1.Dispose()
                p1 = New Pen(Color.Gray, 1.0F)

                ' With intMaxCount at 59, grid lines are drawn at slots 0, 4, ..., 56.
                For inti = 0 To minfMem.intMaxCount Step 4
                    intNextXpos = inti * x
                    startPoint = New Point(intNextXpos, 0)
                    EndPoint = New Point(intNextXpos, INIT_LINE)
                    g.DrawLine(p1, startPoint, EndPoint)
                Next

                ' The pens are replaced rather than recoloured, and each old pen is disposed
                ' before its variable is reassigned.
                p1.Dispose() : p2.Dispose() : pCpu.Dispose() : pDis.Dispose()
                p1 = New Pen(Color.Blue, 2.0F)
                p2 = New Pen(Color.Green, 2.0F)
                pCpu = New Pen(Color.Red, 1.0F)
                pDis = New Pen(Color.White, 1.0F)

                ' The labels show the newest sample, which is at index intCount.
                lblACPU.Text = Format(minfMem.intCpuBusy(minfMem.intCount), "0.0") & "%"
                lblADisk.Text = Format(minfMem.intDiskBusy(minfMem.intCount), "0.0") & "%"

                ' Each pass joins sample inti to sample inti+1, so intCount+1 samples give
                ' intCount segments per series. With only one sample (intCount 0) the loop does
                ' not run.
                For inti = 0 To minfMem.intCount - 1
                    intNextXpos = inti * x
                    intPrevXpos = (inti + 1) * x
                    '***物理記憶
                    intPrevYposMem = INIT_LINE - lngRatio * minfMem.infMem(inti).dblFree
                    ' Y grows downward, so more free memory plots higher; free memory equal to
                    ' maxMen gives y 0. Assigning the Double result to an Integer rounds it to a
                    ' whole pixel.
                    intNextYposMem = INIT_LINE - lngRatio * minfMem.infMem(inti + 1).dblFree
                    startPoint = New Point(intNextXpos, intPrevYposMem)
                    EndPoint = New Point(intPrevXpos, intNextYposMem)
                    g.DrawLine(p1, startPoint, EndPoint)

                    '***Swap
                    intPrevYposMem = INIT_LINE - lngRatio * minfMem.infSwap(inti).dblFree
                    intNextYposMem = INIT_LINE - lngRatio * minfMem.infSwap(inti + 1).dblFree
                    startPoint = New Point(intNextXpos, intPrevYposMem)
                    EndPoint = New Point(intPrevXpos, intNextYposMem)
                    g.DrawLine(p2, startPoint, EndPoint)

                    '***CPU
                    intPrevYposMem = INIT_LINE - INIT_LINE * minfMem.intCpuBusy(inti) / 90
                    intNextYposMem = INIT_LINE - INIT_LINE * minfMem.intCpuBusy(inti + 1) / 90
                    startPoint = New Point(intNextXpos, intPrevYposMem)
                    EndPoint = New Point(intPrevXpos, intNextYposMem)
                    g.DrawLine(pCpu, startPoint, EndPoint)

                    '***Disk
                    intPrevYposMem = INIT_LINE - INIT_LINE * minfMem.intDiskBusy(inti) / 90
                    intNextYposMem = INIT_LINE - INIT_LINE * minfMem.intDiskBusy(inti + 1) / 90
                    startPoint = New Point(intNextXpos, intPrevYposMem)
                    EndPoint = New Point(intPrevXpos, intNextYposMem)
                    g.DrawLine(pDis, startPoint, EndPoint)
                Next
            End If
        End If

        ' Releases the Graphics object and the final pens, then Invalidate makes the picture box
        ' repaint from the changed bitmap.
        g.Dispose() : p1.Dispose() : p2.Dispose() : pCpu.Dispose() : pDis.Dispose()
        PicG.Invalidate()

    End Sub

    ''' <summary>
    ''' This returns the busy percentage, 100 minus idle. For example, an idle reading of 97.5
    ''' returns 2.5.
    ''' </summary>
    Public Function GetPerformance2DiskBusyPar() As Double
        Dim dblLvl As Double
        Dim dblBuff As Double
        Dim inti As Integer


        dblBuff = 0
        inti = 0

        ' The counter is built once, and its first NextValue only primes it, because a rate
        ' counter has no earlier reading to compare against. If creation throws, 0 is returned and
        ' the flag stays False, so the next call tries again.
        If mbolinfDisk Then
        Else
            Try
                minfDisk = New System.Diagnostics.PerformanceCounter
                minfDisk.CategoryName = "LogicalDisk"
                minfDisk.CounterName = "% Idle Time"
                minfDisk.InstanceName = "_Total"
                minfDisk.NextValue()

                mbolinfDisk = True
            Catch ex As Exception
                Return 0
            End Try
        End If

        If mbolinfDisk Then
            Try
                dblBuff = minfDisk.NextValue
                ' Zero readings are retried up to 11 more times. If all of them stay 0, the idle
                ' value remains 0 and 100 is returned as busy.
                Do While dblBuff = 0
                    dblBuff = minfDisk.NextValue
                    inti = inti + 1
                    If inti > 10 Then Exit Do
                Loop
            Catch ex As Exception

            End Try
        End If

        ' Idle readings above 100 are capped so busy never goes below 0: 103.2 becomes 100, which
        ' gives 0.
        If dblBuff > 100 Then dblBuff = 100

        dblLvl = 100 - dblBuff

        Return dblLvl

    End Function

    ''' <summary>
    ''' This works like GetPerformance2DiskBusyPar, but for the Processor total. It returns 100
    ''' minus the idle percentage, or 0 if the counter cannot be created.
    ''' </summary>
    Public Function GetPerformance2CPUBusyPar() As Double
        Dim dblLvl As Double
        Dim dblBuff As Double
        Dim inti As Integer


        dblBuff = 0
        inti = 0

        ' Uses the same one-time creation and priming as the disk counter, but on the Processor
        ' category.
        If mbolinfCpu Then
        Else
            Try
                minfCPU = New System.Diagnostics.PerformanceCounter
                minfCPU.CategoryName = "Processor"
                minfCPU.CounterName = "% Idle Time"
                minfCPU.InstanceName = "_Total"
                minfCPU.NextValue()

                mbolinfCpu = True
            Catch ex As Exception
                Return 0
            End Try
        End If

        If mbolinfCpu Then
            Try
                dblBuff = minfCPU.NextValue
                ' Follows the same retry rule: up to 11 further reads while the value is 0.
                Do While dblBuff = 0
                    dblBuff = minfCPU.NextValue
                    inti = inti + 1
                    If inti > 10 Then Exit Do
                Loop
            Catch ex As Exception
            End Try
        End If

        If dblBuff > 100 Then dblBuff = 100

        dblLvl = 100 - dblBuff

        Return dblLvl

    End Function

    ''' <summary>
    ''' Reads or writes &lt;form name&gt;.extend.ini under the per-user folder that basFile
    ''' provides; the file holds the SQL-window menu check. Save deletes and rewrites the file as
    ''' one NAME:value line between dash separator lines. Load reads lines until the end of the
    ''' file, and a missing file leaves the menu as designed.
    ''' </summary>
    Private Sub GetSaveFormSetting(ByVal bolGet As basComm.eGetSave)
        Dim strSaveFile As String = ""
        Dim strSaveFilePath As String = basFile.pGetPath2AppDataRoamingGalratecAppExeRoute()
        Dim strBuff As String = ""
        Dim strName As String = ""
        Dim intSlash As Integer = 0
        Dim strValue As String = ""
        Dim lngLeft As Double = 0
        Dim bolCheck As Boolean = False

        strSaveFile = basFile.pAdd_PathFileNet(strSaveFilePath, Me.Name & ".extend.ini")

        If bolGet = basComm.eGetSave.eGet Then
            If System.IO.File.Exists(strSaveFile) Then
                Dim sr As New System.IO.StreamReader(strSaveFile)
                Try
                    Do
                        strBuff = sr.ReadLine
                        ' ReadLine returns Nothing at the end of the file, and Nothing equals ""
                        ' in a VB string comparison. So the final pass falls into this empty
                        ' branch before the loop test ends the loop.
                        If strBuff = "" Then
                        Else
                            intSlash = InStr(strBuff, ":")
                            If intSlash > 0 Then
                                ' The name keeps its colon because Mid takes up to and including
                                ' it, which is why the Case label ends with ':'. Everything after
                                ' the first colon is the value, and separator lines with no colon
                                ' are skipped.
                                strName = Mid(strBuff, 1, intSlash)
                                strValue = Mid(strBuff, intSlash + 1)
                                ' The comparison ignores case, so the "True" that Boolean.ToString
                                ' writes on save reads back as checked. Any other value clears the
                                ' check.
                                If UCase(strValue) = "TRUE" Then
                                    bolCheck = True
                                Else
                                    bolCheck = False
                                End If

                                Select Case strName
                                    Case "FROM_MENU_SQLWINDOW:"
                                        objMenuOptionSQLWindow.Checked = bolCheck
                                    Case Else
                                End Select
                            End If
                        End If
                    Loop Until strBuff Is Nothing
                Catch ex As Exception
                Finally
                    sr.Close()
                End Try
            End If
        Else
            If System.IO.File.Exists(strSaveFile) Then System.IO.File.Delete(strSaveFile)
            Dim sw As New System.IO.StreamWriter(strSaveFile)
            Try
                sw.WriteLine("-----------------------------------")
                sw.WriteLine("FROM_MENU_SQLWINDOW:" & objMenuOptionSQLWindow.Checked.ToString)
                sw.WriteLine("-----------------------------------")
            Catch ex As Exception
            Finally
                sw.Close()
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Shows a progress message, or clears it when given Nothing or empty text. A non-empty message
    ''' turns on the wait cursor and the green status colours, and shows a centred overlay label
    ''' when bolMesgForm is True. Clearing restores the menu strip colours, hides the overlay and
    ''' resets basOracleTool.pStop, unless pDisEnabledMessage is set. Callers pair a message at the
    ''' start of long work with an empty call at the end, and the closing DoEvents lets the labels
    ''' repaint meanwhile.
    ''' </summary>
    Public Sub pPutStatusMessage(ByVal strMsg As String, Optional ByVal bolMesgForm As Boolean = False, Optional ByVal bolTopMost As Boolean = False, Optional ByVal bolStop As Boolean = False)
        Dim bolMode As Boolean = True

        If basComm.IsNull(strMsg, True) Then
            bolMode = False
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            If strMsg.Length = 0 Then
                bolMode = False
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Else
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            End If
        End If

        objStatusLabel.Text = strMsg

        If bolMode Then
            objStatusLabel.BackColor = Color.DarkGreen
            objStatusLabel.ForeColor = Color.White

            If bolMesgForm Then
                ' A form 600 high and a label 60 high put the label's top at (600 - 60) / 3 = 180.
                lblMessage.Top = (Me.Height - lblMessage.Height) / 3
                lblMessage.Left = (Me.Width - lblMessage.Width) / 2
                lblMessage.Text = strMsg
                lblMessage.BringToFront()
                lblMessage.Visible = True
            End If
        Else
            If pDisEnabledMessage Then
            Else
                objStatusLabel.BackColor = MenuStrip.BackColor
                objStatusLabel.ForeColor = MenuStrip.ForeColor
                lblMessage.Visible = False
                basOracleTool.pStop = False
            End If
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Switches index usage monitoring through basOracleODP on the shared connection and shows a
    ''' message box if that fails. In either case it then opens a new numbered SQL window preloaded
    ''' with a V$OBJECT_USAGE query.
    ''' </summary>
    Private Sub SetIndexMonitor(ByVal bolOn As Boolean)
        Dim strMsg As String = ""
        Dim frm As frmSQL

        If bolOn Then
            pPutStatusMessage("インデックス監視、設定中です...", True)
        Else
            pPutStatusMessage("インデックス監視、解除中です...", True)
        End If
        System.Windows.Forms.Application.DoEvents()

        basComm.pRetVal = basOracleODP.pODPIndexMonitoring(pOraConn, bolOn, strMsg)
        If pRetVal = basComm.eRetCode.failed Then
            MsgBox(strMsg, MsgBoxStyle.Information + MsgBoxStyle.Question, "確認")
        End If

        frm = New frmSQL
        pSqlWindowCount = pSqlWindowCount + 1
        ' When the SQL-window menu option is checked, the window stays top-level and this form
        ' takes focus back afterwards; when unchecked, it becomes an MDI child.
        If Not (objMenuOptionSQLWindow.Checked) Then
            frm.MdiParent = Me : frm.pMdiParent = True
        End If
        ' The shared pSqlWindowCount gives the window its Tag and a " ( n ) " caption suffix. That
        ' caption is also the text added to the window list on frmTables.
        frm.Tag = pSqlWindowCount.ToString
        frm.Text = frm.Text & " ( " & pSqlWindowCount.ToString & " ) "

        'WindowListの列挙
        basCommForm.pAddListBoxItem(frm.Text, frmTables.LstWindow, True, False, True, False, False, False, True)
        frm.Show()

        frm.TxtSQL.Text = "SELECT * FROM V$OBJECT_USAGE" & vbCrLf & " Order by MONITORING"

        If objMenuOptionSQLWindow.Checked Then
            Me.Focus()
        End If

        pPutStatusMessage("")

        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub PutAllObject()
        Dim inti As Integer = 0
        Dim frm As frmObject = Nothing
        Dim strObject As String = ""

        pPutStatusMessage("情報の出力中です..", True)

        If basComm.IsNull(strObject, True) Then
            Exit Sub
        Else
            Select Case strObject
                Case basOracleTool.pMSG_ALL
                Case basOracleTool.pMSG_INDEX
                    frmObject.Tag = strObject
                    frmObject.pExecute(strObject)
                Case Else
                    frm = New frmObject : frm.MdiParent = Me : frm.Show() : frm.pExecute(strObject) : frm.Tag = ""
            End Select
        End If

        pPutStatusMessage("", False)
    End Sub

    ''' <summary>
    ''' Makes frmObject visible as an MDI child if it is hidden, then runs the requested listing in
    ''' it and brings it forward. strObject is either a basOracleTool message key or a menu Tag.
    ''' </summary>
    Private Sub ExecuteObject2frmObject(ByVal strObject As String)
        If frmObject.Visible Then
        Else
            frmObject.MdiParent = Me : frmObject.Visible = True
        End If

        frmObject.pExecute(strObject) : frmObject.Activate()
    End Sub

    '終了処理
    Private Sub ApplicationClosed()
        ' Set first, so the FormClosing that Application.Exit raises again returns at its guard.
        pAppCloseing = True

        '設定の保持
        Call pSaveLogonSetting()

        ' These named forms run their own pFormClose before the general close loop below.
        frmSQLHistory.pFormClose()
        frmTableInfo.pFormClose()
        frmTables.pFormClose()
        frmObject.pFormClose()

        ' Iterates over a copy, because closing a form removes it from OpenForms and changing a
        ' collection during For Each throws.
        For Each frm As Form In New ArrayList(My.Application.OpenForms)
            If frm.Name = Me.Name Then
            Else
                frm.Close()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Saves the bookmark list, the connection settings and the SQL history, then closes the memo
    ''' form. The logon owner's user and password come from the frmTables text boxes, overriding the
    ''' values in pinfConn. The connection text and user text pass through pIn2String before being
    ''' saved.
    ''' </summary>
    Public Sub pSaveLogonSetting()
        pGetSaveBookMark(basComm.eGetSave.eSave, LstBookMark)
        Dim infLogOwner As pinfConnectSetting = pinfConn
        infLogOwner.User = frmTables.TxtLogOwner.Text.ToString
        infLogOwner.Password = frmTables.TxtLogOwnerPass.Text.ToString
        pGetSaveConnectSetting(basComm.eGetSave.eSave, pIn2String(frmTables.TxtConn.Text, False, "", False), pIn2String(frmTables.TxtUser.Text, False, "", False), infLogOwner)

        frmSQLHistory.pSaveSqlHistory()

        frmMemoClose()


    End Sub

    ''' <summary>
    ''' Closes frmMemo only when an open form's name contains FRMMEMO in any case. Referencing the
    ''' default instance when none is open would create one just to close it.
    ''' </summary>
    Private Sub frmMemoClose()
        Dim arl As New ArrayList
        Dim strBuff As String = ""

        For Each frm As Form In My.Application.OpenForms
            strBuff = pIn2String(frm.Name, False, "", False).ToUpper
            If strBuff.IndexOf("FRMMEMO") > -1 Then
                arl.Add(frm)
            End If
        Next


        If arl.Count = 0 Then
            Exit Sub
        End If

        frmMemo.Close()

    End Sub

    ''' <summary>
    ''' Builds an ANALYZE script for every table in USER_TABLES on the shared connection but does
    ''' not run it. The script opens in a new numbered SQL window with ChkSelect cleared and the
    ''' stop button enabled. Tables with no rows, or up to 100000 rows, get COMPUTE STATISTICS;
    ''' larger ones get a 10 percent sample. So 250000 rows gives ESTIMATE, and exactly 100000 gives
    ''' COMPUTE. Any failure while reading the table list is shown in a message box.
    ''' </summary>
    Private Sub PutTableInfo2Analyze()
        Dim cmdTemp As OracleCommand = New OracleCommand
        Dim rdrTmp As OracleDataReader = Nothing
        Dim strSQL As String = ""
        Dim strAnalyzeSQL As String = "--テーブル統計情報の収集"
        Dim strErr As String = ""
        Dim intNum_Rows As Double = 0
        Dim inti As Integer = 0
        Dim frmS As frmSQL

        pPutStatusMessage("テーブル情報収集準備中です...", True)

        strSQL = "Select * From USER_TABLES"

        cmdTemp.Connection = pOraConn
        cmdTemp.CommandText = strSQL

        Try
            rdrTmp = cmdTemp.ExecuteReader()
            Do While rdrTmp.Read
                inti = inti + 1
                intNum_Rows = CDbl(basComm.pIn2Number(rdrTmp.Item("NUM_ROWS")))
                ' Names are double-quoted with any inner quotes doubled, so a table named A"B
                ' becomes "A""B" and keeps its exact case.
                Dim strTable As String = """" & Replace(CStr(rdrTmp.Item("TABLE_NAME")), """", """""") & """"
                If intNum_Rows = 0 Then
                    strSQL = "ANALYZE TABLE " & strTable & " COMPUTE STATISTICS;"
                Else
                    If intNum_Rows > 100000 Then
                        strSQL = "ANALYZE TABLE " & strTable & " ESTIMATE STATISTICS SAMPLE 10 PERCENT;"
                    Else
                        strSQL = "ANALYZE TABLE " & strTable & " COMPUTE STATISTICS;"
                    End If
                End If

                strAnalyzeSQL = strAnalyzeSQL & vbCrLf & strSQL
            Loop

            rdrTmp.Close()

            ' No SQL window is opened when USER_TABLES returned no rows.
            If inti > 0 Then
                frmS = New frmSQL
                pSqlWindowCount = pSqlWindowCount + 1
                If Not (objMenuOptionSQLWindow.Checked) Then
                    frmS.MdiParent = Me : frmS.pMdiParent = True
                End If
                frmS.pStopButton = True
                frmS.Tag = pSqlWindowCount.ToString
                frmS.Text = frmS.Text & " ( " & pSqlWindowCount.ToString & " ) "

                basCommForm.pAddListBoxItem(frmS.Text, frmTables.LstWindow, True, False, True, False, False, False, True)
                frmS.Show()
                frmS.ChkSelect.Checked = False
                frmS.TxtSQL.Text = strAnalyzeSQL

            End If

        Catch ex As Exception
            strErr = "テーブル一覧の取得に失敗しました."
            strErr = strErr & vbCrLf & " " & ex.Message
            strErr = strErr & vbCrLf & "のエラーがありました."
            MsgBox(strErr, MsgBoxStyle.Information, "確認")
        Finally

        End Try


        pPutStatusMessage("", False)

        cmdTemp.Dispose()
    End Sub

    ''' <summary>
    ''' Fills cmbFont with the names of the installed font families. Sorting is off during the adds
    ''' and switched on once afterwards, which sorts the whole list in one step.
    ''' </summary>
    Private Sub SetFontName()
        Dim insFont As System.Drawing.Text.InstalledFontCollection
        Dim fontFly() As System.Drawing.FontFamily


        insFont = New System.Drawing.Text.InstalledFontCollection

        cmbFont.Sorted = False
        fontFly = insFont.Families


        For Each itmT As System.Drawing.FontFamily In fontFly
            cmbFont.Items.Add(itmT.Name)
        Next

        cmbFont.Sorted = True


    End Sub


End Class
