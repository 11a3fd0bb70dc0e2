''' <summary>The statement kinds of basOracle.pChkSQLtoSelect, on which the SQL window decides how to run a text.</summary>
Public Class SqlModeTests

    ''' <summary>
    ''' Each row pairs a text with the kind expected. A leading -- comment line does not hide the
    ''' select after it, and case does not matter. An insert, delete or create that holds a select
    ''' is classed by its own first word; create, grant and drop all come out as eOther.
    ''' </summary>
    <Theory>
    <InlineData("select * from emp", basOracle.eSQLMode.eSelect)>
    <InlineData("-- list" & vbCrLf & "SELECT ename FROM emp", basOracle.eSQLMode.eSelect)>
    <InlineData("insert into t select * from emp", basOracle.eSQLMode.eInSert)>
    <InlineData("UPDATE emp SET sal = 1", basOracle.eSQLMode.eUpDate)>
    <InlineData("truncate table emp", basOracle.eSQLMode.eTruncate)>
    <InlineData("analyze table emp compute statistics", basOracle.eSQLMode.eAnalyze)>
    <InlineData("create view v as select * from emp", basOracle.eSQLMode.eOther)>
    <InlineData("grant select on emp to hist", basOracle.eSQLMode.eOther)>
    <InlineData("desc emp", basOracle.eSQLMode.eDesc)>
    <InlineData("create table t (a number)", basOracle.eSQLMode.eOther)>
    <InlineData("delete from emp where deptno in (select deptno from dept)", basOracle.eSQLMode.eDelete)>
    <InlineData("drop table shop", basOracle.eSQLMode.eOther)>
    Public Sub StatementKinds(sql As String, expected As Integer)
        ' The enum is compared as an Integer because each InlineData value arrives in the Integer
        ' parameter.
        Assert.Equal(expected, CInt(basOracle.pChkSQLtoSelect(sql)))
    End Sub

End Class
