''' <summary>
''' Lists the database's tablespaces in a combo box and builds a script that moves every index in
''' USER_INDEXES into the chosen tablespace, one ALTER INDEX ... REBUILD TABLESPACE statement per
''' index. The script goes into a text box, and another button copies it to the clipboard. Form
''' settings are restored on load and saved on close. Failures are written into the same text box in
''' place of the script.
''' </summary>
Public Class frmTableSpaceChange
    ''' <summary>
    ''' Re-entry guard for the index button: set while the script is built and cleared at ExitDo.
    ''' </summary>
    Private mStatusGet As Boolean = False
    ''' <summary>
    ''' Re-entry guard for the clipboard button.
    ''' </summary>
    Private mbolEvents As Boolean = False
    Private Sub frmTableSpaceChange_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        pGetSaveFormSetting(basComm.eGetSave.eSave, Me, True, False, True, False, False, False, False, False)
    End Sub

    Private Sub frmTableSpaceChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Settings are restored before the tablespace list is filled.
        pGetSaveFormSetting(basComm.eGetSave.eGet, Me, True, False, True, False, False, False, False, False)
        Call SetTableSpace()
    End Sub

    Private Sub SetTableSpace()
        Dim strWork As String = ""
        Dim Oc As New Oracle.ManagedDataAccess.Client.OracleCommand
        Dim orddr As Oracle.ManagedDataAccess.Client.OracleDataReader = Nothing
        Dim icou As Integer = 0
        Dim strTitle As String = ""
        Dim strErr As String = ""
        TxtSQL.Text = ""

        ' Clearing first stops a repeated call from leaving duplicate names in the combo box.
        CmbTableSpace.Items.Clear()

        strWork = "Select " & vbCrLf
        strWork = strWork & " dt.TABLESPACE_NAME" & vbCrLf

        strWork = strWork & " From dba_tablespaces dt" & vbCrLf

        strWork = strWork & "order by dt.tablespace_name" & vbCrLf

        Oc.Connection = basOracleTool.pOraConn
        Oc.CommandText = strWork

        Try
            orddr = Oc.ExecuteReader
            Do While orddr.Read
                ' Rows whose name is null are skipped, so the combo box holds only real names.
                If basComm.IsNull(orddr.Item("TABLESPACE_NAME"), True) = False Then
                    CmbTableSpace.Items.Add(orddr.Item("TABLESPACE_NAME"))
                End If
            Loop
            orddr.Close()

        Catch ex As Exception
            strErr = "TABLESPACE 情報の取得に失敗しました."
            strErr = strErr & vbCrLf & " " & ex.Message
            strErr = strErr & vbCrLf & "のエラーがありました."
            TxtSQL.Text = strErr
        Finally
            ' Oc is disposed whether or not the query succeeds.
            Oc.Dispose()
        End Try
    End Sub

    Private Sub CmdIndex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdIndex.Click
        Dim strErr As String = ""

        If mStatusGet = True Then Exit Sub

        mStatusGet = True

        ' A blank choice jumps to ExitDo rather than returning, so mStatusGet is still reset.
        If basComm.IsNull(CmbTableSpace.Text, True) = True Then
            strErr = "変更先のテーブルスペースが未設定です."
            MsgBox(strErr, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "確認")
            GoTo ExitDo
        End If

        Call CreateIndexMove()
ExitDo:
        mStatusGet = False
    End Sub


    Private Sub CreateIndexMove()
        Dim strWork As String = ""
        Dim Oc As New Oracle.ManagedDataAccess.Client.OracleCommand
        Dim orddr As Oracle.ManagedDataAccess.Client.OracleDataReader = Nothing
        Dim icou As Integer = 0
        Dim strTitle As String = ""
        Dim strErr As String = ""
        ' The combo text is inserted as the target name in every generated statement.
        Dim strTsNewName As String = basComm.pIn2String(CmbTableSpace.Text, False, "", False)
        TxtSQL.Text = ""

        strWork = "Select index_name,table_name From USER_INDEXES "

        strWork = strWork & "order by index_name" & vbCrLf

        Oc.Connection = basOracleTool.pOraConn
        Oc.CommandText = strWork

        Try
            orddr = Oc.ExecuteReader
            strTitle = "--実行には、ALTER TABLESPACE / ALTER INDEX" & ChrW(&HA0) & "権限が必要です."
            Do While orddr.Read
                ' For example, index IX1 on table T1 owned by user APP with target USERS gives
                ' "alter index APP.IX1 REBUILD TABLESPACE USERS; --T1".
                strTitle = strTitle & vbCrLf & "alter index " & basOracle.pUser & "." & orddr.Item("index_name").ToString & " REBUILD TABLESPACE " & strTsNewName & "; --" & orddr.Item("table_name").ToString
            Loop
            orddr.Close()

            ' With no indexes, only the privilege note appears.
            TxtSQL.Text = strTitle & vbCrLf
        Catch ex As Exception
            strErr = "INDEX 情報の取得に失敗しました."
            strErr = strErr & vbCrLf & " " & ex.Message
            strErr = strErr & vbCrLf & "のエラーがありました."
            TxtSQL.Text = strErr
        Finally
            Oc.Dispose()
        End Try
    End Sub


    Private Sub CmdClipbord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClipbord.Click

        If mbolEvents = True Then Exit Sub

        mbolEvents = True

        ' The clipboard is cleared first, so an empty text box leaves it empty.
        Clipboard.Clear()
        If String.IsNullOrEmpty(TxtSQL.Text) = False Then
            Clipboard.SetText(TxtSQL.Text.ToString)
        End If

        mbolEvents = False

    End Sub

    Private Sub CmdTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTable.Click
    End Sub
End Class
