' Handles several of the RibTitaniumGP ribbon's button clicks, mostly by handing off to shared
' helpers such as UploadPO, SetupTaskPanes, CreateSubscription and AddModCustomProperties. The
' conditional block picks the imported namespaces from the VSTO_VER symbol: values 140 and 150
' bring in SqlClient, WCF and Office interop, and any other value brings in
' TGPConn2018_x64.TitaniumGP instead. The handlers share no state of their own. The activation
' handler depends on the shared sConn connection being open, and the price-list handler depends on
' its template steps running before the paste.
#If VSTO_VER = 140 Or VSTO_VER = 150 Then
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports Microsoft.Office.Interop


#Else
Imports TGPConn2018_x64.TitaniumGP

#End If

Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Excel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Office = Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports Tools = Microsoft.Office.Tools


Partial Public Class RibTitaniumGP
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase


    Private Sub btnPOFormUpdate_Click(sender As Object, e As RibbonControlEventArgs) Handles btnPOFormUpdate.Click
        UploadPO()
    End Sub

    Private Sub sp_PTempl_PriceSheet_Click_1(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_PriceLists.Click
        Try
            ' Template options are set before the template is fetched, so the fetch runs with the
            ' current settings.
            SetTemplateOptions()
            tgpPasteTemplates.GetItemPriceListTemplate()

            Dim thisWorksheet As Microsoft.Office.Interop.Excel.Worksheet
            Dim referencedWorkbook As Microsoft.Office.Interop.Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim excelApp As Microsoft.Office.Interop.Excel.Application
            excelApp = Globals.ThisAddIn.Application
            ' ActiveWorkbook is Nothing when no workbook is open, so a new one is created to
            ' receive the sheet.
            If referencedWorkbook Is Nothing Then referencedWorkbook = excelApp.Workbooks.Add

            thisWorksheet = referencedWorkbook.Worksheets.Add()
            ' Paste takes whatever is on the clipboard, so this only yields the template if the
            ' call above left it there.
            thisWorksheet.Paste()

            ' The sheet is renamed only after the paste, so if naming throws, the catch shows the
            ' error but the pasted sheet remains.
            thisWorksheet.Name = GetWorksheetName("Template", "TPL", "ItemPriceList", "")

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub spForms_Click(sender As Object, e As RibbonControlEventArgs) Handles spForms.Click

    End Sub

    Private Sub btnReportsPane_Click(sender As Object, e As RibbonControlEventArgs) Handles btnReportsPane.Click
        ' All panes are closed before the reports pane is toggled, so at most the reports pane is
        ' left open.
        SetupTaskPanes("", "CLOSEALL")
        SetupTaskPanes("TGPTASKPANE_REPORTS", "OPENCLOSE")

    End Sub

    Private Sub RbBtn_Help_Purchase_Click(sender As Object, e As RibbonControlEventArgs) Handles RbBtn_Help_Purchase.Click

        CreateSubscription()


    End Sub

    Private Sub btnActivationCode_Click(sender As Object, e As RibbonControlEventArgs) Handles btnActivationCode.Click
        ' The license form opens only while sConn reports Open. Otherwise the user is told to log
        ' in first.
        If sConn.State = ConnectionState.Open Then
            Dim newForm As New frmFindLicense
            newForm.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            newForm.TopMost = True
            ' Show is modeless, so the ribbon stays usable while the TopMost form stays above
            ' Excel.
            newForm.Show()
        Else
            AdvMessage("Please login into TGP+ before entering an activation code", "TGP+ Activation", 0, 0, "", Drawing.Color.Red, "Normal")
        End If

    End Sub

    Private Sub RbBtn_SL_ClearRefresh_Click(sender As Object, e As RibbonControlEventArgs) Handles RbBtn_SL_ClearRefresh.Click
        Try
            ' Writes the SmarterList marker, then sets each TGPSL and INT_SL property to a
            ' placeholder: a single space, 0 for the row id, or a 1900/01/01 timestamp.
            AddModCustomProperties("SmarterList", "TitaniumGP")
            AddModCustomProperties("TGPSL_Module", " ")
            AddModCustomProperties("TGPSL_Entity", " ")
            AddModCustomProperties("TGPSL_Smartlist", " ")
            AddModCustomProperties("TGPSL_A81RowID", 0)
            AddModCustomProperties("TGPSL_TimeStamp", "1900/01/01")
            AddModCustomProperties("TGPSL_User", " ")
            AddModCustomProperties("TGPSL_Filename", " ")
            AddModCustomProperties("TGPSL_FullFilename", " ")
            AddModCustomProperties("TGPSL_Workstation", " ")
            AddModCustomProperties("TGPSL_UserDomainName", " ")
            AddModCustomProperties("TGPSL_UserEmail", " ")
            AddModCustomProperties("TGPSL_Changed", " ")
            AddModCustomProperties("TGPSL_Company", " ")
            AddModCustomProperties("TGPSL_Database", " ")
            AddModCustomProperties("TGPSL_Server", " ")
            AddModCustomProperties("TGPSL_GPUser", " ")
            AddModCustomProperties("TGPSL_SmartListType", "")
            AddModCustomProperties("TGPSL_Dictionary", " ")
            AddModCustomProperties("TGPSL_Records", " ")
            AddModCustomProperties("TGPSL_ColumnList", " ")
            AddModCustomProperties("TGPSL_Tables", " ")
            AddModCustomProperties("TGPSL_OrderBy", " ")
            AddModCustomProperties("INT_SL_OrderBy", " ")
            AddModCustomProperties("TGPSL_Filter", " ")
            AddModCustomProperties("INT_SL_Where", " ")
            AddModCustomProperties("TGPSL_OrderBy", " ")
            AddModCustomProperties("INT_SL_OrderBy", " ")
            AddModCustomProperties("TGPSL_NodeTag", " ")
            AddModCustomProperties("TGPSL_Company", " ")

            ' Runs after all the writes so that the property display reflects the reset values.
            ShowTGPWorksheetProperties()

        Catch ex As Exception
        End Try

    End Sub
End Class
