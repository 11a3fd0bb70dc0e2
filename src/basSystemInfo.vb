Imports System.Net
Imports System.Net.NetworkInformation

''' <summary>
''' PC information for frmMDI's PC-info panel: IP address and OS version.
''' </summary>
Public Module basSystemInfo

    ''' <summary>OS の世代(値は Windows NT のメジャーバージョン).</summary>
    Public Enum eOsVersion
        win2000 = 5
    End Enum

    '----------------------------------------------------------------------------
    '　機能：IPv4 アドレスを返す(ループバック以外の最初のもの).
    '　引数：strHost - [in] ホスト名, "" = このPC(稼働中のネットワークアダプタから)
    '　戻値：アドレス, 取得できない時は ""
    '----------------------------------------------------------------------------
    Public Function pGetIpAddress(strHost As String) As String
        Try
            Dim objAddr As IEnumerable(Of IPAddress)
            If basComm.IsNull(strHost, True) Then
                objAddr = NetworkInterface.GetAllNetworkInterfaces().Where(Function(n) n.OperationalStatus = OperationalStatus.Up).
                    SelectMany(Function(n) n.GetIPProperties().UnicastAddresses.Select(Function(u) u.Address))
            Else
                objAddr = Dns.GetHostAddresses(strHost)
            End If
            Dim a As IPAddress = objAddr.FirstOrDefault(Function(x) x.AddressFamily = Sockets.AddressFamily.InterNetwork AndAlso Not IPAddress.IsLoopback(x))
            Return If(a Is Nothing, "", a.ToString)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：OS名とバージョンを返す.
    '　引数：eMin - [in] 対応する最も古い Windows. これより古い Windows には "(未対応)" を付ける
    '----------------------------------------------------------------------------
    Public Function pGetOSVersion(eMin As eOsVersion) As String
        Dim os As OperatingSystem = Environment.OSVersion
        Return os.VersionString & If(os.Platform = PlatformID.Win32NT AndAlso os.Version.Major < eMin, " (未対応)", "")
    End Function

End Module
