' These are the ribbon's load handler and button handlers, which open or toggle custom task panes,
' show settings dialogs and paste templates into worksheets. Most pane buttons pass a pane key and
' an action string ("OPEN", "OPENCLOSE" or "CLOSEALL") to SetupTaskPanes, sometimes with the
' active sheet and a record-type label. Some handlers then read the shared pane fields to match
' ribbon controls to what is on screen. Each template button runs the same steps:
' SetTemplateOptions, a Get...Template call, then a paste into a newly added sheet that
' GetWorksheetName renames. The settings dialogs open only while Activated is true.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.IO.IsolatedStorage
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon
Imports System.Windows
Imports System.Windows.Forms
Imports System.Threading.Thread
Imports System.Text
Imports System.ServiceModel.Description
Imports System.Security.Cryptography
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports System.Net.Http.Headers


Partial Public Class RibTitaniumGP
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase



    Private Sub CreateDetailTableStyle()

    End Sub

    ''' <summary>
    ''' The active sheet gets the purchase order layout from POFormTemplate first. Then a new
    ''' scroll-records pane is created and added, so each run adds another pane instance rather than
    ''' reusing an existing one.
    ''' </summary>
    Private Sub Btn_F_PurchaseOrder_Click1(sender As Object, e As RibbonControlEventArgs)
        POFormTemplate()
        Dim paneCtrl2 As New TaskPane_ScrollRecords
        Globals.ThisAddIn.CustomTaskPanes.Add(paneCtrl2, "ELRITRO+ Scrolling").Visible = True
    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a failing step is skipped and the steps after it still run, so
    ''' the login button and timer are set up even if DeActivateRibbon or GetUserDate throws.
    ''' </summary>
    Public Sub ribLanviTix_Load(sender As System.Object, e As RibbonUIEventArgs) Handles MyBase.Load
        On Error Resume Next

        ' Load starts with no current SQL name, even though RibbonActivated is set to True on the
        ' next line.
        uCurrentSQLName = ""
        RibbonActivated = True
        DeActivateRibbon()
        GetUserDate()
        tmrLogin.Enabled = True
        ' The login button always starts enabled and labelled "Login", whatever state the ribbon
        ' was in before.
        rb_GP_btnLogin.Label = "Login"
        rb_GP_btnLogin.Enabled = True
        ' The login timer ticks every 10 000 ms (10 seconds). It is enabled both before and after
        ' the interval is assigned.
        tmrLogin.Interval = 10000
        tmrLogin.Enabled = True

    End Sub


    ''' <summary>
    ''' Every SmarterList pane is closed first, and then the pane for the active sheet is toggled.
    ''' This leaves at most the active sheet's pane open, and the twelve related ribbon controls are
    ''' then matched to whether it ended up visible.
    ''' </summary>
    Private Sub RbBtn_SL_SmarterList_Click(sender As Object, e As RibbonControlEventArgs) Handles _
         RbBtn_SL_SmarterList.Click
        Try
            SetupTaskPanes("TGPTASKPANE_SMARTLIST", "CLOSEALL")
            SetupTaskPanes(Globals.ThisAddIn.Application.ActiveSheet, "TGPTASKPANE_SMARTLIST", "OPENCLOSE", "")

            ' If no SmarterList pane has ever been created, the field is Nothing and the twelve
            ' controls keep whatever visibility they already had.
            If Not uTaskPaneCustomSmarterList Is Nothing Then
                If uTaskPaneCustomSmarterList.Visible Then
                    RbBtn_SL_Collapse.Visible = True
                    RbBtn_SL_Cancel.Visible = True
                    RbBtn_SL_Colors.Visible = True
                    RbBtn_SL_DeleteSLWks.Visible = True
                    RbBtn_SL_Refresh.Visible = True
                    rib_SB_Configuration.Visible = True
                    rib_SB_Propertoes.Visible = True
                    ChkIncludeTotals.Visible = True
                    ChkAllFields.Visible = True
                    ChkShowFilters.Visible = True
                    ChkShowGridLines.Visible = True
                    ChkAutoRefresh.Visible = True
                Else
                    ' hide other smarterlist ribbon buttons that open in to it's own taskpane
                    RbBtn_SL_Collapse.Visible = False
                    RbBtn_SL_Cancel.Visible = False
                    RbBtn_SL_Colors.Visible = False
                    RbBtn_SL_DeleteSLWks.Visible = False
                    RbBtn_SL_Refresh.Visible = False
                    rib_SB_Configuration.Visible = False
                    rib_SB_Propertoes.Visible = False
                    ChkIncludeTotals.Visible = False
                    ChkAllFields.Visible = False
                    ChkShowFilters.Visible = False
                    ChkShowGridLines.Visible = False
                    ChkAutoRefresh.Visible = False

                End If
            End If
        Catch ex As Exception
            ' Any failure while toggling the pane or the controls is reported in an error dialog
            ' and is not passed out of the ribbon event.
            MessageBox.Show(ex.Message, "ELRITRO+ Loading GP Smarterlist", MessageBoxButtons.OK,
                MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub RbBtn_FRM_Next_Click(sender As Object, e As RibbonControlEventArgs) Handles RbBtn_FRM_Next.Click

    End Sub


    ''' <summary>
    ''' The "Journal Entries" label goes both to SetupTaskPanes and, after TGPJEForm has built the
    ''' form, to the pane's drop-down, so the pane and the sheet show the same record type.
    ''' </summary>
    Private Sub Btn_Form_JournalEntry_Click(sender As Object, e As RibbonControlEventArgs) Handles _
        btn_Form_JournalEntry.Click
        SetupTaskPanes(Globals.ThisAddIn.Application.ActiveSheet, "TGPTASKPANE_SCROLLRECORDS", "OPEN",
                       "Journal Entries")
        TGPJEForm()
        ' uTaskPaneScrollRecords is used without a Nothing check, so the SetupTaskPanes call above
        ' must already have created the pane.
        uTaskPaneScrollRecords.TaskPane_ScrollRecords_DropDownValue("Journal Entries")
    End Sub


    ''' <summary>
    ''' Runs the same open, build, select steps as the journal entry button, using the "Purchase
    ''' Orders" label and TGPPOForm.
    ''' </summary>
    Private Sub btn_Form_POEntry_Click(sender As Object, e As RibbonControlEventArgs) Handles btn_Form_POEntry.Click
        SetupTaskPanes(Globals.ThisAddIn.Application.ActiveSheet, "TGPTASKPANE_SCROLLRECORDS", "OPEN",
                       "Purchase Orders")
        TGPPOForm()
        uTaskPaneScrollRecords.TaskPane_ScrollRecords_DropDownValue("Purchase Orders")
    End Sub


    ''' <summary>
    ''' Toggles the reconciliation pane for the active sheet. Any exception is caught and nothing is
    ''' shown to the user.
    ''' </summary>
    Private Sub BtnReconcile_Click(sender As Object, e As RibbonControlEventArgs) Handles BtnReconcile.Click
        Try
            SetupTaskPanes(Globals.ThisAddIn.Application.ActiveSheet, "TGPTASKPANE_RECONCILIATION", "OPENCLOSE", "")
        Catch exp As Exception

        End Try
    End Sub

    Private Sub BtnWksProperties_Click(sender As Object, e As RibbonControlEventArgs) Handles _
        BtnWksProperties.Click
        ' Uses the two-argument SetupTaskPanes call with only the pane key and action, with no
        ' sheet or label.
        SetupTaskPanes("ELRITROTaskPane_WksProperties", "OPENCLOSE")
    End Sub

    ''' <summary>
    ''' Opens the settings dialog modally on its default tab. When Activated is false the click does
    ''' nothing.
    ''' </summary>
    Private Sub RbBtn_LG_Settings_Click(sender As Object, e As RibbonControlEventArgs) Handles _
        rbBtn_LG_Settings.Click
        If Activated Then
            Dim uELRITRODialog As New frmTGPSettingsDialog
            uELRITRODialog.ShowDialog()
        End If
    End Sub

    Private Sub RbGrp_Settings_DialogLauncherClick(sender As Object, e As RibbonControlEventArgs) Handles _
        RbGrp_Settings.DialogLauncherClick
        If Activated Then
            Dim uELRITRODialog As New frmTGPSettingsDialog
            uELRITRODialog.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Opens the same settings dialog, but sets InitialTab to "Forms" before showing it.
    ''' </summary>
    Private Sub RbGrp_Forms_DialogLauncherClick(sender As Object, e As RibbonControlEventArgs) Handles _
        RbGrp_Forms.DialogLauncherClick
        If Activated Then
            Dim uELRITRODialog As New frmTGPSettingsDialog
            uELRITRODialog.InitialTab = "Forms"
            uELRITRODialog.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Opens the settings dialog with InitialTab set to "CopyPaste", again only while Activated is
    ''' true.
    ''' </summary>
    Private Sub RbGrp_CopyPaste_DialogLauncherClick(sender As Object, e As RibbonControlEventArgs) Handles _
        RbGrp_CopyPaste.DialogLauncherClick
        If Activated Then
            Dim uELRITRODialog As New frmTGPSettingsDialog
            uELRITRODialog.InitialTab = "CopyPaste"
            uELRITRODialog.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Toggles a web-page pane. The first click creates and shows it docked right, and later clicks
    ''' alternately hide and show it. The user control is created once and reused.
    ''' </summary>
    Private Sub RbBtn_Help_WhstsNew_Click(sender As Object, e As RibbonControlEventArgs) Handles _
        RbBtn_Help_WhstsNew.Click
        If uTaskPaneComingSoon Is Nothing Then uTaskPaneComingSoon = New TaskPane_ComingSoon

        ' A click while the pane is visible only hides it and returns, so the page is not reloaded
        ' on hide.
        If Not utaskCustomPaneComingSoon Is Nothing Then
            If utaskCustomPaneComingSoon.Visible Then
                utaskCustomPaneComingSoon.Visible = False
                Exit Sub
            End If
        End If
        ' The pane is added to CustomTaskPanes only once. Its width of 350 and the control's width
        ' of 400 are set only at that point, so later resizing by the user is kept.
        If utaskCustomPaneComingSoon Is Nothing Then
            utaskCustomPaneComingSoon = Globals.ThisAddIn.CustomTaskPanes.Add(uTaskPaneComingSoon, "ELRITRO+ Coming Soon")
            utaskCustomPaneComingSoon.DockPosition = MsoCTPDockPosition.msoCTPDockPositionRight
            uTaskPaneComingSoon.Width = 400
            utaskCustomPaneComingSoon.Width = 350
        End If
        ' Each time the pane is shown, the browser source is set again and refreshed, so the page
        ' is reloaded on every show.
        uTaskPaneComingSoon.wbComingSoon.Source = New System.Uri("https://www.product.example/plus-coming-soon/")
        uTaskPaneComingSoon.wbComingSoon.Refresh()
        utaskCustomPaneComingSoon.Visible = True
    End Sub

    ''' <summary>
    ''' Reads the current selection through Range2DataTable, then builds a new copy/paste pane that
    ''' shows the Results text and a picture of the range from GetRangeScreenshot.
    ''' </summary>
    Private Sub Btn_CP_Items_Click(sender As Object, e As RibbonControlEventArgs)
        Dim Results As New String("")
        Try
            Range2DataTable(DirectCast(Globals.ThisAddIn.Application.ActiveSheet, Worksheet).Cells _
                .Application _
                .Selection)

            uTaskPaneCopyPaste = New TaskPane_CopyPaste

            uTaskPaneCustomCopyPaste = Globals.ThisAddIn.CustomTaskPanes.Add(uTaskPaneCopyPaste, "ELRITRO+ Copy/Paste")

            uTaskPaneCopyPaste.txtResults.Text = Results
            uTaskPaneCustomCopyPaste.Visible = True
            ' The screenshot is captured after the pane is made visible.
            uTaskPaneCopyPaste.picPasteRange.Image = GetRangeScreenshot()

        Catch ex As Exception
            ' The Results text is added to the error message after two carriage returns.
            MessageBox.Show("Error display Item Maintenance paste results: " & ex.Message & vbCr & vbCr & Results, _
                            "LanviTix")
        End Try
    End Sub

    ''' <summary>
    ''' The copy/paste pane opens only after the log tables exist. When they do not, the message
    ''' depends on the role: system administrators and sa users are told to run table setup, and
    ''' other users are told to ask the administrator.
    ''' </summary>
    Private Sub Rb_CP_PastePane_Click(sender As Object, e As RibbonControlEventArgs) Handles Rb_CP_PastePane.Click
        If Not TablesCreated Then
            If IsSysAdmin Or IsSAUser Then
                AdvMessage(
                    "ELRITRO+ log tables have not been created, please click the Setup tables button to create tables before Paste is enabled",
                    "ELRITRO+ Setup incomplete", 0, 0, "", Color.Red, "Normal")
            Else
                AdvMessage(
                    "ELRITRO+ log tables have not been created, please request the System Administratror ('sa') to login into ELRITRO+ and click the Setup tables button",
                    "ELRITRO+ Setup incomplete", 0, 0, "", Color.Red, "Normal")
            End If

        Else


            ' Either GoodLicense or the second flag allows pasting. All copy/paste panes are
            ' closed first and then one is toggled, so only a single instance can be open.
            If GoodLicense Or Fabrikam Then
                SetupTaskPanes("TGPTASKPANE_COPYPASTE", "CLOSEALL")
                SetupTaskPanes("TGPTASKPANE_COPYPASTE", "OPENCLOSE")
            Else
                AdvMessage("ELRITRO+ Copy Paste license not found, but is available in Fabrikam company",
                           "ELRITRO+ License Check", 0, 0,
                           "", Color.Red, "Normal")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Puts a drop-down list of three ProcessStyles names in cell D4 of the active sheet. The names
    ''' are joined with commas, giving "UpdateLine,DeleteLine,Purchase".
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As RibbonControlEventArgs)
        Try
            Dim oSheet As Excel.Worksheet
            oSheet = Globals.ThisAddIn.Application.ActiveSheet
            Dim listItems As New List(Of String) From {ProcessStyles.UpdateLine.ToString, ProcessStyles.DeleteLine.ToString,
                                                 ProcessStyles.Purchase.ToString}
            Dim sb As New StringBuilder()
            ' count runs down from the number of items, so a comma follows every item except the
            ' last. With three items, count reaches 2, 1 and 0, and commas are added only at 2 and
            ' 1.
            Dim count As Integer = listItems.Count()

            For Each item In listItems
                sb.Append(item)
                count -= 1

                ' Don't append comma for last item
                If count > 0 Then
                    sb.Append(",")
                End If
            Next

            ' The joined string is passed as Formula1 of a list validation, so Excel offers each
            ' comma-separated name as one choice.
            oSheet.Range("D4").Validation.Add(Excel.XlDVType.xlValidateList, Type.Missing, Excel.XlFormatConditionOperator _
                .xlBetween, sb.ToString)
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Template steps: set the options, let GetAccountMaintTemplate prepare the template, paste it
    ''' into a new sheet, and rename that sheet with the "Accounts" part.
    ''' </summary>
    Private Sub Sp_PTempl_Accounts_Click(sender As Object, e As RibbonControlEventArgs) Handles _
        sp_PTempl_Accounts.Click
        Try
            SetTemplateOptions()
            GetAccountMaintTemplate()

            Dim oWkBk As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim XApp As Excel.Application = Globals.ThisAddIn.Application
            ' ActiveWorkbook is Nothing when no workbook is open, so a new one is created to hold
            ' the template sheet.
            If oWkBk Is Nothing Then oWkBk = XApp.Workbooks.Add
            ' Worksheets.Add puts the new sheet before the active one and makes it active, so the
            ' paste below lands on it.
            Dim oSheet As Excel.Worksheet = oWkBk.Worksheets.Add
            ' Paste with no destination places the clipboard contents at the new sheet's
            ' selection, so the template call above must have run first.
            oSheet.Paste()
            ' The sheet is renamed after the paste. If Excel rejects the name, the pasted sheet
            ' keeps its default name and the error is shown.
            oSheet.Name = GetWorksheetName("Template", "TPL", "Accounts", "")
        Catch exp As Exception
            ' Unlike the other template buttons, this message has only "Template" as its caption
            ' and no error icon.
            System.Windows.Forms.MessageBox.Show(exp.Message, "Template")
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same template steps, using GetItemCurrencyTemplate and the "ItemCurr" name part.
    ''' </summary>
    Private Sub Sp_PTempl_ItemCurrency_Click(sender As Object, e As RibbonControlEventArgs) Handles _
        sp_PTempl_ItemCurrency.Click
        Try
            SetTemplateOptions()
            GetItemCurrencyTemplate()
            Dim oWkBk As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim XApp As Excel.Application = Globals.ThisAddIn.Application
            If oWkBk Is Nothing Then oWkBk = XApp.Workbooks.Add
            Dim oSheet As Excel.Worksheet = oWkBk.Worksheets.Add
            oSheet.Paste()
            oSheet.Name = GetWorksheetName("Template", "TPL", "ItemCurr", "")

        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show("ERROR: " & exp.Message, "ELRITRO+ Paste Template",
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same template steps, using the item maintenance template and the "Items" name
    ''' part.
    ''' </summary>
    Private Sub Sp_PTempl_Items_Click(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_Items.Click
        Try
            SetTemplateOptions()
            GetItemMaintenanceTemplate()
            Dim oWkBk As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim XApp As Excel.Application = Globals.ThisAddIn.Application
            If oWkBk Is Nothing Then oWkBk = XApp.Workbooks.Add
            Dim oSheet As Excel.Worksheet = oWkBk.Worksheets.Add
            oSheet.Paste()
            oSheet.Name = GetWorksheetName("Template", "TPL", "Items", "")
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show("ERROR: " & exp.Message, "ELRITRO+ Paste Template",
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same template steps, using the price list template and the "PriceList" name
    ''' part.
    ''' </summary>
    Private Sub Sp_PTempl_ItemPriceList_Click(sender As Object, e As RibbonControlEventArgs)
        Try
            SetTemplateOptions()
            GetItemPriceListTemplate()
            Dim oWkBk As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim XApp As Excel.Application = Globals.ThisAddIn.Application
            If oWkBk Is Nothing Then oWkBk = XApp.Workbooks.Add
            Dim oSheet As Excel.Worksheet = oWkBk.Worksheets.Add
            oSheet.Paste()
            oSheet.Name = GetWorksheetName("Template", "TPL", "PriceList", "")
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show("ERROR: " & exp.Message, "ELRITRO+ Paste Template",
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same template steps, using GetItemSiteTemplate and the "ItemSite" name part.
    ''' </summary>
    Private Sub Sp_PTempl_ItemQuantities_Click(sender As Object, e As RibbonControlEventArgs) Handles _
        sp_PTempl_ItemQuantities.Click
        Try
            SetTemplateOptions()
            GetItemSiteTemplate()
            Dim oWkBk As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim XApp As Excel.Application = Globals.ThisAddIn.Application
            If oWkBk Is Nothing Then oWkBk = XApp.Workbooks.Add
            Dim oSheet As Excel.Worksheet = oWkBk.Worksheets.Add
            oSheet.Paste()
            oSheet.Name = GetWorksheetName("Template", "TPL", "ItemSite", "")
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show("ERROR: " & exp.Message, "ELRITRO+ Paste Template",
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same template steps, using the inventory transaction template and the "InvTran"
    ''' name part.
    ''' </summary>
    Private Sub Sp_PTempl_ItemTransactions_Click(sender As Object, e As RibbonControlEventArgs) Handles _
        sp_PTempl_ItemTransactions.Click
        Try
            SetTemplateOptions()
            GetInventoryTransactionTemplate()
            Dim oWkBk As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim XApp As Excel.Application = Globals.ThisAddIn.Application
            If oWkBk Is Nothing Then oWkBk = XApp.Workbooks.Add
            Dim oSheet As Excel.Worksheet = oWkBk.Worksheets.Add
            oSheet.Paste()
            oSheet.Name = GetWorksheetName("Template", "TPL", "InvTran", "")
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show("ERROR: " & exp.Message, "ELRITRO+ Paste Template",
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same template steps, using the inventory transfer template and the "InvXfer"
    ''' name part.
    ''' </summary>
    Private Sub Sp_PTempl_ItemTransfers_Click(sender As Object, e As RibbonControlEventArgs) Handles _
        sp_PTempl_ItemTransfers.Click
        Try
            SetTemplateOptions()
            GetInventoryTransferTemplate()
            Dim oWkBk As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim XApp As Excel.Application = Globals.ThisAddIn.Application
            If oWkBk Is Nothing Then oWkBk = XApp.Workbooks.Add
            Dim oSheet As Excel.Worksheet = oWkBk.Worksheets.Add
            oSheet.Paste()
            oSheet.Name = GetWorksheetName("Template", "TPL", "InvXfer", "")
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show("ERROR: " & exp.Message, "ELRITRO+ Paste Template",
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same template steps, using GetItemVendorsTemplate and the "ItemVendor" name
    ''' part.
    ''' </summary>
    Private Sub Sp_PTempl_VendorItems_Click(sender As Object, e As RibbonControlEventArgs) Handles _
        sp_PTempl_VendorItems.Click
        Try
            SetTemplateOptions()
            GetItemVendorsTemplate()
            Dim oWkBk As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim XApp As Excel.Application = Globals.ThisAddIn.Application
            If oWkBk Is Nothing Then oWkBk = XApp.Workbooks.Add
            Dim oSheet As Excel.Worksheet = oWkBk.Worksheets.Add
            oSheet.Paste()
            oSheet.Name = GetWorksheetName("Template", "TPL", "ItemVendor", "")
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show("ERROR: " & exp.Message, "ELRITRO+ Paste Template",
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Error)
        End Try
    End Sub

End Class
