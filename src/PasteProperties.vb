''' <summary>What the Copy/Paste pane's property grid shows of the selected range.</summary>
Public Class PasteProperties
End Class
