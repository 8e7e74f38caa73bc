''' <summary>
''' Passes "INT_WorksheetProperties" to TGPFunctions.AddModCustomProperties with "ON" when the pane
''' loads and "OFF" when it is disposed, and calls TGPFunctions.ShowTGPWorksheetProperties on each
''' refresh click.
''' </summary>
Public Class TaskPane_WksProperties

    Private Sub TaskPane_WksProperties_Load(sender As Object, e As EventArgs) Handles Me.Load

        Call TGPFunctions.AddModCustomProperties("INT_WorksheetProperties", "ON")

    End Sub

    Private Sub ProGrid_WKSProperties_Click(sender As Object, e As EventArgs) Handles ProGrid_WKSProperties.Click

    End Sub

    Private Sub BtnRefreshProperties_Click(sender As Object, e As EventArgs) Handles BtnRefreshProperties.Click

        Call TGPFunctions.ShowTGPWorksheetProperties()

    End Sub

    Private Sub TaskPane_WksProperties_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed

        ' Uses the same key as the load call, so the "ON" set at load is matched by this "OFF".
        Call TGPFunctions.AddModCustomProperties("INT_WorksheetProperties", "OFF")

    End Sub

    Private Sub TaskPane_WksProperties_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize


    End Sub
End Class
