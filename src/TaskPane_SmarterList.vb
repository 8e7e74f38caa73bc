''' <summary>The Smarter pane: the GP SmartList favourites in a tree; a favourite runs into a worksheet.</summary>
Public Class TaskPane_SmarterList
    Inherits UserControl

    Friend WithEvents TvSmarterList As New TreeView

    Public Sub TvSmarterList_ColorNodes()
        Throw New NotImplementedException("[smarter]")
    End Sub

End Class
