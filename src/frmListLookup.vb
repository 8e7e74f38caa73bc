''' <summary>A modal list of the values of a table's key column; the choice comes back in SelectedValue1/2.</summary>
Public Class frmListLookup
    Inherits Form

    Public lmTable As String = ""
    Public WhereFilterField1 As String = ""
    Public SelectedValue1 As String = ""
    Public SelectedValue2 As String = ""

    Public Sub New()
        Throw New NotImplementedException("[whereorder]")
    End Sub

End Class
