<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddField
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddField))
        Me.LstTables = New System.Windows.Forms.ListBox()
        Me.CmdGetTable = New System.Windows.Forms.Button()
        Me.CmdAdd1 = New System.Windows.Forms.Button()
        Me.CmdAddAll = New System.Windows.Forms.Button()
        Me.CmdDel1 = New System.Windows.Forms.Button()
        Me.CmdDellAll = New System.Windows.Forms.Button()
        Me.LstCreate = New System.Windows.Forms.ListBox()
        Me.PanLog = New System.Windows.Forms.Panel()
        Me.CmdCloseLog = New System.Windows.Forms.Button()
        Me.LstLog = New System.Windows.Forms.ListBox()
        Me.CmdCreate = New System.Windows.Forms.Button()
        Me.CmdLog = New System.Windows.Forms.Button()
        Me.CmdReadMe = New System.Windows.Forms.Button()
        Me.CmdTriggerCreate = New System.Windows.Forms.Button()
        Me.CmdTriggerDel = New System.Windows.Forms.Button()
        Me.CmdGetTableTrigger = New System.Windows.Forms.Button()
        Me.CmdGetTableTriggerOK = New System.Windows.Forms.Button()
        Me.CmdGetTableFd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmdFieldDel = New System.Windows.Forms.Button()
        Me.CmdFind = New System.Windows.Forms.Button()
        Me.TxtFind = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmdGetHisTablesOK = New System.Windows.Forms.Button()
        Me.CmdGetHisTriggerOK = New System.Windows.Forms.Button()
        Me.CmdGetHisTriggerNO = New System.Windows.Forms.Button()
        Me.CmdGetHisTablesNO = New System.Windows.Forms.Button()
        Me.CmdCreateHisTable = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbOwner = New System.Windows.Forms.ComboBox()
        Me.CmdCreateHisTrigger = New System.Windows.Forms.Button()
        Me.TxtPassWord = New System.Windows.Forms.TextBox()
        Me.CmdDropHisTable = New System.Windows.Forms.Button()
        Me.CmdSQLTrigger = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CmdClear = New System.Windows.Forms.Button()
        Me.PicCreate = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PanLog.SuspendLayout()
        CType(Me.PicCreate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LstTables
        '
        Me.LstTables.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstTables.FormattingEnabled = True
        Me.LstTables.Location = New System.Drawing.Point(8, 194)
        Me.LstTables.Name = "LstTables"
        Me.LstTables.Size = New System.Drawing.Size(159, 355)
        Me.LstTables.TabIndex = 0
        '
        'CmdGetTable
        '
        Me.CmdGetTable.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdGetTable.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdGetTable.Location = New System.Drawing.Point(158, 19)
        Me.CmdGetTable.Name = "CmdGetTable"
        Me.CmdGetTable.Size = New System.Drawing.Size(107, 23)
        Me.CmdGetTable.TabIndex = 1
        Me.CmdGetTable.Text = "未定義一覧"
        Me.CmdGetTable.UseVisualStyleBackColor = False
        '
        'CmdAdd1
        '
        Me.CmdAdd1.Location = New System.Drawing.Point(173, 258)
        Me.CmdAdd1.Name = "CmdAdd1"
        Me.CmdAdd1.Size = New System.Drawing.Size(45, 23)
        Me.CmdAdd1.TabIndex = 2
        Me.CmdAdd1.Text = ">"
        Me.CmdAdd1.UseVisualStyleBackColor = True
        '
        'CmdAddAll
        '
        Me.CmdAddAll.Location = New System.Drawing.Point(173, 287)
        Me.CmdAddAll.Name = "CmdAddAll"
        Me.CmdAddAll.Size = New System.Drawing.Size(45, 23)
        Me.CmdAddAll.TabIndex = 3
        Me.CmdAddAll.Text = ">>"
        Me.CmdAddAll.UseVisualStyleBackColor = True
        '
        'CmdDel1
        '
        Me.CmdDel1.Location = New System.Drawing.Point(173, 331)
        Me.CmdDel1.Name = "CmdDel1"
        Me.CmdDel1.Size = New System.Drawing.Size(45, 23)
        Me.CmdDel1.TabIndex = 4
        Me.CmdDel1.Text = "<"
        Me.CmdDel1.UseVisualStyleBackColor = True
        '
        'CmdDellAll
        '
        Me.CmdDellAll.Location = New System.Drawing.Point(173, 360)
        Me.CmdDellAll.Name = "CmdDellAll"
        Me.CmdDellAll.Size = New System.Drawing.Size(45, 23)
        Me.CmdDellAll.TabIndex = 5
        Me.CmdDellAll.Text = "<<"
        Me.CmdDellAll.UseVisualStyleBackColor = True
        '
        'LstCreate
        '
        Me.LstCreate.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstCreate.FormattingEnabled = True
        Me.LstCreate.Location = New System.Drawing.Point(224, 194)
        Me.LstCreate.Name = "LstCreate"
        Me.LstCreate.Size = New System.Drawing.Size(159, 355)
        Me.LstCreate.TabIndex = 6
        '
        'PanLog
        '
        Me.PanLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PanLog.Controls.Add(Me.CmdCloseLog)
        Me.PanLog.Controls.Add(Me.LstLog)
        Me.PanLog.Location = New System.Drawing.Point(409, 503)
        Me.PanLog.Name = "PanLog"
        Me.PanLog.Size = New System.Drawing.Size(498, 184)
        Me.PanLog.TabIndex = 7
        '
        'CmdCloseLog
        '
        Me.CmdCloseLog.Location = New System.Drawing.Point(3, 0)
        Me.CmdCloseLog.Name = "CmdCloseLog"
        Me.CmdCloseLog.Size = New System.Drawing.Size(54, 20)
        Me.CmdCloseLog.TabIndex = 1
        Me.CmdCloseLog.Text = "閉じる"
        Me.CmdCloseLog.UseVisualStyleBackColor = True
        '
        'LstLog
        '
        Me.LstLog.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstLog.FormattingEnabled = True
        Me.LstLog.Location = New System.Drawing.Point(3, 18)
        Me.LstLog.Name = "LstLog"
        Me.LstLog.Size = New System.Drawing.Size(487, 160)
        Me.LstLog.TabIndex = 0
        '
        'CmdCreate
        '
        Me.CmdCreate.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCreate.Enabled = False
        Me.CmdCreate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdCreate.Location = New System.Drawing.Point(399, 45)
        Me.CmdCreate.Name = "CmdCreate"
        Me.CmdCreate.Size = New System.Drawing.Size(171, 28)
        Me.CmdCreate.TabIndex = 8
        Me.CmdCreate.Tag = "EE"
        Me.CmdCreate.Text = "フィールド項目追加"
        Me.CmdCreate.UseVisualStyleBackColor = False
        '
        'CmdLog
        '
        Me.CmdLog.Location = New System.Drawing.Point(395, 305)
        Me.CmdLog.Name = "CmdLog"
        Me.CmdLog.Size = New System.Drawing.Size(62, 28)
        Me.CmdLog.TabIndex = 9
        Me.CmdLog.Text = "Log表示"
        Me.CmdLog.UseVisualStyleBackColor = True
        '
        'CmdReadMe
        '
        Me.CmdReadMe.Location = New System.Drawing.Point(474, 305)
        Me.CmdReadMe.Name = "CmdReadMe"
        Me.CmdReadMe.Size = New System.Drawing.Size(96, 28)
        Me.CmdReadMe.TabIndex = 10
        Me.CmdReadMe.Text = "機能概要"
        Me.CmdReadMe.UseVisualStyleBackColor = True
        '
        'CmdTriggerCreate
        '
        Me.CmdTriggerCreate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdTriggerCreate.Enabled = False
        Me.CmdTriggerCreate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdTriggerCreate.Location = New System.Drawing.Point(399, 112)
        Me.CmdTriggerCreate.Name = "CmdTriggerCreate"
        Me.CmdTriggerCreate.Size = New System.Drawing.Size(171, 28)
        Me.CmdTriggerCreate.TabIndex = 11
        Me.CmdTriggerCreate.Tag = "EE"
        Me.CmdTriggerCreate.Text = "更新トリガーの作成"
        Me.CmdTriggerCreate.UseVisualStyleBackColor = False
        '
        'CmdTriggerDel
        '
        Me.CmdTriggerDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdTriggerDel.Enabled = False
        Me.CmdTriggerDel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdTriggerDel.Location = New System.Drawing.Point(399, 233)
        Me.CmdTriggerDel.Name = "CmdTriggerDel"
        Me.CmdTriggerDel.Size = New System.Drawing.Size(171, 28)
        Me.CmdTriggerDel.TabIndex = 12
        Me.CmdTriggerDel.Tag = "EE"
        Me.CmdTriggerDel.Text = "更新トリガーの削除"
        Me.CmdTriggerDel.UseVisualStyleBackColor = False
        '
        'CmdGetTableTrigger
        '
        Me.CmdGetTableTrigger.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdGetTableTrigger.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdGetTableTrigger.Location = New System.Drawing.Point(158, 48)
        Me.CmdGetTableTrigger.Name = "CmdGetTableTrigger"
        Me.CmdGetTableTrigger.Size = New System.Drawing.Size(107, 23)
        Me.CmdGetTableTrigger.TabIndex = 13
        Me.CmdGetTableTrigger.Text = "未定義一覧"
        Me.CmdGetTableTrigger.UseVisualStyleBackColor = False
        '
        'CmdGetTableTriggerOK
        '
        Me.CmdGetTableTriggerOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdGetTableTriggerOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdGetTableTriggerOK.Location = New System.Drawing.Point(271, 48)
        Me.CmdGetTableTriggerOK.Name = "CmdGetTableTriggerOK"
        Me.CmdGetTableTriggerOK.Size = New System.Drawing.Size(107, 23)
        Me.CmdGetTableTriggerOK.TabIndex = 14
        Me.CmdGetTableTriggerOK.Text = "定義済一覧取得"
        Me.CmdGetTableTriggerOK.UseVisualStyleBackColor = False
        '
        'CmdGetTableFd
        '
        Me.CmdGetTableFd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdGetTableFd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdGetTableFd.Location = New System.Drawing.Point(271, 19)
        Me.CmdGetTableFd.Name = "CmdGetTableFd"
        Me.CmdGetTableFd.Size = New System.Drawing.Size(107, 23)
        Me.CmdGetTableFd.TabIndex = 15
        Me.CmdGetTableFd.Text = "定義済み一覧"
        Me.CmdGetTableFd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(49, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 12)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "フィールド"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(49, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 12)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "更新トリガー"
        '
        'CmdFieldDel
        '
        Me.CmdFieldDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdFieldDel.Enabled = False
        Me.CmdFieldDel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdFieldDel.Location = New System.Drawing.Point(399, 200)
        Me.CmdFieldDel.Name = "CmdFieldDel"
        Me.CmdFieldDel.Size = New System.Drawing.Size(171, 28)
        Me.CmdFieldDel.TabIndex = 18
        Me.CmdFieldDel.Tag = "EE"
        Me.CmdFieldDel.Text = "フィールド項目削除"
        Me.CmdFieldDel.UseVisualStyleBackColor = False
        '
        'CmdFind
        '
        Me.CmdFind.Location = New System.Drawing.Point(112, 173)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(55, 19)
        Me.CmdFind.TabIndex = 19
        Me.CmdFind.Text = "↓検索"
        Me.CmdFind.UseVisualStyleBackColor = True
        '
        'TxtFind
        '
        Me.TxtFind.Location = New System.Drawing.Point(8, 173)
        Me.TxtFind.Name = "TxtFind"
        Me.TxtFind.Size = New System.Drawing.Size(96, 19)
        Me.TxtFind.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(193, 12)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "■テーブルへのログフィールド(項目)追加"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(139, 12)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "■ログ(履歴)テーブルの作成"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(49, 153)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 12)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "履歴トリガー"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(49, 124)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 12)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "履歴テーブル"
        '
        'CmdGetHisTablesOK
        '
        Me.CmdGetHisTablesOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdGetHisTablesOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdGetHisTablesOK.Location = New System.Drawing.Point(271, 119)
        Me.CmdGetHisTablesOK.Name = "CmdGetHisTablesOK"
        Me.CmdGetHisTablesOK.Size = New System.Drawing.Size(107, 23)
        Me.CmdGetHisTablesOK.TabIndex = 26
        Me.CmdGetHisTablesOK.Text = "定義済み一覧"
        Me.CmdGetHisTablesOK.UseVisualStyleBackColor = False
        '
        'CmdGetHisTriggerOK
        '
        Me.CmdGetHisTriggerOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdGetHisTriggerOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdGetHisTriggerOK.Location = New System.Drawing.Point(271, 148)
        Me.CmdGetHisTriggerOK.Name = "CmdGetHisTriggerOK"
        Me.CmdGetHisTriggerOK.Size = New System.Drawing.Size(107, 23)
        Me.CmdGetHisTriggerOK.TabIndex = 25
        Me.CmdGetHisTriggerOK.Text = "定義済一覧取得"
        Me.CmdGetHisTriggerOK.UseVisualStyleBackColor = False
        '
        'CmdGetHisTriggerNO
        '
        Me.CmdGetHisTriggerNO.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdGetHisTriggerNO.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdGetHisTriggerNO.Location = New System.Drawing.Point(156, 148)
        Me.CmdGetHisTriggerNO.Name = "CmdGetHisTriggerNO"
        Me.CmdGetHisTriggerNO.Size = New System.Drawing.Size(107, 23)
        Me.CmdGetHisTriggerNO.TabIndex = 24
        Me.CmdGetHisTriggerNO.Text = "未定義一覧"
        Me.CmdGetHisTriggerNO.UseVisualStyleBackColor = False
        '
        'CmdGetHisTablesNO
        '
        Me.CmdGetHisTablesNO.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdGetHisTablesNO.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdGetHisTablesNO.Location = New System.Drawing.Point(156, 119)
        Me.CmdGetHisTablesNO.Name = "CmdGetHisTablesNO"
        Me.CmdGetHisTablesNO.Size = New System.Drawing.Size(107, 23)
        Me.CmdGetHisTablesNO.TabIndex = 23
        Me.CmdGetHisTablesNO.Text = "未定義一覧"
        Me.CmdGetHisTablesNO.UseVisualStyleBackColor = False
        '
        'CmdCreateHisTable
        '
        Me.CmdCreateHisTable.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdCreateHisTable.Enabled = False
        Me.CmdCreateHisTable.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdCreateHisTable.Location = New System.Drawing.Point(399, 78)
        Me.CmdCreateHisTable.Name = "CmdCreateHisTable"
        Me.CmdCreateHisTable.Size = New System.Drawing.Size(171, 28)
        Me.CmdCreateHisTable.TabIndex = 29
        Me.CmdCreateHisTable.Tag = "EE"
        Me.CmdCreateHisTable.Text = "履歴テーブルの作成"
        Me.CmdCreateHisTable.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(49, 97)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 12)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "履歴保管先スキーマ"
        '
        'CmbOwner
        '
        Me.CmbOwner.FormattingEnabled = True
        Me.CmbOwner.Location = New System.Drawing.Point(158, 94)
        Me.CmbOwner.Name = "CmbOwner"
        Me.CmbOwner.Size = New System.Drawing.Size(105, 20)
        Me.CmbOwner.Sorted = True
        Me.CmbOwner.TabIndex = 32
        Me.CmbOwner.TabStop = False
        '
        'CmdCreateHisTrigger
        '
        Me.CmdCreateHisTrigger.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdCreateHisTrigger.Enabled = False
        Me.CmdCreateHisTrigger.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdCreateHisTrigger.Location = New System.Drawing.Point(399, 146)
        Me.CmdCreateHisTrigger.Name = "CmdCreateHisTrigger"
        Me.CmdCreateHisTrigger.Size = New System.Drawing.Size(171, 28)
        Me.CmdCreateHisTrigger.TabIndex = 33
        Me.CmdCreateHisTrigger.Tag = "EE"
        Me.CmdCreateHisTrigger.Text = "履歴トリガーの作成"
        Me.CmdCreateHisTrigger.UseVisualStyleBackColor = False
        '
        'TxtPassWord
        '
        Me.TxtPassWord.Location = New System.Drawing.Point(269, 94)
        Me.TxtPassWord.Name = "TxtPassWord"
        Me.TxtPassWord.Size = New System.Drawing.Size(109, 19)
        Me.TxtPassWord.TabIndex = 34
        '
        'CmdDropHisTable
        '
        Me.CmdDropHisTable.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdDropHisTable.Enabled = False
        Me.CmdDropHisTable.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdDropHisTable.Location = New System.Drawing.Point(399, 265)
        Me.CmdDropHisTable.Name = "CmdDropHisTable"
        Me.CmdDropHisTable.Size = New System.Drawing.Size(171, 28)
        Me.CmdDropHisTable.TabIndex = 35
        Me.CmdDropHisTable.Tag = "EE"
        Me.CmdDropHisTable.Text = "履歴テーブルの削除"
        Me.CmdDropHisTable.UseVisualStyleBackColor = False
        '
        'CmdSQLTrigger
        '
        Me.CmdSQLTrigger.Location = New System.Drawing.Point(399, 339)
        Me.CmdSQLTrigger.Name = "CmdSQLTrigger"
        Me.CmdSQLTrigger.Size = New System.Drawing.Size(171, 28)
        Me.CmdSQLTrigger.TabIndex = 36
        Me.CmdSQLTrigger.Tag = ""
        Me.CmdSQLTrigger.Text = "トリガー一覧の表示"
        Me.CmdSQLTrigger.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(399, 373)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(171, 28)
        Me.Button2.TabIndex = 37
        Me.Button2.Tag = ""
        Me.Button2.Text = "トリガー停止SQL作成"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'CmdClear
        '
        Me.CmdClear.Location = New System.Drawing.Point(399, 8)
        Me.CmdClear.Name = "CmdClear"
        Me.CmdClear.Size = New System.Drawing.Size(171, 28)
        Me.CmdClear.TabIndex = 38
        Me.CmdClear.Tag = ""
        Me.CmdClear.Text = "クリア"
        Me.CmdClear.UseVisualStyleBackColor = True
        '
        'PicCreate
        '
        Me.PicCreate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PicCreate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicCreate.Location = New System.Drawing.Point(394, 41)
        Me.PicCreate.Name = "PicCreate"
        Me.PicCreate.Size = New System.Drawing.Size(180, 137)
        Me.PicCreate.TabIndex = 39
        Me.PicCreate.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(395, 194)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(180, 105)
        Me.PictureBox1.TabIndex = 40
        Me.PictureBox1.TabStop = False
        '
        'frmAddField
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(582, 555)
        Me.Controls.Add(Me.CmdClear)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CmdSQLTrigger)
        Me.Controls.Add(Me.CmdDropHisTable)
        Me.Controls.Add(Me.TxtPassWord)
        Me.Controls.Add(Me.CmdCreateHisTrigger)
        Me.Controls.Add(Me.CmbOwner)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CmdCreateHisTable)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CmdGetHisTablesOK)
        Me.Controls.Add(Me.CmdGetHisTriggerOK)
        Me.Controls.Add(Me.CmdGetHisTriggerNO)
        Me.Controls.Add(Me.CmdGetHisTablesNO)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtFind)
        Me.Controls.Add(Me.CmdFind)
        Me.Controls.Add(Me.CmdFieldDel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmdGetTableFd)
        Me.Controls.Add(Me.CmdGetTableTriggerOK)
        Me.Controls.Add(Me.CmdGetTableTrigger)
        Me.Controls.Add(Me.CmdTriggerDel)
        Me.Controls.Add(Me.CmdTriggerCreate)
        Me.Controls.Add(Me.CmdReadMe)
        Me.Controls.Add(Me.CmdLog)
        Me.Controls.Add(Me.CmdCreate)
        Me.Controls.Add(Me.PanLog)
        Me.Controls.Add(Me.LstCreate)
        Me.Controls.Add(Me.CmdDellAll)
        Me.Controls.Add(Me.CmdDel1)
        Me.Controls.Add(Me.CmdAddAll)
        Me.Controls.Add(Me.CmdAdd1)
        Me.Controls.Add(Me.CmdGetTable)
        Me.Controls.Add(Me.LstTables)
        Me.Controls.Add(Me.PicCreate)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddField"
        Me.Text = "テーブルログの管理"
        Me.PanLog.ResumeLayout(False)
        CType(Me.PicCreate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LstTables As System.Windows.Forms.ListBox
    Friend WithEvents CmdGetTable As System.Windows.Forms.Button
    Friend WithEvents CmdAdd1 As System.Windows.Forms.Button
    Friend WithEvents CmdAddAll As System.Windows.Forms.Button
    Friend WithEvents CmdDel1 As System.Windows.Forms.Button
    Friend WithEvents CmdDellAll As System.Windows.Forms.Button
    Friend WithEvents LstCreate As System.Windows.Forms.ListBox
    Friend WithEvents PanLog As System.Windows.Forms.Panel
    Friend WithEvents LstLog As System.Windows.Forms.ListBox
    Friend WithEvents CmdCreate As System.Windows.Forms.Button
    Friend WithEvents CmdLog As System.Windows.Forms.Button
    Friend WithEvents CmdReadMe As System.Windows.Forms.Button
    Friend WithEvents CmdTriggerCreate As System.Windows.Forms.Button
    Friend WithEvents CmdTriggerDel As System.Windows.Forms.Button
    Friend WithEvents CmdGetTableTrigger As System.Windows.Forms.Button
    Friend WithEvents CmdGetTableTriggerOK As System.Windows.Forms.Button
    Friend WithEvents CmdGetTableFd As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmdFieldDel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents TxtFind As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmdGetHisTablesOK As System.Windows.Forms.Button
    Friend WithEvents CmdGetHisTriggerOK As System.Windows.Forms.Button
    Friend WithEvents CmdGetHisTriggerNO As System.Windows.Forms.Button
    Friend WithEvents CmdGetHisTablesNO As System.Windows.Forms.Button
    Friend WithEvents CmdCreateHisTable As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbOwner As System.Windows.Forms.ComboBox
    Friend WithEvents CmdCreateHisTrigger As System.Windows.Forms.Button
    Friend WithEvents TxtPassWord As System.Windows.Forms.TextBox
    Friend WithEvents CmdDropHisTable As System.Windows.Forms.Button
    Friend WithEvents CmdSQLTrigger As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CmdClear As System.Windows.Forms.Button
    Friend WithEvents PicCreate As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CmdCloseLog As System.Windows.Forms.Button
End Class
