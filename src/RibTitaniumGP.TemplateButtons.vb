' Ribbon click handlers for the template, settings and journal-entry paste buttons. Every template
' handler runs the same steps in the same order: SetTemplateOptions, one tgpPasteTemplates call,
' then a new worksheet in the active or a newly created workbook takes the clipboard paste and is
' renamed through GetWorksheetName. The settings handler opens the settings dialog only for
' IsSysAdmin or IsPowerUser. After the dialog it either re-runs activation and the pipe hand-off
' or deactivates the ribbon, and it offers a license lookup when IsRegistered is false. The
' journal-entry paste handler turns the current selection into a DataTable for
' tgpPaste.JEntryPaste and shows the returned text in one task pane, which it recreates on each
' click.
Imports System.ServiceModel

Imports TCUtil = MibeLor.TitaniumGP.clsTCMessage
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Excel
Imports System.IO.Pipes
Imports System.Data.SqlClient
Imports System.Net.Http
Imports System.Xml.XPath
Imports LogicNP.CryptoLicensing


Partial Public Class RibTitaniumGP
    Inherits RibbonBase



#Region "PasteTemplate TAB"


    ''' <summary>
    ''' Template handler with the pattern the other eight copy, differing only in the
    ''' tgpPasteTemplates method called and the last GetWorksheetName argument. Any exception from
    ''' these steps ends in the single message box below.
    ''' </summary>
    Private Sub Sp_PTempl_PriceSheet_Click(sender As Object, e As RibbonControlEventArgs)

        Try

            'Variables
            Dim xlWb As Workbook
            Dim xlWs As Worksheet
            Dim objExcelApp As Microsoft.Office.Interop.Excel.Application


            ' Options are set before the template is fetched, so the fetch runs with the current
            ' settings.
            SetTemplateOptions()
            ' Worksheet.Paste below takes whatever the clipboard holds, so this call must come
            ' first. If the clipboard holds nothing usable, the paste throws and the catch reports
            ' it.
            tgpPasteTemplates.GetPriceSheetTemplate()

            'workbook
            xlWb = Globals.ThisAddIn.Application.ActiveWorkbook
            objExcelApp = Globals.ThisAddIn.Application

            ' ActiveWorkbook is Nothing when no workbook is open; a blank workbook is added so
            ' there is somewhere to paste.
            If xlWb Is Nothing Then
                xlWb = objExcelApp.Workbooks.Add
            End If

            'worksheet (where will it paste to)
            xlWs = xlWb.Worksheets.Add()
            ' Worksheets.Add with no arguments inserts the sheet before the active one and makes
            ' it active. The paste therefore lands on the new, empty sheet and not on the user's
            ' data.
            xlWs.Paste()
            ' Renaming comes after the paste. If Excel rejects the name, for example because the
            ' workbook already has a sheet with that name, the catch shows the error and the
            ' pasted sheet keeps its default name.
            xlWs.Name = GetWorksheetName("Template", "TPL", "PriceSheet")

        Catch ex As Exception
            ' Errors from any step, including a failed template fetch, surface only here. Nothing
            ' is rolled back, so a workbook or sheet added before the failure stays.
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Same steps as the price sheet handler; the sheet name is built from "Payables".
    ''' </summary>
    Private Sub Sp_PTempl_PayableTransactions_Click(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_PayableTransactions.Click

        Try

            'Variables
            Dim xlWb As Workbook
            Dim xlWs As Worksheet
            Dim objExcelApp As Microsoft.Office.Interop.Excel.Application


            SetTemplateOptions()
            tgpPasteTemplates.GetPayableTransactionsTemplate()

            'workbook
            xlWb = Globals.ThisAddIn.Application.ActiveWorkbook
            objExcelApp = Globals.ThisAddIn.Application

            If xlWb Is Nothing Then
                xlWb = objExcelApp.Workbooks.Add
            End If

            'worksheet (where will it paste to)
            xlWs = xlWb.Worksheets.Add()
            xlWs.Paste()
            xlWs.Name = GetWorksheetName("Template", "TPL", "Payables")

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps; the sheet name is built from "PO".
    ''' </summary>
    Private Sub Sp_PTempl_PurchaseOrders_Click(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_PurchaseOrders.Click

        Try

            'Variables
            Dim xlWb As Workbook
            Dim xlWs As Worksheet
            Dim objExcelApp As Microsoft.Office.Interop.Excel.Application


            SetTemplateOptions()
            tgpPasteTemplates.GetPurchaseOrderTemplate()

            'workbook
            xlWb = Globals.ThisAddIn.Application.ActiveWorkbook
            objExcelApp = Globals.ThisAddIn.Application

            If xlWb Is Nothing Then
                xlWb = objExcelApp.Workbooks.Add
            End If

            'worksheet (where will it paste to)
            xlWs = xlWb.Worksheets.Add()
            xlWs.Paste()
            xlWs.Name = GetWorksheetName("Template", "TPL", "PO")

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps; the sheet name is built from "VendorAddr".
    ''' </summary>
    Private Sub Sp_PTempl_VendorAddresses_Click(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_VendorAddresses.Click

        Try

            'Variables
            Dim xlWb As Workbook
            Dim xlWs As Worksheet
            Dim objExcelApp As Microsoft.Office.Interop.Excel.Application


            SetTemplateOptions()
            tgpPasteTemplates.GetVendorAddressTemplate()

            'workbook
            xlWb = Globals.ThisAddIn.Application.ActiveWorkbook
            objExcelApp = Globals.ThisAddIn.Application

            If xlWb Is Nothing Then
                xlWb = objExcelApp.Workbooks.Add
            End If

            'worksheet (where will it paste to)
            xlWs = xlWb.Worksheets.Add()
            xlWs.Paste()
            xlWs.Name = GetWorksheetName("Template", "TPL", "VendorAddr")

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps; the sheet name is built from "Vendors".
    ''' </summary>
    Private Sub Sp_PTempl_Vendors_Click(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_Vendors.Click

        Try

            'Variables
            Dim xlWb As Workbook
            Dim xlWs As Worksheet
            Dim objExcelApp As Microsoft.Office.Interop.Excel.Application


            SetTemplateOptions()
            tgpPasteTemplates.GetVendorMaintenanceTemplate()

            'workbook
            xlWb = Globals.ThisAddIn.Application.ActiveWorkbook
            objExcelApp = Globals.ThisAddIn.Application

            If xlWb Is Nothing Then
                xlWb = objExcelApp.Workbooks.Add
            End If

            'worksheet (where will it paste to)
            xlWs = xlWb.Worksheets.Add()
            xlWs.Paste()
            xlWs.Name = GetWorksheetName("Template", "TPL", "Vendors")

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps; the sheet name is built from "CustAddr".
    ''' </summary>
    Private Sub Sp_PTempl_CustomerAddresses_Click(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_CustomerAddresses.Click

        Try

            'Variables
            Dim xlWb As Workbook
            Dim xlWs As Worksheet
            Dim objExcelApp As Microsoft.Office.Interop.Excel.Application


            SetTemplateOptions()
            tgpPasteTemplates.GetCustomerAddressTemplate()

            'workbook
            xlWb = Globals.ThisAddIn.Application.ActiveWorkbook
            objExcelApp = Globals.ThisAddIn.Application

            If xlWb Is Nothing Then
                xlWb = objExcelApp.Workbooks.Add
            End If

            'worksheet (where will it paste to)
            xlWs = xlWb.Worksheets.Add()
            xlWs.Paste()
            xlWs.Name = GetWorksheetName("Template", "TPL", "CustAddr")

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps; the sheet name is built from "CustomerItems".
    ''' </summary>
    Private Sub Sp_PTempl_CustomerItems_Click(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_CustomerItems.Click

        Try

            'Variables
            Dim xlWb As Workbook
            Dim xlWs As Worksheet
            Dim objExcelApp As Microsoft.Office.Interop.Excel.Application


            SetTemplateOptions()
            tgpPasteTemplates.GetCustomerItemsTemplate()

            'workbook
            xlWb = Globals.ThisAddIn.Application.ActiveWorkbook
            objExcelApp = Globals.ThisAddIn.Application

            If xlWb Is Nothing Then
                xlWb = objExcelApp.Workbooks.Add
            End If

            'worksheet (where will it paste to)
            xlWs = xlWb.Worksheets.Add()
            xlWs.Paste()
            xlWs.Name = GetWorksheetName("Template", "TPL", "CustomerItems")

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps; the sheet name is built from "Customers".
    ''' </summary>
    Private Sub Sp_PTempl_Customers_Click(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_Customers.Click

        Try

            'Variables
            Dim xlWb As Workbook
            Dim xlWs As Worksheet
            Dim objExcelApp As Microsoft.Office.Interop.Excel.Application


            SetTemplateOptions()
            tgpPasteTemplates.GetCustomersTemplate()

            'workbook
            xlWb = Globals.ThisAddIn.Application.ActiveWorkbook
            objExcelApp = Globals.ThisAddIn.Application

            If xlWb Is Nothing Then
                xlWb = objExcelApp.Workbooks.Add
            End If

            'worksheet (where will it paste to)
            xlWs = xlWb.Worksheets.Add()
            xlWs.Paste()
            xlWs.Name = GetWorksheetName("Template", "TPL", "Customers")

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps; the sheet name is built from "SOP".
    ''' </summary>
    Private Sub Sp_PTempl_SalesTransactions_Click(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_SalesTransactions.Click

        Try

            'Variables
            Dim xlWb As Workbook
            Dim xlWs As Worksheet
            Dim objExcelApp As Microsoft.Office.Interop.Excel.Application


            SetTemplateOptions()
            tgpPasteTemplates.GetSalesOrderTemplate()

            'workbook
            xlWb = Globals.ThisAddIn.Application.ActiveWorkbook
            objExcelApp = Globals.ThisAddIn.Application

            If xlWb Is Nothing Then
                xlWb = objExcelApp.Workbooks.Add
            End If

            'worksheet (where will it paste to)
            xlWs = xlWb.Worksheets.Add()
            xlWs.Paste()
            xlWs.Name = GetWorksheetName("Template", "TPL", "SOP")

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "SETTINGS TAB"

    Private Sub RbBtn_FRM_Clear_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles RbBtn_FRM_Clear.Click

    End Sub

    ''' <summary>
    ''' Opens settings on the Setup tab, then re-checks activation. The registration check at the
    ''' end runs whether or not the user was allowed to open the dialog.
    ''' </summary>
    Private Sub RbBtn_SS_Tables_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles RbBtn_SS_Tables.Click

        Dim _tgpForm As frmTGPSettingsDialog

        Try

            _tgpForm = New frmTGPSettingsDialog
            ' InitialTab is set before ShowDialog so the dialog opens on this tab.
            _tgpForm.InitialTab = "Setup"

            'Person will need to be a SA or in the TGP+ Power User Group

            If IsSysAdmin = True Or IsPowerUser = True Then

                ' ShowDialog is modal, so ProceedWithActivation sees whatever the user saved in
                ' the dialog.
                _tgpForm.ShowDialog()
                If ProceedWithActivation() Then
                    ' restart connection and license checks
                    ActivateRibbon()
                    ' The ribbon is activated first, then connection info is sent to the pipe. If
                    ' activation is refused, the ribbon is deactivated and nothing is sent.
                    SendConnectionInfoTOPipe()
                Else
                    DeActivateRibbon()
                End If
            Else
                'they will get message and not see the form
                MessageBox.Show("TGP+ needs to be Setup by a System Administrator" & vbCrLf & vbCrLf & "Please contact your Dynamics GP Administrator (sa)", "TGP+ Setup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If



            'check for registration
            If IsRegistered = False Then
                ' Shown modeless and topmost, so this method returns while the license form stays
                ' open above Excel.
                Dim frmLic As New frmFindLicense
                frmLic.StartPosition = FormStartPosition.CenterScreen
                frmLic.TopMost = True
                frmLic.Show()

            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Sends the current selection through tgpPaste.JEntryPaste and shows its text result in a task
    ''' pane.
    ''' </summary>
    Private Sub Btn_Form_Paste_Click(sender As Object, e As RibbonControlEventArgs) Handles Rbbtn_FRM_Paste.Click

        Dim _result As String = ""
        Dim wbRange As Microsoft.Office.Interop.Excel.Range
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet

        Try

            ws = Globals.ThisAddIn.Application.ActiveSheet
            ' Application.Selection is whatever is selected. If that is not a cell range, for
            ' example a chart or shape, the assignment to a Range fails and the catch reports it.
            wbRange = ws.Cells.Application.Selection

            ' The range is first converted to a DataTable by Range2DataTable, and JEntryPaste
            ' returns its results as one string.
            _result = tgpPaste.JEntryPaste(Range2DataTable(wbRange))

            'populate the Copy/Paste Pane
            'And this also shows the Pane
            Dim cp As TaskPane_CopyPaste
            Dim ctp As Microsoft.Office.Tools.CustomTaskPane

            ' Any earlier results pane is removed before a new pane and control are created.
            For i As Integer = Globals.ThisAddIn.CustomTaskPanes.Count - 1 To 0 Step -1
                ' The loop counts down from the last index so that RemoveAt never shifts a pane
                ' the loop has not yet checked. Matching is by exact title, so the title used when
                ' adding below must stay the same.
                If Globals.ThisAddIn.CustomTaskPanes(i).Title = "TGP+ Copy/Paste" Then
                    Globals.ThisAddIn.CustomTaskPanes.RemoveAt(i)
                End If
            Next

            cp = New TaskPane_CopyPaste
            ' Adding the control under the fixed title is what lets the next click find and remove
            ' this pane.
            ctp = Globals.ThisAddIn.CustomTaskPanes.Add(cp, "TGP+ Copy/Paste")
            ' The result text goes into the pane's textbox before the pane is made visible.
            cp.txtResults.Text = _result
            ctp.Visible = True

        Catch ex As Exception

            ' _result starts as an empty string. If JEntryPaste already returned, its text is
            ' appended here so the results are not lost when building the pane fails.
            MessageBox.Show("Error display Journal Entry paste results:  " & ex.Message & vbCr & vbCr & _result, "TitaniumGP")
        End Try
    End Sub

    Private Sub RbBtn_FRM_Previous_Click(sender As Object, e As RibbonControlEventArgs) Handles RbBtn_FRM_Previous.Click

    End Sub

    Private Sub RbBtn_FRM_First_Click(sender As Object, e As RibbonControlEventArgs) Handles RbBtn_FRM_First.Click

    End Sub

    ''' <summary>
    ''' Opens the settings dialog on the SecurityRoles tab. Unlike the Setup path, it does no
    ''' IsSysAdmin/IsPowerUser check, no activation step and no error handling.
    ''' </summary>
    Private Sub RbBtn_SecurityRoles_Click(sender As Object, e As RibbonControlEventArgs)
        Dim _tgpForm As frmTGPSettingsDialog


        _tgpForm = New frmTGPSettingsDialog
        _tgpForm.InitialTab = "SecurityRoles"
        _tgpForm.ShowDialog()

    End Sub
End Class
