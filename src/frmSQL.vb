' Hosts one SQL editor window: loading restores saved layout and items, sets a default font size
' and hides auxiliary panels, and closing saves SQL text and settings depending on how the session
' ends. Sizing is deferred through mbolShown so pResizeForm runs only after the first Shown event.
' Ctrl shortcuts reach the form before the focused editor because KeyPreview is set. Each showing
' records the window as the active SQL window.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSQL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load sets this to False and the first Shown sets it to True, so Resize events raised while
    ''' the form is still being built do not call pResizeForm.
    ''' </summary>
    Dim mbolShown As Boolean = False
    Dim mRetval As Integer = 0
    Dim mGridEvents As Boolean = False
    Dim mStop As Boolean = False 'Oracle実行停止
    Dim mPrevSQL As String = ""      '前回のSQL
    Dim mPrevPlan As Boolean = False '前回のSQL
    Dim mbolReadData As Boolean = False
    Dim clsOraSelect As New clsOracleODPSelect
    Private mbolEventsReadSQL As Boolean = False

    Dim mbolResize As Boolean = False 'リサイズ中
    Dim minfColumn As New System.Collections.ArrayList

    Private mOraAdpter As Oracle.ManagedDataAccess.Client.OracleDataAdapter


    Private mSQLDoubleClickEvent As Boolean = False 'ダブルクリックでSQLからテーブル・カラム名を入力
    Private mKeyControl As Boolean = False
    Public pExecuteError As Boolean = False
    ''' <summary>
    ''' Column indexes for item name, type and display order; mCOL_MAX equals the last index.
    ''' </summary>
    Const mCOL_項目名 = 0
    Const mCOL_型 = 1
    Const mCOL_表示順 = 2
    Const mCOL_MAX = 2

    Public pMdiParent As Boolean = False
    Public pStopButton As Boolean = False
    Public pOpenSelectTable As Boolean = False
    Public pFormCloseEventsExit As Boolean = False

    Private mSQLIndexCurr As Integer = 0

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmSQL_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Lets a caller close the window without saving anything or removing its list entry.
        If pFormCloseEventsExit Then Return

        ' SQL text is saved only when the whole session ends, by logout or application exit.
        If pLogOut Or pAppCloseing Then
            GetSaveSql(eGetSave.eSave, "")
        End If
        If pAppCloseing Then
            ' The shared flag makes only the first window closed during application exit save
            ' layout and items, so later windows do not overwrite them.
            If pSqlWindowsCloseSaved = False Then
                pSqlWindowsCloseSaved = True
                pGetSaveFormSetting(eGetSave.eSave, Me, True, False, True, False, False, False, False, False)
                GetSaveFormSetting(eGetSave.eSave)
                GetSaveItem(eGetSave.eSave)
            End If
        Else
            ' On an ordinary close, settings are saved only when the reported SQL window count is
            ' 1.
            If pGetSQLWindowCount() = 1 Then
                pGetSaveFormSetting(eGetSave.eSave, Me, True, False, True, False, False, False, False, False)
                GetSaveFormSetting(eGetSave.eSave)
                GetSaveItem(eGetSave.eSave)
            End If

            ' The entry is removed by window title, so the title identifies it.
            frmTables.pLstWindows2Remove(Me.Text)
        End If
    End Sub
    Private Sub frmSQL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    Private Sub frmSQL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mbolShown = False


        With CmbFontSize
            .Items.Add("09")
            .Items.Add("10")
            ' SelectedIndex is set while only two items exist, so "10" becomes the default before
            ' 11–13 are added.
            .SelectedIndex = .Items.Count - 1
            .Items.Add("11")
            .Items.Add("12")
            .Items.Add("13")
        End With

        ' Saved position is restored first, so the MDI clamp below acts on it. Example: MDI width
        ' 1000, form width 400, Left 1200 gives Left 600.
        pGetSaveFormSetting(eGetSave.eGet, Me, True, False, True, False, False, False, False, False)
        GetSaveItem(eGetSave.eGet)

        If pMdiParent Then
            If frmMDI.Width < Me.Left Then Me.Left = frmMDI.Width - Me.Width
            If frmMDI.Height < Me.Top Then Me.Top = frmMDI.Height - Me.Height
        End If
        GetSaveFormSetting(eGetSave.eGet)

        lblMessage.Visible = False
        TxtSQLErr.Visible = False
        Me.CmdCloseLog.Visible = False
        frmSQLHistory.Visible = False
        Me.ChkSelect.Checked = True
        ' DDL execution mode disables the select-only option.
        Me.ChkSelect.Enabled = Not pinfSys.chkExecuteDDL
        Me.objlblStatusNum.Visible = True
        ' Without this, keys typed in TxtSQL would not reach frmSQL_KeyDown.
        Me.KeyPreview = True
        Me.objGridF.Visible = True
        Me.lblCommit.Visible = False
        Me.CmdUpDate.Visible = False
        Me.LstHistoryCurr.Visible = False
        Me.PanValue.Visible = False
        Me.CmdStop.BringToFront()
        Me.TxtSQL.AcceptsTab = True
        SetFontSize2SQLTextBox()
        If pinfSys.chkExecuteDDL = True Then
            Me.ChkSelect.Enabled = False
        End If
        objMenuPopUpPutIndex.Visible = False


        SetFontName()
        mbolShown = False
    End Sub
    Private Sub frmSQL_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' Ctrl+E and Ctrl+F5 both run the execute handler, which receives the KeyEventArgs as
            ' its event args.
            Case System.Windows.Forms.Keys.E, System.Windows.Forms.Keys.F5
                If e.Control Then
                    e.Handled = True
                    CmdExecute_Click(sender, e)
                End If
            Case System.Windows.Forms.Keys.H, System.Windows.Forms.Keys.Q
                If e.Control Then
                    e.Handled = True
                    CmdHistory_Click(sender, e)
                End If
            Case System.Windows.Forms.Keys.B
                If e.Control Then
                    e.Handled = True
                    CmdBookMarkF_Click(sender, e)
                End If
            Case System.Windows.Forms.Keys.W
                If e.Control Then
                    e.Handled = True
                    frmMDI.objToolStripSQL_Click(sender, e)
                End If
            Case System.Windows.Forms.Keys.V
                If e.Control Then
                    ' e.Handled is never set here, so the focused control still performs its
                    ' normal paste.
                    If IsNull(System.Windows.Forms.Clipboard.GetText(), True) = False Then
                    End If
                End If
        End Select
    End Sub
    Private Sub frmSQL_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If mbolShown = False Then
            mbolShown = True
            pResizeForm()
        End If
        ' Runs on every Shown, not only the first.
        pfrmActiveSQLWindow = Me
    End Sub
    Public Sub frmSQL_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        If mbolShown Then
            pResizeForm()
        End If
    End Sub
    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click
        Me.Close()
        ' Close raises FormClosing, where the saving above happens before the form is disposed.
        Me.Dispose()
    End Sub
    Private Sub CmdClear_Click(sender As Object, e As EventArgs) Handles CmdClear.Click
        ' Focus moves to the editor first so typing can start right after clearing.
        Me.TxtSQL.Focus()
        Me.TxtSQL.Text = ""
    End Sub

End Class
