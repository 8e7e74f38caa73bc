Imports System.ComponentModel

Partial Public Class taskPane_WhereOrder
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs every time the pane loads. The sizes below are read once here, so later resizing of
    ''' pnlFilter1 will not reach the text boxes.
    ''' </summary>
    Private Sub taskPane_WhereOrder_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Holds layout so the sixteen size changes cause one layout pass at ResumeLayout instead
        ' of one each.
        Me.SuspendLayout()
        ' Marks the feature as in use each time the pane opens.
        TGPFunctions.AddModCustomProperties("INT_WhereOrder", "ON")
        ' With OwnerDrawFixed the combo boxes paint no items themselves, so the list depends on a
        ' DrawItem handler. Every item also gets the same height.
        cmbFilter1.DrawMode = DrawMode.OwnerDrawFixed
        cmbFilter2.DrawMode = DrawMode.OwnerDrawFixed
        cmbFilter3.DrawMode = DrawMode.OwnerDrawFixed
        cmbFilter4.DrawMode = DrawMode.OwnerDrawFixed
        txtFilter1.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        ' Making the minimum equal to the maximum pins the box to one size. A 120x20 panel gives a
        ' box of exactly 120x20.
        txtFilter1.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter2.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter2.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter3.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter3.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter4.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter4.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        ' The second boxes also take pnlFilter1's size, so all eight boxes match pnlFilter1 and
        ' not their own panels.
        txtFilter1_2.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter1_2.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter2_2.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter2_2.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter3_2.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter3_2.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter4_2.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter4_2.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        Me.ResumeLayout()
    End Sub

    Private Sub WhereOrder_ReLoad()
        Throw New NotImplementedException("[whereorder]")
    End Sub

    Private Function CreateWhereClauseFromTaskPane() As String
        Throw New NotImplementedException("[whereorder]")
    End Function

    Private Function CreateOrderByClauseFromTaskPane() As String
        Throw New NotImplementedException("[whereorder]")
    End Function

    Private Function TextBoxBackColor(ByVal sValue As String, ByVal oDataType As Object, ByVal sEvent As String) As Color
        Throw New NotImplementedException("[whereorder]")
    End Function
End Class
