<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMemo))
        Me.TxtMemo = New System.Windows.Forms.RichTextBox()
        Me.CmdClear = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.objToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'TxtMemo
        '
        Me.TxtMemo.AcceptsTab = True
        Me.TxtMemo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtMemo.Location = New System.Drawing.Point(1, 26)
        Me.TxtMemo.Name = "TxtMemo"
        Me.TxtMemo.Size = New System.Drawing.Size(388, 302)
        Me.TxtMemo.TabIndex = 0
        Me.TxtMemo.Text = ""
        '
        'CmdClear
        '
        Me.CmdClear.Location = New System.Drawing.Point(5, 1)
        Me.CmdClear.Name = "CmdClear"
        Me.CmdClear.Size = New System.Drawing.Size(52, 23)
        Me.CmdClear.TabIndex = 1
        Me.CmdClear.Text = "クリア"
        Me.objToolTip.SetToolTip(Me.CmdClear, "メモをすべてクリアする")
        Me.CmdClear.UseVisualStyleBackColor = True
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.Silver
        Me.CmdClose.Location = New System.Drawing.Point(337, 1)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(52, 23)
        Me.CmdClose.TabIndex = 2
        Me.CmdClose.Text = "Close"
        Me.objToolTip.SetToolTip(Me.CmdClose, "閉じる")
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'frmMemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(559, 494)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdClear)
        Me.Controls.Add(Me.TxtMemo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmMemo"
        Me.Text = "メモ"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TxtMemo As RichTextBox
    Friend WithEvents CmdClear As Button
    Friend WithEvents CmdClose As Button
    Friend WithEvents objToolTip As ToolTip
End Class
