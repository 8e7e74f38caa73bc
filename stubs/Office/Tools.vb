' Stand-in for Excel and VSTO as the add-in sees them: VSTO's add-in base, custom task panes
' (Microsoft.Office.Tools) and its Excel application factory (Microsoft.Office.Tools.Excel).
Imports System.Collections
Imports System.Windows.Forms

Namespace Microsoft.Office.Tools

    ''' <summary>The base of the add-in's ThisAddIn. The host raises Startup and Shutdown as Excel would.</summary>
    Public Class AddInBase
        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Public Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Public Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The ribbons the add-in shows; the host asks for them once, as Office does.</summary>
        Protected Overridable Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
            Return {}
        End Function

        Public Function GetRibbons() As Microsoft.Office.Tools.Ribbon.RibbonBase()
            Return CreateRibbonObjects()
        End Function
    End Class

    ''' <summary>A pane that shows a UserControl; showing or hiding it shows or hides the control and raises VisibleChanged.</summary>
    Public Class CustomTaskPane
        Private _visible As Boolean

        Friend Sub New(control As UserControl, title As String)
            Me.Control = control
            Me.Title = title
        End Sub

        Public ReadOnly Property Control As UserControl
        Public ReadOnly Property Title As String
        Public Property DockPosition As Microsoft.Office.Core.MsoCTPDockPosition = Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionRight
        Public Property Width As Integer = 300

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If value = _visible Then Return
                _visible = value
                Control.Visible = value
                ' Office hosts the control in the pane's window when it is first shown: its Load runs then.
                If value AndAlso Not Control.Created Then Control.CreateControl()
                RaiseEvent VisibleChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Event VisibleChanged As EventHandler
    End Class

    ''' <summary>The add-in's task panes, in the order they were added (Item is 0-based, as in VSTO).</summary>
    Public Class CustomTaskPaneCollection
        Implements IEnumerable(Of CustomTaskPane)
        Private ReadOnly _list As New List(Of CustomTaskPane)

        ''' <summary>A new, hidden pane for the control.</summary>
        Public Function Add(control As UserControl, title As String) As CustomTaskPane
            Dim p As New CustomTaskPane(control, title)
            _list.Add(p)
            Return p
        End Function

        Public Function Remove(customTaskPane As CustomTaskPane) As Boolean
            customTaskPane.Visible = False
            Return _list.Remove(customTaskPane)
        End Function

        Public Sub RemoveAt(index As Integer)
            Remove(_list(index))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As CustomTaskPane
            Get
                Return _list(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of CustomTaskPane) Implements IEnumerable(Of CustomTaskPane).GetEnumerator
            Return _list.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Excel

    ''' <summary>What VSTO hands the add-in: its ribbon factory and the VSTO view of a worksheet.</summary>
    Public Class ApplicationFactory
        Private ReadOnly _ribbons As New Microsoft.Office.Tools.Ribbon.RibbonFactory()

        ''' <summary>The task panes of the add-in, which the host shows.</summary>
        Public ReadOnly Property TaskPanes As New Microsoft.Office.Tools.CustomTaskPaneCollection

        Public Function CreateCustomTaskPaneCollection() As Microsoft.Office.Tools.CustomTaskPaneCollection
            Return TaskPanes
        End Function

        ''' <summary>The one ribbon factory of the add-in; it holds the ribbons made with it.</summary>
        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
            Return _ribbons
        End Function

        Public Function GetVstoObject(worksheet As Microsoft.Office.Interop.Excel.Worksheet) As Worksheet
            Return New Worksheet(worksheet)
        End Function
    End Class

    ''' <summary>VSTO's view of an Excel worksheet.</summary>
    Public Class Worksheet
        Friend Sub New(inner As Microsoft.Office.Interop.Excel.Worksheet)
            InnerObject = inner
        End Sub

        Public ReadOnly Property InnerObject As Microsoft.Office.Interop.Excel.Worksheet
    End Class

End Namespace
