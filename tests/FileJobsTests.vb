Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>Jobs 8 (bulk export, ER sheet), 16 (settings), 21 (DDL file batch), 22 (source output), 23 (export
''' definition) and 24 (About, Help, exit) through the program's own forms, logged on as frmTables does.</summary>
Public Class FileJobsTests
    Implements IDisposable

    Private Shared ReadOnly F As veldeVex.My.MyProject.MyForms = veldeVex.My.MyProject.Forms
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding(932)
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "t7out_" & Guid.NewGuid().ToString("N").Substring(0, 6))
    Private mKeep As basOracleTool.pinfSetting

    Public Sub New()
        TestDb.Exec(True, "DROP TABLE T7_A", "DROP TABLE T7_ITEM", "DROP TABLE T7_NOTE")
        TestDb.Exec(False, "CREATE TABLE T7_A (ID NUMBER(4))",
                    "CREATE TABLE T7_ITEM (ITEM_ID NUMBER(6) PRIMARY KEY, ITEM_NAME VARCHAR2(40), PRICE NUMBER(10,2))",
                    "COMMENT ON TABLE T7_ITEM IS '商品'",
                    "INSERT INTO T7_ITEM SELECT g, 'item,' || g, g * 1.5 FROM generate_series(1, 150) g",
                    "CREATE TABLE T7_NOTE (NOTE_ID NUMBER(4), BODY VARCHAR2(100))",
                    "INSERT INTO T7_NOTE VALUES (1, 'hello')", "INSERT INTO T7_NOTE VALUES (2, NULL)")
        Directory.CreateDirectory(mDir)
        basOracleTool.pGetSaveSystemSetting(TestDb.DataSource, "SCOTT", basComm.eGetSave.eGet, mKeep)
    End Sub

    ''' <summary>Puts the saved settings back, drops the tables and removes the files.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        basOracleTool.pGetSaveSystemSetting(TestDb.DataSource, "SCOTT", basComm.eGetSave.eSave, mKeep)
        basOracleTool.pinfSys = mKeep
        TestDb.Exec(True, "DROP TABLE T7_A", "DROP TABLE T7_ITEM", "DROP TABLE T7_NOTE")
        Directory.Delete(mDir, True)
    End Sub


    ''' <summary>Logs on as frmTables does unless already logged on (each log-off saves the SQL windows and the next
    ''' log-on reopens them), then refreshes the table list.</summary>
    Private Shared Function LogOn() As frmTables
        Dim t As frmTables = F.frmTables
        If Not (t.Visible AndAlso t.CmdLogOff.Enabled AndAlso t.TxtUser.Text = "SCOTT" AndAlso t.TxtConn.Text = TestDb.DataSource) Then Return TablesJobsTests.LogOn()
        t.CmdRefresh.PerformClick()
        Return t
    End Function

    Private Shared Function Shown(Of T As Form)(frm As T) As T
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Sets the output folder in オプション > 設定 as the user does.</summary>
    Private Sub SetOutputFolder()
        Dim s As frmSetting = Shown(New frmSetting)
        s.TxtPathPut.Text = mDir
        Assert.Empty(Answer(AddressOf s.CmdUpDate.PerformClick))
    End Sub

    Private Function Rel(strFile As String) As String
        Return strFile.Substring(mDir.Length + 1).Replace("\", "/")
    End Function

    ''' <summary>Settings: a missing folder and out-of-range counts are refused with the program's message; good values
    ''' are saved for the connection and user and come back in the next window (time-out held to 120).</summary>
    <Theory>
    <InlineData("", "1000", "100", "データ出力先フォルダが未設定です.")>
    <InlineData("d", "10001", "100", "最大10,000まで指定できます.")>
    <InlineData("d", "x", "100", "出力確認に数字以外が設定されています.")>
    <InlineData("d", "1000", "1001", "最大1000まで指定できます.")>
    <InlineData("d", "5000", "200", "")>
    Public Sub SettingsRefuseOrSave(strPath As String, strMaxRec As String, strSample As String, strMsg As String)
        LogOn()
        Dim s As frmSetting = Shown(New frmSetting)
        s.TxtPathPut.Text = If(strPath = "", "", mDir) : s.TxtMaxRec.Text = strMaxRec : s.TxtSampleRowNum.Text = strSample : s.TxtTimeOut.Text = "500"
        Assert.Equal(If(strMsg = "", {}, {strMsg}), Answer(AddressOf s.CmdUpDate.PerformClick))
        Assert.Equal(strMsg <> "", s.Visible)
        s.Close()
        s = Shown(New frmSetting)
        Assert.Equal(strMsg = "", s.TxtPathPut.Text = mDir AndAlso s.TxtMaxRec.Text = "5000" AndAlso s.TxtSampleRowNum.Text = "200" AndAlso s.TxtTimeOut.Text = "120")
        s.Close()
    End Sub

    ''' <summary>Cleaning the settings folder deletes the folders of connections not in the saved list.</summary>
    <Fact>
    Public Sub CleanSettingsFolderDeletesUnlistedOnes()
        LogOn()
        Dim strConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", mDir)
        Dim item As String = TestDb.DataSource & vbTab & "SCOTT"
        F.frmTables.lstDb.Items.Add(item)
        Try
            Dim kept As String = basOracleTool.pGetPath2ConnectUser(TestDb.DataSource, "SCOTT")
            Dim gone As String = basOracleTool.pGetPath2ConnectUser("old:1521/X", "SCOTT")
            Dim s As frmSetting = Shown(New frmSetting)
            Assert.Equal({"設定フォルダの掃除をします." & vbCrLf & "不要なファイルを削除します."}, Answer(AddressOf s.CmdClean.PerformClick))
            s.Close()
            Assert.True(Directory.Exists(kept))
            Assert.False(Directory.Exists(gone))
        Finally
            F.frmTables.lstDb.Items.Remove(item)
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", strConfig)
        End Try
    End Sub

    ''' <summary>The management table: its SQL run in the SQL window seeds a row per table (comment as logical name);
    ''' kanri_table.txt (five tab-separated fields) updates them; the file opens in Excel tab-separated.</summary>
    <Fact>
    Public Sub ManagementTableSqlImportAndExcel()
        TestDb.Exec(True, "DROP TABLE ZZ_TABLEINFO_")
        LogOn()
        Try
            Dim s As frmSetting = Shown(New frmSetting)
            Answer(AddressOf s.CmdCreateTableInfo.PerformClick)
            Dim w As frmSQL = TestDb.NewestSqlWindow()
            w.ChkSelect.Checked = False
            Answer(AddressOf w.CmdExecute.PerformClick)
            w.Close()
            Assert.Equal("商品", TestDb.Scalar("SELECT JPN_NAME FROM ZZ_TABLEINFO_ WHERE TABLE_NAME = 'T7_ITEM'"))

            Dim strFile As String = Path.Combine(basOracleTool.pGetPath2ConnectUser(TestDb.DataSource, "SCOTT"), "kanri_table.txt")
            File.WriteAllText(strFile, "T7_ITEM" & vbTab & "品目" & vbTab & "説明" & vbTab & vbTab & vbCrLf & vbCrLf & "T7_NOTE" & vbTab & "x" & vbTab & "y" & vbTab & vbCrLf, SJIS)
            Assert.Single(Answer(AddressOf s.CmdImportTableInfo.PerformClick))
            Assert.Equal("品目/説明", TestDb.Scalar("SELECT JPN_NAME || '/' || TABLE_COMMENT FROM ZZ_TABLEINFO_ WHERE TABLE_NAME = 'T7_ITEM'"))
            Assert.Null(TestDb.Scalar("SELECT TABLE_COMMENT FROM ZZ_TABLEINFO_ WHERE TABLE_NAME = 'T7_NOTE'"))

            Assert.Single(Answer(AddressOf s.CmdOpenTableInfo.PerformClick))
            Dim xl As New Microsoft.Office.Interop.Excel.Application
            Assert.Equal(basComm.eRetCode.ok, basExcel.pOpenExcelToText(xl, strFile, False))
            Assert.Equal("説明", xl.ActiveSheet.Cells(1, 3).Value)
            s.Close()
        Finally
            TestDb.Exec(True, "DROP TABLE ZZ_TABLEINFO_")
            basOracleTool.pbolZZTableInfo = False
        End Try
    End Sub

    ''' <summary>Bulk export from the table list's menu: CSV of n rows for each table from the selected one down (the
    ''' selected one too), then the Excel variant stopped after the first table, its .xlsx holding data and columns.</summary>
    <Fact>
    Public Sub BulkExportFromSelectedTableDown()
        Dim t As frmTables = LogOn()
        SetOutputFolder()
        Dim data As String = Path.Combine(mDir, "Data")
        TablesJobsTests.PickTable(t, "T7_ITEM")
        Assert.Empty(Answer(AddressOf t.objMenuTableDataPutCSV500.PerformClick))
        Assert.Empty(Directory.GetFiles(data, "SCOTT.T7_A_*"))
        Dim csv() As String = File.ReadAllLines(Directory.GetFiles(data, "SCOTT.T7_ITEM_*.csv").Single(), SJIS)
        Assert.Equal({"""ITEM_ID"",""ITEM_NAME"",""PRICE""", "1,item.1,1.50"}, csv.Take(2))
        Assert.Equal(151, csv.Length)
        Assert.Equal("2,(null)", File.ReadAllLines(Directory.GetFiles(data, "SCOTT.T7_NOTE_*.csv").Single(), SJIS)(2))

        Directory.Delete(data, True)
        TablesJobsTests.PickTable(t, "T7_ITEM")
        Dim stopper As EventHandler = Sub() If t.CmdStop.Visible AndAlso t.LstTables.SelectedIndex > -1 Then t.CmdStop.PerformClick()
        AddHandler t.LstTables.SelectedIndexChanged, stopper
        Try
            Assert.Empty(Answer(AddressOf t.objMenuTableDataPut100.PerformClick))
        Finally
            RemoveHandler t.LstTables.SelectedIndexChanged, stopper
        End Try
        Dim xlsx As String = File.ReadAllText(Directory.GetFiles(data).Single())
        Assert.Matches("^SCOTT\.T7_ITEM_.*\.xlsx$", Path.GetFileName(Directory.GetFiles(data).Single()))
        Assert.StartsWith("[data_T7_ITEM]" & vbLf & "ITEM_ID" & vbTab & "ITEM_NAME" & vbTab & "PRICE" & vbLf & "1" & vbTab & "item.1", xlsx.Replace(vbCr, ""))
        Assert.Contains(vbLf & "100" & vbTab & "item.100", xlsx)
        Assert.DoesNotContain("item.101", xlsx)
        Assert.Contains("[T7_ITEM]", xlsx)
        Assert.Contains("ITEM_NAME" & vbTab & vbTab & "varchar2" & vbTab & "40", xlsx)
    End Sub

    ''' <summary>The ER sheet of table info: a box headed with the table name and its columns, saved as .xlsx.</summary>
    <Fact>
    Public Sub ErSheetOfTableInfo()
        Dim t As frmTables = LogOn()
        SetOutputFolder()
        TablesJobsTests.PickTable(t, "T7_ITEM").CmdExcelER.PerformClick()
        Dim text As String = File.ReadAllText(Directory.GetFiles(mDir, "T7_ITEM_*.xlsx").Single())
        Assert.Contains("【T7_ITEM】", text)
        Assert.Contains("ITEM_NAME", text)
    End Sub

    ''' <summary>Source output: the DDL of each chosen object type in a file named by the options, under the date folder
    ''' chosen; the log counts them; Stop ends the run before the objects.</summary>
    <Theory>
    <InlineData(0, False, False, False, "^T7_ITEM\.sql$")>
    <InlineData(1, True, True, False, "^\d{8}/TABLE/TABLE_T7_ITEM\.sql$")>
    <InlineData(2, False, True, False, "^\d{12}/TABLE_T7_ITEM\.sql$")>
    <InlineData(0, False, False, True, "")>
    Public Sub SourceOutput(intDate As Integer, bolTypeFolder As Boolean, bolHeader As Boolean, bolStop As Boolean, strPattern As String)
        LogOn()
        Dim f As frmSourcePut = Shown(New frmSourcePut)
        f.TxtPathPut.Text = mDir
        Dim opts() As RadioButton = {f.OptPathNONE, f.OptPathYMD, f.OptPathYMDTIME}
        opts(intDate).Checked = True
        For Each c As CheckBox In f.Controls.OfType(Of CheckBox)().Where(Function(x) x.Name.StartsWith("ChkObject"))
            c.Checked = c Is f.ChkObjectTable OrElse c Is f.ChkObjectIndex
        Next
        f.ChkObectPath.Checked = bolTypeFolder : f.ChkFileHader.Checked = bolHeader
        AddHandler f.lstLog.SelectedIndexChanged, Sub() If bolStop Then f.CmdStop.PerformClick()
        f.CmdStart.PerformClick()
        Dim log As List(Of String) = TablesJobsTests.Items(f.lstLog)
        Dim files() As String = Directory.GetFiles(mDir, "*T7_ITEM*.sql", SearchOption.AllDirectories)
        Assert.Equal("---処理開始---", log(0))
        If bolStop Then
            Assert.Contains("中止しました.", log)
            Assert.Empty(files)
        Else
            Assert.Matches(strPattern, Rel(files.Single(Function(x) Not x.Contains("PKEY"))))
            Assert.Contains("CREATE TABLE", File.ReadAllText(files.Single(Function(x) Not x.Contains("PKEY")), SJIS).ToUpper())
            Assert.Contains("INDEX", File.ReadAllText(files.Single(Function(x) x.Contains("T7_ITEM_PKEY")), SJIS).ToUpper())
            Assert.Matches("^ 合計\d+ 件出力しました\.$", log.Last())
        End If
        f.Close()
    End Sub

    ''' <summary>Source output: the folder-per-type and file-name-header boxes, unticked, stay unticked when the window is
    ''' closed and opened again.</summary>
    <Fact>
    Public Sub SourceOutputKeepsUntickedBoxes()
        Dim f As frmSourcePut = Shown(New frmSourcePut)
        f.ChkObectPath.Checked = False : f.ChkFileHader.Checked = False
        f.Close()
        f = Shown(New frmSourcePut)
        Assert.False(f.ChkObectPath.Checked)
        Assert.False(f.ChkFileHader.Checked)
        f.Close()
    End Sub

    ''' <summary>DDL file execution: the files of the extension (sub folders on or off, the work folder left out) are
    ''' listed; the SQL*Plus batch runs numbered copies (ended by exit) into one log; nothing is run.</summary>
    <Theory>
    <InlineData(True, "a.sql,sub/b.sql")>
    <InlineData(False, "a.sql")>
    Public Sub DdlFileBatch(bolSub As Boolean, strFound As String)
        LogOn()
        Directory.CreateDirectory(Path.Combine(mDir, "sub"))
        Directory.CreateDirectory(Path.Combine(mDir, "zTempFiles_"))
        File.WriteAllText(Path.Combine(mDir, "a.sql"), "create table t7_x (a number);" & vbCrLf & vbCrLf, SJIS)
        File.WriteAllText(Path.Combine(mDir, "sub/b.sql"), "drop table t7_x;" & vbCrLf & "exit", SJIS)
        File.WriteAllText(Path.Combine(mDir, "c.txt"), "x")
        File.WriteAllText(Path.Combine(mDir, "zTempFiles_/old.sql"), "x")
        Dim f As frmDDLFile = Shown(New frmDDLFile)
        f.TxtPath.Text = mDir : f.TxtExtend.Text = "sql" : f.ChkSubFolder.Checked = bolSub
        f.CmdSerch.PerformClick()
        Assert.Equal(strFound, String.Join(",", TablesJobsTests.Items(f.LstFile).Select(Function(s) Rel(Split(s, vbTab)(1)))))

        f.TxtConnString.Text = "ORCL" : f.ChkCreateBatFile.Checked = True
        Assert.Equal({"DDLファイルを実行するbatファイルを作成します.", "バッチファイルの作成が終了しました."}, Answer(AddressOf f.CmdExecute.PerformClick))
        Dim bat() As String = File.ReadAllLines(Directory.GetFiles(mDir, "files_*.bat").Single(), SJIS)
        Dim copy As String = Path.Combine(mDir, "zTempFiles_", "0000_a.sql")
        Assert.Equal({"CLS", "", "TIMEOUT 10", "", "SET /P ORAPASS=Password: ", ""}, bat.Take(6))
        Assert.Matches("^ SQLPLUS SCOTT/%ORAPASS%@ORCL @""" & Regex.Escape(copy) & """ > """ & Regex.Escape(mDir) & "/log_\d{10}\.log""$", bat(6))
        Assert.Equal("create table t7_x (a number);" & vbCrLf & "exit", File.ReadAllText(copy, SJIS))
        If bolSub Then
            Assert.EndsWith("0001_b.sql"" >> " & Split(bat(6), " > ")(1), bat(8))
            Assert.Equal("drop table t7_x;" & vbCrLf & "exit", File.ReadAllText(Path.Combine(mDir, "zTempFiles_", "0001_b.sql"), SJIS))
        End If
        Assert.Equal(If(bolSub, 10, 8), bat.Length)
        f.Close()
    End Sub

    ''' <summary>Export definition: users, owners and tablespaces listed; the exp batch and its parameter file for the
    ''' full, owner and tablespace modes.</summary>
    <Theory>
    <InlineData(0, "FULL=Y")>
    <InlineData(1, "owner=SCOTT")>
    <InlineData(2, "tablespaces=(PG_DEFAULT )")>
    Public Sub ExportDefinition(intMode As Integer, strMode As String)
        Dim t As frmTables = LogOn()
        t.TxtLogOwner.Text = "SCOTT" : t.TxtLogOwnerPass.Text = "tiger"
        Dim f As frmIMPEXP = Shown(New frmIMPEXP)
        Assert.Contains("HIST", f.CmbOwner.Items.Cast(Of String)())
        Assert.Equal("SCOTT", f.CmbUser.Text)
        f.TxtPathPut.Text = mDir : f.TxtEXPFile.Text = "t7exp"
        f.ChkFull.Checked = intMode = 0 : f.ChkOwner.Checked = intMode = 1 : f.ChkTableSpace.Checked = intMode = 2
        f.CmbOwner.Text = "SCOTT"
        f.LstTableSpace.SetItemChecked(f.LstTableSpace.Items.IndexOf("PG_DEFAULT"), True)
        Assert.Equal({"エクスポート定義(バッチファイル)を作成します.", "所定の場所にExpバッチファイルを作成しました."}, Answer(AddressOf f.CmdEXP.PerformClick))
        Dim dmp As String = Path.Combine(mDir, "t7exp.dmp")
        Assert.Contains("exp SCOTT/tiger@" & t.TxtConn.Text & " parfile=""" & dmp & ".txt""", File.ReadAllLines(dmp & ".bat", SJIS))
        Assert.Equal("file=" & dmp & vbCrLf & strMode, File.ReadAllText(dmp & ".txt", SJIS).TrimEnd())
        f.Close()
        ' The settings kept for the next time hold no password.
        Assert.DoesNotContain("tiger", File.ReadAllText(basFile.pAdd_PathFile(basFile.pGetPath2AppDataRoamingGalratecAppExeRoute(), "frmIMPEXP_setting.ini"), SJIS))
    End Sub

    ''' <summary>Help: the About box shows the version, Help gives its notice, exit asks first (No keeps the program).</summary>
    <Fact>
    Public Sub AboutHelpAndExitQuestion()
        Dim m As frmMDI = F.frmMDI
        m.Show()
        Assert.Contains("バージョン ", Answer(AddressOf m.objMenuAbout.PerformClick, DialogResult.OK).Single())
        Assert.Equal({"工事中です..."}, Answer(AddressOf m.objFileMenuHelp.PerformClick))
        Assert.Equal({"アプリを終了します."}, Answer(AddressOf m.objMenuFileEnd.PerformClick, DialogResult.No))
        Assert.True(m.Visible)
    End Sub

End Class
