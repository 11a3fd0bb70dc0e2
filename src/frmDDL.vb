' Shows SQL text in a text box, copies it to the clipboard on request, toggles its word wrap, and
' hides rather than closes when the user closes it. On Load the form is passed to
' pGetSaveFormSetting with eGet, and on any non-user close with eSave. mActiveForm, set on Shown,
' keeps checkbox changes during setup from touching the text box.
Option Strict On
Option Explicit On
Public Class frmDDL
    Private mActiveForm As Boolean = False
    Private mRetVal As Integer = 0
    ''' <summary>
    ''' Set while the copy handler runs, so a re-entrant click returns early.
    ''' </summary>
    Private mbolEvents As Boolean = False

    Private Sub CmdCopyDDL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCopyDDL.Click
        If pbolOraConn = basComm.eRetCode.failed Then
            Exit Sub
        End If
        If mbolEvents = True Then
            Exit Sub
        End If
        mbolEvents = True
        ' Clearing first means an empty text box leaves the clipboard empty instead of holding
        ' older content.
        Clipboard.Clear()
        If TxtSQL.Text.Length > 0 Then
            Clipboard.SetText(TxtSQL.Text)
        End If
        mbolEvents = False
    End Sub
    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Visible = False
    End Sub

    Private Sub frmDDL_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A user close only hides the form and cancels, so it can be reshown; other close reasons
        ' fall through to the save.
        If e.CloseReason = CloseReason.UserClosing Then
            Me.Visible = False
            e.Cancel = True
            Exit Sub
        End If
        pGetSaveFormSetting(eGetSave.eSave, CType(Me, Form), False, False, True, False, False, False, False, False)
    End Sub
    Private Sub frmDDL_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        If Me.Visible = True Then
            ' With Height 500, CaptionHeight 23 and Y 10: 500 - 23 - 17 = 460.
            TxtSQL.Height = CInt(Me.Height - SystemInformation.CaptionHeight - TxtSQL.Location.Y * 1.7)
            TxtSQL.Width = Me.Width - TxtSQL.Location.X * 10
            CmdClose.Left = Me.Width - CmdClose.Width * 2
        End If
    End Sub
    Private Sub ChkWordwrap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkWordwrap.CheckedChanged
        If mActiveForm = True Then
            ' Inverted: a checked box turns wrapping off.
            TxtSQL.WordWrap = Not (ChkWordwrap.Checked)
        End If
        If ChkWordwrap.Checked = False Then
            ChkWordwrap.BackColor = Me.BackColor
        Else
            ChkWordwrap.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub frmDDL_Load(sender As Object, e As EventArgs) Handles Me.Load
        pGetSaveFormSetting(eGetSave.eGet, CType(Me, Form), False, False, True, False, False, False, False, False)
        pRemoveTitleBarCloseButtom(CType(Me, Form))
    End Sub

    Private Sub frmDDL_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        mActiveForm = True
    End Sub
End Class
