''' <summary>
''' Shows a modal message window whose buttons, captions, colour line and password panel are set up
''' on load from public fields the caller fills beforehand, and turns the clicked caption into a
''' DialogResult. Load reads Message, Header, mMessageButtonType, StatusColor and mPassword, so
''' these must be set before the form is shown. The click handler then reads the captions that Load
''' assigned rather than the button identity. In layout 5, the Override button yields a result only
''' when the typed text equals mPassword. A copy button puts the message plus user, company, server
''' and version details on the clipboard as plain text.
''' </summary>
Friend Class frmInputMessage
    Public Message As String
    Public Header As String
    ''' <summary>
    ''' When not blank after trimming, the message text starts with an empty line.
    ''' </summary>
    Public mImgMessage As String = ""
    ''' <summary>
    ''' Selects the button layout in Load: 0 Ok (or Cancel only when StatusColor is red), 1
    ''' Ok/Cancel, 2 Abort/Retry/Ignore, 3 Yes/No/Cancel, 4 Yes/No, 5 Cancel/Override with password.
    ''' </summary>
    Public mMessageButtonType As Integer = 0
    ''' <summary>
    ''' Compared with the password box when Override is clicked; Load turns Nothing into "".
    ''' </summary>
    Public mPassword As String
    Public StatusColor As Color
    Public TechnicalInfo As String = ""
    ''' <summary>
    ''' Only copied to the clipboard report, on its TGPValParam line.
    ''' </summary>
    Public TGPValidateParameters As String = ""
    ''' <summary>
    ''' Shown in lblOverMsg when the form loads.
    ''' </summary>
    Public ButtonInstructions As String = ""

    'PC-2299: Variable to mark whether or not the override text box is 
    'enabled.
    Friend InputBoxEnabled As Boolean = False
    Friend InputBoxMsgRequired As Boolean = False
    ''' <summary>
    ''' One handler serves all three buttons and picks the result by caption, because Load puts
    ''' different captions on the same buttons for each layout.
    ''' </summary>
    Private Sub btnYes_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnYes.Click, btnNo.Click, btnCancel.Click
        ' Only the Override caption is gated by the password; on a mismatch no DialogResult is
        ' set.
        If sender.Text <> "&Override" OrElse txtPassword.Text = mPassword Then
            Select Case sender.Text
                Case "&Cancel"
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Case "&Ignore"
                    Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
                Case "&No"
                    Me.DialogResult = System.Windows.Forms.DialogResult.No
                Case "&Abort"
                    Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                Case "&Ok"
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Case "&Yes"
                    Me.DialogResult = System.Windows.Forms.DialogResult.Yes
                Case "&Retry"
                    Me.DialogResult = System.Windows.Forms.DialogResult.Retry
                ' Override reports Retry, so the caller gets the same value as from a Retry
                ' button.
                Case "&Override"
                    Me.DialogResult = System.Windows.Forms.DialogResult.Retry
            End Select
        End If
    End Sub
    Private Sub frmInputMessage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' The box is made writable while it is filled and made read-only again further down.
            lMessage.ReadOnly = False
            lblOverMsg.Text = ButtonInstructions
            ' Text starting with the RTF header is loaded as rich text; anything else is treated
            ' as plain lines.
            If Message.StartsWith("{\rtf", StringComparison.Ordinal) Then
                lMessage.Rtf = Message
            Else
                ' Splitting on CR and appending CRLF to each part turns "A" & vbCr & "B" into "A"
                ' & vbCrLf & "B" & vbCrLf.
                Dim parts() As String = Message.Split(vbCr)
                If mImgMessage.Trim <> "" Then
                    lMessage.Text = vbCrLf
                Else
                    lMessage.Text = ""
                End If
                For ctr As Integer = 0 To parts.Length - 1
                    lMessage.Text = lMessage.Text + parts(ctr) + vbCrLf
                Next
            End If
            ' The status strip shows GP and assembly versions and the company and user, and
            ' appends º for a power user and ª for a system administrator.
            tsslVersionNo.Text = "Dynamics GP: " & DynamicsGPVersion & "      TitaniumGP v: " & _
                Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString + "      " & _
                "Access: " & TGP_GlobalIntercompanyID.Trim & "(" & TGP_GlobalUserID & ")" & _
                     If(IsPowerUser = True, "º", "") & If(IsSysAdmin = True, "ª", "")

            lHeader.Text = Header.TrimEnd

            lMessage.ReadOnly = True
            ' A Color left unset equals Nothing, so the line keeps its existing colour unless the
            ' caller chose one.
            If StatusColor <> Nothing Then
                picLine.BackColor = StatusColor
            End If

            btnCopytoClipboard.Image = My.Resources.Resources.AboutBox
            btnCopytoClipboard.ImageAlign = ContentAlignment.TopCenter
            btnCopytoClipboard.TextImageRelation = TextImageRelation.ImageAboveText
            btnCopytoClipboard.TextAlign = ContentAlignment.BottomCenter
            btnCopytoClipboard.Size = New Size(31, 38)
            btnCopytoClipboard.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            btnCancel.Image = My.Resources.Resources.BTNThunder
            Select Case mMessageButtonType
                Case 4  'Yes / No
                    btnYes.Text = "&Yes"
                    btnNo.Text = "&No"
                    btnNo.Visible = True
                    btnCancel.Visible = False
                Case 3  'Yes / No / Cancel
                    btnYes.Text = "&Yes"
                    btnNo.Text = "&No"
                    btnNo.Visible = True
                    btnCancel.Text = "&Cancel"
                    btnCancel.Enabled = True
                Case 1  'Ok / Cancel
                    btnYes.Text = "&Ok"
                    btnNo.Visible = False
                    btnCancel.Text = "&Cancel"
                    btnCancel.Visible = True
                    btnCancel.Enabled = True
                ' In layout 0, a red status means an error, so only a Cancel button with the
                ' cancel image is offered; otherwise only Ok is shown.
                Case 0
                    If StatusColor = Color.Red Then
                        btnYes.Visible = False
                        btnNo.Visible = False
                        btnCancel.Text = "&Cancel"
                        btnCancel.Visible = True
                        btnCancel.Enabled = True
                        btnCancel.Image = My.Resources.Resources.BTNCancel
                    Else

                        btnYes.Text = "&Ok"
                        btnNo.Visible = False
                        btnCancel.Text = ""
                        btnCancel.Visible = False
                    End If

                ' Cancel moves onto btnNo so that btnCancel can carry Override, and focus goes to
                ' the password box.
                Case 5
                    btnYes.Visible = False
                    btnNo.Text = "&Cancel"
                    btnNo.Visible = True
                    btnCancel.Text = "&Override"
                    btnCancel.Visible = True
                    txtPassword.Select()
                ' This case leaves btnCancel's Visible and Enabled state unchanged.
                Case 2
                    btnYes.Text = "&Abort"
                    btnNo.Text = "&Retry"
                    btnNo.Visible = True
                    btnCancel.Text = "&Ignore"
            End Select
            ' Each check below centres one visible combination; any other combination keeps its
            ' current positions.
            If btnYes.Visible = True And btnNo.Visible = False And btnCancel.Visible = False Then
                btnYes.Location = New Point(238, 239)
            End If
            If btnYes.Visible = True And btnNo.Visible = True And btnCancel.Visible = False Then
                btnYes.Location = New Point(180, 239)
                btnNo.Location = New Point(290, 239)
            End If
            If btnYes.Visible = False And btnNo.Visible = False And btnCancel.Visible = True Then
                btnCancel.Location = New Point(238, 239)
            End If
            If btnYes.Visible = False And btnNo.Visible = True And btnCancel.Visible = True Then
                btnNo.Location = New Point(355, 239)
                btnCancel.Location = New Point(228, 239)
                btnNo.Size = New Point(115, 61)
                btnCancel.Size = New Point(115, 61)
            End If

            ' Turning Nothing into "" lets the Trim checks below run without a null reference.
            If mPassword Is Nothing Then
                mPassword = ""
            End If
            If mPassword.Trim = "" Then
                Panel1.Visible = False
                Label1.Visible = False
                txtPassword.Visible = False
                txtPassword.Enabled = False
            End If
            ' The password panel is shown only in the Override layout; a non-blank password with
            ' another layout leaves the panel as it was.
            If mPassword.Trim <> "" And mMessageButtonType = 5 Then
                Panel1.Visible = True
                Label1.Visible = True
                txtPassword.Visible = True
                txtPassword.Enabled = True
            End If
            txtPassword.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Loading message window")
        End Try

    End Sub

    Private Sub LinkVelveTia_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkVelveTia.LinkClicked
        ' The link target comes from LinkData and is opened through the shell; a link without data
        ' does nothing.
        Dim linkTarget As String = CStr(e.Link.LinkData)
        If linkTarget IsNot Nothing Then
            Process.Start(linkTarget)
        End If
    End Sub

    Private Sub txtPassword_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.Leave
        ' Once the right password has been entered, leaving the box moves focus to btnCancel,
        ' which carries Override in layout 5.
        If txtPassword.Text = mPassword Then
            btnCancel.Select()
        End If
    End Sub
    Private Sub btnCopytoClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopytoClipboard.Click
        Try

            Dim mErrorText As String = Message
            'PC-2301 automatically add technical information when dealing with input box
            If Header.Contains("TGP Validate") Then
                mErrorText = Header + vbCrLf + vbCrLf + "Technical Information" + vbCrLf + "Exception generated by Stored Procedure:" + TechnicalInfo + vbCrLf + vbCrLf + "Message: " + vbCrLf + Message

            End If

            ' The user ID appears twice, first as stored and then trimmed inside brackets,
            ' followed by company, date, workstation, server and version lines.
            Windows.Forms.Clipboard.SetData(System.Windows.Forms.DataFormats.Text, mErrorText + vbCrLf + vbCrLf + "User Id    : " + TGP_GlobalUserID + " [" + TGP_GlobalUserID.ToString.Trim() + "]" + vbCrLf + "Company Id : " + TGP_GlobalIntercompanyID + vbCrLf + "Company    : " + TGP_GlobalCompanyName + vbCrLf + "User Date  : " + TGP_GlobalUserDate.ToShortDateString.Trim + vbCrLf + "Workstation: " + My.Computer.Name.Trim + vbCrLf + "Data Source: " + TGP_GlobalSQLDataSourceName + vbCrLf + "SQL Server : " + SQLServerName + vbCrLf + "GP Version : " + DynamicsGPVersion + vbCrLf + "TGP Version: " + System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString().Trim + vbCrLf + "TGPValParam: " + TGPValidateParameters + _
                vbCrLf + "Timestamp  : " + Now.ToShortDateString + " " + Now.ToShortTimeString)
        Catch ex As Exception
            MessageBox.Show("Error setting up clipboard:" + ex.Message, "CopytoClipboard")
        End Try
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click

    End Sub

    Private Sub txtPassword_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPassword.KeyPress
        ' KeyPress fires before the typed character reaches Text, so typing into an empty box
        ' enables the button only from the second key onward.
        If txtPassword.Text.Trim <> "" Then
            btnCancel.Enabled = True
        End If
    End Sub

    Private Sub lMessage_TextChanged(sender As Object, e As EventArgs) Handles lMessage.TextChanged

    End Sub

End Class
