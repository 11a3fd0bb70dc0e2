''' <summary>Job 17, table log management (frmAddField): log columns, update triggers, history tables and triggers.</summary>
Public Class TableLogJobsTests

    ''' <summary>
    ''' The thirteen log columns in order: six MK, six UP, then CREATE_RECORD_MODE. Tests take the
    ''' first 6, 11, 12 or all of them.
    ''' </summary>
    Private Shared ReadOnly LogCols() As String = {basOracle.pFD_TRG_MKYMD, basOracle.pFD_TRG_MKCOMPUTER, basOracle.pFD_TRG_MKIP,
        basOracle.pFD_TRG_MKOSUSER, basOracle.pFD_TRG_MKORAUSER, basOracle.pFD_TRG_MKMODULE, basOracle.pFD_TRG_UPYMD,
        basOracle.pFD_TRG_UPCOMPUTER, basOracle.pFD_TRG_UPIP, basOracle.pFD_TRG_UPOSUSER, basOracle.pFD_TRG_UPORAUSER,
        basOracle.pFD_TRG_UPMODULE, basOracle.pFD_CREATE_RECORD_MODE}

    ''' <summary>Makes the table afresh and opens the form as after logging on as SCOTT with this history owner.</summary>
    Private Shared Function Open(owner As String, pass As String, table As String, columns As String) As frmAddField
        TestDb.Connect()
        ' Drops the history trigger, the LOG_ table in the own and HIST schemas, and the table
        ' itself, so each test starts without them.
        TestDb.Exec(True, "DROP TRIGGER TRG_HIS_" & table, "DROP TABLE LOG_" & table, "DROP TABLE HIST.LOG_" & table, "DROP TABLE " & table)
        TestDb.Exec(False, "CREATE TABLE " & table & " (" & columns & ")")
        ' User, log owner and password are set on the tables form's default instance, which stands
        ' for the logon here.
        Dim t As frmTables = veldeVex.My.MyProject.Forms.frmTables
        t.TxtUser.Text = "SCOTT" : t.TxtLogOwner.Text = owner : t.TxtLogOwnerPass.Text = pass
        Dim f As New frmAddField
        f.Show()
        Return f
    End Function

    ''' <summary>Moves a listed table to the right-hand list, as a user selects it and presses "&gt;".</summary>
    Private Shared Sub Pick(f As frmAddField, table As String)
        ' Fails at once if the last get button did not list the table.
        Assert.Contains(table, f.LstTables.Items.Cast(Of String))
        f.LstTables.SelectedItem = table
        f.CmdAdd1.PerformClick()
    End Sub

    ''' <summary>Clicks a button whose handler shows a message box, and closes the box as a user presses OK.</summary>
    Private Shared Sub ClickThroughMsgBox(b As Button)
        Answer(AddressOf b.PerformClick, DialogResult.OK)
    End Sub

    Private Shared Function Log(f As frmAddField) As String
        ' Joined with LF so the Matches patterns can use \n.
        Return String.Join(vbLf, f.LstLog.Items.Cast(Of String))
    End Function

    Private Shared Function Count(sql As String) As Integer
        Return CInt(TestDb.Scalar(sql))
    End Function

    <Fact>
    Public Sub LogColumnsAreAddedThenRemoved()
        Dim f = Open("SCOTT", "tiger", "T9_LC", "ID NUMBER(5)")
        f.CmdGetTable.PerformClick()
        Pick(f, "T9_LC")
        f.CmdCreate.PerformClick()
        Assert.Contains("○:正常終了しました.T9_LC", Log(f))
        ' ID plus the thirteen log columns makes 14.
        Assert.Equal(14, Count("SELECT COUNT(*) FROM USER_TAB_COLUMNS WHERE TABLE_NAME = 'T9_LC'"))

        f.CmdGetTableFd.PerformClick()
        Pick(f, "T9_LC")
        f.CmdFieldDel.PerformClick()
        Assert.Contains("○:正常終了しました.T9_LC", Log(f))
        ' Removing the log columns leaves only ID.
        Assert.Equal(1, Count("SELECT COUNT(*) FROM USER_TAB_COLUMNS WHERE TABLE_NAME = 'T9_LC'"))
        f.Close()
        TestDb.Exec(True, "DROP TABLE T9_LC")
    End Sub

    <Fact>
    Public Sub UpdateTriggerIsCreatedThenDeleted()
        Dim f = Open("SCOTT", "tiger", "T9_UT", "ID NUMBER(5)")
        ' The log columns are added directly first because the trigger sets them.
        Assert.Equal(basComm.eRetCode.ok, basOracleODP.pODPCreateTableName2LogField(basOracleTool.pOraConn, "", "T9_UT", ""))
        f.CmdGetTableTrigger.PerformClick()
        Pick(f, "T9_UT")
        f.CmdTriggerCreate.PerformClick()
        Assert.Contains("○:正常終了しました.T9_UT", Log(f))
        Assert.Equal("INSERT OR UPDATE", TestDb.Scalar("SELECT TRIGGERING_EVENT FROM USER_TRIGGERS WHERE TRIGGER_NAME = 'TRG_T9_UT_UPD' AND TABLE_NAME = 'T9_UT'"))
        Dim ddl As String = TestDb.Scalar("SELECT DBMS_METADATA.GET_DDL('TRIGGER', 'TRG_T9_UT_UPD') FROM DUAL")
        ' The trigger sets the MK date only when inserting, and the UP date on every insert or
        ' update.
        Assert.Matches("IF INSERTING THEN\s+:NEW.TRG_MKYMD := SYSDATE;(.|\n)*END IF;\s+:NEW.TRG_UPYMD := SYSDATE;", ddl)

        f.CmdGetTableTriggerOK.PerformClick()
        Pick(f, "T9_UT")
        f.CmdTriggerDel.PerformClick()
        Assert.Equal(0, Count("SELECT COUNT(*) FROM USER_TRIGGERS WHERE TRIGGER_NAME = 'TRG_T9_UT_UPD'"))
        ' Deleting it again fails with the database's message under the × line.
        f.LstCreate.Items.Add("T9_UT")
        f.CmdTriggerDel.PerformClick()
        ' The failure line is followed by a tab and the database's ORA- code.
        Assert.Matches("×:作成失敗しました.T9_UT\n\tORA-\d{5}: ", Log(f))
        f.Close()
        TestDb.Exec(True, "DROP TABLE T9_UT")
    End Sub

    <Theory>
    <InlineData("", "")>
    <InlineData("HIST", "hist")>
    Public Sub HistoryTableIsCreatedInTheOwnersSchemaAndItsDropShown(owner As String, pass As String)
        Dim f = Open(owner, pass, "T9_HT", "ID NUMBER(5)")
        f.CmdGetHisTablesNO.PerformClick()
        Pick(f, "T9_HT")
        ClickThroughMsgBox(f.CmdCreateHisTable)
        Assert.Contains("○:正常終了しました.T9_HT", Log(f))
        Assert.Equal(owner <> "", Log(f).Contains("○:権限付与正常終了しました.LOG_T9_HT"))
        Assert.Equal(If(owner = "", 0, 4), Count("SELECT COUNT(*) FROM ALL_TAB_PRIVS WHERE TABLE_NAME = 'LOG_T9_HT' AND GRANTEE = 'SCOTT'"))
        ' ID plus the thirteen log columns makes 14.
        Assert.Equal(14, Count("SELECT COUNT(*) FROM ALL_TAB_COLUMNS WHERE OWNER = '" & If(owner = "", "SCOTT", owner) & "' AND TABLE_NAME = 'LOG_T9_HT'"))
        ' The history table itself is not offered as a table that lacks one.
        f.CmdGetHisTablesNO.PerformClick()
        Assert.DoesNotContain("LOG_T9_HT", f.LstTables.Items.Cast(Of String))

        f.CmdGetHisTablesOK.PerformClick()
        Pick(f, "T9_HT")
        f.CmdDropHisTable.PerformClick()
        Dim drop As String = If(owner = "", "", owner & ".") & "LOG_T9_HT"
        ' The drop is not run. Its statement is put into a new SQL window, owner-qualified when
        ' there is an owner, and the test drops the table itself.
        Assert.Contains("DROP TABLE " & drop & ";", TestDb.NewestSqlWindow().TxtSQL.Text)
        f.Close()
        TestDb.Exec(False, "DROP TABLE " & drop)
        TestDb.Exec(True, "DROP TABLE T9_HT")
    End Sub

    <Fact>
    Public Sub HistoryTriggerIsCreatedAndUserErrorsOpened()
        Dim f = Open("SCOTT", "tiger", "T9_HG", "ID NUMBER(5), NAME VARCHAR2(10)")
        f.CmdGetHisTriggerNO.PerformClick()
        Pick(f, "T9_HG")
        ' A listed table dropped meanwhile is logged as failed, not as made.
        f.LstCreate.Items.Add("T9_HX")
        f.CmdCreateHisTrigger.PerformClick()
        ' The \t\S part requires error text after the tab on the failure line.
        Assert.Matches("T9_HG を作成ました.\n×:作成失敗しました.T9_HX\n\t\S", Log(f))
        ' After creating, the form opens a SQL window querying USER_ERRORS.
        Assert.Contains("Select * From USER_ERRORS", TestDb.NewestSqlWindow().TxtSQL.Text)
        Assert.Equal("INSERT OR UPDATE OR DELETE", TestDb.Scalar("SELECT TRIGGERING_EVENT FROM USER_TRIGGERS WHERE TRIGGER_NAME = 'TRG_HIS_T9_HG' AND TABLE_NAME = 'T9_HG'"))
        Dim ddl As String = TestDb.Scalar("SELECT DBMS_METADATA.GET_DDL('TRIGGER', 'TRG_HIS_T9_HG') FROM DUAL")
        Assert.Contains("INSERT INTO SCOTT.LOG_T9_HG (ID,NAME," & String.Join(",", LogCols.Take(6)) & ",CREATE_RECORD_MODE)" & vbLf &
                        "VALUES (:OLD.ID,:OLD.NAME,SYSDATE,", ddl)
        Assert.Contains(",'D');", ddl) : Assert.Contains(",'I');", ddl) : Assert.Contains(",'U');", ddl)
        f.CmdGetHisTriggerNO.PerformClick()
        ' Once the table has a trigger, the NO list no longer offers it.
        Assert.DoesNotContain("T9_HG", f.LstTables.Items.Cast(Of String))
        f.Close()
        TestDb.Exec(True, "DROP TRIGGER TRG_HIS_T9_HG", "DROP TABLE T9_HG")
    End Sub

    ''' <summary>History triggers made for two tables: 定義済一覧取得 lists those two.</summary>
    <Fact>
    Public Sub HistoryTriggerDefinedListShowsTheTablesWithOne()
        ' The second table is made here because Open makes only one.
        TestDb.Exec(True, "DROP TRIGGER TRG_HIS_T9_H2", "DROP TABLE T9_H2")
        TestDb.Exec(False, "CREATE TABLE T9_H2 (ID NUMBER(5))")
        Dim f = Open("HIST", "hist", "T9_H1", "ID NUMBER(5)")
        f.CmdGetHisTriggerNO.PerformClick()
        Pick(f, "T9_H1") : Pick(f, "T9_H2")
        f.CmdCreateHisTrigger.PerformClick()
        f.CmdGetHisTriggerOK.PerformClick()
        Assert.Equal({"T9_H1", "T9_H2"}, f.LstTables.Items.Cast(Of String))
        f.Close()
        TestDb.Exec(True, "DROP TRIGGER TRG_HIS_T9_H1", "DROP TRIGGER TRG_HIS_T9_H2", "DROP TABLE T9_H1", "DROP TABLE T9_H2")
    End Sub

    ''' <summary>A table counts as complete with all twelve TRG_ columns (CREATE_RECORD_MODE is not needed); any one lists it as defined.</summary>
    <Theory>
    <InlineData(0, True, False)>
    <InlineData(11, True, True)>
    <InlineData(12, False, True)>
    Public Sub TablesLackingAnyOfTheTwelveLogColumnsAreUndefined(present As Integer, undefined As Boolean, defined As Boolean)
        ' Builds ID plus the first present log columns, each as VARCHAR2(10).
        Dim f = Open("SCOTT", "tiger", "T9_CP", String.Join(", ", {"ID NUMBER(5)"}.Concat(LogCols.Take(present).Select(Function(c) c & " VARCHAR2(10)"))))
        f.CmdGetTable.PerformClick()
        Assert.Equal(undefined, f.LstTables.Items.Contains("T9_CP"))
        f.CmdGetTableFd.PerformClick()
        Assert.Equal(defined, f.LstTables.Items.Contains("T9_CP"))
        f.Close()
        TestDb.Exec(True, "DROP TABLE T9_CP")
    End Sub

    ''' <summary>LOG_ table: each column with its type and length but nullable, then the thirteen log columns.</summary>
    <Fact>
    Public Sub LogTableCopiesTheColumnsNullableThenAddsTheLogColumns()
        Dim f = Open("", "", "T9_HC", "ID NUMBER(5) NOT NULL PRIMARY KEY, AMT NUMBER(7,2), QTY NUMBER, NAME VARCHAR2(20) NOT NULL, CODE CHAR(3), DAY DATE")
        f.CmdGetHisTablesNO.PerformClick()
        Pick(f, "T9_HC")
        f.CmdCreateHisTable.PerformClick()
        ' Filled by the call below.
        Dim fd() As basOracle.pinfFd = Nothing
        basOracleODP.pODPGetTableName2ColumnInfo(basOracleTool.pOraConn, "", "LOG_T9_HC", fd, "")
        ' Copied columns keep their type and size, but every one is nullable, even NOT NULL ones.
        ' QTY with no precision reads as 38,0 and DATE as 7. Of the log columns, indexes 0 and 6
        ' are DATE, 12 is VARCHAR2(1), and the rest are VARCHAR2(100).
        Assert.Equal({"ID NUMBER 5,0 True", "AMT NUMBER 7,2 True", "QTY NUMBER 38,0 True", "NAME VARCHAR2 20,0 True", "CODE CHAR 3,0 True",
                      "DAY DATE 7,0 True"}.Concat(LogCols.Select(Function(c, i) c & If(i = 12, " VARCHAR2 1,0", If(i Mod 6 = 0, " DATE 7,0", " VARCHAR2 100,0")) & " True")),
                     fd.Select(Function(x) x.FieldName & " " & x.Type & " " & x.LenAll & "," & x.LenDecimal & " " & x.NullIs))
        f.Close()
        TestDb.Exec(True, "DROP TABLE LOG_T9_HC", "DROP TABLE T9_HC")
    End Sub

    <Fact>
    Public Sub FindMoveAndClear()
        Dim f As New frmAddField
        f.Show()
        f.LstTables.Items.AddRange({"T9_A1", "T9_B1", "T9_B2", "T9_C1"})
        ' The lower-case b finds T9_B1, and a second click goes on to T9_B2.
        f.TxtFind.Text = "b"
        f.CmdFind.PerformClick() : Assert.Equal("T9_B1", f.LstTables.SelectedItem)
        f.CmdFind.PerformClick() : Assert.Equal("T9_B2", f.LstTables.SelectedItem)
        f.TxtFind.Text = "1"
        ' With the new text 1 the search lands on A1, not on C1 after B2.
        f.CmdFind.PerformClick() : Assert.Equal("T9_A1", f.LstTables.SelectedItem)
        ' Add1 moves A1 and AddAll the rest, so the right-hand list keeps the original order.
        f.CmdAdd1.PerformClick()
        f.CmdAddAll.PerformClick()
        Assert.Equal({"T9_A1", "T9_B1", "T9_B2", "T9_C1"}, f.LstCreate.Items.Cast(Of String))
        ' Del1 moves the selected table back to the left-hand list.
        f.LstCreate.SelectedItem = "T9_C1" : f.CmdDel1.PerformClick()
        Assert.Equal({"T9_C1"}, f.LstTables.Items.Cast(Of String))
        f.CmdClear.PerformClick()
        Assert.Empty(f.LstTables.Items) : Assert.Empty(f.LstCreate.Items)
        f.Close()
    End Sub

    <Fact>
    Public Sub SysdbaIsRefused()
        Dim f = Open("SCOTT", "tiger", "T9_SD", "ID NUMBER(5)")
        ' With the SYSDBA flag set, the get button shows a message and lists nothing. Finally
        ' resets this shared flag for the other tests.
        basOracle.pSysDba = True
        Try
            ClickThroughMsgBox(f.CmdGetTable)
            Assert.Empty(f.LstTables.Items)
        Finally
            basOracle.pSysDba = False
        End Try
        f.Close()
        TestDb.Exec(True, "DROP TABLE T9_SD")
    End Sub

End Class
