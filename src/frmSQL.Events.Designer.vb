Partial Class frmSQL
    Inherits System.Windows.Forms.Form

    Friend WithEvents objStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents objlblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents objGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CmdExecute As System.Windows.Forms.Button
    Friend WithEvents ChkSelect As System.Windows.Forms.CheckBox
    Friend WithEvents TxtMaxNum As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents CmdClear As System.Windows.Forms.Button
    Friend WithEvents TxtSQLErr As System.Windows.Forms.TextBox
    Friend WithEvents objToolTip As System.Windows.Forms.ToolTip


    Friend WithEvents CmdHistory As System.Windows.Forms.Button
    Friend WithEvents CmdExcel As System.Windows.Forms.Button
    Friend WithEvents objlblStatusNum As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CmdBookMarkF As System.Windows.Forms.Button
    Friend WithEvents CmdBookMarkS As System.Windows.Forms.Button
    Friend WithEvents CmbFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents objMenuPopup2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents objMenuPopUpPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuPopUpClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuPopUpCodeVB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuPopUpCodePLSQL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdExcel2 As System.Windows.Forms.Button
    Friend WithEvents objGridF As System.Windows.Forms.DataGridView
    Friend WithEvents CmdCloseLog As System.Windows.Forms.Button
    Friend WithEvents ChkEXPLAIN As System.Windows.Forms.CheckBox
    Friend WithEvents objMenuPopUpPutIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdStop As System.Windows.Forms.Button
    Private WithEvents lblBar As System.Windows.Forms.Label
    Friend WithEvents lstItem As System.Windows.Forms.ListBox
    Friend WithEvents objMenuPopUpSaveItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents pnlSaveSQL As System.Windows.Forms.Panel
    Private WithEvents lblSaveNameFrom As System.Windows.Forms.Label
    Private WithEvents TxtSaveSQLNameFrom As System.Windows.Forms.TextBox
    Private WithEvents CmdSaveSQLClose As System.Windows.Forms.Button
    Private WithEvents CmdSaveSQL As System.Windows.Forms.Button
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents txtSaveSQLName As System.Windows.Forms.TextBox
    Friend WithEvents CmdSQLWindow As System.Windows.Forms.Button
    Friend WithEvents objMenuPopupItem As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents objMenuItemDel1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuItemDelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdUpDate As System.Windows.Forms.Button
    Friend WithEvents lblCommit As System.Windows.Forms.Label
    Friend WithEvents objMenuPopUpWhere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdNext As System.Windows.Forms.Button
    Friend WithEvents CmdPrev As System.Windows.Forms.Button
    Friend WithEvents LstHistoryCurr As System.Windows.Forms.ListBox
    Friend WithEvents objMenuPopUpGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanValue As System.Windows.Forms.Panel
End Class
