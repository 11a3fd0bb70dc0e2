<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOracleInfo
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOracleInfo))
        Me.objGrid = New System.Windows.Forms.DataGridView()
        Me.CmdExcel = New System.Windows.Forms.Button()
        Me.CmdRefresh = New System.Windows.Forms.Button()
        Me.objGridTb = New System.Windows.Forms.DataGridView()
        Me.ChkTani = New System.Windows.Forms.CheckBox()
        Me.lblArchiveLog = New System.Windows.Forms.Label()
        Me.lblArchiveSize = New System.Windows.Forms.Label()
        Me.lblOraServer = New System.Windows.Forms.Label()
        Me.lblServiceName = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblStartUpTime = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkTb = New System.Windows.Forms.CheckBox()
        CType(Me.objGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.objGridTb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'objGrid
        '
        Me.objGrid.AllowUserToAddRows = False
        Me.objGrid.AllowUserToDeleteRows = False
        Me.objGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.objGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.objGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.objGrid.Location = New System.Drawing.Point(1, 302)
        Me.objGrid.MultiSelect = False
        Me.objGrid.Name = "objGrid"
        Me.objGrid.ReadOnly = True
        Me.objGrid.RowTemplate.Height = 21
        Me.objGrid.Size = New System.Drawing.Size(648, 201)
        Me.objGrid.TabIndex = 3
        Me.objGrid.TabStop = False
        Me.ToolTip1.SetToolTip(Me.objGrid, "Oracleパラメータ")
        '
        'CmdExcel
        '
        Me.CmdExcel.Location = New System.Drawing.Point(59, 1)
        Me.CmdExcel.Name = "CmdExcel"
        Me.CmdExcel.Size = New System.Drawing.Size(107, 23)
        Me.CmdExcel.TabIndex = 5
        Me.CmdExcel.TabStop = False
        Me.CmdExcel.Text = "パラメータ Excel"
        Me.ToolTip1.SetToolTip(Me.CmdExcel, "パラメータのExcel出力")
        Me.CmdExcel.UseVisualStyleBackColor = True
        '
        'CmdRefresh
        '
        Me.CmdRefresh.Image = CType(resources.GetObject("CmdRefresh.Image"), System.Drawing.Image)
        Me.CmdRefresh.Location = New System.Drawing.Point(12, 1)
        Me.CmdRefresh.Name = "CmdRefresh"
        Me.CmdRefresh.Size = New System.Drawing.Size(41, 23)
        Me.CmdRefresh.TabIndex = 19
        Me.CmdRefresh.TabStop = False
        Me.ToolTip1.SetToolTip(Me.CmdRefresh, "最新情報の表示")
        Me.CmdRefresh.UseVisualStyleBackColor = True
        '
        'objGridTb
        '
        Me.objGridTb.AllowUserToAddRows = False
        Me.objGridTb.AllowUserToDeleteRows = False
        Me.objGridTb.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.objGridTb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.objGridTb.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.objGridTb.Location = New System.Drawing.Point(1, 76)
        Me.objGridTb.MultiSelect = False
        Me.objGridTb.Name = "objGridTb"
        Me.objGridTb.ReadOnly = True
        Me.objGridTb.RowTemplate.Height = 21
        Me.objGridTb.Size = New System.Drawing.Size(648, 220)
        Me.objGridTb.TabIndex = 20
        Me.objGridTb.TabStop = False
        Me.ToolTip1.SetToolTip(Me.objGridTb, "テーブルスペース情報")
        '
        'ChkTani
        '
        Me.ChkTani.AutoSize = True
        Me.ChkTani.Location = New System.Drawing.Point(481, 5)
        Me.ChkTani.Name = "ChkTani"
        Me.ChkTani.Size = New System.Drawing.Size(108, 16)
        Me.ChkTani.TabIndex = 21
        Me.ChkTani.TabStop = False
        Me.ChkTani.Text = "単位をMBで表示"
        Me.ChkTani.UseVisualStyleBackColor = True
        '
        'lblArchiveLog
        '
        Me.lblArchiveLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblArchiveLog.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArchiveLog.ForeColor = System.Drawing.Color.White
        Me.lblArchiveLog.Location = New System.Drawing.Point(221, 50)
        Me.lblArchiveLog.Name = "lblArchiveLog"
        Me.lblArchiveLog.Size = New System.Drawing.Size(141, 23)
        Me.lblArchiveLog.TabIndex = 22
        Me.lblArchiveLog.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArchiveSize
        '
        Me.lblArchiveSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblArchiveSize.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArchiveSize.ForeColor = System.Drawing.Color.White
        Me.lblArchiveSize.Location = New System.Drawing.Point(363, 50)
        Me.lblArchiveSize.Name = "lblArchiveSize"
        Me.lblArchiveSize.Size = New System.Drawing.Size(226, 23)
        Me.lblArchiveSize.TabIndex = 23
        Me.lblArchiveSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOraServer
        '
        Me.lblOraServer.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblOraServer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOraServer.ForeColor = System.Drawing.Color.White
        Me.lblOraServer.Location = New System.Drawing.Point(221, 27)
        Me.lblOraServer.Name = "lblOraServer"
        Me.lblOraServer.Size = New System.Drawing.Size(141, 23)
        Me.lblOraServer.TabIndex = 24
        Me.lblOraServer.Text = "ServerName"
        Me.lblOraServer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblServiceName
        '
        Me.lblServiceName.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblServiceName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblServiceName.ForeColor = System.Drawing.Color.White
        Me.lblServiceName.Location = New System.Drawing.Point(363, 27)
        Me.lblServiceName.Name = "lblServiceName"
        Me.lblServiceName.Size = New System.Drawing.Size(112, 23)
        Me.lblServiceName.TabIndex = 25
        Me.lblServiceName.Text = "ServiceName"
        Me.lblServiceName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(197, 12)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "サーバー名/サービス名/バージョン"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(131, 12)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "ArcihveLogモード/領域"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVersion.ForeColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(477, 27)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(112, 23)
        Me.lblVersion.TabIndex = 28
        Me.lblVersion.Text = "version"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStartUpTime
        '
        Me.lblStartUpTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblStartUpTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStartUpTime.ForeColor = System.Drawing.Color.White
        Me.lblStartUpTime.Location = New System.Drawing.Point(221, 1)
        Me.lblStartUpTime.Name = "lblStartUpTime"
        Me.lblStartUpTime.Size = New System.Drawing.Size(254, 23)
        Me.lblStartUpTime.TabIndex = 29
        Me.lblStartUpTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblStartUpTime, "Oracle起動時間、起動からの経過時間")
        '
        'ChkTb
        '
        Me.ChkTb.AutoSize = True
        Me.ChkTb.Location = New System.Drawing.Point(595, 5)
        Me.ChkTb.Name = "ChkTb"
        Me.ChkTb.Size = New System.Drawing.Size(84, 16)
        Me.ChkTb.TabIndex = 30
        Me.ChkTb.TabStop = False
        Me.ChkTb.Text = "TableSpace"
        Me.ToolTip1.SetToolTip(Me.ChkTb, "テーブルスペースの情報を出力する.")
        Me.ChkTb.UseVisualStyleBackColor = True
        '
        'frmOracleInfo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(652, 507)
        Me.Controls.Add(Me.ChkTb)
        Me.Controls.Add(Me.lblStartUpTime)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblServiceName)
        Me.Controls.Add(Me.lblOraServer)
        Me.Controls.Add(Me.lblArchiveSize)
        Me.Controls.Add(Me.lblArchiveLog)
        Me.Controls.Add(Me.ChkTani)
        Me.Controls.Add(Me.objGridTb)
        Me.Controls.Add(Me.CmdRefresh)
        Me.Controls.Add(Me.CmdExcel)
        Me.Controls.Add(Me.objGrid)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmOracleInfo"
        Me.Text = "サーバー情報"
        CType(Me.objGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.objGridTb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents objGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CmdExcel As System.Windows.Forms.Button
    Friend WithEvents CmdRefresh As System.Windows.Forms.Button
    Friend WithEvents objGridTb As System.Windows.Forms.DataGridView
    Friend WithEvents ChkTani As System.Windows.Forms.CheckBox
    Friend WithEvents lblArchiveLog As System.Windows.Forms.Label
    Friend WithEvents lblArchiveSize As System.Windows.Forms.Label
    Friend WithEvents lblOraServer As System.Windows.Forms.Label
    Friend WithEvents lblServiceName As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblStartUpTime As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ChkTb As System.Windows.Forms.CheckBox
End Class
