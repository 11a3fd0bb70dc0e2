<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMDI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDI))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuFileEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionSQLWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionAddField = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionIndexMonOn = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionIndexMonOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionTableSpaceMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionTableInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionDDLFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionSource = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionIMPEXP = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuOptionBackUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.objFileMenuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.objMenuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.objToolStripSQL = New System.Windows.Forms.ToolStripButton()
        Me.objToolTables = New System.Windows.Forms.ToolStripButton()
        Me.objToolErrors = New System.Windows.Forms.ToolStripButton()
        Me.objToolIndex = New System.Windows.Forms.ToolStripButton()
        Me.objToolFunction = New System.Windows.Forms.ToolStripButton()
        Me.objToolPackage = New System.Windows.Forms.ToolStripButton()
        Me.objToolProcedure = New System.Windows.Forms.ToolStripButton()
        Me.objToolUsers = New System.Windows.Forms.ToolStripButton()
        Me.objToolSeq = New System.Windows.Forms.ToolStripButton()
        Me.objToolSession = New System.Windows.Forms.ToolStripButton()
        Me.objToolSnapshot = New System.Windows.Forms.ToolStripButton()
        Me.objToolSynonym = New System.Windows.Forms.ToolStripButton()
        Me.objToolTrigger = New System.Windows.Forms.ToolStripButton()
        Me.objToolDataBaseLink = New System.Windows.Forms.ToolStripButton()
        Me.objToolGrants = New System.Windows.Forms.ToolStripButton()
        Me.objToolLock = New System.Windows.Forms.ToolStripButton()
        Me.objToolOther = New System.Windows.Forms.ToolStripDropDownButton()
        Me.objToolOtherverion = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherSGA = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherSGASTAT = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherSpParameter = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherTableSpaceFree = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherObjectUsed = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherCommit = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherSQLDisk = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherDataDic = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherTableIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherLibray = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherRollBackHit = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherRollBackZou = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherSQLExecute = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherRollStat = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherSession = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolOtherDic = New System.Windows.Forms.ToolStripMenuItem()
        Me.objToolAll = New System.Windows.Forms.ToolStripButton()
        Me.objToolPcInfo = New System.Windows.Forms.ToolStripButton()
        Me.objToolHelp = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.objProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.objStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PicG = New System.Windows.Forms.PictureBox()
        Me.lblOSversion = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.lblCompName = New System.Windows.Forms.Label()
        Me.lblMemory = New System.Windows.Forms.Label()
        Me.lblMemoryFree = New System.Windows.Forms.Label()
        Me.lblADisk = New System.Windows.Forms.Label()
        Me.lblACPU = New System.Windows.Forms.Label()
        Me.lblSwapSize = New System.Windows.Forms.Label()
        Me.lblSwapFreeSize = New System.Windows.Forms.Label()
        Me.lblIpAddress = New System.Windows.Forms.Label()
        Me.LstBookMark = New System.Windows.Forms.ListBox()
        Me.objMenuPopUp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.objMenuDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.objMenuDelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanBookMark = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdCloseBookMark = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PanPCInfo = New System.Windows.Forms.Panel()
        Me.CmdRefesh = New System.Windows.Forms.Button()
        Me.CmdClosePanPCInfo = New System.Windows.Forms.Button()
        Me.PicKey = New System.Windows.Forms.PictureBox()
        Me.cmbFont = New System.Windows.Forms.ComboBox()
        Me.objMenuStringColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me.PicG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.objMenuPopUp.SuspendLayout()
        Me.PanBookMark.SuspendLayout()
        Me.PanPCInfo.SuspendLayout()
        CType(Me.PicKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.objMenuOption, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(921, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuFileEnd})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(67, 20)
        Me.FileMenu.Text = "ファイル(&F)"
        '
        'objMenuFileEnd
        '
        Me.objMenuFileEnd.Name = "objMenuFileEnd"
        Me.objMenuFileEnd.Size = New System.Drawing.Size(113, 22)
        Me.objMenuFileEnd.Text = "終了(&X)"
        '
        'objMenuOption
        '
        Me.objMenuOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objMenuOptionSetting, Me.objMenuOptionSQLWindow, Me.objMenuOptionAddField, Me.objMenuOptionIndexMonOn, Me.objMenuOptionIndexMonOff, Me.objMenuOptionTableSpaceMove, Me.objMenuOptionTableInfo, Me.objMenuOptionDDLFile, Me.objMenuOptionSource, Me.objMenuOptionIMPEXP, Me.objMenuOptionBackUp, Me.objMenuStringColor})
        Me.objMenuOption.Name = "objMenuOption"
        Me.objMenuOption.Size = New System.Drawing.Size(62, 20)
        Me.objMenuOption.Text = "オプション"
        '
        'objMenuOptionSetting
        '
        Me.objMenuOptionSetting.Name = "objMenuOptionSetting"
        Me.objMenuOptionSetting.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionSetting.Text = "設定"
        '
        'objMenuOptionSQLWindow
        '
        Me.objMenuOptionSQLWindow.CheckOnClick = True
        Me.objMenuOptionSQLWindow.Name = "objMenuOptionSQLWindow"
        Me.objMenuOptionSQLWindow.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionSQLWindow.Text = "SQLWindowsは別画面で表示"
        '
        'objMenuOptionAddField
        '
        Me.objMenuOptionAddField.Name = "objMenuOptionAddField"
        Me.objMenuOptionAddField.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionAddField.Text = "テーブルログの管理"
        '
        'objMenuOptionIndexMonOn
        '
        Me.objMenuOptionIndexMonOn.Name = "objMenuOptionIndexMonOn"
        Me.objMenuOptionIndexMonOn.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionIndexMonOn.Text = "インデックス使用状況監視(開始)"
        '
        'objMenuOptionIndexMonOff
        '
        Me.objMenuOptionIndexMonOff.Name = "objMenuOptionIndexMonOff"
        Me.objMenuOptionIndexMonOff.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionIndexMonOff.Text = "インデックス使用状況監視(停止)"
        '
        'objMenuOptionTableSpaceMove
        '
        Me.objMenuOptionTableSpaceMove.Name = "objMenuOptionTableSpaceMove"
        Me.objMenuOptionTableSpaceMove.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionTableSpaceMove.Text = "テーブルスペース変更"
        '
        'objMenuOptionTableInfo
        '
        Me.objMenuOptionTableInfo.Name = "objMenuOptionTableInfo"
        Me.objMenuOptionTableInfo.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionTableInfo.Text = "全ての統計情報生成"
        '
        'objMenuOptionDDLFile
        '
        Me.objMenuOptionDDLFile.Name = "objMenuOptionDDLFile"
        Me.objMenuOptionDDLFile.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionDDLFile.Text = "DDLファイルの実行"
        '
        'objMenuOptionSource
        '
        Me.objMenuOptionSource.Name = "objMenuOptionSource"
        Me.objMenuOptionSource.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionSource.Text = "ソース出力"
        '
        'objMenuOptionIMPEXP
        '
        Me.objMenuOptionIMPEXP.Name = "objMenuOptionIMPEXP"
        Me.objMenuOptionIMPEXP.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionIMPEXP.Text = "エクスポート定義作成"
        '
        'objMenuOptionBackUp
        '
        Me.objMenuOptionBackUp.Name = "objMenuOptionBackUp"
        Me.objMenuOptionBackUp.Size = New System.Drawing.Size(231, 22)
        Me.objMenuOptionBackUp.Text = "コールドバックアップ定義作成"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objFileMenuHelp, Me.ToolStripSeparator8, Me.objMenuAbout})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(65, 20)
        Me.HelpMenu.Text = "ヘルプ(&H)"
        '
        'objFileMenuHelp
        '
        Me.objFileMenuHelp.Name = "objFileMenuHelp"
        Me.objFileMenuHelp.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.objFileMenuHelp.Size = New System.Drawing.Size(180, 22)
        Me.objFileMenuHelp.Text = "目次(&C)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(177, 6)
        '
        'objMenuAbout
        '
        Me.objMenuAbout.Name = "objMenuAbout"
        Me.objMenuAbout.Size = New System.Drawing.Size(180, 22)
        Me.objMenuAbout.Text = "バージョン情報(&A)..."
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objToolStripSQL, Me.objToolTables, Me.objToolErrors, Me.objToolIndex, Me.objToolFunction, Me.objToolPackage, Me.objToolProcedure, Me.objToolUsers, Me.objToolSeq, Me.objToolSession, Me.objToolSnapshot, Me.objToolSynonym, Me.objToolTrigger, Me.objToolDataBaseLink, Me.objToolGrants, Me.objToolLock, Me.objToolOther, Me.objToolAll, Me.objToolPcInfo, Me.objToolHelp})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(921, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'objToolStripSQL
        '
        Me.objToolStripSQL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolStripSQL.Image = CType(resources.GetObject("objToolStripSQL.Image"), System.Drawing.Image)
        Me.objToolStripSQL.ImageTransparentColor = System.Drawing.Color.Black
        Me.objToolStripSQL.Name = "objToolStripSQL"
        Me.objToolStripSQL.Size = New System.Drawing.Size(40, 22)
        Me.objToolStripSQL.Text = "[SQL]"
        Me.objToolStripSQL.ToolTipText = "SQLWindow"
        '
        'objToolTables
        '
        Me.objToolTables.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolTables.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolTables.Name = "objToolTables"
        Me.objToolTables.Size = New System.Drawing.Size(43, 22)
        Me.objToolTables.Text = "Tables"
        '
        'objToolErrors
        '
        Me.objToolErrors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolErrors.Image = CType(resources.GetObject("objToolErrors.Image"), System.Drawing.Image)
        Me.objToolErrors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolErrors.Name = "objToolErrors"
        Me.objToolErrors.Size = New System.Drawing.Size(25, 22)
        Me.objToolErrors.Text = "Err"
        Me.objToolErrors.ToolTipText = "Errors"
        '
        'objToolIndex
        '
        Me.objToolIndex.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolIndex.Image = CType(resources.GetObject("objToolIndex.Image"), System.Drawing.Image)
        Me.objToolIndex.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolIndex.Name = "objToolIndex"
        Me.objToolIndex.Size = New System.Drawing.Size(27, 22)
        Me.objToolIndex.Text = "Idx"
        Me.objToolIndex.ToolTipText = "Index"
        '
        'objToolFunction
        '
        Me.objToolFunction.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolFunction.Image = CType(resources.GetObject("objToolFunction.Image"), System.Drawing.Image)
        Me.objToolFunction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolFunction.Name = "objToolFunction"
        Me.objToolFunction.Size = New System.Drawing.Size(36, 22)
        Me.objToolFunction.Text = "Func"
        Me.objToolFunction.ToolTipText = "Function"
        '
        'objToolPackage
        '
        Me.objToolPackage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolPackage.Image = CType(resources.GetObject("objToolPackage.Image"), System.Drawing.Image)
        Me.objToolPackage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolPackage.Name = "objToolPackage"
        Me.objToolPackage.Size = New System.Drawing.Size(36, 22)
        Me.objToolPackage.Text = "Pack"
        Me.objToolPackage.ToolTipText = "Package"
        '
        'objToolProcedure
        '
        Me.objToolProcedure.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolProcedure.Image = CType(resources.GetObject("objToolProcedure.Image"), System.Drawing.Image)
        Me.objToolProcedure.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolProcedure.Name = "objToolProcedure"
        Me.objToolProcedure.Size = New System.Drawing.Size(35, 22)
        Me.objToolProcedure.Text = "Proc"
        Me.objToolProcedure.ToolTipText = "Procedure"
        '
        'objToolUsers
        '
        Me.objToolUsers.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolUsers.Image = CType(resources.GetObject("objToolUsers.Image"), System.Drawing.Image)
        Me.objToolUsers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolUsers.Name = "objToolUsers"
        Me.objToolUsers.Size = New System.Drawing.Size(39, 22)
        Me.objToolUsers.Text = "Users"
        '
        'objToolSeq
        '
        Me.objToolSeq.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolSeq.Image = CType(resources.GetObject("objToolSeq.Image"), System.Drawing.Image)
        Me.objToolSeq.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolSeq.Name = "objToolSeq"
        Me.objToolSeq.Size = New System.Drawing.Size(67, 22)
        Me.objToolSeq.Tag = "USER_SEQUENCES"
        Me.objToolSeq.Text = "Sequences"
        '
        'objToolSession
        '
        Me.objToolSession.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolSession.Image = CType(resources.GetObject("objToolSession.Image"), System.Drawing.Image)
        Me.objToolSession.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolSession.Name = "objToolSession"
        Me.objToolSession.Size = New System.Drawing.Size(50, 22)
        Me.objToolSession.Text = "Session"
        '
        'objToolSnapshot
        '
        Me.objToolSnapshot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolSnapshot.Image = CType(resources.GetObject("objToolSnapshot.Image"), System.Drawing.Image)
        Me.objToolSnapshot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolSnapshot.Name = "objToolSnapshot"
        Me.objToolSnapshot.Size = New System.Drawing.Size(37, 22)
        Me.objToolSnapshot.Text = "Snap"
        Me.objToolSnapshot.ToolTipText = "Snapshot"
        '
        'objToolSynonym
        '
        Me.objToolSynonym.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolSynonym.Image = CType(resources.GetObject("objToolSynonym.Image"), System.Drawing.Image)
        Me.objToolSynonym.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolSynonym.Name = "objToolSynonym"
        Me.objToolSynonym.Size = New System.Drawing.Size(33, 22)
        Me.objToolSynonym.Text = "Sym"
        Me.objToolSynonym.ToolTipText = "Synonym"
        '
        'objToolTrigger
        '
        Me.objToolTrigger.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolTrigger.Image = CType(resources.GetObject("objToolTrigger.Image"), System.Drawing.Image)
        Me.objToolTrigger.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolTrigger.Name = "objToolTrigger"
        Me.objToolTrigger.Size = New System.Drawing.Size(30, 22)
        Me.objToolTrigger.Text = "Trig"
        Me.objToolTrigger.ToolTipText = "Trigger"
        '
        'objToolDataBaseLink
        '
        Me.objToolDataBaseLink.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolDataBaseLink.Image = CType(resources.GetObject("objToolDataBaseLink.Image"), System.Drawing.Image)
        Me.objToolDataBaseLink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolDataBaseLink.Name = "objToolDataBaseLink"
        Me.objToolDataBaseLink.Size = New System.Drawing.Size(48, 22)
        Me.objToolDataBaseLink.Text = "DbLink"
        Me.objToolDataBaseLink.ToolTipText = "DataBaseLink"
        '
        'objToolGrants
        '
        Me.objToolGrants.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolGrants.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolGrants.Name = "objToolGrants"
        Me.objToolGrants.Size = New System.Drawing.Size(45, 22)
        Me.objToolGrants.Text = "Grants"
        '
        'objToolLock
        '
        Me.objToolLock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolLock.Image = CType(resources.GetObject("objToolLock.Image"), System.Drawing.Image)
        Me.objToolLock.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolLock.Name = "objToolLock"
        Me.objToolLock.Size = New System.Drawing.Size(36, 22)
        Me.objToolLock.Text = "Lock"
        '
        'objToolOther
        '
        Me.objToolOther.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolOther.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objToolOtherverion, Me.objToolOtherSGA, Me.objToolOtherSGASTAT, Me.objToolOtherSpParameter, Me.objToolOtherTableSpaceFree, Me.objToolOtherIndex, Me.objToolOtherObjectUsed, Me.objToolOtherCommit, Me.objToolOtherSQLDisk, Me.objToolOtherDataDic, Me.objToolOtherTableIndex, Me.objToolOtherLibray, Me.objToolOtherRollBackHit, Me.objToolOtherRollBackZou, Me.objToolOtherSQLExecute, Me.objToolOtherRollStat, Me.objToolOtherSession, Me.objToolOtherDic})
        Me.objToolOther.Image = CType(resources.GetObject("objToolOther.Image"), System.Drawing.Image)
        Me.objToolOther.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolOther.Name = "objToolOther"
        Me.objToolOther.Size = New System.Drawing.Size(50, 22)
        Me.objToolOther.Text = "Other"
        '
        'objToolOtherverion
        '
        Me.objToolOtherverion.Name = "objToolOtherverion"
        Me.objToolOtherverion.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherverion.Tag = "v$version"
        Me.objToolOtherverion.Text = "v$version"
        '
        'objToolOtherSGA
        '
        Me.objToolOtherSGA.Name = "objToolOtherSGA"
        Me.objToolOtherSGA.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherSGA.Tag = "v$sga"
        Me.objToolOtherSGA.Text = "v$sga"
        '
        'objToolOtherSGASTAT
        '
        Me.objToolOtherSGASTAT.Name = "objToolOtherSGASTAT"
        Me.objToolOtherSGASTAT.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherSGASTAT.Tag = "v$sgastat"
        Me.objToolOtherSGASTAT.Text = "v$sgastat"
        '
        'objToolOtherSpParameter
        '
        Me.objToolOtherSpParameter.Name = "objToolOtherSpParameter"
        Me.objToolOtherSpParameter.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherSpParameter.Tag = "v$spparameter"
        Me.objToolOtherSpParameter.Text = "v$spparameter"
        '
        'objToolOtherTableSpaceFree
        '
        Me.objToolOtherTableSpaceFree.Name = "objToolOtherTableSpaceFree"
        Me.objToolOtherTableSpaceFree.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherTableSpaceFree.Tag = "-TableSpaceFree"
        Me.objToolOtherTableSpaceFree.Text = "TableSpace空き容量"
        '
        'objToolOtherIndex
        '
        Me.objToolOtherIndex.Name = "objToolOtherIndex"
        Me.objToolOtherIndex.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherIndex.Tag = "-IndexMonitor"
        Me.objToolOtherIndex.Text = "インデックス利用状況"
        '
        'objToolOtherObjectUsed
        '
        Me.objToolOtherObjectUsed.Name = "objToolOtherObjectUsed"
        Me.objToolOtherObjectUsed.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherObjectUsed.Tag = "-ObjectUsed"
        Me.objToolOtherObjectUsed.Text = "オブジェクト領域の実際の使用領域を調べる"
        '
        'objToolOtherCommit
        '
        Me.objToolOtherCommit.Name = "objToolOtherCommit"
        Me.objToolOtherCommit.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherCommit.Tag = "-Commit"
        Me.objToolOtherCommit.Text = "コミット・ロールバック"
        '
        'objToolOtherSQLDisk
        '
        Me.objToolOtherSQLDisk.Name = "objToolOtherSQLDisk"
        Me.objToolOtherSQLDisk.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherSQLDisk.Tag = "-SQLDisk"
        Me.objToolOtherSQLDisk.Text = "ディスク・アクセスの多い SQL 調査"
        '
        'objToolOtherDataDic
        '
        Me.objToolOtherDataDic.Name = "objToolOtherDataDic"
        Me.objToolOtherDataDic.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherDataDic.Tag = "-DataDic"
        Me.objToolOtherDataDic.Text = "データ・ディクショナリ・キャッシュ"
        '
        'objToolOtherTableIndex
        '
        Me.objToolOtherTableIndex.Name = "objToolOtherTableIndex"
        Me.objToolOtherTableIndex.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherTableIndex.Tag = "-TableIndex"
        Me.objToolOtherTableIndex.Text = "テーブル、インデックスの状況確認"
        '
        'objToolOtherLibray
        '
        Me.objToolOtherLibray.Name = "objToolOtherLibray"
        Me.objToolOtherLibray.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherLibray.Tag = "-Libray"
        Me.objToolOtherLibray.Text = "ライブラリキャッシュ"
        '
        'objToolOtherRollBackHit
        '
        Me.objToolOtherRollBackHit.Name = "objToolOtherRollBackHit"
        Me.objToolOtherRollBackHit.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherRollBackHit.Tag = "-RollBackHit"
        Me.objToolOtherRollBackHit.Text = "ロールバック・セグメント ヒット率"
        '
        'objToolOtherRollBackZou
        '
        Me.objToolOtherRollBackZou.Name = "objToolOtherRollBackZou"
        Me.objToolOtherRollBackZou.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherRollBackZou.Tag = "-RollBackZou"
        Me.objToolOtherRollBackZou.Text = "ロールバック・セグメント を増やす目安"
        '
        'objToolOtherSQLExecute
        '
        Me.objToolOtherSQLExecute.Name = "objToolOtherSQLExecute"
        Me.objToolOtherSQLExecute.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherSQLExecute.Tag = "-ExecuteSQL"
        Me.objToolOtherSQLExecute.Text = "実行中のSQL"
        '
        'objToolOtherRollStat
        '
        Me.objToolOtherRollStat.Name = "objToolOtherRollStat"
        Me.objToolOtherRollStat.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherRollStat.Tag = "-V$ROLLSTAT-SUM(XACTS)"
        Me.objToolOtherRollStat.Text = "現時点のトランザクション数の確認"
        '
        'objToolOtherSession
        '
        Me.objToolOtherSession.Name = "objToolOtherSession"
        Me.objToolOtherSession.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherSession.Tag = "-Session"
        Me.objToolOtherSession.Text = "最大同時接続数"
        '
        'objToolOtherDic
        '
        Me.objToolOtherDic.Name = "objToolOtherDic"
        Me.objToolOtherDic.Size = New System.Drawing.Size(281, 22)
        Me.objToolOtherDic.Tag = "DICTIONARY"
        Me.objToolOtherDic.Text = "利用可能なディクショナリ"
        '
        'objToolAll
        '
        Me.objToolAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.objToolAll.Image = CType(resources.GetObject("objToolAll.Image"), System.Drawing.Image)
        Me.objToolAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolAll.Name = "objToolAll"
        Me.objToolAll.Size = New System.Drawing.Size(25, 22)
        Me.objToolAll.Text = "All"
        Me.objToolAll.ToolTipText = "AllObjects"
        '
        'objToolPcInfo
        '
        Me.objToolPcInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.objToolPcInfo.Image = CType(resources.GetObject("objToolPcInfo.Image"), System.Drawing.Image)
        Me.objToolPcInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.objToolPcInfo.Name = "objToolPcInfo"
        Me.objToolPcInfo.Size = New System.Drawing.Size(23, 22)
        Me.objToolPcInfo.Text = "ToolStripButton1"
        '
        'objToolHelp
        '
        Me.objToolHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.objToolHelp.Image = CType(resources.GetObject("objToolHelp.Image"), System.Drawing.Image)
        Me.objToolHelp.ImageTransparentColor = System.Drawing.Color.Black
        Me.objToolHelp.Name = "objToolHelp"
        Me.objToolHelp.Size = New System.Drawing.Size(23, 22)
        Me.objToolHelp.Text = "ヘルプ"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.objProgressBar, Me.objStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 666)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(921, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'objProgressBar
        '
        Me.objProgressBar.Name = "objProgressBar"
        Me.objProgressBar.Size = New System.Drawing.Size(100, 16)
        '
        'objStatusLabel
        '
        Me.objStatusLabel.Name = "objStatusLabel"
        Me.objStatusLabel.Size = New System.Drawing.Size(13, 17)
        Me.objStatusLabel.Text = "  "
        '
        'PicG
        '
        Me.PicG.BackColor = System.Drawing.SystemColors.Desktop
        Me.PicG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicG.Location = New System.Drawing.Point(106, 74)
        Me.PicG.Name = "PicG"
        Me.PicG.Size = New System.Drawing.Size(312, 90)
        Me.PicG.TabIndex = 18
        Me.PicG.TabStop = False
        Me.ToolTip.SetToolTip(Me.PicG, "赤･･･CPU使用率。白・・・Disk使用率。青･･･物理空きメモリ。緑･･･Swap空きメモリ。")
        '
        'lblOSversion
        '
        Me.lblOSversion.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblOSversion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOSversion.ForeColor = System.Drawing.Color.Black
        Me.lblOSversion.Location = New System.Drawing.Point(206, 31)
        Me.lblOSversion.Name = "lblOSversion"
        Me.lblOSversion.Size = New System.Drawing.Size(142, 19)
        Me.lblOSversion.TabIndex = 24
        Me.lblOSversion.Tag = "AA"
        Me.lblOSversion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.lblOSversion, "OS Version")
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTime.ForeColor = System.Drawing.Color.Black
        Me.lblTime.Location = New System.Drawing.Point(354, 31)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(64, 19)
        Me.lblTime.TabIndex = 23
        Me.lblTime.Tag = "AA"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.lblTime, "OS Startup Time")
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblUserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserName.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Black
        Me.lblUserName.Location = New System.Drawing.Point(6, 30)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(94, 19)
        Me.lblUserName.TabIndex = 22
        Me.lblUserName.Tag = "COLOR"
        Me.lblUserName.Text = "UserName"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.lblUserName, "user name")
        '
        'lblCompName
        '
        Me.lblCompName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCompName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCompName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCompName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCompName.ForeColor = System.Drawing.Color.Black
        Me.lblCompName.Location = New System.Drawing.Point(6, 5)
        Me.lblCompName.Name = "lblCompName"
        Me.lblCompName.Size = New System.Drawing.Size(190, 23)
        Me.lblCompName.TabIndex = 21
        Me.lblCompName.Tag = "COLOR"
        Me.lblCompName.Text = "ComputerName"
        Me.lblCompName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip.SetToolTip(Me.lblCompName, "ComputerName")
        '
        'lblMemory
        '
        Me.lblMemory.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblMemory.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMemory.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMemory.ForeColor = System.Drawing.Color.Black
        Me.lblMemory.Location = New System.Drawing.Point(106, 52)
        Me.lblMemory.Name = "lblMemory"
        Me.lblMemory.Size = New System.Drawing.Size(94, 19)
        Me.lblMemory.TabIndex = 26
        Me.lblMemory.Tag = "COLOR"
        Me.lblMemory.Text = "Memory"
        Me.lblMemory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.lblMemory, "Memory")
        '
        'lblMemoryFree
        '
        Me.lblMemoryFree.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblMemoryFree.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMemoryFree.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMemoryFree.ForeColor = System.Drawing.Color.Black
        Me.lblMemoryFree.Location = New System.Drawing.Point(6, 52)
        Me.lblMemoryFree.Name = "lblMemoryFree"
        Me.lblMemoryFree.Size = New System.Drawing.Size(94, 19)
        Me.lblMemoryFree.TabIndex = 25
        Me.lblMemoryFree.Tag = "COLOR"
        Me.lblMemoryFree.Text = "Free Mem"
        Me.lblMemoryFree.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.lblMemoryFree, "Memory Free")
        '
        'lblADisk
        '
        Me.lblADisk.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblADisk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblADisk.ForeColor = System.Drawing.Color.White
        Me.lblADisk.Location = New System.Drawing.Point(49, 93)
        Me.lblADisk.Name = "lblADisk"
        Me.lblADisk.Size = New System.Drawing.Size(51, 19)
        Me.lblADisk.TabIndex = 30
        Me.lblADisk.Tag = ""
        Me.lblADisk.Text = "000"
        Me.lblADisk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.lblADisk, "Disk I/O")
        '
        'lblACPU
        '
        Me.lblACPU.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblACPU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblACPU.ForeColor = System.Drawing.Color.Red
        Me.lblACPU.Location = New System.Drawing.Point(49, 74)
        Me.lblACPU.Name = "lblACPU"
        Me.lblACPU.Size = New System.Drawing.Size(51, 19)
        Me.lblACPU.TabIndex = 29
        Me.lblACPU.Tag = ""
        Me.lblACPU.Text = "000"
        Me.lblACPU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.lblACPU, "CPU %")
        '
        'lblSwapSize
        '
        Me.lblSwapSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSwapSize.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSwapSize.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSwapSize.ForeColor = System.Drawing.Color.Black
        Me.lblSwapSize.Location = New System.Drawing.Point(306, 52)
        Me.lblSwapSize.Name = "lblSwapSize"
        Me.lblSwapSize.Size = New System.Drawing.Size(94, 19)
        Me.lblSwapSize.TabIndex = 28
        Me.lblSwapSize.Tag = "COLOR"
        Me.lblSwapSize.Text = "Swap Mem"
        Me.lblSwapSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.lblSwapSize, "Swap Mem")
        '
        'lblSwapFreeSize
        '
        Me.lblSwapFreeSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSwapFreeSize.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSwapFreeSize.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSwapFreeSize.ForeColor = System.Drawing.Color.Black
        Me.lblSwapFreeSize.Location = New System.Drawing.Point(206, 52)
        Me.lblSwapFreeSize.Name = "lblSwapFreeSize"
        Me.lblSwapFreeSize.Size = New System.Drawing.Size(94, 19)
        Me.lblSwapFreeSize.TabIndex = 27
        Me.lblSwapFreeSize.Tag = "COLOR"
        Me.lblSwapFreeSize.Text = "Swap Free Mem"
        Me.lblSwapFreeSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.lblSwapFreeSize, "Swap Free Mem")
        '
        'lblIpAddress
        '
        Me.lblIpAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblIpAddress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIpAddress.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIpAddress.ForeColor = System.Drawing.Color.Black
        Me.lblIpAddress.Location = New System.Drawing.Point(106, 30)
        Me.lblIpAddress.Name = "lblIpAddress"
        Me.lblIpAddress.Size = New System.Drawing.Size(94, 19)
        Me.lblIpAddress.TabIndex = 31
        Me.lblIpAddress.Tag = "COLOR"
        Me.lblIpAddress.Text = "IpAddress"
        Me.lblIpAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.lblIpAddress, "IpAddress")
        '
        'LstBookMark
        '
        Me.LstBookMark.BackColor = System.Drawing.Color.White
        Me.LstBookMark.ContextMenuStrip = Me.objMenuPopUp
        Me.LstBookMark.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstBookMark.FormattingEnabled = True
        Me.LstBookMark.Location = New System.Drawing.Point(3, 27)
        Me.LstBookMark.Name = "LstBookMark"
        Me.LstBookMark.Size = New System.Drawing.Size(195, 472)
        Me.LstBookMark.TabIndex = 9
        Me.LstBookMark.TabStop = False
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
        'PanBookMark
        '
        Me.PanBookMark.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PanBookMark.Controls.Add(Me.Label1)
        Me.PanBookMark.Controls.Add(Me.CmdCloseBookMark)
        Me.PanBookMark.Controls.Add(Me.LstBookMark)
        Me.PanBookMark.Location = New System.Drawing.Point(0, 54)
        Me.PanBookMark.Name = "PanBookMark"
        Me.PanBookMark.Size = New System.Drawing.Size(203, 502)
        Me.PanBookMark.TabIndex = 11
        Me.PanBookMark.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "SQLブックマーク"
        '
        'CmdCloseBookMark
        '
        Me.CmdCloseBookMark.BackColor = System.Drawing.Color.Silver
        Me.CmdCloseBookMark.Location = New System.Drawing.Point(150, 3)
        Me.CmdCloseBookMark.Name = "CmdCloseBookMark"
        Me.CmdCloseBookMark.Size = New System.Drawing.Size(48, 21)
        Me.CmdCloseBookMark.TabIndex = 10
        Me.CmdCloseBookMark.TabStop = False
        Me.CmdCloseBookMark.Text = "閉じる"
        Me.CmdCloseBookMark.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdCloseBookMark.UseVisualStyleBackColor = False
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Yellow
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Location = New System.Drawing.Point(268, 318)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(316, 42)
        Me.lblMessage.TabIndex = 14
        Me.lblMessage.Text = "Message"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000
        '
        'PanPCInfo
        '
        Me.PanPCInfo.Controls.Add(Me.CmdRefesh)
        Me.PanPCInfo.Controls.Add(Me.CmdClosePanPCInfo)
        Me.PanPCInfo.Controls.Add(Me.lblCompName)
        Me.PanPCInfo.Controls.Add(Me.PicG)
        Me.PanPCInfo.Controls.Add(Me.lblUserName)
        Me.PanPCInfo.Controls.Add(Me.lblTime)
        Me.PanPCInfo.Controls.Add(Me.lblOSversion)
        Me.PanPCInfo.Controls.Add(Me.lblMemoryFree)
        Me.PanPCInfo.Controls.Add(Me.lblMemory)
        Me.PanPCInfo.Controls.Add(Me.lblSwapFreeSize)
        Me.PanPCInfo.Controls.Add(Me.lblSwapSize)
        Me.PanPCInfo.Controls.Add(Me.lblIpAddress)
        Me.PanPCInfo.Controls.Add(Me.lblACPU)
        Me.PanPCInfo.Controls.Add(Me.lblADisk)
        Me.PanPCInfo.Location = New System.Drawing.Point(209, 57)
        Me.PanPCInfo.Name = "PanPCInfo"
        Me.PanPCInfo.Size = New System.Drawing.Size(424, 167)
        Me.PanPCInfo.TabIndex = 36
        '
        'CmdRefesh
        '
        Me.CmdRefesh.BackColor = System.Drawing.SystemColors.Control
        Me.CmdRefesh.Location = New System.Drawing.Point(319, 3)
        Me.CmdRefesh.Name = "CmdRefesh"
        Me.CmdRefesh.Size = New System.Drawing.Size(48, 21)
        Me.CmdRefesh.TabIndex = 36
        Me.CmdRefesh.TabStop = False
        Me.CmdRefesh.Text = "最新"
        Me.CmdRefesh.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdRefesh.UseVisualStyleBackColor = False
        '
        'CmdClosePanPCInfo
        '
        Me.CmdClosePanPCInfo.BackColor = System.Drawing.Color.Silver
        Me.CmdClosePanPCInfo.Location = New System.Drawing.Point(370, 3)
        Me.CmdClosePanPCInfo.Name = "CmdClosePanPCInfo"
        Me.CmdClosePanPCInfo.Size = New System.Drawing.Size(48, 21)
        Me.CmdClosePanPCInfo.TabIndex = 35
        Me.CmdClosePanPCInfo.TabStop = False
        Me.CmdClosePanPCInfo.Text = "閉じる"
        Me.CmdClosePanPCInfo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdClosePanPCInfo.UseVisualStyleBackColor = False
        '
        'PicKey
        '
        Me.PicKey.Image = CType(resources.GetObject("PicKey.Image"), System.Drawing.Image)
        Me.PicKey.InitialImage = CType(resources.GetObject("PicKey.InitialImage"), System.Drawing.Image)
        Me.PicKey.Location = New System.Drawing.Point(759, 137)
        Me.PicKey.Name = "PicKey"
        Me.PicKey.Size = New System.Drawing.Size(32, 32)
        Me.PicKey.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicKey.TabIndex = 38
        Me.PicKey.TabStop = False
        Me.PicKey.Visible = False
        '
        'cmbFont
        '
        Me.cmbFont.BackColor = System.Drawing.Color.Red
        Me.cmbFont.ForeColor = System.Drawing.Color.White
        Me.cmbFont.FormattingEnabled = True
        Me.cmbFont.Location = New System.Drawing.Point(215, 240)
        Me.cmbFont.Name = "cmbFont"
        Me.cmbFont.Size = New System.Drawing.Size(209, 20)
        Me.cmbFont.TabIndex = 62
        Me.cmbFont.Visible = False
        '
        'objMenuStringColor
        '
        Me.objMenuStringColor.Name = "objMenuStringColor"
        Me.objMenuStringColor.Size = New System.Drawing.Size(231, 22)
        Me.objMenuStringColor.Text = "SQL.Color設定ファイルを開く"
        '
        'frmMDI
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(921, 688)
        Me.Controls.Add(Me.PicKey)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.PanBookMark)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.PanPCInfo)
        Me.Controls.Add(Me.cmbFont)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "frmMDI"
        Me.Text = "veldeVex"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.PicG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.objMenuPopUp.ResumeLayout(False)
        Me.PanBookMark.ResumeLayout(False)
        Me.PanBookMark.PerformLayout()
        Me.PanPCInfo.ResumeLayout(False)
        CType(Me.PicKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents objFileMenuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents objMenuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents objStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents objToolStripSQL As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents objMenuFileEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents objMenuOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuOptionSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuOptionSQLWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LstBookMark As System.Windows.Forms.ListBox
    Friend WithEvents PanBookMark As System.Windows.Forms.Panel
    Friend WithEvents CmdCloseBookMark As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents objMenuPopUp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents objMenuDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuDelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuOptionAddField As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuOptionIndexMonOn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuOptionIndexMonOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuOptionTableSpaceMove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolIndex As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolProcedure As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolFunction As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolPackage As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolTrigger As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolSynonym As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolSnapshot As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolDataBaseLink As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolErrors As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolLock As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolSession As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolTables As System.Windows.Forms.ToolStripButton
    Friend WithEvents objMenuOptionTableInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolGrants As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolUsers As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolOther As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents objToolOtherverion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherSGA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherTableSpaceFree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherLibray As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherDataDic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherRollBackHit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherRollBackZou As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherCommit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherRollStat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherSQLDisk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherObjectUsed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherTableIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherSession As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuOptionSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuOptionIMPEXP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherSGASTAT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherSpParameter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objMenuOptionBackUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolSeq As System.Windows.Forms.ToolStripButton
    Friend WithEvents objToolOtherIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents objToolOtherDic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents objToolOtherSQLExecute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PicG As System.Windows.Forms.PictureBox
    Friend WithEvents lblOSversion As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblCompName As System.Windows.Forms.Label
    Friend WithEvents lblMemory As System.Windows.Forms.Label
    Friend WithEvents lblMemoryFree As System.Windows.Forms.Label
    Friend WithEvents lblADisk As System.Windows.Forms.Label
    Friend WithEvents lblACPU As System.Windows.Forms.Label
    Friend WithEvents lblSwapSize As System.Windows.Forms.Label
    Friend WithEvents lblSwapFreeSize As System.Windows.Forms.Label
    Friend WithEvents lblIpAddress As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PanPCInfo As System.Windows.Forms.Panel
    Friend WithEvents CmdClosePanPCInfo As System.Windows.Forms.Button
    Friend WithEvents CmdRefesh As System.Windows.Forms.Button
    Friend WithEvents objToolPcInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicKey As System.Windows.Forms.PictureBox
    Friend WithEvents objProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents objMenuOptionDDLFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbFont As System.Windows.Forms.ComboBox
    Friend WithEvents objMenuStringColor As System.Windows.Forms.ToolStripMenuItem
End Class
