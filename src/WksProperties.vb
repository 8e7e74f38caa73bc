Imports System.ComponentModel

''' <summary>A worksheet's custom properties as the property grid shows them: one read-only row each.</summary>
Public Class WksProperties
    Inherits CustomTypeDescriptor

    ''' <summary>
    ''' Each key becomes one grid row. GetProperties reads the dictionary on every call, so the rows
    ''' match its contents at that moment.
    ''' </summary>
    Public ReadOnly Values As New Dictionary(Of String, Object)

    Public Overrides Function GetProperties() As PropertyDescriptorCollection
        Return New PropertyDescriptorCollection(Values.Keys.Select(Function(k) New ValueProperty(k)).ToArray)
    End Function

    Public Overrides Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection
        ' Attribute filters are ignored, so every key is always returned.
        Return GetProperties()
    End Function

    Public Overrides Function GetPropertyOwner(pd As PropertyDescriptor) As Object
        ' Returning this object makes the grid pass a WksProperties to GetValue, which is what the
        ' cast there needs.
        Return Me
    End Function

    Private Class ValueProperty
        Inherits PropertyDescriptor

        Public Sub New(sName As String)
            MyBase.New(sName, Nothing)
        End Sub

        Public Overrides Function GetValue(component As Object) As Object
            ' A key removed after the descriptors were built throws KeyNotFoundException here.
            Return CType(component, WksProperties).Values(Name)
        End Function

        Public Overrides ReadOnly Property ComponentType As Type = GetType(WksProperties)
        Public Overrides ReadOnly Property IsReadOnly As Boolean = True
        ''' <summary>
        ''' The Object type lets the dictionary hold values of any type.
        ''' </summary>
        Public Overrides ReadOnly Property PropertyType As Type = GetType(Object)
        Public Overrides Function CanResetValue(component As Object) As Boolean
            Return False
        End Function
        Public Overrides Sub ResetValue(component As Object)
        End Sub
        ''' <summary>
        ''' SetValue does nothing; together with IsReadOnly, no edit reaches Values.
        ''' </summary>
        Public Overrides Sub SetValue(component As Object, value As Object)
        End Sub
        Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
            Return False
        End Function
    End Class
End Class
