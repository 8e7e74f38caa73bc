''' <summary>
''' The add-in as Excel loads it: Excel creates it with its ApplicationFactory and its Application,
''' asks it for its ribbons, and raises Startup once it is loaded.
''' </summary>
Public Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    Friend WithEvents Application As Microsoft.Office.Interop.Excel.Application
    Friend CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection

    Public Sub New(ByVal factory As Microsoft.Office.Tools.Excel.ApplicationFactory, ByVal application As Microsoft.Office.Interop.Excel.Application)
        Globals.Factory = factory
        Globals.ThisAddIn = Me
        Me.Application = application
        Me.CustomTaskPanes = factory.CreateCustomTaskPaneCollection()
    End Sub

    Protected Overrides Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
        Return {Globals.Ribbons.Ribbon1}
    End Function

End Class
