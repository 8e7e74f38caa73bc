''' <summary>A plain window that tells the user a process is running.</summary>
Public Class frmProcessMessage
    Inherits Form
End Class
