' Shows the subscription web page in a WebView2 control on a task pane and lets the user start a
' subscription. On load, the pane builds a WebView2 environment whose user data folder is the temp
' directory, then navigates to the page. Exceptions from both steps are swallowed. Clicking the
' logo reveals the button; clicking the button creates a subscription customer and reloads the
' page.
Imports Microsoft.Office
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core

Public Class TaskPane_Subscribe


    Private Sub WebSubscribe_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs)

    End Sub

    ''' <summary>
    ''' Btn.Click is also handled by Button1_Click, so both handlers run on each click.
    ''' </summary>
    Private Sub BtnSubscribe_Click(sender As Object, e As EventArgs) Handles Btn.Click

        Dim ctl As New ELRITROSubscription
        ' Customer creation finishes before navigation starts.
        ctl.CreateSubscriptionCustomer()

        WebSubscribe.Source = New Uri("https://www.vendor.example/subscribe/")


    End Sub

    Private Sub WebSubscribe_Resize(sender As Object, e As EventArgs)

    End Sub

    Private Sub picELRITROLogo_Click(sender As Object, e As EventArgs) Handles picELRITROLogo.Click

        Btn.Visible = True

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Btn.Click

    End Sub

    Private Async Sub TaskPane_Subscribe_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            ' Initialization is awaited before Source is set so that the control binds to the
            ' custom environment. Setting Source first would make WebView2 create a default
            ' environment instead.
            Await InitializeCoreWebView2Async()

            WebSubscribe.Source = New Uri("https://www.vendor.example/subscribe/")


        Catch ex As Exception

        End Try

    End Sub


    Private Async Function InitializeCoreWebView2Async() As Threading.Tasks.Task

        Try
            Dim tempDir As String = IO.Path.GetTempPath

            ' Passing Nothing for the browser folder selects the installed WebView2 Runtime, and
            ' the temp path becomes the user data folder.
            Dim webViewEnvironment = Await CoreWebView2Environment.CreateAsync(Nothing, tempDir, Nothing)

            Await WebSubscribe.EnsureCoreWebView2Async(webViewEnvironment)

        Catch ex As Exception

        End Try

    End Function

End Class
