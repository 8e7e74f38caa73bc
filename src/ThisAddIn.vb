''' <summary>
''' The add-in as Excel loads it: Excel creates it with its ApplicationFactory and its Application,
''' and raises Startup once the add-in is loaded.
''' </summary>
Public Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    Friend WithEvents Application As Microsoft.Office.Interop.Excel.Application
    Friend CustomTaskPanes As New Microsoft.Office.Tools.CustomTaskPaneCollection

    Public Sub New(ByVal factory As Microsoft.Office.Tools.Excel.ApplicationFactory, ByVal application As Microsoft.Office.Interop.Excel.Application)
        Globals.Factory = factory
        Globals.ThisAddIn = Me
        Me.Application = application
    End Sub

End Class
