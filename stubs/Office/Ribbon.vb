' Stand-in for Excel and VSTO as the add-in sees them: VSTO's ribbon designer classes (Microsoft.Office.Tools.Ribbon).
' Controls keep what the designer gives them; PerformClick raises Click as Office does when the control is
' clicked (checkboxes and toggle buttons flip Checked first; nothing happens while disabled or hidden).
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Tools.Ribbon

    ''' <summary>
    ''' Each ribbon built on RibbonBase adds itself to its factory's Ribbons list when it is
    ''' constructed, and RibbonCollectionBase.GetRibbon returns the first ribbon of type T in that
    ''' list. When no such ribbon exists yet, GetRibbon constructs one, passing the factory if T has
    ''' a constructor that takes one, so the new ribbon adds itself to the list and the next call
    ''' returns it. Click and DialogLauncherClick are raised only through PerformClick and
    ''' PerformDialogLauncherClick, and only while Clickable finds the control enabled and visible;
    ''' the dialog launcher must also be enabled.
    ''' </summary>
    Public Delegate Sub RibbonControlEventHandler(sender As Object, e As RibbonControlEventArgs)
    Public Delegate Sub RibbonUIEventHandler(sender As Object, e As RibbonUIEventArgs)

    Public Class RibbonControlEventArgs
        Inherits EventArgs

        Friend Sub New(control As RibbonControl)
            Me.Control = control
        End Sub

        Public ReadOnly Property Control As RibbonControl
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Enum RibbonControlIdType
        Custom = 0
        Office = 1
    End Enum

    Public Class RibbonControlId
        Public Property ControlIdType As RibbonControlIdType
    End Class

    ''' <summary>Makes the ribbon and its controls; it keeps the ribbons made with it.</summary>
    Public Class RibbonFactory
        Friend ReadOnly Ribbons As New List(Of RibbonBase)

        Friend Sub New()
        End Sub

        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function

        Public Function CreateRibbonSplitButton() As RibbonSplitButton
            Return New RibbonSplitButton()
        End Function

        Public Function CreateRibbonCheckBox() As RibbonCheckBox
            Return New RibbonCheckBox()
        End Function

        Public Function CreateRibbonToggleButton() As RibbonToggleButton
            Return New RibbonToggleButton()
        End Function

        Public Function CreateRibbonDropDown() As RibbonDropDown
            Return New RibbonDropDown()
        End Function

        Public Function CreateRibbonDropDownItem() As RibbonDropDownItem
            Return New RibbonDropDownItem()
        End Function

        Public Function CreateRibbonDialogLauncher() As RibbonDialogLauncher
            Return New RibbonDialogLauncher()
        End Function
    End Class

    ''' <summary>The base of a designed ribbon. The host raises Load with OnLoad, as Office does when it shows the ribbon.</summary>
    Public Class RibbonBase
        Inherits System.ComponentModel.Component

        Protected Sub New(factory As RibbonFactory)
            Me.Factory = factory
            factory.Ribbons.Add(Me)
        End Sub

        Public ReadOnly Property Factory As RibbonFactory
        Public ReadOnly Property Tabs As IList(Of RibbonTab) = New List(Of RibbonTab)
        Public Property Name As String
        Public Property RibbonType As String

        Public Event Load As RibbonUIEventHandler

        Public Sub OnLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(Optional performLayout As Boolean = True)
        End Sub
    End Class

    ''' <summary>Gives the ribbons of the add-in: the one of type T that the factory holds, made on first use.</summary>
    Public Class RibbonCollectionBase
        Private ReadOnly _factory As RibbonFactory

        Protected Sub New(factory As RibbonFactory)
            _factory = factory
        End Sub

        Protected Function GetRibbon(Of T As RibbonBase)() As T
            Dim r As T = _factory.Ribbons.OfType(Of T)().FirstOrDefault()
            If r IsNot Nothing Then Return r
            If GetType(T).GetConstructor({GetType(RibbonFactory)}) IsNot Nothing Then Return DirectCast(Activator.CreateInstance(GetType(T), _factory), T)
            Return Activator.CreateInstance(Of T)()
        End Function
    End Class

    ''' <summary>What every ribbon control keeps.</summary>
    Public Class RibbonControl
        Public Property Name As String
        Public Property Label As String
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property KeyTip As String
        Public Property ScreenTip As String
        Public Property SuperTip As String
        Public Property Description As String
        Public Property Image As System.Drawing.Image
        Public Property ImageName As String
        Public Property OfficeImageId As String
        Public Property ShowImage As Boolean
        Public Property ControlSize As RibbonControlSize = RibbonControlSize.RibbonControlSizeRegular

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(Optional performLayout As Boolean = True)
        End Sub

        Public Sub PerformLayout()
        End Sub

        ''' <summary>A click on the control (the clickable controls raise Click).</summary>
        Public Overridable Sub PerformClick()
        End Sub

        Friend Function Clickable() As Boolean
            Return Enabled AndAlso Visible
        End Function
    End Class

    Public Class RibbonTab
        Inherits RibbonControl
        Public ReadOnly Property ControlId As New RibbonControlId()
        Public ReadOnly Property Groups As IList(Of RibbonGroup) = New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonControl
        Public Property DialogLauncher As RibbonDialogLauncher
        Public ReadOnly Property Items As IList(Of RibbonControl) = New List(Of RibbonControl)
        Public Event DialogLauncherClick As RibbonControlEventHandler

        ''' <summary>Raises DialogLauncherClick, as a click on the group's dialog launcher does.</summary>
        Public Sub PerformDialogLauncherClick()
            If DialogLauncher IsNot Nothing AndAlso Clickable() AndAlso DialogLauncher.Enabled Then RaiseEvent DialogLauncherClick(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonDialogLauncher
        Inherits RibbonControl
    End Class

    Public Class RibbonButton
        Inherits RibbonControl
        Public Event Click As RibbonControlEventHandler

        Public Overrides Sub PerformClick()
            If Clickable() Then RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonSplitButton
        Inherits RibbonControl
        Public ReadOnly Property Items As IList(Of RibbonControl) = New List(Of RibbonControl)
        Public Property ItemSize As RibbonControlSize = RibbonControlSize.RibbonControlSizeRegular
        Public Event Click As RibbonControlEventHandler

        Public Overrides Sub PerformClick()
            If Clickable() Then RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonCheckBox
        Inherits RibbonControl
        Public Property Checked As Boolean
        Public Event Click As RibbonControlEventHandler

        Public Overrides Sub PerformClick()
            If Not Clickable() Then Return
            Checked = Not Checked
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonToggleButton
        Inherits RibbonControl
        Public Property Checked As Boolean
        Public Event Click As RibbonControlEventHandler

        Public Overrides Sub PerformClick()
            If Not Clickable() Then Return
            Checked = Not Checked
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonDropDown
        Inherits RibbonControl
        Private _selected As RibbonDropDownItem

        Public ReadOnly Property Items As IList(Of RibbonDropDownItem) = New List(Of RibbonDropDownItem)

        ''' <summary>The chosen item (the first one until another is chosen).</summary>
        Public Property SelectedItem As RibbonDropDownItem
            Get
                Return If(_selected, Items.FirstOrDefault())
            End Get
            Set(value As RibbonDropDownItem)
                _selected = value
            End Set
        End Property

        Public Property SelectedItemIndex As Integer
            Get
                Return Items.IndexOf(SelectedItem)
            End Get
            Set(value As Integer)
                _selected = Items(value)
            End Set
        End Property
    End Class

    Public Class RibbonDropDownItem
        Public Property Label As String
        Public Property OfficeImageId As String
        Public Property Image As System.Drawing.Image
    End Class

End Namespace
