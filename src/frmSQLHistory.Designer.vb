<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLHistory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLHistory))
        Me.LstHistory = New System.Windows.Forms.ListBox()
        Me.objMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.objMenuDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuDelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TxtSQL = New System.Windows.Forms.RichTextBox()
        Me.objMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'LstHistory
        '
        Me.LstHistory.ContextMenuStrip = Me.objMenu
        Me.LstHistory.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstHistory.FormattingEnabled = True
        Me.LstHistory.ItemHeight = 12
        Me.LstHistory.Location = New System.Drawing.Point(3, 1)
        Me.LstHistory.Name = "LstHistory"
        Me.LstHistory.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LstHistory.Size = New System.Drawing.Size(635, 268)
        Me.LstHistory.TabIndex = 0
        '
        'objMenu
        '
        Me.objMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuDel, Me.objMenuDelAll})
        Me.objMenu.Name = "objMenu"
        Me.objMenu.Size = New System.Drawing.Size(123, 48)
        '
        'objMenuDel
        '
        Me.objMenuDel.Name = "objMenuDel"
        Me.objMenuDel.Size = New System.Drawing.Size(122, 22)
        Me.objMenuDel.Text = "選択削除"
        '
        'objMenuDelAll
        '
        Me.objMenuDelAll.Name = "objMenuDelAll"
        Me.objMenuDelAll.Size = New System.Drawing.Size(122, 22)
        Me.objMenuDelAll.Text = "全て削除"
        '
        'TxtSQL
        '
        Me.TxtSQL.AcceptsTab = True
        Me.TxtSQL.AutoWordSelection = True
        Me.TxtSQL.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtSQL.DetectUrls = False
        Me.TxtSQL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSQL.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtSQL.Location = New System.Drawing.Point(3, 275)
        Me.TxtSQL.Name = "TxtSQL"
        Me.TxtSQL.Size = New System.Drawing.Size(635, 184)
        Me.TxtSQL.TabIndex = 11
        Me.TxtSQL.Text = ""
        '
        'frmSQLHistory
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(640, 461)
        Me.Controls.Add(Me.TxtSQL)
        Me.Controls.Add(Me.LstHistory)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQLHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SQL History"
        Me.objMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LstHistory As System.Windows.Forms.ListBox
    Friend WithEvents objMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents objMenuDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuDelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TxtSQL As System.Windows.Forms.RichTextBox
End Class
