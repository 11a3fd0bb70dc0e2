Imports System.Text.RegularExpressions

''' <summary>The object window (frmObject) behind frmMDI's toolbar and Other menu, its actions, the server info window and the Option menu's tools.</summary>
Public Class ObjectJobsTests
    Implements IDisposable

    ''' <summary>Logged on as SCOTT with one object of each kind (a synonym and a database link too); SQL windows open on their own (Option menu), frmMDI not being shown here.</summary>
    Public Sub New()
        TestDb.Connect()
        basOracleTool.pbolOraConn = basComm.eRetCode.ok
        veldeVex.My.MyProject.Forms.frmTables.TxtUser.Text = "SCOTT" : veldeVex.My.MyProject.Forms.frmMDI.objMenuOptionSQLWindow.Checked = True
        TestDb.Exec(True, "CREATE TABLE T6_EMP (ID NUMBER(4) PRIMARY KEY, NAME VARCHAR2(20))", "CREATE SEQUENCE T6_SEQ",
                    "CREATE OR REPLACE PROCEDURE T6_PROC AS BEGIN NULL; END;", "CREATE OR REPLACE FUNCTION T6_FUNC RETURN NUMBER AS BEGIN RETURN 1; END;",
                    "CREATE OR REPLACE PACKAGE T6_PACK AS PROCEDURE P; END;",
                    "CREATE OR REPLACE TRIGGER T6_TRG BEFORE INSERT ON T6_EMP FOR EACH ROW BEGIN NULL; END;", "GRANT SELECT ON T6_EMP TO HIST",
                    "CREATE SYNONYM T6_SYN FOR T6_EMP", "CREATE DATABASE LINK T6_LINK CONNECT TO HIST IDENTIFIED BY hist USING 'localhost:1521/ORCL'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TestDb.Exec(True, "DROP TRIGGER T6_TRG", "DROP TABLE T6_EMP", "DROP SEQUENCE T6_SEQ", "DROP PROCEDURE T6_PROC", "DROP FUNCTION T6_FUNC", "DROP PACKAGE T6_PACK",
                    "DROP SYNONYM T6_SYN", "DROP DATABASE LINK T6_LINK")
    End Sub

    ''' <summary>Every toolbar button and Other menu entry of frmMDI (the key it hands to pExecute): rows, the field list and the row count.</summary>
    <Theory>
    <InlineData("TABLES", True)>
    <InlineData("ERRORS", False)>
    <InlineData("INDEX", True)>
    <InlineData("FUNCTION", True)>
    <InlineData("PACKAGE", True)>
    <InlineData("PROCEDURE", True)>
    <InlineData("USERS", True)>
    <InlineData("USER_SEQUENCES", True)>
    <InlineData("SESSION", True)>
    <InlineData("SNAPSHOT", False)>
    <InlineData("SYNONYM", True)>
    <InlineData("TRIGGER", True)>
    <InlineData("DATABASELINK", True)>
    <InlineData("GRANTS", True)>
    <InlineData("LOCK", True)>
    <InlineData("<全て>", True)>
    <InlineData("v$version", True)>
    <InlineData("v$sga", True)>
    <InlineData("v$sgastat", True)>
    <InlineData("v$spparameter", True)>
    <InlineData("-TableSpaceFree", True)>
    <InlineData("-IndexMonitor", False)>
    <InlineData("-ObjectUsed", True)>
    <InlineData("-Commit", True)>
    <InlineData("-SQLDisk", True)>
    <InlineData("-DataDic", True)>
    <InlineData("-TableIndex", True)>
    <InlineData("-Libray", True)>
    <InlineData("-RollBackHit", True)>
    <InlineData("-RollBackZou", True)>
    <InlineData("-ExecuteSQL", True)>
    <InlineData("-V$ROLLSTAT-SUM(XACTS)", True)>
    <InlineData("-Session", True)>
    <InlineData("DICTIONARY", True)>
    Public Sub ObjectWindowShowsRows(key As String, hasRows As Boolean)
        Dim f As New frmObject
        f.Show()
        Try
            f.pExecute(key)
            Assert.True(f.objGrid.ColumnCount > 0, key & ": " & f.lblSQL.Text)
            Assert.Equal(f.objGrid.ColumnCount, f.objGridF.RowCount)
            Assert.Equal(f.objGrid.Columns(0).HeaderText, f.objGridF.Item(0, 0).Value)
            Assert.Equal(f.objGrid.RowCount.ToString("#,##0"), f.objStatusLabel.Text)
            If hasRows Then Assert.True(f.objGrid.RowCount > 0, key)
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Users view: lock/unlock SQL in a new SQL window; Save writes the user list the log-on screen reads.</summary>
    <Fact>
    Public Sub UsersViewLockSqlAndSavedUserList()
        Dim f As New frmObject
        f.Show()
        Try
            f.pExecute(basOracleTool.pMSG_USERS)
            Pick(f, "USERNAME", "SCOTT")
            f.objMenuUserLock.PerformClick()
            Assert.Contains("ALTER USER SCOTT ACCOUNT LOCK;", TestDb.NewestSqlWindow().TxtSQL.Text)
            f.objMenuUserUnLock.PerformClick()
            Assert.Contains("ALTER USER SCOTT ACCOUNT UNLOCK;", TestDb.NewestSqlWindow().TxtSQL.Text)
            f.CmdSave.PerformClick()
            Dim saved() As String = Nothing
            basOracleTool.pGetSaveOraUserList(basComm.eGetSave.eGet, basOracleTool.pinfConn.Connect, saved)
            Assert.Contains(saved, Function(l) Regex.IsMatch(l, "^SCOTT +\tOPEN$"))
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Session view: deleting a second SCOTT session ends it; the program's own session is refused and lives on.</summary>
    <Fact>
    Public Sub SessionViewKillsAnotherSessionNotItsOwn()
        Dim other As New Oracle.ManagedDataAccess.Client.OracleConnection("Data Source=" & TestDb.DataSource & ";User Id=SCOTT;Password=tiger")
        other.Open()
        Dim cmd As New Oracle.ManagedDataAccess.Client.OracleCommand("SELECT SYS_CONTEXT('USERENV','SID') FROM DUAL", other)
        Dim sid As String = CStr(cmd.ExecuteScalar())
        Dim own As String = CStr(TestDb.Scalar("SELECT SYS_CONTEXT('USERENV','SID') FROM DUAL"))
        Dim f As New frmObject
        f.Show()
        Try
            f.pExecute(basOracleTool.pMSG_SESSION)
            Pick(f, "SID", sid)
            Assert.Equal(2, Answer(Sub() f.objMenuSessionDel.PerformClick()).Count)
            Assert.ThrowsAny(Of Exception)(Sub() cmd.ExecuteScalar())
            Assert.DoesNotContain(f.objGrid.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells("SID").Value) = sid)
            Pick(f, "SID", own)
            Assert.Equal(2, Answer(Sub() f.objMenuSessionDel.PerformClick()).Count)
            Assert.Equal(own, CStr(TestDb.Scalar("SELECT SYS_CONTEXT('USERENV','SID') FROM DUAL")))
        Finally
            f.Dispose()
            other.Dispose()
        End Try
    End Sub

    ''' <summary>Session view: deleting all sessions of the program's machine ends the others there; its own is refused and lives on.</summary>
    <Fact>
    Public Sub SessionViewKillsAllSessionsOfAMachineButItsOwn()
        Dim others() As Oracle.ManagedDataAccess.Client.OracleConnection = Enumerable.Range(0, 2).Select(Function(i) New Oracle.ManagedDataAccess.Client.OracleConnection("Data Source=" & TestDb.DataSource & ";User Id=SCOTT;Password=tiger")).ToArray()
        Array.ForEach(others, Sub(c) c.Open())
        Dim own As String = CStr(TestDb.Scalar("SELECT SYS_CONTEXT('USERENV','SID') FROM DUAL"))
        Dim f As New frmObject
        f.Show()
        Try
            f.pExecute(basOracleTool.pMSG_SESSION)
            Pick(f, "SID", own)
            Dim texts As List(Of String) = Answer(Sub() f.objMenuSessionDelMachine.PerformClick())
            Assert.Contains(texts, Function(t) t.Contains("ORA-00027"))
            Assert.StartsWith("セッション削除に成功しました.", texts.Last())
            Assert.All(others, Sub(c) Assert.ThrowsAny(Of Exception)(Function() New Oracle.ManagedDataAccess.Client.OracleCommand("SELECT 1 FROM DUAL", c).ExecuteScalar()))
            Assert.Equal(own, CStr(TestDb.Scalar("SELECT SYS_CONTEXT('USERENV','SID') FROM DUAL")))
            Assert.Equal(own, CStr(Assert.Single(f.objGrid.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells("USERNAME").Value) = "SCOTT").Cells("SID").Value))
        Finally
            f.Dispose()
            Array.ForEach(others, Sub(c) c.Dispose())
        End Try
    End Sub

    ''' <summary>Tables view: DDL of the selected table in frmDDL, refresh, the SQL to the clipboard, CSV export to the output folder.</summary>
    <Fact>
    Public Sub TablesViewDdlRefreshCopyAndCsv()
        Dim dir As String = OutputFolder()
        Dim f As New frmObject
        f.Show()
        Try
            f.pExecute(basOracleTool.pMSG_TABLES)
            Pick(f, "TABLE_NAME", "T6_EMP")
            f.objMenuDDL.PerformClick()
            Assert.StartsWith("CREATE TABLE ""SCOTT"".""T6_EMP""", veldeVex.My.MyProject.Forms.frmDDL.TxtSQL.Text)
            TestDb.Exec(True, "DROP TABLE T6_TMP", "CREATE TABLE T6_TMP (A NUMBER)")
            f.CmdRefresh.PerformClick()
            Pick(f, "TABLE_NAME", "T6_TMP")
            f.CmdClipbord.PerformClick()
            Assert.Equal(f.lblSQL.Text, Clipboard.GetText())
            Answer(Sub() f.CmdExcel.PerformClick())
            Dim csv() As String = IO.File.ReadAllLines(IO.Path.Combine(dir, "TABLES.csv"), Text.Encoding.GetEncoding("Shift-JIS"))
            Assert.Equal(f.objGrid.RowCount + 1, csv.Length)
            Assert.Contains(csv, Function(l) l.StartsWith("T6_TMP,"))
        Finally
            f.Dispose()
            TestDb.Exec(True, "DROP TABLE T6_TMP")
        End Try
    End Sub

    ''' <summary>Server info: server, service, version, start time with uptime, tablespaces in MB, parameters, archive mode; the parameter export.</summary>
    <Fact>
    Public Sub ServerInfoAndParameterExport()
        Dim dir As String = OutputFolder()
        Dim f As New frmOracleInfo
        f.Show()
        Try
            f.ChkTb.Checked = True : f.ChkTani.Checked = True
            Assert.True(f.pPutOracleInfo())
            Assert.Equal(CStr(TestDb.Scalar("SELECT HOST_NAME FROM V$INSTANCE")), f.lblOraServer.Text)
            Assert.Equal("ORCL", f.lblServiceName.Text)
            Assert.Matches("^\d+\.\d+$", f.lblVersion.Text)
            Assert.Matches(" -- \d\dd - \d\d:\d\d:\d\d$", f.lblStartUpTime.Text)
            Dim db As Integer = Enumerable.Range(0, f.objGridTb.RowCount).First(Function(i) CStr(f.objGridTb.Item(0, i).Value) = "PG_DEFAULT")
            Assert.Equal(CLng(TestDb.Scalar("SELECT SUM(BYTES) FROM DBA_DATA_FILES WHERE TABLESPACE_NAME = 'PG_DEFAULT'")) \ 1048576, CLng(f.objGridTb.Item(1, db).Value))
            Assert.Contains(f.objGrid.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells(0).Value) = "db_block_size" AndAlso CStr(r.Cells(1).Value) = "8192")
            Assert.Equal("No Archive Log Mode", f.lblArchiveLog.Text)
            IO.File.Delete(IO.Path.Combine(dir, "temporacleparam.csv"))
            Answer(Sub() f.CmdExcel.PerformClick())
            Assert.Equal(f.objGrid.RowCount + 1, IO.File.ReadAllLines(IO.Path.Combine(dir, "temporacleparam.csv")).Length)
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Server info: the tablespace switch, saved as the window closes with the program, is back when it opens again.</summary>
    <Fact>
    Public Sub ServerInfoKeepsTheTablespaceSwitch()
        For Each v As Boolean In {True, False}
            Dim f As New frmOracleInfo
            f.Show()
            f.ChkTb.Checked = v
            GetType(Form).GetMethod("OnFormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New FormClosingEventArgs(CloseReason.ApplicationExitCall, False)})
            f.Dispose()
            Dim g As New frmOracleInfo
            g.Show()
            Assert.Equal(v, g.ChkTb.Checked)
            g.Dispose()
        Next
    End Sub

    ''' <summary>Option menu index monitoring on, then off: each opens the V$OBJECT_USAGE query; the usage view follows the state.</summary>
    <Fact>
    Public Sub IndexMonitoringOnAndOff()
        TablesJobsTests.LogOn()
        Dim mdi As frmMDI = veldeVex.My.MyProject.Forms.frmMDI
        Dim f As New frmObject
        f.Show()
        Try
            For Each st In {(mdi.objMenuOptionIndexMonOn, "YES"), (mdi.objMenuOptionIndexMonOff, "NO")}
                Answer(Sub() st.Item1.PerformClick())
                Assert.StartsWith("SELECT * FROM V$OBJECT_USAGE", TestDb.NewestSqlWindow().TxtSQL.Text)
                f.pExecute("-IndexMonitor")
                Pick(f, "INDEX_NAME", "T6_EMP_PKEY")
                Assert.Equal(st.Item2, f.objGrid.CurrentRow.Cells("MONITORING").Value)
            Next
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Tablespace change: the tablespaces listed, a REBUILD line per index of the user for the chosen one, copied.</summary>
    <Fact>
    Public Sub TableSpaceChangeRebuildSql()
        Dim f As New frmTableSpaceChange
        f.Show()
        Try
            Assert.Contains("PG_DEFAULT", f.CmbTableSpace.Items.Cast(Of Object)().Select(Function(x) CStr(x)))
            f.CmbTableSpace.Text = "PG_DEFAULT"
            f.CmdIndex.PerformClick()
            Assert.Contains("alter index SCOTT.T6_EMP_PKEY REBUILD TABLESPACE PG_DEFAULT; --T6_EMP", f.TxtSQL.Text)
            f.CmdClipbord.PerformClick()
            Assert.Equal(f.TxtSQL.Text, Clipboard.GetText())
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>All-table statistics: an ANALYZE line per user table in a new SQL window.</summary>
    <Fact>
    Public Sub AllTableStatisticsScript()
        TablesJobsTests.LogOn()
        veldeVex.My.MyProject.Forms.frmMDI.objMenuOptionTableInfo.PerformClick()
        Dim sql As String = TestDb.NewestSqlWindow().TxtSQL.Text
        Assert.StartsWith("--テーブル統計情報の収集", sql)
        Assert.Contains("ANALYZE TABLE ""T6_EMP"" COMPUTE STATISTICS;", sql)
    End Sub

    ''' <summary>Sets the export folder of the log-on connection and user (as the Settings window does) to a scratch folder.</summary>
    Private Shared Function OutputFolder() As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "t6out")
        IO.Directory.CreateDirectory(dir)
        Dim st As New basOracleTool.pinfSetting
        basOracleTool.pGetSaveSystemSetting(basOracleTool.pinfConn.Connect, basOracleTool.pinfConn.User, basComm.eGetSave.eGet, st)
        st.PathPut = dir
        basOracleTool.pGetSaveSystemSetting(basOracleTool.pinfConn.Connect, basOracleTool.pinfConn.User, basComm.eGetSave.eSave, st)
        Return dir
    End Function


    ''' <summary>Makes the row whose column (by header) holds value the current one.</summary>
    Private Shared Sub Pick(f As frmObject, column As String, value As String)
        Dim c As Integer = f.objGrid.Columns.Cast(Of DataGridViewColumn)().First(Function(x) x.HeaderText = column).Index
        f.objGrid.CurrentCell = f.objGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(c).Value) = value).Cells(0)
    End Sub


End Class
