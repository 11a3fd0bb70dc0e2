''' <summary>basOracleTool.pGetSaveSystemSetting: the Settings window's values per connection and user.</summary>
Public Class SettingTests

    <Fact>
    Public Sub SavedValuesComeBackAndOutOfRangeOnesAreCorrected()
        ' A fresh connection name on each run means the read below can only find what this test
        ' saved.
        Dim conn As String = "settingtest" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim saved As New basOracleTool.pinfSetting
        saved.PathPut = "/tmp/out"
        saved.intRequestTimeOut = 500
        saved.intChkRecCount = -3
        saved.intSampleRecNum = 250
        saved.bolUpDateData = True
        ' Saves under the connection and user SCOTT; the read that follows uses the same pair.
        basOracleTool.pGetSaveSystemSetting(conn, "SCOTT", basComm.eGetSave.eSave, saved)

        Dim read As New basOracleTool.pinfSetting
        basOracleTool.pGetSaveSystemSetting(conn, "SCOTT", basComm.eGetSave.eGet, read)
        Assert.Equal("/tmp/out", read.PathPut)
        ' The saved 500 for the timeout and -3 for the check count come back as 120 and 10000,
        ' while 250 samples and the update flag return as saved.
        Assert.Equal(120, read.intRequestTimeOut)
        Assert.Equal(10000, read.intChkRecCount)
        Assert.Equal(250, read.intSampleRecNum)
        Assert.True(read.bolUpDateData)

        Dim other As New basOracleTool.pinfSetting
        ' Another user on the same connection gets none of SCOTT's values: 100 samples and
        ' updating off.
        basOracleTool.pGetSaveSystemSetting(conn, "HIST", basComm.eGetSave.eGet, other)
        Assert.Equal(100, other.intSampleRecNum)
        Assert.False(other.bolUpDateData)
    End Sub

End Class
