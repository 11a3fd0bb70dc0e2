' Keeps a list of past SQL statements for one connection and user, shows the chosen entry in a
' preview box, and hands it back to a rich text box on an frmSQL form. The history lives in a text
' file that pGetSqlHistory loads and pFormClose writes back, one entry per line with embedded line
' feeds encoded as "<CRLF>". Closing by the user only hides the form, so the same instance and its
' list survive between uses. Selection changes fill the preview; Enter or double-click copies the
' preview into pobjText.
Option Explicit On

Public Class frmSQLHistory
    ''' <summary>
    ''' Set on the first Shown so the initial layout pass runs once.
    ''' </summary>
    Private mActiveForm As Boolean = False
    ''' <summary>
    ''' Editor that receives the chosen SQL; it must be set before the user selects or presses
    ''' Escape.
    ''' </summary>
    Public pobjText As RichTextBox = Nothing
    Public pobjForm As frmSQL = Nothing

    Private mRetVal As Integer = 0
    Private mbolEvents As Boolean = False

    Private Sub frmSQLHistory_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub
    Private Sub frmSQLHistory_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    ''' <summary>
    ''' Unless the application itself is exiting, the close is cancelled and the form hidden, so
    ''' Close() elsewhere acts as a hide.
    ''' </summary>
    Public Sub frmSQLHistory_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' --- 強制終了の時はそのまま終了.
        If e.CloseReason = CloseReason.ApplicationExitCall Then
            Exit Sub
        End If
        basCommForm.pGetSaveFormSetting(eGetSave.eSave, Me)
        Me.Visible = False
        e.Cancel = True
        Exit Sub

    End Sub

    Private Sub frmSQLHistory_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode

            Case Keys.Escape

                ' Focus goes to the owner form first, then its text box, so the caret returns to
                ' the editor before this form hides.
                pobjForm.Focus()
                pobjText.Focus()
                Me.Close()
                Exit Sub
        End Select
    End Sub

    Private Sub frmSQLHistory_Load(sender As Object, e As EventArgs) Handles Me.Load

        basCommForm.pGetSaveFormSetting(eGetSave.eGet, Me)

        mActiveForm = False
        ' Lets Escape reach the form's KeyDown even while the list has focus.
        Me.KeyPreview = True

    End Sub
    ''' <summary>
    ''' Layout is skipped while hidden; Shown calls this once the form is visible. Example: client
    ''' 400x300, list top 10, preview left 8 and height 80 give preview width 384 and top 210, and
    ''' list height 200.
    ''' </summary>
    Private Sub frmSQLHistory_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.Visible = False Then
            GoTo EndRoutine
        End If
        Dim pinfWH As basCommForm.pinfWH = pGetFormClientSize(Me)
        Dim lngTop As Integer = LstHistory.Top

        TxtSQL.Width = pinfWH.w - TxtSQL.Left * 2
        TxtSQL.Top = pinfWH.h - TxtSQL.Height - lngTop

        LstHistory.Height = TxtSQL.Top - lngTop
        LstHistory.Width = TxtSQL.Width

EndRoutine:

        Exit Sub
    End Sub

    Private Sub frmSQLHistory_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If mActiveForm = True Then Exit Sub
        mActiveForm = True
        frmSQLHistory_Resize(sender, e)
    End Sub
    Public Sub pGetSqlHistory()
        ' The True argument has no effect on loading.
        GetSaveSqlHistory(eGetSave.eGet, True)
    End Sub
    Public Sub pSaveSqlHistory()
        GetSaveSqlHistory(eGetSave.eSave, False)
    End Sub
    ''' <summary>
    ''' Loading skips blank lines and stops when ReadLine returns Nothing; read errors are ignored,
    ''' leaving whatever was loaded so far. Saving with bolClear deletes the file; otherwise an
    ''' empty list leaves the file untouched, and a non-empty list replaces it.
    ''' </summary>
    Private Sub GetSaveSqlHistory(bolGet As eGetSave, Optional bolClear As Boolean = False)
        Dim strFileName As String = ""
        Dim strHistoryPath As String = pGetPath2ConnectUser(pinfConn.Connect, pinfConn.User)
        Dim strBuf As String = ""
        Dim strSql As String = ""
        Dim lngLen As Integer = 0
        Dim strFormat As String = ""
        Dim dblTime As Double = 0
        Dim lngIdx As Integer = 0

        Call pCreatePath(strHistoryPath)

        strFileName = pAdd_PathFileNet(strHistoryPath, "SqlHistory.lst")

        If bolGet = eGetSave.eGet Then

            LstHistory.Items.Clear()

            If System.IO.File.Exists(strFileName) = True Then
                Dim objFile As New System.IO.StreamReader(strFileName)
                Try
                    Do
                        strBuf = objFile.ReadLine
                        If strBuf <> "" Then
                            strBuf = Replace(strBuf, "<CRLF>", vbLf)
                            LstHistory.Items.Add(strBuf)
                        End If
                    Loop While strBuf IsNot Nothing
                Catch ex As Exception
                    ' --- エラーが発生しても何もしない。
                Finally
                    objFile.Close()
                End Try
            End If

        Else
            If bolClear = True Then
                If System.IO.File.Exists(strFileName) = True Then
                    System.IO.File.Delete(strFileName)
                End If
            Else
                If LstHistory.Items.Count = 0 Then GoTo EndRoutine

                If System.IO.File.Exists(strFileName) = True Then
                    System.IO.File.Delete(strFileName)
                End If

                Dim objFile As New System.IO.StreamWriter(strFileName)

                Try
                    For lngIdx = 0 To LstHistory.Items.Count - 1
                        ' Line feeds become "<CRLF>" so each multi-line statement fits on one file
                        ' line.
                        strBuf = Replace(LstHistory.Items(lngIdx).ToString, vbLf, "<CRLF>")

                        objFile.WriteLine(strBuf)
                    Next
                Catch ex As Exception

                Finally
                    objFile.Close()
                End Try
            End If
        End If

EndRoutine:

        Exit Sub
    End Sub
    Private Sub LstHistory_DoubleClick(sender As Object, e As EventArgs) Handles LstHistory.DoubleClick
        If LstHistory.SelectedIndex = -1 Then GoTo EndRoutine

        ' The preview text is copied, not the raw list item, so the tab split and space trimming
        ' done on selection carry over.
        pobjText.Text = TxtSQL.Text
        pobjText.Focus()
        pobjText.SelectionStart = pobjText.Text.Length
        Me.Visible = False
        System.Windows.Forms.Application.DoEvents()

EndRoutine:

        Exit Sub
    End Sub
    Private Sub LstHistory_KeyDown(sender As Object, e As KeyEventArgs) Handles LstHistory.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                If LstHistory.SelectedIndex = -1 Then GoTo EndRoutine
                ' Enter behaves like a double-click.
                LstHistory_DoubleClick(sender, e)

            Case Keys.Delete
                If LstHistory.SelectedIndex = -1 Then GoTo EndRoutine

                ' The index is remembered so the selection stays at the same position after
                ' deletion, or moves to the last item when the end was removed.
                Dim iIdx As Integer = LstHistory.SelectedIndex

                objMenuDel_Click(sender, e)

                If LstHistory.Items.Count = 0 Then
                    TxtSQL.Text = ""
                ElseIf LstHistory.Items.Count > iIdx Then
                    LstHistory.SelectedIndex = iIdx
                Else
                    LstHistory.SelectedIndex = LstHistory.Items.Count - 1
                End If
        End Select


EndRoutine:
        Exit Sub
    End Sub
    Private Sub objMenuDel_Click(sender As Object, e As EventArgs) Handles objMenuDel.Click
        If LstHistory.Items.Count = 0 Then GoTo EndRoutine
        If LstHistory.SelectedIndex = -1 Then
            GoTo EndRoutine
        End If

        Try
            ' Selected texts are gathered first, because removing items while walking
            ' SelectedIndices would shift the remaining indices; removal is then by value.
            Dim strDelSql(LstHistory.SelectedIndices.Count - 1) As String
            Dim i As Integer

            For i = 0 To LstHistory.SelectedIndices.Count - 1
                strDelSql(i) = CStr(LstHistory.Items(LstHistory.SelectedIndices(i)))
            Next
            For i = 0 To strDelSql.Length - 1
                LstHistory.Items.Remove(strDelSql(i))
            Next
        Catch ex As Exception
        End Try

EndRoutine:
        Exit Sub
    End Sub
    Private Sub objMenuDelAll_Click(sender As Object, e As EventArgs) Handles objMenuDelAll.Click
        If LstHistory.Items.Count = 0 Then GoTo EndRoutine

        Dim strBuf As String = "SQL履歴を全て削除します."

        ' mRetVal holds the answer; anything but Yes leaves the history intact.
        mRetVal = MsgBox(strBuf, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "確認")
        If mRetVal <> MsgBoxResult.Yes Then
            GoTo EndRoutine
        End If

        TxtSQL.Text = ""
        LstHistory.Items.Clear()
        ' Deletes the history file as well, so the cleared list is not reloaded.
        GetSaveSqlHistory(eGetSave.eSave, True)

EndRoutine:
        Exit Sub
    End Sub
    Public Sub pFormClose()
        basCommForm.pGetSaveFormSetting(eGetSave.eSave, Me, True)
        ' bolClear defaults to False, so the current list is written out.
        GetSaveSqlHistory(eGetSave.eSave)
    End Sub

    Private Sub LstHistory_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstHistory.SelectedIndexChanged
        ' mbolEvents blocks re-entry while this handler runs.
        If mbolEvents = True Then Exit Sub

        mbolEvents = True ' --- 多重発生抑止.

        If IsNull(LstHistory.Text) = False Then
            Dim strSQL As String = LstHistory.Text
            Dim strField() As String = Nothing
            ' For a tab-separated entry, only the second field is shown.
            If strSQL.IndexOf(vbTab) > -1 Then
                strField = Split(strSQL, vbTab)
                strSQL = strField(1)
            End If
            ' Each pass removes one space after every line feed, so up to three leading spaces per
            ' line are stripped; "a" & vbLf & "   b" becomes "a" & vbLf & "b".
            strSQL = strSQL.Replace(vbLf & " ", vbLf)
            strSQL = strSQL.Replace(vbLf & " ", vbLf)
            strSQL = strSQL.Replace(vbLf & " ", vbLf)
            strSQL = strSQL.Replace("<TAB>", vbTab)
            TxtSQL.Text = strSQL

        Else
            TxtSQL.Text = ""
        End If

        mbolEvents = False ' --- 多重発生抑止. 
    End Sub
End Class
