' Holds shared references to the add-in, the Excel application factory and the ribbon collection.
' The add-in and the factory are each write-once. The ribbon collection is built lazily from the
' factory on first read, so Factory must be set before Ribbons is accessed.
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0")>
Partial Friend NotInheritable Class Globals

    Private Shared _ThisRibbonCollection As ThisRibbonCollection

    ''' <summary>
    ''' The constructor is private because only the shared members are used, so no instance is ever
    ''' created.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub

    Friend Shared Property ThisAddIn() As ThisAddIn
        Get
            Return _ThisAddIn
        End Get
        Set(ByVal value As ThisAddIn)
            ' Once a value is stored, any later assignment, even of the same object or Nothing,
            ' throws NotSupportedException.
            If (_ThisAddIn Is Nothing) Then
                _ThisAddIn = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

    Friend Shared Property Factory() As Global.Microsoft.Office.Tools.Excel.ApplicationFactory
        Get
            Return _factory
        End Get
        Set(ByVal value As Global.Microsoft.Office.Tools.Excel.ApplicationFactory)
            ' Factory follows the same write-once rule as ThisAddIn.
            If (_factory Is Nothing) Then
                _factory = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            ' The collection is created on the first read and cached after that. If Factory was
            ' never set, _factory is Nothing and the GetRibbonFactory call fails.
            If (_ThisRibbonCollection Is Nothing) Then
                _ThisRibbonCollection = New ThisRibbonCollection(_factory.GetRibbonFactory())
            End If
            Return _ThisRibbonCollection
        End Get
    End Property
End Class
