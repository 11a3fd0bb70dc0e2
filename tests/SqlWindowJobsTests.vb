Imports System.Reflection
Imports System.Text

''' <summary>Jobs 8 (SQL window exports), 9, 10, 11 and 12: the SQL window, its history, bookmarks and the memo, through the forms' own handlers.</summary>
Public Class SqlWindowJobsTests

    ''' <summary>
    ''' Gives the project's default form instances. The history, bookmark, MDI and memo windows
    ''' driven here are therefore the same instances those forms' handlers reach through the same
    ''' property.
    ''' </summary>
    Private Shared ReadOnly Property Frm As veldeVex.My.MyProject.MyForms = veldeVex.My.MyProject.Forms
    ''' <summary>
    ''' Saved SQL files and the CSV exports are read in this code page, so the non-ASCII name
    ''' checked in the export test reads back as written.
    ''' </summary>
    Private Shared ReadOnly SJis As Encoding = Encoding.GetEncoding("Shift-JIS")


    ''' <summary>A SQL window as the program opens one (the SQL button), logged on as SCOTT.</summary>
    Private Shared Function OpenWindow(sql As String) As frmSQL
        ' Connects and sets the connection flag to ok before the window opens, as a log-on would
        ' leave them.
        TestDb.Connect()
        basOracleTool.pbolOraConn = basComm.eRetCode.ok
        Dim f As frmSQL = basOracleTool.pOpenSQLWindows(sql, New Form, "", True)
        ' Every window starts with 0 in the row limit box; the first select test puts in 2 to
        ' check the cut-off.
        f.TxtMaxNum.Text = "0"
        ' Lets pending window messages run so the new form has finished loading before the test
        ' drives it.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Puts the text in and clicks Execute, the path a user's click takes, so the window's own
    ''' checks (select-only tick, splitting, history) all apply.
    ''' </summary>
    Private Shared Sub Run(f As frmSQL, sql As String)
        f.TxtSQL.Text = sql
        f.CmdExecute.PerformClick()
    End Sub

    Private Shared Sub Invoke(target As Object, handler As String)
        ' Calls a form's handler by name with the form as sender and empty event args, for
        ' double-click handlers that have no PerformClick. Public and non-public instance methods
        ' are both searched.
        target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, {target, EventArgs.Empty})
    End Sub

    Private Shared Sub MakeTable()
        ' Drops any table left behind (like every cleanup drop here it passes True), then rebuilds
        ' three rows: ID 1 ann with a hire date, 2 bob and 3 cy without one.
        TestDb.Exec(True, "drop table T5_EMP")
        TestDb.Exec(False, "create table T5_EMP (ID number(5) primary key, NAME varchar2(20), HIRED date)",
                    "insert into T5_EMP values (1, 'ann', sysdate)", "insert into T5_EMP values (2, 'bob', null)",
                    "insert into T5_EMP values (3, 'cy', null)")
    End Sub

    <Fact>
    Public Sub SelectShowsRowsUpToTheLimitWithFieldsCountAndTimeAndAnErrorInTheBox()
        MakeTable()
        Dim f As frmSQL = OpenWindow("")
        ' A new window opens with the select-only box ticked.
        Assert.True(f.ChkSelect.Checked)
        f.TxtMaxNum.Text = "2"
        Run(f, "select * from T5_EMP order by ID")
        ' The table has three rows, but the limit of 2 stops the grid at two.
        Assert.Equal(2, f.objGrid.RowCount)
        Assert.Equal("ann", f.objGrid(1, 0).Value)
        ' The field grid objGridF lists one column name per row, in the order of the select.
        Assert.Equal({"ID", "NAME", "HIRED"}, Enumerable.Range(0, 3).Select(Function(i) CStr(f.objGridF(0, i).Value)))
        ' The status count shows the rows loaded (2), not the rows in the table.
        Assert.Equal("2", f.objlblStatusNum.Text)
        Assert.NotEqual("", f.objlblStatusTime.Text)
        Assert.False(f.TxtSQLErr.Visible)

        ' An unknown column makes the database refuse the statement. Its ORA- text then shows in
        ' the error box, which stayed hidden for the good select.
        Run(f, "select NOSUCH from T5_EMP")
        Assert.True(f.TxtSQLErr.Visible)
        Assert.Contains("ORA-", f.TxtSQLErr.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub DdlIsRefusedWhileSelectIsTickedAndRunsSplitOnSemicolonsWithItsLogOnceUnticked()
        TestDb.Exec(True, "drop table T5_DDL")
        Dim f As frmSQL = OpenWindow("")
        ' Two statements ended by semicolons; the same batch is run twice below.
        Dim batch As String = "create table T5_DDL (A number(3));" & vbLf & "insert into T5_DDL values (7);"
        ' While the box is ticked the whole batch is refused with one message box and nothing
        ' runs, as the count of 0 tables shows.
        Dim msgs = Answer(Sub() Run(f, batch), DialogResult.OK)
        Assert.Equal({"Select文以外は、実行できません."}, msgs)
        Assert.Equal(0L, CLng(TestDb.Scalar("select count(*) from user_tables where table_name = 'T5_DDL'")))

        ' Unticked, each statement runs in turn. The log numbers them from 001, and the insert
        ' adds its row count in brackets.
        f.ChkSelect.Checked = False
        Run(f, batch)
        Assert.Contains("■001 のSQL文、正常終了しました.", f.TxtSQLErr.Text)
        Assert.Contains("■002 のSQL文、正常終了しました.( 1件)", f.TxtSQLErr.Text)
        Assert.Equal(7L, CLng(TestDb.Scalar("select A from T5_DDL")))
        ' The tick is back on after the batch, so every non-select run needs it cleared again.
        Assert.True(f.ChkSelect.Checked)
        TestDb.Exec(True, "drop table T5_DDL")
        f.Close()
    End Sub

    <Fact>
    Public Sub BatchWithAWrappedLineRunsEveryStatementAndASelectedOneAlone()
        TestDb.Exec(True, "drop table T5_DDL")
        Dim f As frmSQL = OpenWindow("")
        f.ChkSelect.Checked = False
        ' Under Mono the long line wraps right after an "into ": its selection has no SelectionFont (colouring stopped there).
        Dim batch As String = "create table T5_DDL (A number(3), B varchar2(9));" & vbLf & String.Concat(Enumerable.Range(1, 4).Select(Function(i) "insert into T5_DDL values (" & i & ", 'a'); "))
        Run(f, batch)
        Assert.Contains("■005 のSQL文、正常終了しました.( 1件)", f.TxtSQLErr.Text)
        Assert.Equal(4L, CLng(TestDb.Scalar("select count(*) from T5_DDL")))
        ' The last into on the wrapped line is still red, so keyword colouring reached the end of
        ' the text.
        f.TxtSQL.Select(f.TxtSQL.Text.LastIndexOf("into"), 4)
        Assert.Equal(Drawing.Color.Red.ToArgb, f.TxtSQL.SelectionColor.ToArgb)

        f.TxtSQL.Text = batch
        ' 36 characters from the first insert cover exactly "insert into T5_DDL values (1, 'a');
        ' ". Only that statement runs, and the count goes from 4 to 5.
        f.TxtSQL.Select(batch.IndexOf("insert"), 36)
        ' Cleared again because the previous run ticked the box back on.
        f.ChkSelect.Checked = False
        f.CmdExecute.PerformClick()
        Assert.Equal(5L, CLng(TestDb.Scalar("select count(*) from T5_DDL")))
        TestDb.Exec(True, "drop table T5_DDL")
        f.Close()
    End Sub

    ''' <summary>
    ''' Answering No leaves all 3 rows and Yes empties the table. The third row puts a comment
    ''' statement before the truncate to show the question is still asked inside a batch. Each case
    ''' raises exactly one message box.
    ''' </summary>
    <Theory>
    <InlineData(CInt(DialogResult.No), 3L, "")>
    <InlineData(CInt(DialogResult.Yes), 0L, "")>
    <InlineData(CInt(DialogResult.No), 3L, "comment on table T5_EMP is 'staff';" & vbLf)>
    Public Sub TruncateAsksFirst(answer As Integer, rowsLeft As Long, strBefore As String)
        MakeTable()
        Dim f As frmSQL = OpenWindow("")
        f.ChkSelect.Checked = False
        Dim msgs = TestDb.Answer(Sub() Run(f, strBefore & "truncate table T5_EMP"), CType(answer, DialogResult))
        Assert.Single(msgs)
        Assert.Equal(rowsLeft, CLng(TestDb.Scalar("select count(*) from T5_EMP")))
        f.Close()
    End Sub

    <Fact>
    Public Sub ExplainPlanShowsThePlanRows()
        MakeTable()
        Dim f As frmSQL = OpenWindow("")
        ' With EXPLAIN ticked the grid shows the plan, one PLAN_TABLE_OUTPUT column with lines
        ' naming the table, instead of the table's rows.
        f.ChkEXPLAIN.Checked = True
        Run(f, "select * from T5_EMP")
        ' The error box text is passed as the assert message, so a failure shows what the database
        ' said.
        Assert.False(f.TxtSQLErr.Visible, f.TxtSQLErr.Text)
        Assert.Equal("PLAN_TABLE_OUTPUT", f.objGrid.Columns(0).HeaderText)
        Assert.Contains(Enumerable.Range(0, f.objGrid.RowCount).Select(Function(i) CStr(f.objGrid(0, i).Value)), Function(s) s.ToUpper.Contains("T5_EMP"))
        f.Close()
    End Sub

    <Fact>
    Public Sub EditedAndDeletedRowsAreWrittenBack()
        MakeTable()
        ' The update setting must be on; with it, a plain select of one table shows the update
        ' button.
        basOracleTool.pinfSys.bolUpDateData = True
        Dim f As frmSQL = OpenWindow("")
        Run(f, "select ID, NAME from T5_EMP order by ID")
        Assert.True(f.CmdUpDate.Visible)
        f.objGrid(1, 0).Value = "ann2"
        ' The current cell is moved to another row before clicking, as a user leaves the edited
        ' row.
        f.objGrid.CurrentCell = f.objGrid(1, 1)
        f.CmdUpDate.PerformClick()
        ' After the click lblCommit shows and the new name can be read from the database.
        Assert.True(f.lblCommit.Visible)
        Assert.Equal("ann2", TestDb.Scalar("select NAME from T5_EMP where ID = 1"))

        ' The grid's Delete key on Windows: UserDeletingRow, the row leaves the list, UserDeletedRow.
        Dim row As DataGridViewRow = f.objGrid.Rows(1)
        ' Calls DataGridView's protected OnUserDeletingRow and OnUserDeletedRow by reflection,
        ' since the test cannot press Delete.
        Dim raise = Sub(name As String, arg As Object) GetType(DataGridView).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.objGrid, {arg})
        ' The deleting step asks once; answering Yes lets the delete go on.
        Assert.Single(Answer(Sub() raise("OnUserDeletingRow", New DataGridViewRowCancelEventArgs(row)), DialogResult.Yes))
        ' Takes row 1 out through the form's binding manager for the grid's data source.
        f.BindingContext(f.objGrid.DataSource).RemoveAt(1)
        raise("OnUserDeletedRow", New DataGridViewRowEventArgs(row))
        ' Once the deleted event has run, ID 2 is gone from the table.
        Assert.Equal(0L, CLng(TestDb.Scalar("select count(*) from T5_EMP where ID = 2")))
        f.Close()
    End Sub

    <Fact>
    Public Sub AnEditableResultAfterAReadOnlyOneCanBeEdited()
        MakeTable()
        basOracleTool.pinfSys.bolUpDateData = True
        Dim f As frmSQL = OpenWindow("")
        ' A grouped result cannot be written back, so the update button stays hidden.
        Run(f, "select NAME, count(*) from T5_EMP group by NAME")
        Assert.False(f.CmdUpDate.Visible)
        Run(f, "select ID, NAME from T5_EMP order by ID")
        Assert.True(f.CmdUpDate.Visible)
        ' BeginEdit returning True shows the read-only state of the grouped result was not kept.
        ' The edit is then cancelled so no data changes.
        f.objGrid.CurrentCell = f.objGrid(1, 0)
        Assert.True(f.objGrid.BeginEdit(False))
        f.objGrid.CancelEdit()
        f.Close()
    End Sub

    ''' <summary>
    ''' The condition takes the current cell's column and first-row value, quoting text. It starts
    ''' with WHERE, or with AND when the SQL already has a where, and goes on a new line after the
    ''' text.
    ''' </summary>
    <Theory>
    <InlineData("select * from T5_EMP", 1, " WHERE NAME = 'ann'")>
    <InlineData("select * from T5_EMP", 0, " WHERE ID = 1")>
    <InlineData("select * from T5_EMP where ID < 9", 1, " AND NAME = 'ann'")>
    Public Sub WhereBuilderAppendsTheCellsCondition(sql As String, col As Integer, added As String)
        MakeTable()
        Dim f As frmSQL = OpenWindow("")
        ' Runs with order by so row 0 is ID 1, then sets the box back to the bare SQL so the added
        ' line follows a known text.
        Run(f, sql & " order by ID")
        f.TxtSQL.Text = sql
        ' The grid is made the active control, as when the user right-clicks it.
        f.ActiveControl = f.objGrid
        f.objGrid.CurrentCell = f.objGrid(col, 0)
        f.objMenuPopUpWhere.PerformClick()
        Assert.Equal(sql & vbLf & added, f.TxtSQL.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ValueListOfAColumnAddsTheChosenValuesAsIn()
        MakeTable()
        Dim f As frmSQL = OpenWindow("")
        Run(f, "select * from T5_EMP where ID > 0 order by ID")
        f.objGrid.CurrentCell = f.objGrid(1, 0)
        ' The menu fills LstValue with the column's values in order and shows its panel.
        f.objMenuPopUpGroup.PerformClick()
        Assert.True(f.PanValue.Visible)
        Assert.Equal({"ann", "bob", "cy"}, f.LstValue.Items.Cast(Of Object).Select(Function(o) CStr(o)))
        ' Picking ann and cy appends " AND NAME IN ('ann','cy') "; the word is AND because the SQL
        ' already has a where.
        f.LstValue.SetSelected(0, True) : f.LstValue.SetSelected(2, True)
        f.ActiveControl = f.LstValue
        Invoke(f, "LstValue_DoubleClick")
        Assert.EndsWith("ID" & vbLf & " AND NAME IN ('ann','cy') ", f.TxtSQL.Text)
        f.Close()
    End Sub

    ''' <summary>
    ''' The VB form turns the lines into Sql = and Sql &amp;= assignments, and the PL/SQL form
    ''' indents each line by one space. Later lines get a leading space so the pieces join, and
    ''' every line ends in CRLF, written as || in the data.
    ''' </summary>
    <Theory>
    <InlineData("objMenuPopUpCodeVB", " Sql = ""select *""|| Sql &= "" from T5_EMP""||")>
    <InlineData("objMenuPopUpCodePLSQL", " select *|| from T5_EMP||")>
    Public Sub ClipboardHelpersCopyTheSqlAsCode(menu As String, expected As String)
        Dim f As frmSQL = OpenWindow("select *" & vbCrLf & "from T5_EMP")
        ' Menu items are found by name in the second popup menu.
        f.objMenuPopup2.Items(menu).PerformClick()
        Assert.Equal(expected.Replace("||", vbCrLf), Clipboard.GetText())
        f.Close()
    End Sub

    ''' <summary>貼り付け with the caret at the start of the text puts the clipboard's text before it.</summary>
    <Fact>
    Public Sub PasteAtTheStartGoesBeforeTheText()
        Dim f As frmSQL = OpenWindow("from T5_EMP")
        Clipboard.SetText("select * ")
        ' The caret sits at 0 with nothing selected.
        f.TxtSQL.Select(0, 0)
        f.objMenuPopUpPaste.PerformClick()
        Assert.Equal("select * from T5_EMP", f.TxtSQL.Text)
        f.Close()
    End Sub

    ''' <summary>A statement selected over several lines runs alone, the next line's first letter not with it.</summary>
    <Fact>
    Public Sub StatementSelectedOverSeveralLinesRunsAlone()
        MakeTable()
        Dim stmt As String = "select NAME" & vbLf & "from T5_EMP" & vbLf & "where ID = 2;"
        ' The update after the statement would rename every row if it ran too.
        Dim f As frmSQL = OpenWindow(stmt & vbLf & "UPDATE T5_EMP SET NAME = 'x'")
        f.TxtSQL.Select(0, stmt.Length)
        f.CmdExecute.PerformClick()
        Assert.False(f.TxtSQLErr.Visible, f.TxtSQLErr.Text)
        ' bob is ID 2, so only the selected select ran, with its where clause.
        Assert.Equal("bob", f.objGrid(0, 0).Value)
        f.Close()
    End Sub

    ''' <summary>項目保存 of three lines to the end of the text: the item comes back and is deleted.</summary>
    <Fact>
    Public Sub SavedItemsAreKeptInsertedAndDeleted()
        ' The random name marks this item. The LF breaks are stored and listed as <CRLF>, which is
        ' how the item is picked below.
        Dim item As String = "T5_" & Guid.NewGuid().ToString("N").Substring(0, 8) & vbLf & "where 1=1" & vbLf & "and 2=2"
        Dim f As frmSQL = OpenWindow(item)
        f.TxtSQL.Select(0, item.Length)
        f.objMenuPopUpSaveItem.PerformClick()
        ' The second window opens after the first has closed and still lists the item.
        f.Close()
        Dim g As frmSQL = OpenWindow("select * from")
        g.lstItem.SelectedItem = item.Replace(vbLf, "<CRLF>")
        Invoke(g, "lstItem_DoubleClick")
        ' Double-clicking puts the item on a new line after the text already there.
        Assert.Equal("select * from" & vbLf & item, g.TxtSQL.Text)
        g.objMenuItemDel1.PerformClick()
        ' The items are kept in item.lst in the folder for this connection and user.
        Dim file As String = IO.Path.Combine(basOracleTool.pGetPath2ConnectUser(TestDb.DataSource, "SCOTT"), "item.lst")
        Assert.DoesNotContain(item.Replace(vbLf, "<CRLF>"), IO.File.ReadAllLines(file))
        g.Close()
    End Sub

    <Fact>
    Public Sub FontAndSqlTextComeBackAfterLogOffAndLogOn()
        Dim sql As String = "select '" & Guid.NewGuid().ToString("N") & "' from dual"
        Dim f As frmSQL = OpenWindow(sql)
        ' Typing a size into the combo changes the SQL box's font at once.
        f.CmbFontSize.Text = "12"
        Assert.Equal(12.0F, f.TxtSQL.Font.Size)
        ' Closing the SQL windows stands for the log-off. A new window opens at size 12, and the
        ' text is found in a file under Sql.
        basOracleTool.pCloseSQLWindowForm()
        Dim g As frmSQL = OpenWindow("")
        Assert.Equal(12.0F, g.TxtSQL.Font.Size)
        ' Single fails unless exactly one file holds the random SQL, so this also proves it was
        ' saved once.
        Dim file As String = IO.Directory.GetFiles(IO.Path.Combine(basOracleTool.pGetPath2ConnectUser(TestDb.DataSource, "SCOTT"), "Sql")).Single(Function(x) IO.File.ReadAllText(x, SJis).Contains(sql))
        g.pGetSQL(file)
        IO.File.Delete(file)
        Assert.Equal(sql, g.TxtSQL.Text)
        ' The size is set back to 10 so windows opened by later tests start at that size.
        g.CmbFontSize.Text = "10"
        g.Close()
    End Sub

    <Fact>
    Public Sub KeywordsTakeTheColoursOfTheColourFile()
        MakeTable()
        Dim f As frmSQL = OpenWindow("")
        ' The run colours the text. SELECT is in the colour file, so the first 6 characters come
        ' out blue, while NAME at 7 does not.
        Run(f, "select NAME from T5_EMP")
        Assert.Contains("SELECT ", IO.File.ReadAllLines(basOracleTool.pGetFileStringColor()))
        f.TxtSQL.Select(0, 6)
        Assert.Equal(Drawing.Color.Blue.ToArgb, f.TxtSQL.SelectionColor.ToArgb)
        f.TxtSQL.Select(7, 4)
        Assert.NotEqual(Drawing.Color.Blue.ToArgb, f.TxtSQL.SelectionColor.ToArgb)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExportsWriteShiftJisFilesInTheOutputFolder()
        MakeTable()
        TestDb.Exec(False, "update T5_EMP set NAME = '山田' where ID = 3")
        ' A fresh empty folder is saved as SCOTT's output path so the exports land there.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "T5_out")
        If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        IO.Directory.CreateDirectory(dir)
        Dim inf As New basOracleTool.pinfSetting
        basOracleTool.pGetSaveSystemSetting(TestDb.DataSource, "SCOTT", basComm.eGetSave.eGet, inf)
        inf.PathPut = dir
        basOracleTool.pGetSaveSystemSetting(TestDb.DataSource, "SCOTT", basComm.eGetSave.eSave, inf)
        basOracleTool.pinfSys.bolPutExcelFile2Time = False
        Dim f As frmSQL = OpenWindow("")
        Run(f, "select ID, NAME from T5_EMP order by ID")
        ' CmdExcel writes quoted column names, then one line per row, and shows a message box.
        Answer(Sub() f.CmdExcel.PerformClick(), DialogResult.OK)
        ' Read back as Shift-JIS; the non-ASCII name only matches in that code page.
        Assert.Equal({"""ID"",""NAME""", "1,ann", "2,bob", "3,山田"}, IO.File.ReadAllLines(IO.Path.Combine(dir, "temptemp.csv"), SJis))
        IO.File.Delete(IO.Path.Combine(dir, "temptemp.csv"))
        ' CmdExcel2 writes the result turned over, one line per column with its name, then the
        ' values. Quotes are stripped before comparing.
        Answer(Sub() f.CmdExcel2.PerformClick(), DialogResult.OK)
        Assert.Equal({"ID,1,2,3", "NAME,ann,bob,山田"}, IO.File.ReadAllLines(IO.Path.Combine(dir, "temptemp.csv"), SJis).Select(Function(l) l.Replace("""", "")))
        f.Close()
    End Sub

    <Fact>
    Public Sub HistoryListsRunsPreviewsPicksDeletesClearsAndIsKept()
        MakeTable()
        ' The history form is one shared instance, so its list is emptied first.
        Dim hist As frmSQLHistory = Frm.frmSQLHistory
        hist.LstHistory.Items.Clear()
        Dim f As frmSQL = OpenWindow("")
        Dim sql As String = "select NAME" & vbLf & vbTab & "from T5_EMP"
        Run(f, "select ID from T5_EMP")
        Run(f, sql)
        ' Each run adds <SELECT>, a tab and the text. A line break stays and a tab becomes "
        ' <TAB>".
        Assert.Equal({"<SELECT>" & vbTab & "select ID from T5_EMP", "<SELECT>" & vbTab & "select NAME" & vbLf & " <TAB>from T5_EMP"}, hist.LstHistory.Items.Cast(Of String))
        ' Saving writes each entry on one line with its breaks as <CRLF>; loading gives back the
        ' same 2 entries.
        hist.pSaveSqlHistory()
        Dim file As String = IO.Path.Combine(basOracleTool.pGetPath2ConnectUser(TestDb.DataSource, "SCOTT"), "SqlHistory.lst")
        Assert.Equal("<SELECT>" & vbTab & "select NAME<CRLF> <TAB>from T5_EMP", IO.File.ReadAllLines(file).Last)
        hist.pGetSqlHistory()
        Assert.Equal(2, hist.LstHistory.Items.Count)

        ' With the SQL box empty, the history button opens the window showing the last entry in
        ' its preview box.
        f.TxtSQL.Text = ""
        f.CmdHistory.PerformClick()
        Assert.True(hist.Visible)
        Assert.Equal(sql, hist.TxtSQL.Text)
        ' Double-clicking copies the previewed SQL back into the SQL window.
        Invoke(hist, "LstHistory_DoubleClick")
        Assert.Equal(sql, f.TxtSQL.Text)
        ' Clears the selection first so only the first entry is deleted.
        hist.LstHistory.ClearSelected()
        hist.LstHistory.SelectedIndex = 0
        hist.objMenuDel.PerformClick()
        Assert.Equal(1, hist.LstHistory.Items.Count)
        ' Delete all asks first. After Yes both the list and the saved file are empty, as the
        ' reload shows.
        Answer(Sub() hist.objMenuDelAll.PerformClick(), DialogResult.Yes)
        Assert.Equal(0, hist.LstHistory.Items.Count)
        hist.pGetSqlHistory()
        Assert.Equal(0, hist.LstHistory.Items.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub BookmarksAreAddedRefusedTwiceLoadedDeletedAndKept()
        Dim mdi As frmMDI = Frm.frmMDI
        mdi.Show()
        mdi.LstBookMark.Items.Clear()
        ' The two leading -- lines become the bookmark name and comment; the rest becomes its SQL.
        Dim f As frmSQL = OpenWindow("--mine" & vbLf & "--note" & vbLf & "SELECT 1" & vbLf & "FROM DUAL")
        f.CmdBookMarkS.PerformClick()
        Dim bm As frmSQLBookMark = Frm.frmSQLBookMark
        Assert.Equal({"mine", "note", "SELECT 1" & vbLf & "FROM DUAL"}, {bm.TxtBookMark.Text, bm.TxtComment.Text, bm.TxtSQL.Text.Replace(vbCr, "")})
        ' An empty name is refused with a single message.
        bm.TxtBookMark.Text = ""
        Assert.Equal({"登録名が未設定です."}, Answer(Sub() bm.CmdUpDate.PerformClick(), DialogResult.OK))
        bm.TxtBookMark.Text = "mine"
        bm.CmdUpDate.PerformClick()
        ' The entry holds the name, comment and SQL joined by tabs, with line breaks as <CRLF>.
        Dim entry As String = "mine" & vbTab & "note" & vbTab & "SELECT 1<CRLF>FROM DUAL"
        Assert.Equal({entry}, mdi.LstBookMark.Items.Cast(Of String))
        ' Saving, clearing and loading returns the same single entry.
        basOracleTool.pGetSaveBookMark(basComm.eGetSave.eSave, mdi.LstBookMark)
        mdi.LstBookMark.Items.Clear()
        basOracleTool.pGetSaveBookMark(basComm.eGetSave.eGet, mdi.LstBookMark)
        Assert.Equal({entry}, mdi.LstBookMark.Items.Cast(Of String))
        ' The same SQL is refused a second time, even under another name.
        f.CmdBookMarkS.PerformClick()
        Frm.frmSQLBookMark.TxtBookMark.Text = "again"
        Assert.Equal({"SQL文は、既にBookMark登録済みです."}, Answer(Sub() Frm.frmSQLBookMark.CmdUpDate.PerformClick(), DialogResult.OK))
        Frm.frmSQLBookMark.Close()

        f.TxtSQL.Text = ""
        f.CmdBookMarkF.PerformClick()
        Assert.True(mdi.PanBookMark.Visible)
        ' Going through -1 makes the move to 0 a real selection change, which loads the bookmark
        ' with its two comment lines back into the box.
        mdi.LstBookMark.SelectedIndex = -1
        mdi.LstBookMark.SelectedIndex = 0
        Assert.Equal("--mine" & vbLf & "--note" & vbLf & "SELECT 1" & vbLf & "FROM DUAL", f.TxtSQL.Text)
        mdi.objMenuDel.PerformClick()
        Assert.Equal(0, mdi.LstBookMark.Items.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub MemoIsKeptPerConnection()
        TestDb.Connect()
        Dim text As String = "メモ T5 " & Guid.NewGuid().ToString("N")
        Frm.frmMemo.Show()
        ' The text is random, so it can only come back from what this test saved on close.
        Frm.frmMemo.TxtMemo.Text = text
        Frm.frmMemo.Close()
        Frm.frmMemo.Show()
        Assert.Equal(text, Frm.frmMemo.TxtMemo.Text)
        Frm.frmMemo.Close()
        ' Under another user the memo differs; Finally puts SCOTT back for the tests that follow.
        basOracleTool.pinfConn.User = "HIST"
        Try
            Frm.frmMemo.Show()
            Assert.NotEqual(text, Frm.frmMemo.TxtMemo.Text)
            Frm.frmMemo.Close()
        Finally
            basOracleTool.pinfConn.User = "SCOTT"
        End Try
    End Sub

End Class
