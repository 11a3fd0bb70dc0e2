Imports Oracle.ManagedDataAccess.Client

''' <summary>basOracleODP, the program's Oracle access layer, against the stand-in server.</summary>
Public Class OracleAccessTests

    <Fact>
    Public Sub WrongPasswordFailsWithTheOracleMessage()
        Dim conn As New OracleConnection
        Dim msg As String = ""
        Assert.Equal(basComm.eRetCode.failed, basOracleODP.pODPOraConnect("SCOTT", "wrong", TestDb.DataSource, False, conn, msg))
        Assert.Contains("ORA-01017", msg)
    End Sub

    <Fact>
    Public Sub ServerInformationComesFromTheDictionary()
        Dim conn As OracleConnection = TestDb.Connect()
        Assert.NotEqual("", basOracleODP.pODPGetOraServerName(conn))
        Assert.NotEqual("", basOracleODP.pODPGetOraVersion(conn))
        Assert.True(IsDate(basOracleODP.pODPGetOraStartUpTime(conn)))
    End Sub

End Class
