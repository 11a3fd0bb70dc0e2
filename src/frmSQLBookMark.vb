' Collects a bookmark name, comment and SQL text, checks that all three are filled and that the
' SQL is not already stored, then appends one tab-joined entry to the bookmark list box on frmMDI
' and closes. Duplicate detection compares the new SQL against each stored entry after stripping
' whitespace and case. The form's settings are restored on load and saved on close through the
' same settings call.
Imports veldeVex.basComm

Public Class frmSQLBookMark

    Private Sub frmSQLBookMark_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        '画面情報控えます

        Call basCommForm.pGetSaveFormSetting(basComm.eGetSave.eSave, Me, False, False, True, False, False, False, False, False)

    End Sub

    ''' <summary>
    ''' Uses the same flag set as the save call on close, so the restored values correspond to what
    ''' was saved.
    ''' </summary>
    Private Sub frmSQLBookMark_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '画面情報戻します

        Call basCommForm.pGetSaveFormSetting(basComm.eGetSave.eGet, Me, False, False, True, False, False, False, False, False)

    End Sub

    Private Sub CmdUpDate_Click(sender As Object, e As EventArgs) Handles CmdUpDate.Click

        Dim strMsg As String = ""
        Dim wkText As String = ""

        ' The checks run in order and stop at the first empty field, focusing it, so only one
        ' message appears per click.
        If basComm.IsNull(TxtBookMark.Text, True) = True Then
            strMsg = "登録名が未設定です."
            MsgBox(strMsg, vbCritical, "確認")
            TxtBookMark.Focus()
            Return
        End If

        If basComm.IsNull(TxtComment.Text, True) = True Then
            strMsg = "コメントが未設定です."
            MsgBox(strMsg, vbCritical, "確認")
            TxtComment.Focus()
            Return
        End If

        If basComm.IsNull(TxtSQL.Text, True) = True Then
            strMsg = "SQL文が未設定です."
            MsgBox(strMsg, vbCritical, "確認")
            TxtSQL.Focus()
            Return
        End If

        ' Reached only when all three fields are filled.
        If ChkBookMark2Overlap() = basComm.eRetCode.failed Then
            'SQL文において、BookMark2が登録されているか、チェック
            strMsg = "SQL文は、既にBookMark登録済みです."
            MsgBox(strMsg, vbCritical, "確認")
            TxtSQL.Focus()
            Return
        End If

        ' CRLF is first folded to LF so a Windows line break becomes a single <CRLF> marker, not
        ' two; tabs are escaped so they cannot be confused with the field separator, e.g. "a" CRLF
        ' "b" TAB "c" becomes "a<CRLF>b<TAB>c".
        wkText = Replace(Replace(TxtSQL.Text, vbCrLf, vbLf), vbLf, "<CRLF>")
        wkText = Replace(wkText, vbTab, "<TAB>")

        ' Stored as name, comment and escaped SQL joined by tabs, the three-field layout
        ' ChkBookMark2Overlap splits apart.
        wkText = TxtBookMark.Text & vbTab & TxtComment.Text & vbTab & wkText
        Call basCommForm.pAddListBoxItem(wkText, frmMDI.LstBookMark, True, False, False, False, False, False, True)

        Me.Close()

    End Sub

    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns failed on the first stored SQL that matches the edited SQL once whitespace is
    ''' removed and case ignored, and ok otherwise.
    ''' </summary>
    Private Function ChkBookMark2Overlap() As basComm.eRetCode

        ChkBookMark2Overlap = basComm.eRetCode.ok

        Dim wkText As String = ""
        Dim wkText2 As String = ""
        Dim strWorks() As String
        Dim ii As Integer = 0

        ' An empty list cannot hold a duplicate, so ok is returned without scanning.
        If frmMDI.LstBookMark.Items.Count = 0 Then
            Exit Function
        End If

        ' Line breaks and tabs become spaces and then all spaces are removed, so "SELECT *" CRLF
        ' "FROM t" and "select * from t" both reduce to "select*fromt".
        wkText = LCase(Replace(TxtSQL.Text, vbLf, " "))
        wkText = LCase(Replace(wkText, vbCr, " "))
        wkText = Replace(wkText, vbTab, " ")
        wkText = Replace(wkText, " ", "")

        For ii = 0 To frmMDI.LstBookMark.Items.Count - 1

            strWorks = Split(frmMDI.LstBookMark.Items(ii).ToString, vbTab)

            ' Only entries with exactly three tab-separated fields (name, comment, SQL) are
            ' compared, taking the SQL from the third field.
            If 2 = UBound(strWorks) Then

                ' The stored markers are turned back into spaces so that they are stripped like
                ' the edited text's whitespace.
                wkText2 = Replace(strWorks(2), "<CRLF>", " ")
                wkText2 = Replace(wkText2, "<TAB>", " ")
                wkText2 = LCase(Replace(wkText2, " ", ""))

                If wkText2 = wkText Then
                    'SQL文において、BookMark2が登録されているか、チェック
                    'SQL Format 内容 = BookMark内容(空白、CR、LF無視にて）
                    ChkBookMark2Overlap = basComm.eRetCode.failed
                    Exit For
                End If

            End If

        Next

    End Function

End Class
