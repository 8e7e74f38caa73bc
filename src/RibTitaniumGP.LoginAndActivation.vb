Imports System.IO
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon

Partial Public Class RibTitaniumGP
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Runs the ribbon's login lifecycle and a few of its buttons. ELRITROLogin resets state, sets
    ''' InDialogProcess and shows the login form. ActivateRibbon and DeActivateRibbon switch the
    ''' ribbon between its logged-in and logged-out layouts. Both return at once while
    ''' InDialogProcess is set, and RibbonActivated keeps each from rebuilding a layout that is
    ''' already in place. Connection values (server, company, user, password, database) are joined
    ''' between "|" separators and passed through TGPFunctions.EncDataELRITROInstruction. The result
    ''' is published either over a named pipe by a background thread or into a memory-mapped file.
    ''' </summary>
    Friend WithEvents btnPOFormUpdate As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_PriceLists As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnReportsPane As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_Help_Purchase As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnActivationCode As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents rib_SB_Configuration As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents rib_SB_Propertoes As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents RbBtn_SL_ClearRefresh As Microsoft.Office.Tools.Ribbon.RibbonButton

    Private Sub BtnLogin_Click(sender As Object, e As RibbonControlEventArgs) Handles rb_GP_btnLogin.Click
        ELRITROLogin()
    End Sub


    ''' <summary>
    ''' Reuses the existing login form unless it was never created or has been disposed, and
    ''' pre-fills the user name, which is empty for a fresh login.
    ''' </summary>
    Friend Sub ELRITROLogin(Optional UserName As String = "", Optional CompanyChange As Boolean = False)
        Try
            If fLogin Is Nothing Then fLogin = New frmLogin
            If fLogin.IsDisposed Then fLogin = New frmLogin
            fLogin.txtUserName.Text = UserName
            ' While InDialogProcess is True, ActivateRibbon and DeActivateRibbon return
            ' immediately, so the ribbon is left alone while the form is open. The login timer is
            ' restarted at one second.
            InDialogProcess = True
            tmrLogin.Interval = 1000
            tmrLogin.Enabled = True
            CloseAllPanes()
            ResetELRITROFlags()
            ' A year of 2000 or earlier is treated as an unset date, so GetNISTTimeYear is tried
            ' first. The next check then rejects any year of 2020 or earlier and returns without
            ' showing the form.
            If TGP_GlobalUserDate.Year <= 2000 Then GetNISTTimeYear()

            If TGP_GlobalUserDate.Year <= 2020 Then
                Activated = False
                MessageBox.Show("Invalid system date", "ELRITRO+ Date Validation")
                Exit Sub
            End If
            fLogin.CompanyChange = CompanyChange
            fLogin.StartPosition = FormStartPosition.CenterScreen
            fLogin.TopMost = True
            ' Show is modeless, so this method returns while the form stays open. Any exception in
            ' the steps above is swallowed.
            fLogin.Show()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Restarts the pipe writer thread. It aborts a live thread, waits up to three seconds for it
    ''' to end, then creates and starts a fresh background thread.
    ''' </summary>
    Friend Sub SendConnectionInfoTOPipe()
        Try
            Dim StartTime As DateTime = Now()
            If serverThread.IsAlive Or serverThread.ThreadState = Threading.ThreadState.Running Then
                serverThread.Abort()
            End If
            ' Busy-waits, spinning the CPU, until the old thread has ended or three seconds have
            ' passed.
            Do While serverThread.IsAlive And StartTime.AddSeconds(3) > Now()
            Loop

            ' A new thread object is made only if the old one has stopped. Otherwise the old
            ' object is kept.
            If Not serverThread.IsAlive Then
                serverThread = New Threading.Thread(AddressOf StartNamedPipe) With {.IsBackground = True}
            End If

            ' ThreadState value 0 is Running, so Start is skipped only for a thread in exactly
            ' that state. A failing Start is caught and ignored.
            If Not serverThread.ThreadState = 0 Then serverThread.Start()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on the background thread. Connect blocks until a server with this pipe name accepts on
    ''' the local machine.
    ''' </summary>
    Friend Sub StartNamedPipe()

        Try
            Dim previoussent As String = ""
            ' Create a named pipe client stream
            Dim pipeServerStream As New IO.Pipes.NamedPipeClientStream("MibeLorParams")
            pipeServerStream.Connect()
            ' Create a stream writer
            Dim streamWriter As New StreamWriter(pipeServerStream)

            ' Exchange messages
            While True
                ' Writes a line only when the joined string differs from the last one sent, and
                ' checks every two seconds. For example, if only TGP_GlobalIntercompanyID changes,
                ' a new line goes out on the next pass. The loop ends only through an exception,
                ' such as a broken pipe or an abort, which is swallowed.
                If Not previoussent = "|" & TGP_GlobalSQLServer & "|" & TGP_GlobalIntercompanyID & "|" & TGP_GlobalUserID & "|" & TGP_GlobalSQLPassword & "|" & TGPSystemDatabase & "|" Then
                    previoussent = "|" & TGP_GlobalSQLServer & "|" & TGP_GlobalIntercompanyID & "|" & TGP_GlobalUserID & "|" & TGP_GlobalSQLPassword & "|" & TGPSystemDatabase & "|"
                    streamWriter.WriteLine(TGPFunctions.EncDataELRITROInstruction(previoussent))
                    streamWriter.Flush()
                End If
                Threading.Thread.Sleep(2000)

            End While
        Catch ex As Exception
        End Try
    End Sub
    ' The mapping stays open, so another process can read it, until the next call replaces it.
    Private ConnectionInfoMap As System.IO.MemoryMappedFiles.MemoryMappedFile
    Friend Sub PrepareMemoryFile()
        ' The name is built from the session id and the host name, so a reader in the same session
        ' on the same machine can rebuild it.
        Dim MemoryMapName As String = "ELRITRO" & Process.GetCurrentProcess.SessionId.ToString.Trim & System.Net.Dns.GetHostName.Trim & "ELRITRO"
        ' This string uses SQLServerName where the pipe uses TGP_GlobalSQLServer. It is encoded as
        ' ASCII.
        Dim databuff() As Byte = System.Text.Encoding.ASCII.GetBytes(TGPFunctions.EncDataELRITROInstruction("|" & SQLServerName & "|" & TGP_GlobalIntercompanyID & "|" & TGP_GlobalUserID & "|" & TGP_GlobalSQLPassword & "|" & TGPSystemDatabase & "|"))
        Try
            ' The previous mapping is disposed first, because CreateNew fails while a mapping with
            ' the same name still exists. The capacity equals the byte count exactly.
            ConnectionInfoMap?.Dispose()
            ConnectionInfoMap = System.IO.MemoryMappedFiles.MemoryMappedFile.CreateNew(MemoryMapName, databuff.Length)
            ' Create a view accessor
            Using accessor = ConnectionInfoMap.CreateViewAccessor()
                accessor.WriteArray(0, databuff, 0, databuff.Length)
            End Using
        Catch ex As Exception
            MessageBox.Show("Error creating MemoryMappedFile: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Always returns True, so a caller that tests it always takes its activation branch.
    ''' </summary>
    Function ProceedWithActivation()
        ProceedWithActivation = True
    End Function
    Friend Sub ActivateRibbon()
        Try
            ' Precondition: no dialog is open and a login has completed.
            If InDialogProcess Or Not HasLoggedIn Then Exit Sub

            ' The expiry check runs before the RibbonActivated test. Setting the flag to True lets
            ' DeActivateRibbon pass its own guard and tear the layout down. The login label is
            ' then overwritten with the expiry message.
            If TGP_GlobalUserDate > TGPExpirationDate Or TGP_GlobalServerDate > TGPExpirationDate Then
                RibbonActivated = True
                DeActivateRibbon()
                rb_GP_btnLogin.Label = "ELRITRO+ has expired, please get new License "
                Exit Sub
            End If

            ' Once the layout is built, later calls, such as those from each timer tick, stop here
            ' until DeActivateRibbon clears the flag.
            If RibbonActivated Then Exit Sub
            IsRegistered = IIf(GetSetting("ELRITRO+", "Registration", "Status").Contains("System Registered"), True, False)
            GetGPConfig()
            ' RibbonActivated is still False at this point, so DeActivateRibbon returns at its
            ' guard. The label set here is what the user sees.
            If Not sConn.State = ConnectionState.Open Then
                rb_GP_btnLogin.Label = "Disconnected (" & TGP_GlobalUserID & ")"
                Activated = False
                DeActivateRibbon()
                Exit Sub
            Else
                rb_GP_btnLogin.Label = "Logged as: " & TGP_GlobalIntercompanyID & " (" & TGP_GlobalUserID & ")"
            End If
            rb_GP_btnLogin.Enabled = False
            rbBtn_LG_CloseConnection.Enabled = True

            ' With a good license, the activation and purchase buttons are hidden and the licensed
            ' buttons are enabled. Without one, the reverse holds.
            If GoodLicense Then
                btnActivationCode.Visible = False
                RbBtn_SL_WhereOrder.Enabled = True
                Rbbtn_FRM_Paste.Enabled = True
                RbBtn_Help_Purchase.Visible = False
            Else
                btnActivationCode.Visible = True
                RbBtn_SL_WhereOrder.Enabled = False
                Rbbtn_FRM_Paste.Enabled = False
                RbBtn_Help_Purchase.Visible = True
                ' The license form is shown and closed straight away when the registry status
                ' lacks the registration text.
                If Not IsRegistered Then
                    System.Windows.Forms.Application.DoEvents()
                    Dim F = New frmFindLicense
                    F.StartPosition = FormStartPosition.CenterScreen
                    F.TopMost = True
                    F.Show()
                    F.Close()
                End If
            End If

            RbGrp_Settings.Visible = True

            ' GetGPConfig is repeated here only if the last check is more than 60 seconds old.
            If LastConfigCheck.AddSeconds(60) < Now() Then
                GetGPConfig()
                LastConfigCheck = Now()
            End If

            If DisabledTitaniumGP Then
                DeActivateRibbon()
                TitaniumGP.AdvMessage("ELRITRO+ Has been disabled by your GP Administrator in the Security Roles", "ELRITRO+", 0, 2, "", Nothing, "Normal")
                Exit Sub
            End If
            If EnabledCopyPaste Then
                RbGrp_CopyPaste.Visible = True
            Else
                RbGrp_CopyPaste.Visible = False
            End If
            RbGrp_SmarterLists.Visible = True
            RbGrp_Verification.Visible = True
            RbBtn_SS_Tables.Visible = False
            If EnabledForms Then
                RbGrp_Forms.Visible = True
            Else
                RbGrp_Forms.Visible = False
            End If
            ' The tables button appears only for power users and system administrators. The setup
            ' group is shown to everyone while the tables are missing.
            If Not TablesCreated And sConn.State = ConnectionState.Open Then
                If IsPowerUser Or IsSysAdmin Then
                    RbBtn_SS_Tables.Visible = True
                    RbBtn_SS_Tables.ScreenTip = "ELRITRO Tables"
                    RbBtn_SS_Tables.SuperTip = "Login and configuration tables need to be created, press to proceed"
                End If
                RbGrp_Setup.Visible = True
            End If

            rbBtn_LG_ChangeCompany.Visible = True
            rbBtn_LG_CloseConnection.Visible = True
            rbBtn_LG_Settings.Visible = True

            ' The paste button is hidden whatever the license branch above decided, since that
            ' branch only set whether it is enabled.
            Rbbtn_FRM_Paste.Visible = False
            RbBtn_Help_Help.ControlSize = RibbonControlSize.RibbonControlSizeRegular
            RbBtn_Help_ContactUs.ControlSize = RibbonControlSize.RibbonControlSizeRegular
            RbBtn_Help_WhstsNew.ControlSize = RibbonControlSize.RibbonControlSizeRegular
            Chk_SP_Templates_AllFields.Checked = TemplateAllFields
            chk_SP_Templates_MultiDoc.Checked = TemplateMultiDocument
            ' The flag is set last. If an earlier step throws, the silent catch leaves it False
            ' and the next call rebuilds the whole layout.
            RibbonActivated = True
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Undoes the ActivateRibbon layout and closes the connection.
    ''' </summary>
    Public Sub DeActivateRibbon()
        Try
            If InDialogProcess Then Exit Sub
            If RibbonActivated = False Then Exit Sub
            ' Clearing the flag first makes repeated calls do nothing until ActivateRibbon sets it
            ' again.
            RibbonActivated = False
            CloseAllPanes()
            sConn.Close()
            rb_GP_btnLogin.Enabled = True
            rbBtn_LG_CloseConnection.Enabled = False
            rb_GP_btnLogin.Label = "Login"
            rb_GP_btnLogin.Enabled = True
            ' The timer keeps running at ten seconds so the tick handler can notice a later login.
            tmrLogin.Interval = 10000
            tmrLogin.Enabled = True

            RbBtn_SS_Tables.Visible = False
            Rbbtn_FRM_Paste.Visible = False
            RbGrp_Forms.Visible = False
            RbGrp_CopyPaste.Visible = False
            RbGrp_SmarterLists.Visible = False
            RbGrp_Verification.Visible = False
            rbBtn_LG_ChangeCompany.Visible = False

            rbBtn_LG_CloseConnection.Visible = False
            rbBtn_LG_Settings.Visible = False

            RbBtn_FRM_Clear.Visible = False
            RbBtn_FRM_First.Visible = False
            RbBtn_FRM_Last.Visible = False
            RbBtn_FRM_Next.Visible = False
            RbBtn_FRM_Previous.Visible = False
            RbBtn_FRM_Refresh.Visible = False

            ' Help buttons are large in the logged-out layout. ActivateRibbon sets them back to
            ' regular size.
            RbBtn_Help_Help.ControlSize = RibbonControlSize.RibbonControlSizeLarge
            RbBtn_Help_ContactUs.ControlSize = RibbonControlSize.RibbonControlSizeLarge
            RbBtn_Help_WhstsNew.ControlSize = RibbonControlSize.RibbonControlSizeLarge
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnTemplateJE_Click(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_JournalEntries.Click
        Try
            ' Copies the checkbox states into the template globals before the template is fetched.
            SetTemplateOptions()
            GetJournalEntryTemplate()
            Dim Excel As Microsoft.Office.Interop.Excel.Application
            Dim Excelwb As Microsoft.Office.Interop.Excel.Workbook
            Dim Excelws As Microsoft.Office.Interop.Excel.Worksheet

            Excelwb = Globals.ThisAddIn.Application.ActiveWorkbook
            Excel = Globals.ThisAddIn.Application

            If Excelwb Is Nothing Then
                'do this if no workbook already exists
                Excelwb = Excel.Workbooks.Add
            End If

            ' TemplateNewWorksheet comes from the template toggle button. False pastes into the
            ' active sheet.
            If TemplateNewWorksheet Then
                'do this if NEW worksheet is your target
                'Use Add method, turn object into a worksheet object, add name
                Excelws = Excelwb.Worksheets.Add()
                Excelws.Name = GetWorksheetName("Template", "TPL", "JE", "")
            Else
                'do this if current worksheet is your target
                Excelws = Globals.ThisAddIn.Application.ActiveSheet
            End If

            ' Pastes whatever the clipboard holds. Nothing here checks its contents.
            Excelws.Paste()
            Excelws = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Template")

        End Try

    End Sub
    ''' <summary>
    ''' Copies two checkbox states into globals. ActivateRibbon copies the same globals back into
    ''' the checkboxes.
    ''' </summary>
    Private Sub SetTemplateOptions()
        If Chk_SP_Templates_AllFields.Checked Then
            TemplateAllFields = True
        Else
            TemplateAllFields = False

        End If

        If chk_SP_Templates_MultiDoc.Checked Then
            TemplateMultiDocument = True
        Else
            TemplateMultiDocument = False

        End If
    End Sub

    ''' <summary>
    ''' Resets the style of the remembered paste range to "Normal" and drops the reference. TTarget
    ''' is not read.
    ''' </summary>
    Private Sub ELRITROAccountAutoFill(TTarget As Excel.Range)
        Try
            If selectedPasteRange IsNot Nothing Then
                selectedPasteRange.Style = "Normal"
                selectedPasteRange = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub BtnValidate_Click(sender As Object, e As RibbonControlEventArgs) Handles BtnVerify.Click
        Try
            Dim r As Excel.Range = CType(CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet).Cells.Application.Selection, Excel.Range)
            Dim V As String = DdValidateEntity.SelectedItem.Label
            ' An item without a label counts as "All". "All" passes an empty filter, while a label
            ' such as "Vendors" is passed as is.
            If V Is Nothing Then V = "All"
            VerifyRange(r, If(V <> "All", DdValidateEntity.SelectedItem.Label, ""))
            ' The verify pane is opened and then refreshed, so it shows the results of
            ' VerifyRange.
            SetupTaskPanes("TGPTASKPANE_VERIFY", "OPEN")
            uTaskPaneVerify.TaskPane_Verify_Refresh()
        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message, "ELRITRO+ btnValidate_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a new Copy/Paste task pane on each call without removing earlier ones. JEResult is
    ''' included in the error text, so any paste output survives a failure in showing the pane.
    ''' </summary>
    Private Sub BtnJournalEntry_Click(sender As Object, e As RibbonControlEventArgs)
        Dim JEResult As String = ""
        Try
            JEResult = JEntryPaste(Range2DataTable(CType(CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet).Cells.Application.Selection, Excel.Range)))
            Dim ELRITRO_CopyPaste = New TaskPane_CopyPaste
            Dim ELRITRO_CP_ctp As Microsoft.Office.Tools.CustomTaskPane = Globals.ThisAddIn.CustomTaskPanes.Add(ELRITRO_CopyPaste, "ELRITRO+ Copy/Paste")
            ELRITRO_CopyPaste.txtResults.Text = JEResult
            ELRITRO_CP_ctp.Visible = True
        Catch ex As Exception
            MessageBox.Show("Error display Journal Entry paste results: " & ex.Message & vbCr & vbCr & JEResult, "LanviTix")
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to fAddinGetGP.GetColumnValue.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As RibbonControlEventArgs) Handles Btn_Func_GetGP.Click
        fAddinGetGP.GetColumnValue()
    End Sub

    Private Sub BtnContactUs_Click_1(sender As Object, e As RibbonControlEventArgs) Handles RbBtn_Help_ContactUs.Click
        ' Process.Start on a web address opens it with the system's default handler.
        Process.Start("https://vendor.example/contact/")
    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As RibbonControlEventArgs) Handles RbBtn_Help_Help.Click
        Process.Start("https://vendor.example/help")
    End Sub

    Private Sub DataValidationSample1()

    End Sub

    Private Sub DataValidationSample()
    End Sub

    Private Sub RbBtn_FRM_Last_Click(sender As Object, e As RibbonControlEventArgs) Handles RbBtn_FRM_Last.Click

    End Sub
End Class
