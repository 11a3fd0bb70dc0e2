' Stand-in for the Windows Script Host's shell object (ProgId "WScript.Shell", interop
' IWshRuntimeLibrary): makes shortcut files, written as plain text lines "Key=Value".
Imports System.IO
Imports System.Runtime.InteropServices

Namespace IWshRuntimeLibrary
    <ProgId("WScript.Shell")>
    Public Class WshShell
        ''' <summary>A WshShortcut for the path, holding the saved fields when the file exists.</summary>
        Public Function CreateShortcut(PathLink As String) As Object
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Public Class WshShortcut
        Public ReadOnly Property FullName As String
        Public Property TargetPath As String = ""
        Public Property Arguments As String = ""
        Public Property Description As String = ""
        Public Property WorkingDirectory As String = ""
        Public Property IconLocation As String = ""

        Friend Sub New(path As String)
            FullName = path
            If File.Exists(path) Then
                For Each l As String In File.ReadAllLines(path)
                    Dim p = If(l.Contains("="), GetType(WshShortcut).GetProperty(l.Substring(0, l.IndexOf("="c))), Nothing)
                    If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(Me, l.Substring(l.IndexOf("="c) + 1))
                Next
            End If
        End Sub

        ''' <summary>Writes the settable fields to FullName.</summary>
        Public Sub Save()
            File.WriteAllLines(FullName, From p In GetType(WshShortcut).GetProperties() Where p.CanWrite Select p.Name & "=" & CStr(p.GetValue(Me)))
        End Sub
    End Class
End Namespace
