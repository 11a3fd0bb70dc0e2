''' <summary>
''' Window helpers done with Windows Forms itself (no user32 calls).
''' </summary>
Public Module basWinAPI

    '----------------------------------------------------------------------------
    '　機能：タイトルバーの[×]を無効にする. ユーザーによる閉じる操作(CloseReason.UserClosing)を
    '　　　　取り消す. アプリ終了・MDI 親の終了では閉じる.
    '----------------------------------------------------------------------------
    Public Sub pRemoveTitleBarCloseButtom(frm As Form)
        RemoveHandler frm.FormClosing, AddressOf mCancelUserClosing
        AddHandler frm.FormClosing, AddressOf mCancelUserClosing
    End Sub

    Private Sub mCancelUserClosing(sender As Object, e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
    End Sub

End Module
