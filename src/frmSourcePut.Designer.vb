<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSourcePut
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSourcePut))
        Me.CmdDeskTop = New System.Windows.Forms.Button()
        Me.CmdRef = New System.Windows.Forms.Button()
        Me.TxtPathPut = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.objGrp = New System.Windows.Forms.GroupBox()
        Me.ChkObectPath = New System.Windows.Forms.CheckBox()
        Me.ChkFileHader = New System.Windows.Forms.CheckBox()
        Me.OptPathYMDTIME = New System.Windows.Forms.RadioButton()
        Me.OptPathNONE = New System.Windows.Forms.RadioButton()
        Me.OptPathYMD = New System.Windows.Forms.RadioButton()
        Me.CmdApp = New System.Windows.Forms.Button()
        Me.CmdUser = New System.Windows.Forms.Button()
        Me.ChkObjectTable = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChkObjectFunction = New System.Windows.Forms.CheckBox()
        Me.ChkObjectView = New System.Windows.Forms.CheckBox()
        Me.ChkObjectIndex = New System.Windows.Forms.CheckBox()
        Me.ChkObjectProcedure = New System.Windows.Forms.CheckBox()
        Me.ChkObjectPakage = New System.Windows.Forms.CheckBox()
        Me.ChkObjectPakageBody = New System.Windows.Forms.CheckBox()
        Me.ChkObjectTrigger = New System.Windows.Forms.CheckBox()
        Me.ChkObjectSequence = New System.Windows.Forms.CheckBox()
        Me.ChkObjectSynonym = New System.Windows.Forms.CheckBox()
        Me.ChkObjectDataBaseLink = New System.Windows.Forms.CheckBox()
        Me.ChkObjectConstraint = New System.Windows.Forms.CheckBox()
        Me.CmdStart = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.CmdOpenPutPath = New System.Windows.Forms.Button()
        Me.CmdStop = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lstLog = New System.Windows.Forms.ListBox()
        Me.objGrp.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdDeskTop
        '
        Me.CmdDeskTop.Location = New System.Drawing.Point(200, 59)
        Me.CmdDeskTop.Name = "CmdDeskTop"
        Me.CmdDeskTop.Size = New System.Drawing.Size(68, 22)
        Me.CmdDeskTop.TabIndex = 9
        Me.CmdDeskTop.TabStop = False
        Me.CmdDeskTop.Text = "DeskTop"
        Me.CmdDeskTop.UseVisualStyleBackColor = True
        '
        'CmdRef
        '
        Me.CmdRef.Location = New System.Drawing.Point(424, 32)
        Me.CmdRef.Name = "CmdRef"
        Me.CmdRef.Size = New System.Drawing.Size(54, 22)
        Me.CmdRef.TabIndex = 8
        Me.CmdRef.TabStop = False
        Me.CmdRef.Text = "参照"
        Me.CmdRef.UseVisualStyleBackColor = True
        '
        'TxtPathPut
        '
        Me.TxtPathPut.BackColor = System.Drawing.Color.Navy
        Me.TxtPathPut.ForeColor = System.Drawing.Color.White
        Me.TxtPathPut.Location = New System.Drawing.Point(13, 34)
        Me.TxtPathPut.Name = "TxtPathPut"
        Me.TxtPathPut.Size = New System.Drawing.Size(405, 19)
        Me.TxtPathPut.TabIndex = 7
        Me.TxtPathPut.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "・ソース出力フォルダ(スキーマ毎のフォルダに作成されます)"
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.Silver
        Me.CmdClose.Location = New System.Drawing.Point(424, 4)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(54, 25)
        Me.CmdClose.TabIndex = 10
        Me.CmdClose.TabStop = False
        Me.CmdClose.Text = "閉じる"
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'objGrp
        '
        Me.objGrp.Controls.Add(Me.ChkObectPath)
        Me.objGrp.Controls.Add(Me.ChkFileHader)
        Me.objGrp.Controls.Add(Me.OptPathYMDTIME)
        Me.objGrp.Controls.Add(Me.OptPathNONE)
        Me.objGrp.Controls.Add(Me.OptPathYMD)
        Me.objGrp.Location = New System.Drawing.Point(10, 91)
        Me.objGrp.Name = "objGrp"
        Me.objGrp.Size = New System.Drawing.Size(432, 66)
        Me.objGrp.TabIndex = 13
        Me.objGrp.TabStop = False
        Me.objGrp.Text = "出力条件(パス・命名規約)"
        '
        'ChkObectPath
        '
        Me.ChkObectPath.AutoSize = True
        Me.ChkObectPath.Checked = True
        Me.ChkObectPath.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkObectPath.Location = New System.Drawing.Point(21, 40)
        Me.ChkObectPath.Name = "ChkObectPath"
        Me.ChkObectPath.Size = New System.Drawing.Size(163, 16)
        Me.ChkObectPath.TabIndex = 4
        Me.ChkObectPath.TabStop = False
        Me.ChkObectPath.Text = "Object名ごとにフォルダを作成"
        Me.ChkObectPath.UseVisualStyleBackColor = True
        '
        'ChkFileHader
        '
        Me.ChkFileHader.AutoSize = True
        Me.ChkFileHader.Checked = True
        Me.ChkFileHader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkFileHader.Location = New System.Drawing.Point(217, 40)
        Me.ChkFileHader.Name = "ChkFileHader"
        Me.ChkFileHader.Size = New System.Drawing.Size(189, 16)
        Me.ChkFileHader.TabIndex = 3
        Me.ChkFileHader.TabStop = False
        Me.ChkFileHader.Text = "ファイル名の先頭にobject名を付与"
        Me.ChkFileHader.UseVisualStyleBackColor = True
        '
        'OptPathYMDTIME
        '
        Me.OptPathYMDTIME.AutoSize = True
        Me.OptPathYMDTIME.Location = New System.Drawing.Point(217, 18)
        Me.OptPathYMDTIME.Name = "OptPathYMDTIME"
        Me.OptPathYMDTIME.Size = New System.Drawing.Size(116, 16)
        Me.OptPathYMDTIME.TabIndex = 2
        Me.OptPathYMDTIME.Text = "日付時間毎に作成"
        Me.OptPathYMDTIME.UseVisualStyleBackColor = True
        '
        'OptPathNONE
        '
        Me.OptPathNONE.AutoSize = True
        Me.OptPathNONE.Location = New System.Drawing.Point(21, 18)
        Me.OptPathNONE.Name = "OptPathNONE"
        Me.OptPathNONE.Size = New System.Drawing.Size(92, 16)
        Me.OptPathNONE.TabIndex = 1
        Me.OptPathNONE.Text = "出力先に作成"
        Me.OptPathNONE.UseVisualStyleBackColor = True
        '
        'OptPathYMD
        '
        Me.OptPathYMD.AutoSize = True
        Me.OptPathYMD.Checked = True
        Me.OptPathYMD.Location = New System.Drawing.Point(119, 18)
        Me.OptPathYMD.Name = "OptPathYMD"
        Me.OptPathYMD.Size = New System.Drawing.Size(92, 16)
        Me.OptPathYMD.TabIndex = 0
        Me.OptPathYMD.TabStop = True
        Me.OptPathYMD.Text = "日付毎に作成"
        Me.OptPathYMD.UseVisualStyleBackColor = True
        '
        'CmdApp
        '
        Me.CmdApp.Location = New System.Drawing.Point(274, 59)
        Me.CmdApp.Name = "CmdApp"
        Me.CmdApp.Size = New System.Drawing.Size(68, 22)
        Me.CmdApp.TabIndex = 14
        Me.CmdApp.TabStop = False
        Me.CmdApp.Text = "アプリ"
        Me.CmdApp.UseVisualStyleBackColor = True
        '
        'CmdUser
        '
        Me.CmdUser.Location = New System.Drawing.Point(348, 59)
        Me.CmdUser.Name = "CmdUser"
        Me.CmdUser.Size = New System.Drawing.Size(68, 22)
        Me.CmdUser.TabIndex = 15
        Me.CmdUser.TabStop = False
        Me.CmdUser.Text = "ユーザー"
        Me.CmdUser.UseVisualStyleBackColor = True
        '
        'ChkObjectTable
        '
        Me.ChkObjectTable.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectTable.Location = New System.Drawing.Point(31, 175)
        Me.ChkObjectTable.Name = "ChkObjectTable"
        Me.ChkObjectTable.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectTable.TabIndex = 16
        Me.ChkObjectTable.TabStop = False
        Me.ChkObjectTable.Text = "Table"
        Me.ChkObjectTable.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 160)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 12)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "・出力オブジェクト"
        '
        'ChkObjectFunction
        '
        Me.ChkObjectFunction.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectFunction.Location = New System.Drawing.Point(31, 201)
        Me.ChkObjectFunction.Name = "ChkObjectFunction"
        Me.ChkObjectFunction.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectFunction.TabIndex = 19
        Me.ChkObjectFunction.TabStop = False
        Me.ChkObjectFunction.Text = "Function"
        Me.ChkObjectFunction.UseVisualStyleBackColor = False
        '
        'ChkObjectView
        '
        Me.ChkObjectView.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectView.Location = New System.Drawing.Point(227, 175)
        Me.ChkObjectView.Name = "ChkObjectView"
        Me.ChkObjectView.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectView.TabIndex = 20
        Me.ChkObjectView.TabStop = False
        Me.ChkObjectView.Text = "View"
        Me.ChkObjectView.UseVisualStyleBackColor = False
        '
        'ChkObjectIndex
        '
        Me.ChkObjectIndex.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectIndex.Location = New System.Drawing.Point(129, 175)
        Me.ChkObjectIndex.Name = "ChkObjectIndex"
        Me.ChkObjectIndex.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectIndex.TabIndex = 21
        Me.ChkObjectIndex.TabStop = False
        Me.ChkObjectIndex.Text = "Index"
        Me.ChkObjectIndex.UseVisualStyleBackColor = False
        '
        'ChkObjectProcedure
        '
        Me.ChkObjectProcedure.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectProcedure.Location = New System.Drawing.Point(325, 175)
        Me.ChkObjectProcedure.Name = "ChkObjectProcedure"
        Me.ChkObjectProcedure.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectProcedure.TabIndex = 22
        Me.ChkObjectProcedure.TabStop = False
        Me.ChkObjectProcedure.Text = "Procedure"
        Me.ChkObjectProcedure.UseVisualStyleBackColor = False
        '
        'ChkObjectPakage
        '
        Me.ChkObjectPakage.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectPakage.Location = New System.Drawing.Point(129, 201)
        Me.ChkObjectPakage.Name = "ChkObjectPakage"
        Me.ChkObjectPakage.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectPakage.TabIndex = 23
        Me.ChkObjectPakage.TabStop = False
        Me.ChkObjectPakage.Text = "Pakage"
        Me.ChkObjectPakage.UseVisualStyleBackColor = False
        '
        'ChkObjectPakageBody
        '
        Me.ChkObjectPakageBody.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectPakageBody.Location = New System.Drawing.Point(227, 201)
        Me.ChkObjectPakageBody.Name = "ChkObjectPakageBody"
        Me.ChkObjectPakageBody.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectPakageBody.TabIndex = 24
        Me.ChkObjectPakageBody.TabStop = False
        Me.ChkObjectPakageBody.Text = "PakageBody"
        Me.ChkObjectPakageBody.UseVisualStyleBackColor = False
        '
        'ChkObjectTrigger
        '
        Me.ChkObjectTrigger.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectTrigger.Location = New System.Drawing.Point(325, 201)
        Me.ChkObjectTrigger.Name = "ChkObjectTrigger"
        Me.ChkObjectTrigger.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectTrigger.TabIndex = 25
        Me.ChkObjectTrigger.TabStop = False
        Me.ChkObjectTrigger.Text = "Trigger"
        Me.ChkObjectTrigger.UseVisualStyleBackColor = False
        '
        'ChkObjectSequence
        '
        Me.ChkObjectSequence.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectSequence.Location = New System.Drawing.Point(31, 227)
        Me.ChkObjectSequence.Name = "ChkObjectSequence"
        Me.ChkObjectSequence.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectSequence.TabIndex = 26
        Me.ChkObjectSequence.TabStop = False
        Me.ChkObjectSequence.Text = "Sequence"
        Me.ChkObjectSequence.UseVisualStyleBackColor = False
        '
        'ChkObjectSynonym
        '
        Me.ChkObjectSynonym.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectSynonym.Location = New System.Drawing.Point(129, 227)
        Me.ChkObjectSynonym.Name = "ChkObjectSynonym"
        Me.ChkObjectSynonym.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectSynonym.TabIndex = 27
        Me.ChkObjectSynonym.TabStop = False
        Me.ChkObjectSynonym.Text = "Synonym"
        Me.ChkObjectSynonym.UseVisualStyleBackColor = False
        Me.ChkObjectSynonym.Visible = False
        '
        'ChkObjectDataBaseLink
        '
        Me.ChkObjectDataBaseLink.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectDataBaseLink.Location = New System.Drawing.Point(325, 227)
        Me.ChkObjectDataBaseLink.Name = "ChkObjectDataBaseLink"
        Me.ChkObjectDataBaseLink.Size = New System.Drawing.Size(106, 20)
        Me.ChkObjectDataBaseLink.TabIndex = 28
        Me.ChkObjectDataBaseLink.TabStop = False
        Me.ChkObjectDataBaseLink.Text = "DataBaseLink"
        Me.ChkObjectDataBaseLink.UseVisualStyleBackColor = False
        Me.ChkObjectDataBaseLink.Visible = False
        '
        'ChkObjectConstraint
        '
        Me.ChkObjectConstraint.BackColor = System.Drawing.SystemColors.Control
        Me.ChkObjectConstraint.Location = New System.Drawing.Point(227, 227)
        Me.ChkObjectConstraint.Name = "ChkObjectConstraint"
        Me.ChkObjectConstraint.Size = New System.Drawing.Size(92, 20)
        Me.ChkObjectConstraint.TabIndex = 29
        Me.ChkObjectConstraint.TabStop = False
        Me.ChkObjectConstraint.Text = "Constraint"
        Me.ChkObjectConstraint.UseVisualStyleBackColor = False
        Me.ChkObjectConstraint.Visible = False
        '
        'CmdStart
        '
        Me.CmdStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdStart.Location = New System.Drawing.Point(424, 252)
        Me.CmdStart.Name = "CmdStart"
        Me.CmdStart.Size = New System.Drawing.Size(54, 25)
        Me.CmdStart.TabIndex = 30
        Me.CmdStart.TabStop = False
        Me.CmdStart.Text = "出力"
        Me.CmdStart.UseVisualStyleBackColor = False
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.ForeColor = System.Drawing.Color.Blue
        Me.lblMessage.Location = New System.Drawing.Point(111, 4)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(264, 27)
        Me.lblMessage.TabIndex = 31
        Me.lblMessage.Text = "準備中...."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMessage.Visible = False
        '
        'CmdOpenPutPath
        '
        Me.CmdOpenPutPath.Location = New System.Drawing.Point(31, 59)
        Me.CmdOpenPutPath.Name = "CmdOpenPutPath"
        Me.CmdOpenPutPath.Size = New System.Drawing.Size(129, 21)
        Me.CmdOpenPutPath.TabIndex = 32
        Me.CmdOpenPutPath.TabStop = False
        Me.CmdOpenPutPath.Text = "出力先フォルダを開く"
        Me.CmdOpenPutPath.UseVisualStyleBackColor = True
        '
        'CmdStop
        '
        Me.CmdStop.BackColor = System.Drawing.Color.Red
        Me.CmdStop.Location = New System.Drawing.Point(424, 201)
        Me.CmdStop.Name = "CmdStop"
        Me.CmdStop.Size = New System.Drawing.Size(54, 25)
        Me.CmdStop.TabIndex = 33
        Me.CmdStop.TabStop = False
        Me.CmdStop.Text = "中止"
        Me.CmdStop.UseVisualStyleBackColor = False
        Me.CmdStop.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.ForeColor = System.Drawing.Color.Green
        Me.lblStatus.Location = New System.Drawing.Point(10, 407)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(468, 24)
        Me.lblStatus.TabIndex = 34
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstLog
        '
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.ItemHeight = 12
        Me.lstLog.Location = New System.Drawing.Point(13, 252)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.Size = New System.Drawing.Size(405, 148)
        Me.lstLog.TabIndex = 35
        Me.lstLog.TabStop = False
        '
        'frmSourcePut
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(490, 440)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lstLog)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.CmdStop)
        Me.Controls.Add(Me.CmdOpenPutPath)
        Me.Controls.Add(Me.CmdStart)
        Me.Controls.Add(Me.ChkObjectConstraint)
        Me.Controls.Add(Me.ChkObjectDataBaseLink)
        Me.Controls.Add(Me.ChkObjectSynonym)
        Me.Controls.Add(Me.ChkObjectSequence)
        Me.Controls.Add(Me.ChkObjectTrigger)
        Me.Controls.Add(Me.ChkObjectPakageBody)
        Me.Controls.Add(Me.ChkObjectPakage)
        Me.Controls.Add(Me.ChkObjectProcedure)
        Me.Controls.Add(Me.ChkObjectIndex)
        Me.Controls.Add(Me.ChkObjectView)
        Me.Controls.Add(Me.ChkObjectFunction)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ChkObjectTable)
        Me.Controls.Add(Me.CmdUser)
        Me.Controls.Add(Me.CmdApp)
        Me.Controls.Add(Me.objGrp)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdDeskTop)
        Me.Controls.Add(Me.CmdRef)
        Me.Controls.Add(Me.TxtPathPut)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSourcePut"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ソース出力"
        Me.objGrp.ResumeLayout(False)
        Me.objGrp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CmdDeskTop As Button
    Friend WithEvents CmdRef As Button
    Friend WithEvents TxtPathPut As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents CmdClose As Button
    Friend WithEvents objGrp As GroupBox
    Friend WithEvents OptPathYMDTIME As RadioButton
    Friend WithEvents OptPathNONE As RadioButton
    Friend WithEvents OptPathYMD As RadioButton
    Friend WithEvents CmdApp As Button
    Friend WithEvents CmdUser As Button
    Friend WithEvents ChkObjectTable As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ChkObjectFunction As CheckBox
    Friend WithEvents ChkObjectView As CheckBox
    Friend WithEvents ChkObjectIndex As CheckBox
    Friend WithEvents ChkObjectProcedure As CheckBox
    Friend WithEvents ChkObjectPakage As CheckBox
    Friend WithEvents ChkObjectPakageBody As CheckBox
    Friend WithEvents ChkObjectTrigger As CheckBox
    Friend WithEvents ChkObjectSequence As CheckBox
    Friend WithEvents ChkObjectSynonym As CheckBox
    Friend WithEvents ChkObjectDataBaseLink As CheckBox
    Friend WithEvents ChkObjectConstraint As CheckBox
    Friend WithEvents CmdStart As Button
    Friend WithEvents lblMessage As Label
    Friend WithEvents CmdOpenPutPath As Button
    Friend WithEvents CmdStop As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents lstLog As ListBox
    Friend WithEvents ChkObectPath As CheckBox
    Friend WithEvents ChkFileHader As CheckBox
End Class
