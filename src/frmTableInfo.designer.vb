<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableInfo
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTableInfo))
        Me.objGrid = New System.Windows.Forms.DataGridView()
        Me.objPopUp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.objPopUpSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.objPopUpSelectAllClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.objPopUpExcelER = New System.Windows.Forms.ToolStripMenuItem()
        Me.objPopUpVB = New System.Windows.Forms.ToolStripMenuItem()
        Me.objPopUpVBSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.objPopUpVBInSert = New System.Windows.Forms.ToolStripMenuItem()
        Me.objPopUpVBUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.objPopUpAlterTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.objPopUpAlterTableAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.objPopUpAlterTableModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.objPopUpAlterTableDrop = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuPopUpGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.objGridData = New System.Windows.Forms.DataGridView()
        Me.CmdExcel = New System.Windows.Forms.Button()
        Me.PanInfo = New System.Windows.Forms.Panel()
        Me.TxtJPNName = New System.Windows.Forms.TextBox()
        Me.CmdUpdateJPN = New System.Windows.Forms.Button()
        Me.CmdExcelData = New System.Windows.Forms.Button()
        Me.ChkData = New System.Windows.Forms.CheckBox()
        Me.CmdExcelER = New System.Windows.Forms.Button()
        Me.CmdSQLWhereSelect = New System.Windows.Forms.Button()
        Me.CmdFindColumn = New System.Windows.Forms.Button()
        Me.TxtObjectName = New System.Windows.Forms.TextBox()
        Me.CmdRefresh = New System.Windows.Forms.Button()
        Me.lblTemporary = New System.Windows.Forms.TextBox()
        Me.lblObject = New System.Windows.Forms.Label()
        Me.TxtDate = New System.Windows.Forms.TextBox()
        Me.TxtSize = New System.Windows.Forms.TextBox()
        Me.CmdSQLSelection = New System.Windows.Forms.Button()
        Me.TxtRowLen = New System.Windows.Forms.TextBox()
        Me.CmdGetRow = New System.Windows.Forms.Button()
        Me.CmdDDL = New System.Windows.Forms.Button()
        Me.TxtBlock = New System.Windows.Forms.TextBox()
        Me.CmdTableInfo = New System.Windows.Forms.Button()
        Me.TxtRowNum = New System.Windows.Forms.TextBox()
        Me.CmdSQLWhere = New System.Windows.Forms.Button()
        Me.TxtTableSpace = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmdSQL = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblView = New System.Windows.Forms.Label()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.CmdEditColumnComment = New System.Windows.Forms.Button()
        Me.objToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TxtSQL = New System.Windows.Forms.TextBox()
        Me.lstIndex = New System.Windows.Forms.ListBox()
        Me.TxtComment = New System.Windows.Forms.TextBox()
        Me.CmdUpDateCommect = New System.Windows.Forms.Button()
        Me.CmdPasteColumn = New System.Windows.Forms.Button()
        Me.lblEditColumnMode = New System.Windows.Forms.Label()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.lblWk = New System.Windows.Forms.Label()
        CType(Me.objGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.objPopUp.SuspendLayout()
        CType(Me.objGridData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'objGrid
        '
        Me.objGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.objGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.objGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.objGrid.ContextMenuStrip = Me.objPopUp
        Me.objGrid.Location = New System.Drawing.Point(197, 3)
        Me.objGrid.Name = "objGrid"
        Me.objGrid.RowTemplate.Height = 21
        Me.objGrid.Size = New System.Drawing.Size(409, 205)
        Me.objGrid.TabIndex = 2
        Me.objGrid.TabStop = False
        Me.objToolTip.SetToolTip(Me.objGrid, "フィールド情報")
        '
        'objPopUp
        '
        Me.objPopUp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objPopUpSelectAll, Me.objPopUpSelectAllClear, Me.objPopUpExcelER, Me.objPopUpVB, Me.objPopUpAlterTable, Me.objMenuPopUpGroup})
        Me.objPopUp.Name = "objPopUp"
        Me.objPopUp.Size = New System.Drawing.Size(176, 136)
        '
        'objPopUpSelectAll
        '
        Me.objPopUpSelectAll.Name = "objPopUpSelectAll"
        Me.objPopUpSelectAll.Size = New System.Drawing.Size(175, 22)
        Me.objPopUpSelectAll.Text = "全て選択"
        '
        'objPopUpSelectAllClear
        '
        Me.objPopUpSelectAllClear.Name = "objPopUpSelectAllClear"
        Me.objPopUpSelectAllClear.Size = New System.Drawing.Size(175, 22)
        Me.objPopUpSelectAllClear.Text = "選択解除"
        '
        'objPopUpExcelER
        '
        Me.objPopUpExcelER.Name = "objPopUpExcelER"
        Me.objPopUpExcelER.Size = New System.Drawing.Size(175, 22)
        Me.objPopUpExcelER.Text = "Excel-ER(選択項目)"
        '
        'objPopUpVB
        '
        Me.objPopUpVB.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objPopUpVBSelect, Me.objPopUpVBInSert, Me.objPopUpVBUpdate})
        Me.objPopUpVB.Name = "objPopUpVB"
        Me.objPopUpVB.Size = New System.Drawing.Size(175, 22)
        Me.objPopUpVB.Text = "VB"
        '
        'objPopUpVBSelect
        '
        Me.objPopUpVBSelect.Name = "objPopUpVBSelect"
        Me.objPopUpVBSelect.Size = New System.Drawing.Size(112, 22)
        Me.objPopUpVBSelect.Text = "Select"
        '
        'objPopUpVBInSert
        '
        Me.objPopUpVBInSert.Name = "objPopUpVBInSert"
        Me.objPopUpVBInSert.Size = New System.Drawing.Size(112, 22)
        Me.objPopUpVBInSert.Text = "InSert"
        '
        'objPopUpVBUpdate
        '
        Me.objPopUpVBUpdate.Name = "objPopUpVBUpdate"
        Me.objPopUpVBUpdate.Size = New System.Drawing.Size(112, 22)
        Me.objPopUpVBUpdate.Text = "Update"
        '
        'objPopUpAlterTable
        '
        Me.objPopUpAlterTable.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objPopUpAlterTableAdd, Me.objPopUpAlterTableModify, Me.objPopUpAlterTableDrop})
        Me.objPopUpAlterTable.Name = "objPopUpAlterTable"
        Me.objPopUpAlterTable.Size = New System.Drawing.Size(175, 22)
        Me.objPopUpAlterTable.Text = "AlterTable"
        '
        'objPopUpAlterTableAdd
        '
        Me.objPopUpAlterTableAdd.Name = "objPopUpAlterTableAdd"
        Me.objPopUpAlterTableAdd.Size = New System.Drawing.Size(112, 22)
        Me.objPopUpAlterTableAdd.Text = "Add"
        '
        'objPopUpAlterTableModify
        '
        Me.objPopUpAlterTableModify.Name = "objPopUpAlterTableModify"
        Me.objPopUpAlterTableModify.Size = New System.Drawing.Size(112, 22)
        Me.objPopUpAlterTableModify.Text = "Modify"
        '
        'objPopUpAlterTableDrop
        '
        Me.objPopUpAlterTableDrop.Name = "objPopUpAlterTableDrop"
        Me.objPopUpAlterTableDrop.Size = New System.Drawing.Size(112, 22)
        Me.objPopUpAlterTableDrop.Text = "Drop"
        '
        'objMenuPopUpGroup
        '
        Me.objMenuPopUpGroup.Name = "objMenuPopUpGroup"
        Me.objMenuPopUpGroup.Size = New System.Drawing.Size(175, 22)
        Me.objMenuPopUpGroup.Text = "値リスト"
        '
        'objGridData
        '
        Me.objGridData.BackgroundColor = System.Drawing.Color.Silver
        Me.objGridData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.objGridData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.objGridData.Location = New System.Drawing.Point(1, 387)
        Me.objGridData.Name = "objGridData"
        Me.objGridData.RowTemplate.Height = 21
        Me.objGridData.Size = New System.Drawing.Size(602, 152)
        Me.objGridData.TabIndex = 3
        Me.objGridData.TabStop = False
        Me.objToolTip.SetToolTip(Me.objGridData, "サンプルデータ")
        '
        'CmdExcel
        '
        Me.CmdExcel.Location = New System.Drawing.Point(98, 277)
        Me.CmdExcel.Name = "CmdExcel"
        Me.CmdExcel.Size = New System.Drawing.Size(85, 20)
        Me.CmdExcel.TabIndex = 4
        Me.CmdExcel.TabStop = False
        Me.CmdExcel.Text = "Excel"
        Me.objToolTip.SetToolTip(Me.CmdExcel, "Excel出力")
        Me.CmdExcel.UseVisualStyleBackColor = True
        '
        'PanInfo
        '
        Me.PanInfo.BackColor = System.Drawing.SystemColors.Control
        Me.PanInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanInfo.Controls.Add(Me.TxtJPNName)
        Me.PanInfo.Controls.Add(Me.CmdUpdateJPN)
        Me.PanInfo.Controls.Add(Me.CmdExcelData)
        Me.PanInfo.Controls.Add(Me.ChkData)
        Me.PanInfo.Controls.Add(Me.CmdExcelER)
        Me.PanInfo.Controls.Add(Me.CmdSQLWhereSelect)
        Me.PanInfo.Controls.Add(Me.CmdFindColumn)
        Me.PanInfo.Controls.Add(Me.TxtObjectName)
        Me.PanInfo.Controls.Add(Me.CmdRefresh)
        Me.PanInfo.Controls.Add(Me.lblTemporary)
        Me.PanInfo.Controls.Add(Me.lblObject)
        Me.PanInfo.Controls.Add(Me.TxtDate)
        Me.PanInfo.Controls.Add(Me.TxtSize)
        Me.PanInfo.Controls.Add(Me.CmdSQLSelection)
        Me.PanInfo.Controls.Add(Me.TxtRowLen)
        Me.PanInfo.Controls.Add(Me.CmdGetRow)
        Me.PanInfo.Controls.Add(Me.CmdDDL)
        Me.PanInfo.Controls.Add(Me.TxtBlock)
        Me.PanInfo.Controls.Add(Me.CmdTableInfo)
        Me.PanInfo.Controls.Add(Me.CmdExcel)
        Me.PanInfo.Controls.Add(Me.TxtRowNum)
        Me.PanInfo.Controls.Add(Me.CmdSQLWhere)
        Me.PanInfo.Controls.Add(Me.TxtTableSpace)
        Me.PanInfo.Controls.Add(Me.Label7)
        Me.PanInfo.Controls.Add(Me.CmdSQL)
        Me.PanInfo.Controls.Add(Me.Label6)
        Me.PanInfo.Controls.Add(Me.Label5)
        Me.PanInfo.Controls.Add(Me.Label4)
        Me.PanInfo.Controls.Add(Me.Label3)
        Me.PanInfo.Controls.Add(Me.Label2)
        Me.PanInfo.Controls.Add(Me.lblTitle)
        Me.PanInfo.Location = New System.Drawing.Point(1, 3)
        Me.PanInfo.Name = "PanInfo"
        Me.PanInfo.Size = New System.Drawing.Size(194, 351)
        Me.PanInfo.TabIndex = 5
        '
        'TxtJPNName
        '
        Me.TxtJPNName.BackColor = System.Drawing.Color.White
        Me.TxtJPNName.Location = New System.Drawing.Point(3, 46)
        Me.TxtJPNName.Name = "TxtJPNName"
        Me.TxtJPNName.Size = New System.Drawing.Size(136, 19)
        Me.TxtJPNName.TabIndex = 25
        Me.TxtJPNName.TabStop = False
        Me.objToolTip.SetToolTip(Me.TxtJPNName, "テーブル・コメント")
        '
        'CmdUpdateJPN
        '
        Me.CmdUpdateJPN.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdUpdateJPN.Location = New System.Drawing.Point(145, 45)
        Me.CmdUpdateJPN.Name = "CmdUpdateJPN"
        Me.CmdUpdateJPN.Size = New System.Drawing.Size(42, 23)
        Me.CmdUpdateJPN.TabIndex = 24
        Me.CmdUpdateJPN.TabStop = False
        Me.CmdUpdateJPN.Text = "更新"
        Me.objToolTip.SetToolTip(Me.CmdUpdateJPN, "論理名の編集")
        Me.CmdUpdateJPN.UseVisualStyleBackColor = False
        '
        'CmdExcelData
        '
        Me.CmdExcelData.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExcelData.Enabled = False
        Me.CmdExcelData.Location = New System.Drawing.Point(98, 321)
        Me.CmdExcelData.Name = "CmdExcelData"
        Me.CmdExcelData.Size = New System.Drawing.Size(85, 21)
        Me.CmdExcelData.TabIndex = 23
        Me.CmdExcelData.TabStop = False
        Me.CmdExcelData.Text = "Excel(データ)"
        Me.objToolTip.SetToolTip(Me.CmdExcelData, "Excel出力(データ)")
        Me.CmdExcelData.UseVisualStyleBackColor = False
        Me.CmdExcelData.Visible = False
        '
        'ChkData
        '
        Me.ChkData.AutoSize = True
        Me.ChkData.Location = New System.Drawing.Point(7, 324)
        Me.ChkData.Name = "ChkData"
        Me.ChkData.Size = New System.Drawing.Size(86, 16)
        Me.ChkData.TabIndex = 22
        Me.ChkData.Text = "データの表示"
        Me.ChkData.UseVisualStyleBackColor = True
        '
        'CmdExcelER
        '
        Me.CmdExcelER.Location = New System.Drawing.Point(98, 299)
        Me.CmdExcelER.Name = "CmdExcelER"
        Me.CmdExcelER.Size = New System.Drawing.Size(85, 20)
        Me.CmdExcelER.TabIndex = 20
        Me.CmdExcelER.TabStop = False
        Me.CmdExcelER.Text = "ExcelER"
        Me.objToolTip.SetToolTip(Me.CmdExcelER, "Excel出力")
        Me.CmdExcelER.UseVisualStyleBackColor = True
        '
        'CmdSQLWhereSelect
        '
        Me.CmdSQLWhereSelect.Location = New System.Drawing.Point(7, 277)
        Me.CmdSQLWhereSelect.Name = "CmdSQLWhereSelect"
        Me.CmdSQLWhereSelect.Size = New System.Drawing.Size(85, 20)
        Me.CmdSQLWhereSelect.TabIndex = 21
        Me.CmdSQLWhereSelect.TabStop = False
        Me.CmdSQLWhereSelect.Text = "Where(選択)"
        Me.objToolTip.SetToolTip(Me.CmdSQLWhereSelect, "SQLWindow表示(選択条件)")
        Me.CmdSQLWhereSelect.UseVisualStyleBackColor = True
        '
        'CmdFindColumn
        '
        Me.CmdFindColumn.Location = New System.Drawing.Point(7, 299)
        Me.CmdFindColumn.Name = "CmdFindColumn"
        Me.CmdFindColumn.Size = New System.Drawing.Size(85, 20)
        Me.CmdFindColumn.TabIndex = 19
        Me.CmdFindColumn.TabStop = False
        Me.CmdFindColumn.Text = "Column"
        Me.objToolTip.SetToolTip(Me.CmdFindColumn, "Column名の検索(USER_TAB_COLUMS)")
        Me.CmdFindColumn.UseVisualStyleBackColor = True
        '
        'TxtObjectName
        '
        Me.TxtObjectName.BackColor = System.Drawing.Color.Navy
        Me.TxtObjectName.ForeColor = System.Drawing.Color.White
        Me.TxtObjectName.Location = New System.Drawing.Point(3, 25)
        Me.TxtObjectName.Name = "TxtObjectName"
        Me.TxtObjectName.ReadOnly = True
        Me.TxtObjectName.Size = New System.Drawing.Size(184, 19)
        Me.TxtObjectName.TabIndex = 16
        '
        'CmdRefresh
        '
        Me.CmdRefresh.Image = CType(resources.GetObject("CmdRefresh.Image"), System.Drawing.Image)
        Me.CmdRefresh.Location = New System.Drawing.Point(11, 170)
        Me.CmdRefresh.Name = "CmdRefresh"
        Me.CmdRefresh.Size = New System.Drawing.Size(51, 21)
        Me.CmdRefresh.TabIndex = 12
        Me.CmdRefresh.TabStop = False
        Me.objToolTip.SetToolTip(Me.CmdRefresh, "Refresh")
        Me.CmdRefresh.UseVisualStyleBackColor = True
        '
        'lblTemporary
        '
        Me.lblTemporary.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTemporary.ForeColor = System.Drawing.Color.White
        Me.lblTemporary.Location = New System.Drawing.Point(68, 170)
        Me.lblTemporary.Name = "lblTemporary"
        Me.lblTemporary.ReadOnly = True
        Me.lblTemporary.Size = New System.Drawing.Size(119, 19)
        Me.lblTemporary.TabIndex = 15
        Me.lblTemporary.TabStop = False
        Me.lblTemporary.Text = "Global Temporary"
        Me.lblTemporary.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.lblTemporary.Visible = False
        '
        'lblObject
        '
        Me.lblObject.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblObject.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblObject.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObject.ForeColor = System.Drawing.Color.Black
        Me.lblObject.Location = New System.Drawing.Point(132, 4)
        Me.lblObject.Name = "lblObject"
        Me.lblObject.Size = New System.Drawing.Size(54, 19)
        Me.lblObject.TabIndex = 14
        Me.lblObject.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblObject.Visible = False
        '
        'TxtDate
        '
        Me.TxtDate.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TxtDate.Location = New System.Drawing.Point(93, 191)
        Me.TxtDate.Name = "TxtDate"
        Me.TxtDate.ReadOnly = True
        Me.TxtDate.Size = New System.Drawing.Size(94, 19)
        Me.TxtDate.TabIndex = 12
        Me.TxtDate.TabStop = False
        Me.TxtDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtSize
        '
        Me.TxtSize.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TxtSize.Location = New System.Drawing.Point(93, 149)
        Me.TxtSize.Name = "TxtSize"
        Me.TxtSize.ReadOnly = True
        Me.TxtSize.Size = New System.Drawing.Size(94, 19)
        Me.TxtSize.TabIndex = 11
        Me.TxtSize.TabStop = False
        Me.TxtSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmdSQLSelection
        '
        Me.CmdSQLSelection.Location = New System.Drawing.Point(7, 233)
        Me.CmdSQLSelection.Name = "CmdSQLSelection"
        Me.CmdSQLSelection.Size = New System.Drawing.Size(85, 20)
        Me.CmdSQLSelection.TabIndex = 10
        Me.CmdSQLSelection.TabStop = False
        Me.CmdSQLSelection.Text = "SQL(選択) "
        Me.objToolTip.SetToolTip(Me.CmdSQLSelection, "SQLWindow表示(選択した項目のみ)")
        Me.CmdSQLSelection.UseVisualStyleBackColor = True
        '
        'TxtRowLen
        '
        Me.TxtRowLen.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TxtRowLen.Location = New System.Drawing.Point(93, 129)
        Me.TxtRowLen.Name = "TxtRowLen"
        Me.TxtRowLen.ReadOnly = True
        Me.TxtRowLen.Size = New System.Drawing.Size(94, 19)
        Me.TxtRowLen.TabIndex = 10
        Me.TxtRowLen.TabStop = False
        Me.TxtRowLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmdGetRow
        '
        Me.CmdGetRow.Location = New System.Drawing.Point(98, 211)
        Me.CmdGetRow.Name = "CmdGetRow"
        Me.CmdGetRow.Size = New System.Drawing.Size(85, 20)
        Me.CmdGetRow.TabIndex = 6
        Me.CmdGetRow.TabStop = False
        Me.CmdGetRow.Text = "件数取得"
        Me.objToolTip.SetToolTip(Me.CmdGetRow, "レコード件数の取得")
        Me.CmdGetRow.UseVisualStyleBackColor = True
        '
        'CmdDDL
        '
        Me.CmdDDL.Location = New System.Drawing.Point(98, 255)
        Me.CmdDDL.Name = "CmdDDL"
        Me.CmdDDL.Size = New System.Drawing.Size(85, 20)
        Me.CmdDDL.TabIndex = 11
        Me.CmdDDL.TabStop = False
        Me.CmdDDL.Text = "DDL確認"
        Me.objToolTip.SetToolTip(Me.CmdDDL, "DDL確認")
        Me.CmdDDL.UseVisualStyleBackColor = True
        '
        'TxtBlock
        '
        Me.TxtBlock.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TxtBlock.Location = New System.Drawing.Point(93, 109)
        Me.TxtBlock.Name = "TxtBlock"
        Me.TxtBlock.ReadOnly = True
        Me.TxtBlock.Size = New System.Drawing.Size(94, 19)
        Me.TxtBlock.TabIndex = 9
        Me.TxtBlock.TabStop = False
        Me.TxtBlock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmdTableInfo
        '
        Me.CmdTableInfo.Location = New System.Drawing.Point(98, 233)
        Me.CmdTableInfo.Name = "CmdTableInfo"
        Me.CmdTableInfo.Size = New System.Drawing.Size(85, 20)
        Me.CmdTableInfo.TabIndex = 13
        Me.CmdTableInfo.TabStop = False
        Me.CmdTableInfo.Text = "統計情報"
        Me.objToolTip.SetToolTip(Me.CmdTableInfo, "統計情報の実行")
        Me.CmdTableInfo.UseVisualStyleBackColor = True
        '
        'TxtRowNum
        '
        Me.TxtRowNum.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TxtRowNum.Location = New System.Drawing.Point(93, 89)
        Me.TxtRowNum.Name = "TxtRowNum"
        Me.TxtRowNum.ReadOnly = True
        Me.TxtRowNum.Size = New System.Drawing.Size(94, 19)
        Me.TxtRowNum.TabIndex = 8
        Me.TxtRowNum.TabStop = False
        Me.TxtRowNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmdSQLWhere
        '
        Me.CmdSQLWhere.Location = New System.Drawing.Point(7, 255)
        Me.CmdSQLWhere.Name = "CmdSQLWhere"
        Me.CmdSQLWhere.Size = New System.Drawing.Size(85, 20)
        Me.CmdSQLWhere.TabIndex = 8
        Me.CmdSQLWhere.TabStop = False
        Me.CmdSQLWhere.Text = "Where(Key)"
        Me.objToolTip.SetToolTip(Me.CmdSQLWhere, "SQLWindow表示(キー条件付加)")
        Me.CmdSQLWhere.UseVisualStyleBackColor = True
        '
        'TxtTableSpace
        '
        Me.TxtTableSpace.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TxtTableSpace.Location = New System.Drawing.Point(93, 69)
        Me.TxtTableSpace.Name = "TxtTableSpace"
        Me.TxtTableSpace.ReadOnly = True
        Me.TxtTableSpace.Size = New System.Drawing.Size(94, 19)
        Me.TxtTableSpace.TabIndex = 7
        Me.TxtTableSpace.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 194)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 12)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "情報収集時間"
        '
        'CmdSQL
        '
        Me.CmdSQL.Location = New System.Drawing.Point(7, 211)
        Me.CmdSQL.Name = "CmdSQL"
        Me.CmdSQL.Size = New System.Drawing.Size(85, 20)
        Me.CmdSQL.TabIndex = 7
        Me.CmdSQL.TabStop = False
        Me.CmdSQL.Text = "SQL(全て)"
        Me.objToolTip.SetToolTip(Me.CmdSQL, "SQLWindow表示")
        Me.CmdSQL.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "概算容量(MB)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "平均レコード長"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "ブロック数"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "レコード数"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "TABLESPACE"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Green
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(3, 4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(125, 18)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "TABLE"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblView
        '
        Me.lblView.AutoSize = True
        Me.lblView.BackColor = System.Drawing.Color.Maroon
        Me.lblView.ForeColor = System.Drawing.Color.White
        Me.lblView.Location = New System.Drawing.Point(252, 9)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(32, 12)
        Me.lblView.TabIndex = 18
        Me.lblView.Text = "VIEW"
        Me.lblView.Visible = False
        '
        'lblTable
        '
        Me.lblTable.AutoSize = True
        Me.lblTable.BackColor = System.Drawing.Color.Green
        Me.lblTable.ForeColor = System.Drawing.Color.White
        Me.lblTable.Location = New System.Drawing.Point(213, 9)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(33, 12)
        Me.lblTable.TabIndex = 17
        Me.lblTable.Text = "Table"
        Me.lblTable.Visible = False
        '
        'CmdEditColumnComment
        '
        Me.CmdEditColumnComment.Location = New System.Drawing.Point(532, 240)
        Me.CmdEditColumnComment.Name = "CmdEditColumnComment"
        Me.CmdEditColumnComment.Size = New System.Drawing.Size(70, 23)
        Me.CmdEditColumnComment.TabIndex = 19
        Me.CmdEditColumnComment.TabStop = False
        Me.CmdEditColumnComment.Text = "コメント編集"
        Me.objToolTip.SetToolTip(Me.CmdEditColumnComment, "Columnコメント編集モードに移行")
        Me.CmdEditColumnComment.UseVisualStyleBackColor = True
        '
        'TxtSQL
        '
        Me.TxtSQL.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtSQL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSQL.Location = New System.Drawing.Point(279, 62)
        Me.TxtSQL.Multiline = True
        Me.TxtSQL.Name = "TxtSQL"
        Me.TxtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtSQL.Size = New System.Drawing.Size(164, 99)
        Me.TxtSQL.TabIndex = 9
        Me.objToolTip.SetToolTip(Me.TxtSQL, "viewソース")
        '
        'lstIndex
        '
        Me.lstIndex.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lstIndex.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstIndex.FormattingEnabled = True
        Me.lstIndex.ItemHeight = 12
        Me.lstIndex.Location = New System.Drawing.Point(197, 269)
        Me.lstIndex.Name = "lstIndex"
        Me.lstIndex.Size = New System.Drawing.Size(406, 112)
        Me.lstIndex.Sorted = True
        Me.lstIndex.TabIndex = 12
        Me.objToolTip.SetToolTip(Me.lstIndex, "インデックスリスト")
        '
        'TxtComment
        '
        Me.TxtComment.BackColor = System.Drawing.Color.White
        Me.TxtComment.Location = New System.Drawing.Point(197, 211)
        Me.TxtComment.Multiline = True
        Me.TxtComment.Name = "TxtComment"
        Me.TxtComment.Size = New System.Drawing.Size(329, 52)
        Me.TxtComment.TabIndex = 13
        Me.TxtComment.TabStop = False
        Me.objToolTip.SetToolTip(Me.TxtComment, "テーブル・コメント")
        '
        'CmdUpDateCommect
        '
        Me.CmdUpDateCommect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdUpDateCommect.Location = New System.Drawing.Point(532, 211)
        Me.CmdUpDateCommect.Name = "CmdUpDateCommect"
        Me.CmdUpDateCommect.Size = New System.Drawing.Size(70, 23)
        Me.CmdUpDateCommect.TabIndex = 14
        Me.CmdUpDateCommect.TabStop = False
        Me.CmdUpDateCommect.Text = "更新"
        Me.objToolTip.SetToolTip(Me.CmdUpDateCommect, "コメントの更新")
        Me.CmdUpDateCommect.UseVisualStyleBackColor = False
        '
        'CmdPasteColumn
        '
        Me.CmdPasteColumn.Location = New System.Drawing.Point(536, 3)
        Me.CmdPasteColumn.Name = "CmdPasteColumn"
        Me.CmdPasteColumn.Size = New System.Drawing.Size(70, 23)
        Me.CmdPasteColumn.TabIndex = 21
        Me.CmdPasteColumn.TabStop = False
        Me.CmdPasteColumn.Text = "貼り付け"
        Me.objToolTip.SetToolTip(Me.CmdPasteColumn, "Columnコメントの貼り付け")
        Me.CmdPasteColumn.UseVisualStyleBackColor = True
        Me.CmdPasteColumn.Visible = False
        '
        'lblEditColumnMode
        '
        Me.lblEditColumnMode.BackColor = System.Drawing.Color.Blue
        Me.lblEditColumnMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEditColumnMode.ForeColor = System.Drawing.Color.White
        Me.lblEditColumnMode.Location = New System.Drawing.Point(215, 176)
        Me.lblEditColumnMode.Name = "lblEditColumnMode"
        Me.lblEditColumnMode.Size = New System.Drawing.Size(183, 21)
        Me.lblEditColumnMode.TabIndex = 20
        Me.lblEditColumnMode.Text = "Columnコメント変更モード"
        Me.lblEditColumnMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblEditColumnMode.Visible = False
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.Silver
        Me.CmdClose.Location = New System.Drawing.Point(536, 33)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(70, 23)
        Me.CmdClose.TabIndex = 22
        Me.CmdClose.TabStop = False
        Me.CmdClose.Text = "Close"
        Me.CmdClose.UseVisualStyleBackColor = False
        Me.CmdClose.Visible = False
        '
        'lblWk
        '
        Me.lblWk.AutoSize = True
        Me.lblWk.BackColor = System.Drawing.Color.Red
        Me.lblWk.Location = New System.Drawing.Point(404, 176)
        Me.lblWk.Name = "lblWk"
        Me.lblWk.Size = New System.Drawing.Size(14, 12)
        Me.lblWk.TabIndex = 23
        Me.lblWk.Text = "W"
        '
        'frmTableInfo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(608, 541)
        Me.Controls.Add(Me.lblWk)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdPasteColumn)
        Me.Controls.Add(Me.lblView)
        Me.Controls.Add(Me.CmdEditColumnComment)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.lblEditColumnMode)
        Me.Controls.Add(Me.CmdUpDateCommect)
        Me.Controls.Add(Me.TxtComment)
        Me.Controls.Add(Me.TxtSQL)
        Me.Controls.Add(Me.objGrid)
        Me.Controls.Add(Me.lstIndex)
        Me.Controls.Add(Me.objGridData)
        Me.Controls.Add(Me.PanInfo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTableInfo"
        Me.ShowInTaskbar = False
        Me.Tag = "TABLEINFO"
        Me.Text = "TABLE_NAME : "
        CType(Me.objGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.objPopUp.ResumeLayout(False)
        CType(Me.objGridData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanInfo.ResumeLayout(False)
        Me.PanInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents objGrid As System.Windows.Forms.DataGridView
    Friend WithEvents objGridData As System.Windows.Forms.DataGridView
    Friend WithEvents CmdExcel As System.Windows.Forms.Button
    Friend WithEvents PanInfo As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents TxtDate As System.Windows.Forms.TextBox
    Friend WithEvents TxtSize As System.Windows.Forms.TextBox
    Friend WithEvents TxtRowLen As System.Windows.Forms.TextBox
    Friend WithEvents TxtBlock As System.Windows.Forms.TextBox
    Friend WithEvents TxtRowNum As System.Windows.Forms.TextBox
    Friend WithEvents TxtTableSpace As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmdGetRow As System.Windows.Forms.Button
    Friend WithEvents objToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents CmdSQL As System.Windows.Forms.Button
    Friend WithEvents CmdSQLWhere As System.Windows.Forms.Button
    Friend WithEvents TxtSQL As System.Windows.Forms.TextBox
    Friend WithEvents lblObject As System.Windows.Forms.Label
    Friend WithEvents CmdSQLSelection As System.Windows.Forms.Button
    Friend WithEvents CmdDDL As System.Windows.Forms.Button
    Friend WithEvents lblTemporary As System.Windows.Forms.TextBox
    Friend WithEvents objPopUp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents objPopUpVB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objPopUpVBSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objPopUpVBInSert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objPopUpVBUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdRefresh As System.Windows.Forms.Button
    Friend WithEvents lstIndex As System.Windows.Forms.ListBox
    Friend WithEvents CmdTableInfo As System.Windows.Forms.Button
    Friend WithEvents objPopUpSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objPopUpSelectAllClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objPopUpExcelER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TxtComment As System.Windows.Forms.TextBox
    Friend WithEvents TxtObjectName As System.Windows.Forms.TextBox
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents CmdUpDateCommect As System.Windows.Forms.Button
    Friend WithEvents CmdEditColumnComment As System.Windows.Forms.Button
    Friend WithEvents lblEditColumnMode As System.Windows.Forms.Label
    Friend WithEvents CmdPasteColumn As System.Windows.Forms.Button
    Friend WithEvents CmdFindColumn As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents lblWk As System.Windows.Forms.Label
    Friend WithEvents CmdExcelER As System.Windows.Forms.Button
    Friend WithEvents CmdSQLWhereSelect As System.Windows.Forms.Button
    Friend WithEvents objPopUpAlterTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objPopUpAlterTableAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objPopUpAlterTableModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objPopUpAlterTableDrop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChkData As System.Windows.Forms.CheckBox
    Friend WithEvents CmdExcelData As System.Windows.Forms.Button
    Friend WithEvents objMenuPopUpGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdUpdateJPN As System.Windows.Forms.Button
    Friend WithEvents TxtJPNName As System.Windows.Forms.TextBox
End Class
