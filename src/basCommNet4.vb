' Decodes URL-encoded text with WebUtility.UrlDecode.
Imports System.Net

Module basCommNet4

    Public Function pURLDecode(strIn As String) As String

        ' Preset to the input, so any decoding exception returns it unchanged.
        Dim rtnValue As String = strIn

        Try

            rtnValue = WebUtility.UrlDecode(strIn)

        Catch ex As Exception

        End Try

        Return rtnValue

    End Function


End Module
