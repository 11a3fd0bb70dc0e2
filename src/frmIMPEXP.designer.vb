<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIMPEXP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIMPEXP))
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.CmdOpenPutPath = New System.Windows.Forms.Button()
        Me.CmdUser = New System.Windows.Forms.Button()
        Me.CmdApp = New System.Windows.Forms.Button()
        Me.CmdDeskTop = New System.Windows.Forms.Button()
        Me.CmdRef = New System.Windows.Forms.Button()
        Me.TxtPathPut = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtPassWord = New System.Windows.Forms.TextBox()
        Me.CmbUser = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ChkFull = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtEXPFile = New System.Windows.Forms.TextBox()
        Me.ChkTableSpace = New System.Windows.Forms.CheckBox()
        Me.LstTableSpace = New System.Windows.Forms.CheckedListBox()
        Me.ChkOwner = New System.Windows.Forms.CheckBox()
        Me.CmbOwner = New System.Windows.Forms.ComboBox()
        Me.ChkDirect = New System.Windows.Forms.CheckBox()
        Me.Chklog = New System.Windows.Forms.CheckBox()
        Me.TxtLogFile = New System.Windows.Forms.TextBox()
        Me.CmdEXP = New System.Windows.Forms.Button()
        Me.ChkConsistent = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtBuffer = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblTns = New System.Windows.Forms.Label()
        Me.ChkCompress = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.Silver
        Me.CmdClose.Location = New System.Drawing.Point(429, 2)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(54, 25)
        Me.CmdClose.TabIndex = 2
        Me.CmdClose.TabStop = False
        Me.CmdClose.Text = "閉じる"
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'CmdOpenPutPath
        '
        Me.CmdOpenPutPath.Location = New System.Drawing.Point(43, 112)
        Me.CmdOpenPutPath.Name = "CmdOpenPutPath"
        Me.CmdOpenPutPath.Size = New System.Drawing.Size(129, 21)
        Me.CmdOpenPutPath.TabIndex = 39
        Me.CmdOpenPutPath.TabStop = False
        Me.CmdOpenPutPath.Text = "出力先フォルダを開く"
        Me.CmdOpenPutPath.UseVisualStyleBackColor = True
        '
        'CmdUser
        '
        Me.CmdUser.Location = New System.Drawing.Point(353, 111)
        Me.CmdUser.Name = "CmdUser"
        Me.CmdUser.Size = New System.Drawing.Size(68, 22)
        Me.CmdUser.TabIndex = 38
        Me.CmdUser.TabStop = False
        Me.CmdUser.Text = "ユーザー"
        Me.CmdUser.UseVisualStyleBackColor = True
        '
        'CmdApp
        '
        Me.CmdApp.Location = New System.Drawing.Point(279, 112)
        Me.CmdApp.Name = "CmdApp"
        Me.CmdApp.Size = New System.Drawing.Size(68, 22)
        Me.CmdApp.TabIndex = 37
        Me.CmdApp.TabStop = False
        Me.CmdApp.Text = "アプリ"
        Me.CmdApp.UseVisualStyleBackColor = True
        '
        'CmdDeskTop
        '
        Me.CmdDeskTop.Location = New System.Drawing.Point(205, 112)
        Me.CmdDeskTop.Name = "CmdDeskTop"
        Me.CmdDeskTop.Size = New System.Drawing.Size(68, 22)
        Me.CmdDeskTop.TabIndex = 36
        Me.CmdDeskTop.TabStop = False
        Me.CmdDeskTop.Text = "DeskTop"
        Me.CmdDeskTop.UseVisualStyleBackColor = True
        '
        'CmdRef
        '
        Me.CmdRef.Location = New System.Drawing.Point(429, 86)
        Me.CmdRef.Name = "CmdRef"
        Me.CmdRef.Size = New System.Drawing.Size(54, 22)
        Me.CmdRef.TabIndex = 35
        Me.CmdRef.TabStop = False
        Me.CmdRef.Text = "参照"
        Me.CmdRef.UseVisualStyleBackColor = True
        '
        'TxtPathPut
        '
        Me.TxtPathPut.BackColor = System.Drawing.Color.Navy
        Me.TxtPathPut.ForeColor = System.Drawing.Color.White
        Me.TxtPathPut.Location = New System.Drawing.Point(18, 88)
        Me.TxtPathPut.Name = "TxtPathPut"
        Me.TxtPathPut.ReadOnly = True
        Me.TxtPathPut.Size = New System.Drawing.Size(405, 19)
        Me.TxtPathPut.TabIndex = 34
        Me.TxtPathPut.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(258, 12)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "・EXP作成バッチファイル、EXPファイル作成先、フォルダ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 12)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "・ユーザー/パスワード"
        '
        'TxtPassWord
        '
        Me.TxtPassWord.Location = New System.Drawing.Point(246, 5)
        Me.TxtPassWord.Name = "TxtPassWord"
        Me.TxtPassWord.Size = New System.Drawing.Size(109, 19)
        Me.TxtPassWord.TabIndex = 1
        Me.TxtPassWord.TabStop = False
        '
        'CmbUser
        '
        Me.CmbUser.FormattingEnabled = True
        Me.CmbUser.Location = New System.Drawing.Point(122, 5)
        Me.CmbUser.Name = "CmbUser"
        Me.CmbUser.Size = New System.Drawing.Size(105, 20)
        Me.CmbUser.Sorted = True
        Me.CmbUser.TabIndex = 0
        Me.CmbUser.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(229, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(11, 12)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "/"
        '
        'ChkFull
        '
        Me.ChkFull.AutoSize = True
        Me.ChkFull.Location = New System.Drawing.Point(43, 203)
        Me.ChkFull.Name = "ChkFull"
        Me.ChkFull.Size = New System.Drawing.Size(52, 16)
        Me.ChkFull.TabIndex = 4
        Me.ChkFull.TabStop = False
        Me.ChkFull.Text = "full=y"
        Me.ChkFull.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 12)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "・EXPオプション"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(1, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 12)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "■EXP"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(41, 158)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 12)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "EXPファイル名"
        '
        'TxtEXPFile
        '
        Me.TxtEXPFile.Location = New System.Drawing.Point(142, 155)
        Me.TxtEXPFile.Name = "TxtEXPFile"
        Me.TxtEXPFile.Size = New System.Drawing.Size(151, 19)
        Me.TxtEXPFile.TabIndex = 2
        '
        'ChkTableSpace
        '
        Me.ChkTableSpace.AutoSize = True
        Me.ChkTableSpace.Location = New System.Drawing.Point(43, 247)
        Me.ChkTableSpace.Name = "ChkTableSpace"
        Me.ChkTableSpace.Size = New System.Drawing.Size(83, 16)
        Me.ChkTableSpace.TabIndex = 9
        Me.ChkTableSpace.TabStop = False
        Me.ChkTableSpace.Text = "TableSpace"
        Me.ChkTableSpace.UseVisualStyleBackColor = True
        '
        'LstTableSpace
        '
        Me.LstTableSpace.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstTableSpace.FormattingEnabled = True
        Me.LstTableSpace.Location = New System.Drawing.Point(142, 247)
        Me.LstTableSpace.MultiColumn = True
        Me.LstTableSpace.Name = "LstTableSpace"
        Me.LstTableSpace.Size = New System.Drawing.Size(341, 74)
        Me.LstTableSpace.TabIndex = 10
        Me.LstTableSpace.TabStop = False
        '
        'ChkOwner
        '
        Me.ChkOwner.AutoSize = True
        Me.ChkOwner.Location = New System.Drawing.Point(43, 225)
        Me.ChkOwner.Name = "ChkOwner"
        Me.ChkOwner.Size = New System.Drawing.Size(56, 16)
        Me.ChkOwner.TabIndex = 7
        Me.ChkOwner.TabStop = False
        Me.ChkOwner.Text = "Owner"
        Me.ChkOwner.UseVisualStyleBackColor = True
        '
        'CmbOwner
        '
        Me.CmbOwner.FormattingEnabled = True
        Me.CmbOwner.Location = New System.Drawing.Point(142, 223)
        Me.CmbOwner.Name = "CmbOwner"
        Me.CmbOwner.Size = New System.Drawing.Size(105, 20)
        Me.CmbOwner.Sorted = True
        Me.CmbOwner.TabIndex = 8
        Me.CmbOwner.TabStop = False
        '
        'ChkDirect
        '
        Me.ChkDirect.AutoSize = True
        Me.ChkDirect.Location = New System.Drawing.Point(142, 203)
        Me.ChkDirect.Name = "ChkDirect"
        Me.ChkDirect.Size = New System.Drawing.Size(67, 16)
        Me.ChkDirect.TabIndex = 5
        Me.ChkDirect.TabStop = False
        Me.ChkDirect.Text = "Direct=y"
        Me.ChkDirect.UseVisualStyleBackColor = True
        '
        'Chklog
        '
        Me.Chklog.AutoSize = True
        Me.Chklog.Location = New System.Drawing.Point(43, 330)
        Me.Chklog.Name = "Chklog"
        Me.Chklog.Size = New System.Drawing.Size(61, 16)
        Me.Chklog.TabIndex = 11
        Me.Chklog.TabStop = False
        Me.Chklog.Text = "LogFile"
        Me.Chklog.UseVisualStyleBackColor = True
        '
        'TxtLogFile
        '
        Me.TxtLogFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtLogFile.ForeColor = System.Drawing.Color.White
        Me.TxtLogFile.Location = New System.Drawing.Point(142, 327)
        Me.TxtLogFile.Name = "TxtLogFile"
        Me.TxtLogFile.ReadOnly = True
        Me.TxtLogFile.Size = New System.Drawing.Size(213, 19)
        Me.TxtLogFile.TabIndex = 55
        Me.TxtLogFile.TabStop = False
        '
        'CmdEXP
        '
        Me.CmdEXP.Location = New System.Drawing.Point(353, 33)
        Me.CmdEXP.Name = "CmdEXP"
        Me.CmdEXP.Size = New System.Drawing.Size(130, 47)
        Me.CmdEXP.TabIndex = 56
        Me.CmdEXP.TabStop = False
        Me.CmdEXP.Text = "Expバッチファイル作成"
        Me.CmdEXP.UseVisualStyleBackColor = True
        '
        'ChkConsistent
        '
        Me.ChkConsistent.AutoSize = True
        Me.ChkConsistent.Location = New System.Drawing.Point(246, 203)
        Me.ChkConsistent.Name = "ChkConsistent"
        Me.ChkConsistent.Size = New System.Drawing.Size(91, 16)
        Me.ChkConsistent.TabIndex = 6
        Me.ChkConsistent.TabStop = False
        Me.ChkConsistent.Text = "Consistent=y"
        Me.ChkConsistent.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(41, 181)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 12)
        Me.Label7.TabIndex = 58
        Me.Label7.Text = "BUFFER ="
        '
        'TxtBuffer
        '
        Me.TxtBuffer.Location = New System.Drawing.Point(142, 178)
        Me.TxtBuffer.MaxLength = 2
        Me.TxtBuffer.Name = "TxtBuffer"
        Me.TxtBuffer.Size = New System.Drawing.Size(30, 19)
        Me.TxtBuffer.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(178, 181)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(22, 12)
        Me.Label8.TabIndex = 60
        Me.Label8.Text = "MB"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 33)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 12)
        Me.Label9.TabIndex = 61
        Me.Label9.Text = "・接続先"
        '
        'lblTns
        '
        Me.lblTns.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTns.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTns.ForeColor = System.Drawing.Color.White
        Me.lblTns.Location = New System.Drawing.Point(120, 28)
        Me.lblTns.Name = "lblTns"
        Me.lblTns.Size = New System.Drawing.Size(127, 21)
        Me.lblTns.TabIndex = 62
        Me.lblTns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkCompress
        '
        Me.ChkCompress.AutoSize = True
        Me.ChkCompress.Location = New System.Drawing.Point(353, 203)
        Me.ChkCompress.Name = "ChkCompress"
        Me.ChkCompress.Size = New System.Drawing.Size(87, 16)
        Me.ChkCompress.TabIndex = 63
        Me.ChkCompress.TabStop = False
        Me.ChkCompress.Text = "Compress=y"
        Me.ChkCompress.UseVisualStyleBackColor = True
        '
        'frmIMPEXP
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(488, 369)
        Me.Controls.Add(Me.ChkCompress)
        Me.Controls.Add(Me.lblTns)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtBuffer)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ChkConsistent)
        Me.Controls.Add(Me.CmdEXP)
        Me.Controls.Add(Me.TxtLogFile)
        Me.Controls.Add(Me.Chklog)
        Me.Controls.Add(Me.ChkDirect)
        Me.Controls.Add(Me.CmbOwner)
        Me.Controls.Add(Me.ChkOwner)
        Me.Controls.Add(Me.LstTableSpace)
        Me.Controls.Add(Me.ChkTableSpace)
        Me.Controls.Add(Me.TxtEXPFile)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ChkFull)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtPassWord)
        Me.Controls.Add(Me.CmbUser)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmdOpenPutPath)
        Me.Controls.Add(Me.CmdUser)
        Me.Controls.Add(Me.CmdApp)
        Me.Controls.Add(Me.CmdDeskTop)
        Me.Controls.Add(Me.CmdRef)
        Me.Controls.Add(Me.TxtPathPut)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIMPEXP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "エクスポート定義作成"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdClose As Button
    Friend WithEvents CmdOpenPutPath As Button
    Friend WithEvents CmdUser As Button
    Friend WithEvents CmdApp As Button
    Friend WithEvents CmdDeskTop As Button
    Friend WithEvents CmdRef As Button
    Friend WithEvents TxtPathPut As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtPassWord As TextBox
    Friend WithEvents CmbUser As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ChkFull As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtEXPFile As TextBox
    Friend WithEvents ChkTableSpace As CheckBox
    Friend WithEvents LstTableSpace As CheckedListBox
    Friend WithEvents ChkOwner As CheckBox
    Friend WithEvents CmbOwner As ComboBox
    Friend WithEvents ChkDirect As CheckBox
    Friend WithEvents Chklog As CheckBox
    Friend WithEvents TxtLogFile As TextBox
    Friend WithEvents CmdEXP As Button
    Friend WithEvents ChkConsistent As CheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TxtBuffer As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblTns As Label
    Friend WithEvents ChkCompress As CheckBox
End Class
