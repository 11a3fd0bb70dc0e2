''' <summary>
''' Declares the log-on form class; this body defines no members.
''' </summary>
Public Class frmLogOn
End Class
