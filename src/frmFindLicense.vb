Imports System.Net.Http
Imports System.IO
Imports System.Net
Imports Microsoft.Win32
Public Class frmFindLicense
    Dim OnMouse As Boolean = False
    ''' <summary>
    ''' Set while the left button is held on the form or Label1; MoveForm_MouseMove repositions the
    ''' form only while this is True.
    ''' </summary>
    Dim MoveForm As Boolean
    Dim MoveForm_MousePosition As Point
    ''' <summary>
    ''' Set to True only after a generated license passes IsGoodELRITROLicense;
    ''' tmrLicenseProcess_Tick closes the form only when this and GoodLicense are both True.
    ''' </summary>
    Dim LicenseReceived As Boolean = False
    ''' <summary>
    ''' FlowURL1 to FlowURL3 are filled by GetTGPURLs during load. FlowURL1 receives the activation
    ''' request and FlowURL2 the follow-up confirmation. They stay Nothing if the download fails or
    ''' a key is absent.
    ''' </summary>
    Dim FlowURL1 As String
    Dim FlowURL2 As String
    Dim FlowURL3 As String

    Private Sub TxtEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmail.TextChanged

    End Sub
    ''' <summary>
    ''' Escape closes the dialog. Enter runs RegisterMibeLor only; it does not send the activation
    ''' code.
    ''' </summary>
    Private Sub TxtEmail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

        If e.KeyCode = Keys.Enter Then
            RegisterMibeLor()
        End If
    End Sub
    ''' <summary>
    ''' Downloads a key=value text list to a temp file and copies the values for URL1, URL2 and URL3
    ''' into the fields. For example, the line "URL2=abc" gives "abc" through Substring(5). A later
    ''' line with the same key overwrites an earlier one. Any exception is swallowed, so the fields
    ''' keep whatever they held before.
    ''' </summary>
    Private Sub GetTGPURLs()
        Dim tempFile As String = Path.GetTempFileName()
        Dim wClient As New WebClient()

        Try
            ' Download the text file to the temporary file path
            wClient.DownloadFile("https://files.vendor.example/TGPBIts/TGPURLs.txt", tempFile)
            ' The content is split only on CRLF. A file with bare LF endings becomes one line, so
            ' only a key at the very start of the file would match.
            Dim lines As String() = File.ReadAllText(tempFile).Split(New String() {vbCrLf}, StringSplitOptions.None)
            For Each line As String In lines
                If line.StartsWith("URL1=") Then
                    FlowURL1 = line.Substring(5)
                End If

                If line.StartsWith("URL2=") Then
                    FlowURL2 = line.Substring(5)
                End If

                If line.StartsWith("URL3=") Then
                    FlowURL3 = line.Substring(5)
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Picks a name and email, falling back to TGP_GlobalUserName and TGP_GlobalUserEmail when a
    ''' box is blank, and passes them with the instruction string to RegisterAtLanviTix.
    ''' IsRegistered is set only on a non-blank result.
    ''' </summary>
    Private Sub RegisterMibeLor()
        ' The instruction is built from the untrimmed email box even when localUserEmail later
        ' falls back to the global value.
        Dim strELRITROInstruct As String = xmlELRITROInstruction("FindLicense", Me.txtEmail.Text, "")
        Dim strMibeLorRegistration As String
        Dim localUserName As String
        Dim localUserEmail As String


        If (Me.txtName.Text.ToString.Trim = "") Then
            localUserName = TGP_GlobalUserName
        Else
            localUserName = Me.txtName.Text.ToString.Trim
        End If

        If (Me.txtEmail.Text.ToString.Trim = "") Then
            localUserEmail = TGP_GlobalUserEmail
        Else
            localUserEmail = Me.txtEmail.Text.ToString.Trim
        End If

        strMibeLorRegistration = TGPFunctions.RegisterAtLanviTix(localUserName, "", localUserEmail, strELRITROInstruct)

        ' A Nothing or all-whitespace result returns without touching IsRegistered, so it keeps
        ' its previous value.
        If strMibeLorRegistration Is Nothing Then
            Return
        Else
            If strMibeLorRegistration.Trim <> "" Then
                IsRegistered = True
            Else
                Return
            End If
        End If
    End Sub
    ''' <summary>
    ''' Text longer than 80 characters after trimming goes straight to ValidateLicense; an
    ''' 81-character entry takes that path. Shorter text is treated as an activation code: start the
    ''' close-polling timer, register, then send. SendActivationCode is an Async Sub, so this
    ''' handler returns at its first Await and the timer closes the form once a license arrives.
    ''' </summary>
    Private Sub btnProcessActivationCode_Click(sender As Object, e As EventArgs) Handles btnProcessActivationCode.Click
        If Me.txtActivationCode.Text.Trim().Length > 80 Then
            ELRITROLicense.ValidateLicense()
        Else
            Me.tmrLicenseProcess.Enabled = True
            RegisterMibeLor()
            SendActivationCode()
        End If

    End Sub

    ''' <summary>
    ''' InDialogProcess stays True until the Closed handler clears it. GetTGPURLs runs first so the
    ''' Flow URLs are set before the user can press Process.
    ''' </summary>
    Private Sub frmFindLicense_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            InDialogProcess = True
            Dim RegKey As RegistryKey
            Dim strValue As String = ""


            GetTGPURLs()

            ' OpenSubKey returns Nothing when the key does not exist. The Else branch then returns
            ' with the saved-settings values in the boxes and skips saving and focusing.
            RegKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\16.0\Common\Identity\")


            Me.txtName.Text = GetSetting("ELRITRO+", "Registration", "UserName", "")
            Me.txtEmail.Text = GetSetting("ELRITRO+", "Registration", "UserEmail", "")
            TGP_GlobalUserName = Me.txtName.Text.Trim
            TGP_GlobalUserEmail = Me.txtEmail.Text.Trim


            If (Not RegKey Is Nothing) Then
                RegKey.GetValueNames()

                Dim vcount As Integer = RegKey.ValueCount
                ' The ?. operator yields Nothing when the value is missing, so the text box keeps
                ' its saved value.
                strValue = RegKey.GetValue("ADUserDisplayName")?.ToString
                If Not strValue Is Nothing Then
                    Me.txtName.Text = strValue
                    ' The text box always takes a registry value that is present, but the global
                    ' takes it only if the saved setting was blank. For example, saved "A" and
                    ' registry "B" give box "B" and global "A".
                    If TGP_GlobalUserName.Trim = "" Then
                        TGP_GlobalUserName = strValue
                    End If
                End If

                strValue = RegKey.GetValue("ADUserName")?.ToString
                If Not strValue Is Nothing Then
                    Me.txtEmail.Text = strValue
                    If TGP_GlobalUserEmail.Trim = "" Then
                        TGP_GlobalUserEmail = strValue
                    End If
                End If

                ' Persists what the boxes now show so the next load reads them back. This happens
                ' only when the registry key exists.
                SaveSetting("ELRITRO+", "Registration", "UserName", Me.txtName.Text)
                SaveSetting("ELRITRO+", "Registration", "UserEmail", Me.txtEmail.Text)

                Me.txtActivationCode.Select()

            Else
                Return
            End If
        Catch ex As Exception

        End Try

    End Sub
    Public Sub MoveForm_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, Label1.MouseDown
        ' Make sure only when user presses down the left button is when we want to move the form
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Set to true, allowing form to move
            MoveForm = True
            ' The drag cursor stays in place until the left button is released in
            ' MoveForm_MouseUp.
            Me.Cursor = Cursors.NoMove2D

            ' Get the current position of the cursor (relative to the form)
            MoveForm_MousePosition = e.Location
        End If
    End Sub
    ''' <summary>
    ''' Both points are in the coordinates of the control that received the press, so the difference
    ''' is the drag distance. A press at (10,10) followed by a move to (15,12) shifts the form by
    ''' (5,2), which keeps the grab point under the cursor.
    ''' </summary>
    Public Sub MoveForm_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Label1.MouseMove
        If MoveForm Then
            ' Get the difference between the two points
            Dim MoveX As Integer = e.Location.X - MoveForm_MousePosition.X
            Dim MoveY As Integer = e.Location.Y - MoveForm_MousePosition.Y

            ' Set the new point
            Dim NewX As Integer = Me.Location.X + MoveX
            Dim NewY As Integer = Me.Location.Y + MoveY

            Me.Location = New Point(NewX, NewY)
        End If

    End Sub
    ''' <summary>
    ''' Only a left-button release ends the drag, matching the left-button check in MouseDown.
    ''' </summary>
    Public Sub MoveForm_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, Label1.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Ready to move again
            MoveForm = False
            Me.Cursor = Cursors.Default
        End If


    End Sub
    Private Sub lblClose_Click(sender As Object, e As EventArgs) Handles lblClose.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("https://vendor.example/terms/")
    End Sub

    ''' <summary>
    ''' Generates a "14DayEvalLicense" for TGP_GlobalUserID. On a good license it marks receipt,
    ''' validates, runs GetGPSecurity and reports success; otherwise it shows an error. The form
    ''' closes in both cases unless an exception occurs first, which is swallowed and leaves the
    ''' form open.
    ''' </summary>
    Private Sub btnGetTrialCode_Click(sender As Object, e As EventArgs) Handles btnGetTrialCode.Click

        Try

            If GoodLicense Then

            End If

            Dim strLicCode As String

            strLicCode = ELRITROLicense.GenerateNewLicense("14DayEvalLicense", TGP_GlobalUserID)
            If ELRITROLicense.IsGoodELRITROLicense(strLicCode) Then
                LicenseReceived = True
                ELRITROLicense.ValidateLicense()
                GetGPSecurity()
                AdvMessage("Trial License has been generated ", "ELRITRO+ Activation", 0, 0, "", Color.Green, "Normal")
            Else
                AdvMessage("Trial License was not generated correctly, please contact support", "ELRITRO+ Activation", 0, 0, "", Color.Red, "Normal")


            End If
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Polls after an activation attempt starts, because the async send finishes after the button
    ''' handler has returned.
    ''' </summary>
    Private Sub tmrLicenseProcess_Tick(sender As Object, e As EventArgs) Handles tmrLicenseProcess.Tick
        If LicenseReceived = True Then
            If GoodLicense = True Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub frmFindLicense_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        InDialogProcess = False
    End Sub
    ''' <summary>
    ''' POSTs a one-element JSON array as text/plain to FlowURL1. The reply is either a bare status
    ''' such as "USED" or "STATUS:value". On FOUND or INPROCESS a license is generated locally and
    ''' then reported to FlowURL2. Every failure, including non-success HTTP codes, lands in the
    ''' empty Catch with no message.
    ''' </summary>
    Private Async Sub SendActivationCode()
        Dim strPayload As String
        Dim strLL As String = ""
        Dim strActivationCode As String = ""
        Dim resPayload As String = ""

        strPayload = Me.txtActivationCode.Text
        ' Define the URL to send the request to
        Dim url As String = FlowURL1

        ' Define the payload to send in the request
        Dim payload As String = "
                [
                    {
                        ""ActivationCode"": """ & strPayload & """,
                        ""SiteName"": """ & TGP_GlobalSiteName & " "",
                        ""SiteID"": """ & TGP_GlobalAccountNumber & " "",
                        ""LicenseSingleUserID"": """ & TGP_GlobalUserID & """,
                        ""Users"": """ & TGP_GlobalNumberOfUsers & """,
                        ""GPVer"": """ & DynamicsGPVersion & " "",
                        ""SQLVer"": """ & TGP_GlobalSQLServerVersion & """,
                        ""TPGVer"": """ & TGP_GlobalTGPVersion & """,
                        ""City"": """ & TGP_GlobalCompanyCity & """,
                        ""State"": """ & TGP_GlobalCompanyState & """,
                        ""FirstDate"": """ & TGP_GlobalCompanyFirstDate & " "",
                        ""Email"": """ & Me.txtEmail.Text & " "",
                        ""UserName"": """ & Me.txtName.Text & """
                    }
                ]

            "
        Try

            Dim client As New HttpClient()
            Dim request As New HttpRequestMessage(HttpMethod.Post, url)

            ' A Nothing encoding makes StringContent use UTF-8, while the media type is text/plain
            ' even though the body is JSON.
            Dim content As New StringContent(payload, Nothing, "text/plain")
            request.Content = content

            ' These ServicePointManager settings are process-wide and are applied before each
            ' send.
            ServicePointManager.Expect100Continue = True
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim response As HttpResponseMessage = Await client.SendAsync(request)
            response.EnsureSuccessStatusCode()

            Dim responseBody As String = Await response.Content.ReadAsStringAsync()


            resPayload = responseBody

            ' "FOUND:xyz" gives status "FOUND" and strLL "xyz". Only the text between the first
            ' and second colon is kept, so "FOUND:a:b" gives "a". A body with no colon is used
            ' whole as the status.
            If resPayload.Contains(":") Then
                Dim colonIndex = resPayload.Split(New Char() {":"})
                strActivationCode = colonIndex(0)
                If strActivationCode = "FOUND" Then
                    strLL = resPayload.Split(New Char() {":"})(1)
                End If
            Else
                strActivationCode = resPayload

            End If
            ' Only the status is trimmed here. Matching is against the exact literals listed.
            Select Case strActivationCode.ToString.Trim()
                Case "USED"
                    AdvMessage("This code has already been used", "ELRITRO+ Activation", 0, 0, "", Color.LightGoldenrodYellow, "Normal")
                ' strLL is filled only for FOUND, so an INPROCESS reply passes strLL as "" to
                ' GenerateNewLicense.
                Case "FOUND", "INPROCESS"

                    ' responseBody is reused to hold the generated license text that is sent back
                    ' in the second request.
                    responseBody = ELRITROLicense.GenerateNewLicense(strLL, TGP_GlobalUserID)
                    If ELRITROLicense.IsGoodELRITROLicense(responseBody) Then
                        LicenseReceived = True
                        ELRITROLicense.ValidateLicense()
                        GetGPSecurity()
                        NewLicenseLoaded = True

                        ' Reports the activation code together with the generated license. That
                        ' reply is stored in resPayload but never shown.
                        payload = "
                                        [
                                            {
                                                ""ActivationCode"": """ & strPayload & """,
                                                ""LicenseCode"": """ & responseBody & """
                                            }
                                        ]

                                    "
                        Dim httpClient2 As New HttpClient()
                        Dim request2 As New HttpRequestMessage(HttpMethod.Post, FlowURL2)

                        Dim content2 As New StringContent(payload, Nothing, "text/plain")
                        request2.Content = content2

                        ServicePointManager.Expect100Continue = True
                        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                        Dim response2 As HttpResponseMessage = Await httpClient2.SendAsync(request2)
                        response2.EnsureSuccessStatusCode()

                        Dim responseBody2 As String = Await response2.Content.ReadAsStringAsync()

                        resPayload = responseBody2

                        ' The success message appears only after the second POST succeeds. If that
                        ' POST throws, the license is already validated but no message is shown.
                        AdvMessage("License has been generated ", "ELRITRO+ Activation", 0, 0, "", Color.Green, "Normal")

                    Else
                        AdvMessage("License was not generated correctly, please contact support", "ELRITRO+ Activation", 0, 0, "", Color.Red, "Normal")

                    End If
                Case "NOTFOUND"
                    ' Echoes the raw activation code text so the user can check it.
                    AdvMessage("This activation code was not found, please review" & vbCrLf & Me.txtActivationCode.Text, "ELRITRO+ Activation", 0, 0, "", Color.Red, "Normal")
                Case Else
                    ' Any unrecognised status shows the whole server reply.
                    AdvMessage("Response from server: " & resPayload, "ELRITRO+ Activation", 0, 0, "", Color.Gold, "Normal")

            End Select
        Catch ex As Exception


        End Try
    End Sub

End Class
