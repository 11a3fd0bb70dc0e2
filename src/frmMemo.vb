' Keeps a free-text memo in a text box, reading it from a Shift-JIS file named memo.txt in a
' folder derived from the current connection and user when the form loads, and writing it back
' when the form closes. Loading restores saved form settings, reads the memo, then adds the form
' title to frmTables' window list. Closing saves the memo, then the settings, then removes the
' title from that list. pGetMemo and pSaveMemo let other code trigger the same read or write.
Imports System.IO
Imports System.Text
Public Class frmMemo

    Private Sub CmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub

    Private Sub CmdClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdClear.Click
        Dim r As MsgBoxResult
        ' Only Yes empties the box; the file itself changes only when the memo is next saved.
        r = MsgBox("全てクリアします.", vbQuestion + vbYesNo, "確認")
        If r = vbYes Then
            TxtMemo.Text = ""
        End If
    End Sub

    Private Sub frmMemo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Because saving runs on every close, text emptied with Clear leaves no memo file behind.
        GetSaveMemo(basComm.eGetSave.eSave)
        basCommForm.pGetSaveFormSetting(basComm.eGetSave.eSave, Me, True, False, True, False, False, False, False, False)
        ' The entry is matched by the form title added in Load, so the title must stay unchanged
        ' while the form is open.
        frmTables.pLstWindows2Remove(Me.Text)
    End Sub

    Private Sub frmMemo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        basCommForm.pGetSaveFormSetting(basComm.eGetSave.eGet, Me, True, False, True, True, False, False, False, False)
        GetSaveMemo(basComm.eGetSave.eGet)

        basCommForm.pAddListBoxItem(Me.Text, frmTables.LstWindow, _
                                    True, False, True, False, False, False, True)
    End Sub

    Private Sub frmMemo_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim WH As basCommForm.pinfWH
        WH = basCommForm.pGetFormClientSize(Me)
        ' The text box's left offset serves as the margin on both sides: client width 400 and Left
        ' 8 give width 384.
        Me.TxtMemo.Width = WH.w - (Me.TxtMemo.Left * 2)
        ' The left offset is reused as the bottom margin: client height 300, Top 40, Left 8 give
        ' height 252.
        Me.TxtMemo.Height = WH.h - Me.TxtMemo.Top - Me.TxtMemo.Left
        ' Puts the button's right edge in line with the text box's right edge.
        Me.CmdClose.Left = WH.w - Me.TxtMemo.Left - Me.CmdClose.Width
    End Sub

    Public Sub pGetMemo()
        GetSaveMemo(basComm.eGetSave.eGet)
    End Sub
    Public Sub pSaveMemo()
        GetSaveMemo(basComm.eGetSave.eSave)
    End Sub
    ''' <summary>
    ''' メモ取得保存
    ''' </summary>
    Private Sub GetSaveMemo(ByVal bolGet As basComm.eGetSave)

        Dim strPath As String
        Dim strFileName As String
        Dim strData As String

        ' The folder depends on the current connection and user, so each combination keeps its own
        ' memo file.
        strPath = basOracleTool.pGetPath2ConnectUser(basOracleTool.pinfConn.Connect, basOracleTool.pinfConn.User)
        strFileName = "memo.txt"
        strData = ""
        strFileName = basFile.pAdd_PathFileNet(strPath, strFileName)

        Try
            If bolGet = basComm.eGetSave.eGet Then
                '取得処理
                If File.Exists(strFileName) = True Then
                    ' Reading and writing both use Shift-JIS, so the file round-trips without
                    ' changing encoding.
                    Dim sr1 As StreamReader = New StreamReader(strFileName, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    Try
                        Do

                            '１行ずつ読み込む
                            strData = sr1.ReadLine()
                            '１行ずつ表示する
                            If strData IsNot Nothing Then
                                ' Each line read is appended to whatever the box already holds.
                                ' The first line is set directly so no leading newline appears,
                                ' and later lines are joined with vbNewLine.
                                If TxtMemo.Text.Length = 0 Then
                                    Me.TxtMemo.Text = strData
                                Else
                                    Me.TxtMemo.Text = Me.TxtMemo.Text & vbNewLine & strData
                                End If
                            End If
                            '全て読み込んだら終了
                        Loop Until strData Is Nothing
                        ' Puts the caret after the last character.
                        Me.TxtMemo.SelectionStart = Me.TxtMemo.Text.Length

                    Catch ex As Exception
                    Finally
                        '閉じる
                        sr1.Close()
                    End Try
                End If


            Else
                '保存処理
                Call basFile.pFileDelete(strFileName, "")
                ' The old file is deleted first, so empty text leaves no file at all.
                If Me.TxtMemo.Text.Length = 0 Then
                Else


                    ' False means overwrite rather than append.
                    Dim sr2 As StreamWriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    Try
                        sr2.WriteLine(Me.TxtMemo.Text)

                    Finally
                        '閉じる
                        sr2.Close()
                    End Try
                End If

            End If
        Catch ex As Exception
            ' Path, delete and write errors end up here. Read errors are caught by the inner
            ' handler and never reach this message.
            MsgBox(ex.Message, vbExclamation, "エラー")
        End Try


    End Sub

End Class
