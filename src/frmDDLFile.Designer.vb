<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDLFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDDLFile))
        Me.CmdRef = New System.Windows.Forms.Button()
        Me.TxtPath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdSerch = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtExtend = New System.Windows.Forms.TextBox()
        Me.LstFile = New System.Windows.Forms.CheckedListBox()
        Me.ChkAll = New System.Windows.Forms.Button()
        Me.ChkAllun = New System.Windows.Forms.Button()
        Me.CmdExecute = New System.Windows.Forms.Button()
        Me.ChkSubFolder = New System.Windows.Forms.CheckBox()
        Me.CmdStop = New System.Windows.Forms.Button()
        Me.CmdCloseSQlWindow = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.CmdLog = New System.Windows.Forms.Button()
        Me.CmbEnc = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ChkCreateBatFile = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtConnString = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.CmdOpen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CmdRef
        '
        Me.CmdRef.Location = New System.Drawing.Point(429, 28)
        Me.CmdRef.Name = "CmdRef"
        Me.CmdRef.Size = New System.Drawing.Size(54, 22)
        Me.CmdRef.TabIndex = 38
        Me.CmdRef.TabStop = False
        Me.CmdRef.Text = "参照"
        Me.CmdRef.UseVisualStyleBackColor = True
        '
        'TxtPath
        '
        Me.TxtPath.BackColor = System.Drawing.Color.Navy
        Me.TxtPath.ForeColor = System.Drawing.Color.White
        Me.TxtPath.Location = New System.Drawing.Point(18, 30)
        Me.TxtPath.Name = "TxtPath"
        Me.TxtPath.ReadOnly = True
        Me.TxtPath.Size = New System.Drawing.Size(405, 19)
        Me.TxtPath.TabIndex = 37
        Me.TxtPath.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 12)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "・ファイル格納フォルダ"
        '
        'CmdSerch
        '
        Me.CmdSerch.Location = New System.Drawing.Point(429, 75)
        Me.CmdSerch.Name = "CmdSerch"
        Me.CmdSerch.Size = New System.Drawing.Size(54, 22)
        Me.CmdSerch.TabIndex = 39
        Me.CmdSerch.TabStop = False
        Me.CmdSerch.Text = "検索"
        Me.CmdSerch.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(156, 12)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "・拡張子(複数は、カンマ区切り)"
        '
        'TxtExtend
        '
        Me.TxtExtend.Location = New System.Drawing.Point(174, 53)
        Me.TxtExtend.Name = "TxtExtend"
        Me.TxtExtend.Size = New System.Drawing.Size(100, 19)
        Me.TxtExtend.TabIndex = 41
        Me.TxtExtend.TabStop = False
        '
        'LstFile
        '
        Me.LstFile.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstFile.FormattingEnabled = True
        Me.LstFile.Location = New System.Drawing.Point(18, 139)
        Me.LstFile.Name = "LstFile"
        Me.LstFile.Size = New System.Drawing.Size(405, 200)
        Me.LstFile.TabIndex = 42
        '
        'ChkAll
        '
        Me.ChkAll.Location = New System.Drawing.Point(276, 75)
        Me.ChkAll.Name = "ChkAll"
        Me.ChkAll.Size = New System.Drawing.Size(67, 22)
        Me.ChkAll.TabIndex = 43
        Me.ChkAll.TabStop = False
        Me.ChkAll.Text = "CheckAll"
        Me.ChkAll.UseVisualStyleBackColor = True
        '
        'ChkAllun
        '
        Me.ChkAllun.Location = New System.Drawing.Point(344, 75)
        Me.ChkAllun.Name = "ChkAllun"
        Me.ChkAllun.Size = New System.Drawing.Size(79, 22)
        Me.ChkAllun.TabIndex = 44
        Me.ChkAllun.TabStop = False
        Me.ChkAllun.Text = "unCheckAll"
        Me.ChkAllun.UseVisualStyleBackColor = True
        '
        'CmdExecute
        '
        Me.CmdExecute.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdExecute.Location = New System.Drawing.Point(429, 100)
        Me.CmdExecute.Name = "CmdExecute"
        Me.CmdExecute.Size = New System.Drawing.Size(54, 22)
        Me.CmdExecute.TabIndex = 45
        Me.CmdExecute.TabStop = False
        Me.CmdExecute.Text = "実行"
        Me.CmdExecute.UseVisualStyleBackColor = False
        '
        'ChkSubFolder
        '
        Me.ChkSubFolder.AutoSize = True
        Me.ChkSubFolder.Location = New System.Drawing.Point(18, 77)
        Me.ChkSubFolder.Name = "ChkSubFolder"
        Me.ChkSubFolder.Size = New System.Drawing.Size(130, 16)
        Me.ChkSubFolder.TabIndex = 46
        Me.ChkSubFolder.TabStop = False
        Me.ChkSubFolder.Text = "サブフォルダも検索する"
        Me.ChkSubFolder.UseVisualStyleBackColor = True
        '
        'CmdStop
        '
        Me.CmdStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdStop.Location = New System.Drawing.Point(429, 128)
        Me.CmdStop.Name = "CmdStop"
        Me.CmdStop.Size = New System.Drawing.Size(54, 22)
        Me.CmdStop.TabIndex = 47
        Me.CmdStop.TabStop = False
        Me.CmdStop.Text = "中止"
        Me.CmdStop.UseVisualStyleBackColor = False
        '
        'CmdCloseSQlWindow
        '
        Me.CmdCloseSQlWindow.BackColor = System.Drawing.Color.Silver
        Me.CmdCloseSQlWindow.Location = New System.Drawing.Point(429, 272)
        Me.CmdCloseSQlWindow.Name = "CmdCloseSQlWindow"
        Me.CmdCloseSQlWindow.Size = New System.Drawing.Size(54, 67)
        Me.CmdCloseSQlWindow.TabIndex = 48
        Me.CmdCloseSQlWindow.TabStop = False
        Me.CmdCloseSQlWindow.Text = "SQLを閉じる"
        Me.CmdCloseSQlWindow.UseVisualStyleBackColor = False
        Me.CmdCloseSQlWindow.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Yellow
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Location = New System.Drawing.Point(89, 140)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(316, 42)
        Me.lblMessage.TabIndex = 49
        Me.lblMessage.Text = "Message"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMessage.Visible = False
        '
        'CmdLog
        '
        Me.CmdLog.Location = New System.Drawing.Point(429, 160)
        Me.CmdLog.Name = "CmdLog"
        Me.CmdLog.Size = New System.Drawing.Size(54, 22)
        Me.CmdLog.TabIndex = 50
        Me.CmdLog.TabStop = False
        Me.CmdLog.Text = "log"
        Me.CmdLog.UseVisualStyleBackColor = True
        Me.CmdLog.Visible = False
        '
        'CmbEnc
        '
        Me.CmbEnc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEnc.FormattingEnabled = True
        Me.CmbEnc.Location = New System.Drawing.Point(344, 53)
        Me.CmbEnc.Name = "CmbEnc"
        Me.CmbEnc.Size = New System.Drawing.Size(79, 20)
        Me.CmbEnc.TabIndex = 51
        Me.CmbEnc.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(287, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 12)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "文字コード"
        '
        'ChkCreateBatFile
        '
        Me.ChkCreateBatFile.AutoSize = True
        Me.ChkCreateBatFile.Enabled = False
        Me.ChkCreateBatFile.Location = New System.Drawing.Point(18, 98)
        Me.ChkCreateBatFile.Name = "ChkCreateBatFile"
        Me.ChkCreateBatFile.Size = New System.Drawing.Size(227, 16)
        Me.ChkCreateBatFile.TabIndex = 53
        Me.ChkCreateBatFile.TabStop = False
        Me.ChkCreateBatFile.Text = "バッチファイルを作成する(SQLPLUSが必要)"
        Me.ChkCreateBatFile.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 12)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "接続文字列(tnsnames.ora)"
        '
        'TxtConnString
        '
        Me.TxtConnString.Location = New System.Drawing.Point(174, 118)
        Me.TxtConnString.Name = "TxtConnString"
        Me.TxtConnString.Size = New System.Drawing.Size(100, 19)
        Me.TxtConnString.TabIndex = 55
        Me.TxtConnString.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(281, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(142, 12)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "(バッチファイル作成時に使用)"
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.Silver
        Me.CmdClose.Location = New System.Drawing.Point(429, 4)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(54, 22)
        Me.CmdClose.TabIndex = 57
        Me.CmdClose.TabStop = False
        Me.CmdClose.Text = "閉じる"
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'CmdOpen
        '
        Me.CmdOpen.Location = New System.Drawing.Point(429, 52)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(54, 22)
        Me.CmdOpen.TabIndex = 58
        Me.CmdOpen.TabStop = False
        Me.CmdOpen.Text = "開く"
        Me.CmdOpen.UseVisualStyleBackColor = True
        '
        'frmDDLFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 343)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtConnString)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ChkCreateBatFile)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CmbEnc)
        Me.Controls.Add(Me.CmdLog)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.CmdCloseSQlWindow)
        Me.Controls.Add(Me.CmdStop)
        Me.Controls.Add(Me.ChkSubFolder)
        Me.Controls.Add(Me.CmdExecute)
        Me.Controls.Add(Me.ChkAllun)
        Me.Controls.Add(Me.ChkAll)
        Me.Controls.Add(Me.LstFile)
        Me.Controls.Add(Me.TxtExtend)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmdSerch)
        Me.Controls.Add(Me.CmdRef)
        Me.Controls.Add(Me.TxtPath)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDDLFile"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "DDLファイルの実行"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdRef As System.Windows.Forms.Button
    Friend WithEvents TxtPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdSerch As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtExtend As System.Windows.Forms.TextBox
    Friend WithEvents LstFile As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkAll As System.Windows.Forms.Button
    Friend WithEvents ChkAllun As System.Windows.Forms.Button
    Friend WithEvents CmdExecute As System.Windows.Forms.Button
    Friend WithEvents ChkSubFolder As System.Windows.Forms.CheckBox
    Friend WithEvents CmdStop As System.Windows.Forms.Button
    Friend WithEvents CmdCloseSQlWindow As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents CmdLog As System.Windows.Forms.Button
    Friend WithEvents CmbEnc As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChkCreateBatFile As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtConnString As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents CmdOpen As System.Windows.Forms.Button
End Class
