' On load, sets up a WebView2 runtime that stores its user data in the system temp folder and then
' shows a fixed page; the button opens the current page in the default browser and hides the pane.
Imports Microsoft.Web.WebView2.Core

Public Class TaskPane_ComingSoon

    Private Sub BtnOpenInBrowser_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenInBrowser.Click
        ' Source stays Nothing if loading failed before navigation, so nothing opens, but the pane
        ' is still hidden.
        If wbComingSoon.Source IsNot Nothing Then
            Process.Start(wbComingSoon.Source.ToString())
        End If
        TitaniumGP.utaskCustomPaneComingSoon.Visible = False

    End Sub

    Private Async Sub TaskPane_ComingSoon_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Await InitializeCoreWebView2Async()

            ' Source is set only after the core is ready.
            wbComingSoon.Source = (New System.Uri("https://addin.example/coming-soon/"))
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Async Function InitializeCoreWebView2Async() As Task
        Try
            Dim tempDir As String
            Dim oEnvironment As CoreWebView2Environment

            tempDir = IO.Path.GetTempPath()
            oEnvironment = Await CoreWebView2Environment.CreateAsync(userDataFolder:=tempDir)

            Await wbComingSoon.EnsureCoreWebView2Async(oEnvironment)
        Catch
            Throw
        End Try
    End Function
End Class
