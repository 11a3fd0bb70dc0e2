<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogOn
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
        Me.TxtPass = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtConn = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtUser = New System.Windows.Forms.TextBox()
        Me.ChkSYSDBA = New System.Windows.Forms.CheckBox()
        Me.LstList = New System.Windows.Forms.ListBox()
        Me.CmdLogin = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TxtPass
        '
        Me.TxtPass.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPass.Location = New System.Drawing.Point(68, 62)
        Me.TxtPass.Name = "TxtPass"
        Me.TxtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPass.Size = New System.Drawing.Size(125, 20)
        Me.TxtPass.TabIndex = 23
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "ﾊﾟｽﾜｰﾄﾞ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "ユーザー"
        '
        'TxtConn
        '
        Me.TxtConn.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtConn.Location = New System.Drawing.Point(68, 13)
        Me.TxtConn.Name = "TxtConn"
        Me.TxtConn.Size = New System.Drawing.Size(203, 20)
        Me.TxtConn.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "接続先"
        '
        'TxtUser
        '
        Me.TxtUser.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtUser.Location = New System.Drawing.Point(68, 37)
        Me.TxtUser.Name = "TxtUser"
        Me.TxtUser.Size = New System.Drawing.Size(125, 20)
        Me.TxtUser.TabIndex = 21
        '
        'ChkSYSDBA
        '
        Me.ChkSYSDBA.AutoSize = True
        Me.ChkSYSDBA.Location = New System.Drawing.Point(69, 86)
        Me.ChkSYSDBA.Name = "ChkSYSDBA"
        Me.ChkSYSDBA.Size = New System.Drawing.Size(111, 17)
        Me.ChkSYSDBA.TabIndex = 24
        Me.ChkSYSDBA.TabStop = False
        Me.ChkSYSDBA.Text = "SYSDBAで接続"
        Me.ChkSYSDBA.UseVisualStyleBackColor = True
        '
        'LstList
        '
        Me.LstList.FormattingEnabled = True
        Me.LstList.Location = New System.Drawing.Point(5, 109)
        Me.LstList.Name = "LstList"
        Me.LstList.Size = New System.Drawing.Size(266, 147)
        Me.LstList.TabIndex = 25
        '
        'CmdLogin
        '
        Me.CmdLogin.BackColor = System.Drawing.SystemColors.Control
        Me.CmdLogin.Location = New System.Drawing.Point(199, 37)
        Me.CmdLogin.Name = "CmdLogin"
        Me.CmdLogin.Size = New System.Drawing.Size(72, 22)
        Me.CmdLogin.TabIndex = 26
        Me.CmdLogin.TabStop = False
        Me.CmdLogin.Text = "ログイン"
        Me.CmdLogin.UseVisualStyleBackColor = False
        '
        'frmLogOn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(281, 263)
        Me.Controls.Add(Me.CmdLogin)
        Me.Controls.Add(Me.LstList)
        Me.Controls.Add(Me.TxtPass)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtConn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtUser)
        Me.Controls.Add(Me.ChkSYSDBA)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmLogOn"
        Me.Text = "frmLogOn"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TxtPass As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtConn As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtUser As TextBox
    Friend WithEvents ChkSYSDBA As CheckBox
    Friend WithEvents LstList As ListBox
    Friend WithEvents CmdLogin As Button
End Class
