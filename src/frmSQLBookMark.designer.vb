<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSQLBookMark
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLBookMark))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.CmdUpDate = New System.Windows.Forms.Button()
        Me.TxtBookMark = New System.Windows.Forms.TextBox()
        Me.TxtComment = New System.Windows.Forms.TextBox()
        Me.TxtSQL = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "登録名"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "解説"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "SQL文"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.Silver
        Me.CmdClose.Location = New System.Drawing.Point(405, 3)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(54, 25)
        Me.CmdClose.TabIndex = 4
        Me.CmdClose.TabStop = False
        Me.CmdClose.Text = "閉じる"
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'CmdUpDate
        '
        Me.CmdUpDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdUpDate.Location = New System.Drawing.Point(345, 3)
        Me.CmdUpDate.Name = "CmdUpDate"
        Me.CmdUpDate.Size = New System.Drawing.Size(54, 25)
        Me.CmdUpDate.TabIndex = 3
        Me.CmdUpDate.TabStop = False
        Me.CmdUpDate.Text = "追加"
        Me.CmdUpDate.UseVisualStyleBackColor = False
        '
        'TxtBookMark
        '
        Me.TxtBookMark.Font = New System.Drawing.Font("MS UI Gothic", 9.75!)
        Me.TxtBookMark.Location = New System.Drawing.Point(59, 37)
        Me.TxtBookMark.Name = "TxtBookMark"
        Me.TxtBookMark.Size = New System.Drawing.Size(400, 20)
        Me.TxtBookMark.TabIndex = 5
        '
        'TxtComment
        '
        Me.TxtComment.Font = New System.Drawing.Font("MS UI Gothic", 9.75!)
        Me.TxtComment.Location = New System.Drawing.Point(59, 59)
        Me.TxtComment.Name = "TxtComment"
        Me.TxtComment.Size = New System.Drawing.Size(400, 20)
        Me.TxtComment.TabIndex = 6
        '
        'TxtSQL
        '
        Me.TxtSQL.AcceptsTab = True
        Me.TxtSQL.AutoWordSelection = True
        Me.TxtSQL.BackColor = System.Drawing.Color.White
        Me.TxtSQL.DetectUrls = False
        Me.TxtSQL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSQL.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtSQL.Location = New System.Drawing.Point(59, 85)
        Me.TxtSQL.Name = "TxtSQL"
        Me.TxtSQL.Size = New System.Drawing.Size(400, 283)
        Me.TxtSQL.TabIndex = 11
        Me.TxtSQL.Text = ""
        '
        'frmSQLBookMark
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(464, 380)
        Me.Controls.Add(Me.TxtSQL)
        Me.Controls.Add(Me.TxtComment)
        Me.Controls.Add(Me.TxtBookMark)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdUpDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQLBookMark"
        Me.Text = "SQL-BookMark"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents CmdUpDate As System.Windows.Forms.Button
    Friend WithEvents TxtBookMark As System.Windows.Forms.TextBox
    Friend WithEvents TxtComment As System.Windows.Forms.TextBox
    Friend WithEvents TxtSQL As System.Windows.Forms.RichTextBox
End Class
