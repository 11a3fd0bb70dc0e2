<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmObject
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmObject))
        Me.objGrid = New System.Windows.Forms.DataGridView()
        Me.objMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.objMenuDDL = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuCOMPILE = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuCOMPILEAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuUserLock = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuUserUnLock = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuSessionDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuSessionDelMachine = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdRefresh = New System.Windows.Forms.Button()
        Me.CmdExcel = New System.Windows.Forms.Button()
        Me.lblObject = New System.Windows.Forms.Label()
        Me.objStatus = New System.Windows.Forms.StatusStrip()
        Me.objStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSQL = New System.Windows.Forms.Label()
        Me.PanDDL = New System.Windows.Forms.Panel()
        Me.ChkWordwrap = New System.Windows.Forms.CheckBox()
        Me.TxtSQL = New System.Windows.Forms.RichTextBox()
        Me.CmdCopyDDL = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.CmdClipbord = New System.Windows.Forms.Button()
        Me.objToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdStop = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.objGridF = New System.Windows.Forms.DataGridView()
        Me.objBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.objGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.objMenu.SuspendLayout()
        Me.objStatus.SuspendLayout()
        Me.PanDDL.SuspendLayout()
        CType(Me.objGridF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.objBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'objGrid
        '
        Me.objGrid.AllowUserToAddRows = False
        Me.objGrid.AllowUserToDeleteRows = False
        Me.objGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.objGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.objGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.objGrid.ContextMenuStrip = Me.objMenu
        Me.objGrid.Location = New System.Drawing.Point(6, 31)
        Me.objGrid.MultiSelect = False
        Me.objGrid.Name = "objGrid"
        Me.objGrid.ReadOnly = True
        Me.objGrid.RowTemplate.Height = 21
        Me.objGrid.Size = New System.Drawing.Size(664, 448)
        Me.objGrid.TabIndex = 23
        Me.objGrid.TabStop = False
        '
        'objMenu
        '
        Me.objMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuDDL, Me.objMenuCOMPILE, Me.objMenuCOMPILEAll, Me.objMenuUserLock, Me.objMenuUserUnLock, Me.objMenuSessionDel, Me.objMenuSessionDelMachine})
        Me.objMenu.Name = "objMenu"
        Me.objMenu.Size = New System.Drawing.Size(231, 158)
        '
        'objMenuDDL
        '
        Me.objMenuDDL.Name = "objMenuDDL"
        Me.objMenuDDL.Size = New System.Drawing.Size(230, 22)
        Me.objMenuDDL.Text = "DDLソース表示"
        '
        'objMenuCOMPILE
        '
        Me.objMenuCOMPILE.Name = "objMenuCOMPILE"
        Me.objMenuCOMPILE.Size = New System.Drawing.Size(230, 22)
        Me.objMenuCOMPILE.Text = "コンパイル"
        '
        'objMenuCOMPILEAll
        '
        Me.objMenuCOMPILEAll.Name = "objMenuCOMPILEAll"
        Me.objMenuCOMPILEAll.Size = New System.Drawing.Size(230, 22)
        Me.objMenuCOMPILEAll.Text = "全てコンパイル"
        '
        'objMenuUserLock
        '
        Me.objMenuUserLock.Name = "objMenuUserLock"
        Me.objMenuUserLock.Size = New System.Drawing.Size(230, 22)
        Me.objMenuUserLock.Text = "ユーザー・ロック"
        '
        'objMenuUserUnLock
        '
        Me.objMenuUserUnLock.Name = "objMenuUserUnLock"
        Me.objMenuUserUnLock.Size = New System.Drawing.Size(230, 22)
        Me.objMenuUserUnLock.Text = "ユーザー・ロック解除"
        '
        'objMenuSessionDel
        '
        Me.objMenuSessionDel.Name = "objMenuSessionDel"
        Me.objMenuSessionDel.Size = New System.Drawing.Size(230, 22)
        Me.objMenuSessionDel.Text = "セッション削除"
        '
        'objMenuSessionDelMachine
        '
        Me.objMenuSessionDelMachine.Name = "objMenuSessionDelMachine"
        Me.objMenuSessionDelMachine.Size = New System.Drawing.Size(230, 22)
        Me.objMenuSessionDelMachine.Text = "指定端末のセッションを全て削除"
        '
        'CmdRefresh
        '
        Me.CmdRefresh.Image = CType(resources.GetObject("CmdRefresh.Image"), System.Drawing.Image)
        Me.CmdRefresh.Location = New System.Drawing.Point(12, 2)
        Me.CmdRefresh.Name = "CmdRefresh"
        Me.CmdRefresh.Size = New System.Drawing.Size(41, 23)
        Me.CmdRefresh.TabIndex = 22
        Me.CmdRefresh.TabStop = False
        Me.objToolTip.SetToolTip(Me.CmdRefresh, "Refresh")
        Me.CmdRefresh.UseVisualStyleBackColor = True
        '
        'CmdExcel
        '
        Me.CmdExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdExcel.Location = New System.Drawing.Point(59, 2)
        Me.CmdExcel.Name = "CmdExcel"
        Me.CmdExcel.Size = New System.Drawing.Size(54, 23)
        Me.CmdExcel.TabIndex = 21
        Me.CmdExcel.TabStop = False
        Me.CmdExcel.Text = "Excel"
        Me.objToolTip.SetToolTip(Me.CmdExcel, "Excelへ出力")
        Me.CmdExcel.UseVisualStyleBackColor = False
        '
        'lblObject
        '
        Me.lblObject.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblObject.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblObject.ForeColor = System.Drawing.Color.Blue
        Me.lblObject.Location = New System.Drawing.Point(116, 4)
        Me.lblObject.Name = "lblObject"
        Me.lblObject.Size = New System.Drawing.Size(117, 20)
        Me.lblObject.TabIndex = 24
        Me.lblObject.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'objStatus
        '
        Me.objStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objStatusLabel})
        Me.objStatus.Location = New System.Drawing.Point(0, 469)
        Me.objStatus.Name = "objStatus"
        Me.objStatus.Size = New System.Drawing.Size(828, 22)
        Me.objStatus.TabIndex = 25
        Me.objStatus.Text = "StatusStrip1"
        '
        'objStatusLabel
        '
        Me.objStatusLabel.Name = "objStatusLabel"
        Me.objStatusLabel.Size = New System.Drawing.Size(10, 17)
        Me.objStatusLabel.Text = " "
        '
        'lblSQL
        '
        Me.lblSQL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSQL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSQL.ForeColor = System.Drawing.Color.Blue
        Me.lblSQL.Location = New System.Drawing.Point(239, 5)
        Me.lblSQL.Name = "lblSQL"
        Me.lblSQL.Size = New System.Drawing.Size(528, 20)
        Me.lblSQL.TabIndex = 26
        Me.lblSQL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanDDL
        '
        Me.PanDDL.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PanDDL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanDDL.Controls.Add(Me.ChkWordwrap)
        Me.PanDDL.Controls.Add(Me.TxtSQL)
        Me.PanDDL.Controls.Add(Me.CmdCopyDDL)
        Me.PanDDL.Controls.Add(Me.CmdClose)
        Me.PanDDL.Location = New System.Drawing.Point(320, 31)
        Me.PanDDL.Name = "PanDDL"
        Me.PanDDL.Size = New System.Drawing.Size(353, 434)
        Me.PanDDL.TabIndex = 28
        '
        'ChkWordwrap
        '
        Me.ChkWordwrap.AutoSize = True
        Me.ChkWordwrap.Location = New System.Drawing.Point(70, 8)
        Me.ChkWordwrap.Name = "ChkWordwrap"
        Me.ChkWordwrap.Size = New System.Drawing.Size(96, 16)
        Me.ChkWordwrap.TabIndex = 26
        Me.ChkWordwrap.TabStop = False
        Me.ChkWordwrap.Text = "折り返さない"
        Me.ChkWordwrap.UseVisualStyleBackColor = True
        '
        'TxtSQL
        '
        Me.TxtSQL.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSQL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSQL.Location = New System.Drawing.Point(3, 31)
        Me.TxtSQL.Name = "TxtSQL"
        Me.TxtSQL.ReadOnly = True
        Me.TxtSQL.Size = New System.Drawing.Size(346, 398)
        Me.TxtSQL.TabIndex = 25
        Me.TxtSQL.TabStop = False
        Me.TxtSQL.Text = ""
        Me.TxtSQL.WordWrap = False
        '
        'CmdCopyDDL
        '
        Me.CmdCopyDDL.Location = New System.Drawing.Point(13, 3)
        Me.CmdCopyDDL.Name = "CmdCopyDDL"
        Me.CmdCopyDDL.Size = New System.Drawing.Size(51, 22)
        Me.CmdCopyDDL.TabIndex = 24
        Me.CmdCopyDDL.TabStop = False
        Me.CmdCopyDDL.Text = "Copy"
        Me.objToolTip.SetToolTip(Me.CmdCopyDDL, "DDL文をClipBoradへ複写")
        Me.CmdCopyDDL.UseVisualStyleBackColor = True
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.Silver
        Me.CmdClose.Location = New System.Drawing.Point(300, 3)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(49, 23)
        Me.CmdClose.TabIndex = 23
        Me.CmdClose.TabStop = False
        Me.CmdClose.Text = "閉じる"
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'CmdClipbord
        '
        Me.CmdClipbord.Location = New System.Drawing.Point(773, 5)
        Me.CmdClipbord.Name = "CmdClipbord"
        Me.CmdClipbord.Size = New System.Drawing.Size(48, 20)
        Me.CmdClipbord.TabIndex = 29
        Me.CmdClipbord.TabStop = False
        Me.CmdClipbord.Text = "Copy"
        Me.objToolTip.SetToolTip(Me.CmdClipbord, "SQL文をClipBoradへ複写")
        Me.CmdClipbord.UseVisualStyleBackColor = True
        '
        'CmdStop
        '
        Me.CmdStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdStop.Location = New System.Drawing.Point(179, 84)
        Me.CmdStop.Name = "CmdStop"
        Me.CmdStop.Size = New System.Drawing.Size(41, 22)
        Me.CmdStop.TabIndex = 30
        Me.CmdStop.TabStop = False
        Me.CmdStop.Text = "中止"
        Me.objToolTip.SetToolTip(Me.CmdStop, "出力の中止")
        Me.CmdStop.UseVisualStyleBackColor = False
        Me.CmdStop.Visible = False
        '
        'CmdSave
        '
        Me.CmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdSave.Location = New System.Drawing.Point(719, 5)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(48, 20)
        Me.CmdSave.TabIndex = 33
        Me.CmdSave.TabStop = False
        Me.CmdSave.Text = "Save"
        Me.objToolTip.SetToolTip(Me.CmdSave, "User名をリストに保存")
        Me.CmdSave.UseVisualStyleBackColor = False
        Me.CmdSave.Visible = False
        '
        'objGridF
        '
        Me.objGridF.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.objGridF.Location = New System.Drawing.Point(679, 31)
        Me.objGridF.Name = "objGridF"
        Me.objGridF.RowTemplate.Height = 21
        Me.objGridF.Size = New System.Drawing.Size(142, 435)
        Me.objGridF.TabIndex = 32
        Me.objGridF.TabStop = False
        '
        'frmObject
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(828, 491)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.objGridF)
        Me.Controls.Add(Me.CmdStop)
        Me.Controls.Add(Me.CmdClipbord)
        Me.Controls.Add(Me.PanDDL)
        Me.Controls.Add(Me.lblSQL)
        Me.Controls.Add(Me.objStatus)
        Me.Controls.Add(Me.lblObject)
        Me.Controls.Add(Me.objGrid)
        Me.Controls.Add(Me.CmdRefresh)
        Me.Controls.Add(Me.CmdExcel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmObject"
        Me.Text = "オブジェクト情報"
        CType(Me.objGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.objMenu.ResumeLayout(False)
        Me.objStatus.ResumeLayout(False)
        Me.objStatus.PerformLayout()
        Me.PanDDL.ResumeLayout(False)
        Me.PanDDL.PerformLayout()
        CType(Me.objGridF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.objBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents objGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CmdRefresh As System.Windows.Forms.Button
    Friend WithEvents CmdExcel As System.Windows.Forms.Button
    Friend WithEvents lblObject As System.Windows.Forms.Label
    Friend WithEvents objStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents objStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblSQL As System.Windows.Forms.Label
    Friend WithEvents objMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents objMenuDDL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanDDL As System.Windows.Forms.Panel
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents CmdClipbord As System.Windows.Forms.Button
    Friend WithEvents objToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents CmdStop As System.Windows.Forms.Button
    Friend WithEvents CmdCopyDDL As System.Windows.Forms.Button
    Friend WithEvents objMenuCOMPILE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuCOMPILEAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TxtSQL As System.Windows.Forms.RichTextBox
    Friend WithEvents ChkWordwrap As System.Windows.Forms.CheckBox
    Friend WithEvents objMenuUserLock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuUserUnLock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuSessionDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuSessionDelMachine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objGridF As System.Windows.Forms.DataGridView
    Friend WithEvents objBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CmdSave As System.Windows.Forms.Button
End Class
