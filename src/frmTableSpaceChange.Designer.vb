<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableSpaceChange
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTableSpaceChange))
        Me.CmdTable = New System.Windows.Forms.Button()
        Me.TxtSQL = New System.Windows.Forms.TextBox()
        Me.CmdIndex = New System.Windows.Forms.Button()
        Me.CmbTableSpace = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmdClipbord = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CmdTable
        '
        Me.CmdTable.Location = New System.Drawing.Point(300, 3)
        Me.CmdTable.Name = "CmdTable"
        Me.CmdTable.Size = New System.Drawing.Size(79, 25)
        Me.CmdTable.TabIndex = 0
        Me.CmdTable.TabStop = False
        Me.CmdTable.Text = "Table"
        Me.CmdTable.UseVisualStyleBackColor = True
        Me.CmdTable.Visible = False
        '
        'TxtSQL
        '
        Me.TxtSQL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSQL.Location = New System.Drawing.Point(12, 95)
        Me.TxtSQL.Multiline = True
        Me.TxtSQL.Name = "TxtSQL"
        Me.TxtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtSQL.Size = New System.Drawing.Size(638, 407)
        Me.TxtSQL.TabIndex = 1
        Me.TxtSQL.TabStop = False
        '
        'CmdIndex
        '
        Me.CmdIndex.Location = New System.Drawing.Point(385, 3)
        Me.CmdIndex.Name = "CmdIndex"
        Me.CmdIndex.Size = New System.Drawing.Size(79, 25)
        Me.CmdIndex.TabIndex = 2
        Me.CmdIndex.TabStop = False
        Me.CmdIndex.Text = "Index"
        Me.CmdIndex.UseVisualStyleBackColor = True
        '
        'CmbTableSpace
        '
        Me.CmbTableSpace.FormattingEnabled = True
        Me.CmbTableSpace.Location = New System.Drawing.Point(156, 6)
        Me.CmbTableSpace.Name = "CmbTableSpace"
        Me.CmbTableSpace.Size = New System.Drawing.Size(138, 20)
        Me.CmbTableSpace.TabIndex = 3
        Me.CmbTableSpace.TabStop = False
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(23, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(441, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "①　変更先の、テーブルスペースを選択"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "変更先テーブルスペース名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(23, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(441, 20)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "②　変更する、[Table] or [Index]　のボタンを押す"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(23, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(441, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "③　SQL文が作成されるので、必要なもののみをSQLWindowに複写し実行する。"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmdClipbord
        '
        Me.CmdClipbord.Location = New System.Drawing.Point(596, 72)
        Me.CmdClipbord.Name = "CmdClipbord"
        Me.CmdClipbord.Size = New System.Drawing.Size(54, 20)
        Me.CmdClipbord.TabIndex = 30
        Me.CmdClipbord.TabStop = False
        Me.CmdClipbord.Text = "Copy"
        Me.CmdClipbord.UseVisualStyleBackColor = True
        '
        'frmTableSpaceChange
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(659, 508)
        Me.Controls.Add(Me.CmdClipbord)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmbTableSpace)
        Me.Controls.Add(Me.CmdIndex)
        Me.Controls.Add(Me.TxtSQL)
        Me.Controls.Add(Me.CmdTable)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTableSpaceChange"
        Me.Text = "テーブルスペース変更"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdTable As System.Windows.Forms.Button
    Friend WithEvents TxtSQL As System.Windows.Forms.TextBox
    Friend WithEvents CmdIndex As System.Windows.Forms.Button
    Friend WithEvents CmbTableSpace As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmdClipbord As System.Windows.Forms.Button
End Class
