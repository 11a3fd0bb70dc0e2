<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDL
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDDL))
        Me.TxtSQL = New System.Windows.Forms.RichTextBox()
        Me.ChkWordwrap = New System.Windows.Forms.CheckBox()
        Me.CmdCopyDDL = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TxtSQL
        '
        Me.TxtSQL.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSQL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSQL.Location = New System.Drawing.Point(2, 32)
        Me.TxtSQL.Name = "TxtSQL"
        Me.TxtSQL.ReadOnly = True
        Me.TxtSQL.Size = New System.Drawing.Size(633, 467)
        Me.TxtSQL.TabIndex = 26
        Me.TxtSQL.TabStop = False
        Me.TxtSQL.Text = ""
        Me.TxtSQL.WordWrap = False
        '
        'ChkWordwrap
        '
        Me.ChkWordwrap.AutoSize = True
        Me.ChkWordwrap.Location = New System.Drawing.Point(60, 10)
        Me.ChkWordwrap.Name = "ChkWordwrap"
        Me.ChkWordwrap.Size = New System.Drawing.Size(84, 16)
        Me.ChkWordwrap.TabIndex = 29
        Me.ChkWordwrap.TabStop = False
        Me.ChkWordwrap.Text = "折り返さない"
        Me.ChkWordwrap.UseVisualStyleBackColor = True
        '
        'CmdCopyDDL
        '
        Me.CmdCopyDDL.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdCopyDDL.Location = New System.Drawing.Point(3, 7)
        Me.CmdCopyDDL.Name = "CmdCopyDDL"
        Me.CmdCopyDDL.Size = New System.Drawing.Size(51, 22)
        Me.CmdCopyDDL.TabIndex = 28
        Me.CmdCopyDDL.TabStop = False
        Me.CmdCopyDDL.Text = "Copy"
        Me.CmdCopyDDL.UseVisualStyleBackColor = False
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.Silver
        Me.CmdClose.Location = New System.Drawing.Point(586, 6)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(49, 23)
        Me.CmdClose.TabIndex = 27
        Me.CmdClose.TabStop = False
        Me.CmdClose.Text = "閉じる"
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'frmDDL
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(639, 502)
        Me.Controls.Add(Me.ChkWordwrap)
        Me.Controls.Add(Me.CmdCopyDDL)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.TxtSQL)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmDDL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "DDLソース"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TxtSQL As System.Windows.Forms.RichTextBox
    Friend WithEvents ChkWordwrap As System.Windows.Forms.CheckBox
    Friend WithEvents CmdCopyDDL As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
End Class
