Imports Oracle.ManagedDataAccess.Client
Imports System.Reflection

' The program keeps its connection and settings in module variables, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Shared by the tests: the stand-in server that stubs/start-db.sh starts, the program's own connection.</summary>
Public Module TestDb

    Public Const DataSource As String = "localhost:1521/ORCL"

    ''' <summary>The program opens each file it writes with xdg-open: a no-op one keeps viewers off the test display.</summary>
    Sub New()
        Dim bin As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "veldeVexTestBin")).FullName
        IO.File.WriteAllText(IO.Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & IO.Path.Combine(bin, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>Logs on as SCOTT through basOracleTool.pOracleConnect, as the program does after its log-on screen.</summary>
    Public Function Connect() As OracleConnection
        Dim msg As String = ""
        If basOracleTool.pOraConn IsNot Nothing AndAlso basOracleTool.pOraConn.State = ConnectionState.Open AndAlso basOracle.pUser = "SCOTT" Then Return basOracleTool.pOraConn
        basOracleTool.pOraConn = Nothing
        basOracle.pDataSource = DataSource : basOracle.pUser = "SCOTT" : basOracle.pPass = "tiger" : basOracle.pSysDba = False
        basOracleTool.pinfConn.Connect = DataSource : basOracleTool.pinfConn.User = "SCOTT" : basOracleTool.pinfConn.Password = "tiger"
        Assert.Equal(basComm.eRetCode.ok, basOracleTool.pOracleConnect(msg))
        Return basOracleTool.pOraConn
    End Function

    ''' <summary>Runs statements (DDL/DML) as SCOTT; errors are ignored where ignoreErrors (e.g. DROP of a missing table).</summary>
    Public Sub Exec(ignoreErrors As Boolean, ParamArray sqls() As String)
        Dim conn As OracleConnection = Connect()
        For Each sql As String In sqls
            Using cmd As New OracleCommand(sql, conn)
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As OracleException
                    If Not ignoreErrors Then Throw
                End Try
            End Using
        Next
    End Sub

    ''' <summary>The SQL window opened last (the highest window number in its Tag), MDI child or not.</summary>
    Public Function NewestSqlWindow() As frmSQL
        Return Application.OpenForms.OfType(Of frmSQL)().Union(veldeVex.My.MyProject.Forms.frmMDI.MdiChildren.OfType(Of frmSQL)()).OrderBy(Function(x) Val(Text.RegularExpressions.Regex.Match(CStr(x.Tag) & "", "\d+").Value)).Last()
    End Function

    ''' <summary>Runs act, answering each dialog it opens with reply; returns their texts (a message box's message,
    ''' else the texts of the dialog's controls).</summary>
    Public Function Answer(act As Action, Optional reply As DialogResult = DialogResult.Yes) As List(Of String)
        Dim texts As New List(Of String)
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each m As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.DialogResult = DialogResult.None).ToList()
                                       Dim fi As FieldInfo = m.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       texts.Add(If(fi Is Nothing, String.Join("|", m.Controls.Cast(Of Control)().Select(Function(c) c.Text)), CStr(fi.GetValue(m))))
                                       m.DialogResult = reply
                                   Next
                               End Sub
            t.Start()
            act()
        End Using
        Return texts
    End Function

    ''' <summary>First column of the first row of a query, or Nothing.</summary>
    Public Function Scalar(sql As String) As Object
        Using cmd As New OracleCommand(sql, Connect())
            Dim v As Object = cmd.ExecuteScalar()
            Return If(IsDBNull(v), Nothing, v)
        End Using
    End Function

End Module
