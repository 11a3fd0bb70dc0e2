Partial Class frmSQL
    Inherits System.Windows.Forms.Form

    Friend WithEvents LstValue As System.Windows.Forms.ListBox
    Friend WithEvents CmdCloseValue As System.Windows.Forms.Button
    Friend WithEvents TxtColumnName As System.Windows.Forms.TextBox
    Friend WithEvents TxtType As System.Windows.Forms.TextBox
    Friend WithEvents TxtMark As System.Windows.Forms.TextBox
    Friend WithEvents CmdMove As System.Windows.Forms.Button
    Friend WithEvents objlblStatusTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TxtSQL As System.Windows.Forms.RichTextBox
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents TxtFind As System.Windows.Forms.TextBox
    Friend WithEvents LstValueWhere As System.Windows.Forms.ListBox
    Friend WithEvents objMenuPopUpLayout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuPopUpGroupCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdResetHeight As System.Windows.Forms.Button
    Friend WithEvents cmdMin As System.Windows.Forms.Button
    Friend WithEvents cmbFontName As ComboBox
    Friend WithEvents objMenuPopUpSelectALL As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As Windows.Forms.ToolStripSeparator
End Class
