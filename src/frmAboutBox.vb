''' <summary>
''' Help > バージョン情報: the program's name and version. OK (DialogResult.OK) closes it.
''' </summary>
Public Class frmAboutBox

    Private Sub frmAboutBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblTitle.Text = Application.ProductName
        lblVersion.Text = "バージョン " & basComm.pGetAppVersion(True)
    End Sub

End Class
