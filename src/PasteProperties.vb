''' <summary>What the Copy/Paste pane's property grid shows of the selected range.</summary>
Public Class PasteProperties
    Public Property Entity As String
    Public Property Worksheet As String
    Public Property Address As String
    Public Property Rows As Integer
    Public Property Columns As Integer
    Public Property Headers As String
End Class
