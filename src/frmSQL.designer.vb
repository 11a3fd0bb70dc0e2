Partial Class frmSQL
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQL))
        Me.objStatus = New System.Windows.Forms.StatusStrip()
        Me.objlblStatusNum = New System.Windows.Forms.ToolStripStatusLabel()
        Me.objlblStatusTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.objlblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.objGrid = New System.Windows.Forms.DataGridView()
        Me.objMenuPopup2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.objMenuPopUpPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuPopUpClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuPopUpCodeVB = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuPopUpCodePLSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuPopUpPutIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuPopUpSaveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuPopUpWhere = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuPopUpGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuPopUpGroupCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuPopUpLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdExecute = New System.Windows.Forms.Button()
        Me.ChkSelect = New System.Windows.Forms.CheckBox()
        Me.TxtMaxNum = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.CmdClear = New System.Windows.Forms.Button()
        Me.TxtSQLErr = New System.Windows.Forms.TextBox()
        Me.objToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdHistory = New System.Windows.Forms.Button()
        Me.CmdExcel = New System.Windows.Forms.Button()
        Me.CmdBookMarkF = New System.Windows.Forms.Button()
        Me.CmdBookMarkS = New System.Windows.Forms.Button()
        Me.CmdExcel2 = New System.Windows.Forms.Button()
        Me.CmbFontSize = New System.Windows.Forms.ComboBox()
        Me.CmdSQLWindow = New System.Windows.Forms.Button()
        Me.CmdUpDate = New System.Windows.Forms.Button()
        Me.CmdNext = New System.Windows.Forms.Button()
        Me.CmdPrev = New System.Windows.Forms.Button()
        Me.CmdCloseValue = New System.Windows.Forms.Button()
        Me.CmdFind = New System.Windows.Forms.Button()
        Me.cmdResetHeight = New System.Windows.Forms.Button()
        Me.cmdMin = New System.Windows.Forms.Button()
        Me.objGridF = New System.Windows.Forms.DataGridView()
        Me.CmdCloseLog = New System.Windows.Forms.Button()
        Me.ChkEXPLAIN = New System.Windows.Forms.CheckBox()
        Me.CmdStop = New System.Windows.Forms.Button()
        Me.lblBar = New System.Windows.Forms.Label()
        Me.lstItem = New System.Windows.Forms.ListBox()
        Me.objMenuPopupItem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.objMenuItemDel1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuItemDelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlSaveSQL = New System.Windows.Forms.Panel()
        Me.lblSaveNameFrom = New System.Windows.Forms.Label()
        Me.TxtSaveSQLNameFrom = New System.Windows.Forms.TextBox()
        Me.CmdSaveSQLClose = New System.Windows.Forms.Button()
        Me.CmdSaveSQL = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSaveSQLName = New System.Windows.Forms.TextBox()
        Me.lblCommit = New System.Windows.Forms.Label()
        Me.LstHistoryCurr = New System.Windows.Forms.ListBox()
        Me.PanValue = New System.Windows.Forms.Panel()
        Me.LstValueWhere = New System.Windows.Forms.ListBox()
        Me.TxtFind = New System.Windows.Forms.TextBox()
        Me.TxtMark = New System.Windows.Forms.TextBox()
        Me.TxtType = New System.Windows.Forms.TextBox()
        Me.TxtColumnName = New System.Windows.Forms.TextBox()
        Me.LstValue = New System.Windows.Forms.ListBox()
        Me.CmdMove = New System.Windows.Forms.Button()
        Me.TxtSQL = New System.Windows.Forms.RichTextBox()
        Me.cmbFontName = New System.Windows.Forms.ComboBox()
        Me.objMenuPopUpSelectALL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.objStatus.SuspendLayout()
        CType(Me.objGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.objMenuPopup2.SuspendLayout()
        CType(Me.objGridF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.objMenuPopupItem.SuspendLayout()
        Me.pnlSaveSQL.SuspendLayout()
        Me.PanValue.SuspendLayout()
        Me.SuspendLayout()
        '
        'objStatus
        '
        Me.objStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objlblStatusNum, Me.objlblStatusTime, Me.objlblStatus})
        Me.objStatus.Location = New System.Drawing.Point(0, 531)
        Me.objStatus.Name = "objStatus"
        Me.objStatus.Size = New System.Drawing.Size(801, 22)
        Me.objStatus.TabIndex = 0
        Me.objStatus.Text = "StatusStrip1"
        '
        'objlblStatusNum
        '
        Me.objlblStatusNum.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.objlblStatusNum.MergeIndex = 0
        Me.objlblStatusNum.Name = "objlblStatusNum"
        Me.objlblStatusNum.Size = New System.Drawing.Size(14, 17)
        Me.objlblStatusNum.Text = " -"
        '
        'objlblStatusTime
        '
        Me.objlblStatusTime.Name = "objlblStatusTime"
        Me.objlblStatusTime.Size = New System.Drawing.Size(12, 17)
        Me.objlblStatusTime.Text = "-"
        '
        'objlblStatus
        '
        Me.objlblStatus.Name = "objlblStatus"
        Me.objlblStatus.Size = New System.Drawing.Size(10, 17)
        Me.objlblStatus.Text = " "
        '
        'objGrid
        '
        Me.objGrid.AllowUserToAddRows = False
        Me.objGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.objGrid.ContextMenuStrip = Me.objMenuPopup2
        Me.objGrid.Location = New System.Drawing.Point(3, 299)
        Me.objGrid.Name = "objGrid"
        Me.objGrid.RowTemplate.Height = 21
        Me.objGrid.Size = New System.Drawing.Size(666, 189)
        Me.objGrid.TabIndex = 1
        Me.objGrid.TabStop = False
        '
        'objMenuPopup2
        '
        Me.objMenuPopup2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuPopUpPaste, Me.objMenuPopUpClear, Me.objMenuPopUpSelectALL, Me.ToolStripMenuItem1, Me.objMenuPopUpCodeVB, Me.objMenuPopUpCodePLSQL, Me.objMenuPopUpPutIndex, Me.objMenuPopUpSaveItem, Me.objMenuPopUpWhere, Me.objMenuPopUpGroup, Me.objMenuPopUpGroupCopy, Me.objMenuPopUpLayout})
        Me.objMenuPopup2.Name = "objMenuPopup2"
        Me.objMenuPopup2.Size = New System.Drawing.Size(181, 274)
        '
        'objMenuPopUpPaste
        '
        Me.objMenuPopUpPaste.Name = "objMenuPopUpPaste"
        Me.objMenuPopUpPaste.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpPaste.Text = "張付"
        '
        'objMenuPopUpClear
        '
        Me.objMenuPopUpClear.Name = "objMenuPopUpClear"
        Me.objMenuPopUpClear.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpClear.Text = "クリア"
        '
        'objMenuPopUpCodeVB
        '
        Me.objMenuPopUpCodeVB.Name = "objMenuPopUpCodeVB"
        Me.objMenuPopUpCodeVB.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpCodeVB.Text = "作成支援(VB)"
        '
        'objMenuPopUpCodePLSQL
        '
        Me.objMenuPopUpCodePLSQL.Name = "objMenuPopUpCodePLSQL"
        Me.objMenuPopUpCodePLSQL.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpCodePLSQL.Text = "作成支援(PL/SQL)"
        '
        'objMenuPopUpPutIndex
        '
        Me.objMenuPopUpPutIndex.Name = "objMenuPopUpPutIndex"
        Me.objMenuPopUpPutIndex.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpPutIndex.Text = "INDEXの内容"
        '
        'objMenuPopUpSaveItem
        '
        Me.objMenuPopUpSaveItem.Name = "objMenuPopUpSaveItem"
        Me.objMenuPopUpSaveItem.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpSaveItem.Text = "項目保存"
        '
        'objMenuPopUpWhere
        '
        Me.objMenuPopUpWhere.Name = "objMenuPopUpWhere"
        Me.objMenuPopUpWhere.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpWhere.Text = "WHERE条件"
        '
        'objMenuPopUpGroup
        '
        Me.objMenuPopUpGroup.Name = "objMenuPopUpGroup"
        Me.objMenuPopUpGroup.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpGroup.Text = "値リスト"
        '
        'objMenuPopUpGroupCopy
        '
        Me.objMenuPopUpGroupCopy.Enabled = False
        Me.objMenuPopUpGroupCopy.Name = "objMenuPopUpGroupCopy"
        Me.objMenuPopUpGroupCopy.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpGroupCopy.Text = "クリップボードへ複写"
        '
        'objMenuPopUpLayout
        '
        Me.objMenuPopUpLayout.Name = "objMenuPopUpLayout"
        Me.objMenuPopUpLayout.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpLayout.Text = "書式"
        Me.objMenuPopUpLayout.Visible = False
        '
        'CmdExecute
        '
        Me.CmdExecute.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdExecute.Location = New System.Drawing.Point(3, 2)
        Me.CmdExecute.Name = "CmdExecute"
        Me.CmdExecute.Size = New System.Drawing.Size(44, 21)
        Me.CmdExecute.TabIndex = 3
        Me.CmdExecute.TabStop = False
        Me.CmdExecute.Text = "実行"
        Me.objToolTip.SetToolTip(Me.CmdExecute, "SQL文の実行([F5] or [CTRL]+[E])")
        Me.CmdExecute.UseVisualStyleBackColor = False
        '
        'ChkSelect
        '
        Me.ChkSelect.AutoSize = True
        Me.ChkSelect.Location = New System.Drawing.Point(117, 5)
        Me.ChkSelect.Name = "ChkSelect"
        Me.ChkSelect.Size = New System.Drawing.Size(72, 16)
        Me.ChkSelect.TabIndex = 4
        Me.ChkSelect.TabStop = False
        Me.ChkSelect.Text = "Select文"
        Me.objToolTip.SetToolTip(Me.ChkSelect, "DDL/DML実行はチェックをはずしてください")
        Me.ChkSelect.UseVisualStyleBackColor = True
        '
        'TxtMaxNum
        '
        Me.TxtMaxNum.Location = New System.Drawing.Point(245, 4)
        Me.TxtMaxNum.Name = "TxtMaxNum"
        Me.TxtMaxNum.Size = New System.Drawing.Size(46, 19)
        Me.TxtMaxNum.TabIndex = 5
        Me.TxtMaxNum.TabStop = False
        Me.TxtMaxNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(218, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "行数"
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Yellow
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Location = New System.Drawing.Point(188, 190)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(298, 38)
        Me.lblMessage.TabIndex = 8
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.Silver
        Me.CmdClose.Location = New System.Drawing.Point(755, 3)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(42, 21)
        Me.CmdClose.TabIndex = 11
        Me.CmdClose.TabStop = False
        Me.CmdClose.Text = "Close"
        Me.objToolTip.SetToolTip(Me.CmdClose, "SQL Windowを閉じる")
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'CmdClear
        '
        Me.CmdClear.BackColor = System.Drawing.SystemColors.Control
        Me.CmdClear.Location = New System.Drawing.Point(713, 3)
        Me.CmdClear.Name = "CmdClear"
        Me.CmdClear.Size = New System.Drawing.Size(42, 21)
        Me.CmdClear.TabIndex = 12
        Me.CmdClear.TabStop = False
        Me.CmdClear.Text = "Clear"
        Me.objToolTip.SetToolTip(Me.CmdClear, "SQL文をクリアする")
        Me.CmdClear.UseVisualStyleBackColor = False
        '
        'TxtSQLErr
        '
        Me.TxtSQLErr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtSQLErr.Location = New System.Drawing.Point(12, 299)
        Me.TxtSQLErr.Multiline = True
        Me.TxtSQLErr.Name = "TxtSQLErr"
        Me.TxtSQLErr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtSQLErr.Size = New System.Drawing.Size(75, 57)
        Me.TxtSQLErr.TabIndex = 13
        Me.TxtSQLErr.TabStop = False
        Me.TxtSQLErr.Visible = False
        '
        'CmdHistory
        '
        Me.CmdHistory.BackColor = System.Drawing.SystemColors.Control
        Me.CmdHistory.Location = New System.Drawing.Point(95, 2)
        Me.CmdHistory.Name = "CmdHistory"
        Me.CmdHistory.Size = New System.Drawing.Size(20, 21)
        Me.CmdHistory.TabIndex = 15
        Me.CmdHistory.TabStop = False
        Me.CmdHistory.Text = "H"
        Me.objToolTip.SetToolTip(Me.CmdHistory, "履歴([CTRL]+[Q] or [H])")
        Me.CmdHistory.UseVisualStyleBackColor = False
        '
        'CmdExcel
        '
        Me.CmdExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdExcel.Location = New System.Drawing.Point(648, 3)
        Me.CmdExcel.Name = "CmdExcel"
        Me.CmdExcel.Size = New System.Drawing.Size(44, 21)
        Me.CmdExcel.TabIndex = 16
        Me.CmdExcel.TabStop = False
        Me.CmdExcel.Text = "Excel"
        Me.objToolTip.SetToolTip(Me.CmdExcel, "Excel出力")
        Me.CmdExcel.UseVisualStyleBackColor = False
        '
        'CmdBookMarkF
        '
        Me.CmdBookMarkF.BackColor = System.Drawing.SystemColors.Control
        Me.CmdBookMarkF.Location = New System.Drawing.Point(591, 3)
        Me.CmdBookMarkF.Name = "CmdBookMarkF"
        Me.CmdBookMarkF.Size = New System.Drawing.Size(28, 21)
        Me.CmdBookMarkF.TabIndex = 17
        Me.CmdBookMarkF.TabStop = False
        Me.CmdBookMarkF.Text = "Bf"
        Me.objToolTip.SetToolTip(Me.CmdBookMarkF, "BookMark参照")
        Me.CmdBookMarkF.UseVisualStyleBackColor = False
        '
        'CmdBookMarkS
        '
        Me.CmdBookMarkS.BackColor = System.Drawing.SystemColors.Control
        Me.CmdBookMarkS.Location = New System.Drawing.Point(619, 3)
        Me.CmdBookMarkS.Name = "CmdBookMarkS"
        Me.CmdBookMarkS.Size = New System.Drawing.Size(29, 21)
        Me.CmdBookMarkS.TabIndex = 18
        Me.CmdBookMarkS.TabStop = False
        Me.CmdBookMarkS.Text = "Bs"
        Me.objToolTip.SetToolTip(Me.CmdBookMarkS, "BookMark保存")
        Me.CmdBookMarkS.UseVisualStyleBackColor = False
        '
        'CmdExcel2
        '
        Me.CmdExcel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdExcel2.Location = New System.Drawing.Point(692, 3)
        Me.CmdExcel2.Name = "CmdExcel2"
        Me.CmdExcel2.Size = New System.Drawing.Size(21, 21)
        Me.CmdExcel2.TabIndex = 20
        Me.CmdExcel2.TabStop = False
        Me.CmdExcel2.Text = "Excel"
        Me.objToolTip.SetToolTip(Me.CmdExcel2, "Excel出力(縦出力)")
        Me.CmdExcel2.UseVisualStyleBackColor = False
        '
        'CmbFontSize
        '
        Me.CmbFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFontSize.FormattingEnabled = True
        Me.CmbFontSize.Location = New System.Drawing.Point(295, 4)
        Me.CmbFontSize.Name = "CmbFontSize"
        Me.CmbFontSize.Size = New System.Drawing.Size(42, 20)
        Me.CmbFontSize.Sorted = True
        Me.CmbFontSize.TabIndex = 19
        Me.CmbFontSize.TabStop = False
        Me.objToolTip.SetToolTip(Me.CmbFontSize, "フォントサイズの変更")
        '
        'CmdSQLWindow
        '
        Me.CmdSQLWindow.Location = New System.Drawing.Point(189, 2)
        Me.CmdSQLWindow.Name = "CmdSQLWindow"
        Me.CmdSQLWindow.Size = New System.Drawing.Size(28, 21)
        Me.CmdSQLWindow.TabIndex = 213
        Me.CmdSQLWindow.TabStop = False
        Me.CmdSQLWindow.Text = "SW"
        Me.objToolTip.SetToolTip(Me.CmdSQLWindow, "SQLWindowを開く([CTRL] + [W])")
        Me.CmdSQLWindow.UseVisualStyleBackColor = True
        '
        'CmdUpDate
        '
        Me.CmdUpDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdUpDate.Location = New System.Drawing.Point(3, 277)
        Me.CmdUpDate.Name = "CmdUpDate"
        Me.CmdUpDate.Size = New System.Drawing.Size(44, 21)
        Me.CmdUpDate.TabIndex = 214
        Me.CmdUpDate.TabStop = False
        Me.CmdUpDate.Text = "値変更"
        Me.objToolTip.SetToolTip(Me.CmdUpDate, "[F2]で編集モードへ移行し値を変更してください")
        Me.CmdUpDate.UseVisualStyleBackColor = False
        '
        'CmdNext
        '
        Me.CmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CmdNext.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdNext.Location = New System.Drawing.Point(50, 2)
        Me.CmdNext.Name = "CmdNext"
        Me.CmdNext.Size = New System.Drawing.Size(20, 21)
        Me.CmdNext.TabIndex = 216
        Me.CmdNext.TabStop = False
        Me.CmdNext.Text = "<"
        Me.objToolTip.SetToolTip(Me.CmdNext, "次のSQL")
        Me.CmdNext.UseVisualStyleBackColor = False
        '
        'CmdPrev
        '
        Me.CmdPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CmdPrev.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdPrev.Location = New System.Drawing.Point(71, 2)
        Me.CmdPrev.Name = "CmdPrev"
        Me.CmdPrev.Size = New System.Drawing.Size(20, 21)
        Me.CmdPrev.TabIndex = 217
        Me.CmdPrev.TabStop = False
        Me.CmdPrev.Text = ">"
        Me.objToolTip.SetToolTip(Me.CmdPrev, "前のSQL")
        Me.CmdPrev.UseVisualStyleBackColor = False
        '
        'CmdCloseValue
        '
        Me.CmdCloseValue.BackColor = System.Drawing.Color.Silver
        Me.CmdCloseValue.Location = New System.Drawing.Point(164, 3)
        Me.CmdCloseValue.Name = "CmdCloseValue"
        Me.CmdCloseValue.Size = New System.Drawing.Size(52, 21)
        Me.CmdCloseValue.TabIndex = 12
        Me.CmdCloseValue.TabStop = False
        Me.CmdCloseValue.Text = "Close"
        Me.objToolTip.SetToolTip(Me.CmdCloseValue, "SQL Windowを閉じる")
        Me.CmdCloseValue.UseVisualStyleBackColor = False
        '
        'CmdFind
        '
        Me.CmdFind.BackColor = System.Drawing.SystemColors.Control
        Me.CmdFind.Location = New System.Drawing.Point(164, 25)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(52, 21)
        Me.CmdFind.TabIndex = 35
        Me.CmdFind.TabStop = False
        Me.CmdFind.Text = "Find"
        Me.objToolTip.SetToolTip(Me.CmdFind, "文字列の検索")
        Me.CmdFind.UseVisualStyleBackColor = False
        '
        'cmdResetHeight
        '
        Me.cmdResetHeight.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdResetHeight.Location = New System.Drawing.Point(524, 3)
        Me.cmdResetHeight.Name = "cmdResetHeight"
        Me.cmdResetHeight.Size = New System.Drawing.Size(26, 20)
        Me.cmdResetHeight.TabIndex = 222
        Me.cmdResetHeight.TabStop = False
        Me.cmdResetHeight.Text = "↕"
        Me.cmdResetHeight.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.objToolTip.SetToolTip(Me.cmdResetHeight, "Reset SQL Editor Height")
        Me.cmdResetHeight.UseVisualStyleBackColor = True
        '
        'cmdMin
        '
        Me.cmdMin.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdMin.Location = New System.Drawing.Point(556, 3)
        Me.cmdMin.Name = "cmdMin"
        Me.cmdMin.Size = New System.Drawing.Size(26, 20)
        Me.cmdMin.TabIndex = 223
        Me.cmdMin.TabStop = False
        Me.cmdMin.Text = "-"
        Me.cmdMin.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.objToolTip.SetToolTip(Me.cmdMin, "Reset Height / Width")
        Me.cmdMin.UseVisualStyleBackColor = True
        '
        'objGridF
        '
        Me.objGridF.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.objGridF.Location = New System.Drawing.Point(519, 27)
        Me.objGridF.Name = "objGridF"
        Me.objGridF.RowTemplate.Height = 21
        Me.objGridF.Size = New System.Drawing.Size(213, 149)
        Me.objGridF.TabIndex = 21
        Me.objGridF.TabStop = False
        '
        'CmdCloseLog
        '
        Me.CmdCloseLog.BackColor = System.Drawing.Color.Silver
        Me.CmdCloseLog.Location = New System.Drawing.Point(436, 190)
        Me.CmdCloseLog.Name = "CmdCloseLog"
        Me.CmdCloseLog.Size = New System.Drawing.Size(50, 22)
        Me.CmdCloseLog.TabIndex = 23
        Me.CmdCloseLog.Text = "Close"
        Me.CmdCloseLog.UseVisualStyleBackColor = False
        '
        'ChkEXPLAIN
        '
        Me.ChkEXPLAIN.AutoSize = True
        Me.ChkEXPLAIN.Location = New System.Drawing.Point(470, 0)
        Me.ChkEXPLAIN.Name = "ChkEXPLAIN"
        Me.ChkEXPLAIN.Size = New System.Drawing.Size(48, 28)
        Me.ChkEXPLAIN.TabIndex = 24
        Me.ChkEXPLAIN.TabStop = False
        Me.ChkEXPLAIN.Text = "実行" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "計画"
        Me.ChkEXPLAIN.UseVisualStyleBackColor = True
        '
        'CmdStop
        '
        Me.CmdStop.BackColor = System.Drawing.Color.Red
        Me.CmdStop.ForeColor = System.Drawing.Color.Blue
        Me.CmdStop.Location = New System.Drawing.Point(95, 39)
        Me.CmdStop.Name = "CmdStop"
        Me.CmdStop.Size = New System.Drawing.Size(205, 26)
        Me.CmdStop.TabIndex = 26
        Me.CmdStop.Text = "中止"
        Me.CmdStop.UseVisualStyleBackColor = False
        Me.CmdStop.Visible = False
        '
        'lblBar
        '
        Me.lblBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBar.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.lblBar.Location = New System.Drawing.Point(3, 280)
        Me.lblBar.Name = "lblBar"
        Me.lblBar.Size = New System.Drawing.Size(500, 10)
        Me.lblBar.TabIndex = 27
        '
        'lstItem
        '
        Me.lstItem.ContextMenuStrip = Me.objMenuPopupItem
        Me.lstItem.FormattingEnabled = True
        Me.lstItem.ItemHeight = 12
        Me.lstItem.Location = New System.Drawing.Point(519, 182)
        Me.lstItem.Name = "lstItem"
        Me.lstItem.Size = New System.Drawing.Size(213, 88)
        Me.lstItem.TabIndex = 29
        Me.lstItem.TabStop = False
        '
        'objMenuPopupItem
        '
        Me.objMenuPopupItem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuItemDel1, Me.objMenuItemDelAll})
        Me.objMenuPopupItem.Name = "objMenuPopup2"
        Me.objMenuPopupItem.Size = New System.Drawing.Size(123, 48)
        '
        'objMenuItemDel1
        '
        Me.objMenuItemDel1.Name = "objMenuItemDel1"
        Me.objMenuItemDel1.Size = New System.Drawing.Size(122, 22)
        Me.objMenuItemDel1.Text = "選択削除"
        '
        'objMenuItemDelAll
        '
        Me.objMenuItemDelAll.Name = "objMenuItemDelAll"
        Me.objMenuItemDelAll.Size = New System.Drawing.Size(122, 22)
        Me.objMenuItemDelAll.Text = "全て削除"
        '
        'pnlSaveSQL
        '
        Me.pnlSaveSQL.BackColor = System.Drawing.SystemColors.Control
        Me.pnlSaveSQL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSaveSQL.Controls.Add(Me.lblSaveNameFrom)
        Me.pnlSaveSQL.Controls.Add(Me.TxtSaveSQLNameFrom)
        Me.pnlSaveSQL.Controls.Add(Me.CmdSaveSQLClose)
        Me.pnlSaveSQL.Controls.Add(Me.CmdSaveSQL)
        Me.pnlSaveSQL.Controls.Add(Me.Label3)
        Me.pnlSaveSQL.Controls.Add(Me.txtSaveSQLName)
        Me.pnlSaveSQL.Location = New System.Drawing.Point(29, 106)
        Me.pnlSaveSQL.Name = "pnlSaveSQL"
        Me.pnlSaveSQL.Size = New System.Drawing.Size(444, 59)
        Me.pnlSaveSQL.TabIndex = 212
        Me.pnlSaveSQL.Visible = False
        '
        'lblSaveNameFrom
        '
        Me.lblSaveNameFrom.AutoSize = True
        Me.lblSaveNameFrom.Location = New System.Drawing.Point(6, 13)
        Me.lblSaveNameFrom.Name = "lblSaveNameFrom"
        Me.lblSaveNameFrom.Size = New System.Drawing.Size(41, 12)
        Me.lblSaveNameFrom.TabIndex = 5
        Me.lblSaveNameFrom.Text = "変更前"
        Me.lblSaveNameFrom.Visible = False
        '
        'TxtSaveSQLNameFrom
        '
        Me.TxtSaveSQLNameFrom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtSaveSQLNameFrom.Location = New System.Drawing.Point(58, 10)
        Me.TxtSaveSQLNameFrom.Name = "TxtSaveSQLNameFrom"
        Me.TxtSaveSQLNameFrom.ReadOnly = True
        Me.TxtSaveSQLNameFrom.Size = New System.Drawing.Size(256, 19)
        Me.TxtSaveSQLNameFrom.TabIndex = 4
        Me.TxtSaveSQLNameFrom.TabStop = False
        Me.TxtSaveSQLNameFrom.Visible = False
        '
        'CmdSaveSQLClose
        '
        Me.CmdSaveSQLClose.BackColor = System.Drawing.Color.Silver
        Me.CmdSaveSQLClose.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdSaveSQLClose.Location = New System.Drawing.Point(382, 10)
        Me.CmdSaveSQLClose.Name = "CmdSaveSQLClose"
        Me.CmdSaveSQLClose.Size = New System.Drawing.Size(54, 43)
        Me.CmdSaveSQLClose.TabIndex = 3
        Me.CmdSaveSQLClose.TabStop = False
        Me.CmdSaveSQLClose.Text = "Close"
        Me.CmdSaveSQLClose.UseVisualStyleBackColor = False
        '
        'CmdSaveSQL
        '
        Me.CmdSaveSQL.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdSaveSQL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdSaveSQL.Location = New System.Drawing.Point(322, 10)
        Me.CmdSaveSQL.Name = "CmdSaveSQL"
        Me.CmdSaveSQL.Size = New System.Drawing.Size(58, 43)
        Me.CmdSaveSQL.TabIndex = 2
        Me.CmdSaveSQL.TabStop = False
        Me.CmdSaveSQL.Text = "保存"
        Me.CmdSaveSQL.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "名称"
        '
        'txtSaveSQLName
        '
        Me.txtSaveSQLName.Location = New System.Drawing.Point(58, 31)
        Me.txtSaveSQLName.Name = "txtSaveSQLName"
        Me.txtSaveSQLName.Size = New System.Drawing.Size(256, 19)
        Me.txtSaveSQLName.TabIndex = 0
        Me.txtSaveSQLName.TabStop = False
        '
        'lblCommit
        '
        Me.lblCommit.BackColor = System.Drawing.Color.Green
        Me.lblCommit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCommit.ForeColor = System.Drawing.Color.White
        Me.lblCommit.Location = New System.Drawing.Point(53, 278)
        Me.lblCommit.Name = "lblCommit"
        Me.lblCommit.Size = New System.Drawing.Size(53, 19)
        Me.lblCommit.TabIndex = 215
        Me.lblCommit.Text = "Commit"
        Me.lblCommit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstHistoryCurr
        '
        Me.LstHistoryCurr.FormattingEnabled = True
        Me.LstHistoryCurr.ItemHeight = 12
        Me.LstHistoryCurr.Location = New System.Drawing.Point(510, 315)
        Me.LstHistoryCurr.Name = "LstHistoryCurr"
        Me.LstHistoryCurr.Size = New System.Drawing.Size(120, 88)
        Me.LstHistoryCurr.TabIndex = 218
        '
        'PanValue
        '
        Me.PanValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanValue.Controls.Add(Me.LstValueWhere)
        Me.PanValue.Controls.Add(Me.CmdFind)
        Me.PanValue.Controls.Add(Me.TxtFind)
        Me.PanValue.Controls.Add(Me.TxtMark)
        Me.PanValue.Controls.Add(Me.TxtType)
        Me.PanValue.Controls.Add(Me.TxtColumnName)
        Me.PanValue.Controls.Add(Me.LstValue)
        Me.PanValue.Controls.Add(Me.CmdCloseValue)
        Me.PanValue.Location = New System.Drawing.Point(188, 231)
        Me.PanValue.Name = "PanValue"
        Me.PanValue.Size = New System.Drawing.Size(222, 247)
        Me.PanValue.TabIndex = 219
        '
        'LstValueWhere
        '
        Me.LstValueWhere.BackColor = System.Drawing.Color.White
        Me.LstValueWhere.FormattingEnabled = True
        Me.LstValueWhere.ItemHeight = 12
        Me.LstValueWhere.Location = New System.Drawing.Point(4, 202)
        Me.LstValueWhere.Name = "LstValueWhere"
        Me.LstValueWhere.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LstValueWhere.Size = New System.Drawing.Size(120, 28)
        Me.LstValueWhere.TabIndex = 36
        Me.LstValueWhere.Visible = False
        '
        'TxtFind
        '
        Me.TxtFind.Location = New System.Drawing.Point(4, 26)
        Me.TxtFind.Name = "TxtFind"
        Me.TxtFind.Size = New System.Drawing.Size(154, 19)
        Me.TxtFind.TabIndex = 34
        Me.TxtFind.TabStop = False
        '
        'TxtMark
        '
        Me.TxtMark.BackColor = System.Drawing.Color.Red
        Me.TxtMark.ForeColor = System.Drawing.Color.White
        Me.TxtMark.Location = New System.Drawing.Point(4, 177)
        Me.TxtMark.Name = "TxtMark"
        Me.TxtMark.ReadOnly = True
        Me.TxtMark.Size = New System.Drawing.Size(154, 19)
        Me.TxtMark.TabIndex = 33
        Me.TxtMark.TabStop = False
        Me.TxtMark.Visible = False
        '
        'TxtType
        '
        Me.TxtType.BackColor = System.Drawing.Color.Red
        Me.TxtType.ForeColor = System.Drawing.Color.White
        Me.TxtType.Location = New System.Drawing.Point(4, 152)
        Me.TxtType.Name = "TxtType"
        Me.TxtType.ReadOnly = True
        Me.TxtType.Size = New System.Drawing.Size(154, 19)
        Me.TxtType.TabIndex = 32
        Me.TxtType.TabStop = False
        Me.TxtType.Visible = False
        '
        'TxtColumnName
        '
        Me.TxtColumnName.BackColor = System.Drawing.Color.Green
        Me.TxtColumnName.ForeColor = System.Drawing.Color.White
        Me.TxtColumnName.Location = New System.Drawing.Point(4, 4)
        Me.TxtColumnName.Name = "TxtColumnName"
        Me.TxtColumnName.ReadOnly = True
        Me.TxtColumnName.Size = New System.Drawing.Size(154, 19)
        Me.TxtColumnName.TabIndex = 31
        Me.TxtColumnName.TabStop = False
        '
        'LstValue
        '
        Me.LstValue.ContextMenuStrip = Me.objMenuPopup2
        Me.LstValue.FormattingEnabled = True
        Me.LstValue.ItemHeight = 12
        Me.LstValue.Location = New System.Drawing.Point(4, 49)
        Me.LstValue.Name = "LstValue"
        Me.LstValue.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LstValue.Size = New System.Drawing.Size(213, 100)
        Me.LstValue.TabIndex = 30
        Me.LstValue.TabStop = False
        '
        'CmdMove
        '
        Me.CmdMove.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdMove.Location = New System.Drawing.Point(704, 276)
        Me.CmdMove.Name = "CmdMove"
        Me.CmdMove.Size = New System.Drawing.Size(30, 16)
        Me.CmdMove.TabIndex = 220
        Me.CmdMove.TabStop = False
        Me.CmdMove.Text = "↕"
        Me.CmdMove.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdMove.UseVisualStyleBackColor = True
        '
        'TxtSQL
        '
        Me.TxtSQL.ContextMenuStrip = Me.objMenuPopup2
        Me.TxtSQL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSQL.Location = New System.Drawing.Point(3, 27)
        Me.TxtSQL.Name = "TxtSQL"
        Me.TxtSQL.Size = New System.Drawing.Size(510, 244)
        Me.TxtSQL.TabIndex = 221
        Me.TxtSQL.Text = ""
        '
        'cmbFontName
        '
        Me.cmbFontName.BackColor = System.Drawing.Color.White
        Me.cmbFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontName.ForeColor = System.Drawing.Color.Black
        Me.cmbFontName.FormattingEnabled = True
        Me.cmbFontName.Location = New System.Drawing.Point(343, 4)
        Me.cmbFontName.Name = "cmbFontName"
        Me.cmbFontName.Size = New System.Drawing.Size(123, 20)
        Me.cmbFontName.TabIndex = 224
        Me.cmbFontName.TabStop = False
        '
        'objMenuPopUpSelectALL
        '
        Me.objMenuPopUpSelectALL.Name = "objMenuPopUpSelectALL"
        Me.objMenuPopUpSelectALL.Size = New System.Drawing.Size(180, 22)
        Me.objMenuPopUpSelectALL.Text = "全選択"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(177, 6)
        '
        'frmSQL
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(801, 553)
        Me.Controls.Add(Me.cmbFontName)
        Me.Controls.Add(Me.cmdMin)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.cmdResetHeight)
        Me.Controls.Add(Me.CmdSQLWindow)
        Me.Controls.Add(Me.CmdMove)
        Me.Controls.Add(Me.PanValue)
        Me.Controls.Add(Me.LstHistoryCurr)
        Me.Controls.Add(Me.CmdPrev)
        Me.Controls.Add(Me.CmdNext)
        Me.Controls.Add(Me.lblCommit)
        Me.Controls.Add(Me.CmdUpDate)
        Me.Controls.Add(Me.pnlSaveSQL)
        Me.Controls.Add(Me.lstItem)
        Me.Controls.Add(Me.CmdStop)
        Me.Controls.Add(Me.CmdCloseLog)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.objGridF)
        Me.Controls.Add(Me.CmbFontSize)
        Me.Controls.Add(Me.CmdHistory)
        Me.Controls.Add(Me.TxtSQLErr)
        Me.Controls.Add(Me.objStatus)
        Me.Controls.Add(Me.TxtMaxNum)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmdExecute)
        Me.Controls.Add(Me.objGrid)
        Me.Controls.Add(Me.lblBar)
        Me.Controls.Add(Me.TxtSQL)
        Me.Controls.Add(Me.ChkSelect)
        Me.Controls.Add(Me.ChkEXPLAIN)
        Me.Controls.Add(Me.CmdExcel2)
        Me.Controls.Add(Me.CmdBookMarkF)
        Me.Controls.Add(Me.CmdClear)
        Me.Controls.Add(Me.CmdExcel)
        Me.Controls.Add(Me.CmdBookMarkS)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Name = "frmSQL"
        Me.ShowInTaskbar = False
        Me.Text = "SQL Window"
        Me.objStatus.ResumeLayout(False)
        Me.objStatus.PerformLayout()
        CType(Me.objGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.objMenuPopup2.ResumeLayout(False)
        CType(Me.objGridF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.objMenuPopupItem.ResumeLayout(False)
        Me.pnlSaveSQL.ResumeLayout(False)
        Me.pnlSaveSQL.PerformLayout()
        Me.PanValue.ResumeLayout(False)
        Me.PanValue.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
