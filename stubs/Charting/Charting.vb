' Stand-in for System.Windows.Forms.DataVisualization.Charting as the add-in sees it: a Chart control that
' keeps its data source, chart areas, series, titles and legends as given. Drawing is not rebuilt.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum Docking
        Top = 0
        Right = 1
        Bottom = 2
        Left = 3
    End Enum

    Public Enum SeriesChartType
        StackedBar = 8
        Column = 10
    End Enum

    Public Class ChartElement
        Public Property Name As String
    End Class

    Public Class ChartArea
        Inherits ChartElement
    End Class

    Public Class Series
        Inherits ChartElement
        Public Property XValueMember As String = ""
        Public Property YValueMembers As String = ""
        Public Property IsValueShownAsLabel As Boolean
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
    End Class

    Public Class Title
        Inherits ChartElement
        Public Property Text As String = ""
    End Class

    Public Class Legend
        Inherits ChartElement
        Public Property Title As String = ""
        Public Property Docking As Docking = Docking.Right
        Public Property Alignment As StringAlignment = StringAlignment.Near
    End Class

    ''' <summary>A chart's elements of one kind, in the order added; Add(name) adds a new one of that name.</summary>
    Public Class ChartNamedElementCollection(Of T As {ChartElement, New})
        Inherits Collection(Of T)

        Public Overloads Function Add(name As String) As T
            Dim e As New T With {.Name = name}
            Add(e)
            Return e
        End Function
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public Property DataSource As Object
        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As New ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Titles As New ChartNamedElementCollection(Of Title)
        Public ReadOnly Property Legends As New ChartNamedElementCollection(Of Legend)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
