<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTables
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTables))
        Me.lblConnect = New System.Windows.Forms.Label
        Me.TxtConn = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtUser = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtPass = New System.Windows.Forms.TextBox
        Me.CmdLogin = New System.Windows.Forms.Button
        Me.CmdLogOff = New System.Windows.Forms.Button
        Me.CmdLoginList = New System.Windows.Forms.Button
        Me.lstDb = New System.Windows.Forms.ListBox
        Me.objMenuPopUp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.objMenuDel = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuDelAll = New System.Windows.Forms.ToolStripMenuItem
        Me.LstTables = New System.Windows.Forms.ListBox
        Me.objMenuTable = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.objMenuTableSelect = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableList = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableDataPut = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableDataPut100 = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableDataPut500 = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableDataPut1000 = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableDataPutCSV = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableDataPutCSV100 = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableDataPutCSV500 = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableDataPutCSV1000 = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuTableDataPutCSV5000 = New System.Windows.Forms.ToolStripMenuItem
        Me.CmdSQL = New System.Windows.Forms.Button
        Me.objToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.LstWindow = New System.Windows.Forms.ListBox
        Me.objMenuPopUpWindow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.objMenuWindowSort = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuWindowClose1 = New System.Windows.Forms.ToolStripMenuItem
        Me.objMenuWindowCloseAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ChkView = New System.Windows.Forms.CheckBox
        Me.CmdRefresh = New System.Windows.Forms.Button
        Me.TxtFind = New System.Windows.Forms.TextBox
        Me.CmdFind = New System.Windows.Forms.Button
        Me.ChkGrants = New System.Windows.Forms.CheckBox
        Me.CmbWhereMoji = New System.Windows.Forms.ComboBox
        Me.CmdSort = New System.Windows.Forms.Button
        Me.CmdMemo = New System.Windows.Forms.Button
        Me.CmdStop = New System.Windows.Forms.Button
        Me.CmdSaveTableInfo = New System.Windows.Forms.Button
        Me.LstUser = New System.Windows.Forms.ListBox
        Me.CmdExclusion = New System.Windows.Forms.Button
        Me.ChkSYSDBA = New System.Windows.Forms.CheckBox
        Me.TxtLogOwner = New System.Windows.Forms.TextBox
        Me.TxtLogOwnerPass = New System.Windows.Forms.TextBox
        Me.CmbWhere = New System.Windows.Forms.ComboBox
        Me.TxtConnSelect = New System.Windows.Forms.TextBox
        Me.TxtExclusion = New System.Windows.Forms.TextBox
        Me.objMenuPopUp.SuspendLayout()
        Me.objMenuTable.SuspendLayout()
        Me.objMenuPopUpWindow.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblConnect
        '
        Me.lblConnect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblConnect.Location = New System.Drawing.Point(4, 1)
        Me.lblConnect.Name = "lblConnect"
        Me.lblConnect.Size = New System.Drawing.Size(45, 19)
        Me.lblConnect.TabIndex = 0
        Me.lblConnect.Text = "接続先"
        Me.lblConnect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.objToolTip.SetToolTip(Me.lblConnect, "接続情報のクリア")
        '
        'TxtConn
        '
        Me.TxtConn.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtConn.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtConn.Location = New System.Drawing.Point(51, 1)
        Me.TxtConn.Name = "TxtConn"
        Me.TxtConn.Size = New System.Drawing.Size(106, 20)
        Me.TxtConn.TabIndex = 1
        Me.objToolTip.SetToolTip(Me.TxtConn, "x.x.x.x:1521/orcl")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "ユーザー"
        '
        'TxtUser
        '
        Me.TxtUser.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtUser.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtUser.Location = New System.Drawing.Point(51, 23)
        Me.TxtUser.Name = "TxtUser"
        Me.TxtUser.Size = New System.Drawing.Size(139, 20)
        Me.TxtUser.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "ﾊﾟｽﾜｰﾄﾞ"
        '
        'TxtPass
        '
        Me.TxtPass.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPass.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtPass.Location = New System.Drawing.Point(51, 46)
        Me.TxtPass.Name = "TxtPass"
        Me.TxtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPass.Size = New System.Drawing.Size(139, 20)
        Me.TxtPass.TabIndex = 5
        '
        'CmdLogin
        '
        Me.CmdLogin.BackColor = System.Drawing.SystemColors.Control
        Me.CmdLogin.Location = New System.Drawing.Point(6, 88)
        Me.CmdLogin.Name = "CmdLogin"
        Me.CmdLogin.Size = New System.Drawing.Size(104, 21)
        Me.CmdLogin.TabIndex = 6
        Me.CmdLogin.TabStop = False
        Me.CmdLogin.Text = "ログイン"
        Me.objToolTip.SetToolTip(Me.CmdLogin, "ログイン")
        Me.CmdLogin.UseVisualStyleBackColor = False
        '
        'CmdLogOff
        '
        Me.CmdLogOff.BackColor = System.Drawing.Color.Silver
        Me.CmdLogOff.Location = New System.Drawing.Point(116, 88)
        Me.CmdLogOff.Name = "CmdLogOff"
        Me.CmdLogOff.Size = New System.Drawing.Size(73, 21)
        Me.CmdLogOff.TabIndex = 7
        Me.CmdLogOff.TabStop = False
        Me.CmdLogOff.Text = "ログオフ"
        Me.objToolTip.SetToolTip(Me.CmdLogOff, "ログオフ")
        Me.CmdLogOff.UseVisualStyleBackColor = False
        '
        'CmdLoginList
        '
        Me.CmdLoginList.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdLoginList.Location = New System.Drawing.Point(160, 1)
        Me.CmdLoginList.Name = "CmdLoginList"
        Me.CmdLoginList.Size = New System.Drawing.Size(30, 19)
        Me.CmdLoginList.TabIndex = 8
        Me.CmdLoginList.TabStop = False
        Me.CmdLoginList.Text = "▼"
        Me.objToolTip.SetToolTip(Me.CmdLoginList, "接続先リストを開く")
        Me.CmdLoginList.UseVisualStyleBackColor = True
        '
        'lstDb
        '
        Me.lstDb.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lstDb.ContextMenuStrip = Me.objMenuPopUp
        Me.lstDb.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstDb.FormattingEnabled = True
        Me.lstDb.ItemHeight = 12
        Me.lstDb.Location = New System.Drawing.Point(51, 225)
        Me.lstDb.Name = "lstDb"
        Me.lstDb.Size = New System.Drawing.Size(106, 28)
        Me.lstDb.TabIndex = 9
        Me.lstDb.TabStop = False
        Me.objToolTip.SetToolTip(Me.lstDb, "ダブルクリックで選択")
        '
        'objMenuPopUp
        '
        Me.objMenuPopUp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuDel, Me.objMenuDelAll})
        Me.objMenuPopUp.Name = "objMenuPopUp"
        Me.objMenuPopUp.Size = New System.Drawing.Size(123, 48)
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
        'LstTables
        '
        Me.LstTables.ContextMenuStrip = Me.objMenuTable
        Me.LstTables.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstTables.FormattingEnabled = True
        Me.LstTables.Location = New System.Drawing.Point(2, 161)
        Me.LstTables.Name = "LstTables"
        Me.LstTables.Size = New System.Drawing.Size(188, 251)
        Me.LstTables.TabIndex = 10
        Me.LstTables.TabStop = False
        Me.objToolTip.SetToolTip(Me.LstTables, "テーブル一覧(ダブルクリックで別表示)")
        '
        'objMenuTable
        '
        Me.objMenuTable.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuTableSelect, Me.objMenuTableList, Me.objMenuTableInfo, Me.objMenuTableDataPut, Me.objMenuTableDataPutCSV})
        Me.objMenuTable.Name = "objMenuTable"
        Me.objMenuTable.Size = New System.Drawing.Size(167, 114)
        '
        'objMenuTableSelect
        '
        Me.objMenuTableSelect.Name = "objMenuTableSelect"
        Me.objMenuTableSelect.Size = New System.Drawing.Size(166, 22)
        Me.objMenuTableSelect.Text = "Select"
        '
        'objMenuTableList
        '
        Me.objMenuTableList.Name = "objMenuTableList"
        Me.objMenuTableList.Size = New System.Drawing.Size(166, 22)
        Me.objMenuTableList.Text = "TableList"
        '
        'objMenuTableInfo
        '
        Me.objMenuTableInfo.Name = "objMenuTableInfo"
        Me.objMenuTableInfo.Size = New System.Drawing.Size(166, 22)
        Me.objMenuTableInfo.Text = "TableInfo(別画面)"
        '
        'objMenuTableDataPut
        '
        Me.objMenuTableDataPut.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuTableDataPut100, Me.objMenuTableDataPut500, Me.objMenuTableDataPut1000})
        Me.objMenuTableDataPut.Name = "objMenuTableDataPut"
        Me.objMenuTableDataPut.Size = New System.Drawing.Size(166, 22)
        Me.objMenuTableDataPut.Text = "データ出力(Excel)"
        '
        'objMenuTableDataPut100
        '
        Me.objMenuTableDataPut100.Name = "objMenuTableDataPut100"
        Me.objMenuTableDataPut100.Size = New System.Drawing.Size(110, 22)
        Me.objMenuTableDataPut100.Text = "100行"
        '
        'objMenuTableDataPut500
        '
        Me.objMenuTableDataPut500.Name = "objMenuTableDataPut500"
        Me.objMenuTableDataPut500.Size = New System.Drawing.Size(110, 22)
        Me.objMenuTableDataPut500.Text = "500行"
        '
        'objMenuTableDataPut1000
        '
        Me.objMenuTableDataPut1000.Name = "objMenuTableDataPut1000"
        Me.objMenuTableDataPut1000.Size = New System.Drawing.Size(110, 22)
        Me.objMenuTableDataPut1000.Text = "1000行"
        '
        'objMenuTableDataPutCSV
        '
        Me.objMenuTableDataPutCSV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuTableDataPutCSV100, Me.objMenuTableDataPutCSV500, Me.objMenuTableDataPutCSV1000, Me.objMenuTableDataPutCSV5000})
        Me.objMenuTableDataPutCSV.Name = "objMenuTableDataPutCSV"
        Me.objMenuTableDataPutCSV.Size = New System.Drawing.Size(166, 22)
        Me.objMenuTableDataPutCSV.Text = "データ出力(CSV)"
        '
        'objMenuTableDataPutCSV100
        '
        Me.objMenuTableDataPutCSV100.Name = "objMenuTableDataPutCSV100"
        Me.objMenuTableDataPutCSV100.Size = New System.Drawing.Size(110, 22)
        Me.objMenuTableDataPutCSV100.Text = "100行"
        '
        'objMenuTableDataPutCSV500
        '
        Me.objMenuTableDataPutCSV500.Name = "objMenuTableDataPutCSV500"
        Me.objMenuTableDataPutCSV500.Size = New System.Drawing.Size(110, 22)
        Me.objMenuTableDataPutCSV500.Text = "500行"
        '
        'objMenuTableDataPutCSV1000
        '
        Me.objMenuTableDataPutCSV1000.Name = "objMenuTableDataPutCSV1000"
        Me.objMenuTableDataPutCSV1000.Size = New System.Drawing.Size(110, 22)
        Me.objMenuTableDataPutCSV1000.Text = "1000行"
        '
        'objMenuTableDataPutCSV5000
        '
        Me.objMenuTableDataPutCSV5000.Name = "objMenuTableDataPutCSV5000"
        Me.objMenuTableDataPutCSV5000.Size = New System.Drawing.Size(110, 22)
        Me.objMenuTableDataPutCSV5000.Text = "5000行"
        '
        'CmdSQL
        '
        Me.CmdSQL.Location = New System.Drawing.Point(151, 23)
        Me.CmdSQL.Name = "CmdSQL"
        Me.CmdSQL.Size = New System.Drawing.Size(39, 21)
        Me.CmdSQL.TabIndex = 11
        Me.CmdSQL.TabStop = False
        Me.CmdSQL.Text = "SQL"
        Me.objToolTip.SetToolTip(Me.CmdSQL, "SQL Windowを開く")
        Me.CmdSQL.UseVisualStyleBackColor = True
        '
        'LstWindow
        '
        Me.LstWindow.ContextMenuStrip = Me.objMenuPopUpWindow
        Me.LstWindow.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstWindow.FormattingEnabled = True
        Me.LstWindow.Location = New System.Drawing.Point(2, 414)
        Me.LstWindow.Name = "LstWindow"
        Me.LstWindow.Size = New System.Drawing.Size(188, 173)
        Me.LstWindow.TabIndex = 13
        Me.LstWindow.TabStop = False
        Me.objToolTip.SetToolTip(Me.LstWindow, "Window一覧")
        '
        'objMenuPopUpWindow
        '
        Me.objMenuPopUpWindow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuWindowSort, Me.objMenuWindowClose1, Me.objMenuWindowCloseAll})
        Me.objMenuPopUpWindow.Name = "objMenuPopUp"
        Me.objMenuPopUpWindow.Size = New System.Drawing.Size(138, 70)
        '
        'objMenuWindowSort
        '
        Me.objMenuWindowSort.Name = "objMenuWindowSort"
        Me.objMenuWindowSort.Size = New System.Drawing.Size(137, 22)
        Me.objMenuWindowSort.Text = "並び替え"
        Me.objMenuWindowSort.Visible = False
        '
        'objMenuWindowClose1
        '
        Me.objMenuWindowClose1.Name = "objMenuWindowClose1"
        Me.objMenuWindowClose1.Size = New System.Drawing.Size(137, 22)
        Me.objMenuWindowClose1.Text = "選択を閉じる"
        '
        'objMenuWindowCloseAll
        '
        Me.objMenuWindowCloseAll.Name = "objMenuWindowCloseAll"
        Me.objMenuWindowCloseAll.Size = New System.Drawing.Size(137, 22)
        Me.objMenuWindowCloseAll.Text = "全て閉じる"
        '
        'ChkView
        '
        Me.ChkView.AutoSize = True
        Me.ChkView.Location = New System.Drawing.Point(151, 140)
        Me.ChkView.Name = "ChkView"
        Me.ChkView.Size = New System.Drawing.Size(15, 14)
        Me.ChkView.TabIndex = 15
        Me.ChkView.TabStop = False
        Me.objToolTip.SetToolTip(Me.ChkView, "viewもリストに表示する.")
        Me.ChkView.UseVisualStyleBackColor = True
        '
        'CmdRefresh
        '
        Me.CmdRefresh.Image = CType(resources.GetObject("CmdRefresh.Image"), System.Drawing.Image)
        Me.CmdRefresh.Location = New System.Drawing.Point(148, 112)
        Me.CmdRefresh.Name = "CmdRefresh"
        Me.CmdRefresh.Size = New System.Drawing.Size(41, 23)
        Me.CmdRefresh.TabIndex = 18
        Me.CmdRefresh.TabStop = False
        Me.objToolTip.SetToolTip(Me.CmdRefresh, "Refresh")
        Me.CmdRefresh.UseVisualStyleBackColor = True
        '
        'TxtFind
        '
        Me.TxtFind.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtFind.Location = New System.Drawing.Point(6, 138)
        Me.TxtFind.Name = "TxtFind"
        Me.TxtFind.Size = New System.Drawing.Size(73, 19)
        Me.TxtFind.TabIndex = 22
        Me.TxtFind.TabStop = False
        Me.objToolTip.SetToolTip(Me.TxtFind, "絞り込み条件")
        '
        'CmdFind
        '
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(85, 137)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(25, 23)
        Me.CmdFind.TabIndex = 21
        Me.CmdFind.TabStop = False
        Me.objToolTip.SetToolTip(Me.CmdFind, "条件検索")
        Me.CmdFind.UseVisualStyleBackColor = True
        '
        'ChkGrants
        '
        Me.ChkGrants.AutoSize = True
        Me.ChkGrants.Location = New System.Drawing.Point(172, 140)
        Me.ChkGrants.Name = "ChkGrants"
        Me.ChkGrants.Size = New System.Drawing.Size(15, 14)
        Me.ChkGrants.TabIndex = 36
        Me.ChkGrants.TabStop = False
        Me.objToolTip.SetToolTip(Me.ChkGrants, "Grantsで参照可能なもの")
        Me.ChkGrants.UseVisualStyleBackColor = True
        '
        'CmbWhereMoji
        '
        Me.CmbWhereMoji.FormattingEnabled = True
        Me.CmbWhereMoji.Location = New System.Drawing.Point(6, 113)
        Me.CmbWhereMoji.Name = "CmbWhereMoji"
        Me.CmbWhereMoji.Size = New System.Drawing.Size(73, 20)
        Me.CmbWhereMoji.TabIndex = 35
        Me.CmbWhereMoji.TabStop = False
        Me.objToolTip.SetToolTip(Me.CmbWhereMoji, "テーブル一覧の検索条件")
        '
        'CmdSort
        '
        Me.CmdSort.Location = New System.Drawing.Point(172, 414)
        Me.CmdSort.Name = "CmdSort"
        Me.CmdSort.Size = New System.Drawing.Size(17, 20)
        Me.CmdSort.TabIndex = 37
        Me.CmdSort.TabStop = False
        Me.CmdSort.Text = "↓"
        Me.objToolTip.SetToolTip(Me.CmdSort, "Sort")
        Me.CmdSort.UseVisualStyleBackColor = True
        '
        'CmdMemo
        '
        Me.CmdMemo.BackColor = System.Drawing.SystemColors.Control
        Me.CmdMemo.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdMemo.Location = New System.Drawing.Point(128, 66)
        Me.CmdMemo.Name = "CmdMemo"
        Me.CmdMemo.Size = New System.Drawing.Size(29, 18)
        Me.CmdMemo.TabIndex = 38
        Me.CmdMemo.TabStop = False
        Me.CmdMemo.Text = "!"
        Me.objToolTip.SetToolTip(Me.CmdMemo, "Memo")
        Me.CmdMemo.UseVisualStyleBackColor = False
        '
        'CmdStop
        '
        Me.CmdStop.BackColor = System.Drawing.Color.Red
        Me.CmdStop.ForeColor = System.Drawing.Color.White
        Me.CmdStop.Location = New System.Drawing.Point(105, 277)
        Me.CmdStop.Name = "CmdStop"
        Me.CmdStop.Size = New System.Drawing.Size(79, 22)
        Me.CmdStop.TabIndex = 39
        Me.CmdStop.TabStop = False
        Me.CmdStop.Text = "stop"
        Me.objToolTip.SetToolTip(Me.CmdStop, "Stop")
        Me.CmdStop.UseVisualStyleBackColor = False
        Me.CmdStop.Visible = False
        '
        'CmdSaveTableInfo
        '
        Me.CmdSaveTableInfo.Image = CType(resources.GetObject("CmdSaveTableInfo.Image"), System.Drawing.Image)
        Me.CmdSaveTableInfo.Location = New System.Drawing.Point(116, 137)
        Me.CmdSaveTableInfo.Name = "CmdSaveTableInfo"
        Me.CmdSaveTableInfo.Size = New System.Drawing.Size(25, 23)
        Me.CmdSaveTableInfo.TabIndex = 40
        Me.CmdSaveTableInfo.TabStop = False
        Me.objToolTip.SetToolTip(Me.CmdSaveTableInfo, "管理テーブル情報の保存")
        Me.CmdSaveTableInfo.UseVisualStyleBackColor = True
        '
        'LstUser
        '
        Me.LstUser.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LstUser.ContextMenuStrip = Me.objMenuPopUp
        Me.LstUser.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstUser.FormattingEnabled = True
        Me.LstUser.ItemHeight = 12
        Me.LstUser.Location = New System.Drawing.Point(36, 439)
        Me.LstUser.Name = "LstUser"
        Me.LstUser.Size = New System.Drawing.Size(106, 28)
        Me.LstUser.TabIndex = 41
        Me.LstUser.TabStop = False
        Me.objToolTip.SetToolTip(Me.LstUser, "ダブルクリックで選択")
        '
        'CmdExclusion
        '
        Me.CmdExclusion.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExclusion.Enabled = False
        Me.CmdExclusion.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdExclusion.Location = New System.Drawing.Point(160, 66)
        Me.CmdExclusion.Name = "CmdExclusion"
        Me.CmdExclusion.Size = New System.Drawing.Size(29, 18)
        Me.CmdExclusion.TabIndex = 43
        Me.CmdExclusion.TabStop = False
        Me.CmdExclusion.Text = "+"
        Me.objToolTip.SetToolTip(Me.CmdExclusion, "Memo")
        Me.CmdExclusion.UseVisualStyleBackColor = False
        '
        'ChkSYSDBA
        '
        Me.ChkSYSDBA.AutoSize = True
        Me.ChkSYSDBA.Location = New System.Drawing.Point(52, 68)
        Me.ChkSYSDBA.Name = "ChkSYSDBA"
        Me.ChkSYSDBA.Size = New System.Drawing.Size(61, 16)
        Me.ChkSYSDBA.TabIndex = 17
        Me.ChkSYSDBA.TabStop = False
        Me.ChkSYSDBA.Text = "Sysdba"
        Me.ChkSYSDBA.UseVisualStyleBackColor = True
        '
        'TxtLogOwner
        '
        Me.TxtLogOwner.BackColor = System.Drawing.Color.Red
        Me.TxtLogOwner.ForeColor = System.Drawing.Color.White
        Me.TxtLogOwner.Location = New System.Drawing.Point(52, 175)
        Me.TxtLogOwner.Name = "TxtLogOwner"
        Me.TxtLogOwner.Size = New System.Drawing.Size(105, 19)
        Me.TxtLogOwner.TabIndex = 31
        '
        'TxtLogOwnerPass
        '
        Me.TxtLogOwnerPass.BackColor = System.Drawing.Color.Red
        Me.TxtLogOwnerPass.ForeColor = System.Drawing.Color.White
        Me.TxtLogOwnerPass.Location = New System.Drawing.Point(52, 200)
        Me.TxtLogOwnerPass.Name = "TxtLogOwnerPass"
        Me.TxtLogOwnerPass.Size = New System.Drawing.Size(105, 19)
        Me.TxtLogOwnerPass.TabIndex = 32
        Me.TxtLogOwnerPass.Visible = False
        '
        'CmbWhere
        '
        Me.CmbWhere.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbWhere.FormattingEnabled = True
        Me.CmbWhere.Location = New System.Drawing.Point(85, 113)
        Me.CmbWhere.Name = "CmbWhere"
        Me.CmbWhere.Size = New System.Drawing.Size(57, 20)
        Me.CmbWhere.TabIndex = 33
        Me.CmbWhere.TabStop = False
        '
        'TxtConnSelect
        '
        Me.TxtConnSelect.BackColor = System.Drawing.Color.Red
        Me.TxtConnSelect.ForeColor = System.Drawing.Color.White
        Me.TxtConnSelect.Location = New System.Drawing.Point(50, 352)
        Me.TxtConnSelect.Name = "TxtConnSelect"
        Me.TxtConnSelect.Size = New System.Drawing.Size(105, 19)
        Me.TxtConnSelect.TabIndex = 42
        Me.TxtConnSelect.Visible = False
        '
        'TxtExclusion
        '
        Me.TxtExclusion.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtExclusion.Location = New System.Drawing.Point(6, 207)
        Me.TxtExclusion.Multiline = True
        Me.TxtExclusion.Name = "TxtExclusion"
        Me.TxtExclusion.Size = New System.Drawing.Size(123, 92)
        Me.TxtExclusion.TabIndex = 44
        '
        'frmTables
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(196, 596)
        Me.Controls.Add(Me.TxtExclusion)
        Me.Controls.Add(Me.CmdExclusion)
        Me.Controls.Add(Me.TxtConnSelect)
        Me.Controls.Add(Me.LstUser)
        Me.Controls.Add(Me.CmdSaveTableInfo)
        Me.Controls.Add(Me.CmdStop)
        Me.Controls.Add(Me.CmdMemo)
        Me.Controls.Add(Me.CmdSort)
        Me.Controls.Add(Me.ChkGrants)
        Me.Controls.Add(Me.CmbWhereMoji)
        Me.Controls.Add(Me.TxtLogOwnerPass)
        Me.Controls.Add(Me.CmbWhere)
        Me.Controls.Add(Me.TxtLogOwner)
        Me.Controls.Add(Me.CmdFind)
        Me.Controls.Add(Me.TxtFind)
        Me.Controls.Add(Me.LstWindow)
        Me.Controls.Add(Me.lstDb)
        Me.Controls.Add(Me.CmdLoginList)
        Me.Controls.Add(Me.TxtPass)
        Me.Controls.Add(Me.CmdRefresh)
        Me.Controls.Add(Me.ChkView)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmdLogin)
        Me.Controls.Add(Me.CmdLogOff)
        Me.Controls.Add(Me.TxtConn)
        Me.Controls.Add(Me.lblConnect)
        Me.Controls.Add(Me.LstTables)
        Me.Controls.Add(Me.CmdSQL)
        Me.Controls.Add(Me.TxtUser)
        Me.Controls.Add(Me.ChkSYSDBA)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTables"
        Me.Text = "テーブル一覧"
        Me.objMenuPopUp.ResumeLayout(False)
        Me.objMenuTable.ResumeLayout(False)
        Me.objMenuPopUpWindow.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblConnect As System.Windows.Forms.Label
    Friend WithEvents TxtConn As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtUser As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtPass As System.Windows.Forms.TextBox
    Friend WithEvents CmdLogin As System.Windows.Forms.Button
    Friend WithEvents CmdLogOff As System.Windows.Forms.Button
    Friend WithEvents CmdLoginList As System.Windows.Forms.Button
    Friend WithEvents lstDb As System.Windows.Forms.ListBox
    Friend WithEvents LstTables As System.Windows.Forms.ListBox
    Friend WithEvents CmdSQL As System.Windows.Forms.Button
    Friend WithEvents objToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents LstWindow As System.Windows.Forms.ListBox
    Friend WithEvents ChkView As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSYSDBA As System.Windows.Forms.CheckBox
    Friend WithEvents CmdRefresh As System.Windows.Forms.Button
    Friend WithEvents objMenuPopUp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents objMenuDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuDelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TxtFind As System.Windows.Forms.TextBox
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents TxtLogOwner As System.Windows.Forms.TextBox
    Friend WithEvents TxtLogOwnerPass As System.Windows.Forms.TextBox
    Friend WithEvents CmbWhere As System.Windows.Forms.ComboBox
    Friend WithEvents CmbWhereMoji As System.Windows.Forms.ComboBox
    Friend WithEvents ChkGrants As System.Windows.Forms.CheckBox
    Friend WithEvents objMenuTable As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents objMenuTableSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuTableList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuTableInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuPopUpWindow As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents objMenuWindowClose1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuWindowCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuWindowSort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdSort As System.Windows.Forms.Button
    Friend WithEvents CmdMemo As System.Windows.Forms.Button
    Friend WithEvents objMenuTableDataPut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdStop As System.Windows.Forms.Button
    Friend WithEvents objMenuTableDataPut100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuTableDataPut500 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuTableDataPut1000 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CmdSaveTableInfo As System.Windows.Forms.Button
    Friend WithEvents objMenuTableDataPutCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuTableDataPutCSV100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuTableDataPutCSV500 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuTableDataPutCSV1000 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuTableDataPutCSV5000 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LstUser As System.Windows.Forms.ListBox
    Friend WithEvents TxtConnSelect As System.Windows.Forms.TextBox
    Friend WithEvents CmdExclusion As System.Windows.Forms.Button
    Friend WithEvents TxtExclusion As System.Windows.Forms.TextBox
End Class
