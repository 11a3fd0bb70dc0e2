Imports System.Reflection
Imports Oracle.ManagedDataAccess.Client

''' <summary>Jobs 1-7 through the program's own forms (default instances, as frmMDI joins them): start, log on/off and the
''' table list (frmTables), table info (frmTableInfo), the SQL it writes, comments and logical names, DDL.</summary>
Public Class TablesJobsTests
    Implements IDisposable

    Private Shared ReadOnly F As veldeVex.My.MyProject.MyForms = veldeVex.My.MyProject.Forms

    Public Sub New()
        TestDb.Exec(True, "DROP VIEW T4_V", "DROP TABLE T4_EMP", "DROP TABLE ZZ_TABLEINFO_")
        TestDb.Exec(False, "CREATE TABLE T4_EMP (EMPNO NUMBER(4) PRIMARY KEY, ENAME VARCHAR2(10) DEFAULT 'x' NOT NULL, SAL NUMBER(7,2), HIRED DATE, QTY NUMBER, CD CHAR(3) UNIQUE)",
                    "CREATE INDEX T4_EMP_IX ON T4_EMP (ENAME, SAL)", "CREATE VIEW T4_V AS SELECT EMPNO, ENAME FROM T4_EMP",
                    "COMMENT ON COLUMN T4_EMP.ENAME IS '氏名'", "INSERT INTO T4_EMP (EMPNO, ENAME, SAL) VALUES (7369, 'SMITH', 800)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TestDb.Exec(True, "DROP VIEW T4_V", "DROP TABLE T4_EMP", "DROP TABLE ZZ_TABLEINFO_")
    End Sub

    ''' <summary>Shows frmMDI as the program starts and logs on in frmTables with its button.</summary>
    Friend Shared Function LogOn() As frmTables
        If Not F.frmMDI.Visible Then F.frmMDI.Show()
        Dim t As frmTables = F.frmTables
        If t.CmdLogOff.Enabled Then t.CmdLogOff.PerformClick()
        t.TxtConn.Text = TestDb.DataSource : t.TxtUser.Text = "SCOTT" : t.TxtPass.Text = "tiger"
        t.CmdLogin.PerformClick()
        Application.DoEvents()
        Return t
    End Function

    Friend Shared Function Items(l As ListBox) As List(Of String)
        Return l.Items.Cast(Of Object).Select(Function(o) o.ToString).ToList()
    End Function

    ''' <summary>Picks a table in the list by name: frmTableInfo loads it (or, with bolDouble, it opens in its own window).</summary>
    Friend Shared Function PickTable(t As frmTables, strName As String, Optional bolDouble As Boolean = False) As frmTableInfo
        Dim i As Integer = Items(t.LstTables).FindIndex(Function(s) basOracleTool.pGetTableName(Split(s, vbTab)(0)) = strName)
        Assert.True(i > -1, strName)
        t.LstTables.SelectedIndex = i
        If Not bolDouble Then Return F.frmTableInfo
        Raise(t.LstTables, "OnDoubleClick", EventArgs.Empty)
        Return Application.OpenForms.OfType(Of frmTableInfo).First(Function(x) CStr(x.Tag) = strName)
    End Function

    ''' <summary>Raises a control's event as the user's click or key would (its protected On... method).</summary>
    Friend Shared Sub Raise(c As Control, strMethod As String, e As EventArgs)
        GetType(Control).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>Text of the SQL window a button or menu of table info opened last.</summary>
    Friend Shared Function LastSql() As String
        Return TestDb.NewestSqlWindow().TxtSQL.Text
    End Function

    Private Shared Sub HistExec(ParamArray sqls() As String)
        Using h As New OracleConnection("Data Source=" & TestDb.DataSource & ";User Id=HIST;Password=hist")
            h.Open()
            For Each s As String In sqls
                Try
                    Using c As New OracleCommand(s, h) : c.ExecuteNonQuery() : End Using
                Catch ex As OracleException
                End Try
            Next
        End Using
    End Sub

    Private Shared Function Row(ti As frmTableInfo, strColumn As String) As Integer
        For i As Integer = 0 To ti.objGrid.RowCount - 1
            If CStr(ti.objGrid(0, i).Value) = strColumn Then Return i
        Next
        Return -1
    End Function

    Private Shared Sub SelectRows(ti As frmTableInfo, ParamArray strColumns() As String)
        ti.objGrid.ClearSelection()
        For Each s As String In strColumns
            ti.objGrid(0, Row(ti, s)).Selected = True
        Next
    End Sub

    <Fact>
    Public Sub StartShowsWindowsAndPcInfo()
        F.frmMDI.Show()
        For Each frm As Form In {F.frmTables, F.frmTableInfo, F.frmOracleInfo, F.frmObject}
            Assert.True(frm.MdiParent Is F.frmMDI, frm.Name)
        Next
        Assert.True(F.frmTables.Visible AndAlso F.frmTableInfo.Visible AndAlso F.frmObject.Visible)
        F.frmMDI.objToolPcInfo.PerformClick()
        Assert.True(F.frmMDI.PanPCInfo.Visible)
        Assert.EndsWith(" MB", F.frmMDI.lblMemory.Text)
        Assert.NotEqual("", F.frmMDI.lblIpAddress.Text)
        Assert.NotEqual("", F.frmMDI.lblOSversion.Text)
        Assert.Contains("日", F.frmMDI.lblTime.Text)
    End Sub

    ''' <summary>Log on with the button, log off with Ctrl+Z; the saved connection list gives the fields back, its user list follows, delete one.</summary>
    <Fact>
    Public Sub LogOnOffAndSavedConnections()
        Dim t As frmTables = LogOn()
        Assert.False(t.CmdLogin.Enabled)
        Assert.Contains(Items(t.LstTables), Function(s) s.StartsWith("T4_EMP ") AndAlso s.EndsWith(vbTab & "TABLE"))
        Raise(t, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.Z))
        Assert.True(t.CmdLogin.Enabled)
        Assert.Empty(t.LstTables.Items)

        basOracleTool.pGetSaveOraUserList(basComm.eGetSave.eSave, TestDb.DataSource, {"HIST   " & vbTab & "OPEN"})
        t.TxtConn.Text = "" : t.TxtUser.Text = "" : t.TxtPass.Text = "" : t.lstDb.SelectedIndex = -1
        t.CmdLoginList.PerformClick()
        t.lstDb.SelectedIndex = Items(t.lstDb).FindIndex(Function(s) s.StartsWith(TestDb.DataSource & vbTab & "SCOTT" & vbTab))
        Assert.Equal({TestDb.DataSource, "SCOTT", "tiger"}, {t.TxtConn.Text, t.TxtUser.Text, t.TxtPass.Text})
        t.LstUser.SelectedIndex = Items(t.LstUser).IndexOf("HIST   " & vbTab & "OPEN")
        Assert.Equal("HIST", t.TxtUser.Text)

        Dim n As Integer = t.lstDb.Items.Count
        t.objMenuDel.PerformClick()
        Assert.Equal(n - 1, t.lstDb.Items.Count)
        t.TxtUser.Text = "SCOTT" : t.TxtPass.Text = "tiger"
        Raise(t, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.Z))
        Assert.False(t.CmdLogin.Enabled)
        Assert.Equal(n, t.lstDb.Items.Count)
    End Sub

    ''' <summary>A new user (settings folder of its own): log on, type SQL, choose HIST as log owner, exit saves the SQL;
    ''' log on again gives it back, the connection keeps one settings folder, and that folder keeps the log owner.</summary>
    <Fact>
    Public Sub SqlTextComesBackAfterExitAndLogOn()
        Dim strConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Dim strDir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", strDir)
        Try
            LogOn()
            TestDb.NewestSqlWindow().TxtSQL.Text = "select 'kept' from dual"
            F.frmTables.TxtLogOwner.Text = "HIST" : F.frmTables.TxtLogOwnerPass.Text = "hist"
            ' Exit as frmMDI runs it, less Application.Exit (that would end the test host's windows): its own save, the Tables
            ' window's exit step, then the SQL windows save and close.
            F.frmMDI.pSaveLogonSetting()
            F.frmTables.pFormClose()
            basOracleTool.pCloseSQLWindowForm()
            Assert.EndsWith("_SCOTT", Assert.Single(IO.Directory.GetDirectories(basOracleTool.pGetPath2Setting(), "*_ORCL_*")))
            Assert.Contains("LogTableOwner:HIST", IO.File.ReadAllText(IO.Path.Combine(basOracleTool.pGetPath2ConnectUser(TestDb.DataSource, "SCOTT"), "veldeVexDbSett.ini")))
            LogOn()
            Assert.Contains("select 'kept' from dual", Application.OpenForms.OfType(Of frmSQL)().Select(Function(x) x.TxtSQL.Text))
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", strConfig)
            IO.Directory.Delete(strDir, True)
        End Try
    End Sub

    ''' <summary>A wrong password: the program's message (ORA- text) and no connection, also through the log-on button; the
    ''' right one connects.</summary>
    <Fact>
    Public Sub WrongPasswordFailsWithMessage()
        Dim t As frmTables = LogOn()
        t.CmdLogOff.PerformClick()
        t.TxtPass.Text = "wrong"
        Assert.Contains("ORA-01017", String.Join("", Answer(AddressOf t.CmdLogin.PerformClick, DialogResult.OK)))
        Assert.Equal(basComm.eRetCode.failed, basOracleTool.pbolOraConn)
        Dim msg As String = ""
        basOracleTool.pOraConn = Nothing
        basOracle.pDataSource = TestDb.DataSource : basOracle.pUser = "SCOTT" : basOracle.pPass = "wrong"
        Assert.Equal(basComm.eRetCode.failed, basOracleTool.pOracleConnect(msg))
        Assert.Contains("ORA-", msg)
        Assert.Null(basOracleTool.pOraConn)
        TestDb.Connect()
    End Sub

    ''' <summary>The filter (始まる/終わる/含む) with views included.</summary>
    <Theory>
    <InlineData(0, "T4_E", "T4_EMP")>
    <InlineData(1, "4_V", "T4_V")>
    <InlineData(2, "4_", "T4_EMP,T4_V")>
    <InlineData(2, "4_X", "")>
    Public Sub FilterRule(intWhere As Integer, strMoji As String, strExpect As String)
        Dim t As frmTables = LogOn()
        t.ChkView.Checked = True
        t.CmbWhere.SelectedIndex = intWhere
        t.CmbWhereMoji.Text = strMoji
        t.CmdRefresh.PerformClick()
        Dim names As String = String.Join(",", Items(t.LstTables).Where(Function(s) s.StartsWith("T4_")).Select(Function(s) Split(s, vbTab)(0).Trim))
        Assert.Equal(strExpect, names)
        t.CmbWhereMoji.Text = "" : t.ChkView.Checked = False
    End Sub

    ''' <summary>The exclusion list, one entry a line (CR LF, or LF as Mono's box gives): a plain name excludes that table, a name
    ''' with % every table containing the rest; kept per connection and user.</summary>
    <Theory>
    <InlineData("T4_EMP" & vbCrLf & "T4_X", "T4_V")>
    <InlineData("T4_EMP" & vbLf & "%4_v", "")>
    <InlineData("T4_E", "T4_EMP,T4_V")>
    <InlineData("%4_v", "T4_EMP")>
    <InlineData("t4_%", "")>
    Public Sub ExclusionRule(strExclusion As String, strExpect As String)
        Dim t As frmTables = LogOn()
        t.ChkView.Checked = True
        t.TxtExclusion.Text = strExclusion
        t.CmdRefresh.PerformClick()
        t.CmdLogOff.PerformClick()
        t.TxtExclusion.Text = ""
        LogOn()
        Dim names As String = String.Join(",", Items(t.LstTables).Where(Function(s) s.StartsWith("T4_")).Select(Function(s) Split(s, vbTab)(0).Trim))
        Assert.Equal(strExclusion.Replace(vbCrLf, vbLf), t.TxtExclusion.Text.Replace(vbCrLf, vbLf))
        Assert.Equal(strExpect, names)
        t.TxtExclusion.Text = "" : t.ChkView.Checked = False
        t.CmdRefresh.PerformClick()
    End Sub

    ''' <summary>Granted tables, find and Ctrl+C.</summary>
    <Fact>
    Public Sub GrantedTablesFindAndCopy()
        HistExec("DROP TABLE T4_H", "CREATE TABLE T4_H (ID NUMBER PRIMARY KEY)", "GRANT SELECT ON T4_H TO SCOTT")
        ' A table of the same name in SCOTT's own schema does not mix into HIST's columns.
        TestDb.Exec(True, "DROP TABLE T4_H")
        TestDb.Exec(False, "CREATE TABLE T4_H (X NUMBER)")
        Dim t As frmTables = LogOn()
        t.ChkGrants.Checked = True
        t.CmdRefresh.PerformClick()
        t.ChkGrants.Checked = False
        Assert.Contains(Items(t.LstTables), Function(s) s.StartsWith("HIST.T4_H ") AndAlso s.EndsWith(vbTab & "TABLE"))
        Dim ti As frmTableInfo = PickTable(t, "HIST.T4_H")
        HistExec("DROP TABLE T4_H")
        TestDb.Exec(False, "DROP TABLE T4_H")
        Assert.Equal(1, ti.objGrid.RowCount)
        Assert.Equal("ID", ti.objGrid(0, 0).Value)
        Assert.Equal("○", ti.objGrid(1, 0).Value)
        Assert.Contains(Items(t.LstTables), Function(s) s.StartsWith(" T4_EMP "))

        t.TxtFind.Text = "t4_em"
        t.CmdFind.PerformClick()
        Assert.StartsWith(" T4_EMP ", t.LstTables.SelectedItem.ToString)
        t.ActiveControl = t.LstTables
        Raise(t, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.C))
        Assert.Equal("T4_EMP", Clipboard.GetText())
    End Sub

    ''' <summary>Table info: key mark, type, length, null, default and comment of each column (the key mark needs a constraint's index).</summary>
    <Theory>
    <InlineData("EMPNO", "○|number|4,0|×||")>
    <InlineData("ENAME", "|varchar2|10|×|'x'|氏名")>
    <InlineData("HIRED", "|date|7|○||")>
    <InlineData("QTY", "|number||○||")>
    <InlineData("CD", "○|char|3|○||")>
    Public Sub ColumnInfoRule(strColumn As String, strExpect As String)
        Dim ti As frmTableInfo = PickTable(LogOn(), "T4_EMP")
        Dim r As Integer = Row(ti, strColumn)
        Assert.Equal(strExpect, String.Join("|", Enumerable.Range(1, 6).Select(Function(c) CStr(ti.objGrid(c, r).Value))))
    End Sub

    ''' <summary>Table info: statistics, indexes (a click marks their columns), sample data, count rows, a view's text
    ''' and after it a table's column grid again, a table in its own window.</summary>
    <Fact>
    Public Sub TableInfoShowsTableAndView()
        TestDb.Exec(False, "ANALYZE TABLE T4_EMP COMPUTE STATISTICS")
        Dim t As frmTables = LogOn()
        Dim ti As frmTableInfo = PickTable(t, "T4_EMP")
        Assert.Equal("1", ti.TxtRowNum.Text)
        Assert.NotEqual("", ti.TxtTableSpace.Text)
        Dim idx As List(Of String) = Items(ti.lstIndex)
        Assert.Contains(idx, Function(s) s.StartsWith("T4_EMP_IX") AndAlso s.EndsWith(vbTab & "ENAME" & vbTab & "SAL") AndAlso s.Contains("NONUNIQUE"))
        ti.lstIndex.SelectedIndex = idx.FindIndex(Function(s) s.StartsWith("T4_EMP_IX"))
        Raise(ti.lstIndex, "OnClick", EventArgs.Empty)
        Assert.Equal(Drawing.Color.Yellow, ti.objGrid(1, Row(ti, "SAL")).Style.BackColor)
        Assert.Equal(Drawing.Color.White, ti.objGrid(1, Row(ti, "EMPNO")).Style.BackColor)

        TestDb.Exec(False, "INSERT INTO T4_EMP (EMPNO, ENAME) VALUES (7499, 'ALLEN')")
        ti.CmdGetRow.PerformClick()
        Assert.Equal("2", ti.TxtRowNum.Text)
        ti.ChkData.Checked = True
        Try
            ti.CmdRefresh.PerformClick()
            Assert.Equal(2, ti.objGridData.Rows.Cast(Of DataGridViewRow).Count(Function(x) Not x.IsNewRow))
        Finally
            ti.ChkData.Checked = False
        End Try

        t.ChkView.Checked = True
        t.CmdRefresh.PerformClick()
        t.ChkView.Checked = False
        ti = PickTable(t, "T4_V")
        Assert.Equal("VIEW", ti.lblObject.Text)
        Assert.Matches("(?is)select.*empno.*from.*t4_emp", ti.TxtSQL.Text)
        Assert.True(PickTable(t, "T4_EMP").objGrid.Visible)

        Dim sub1 As frmTableInfo = PickTable(t, "T4_EMP", True)
        Assert.NotSame(F.frmTableInfo, sub1)
        Assert.Equal(6, sub1.objGrid.RowCount)
        sub1.Close()

        ' The connection is lost and cannot be made again: the window stays usable.
        basOracleTool.pOraConn = Nothing : basOracle.pPass = "wrong"
        Assert.False(ti.pORAGetTableName2ColumnInfo("T4_EMP"))
        Assert.True(ti.CmdRefresh.Enabled)
        Assert.Equal(Cursors.Default, Cursor.Current)
    End Sub

    ''' <summary>The SQL windows table info opens and the VB code it puts on the clipboard.</summary>
    <Fact>
    Public Sub SqlFromTable()
        Dim ti As frmTableInfo = PickTable(LogOn(), "T4_EMP")
        Dim cols As String = "Select " & vbCrLf & " EMPNO,ENAME,SAL,HIRED" & vbCrLf & ",QTY,CD" & vbCrLf & " From T4_EMP"
        ti.CmdSQL.PerformClick()
        Assert.Equal(cols, LastSql())
        ti.CmdSQLWhere.PerformClick()
        Assert.Equal(cols & vbCrLf & "Where EMPNO = number" & vbCrLf & " And CD = char", LastSql())
        SelectRows(ti, "ENAME", "HIRED")
        ti.CmdSQLWhereSelect.PerformClick()
        Assert.Equal(cols & vbCrLf & "Where ENAME = varchar2" & vbCrLf & " And HIRED = date", LastSql())
        ti.CmdSQLSelection.PerformClick()
        Assert.Matches("^Select \r\n(ENAME,HIRED|HIRED,ENAME)\r\n From T4_EMP$", LastSql())
        ti.objPopUpAlterTableAdd.PerformClick()
        Assert.Contains("ENAME varchar2(10) DEFAULT 'x' NOT NULL " & vbCrLf, LastSql())
        Assert.Contains("HIRED date" & vbCrLf, LastSql())
        Assert.Contains("Comment on column T4_EMP.ENAME is  '氏名';", LastSql())
        ti.objPopUpAlterTableDrop.PerformClick()
        Assert.Matches("^ALTER TABLE T4_EMP DROP\(\r\n\t(ENAME|HIRED)\r\n\t,(ENAME|HIRED)\r\n\)\r\n;", LastSql())
        ti.objPopUpAlterTableModify.PerformClick()
        Assert.StartsWith("ALTER TABLE T4_EMP  MODIFY(", LastSql())
        ti.CmdFindColumn.PerformClick()
        Assert.Matches("column_name IN  \('(ENAME|HIRED)' ,'(ENAME|HIRED)' \)", LastSql())
        ti.objGrid.CurrentCell = ti.objGrid(0, Row(ti, "SAL"))
        ti.objMenuPopUpGroup.PerformClick()
        Assert.Equal("Select " & vbCrLf & "SAL" & vbCrLf & " From T4_EMP" & vbCrLf & " Group by SAL" & vbCrLf & " Order by SAL", LastSql())
        ti.CmdTableInfo.PerformClick()
        Assert.Equal("ANALYZE TABLE T4_EMP COMPUTE STATISTICS;", LastSql())

        SelectRows(ti, "EMPNO", "ENAME")
        ti.objPopUpVBSelect.PerformClick()
        Assert.Matches("^Sql = ""Select ""\r\nSql &= ""(EMPNO,ENAME|ENAME,EMPNO)""\r\nSql &= "" From T4_EMP""$", Clipboard.GetText())
        ti.objPopUpVBUpdate.PerformClick()
        Assert.Contains("Sql &= "" ENAME = 'varchar2'""" & vbCrLf & "Sql &= "" Where EMPNO = number""", Clipboard.GetText())
        ti.objPopUpVBInSert.PerformClick()
        Assert.All(Split(Clipboard.GetText().TrimEnd(), vbCrLf), Sub(s) Assert.Matches("^Sql &?= ""[^""]*""(\t'\w+)?$", s))

        ' Sorted by name, the grid rows are no longer in load order: the selection still names its own columns.
        ti.objGrid.Sort(ti.objGrid.Columns(0), ComponentModel.ListSortDirection.Descending)
        SelectRows(ti, "ENAME", "HIRED")
        ti.CmdSQLWhereSelect.PerformClick()
        Assert.Equal(cols & vbCrLf & "Where ENAME = varchar2" & vbCrLf & " And HIRED = date", LastSql())
    End Sub

    ''' <summary>Table and column comments written from table info come back after a refresh; the logical name goes to ZZ_TABLEINFO_, the list and kanri_table.txt.</summary>
    <Fact>
    Public Sub CommentsAndLogicalName()
        Dim t As frmTables = LogOn()
        Dim ti As frmTableInfo = PickTable(t, "T4_EMP")
        ti.TxtComment.Text = "社員表"
        ti.CmdUpDateCommect.PerformClick()
        ti.CmdEditColumnComment.PerformClick()
        ti.objGrid.CurrentCell = ti.objGrid(6, Row(ti, "SAL"))
        Clipboard.SetText("給与" & vbCrLf & "入社日")
        ti.CmdPasteColumn.PerformClick()
        ti.CmdUpDateCommect.PerformClick()
        Assert.False(ti.lblEditColumnMode.Visible)
        ti.CmdRefresh.PerformClick()
        Assert.Equal("社員表", ti.TxtComment.Text)
        Assert.Equal({"氏名", "給与", "入社日"}, {"ENAME", "SAL", "HIRED"}.Select(Function(c) CStr(ti.objGrid(6, Row(ti, c)).Value)))

        TestDb.Exec(False, "CREATE TABLE ZZ_TABLEINFO_ (table_name VARCHAR2(100) NOT NULL, jpn_name VARCHAR2(200), table_comment VARCHAR2(1000)," &
                    " date_create DATE DEFAULT SYSDATE, date_update DATE DEFAULT SYSDATE, CONSTRAINT PK_ZZ_TABLEINFO_ PRIMARY KEY (table_name))")
        Try
            t = LogOn()
            Assert.True(t.CmdSaveTableInfo.Visible)
            ti = PickTable(t, "T4_EMP")
            Assert.True(ti.TxtJPNName.Visible)
            ti.TxtJPNName.Text = "社員"
            ti.CmdUpdateJPN.PerformClick()
            t.CmdRefresh.PerformClick()
            Assert.Contains(Items(t.LstTables), Function(s) s.StartsWith("T4_EMP @ 社員 "))
            Dim strFile As String = basFile.pAdd_PathFileNet(basOracleTool.pGetPath2ConnectUser(TestDb.DataSource, "SCOTT"), "kanri_table.txt")
            Assert.Contains(IO.File.ReadAllLines(strFile, Text.Encoding.GetEncoding("Shift-JIS")), Function(s) s.StartsWith("T4_EMP" & vbTab & "社員" & vbTab))
        Finally
            TestDb.Exec(True, "DROP TABLE ZZ_TABLEINFO_")
            t.CmdLogOff.PerformClick()
        End Try
    End Sub

    ''' <summary>DDL of a table in frmDDL, copied.</summary>
    <Fact>
    Public Sub DdlShowsAndCopies()
        Dim ti As frmTableInfo = PickTable(LogOn(), "T4_EMP")
        ti.CmdDDL.PerformClick()
        Assert.True(F.frmDDL.Visible)
        Assert.Contains("CREATE TABLE ""SCOTT"".""T4_EMP""", F.frmDDL.TxtSQL.Text)
        F.frmDDL.CmdCopyDDL.PerformClick()
        Assert.Equal(F.frmDDL.TxtSQL.Text, Clipboard.GetText())
    End Sub

End Class
