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


    ''' <summary>
    ''' Uploads the active purchase order sheet as one table and, on success, renames and marks the
    ''' sheet. Row 0 of the table holds field labels, row 1 the header values, and any further rows
    ''' the extra order lines.
    ''' </summary>
    Private Sub btnPOFormUpdate_Click(sender As Object, e As RibbonControlEventArgs) Handles btnPOFormUpdate.Click
        Dim sResult As String = ""
        Try
            Dim activeSheet As Microsoft.Office.Interop.Excel.Worksheet
            Dim thisWorkbook As Microsoft.Office.Interop.Excel.Workbook

            activeSheet = Globals.ThisAddIn.Application.ActiveSheet
            thisWorkbook = Globals.ThisAddIn.Application.ActiveWorkbook

            Globals.Factory.GetVstoObject(activeSheet)

            ' The Action column tells the paste routine each row's role: "Action" on the label
            ' row, "UpdateLine" on the data rows.
            Dim headerDT As New Data.DataTable
            headerDT.Columns.Add("Action")
            Dim nextRow As Data.DataRow = headerDT.Rows.Add()
            nextRow.Item("Action") = "Action"
            headerDT.Rows.Add()

            Dim thisName As Microsoft.Office.Interop.Excel.Name
            Dim xCtr As Integer = 1
            Dim PONum As String = ""
            Dim PONumCtr As Integer

            ' Every matching name gets its own HdrColN column, even when its cell is empty. This
            ' keeps the column of the PO number in step with PONumCtr.
            For Each thisName In activeSheet.Names
                If (thisName.Name.Contains("frmTGP_PurchaseOrderWork_PONumber")) Then
                    PONum = activeSheet.Range(thisName.Value).Value.trim()
                    PONumCtr = xCtr
                End If

                If (thisName.Name.Contains("frmTGP_PurchaseOrderWork_")) Then
                    headerDT.Columns.Add("HdrCol" & xCtr.ToString.Trim(), System.Type.GetType("System.String"))
                    Dim tempRng As Microsoft.Office.Interop.Excel.Range
                    tempRng = activeSheet.Range(thisName.RefersTo.ToString.Replace("""", ""))

                    If tempRng(1).Value IsNot Nothing Then
                        headerDT.Rows(0).SetField(Of String)("HdrCol" & xCtr.ToString.Trim(), thisName.Name.ToString.Replace(activeSheet.Name.ToString.Trim() & "!" & "TGP_PurchaseOrderWork_", ""))
                        ' The PO number column is always labelled "PONumber", whatever prefix its
                        ' name carries.
                        If (thisName.Name.Contains("PONumber")) Then
                            headerDT.Rows(0).SetField(Of String)("HdrCol" & xCtr.ToString.Trim(), "PONumber")
                        End If
                        headerDT.Rows(1).SetField(Of String)("HdrCol" & xCtr.ToString.Trim(), tempRng(1).Value.ToString)
                    End If
                    xCtr = xCtr + 1
                End If
            Next

            Dim curRng As Microsoft.Office.Interop.Excel.Range
            curRng = activeSheet.Range("frmTGP_PODet")
            ' Offset(-1) moves the whole block up one row, so the row above the named range is
            ' read and the block's last row is left out.
            curRng = activeSheet.Range(curRng.Address).Offset(-1)
            Dim DetailDT1 As Data.DataTable = Range2DataTable(curRng)
            curRng = activeSheet.Range("frmTGP_PODet2")
            curRng = activeSheet.Range(curRng.Address).Offset(-1)
            Dim DetailDT2 As Data.DataTable = Range2DataTable(curRng)

            ' The prefixes keep the columns of the two detail blocks apart from each other and
            ' from the HdrColN columns. For example, "Column2" of the first block becomes
            ' "PODET1Column2".
            For Each colCtr As Data.DataColumn In DetailDT1.Columns
                headerDT.Columns.Add("PODET1" & colCtr.ColumnName.ToString)
            Next
            For Each colCtr As Data.DataColumn In DetailDT2.Columns
                headerDT.Columns.Add("PODET2" & colCtr.ColumnName.ToString)
            Next

            ' Detail rows 0 and 1 are merged into the existing label and value rows, and later
            ' rows are appended. The second detail block must have at least as many rows as the
            ' first, or the row index throws.
            For RowCtr As Integer = 0 To DetailDT1.Rows.Count - 1
                ' nextRow is still row 0 here, so its Action is put back to "Action" after pass 0
                ' set it to "UpdateLine".
                If RowCtr = 1 Then
                    nextRow.Item("Action") = "Action"
                End If
                If RowCtr > headerDT.Rows.Count - 1 Then
                    nextRow = headerDT.Rows.Add()
                    ' Appended rows get the PO number copied in, so every line carries it.
                    nextRow.Item("HdrCol" & PONumCtr.ToString.Trim) = PONum
                    nextRow.Item("Action") = "UpdateLine"
                Else
                    nextRow = headerDT.Rows(RowCtr)
                    nextRow.Item("Action") = "UpdateLine"
                End If
                For Each colCtr As Data.DataColumn In headerDT.Columns
                    If DetailDT1.Columns.Contains(colCtr.ColumnName.ToString.Replace("PODET1", "")) Then nextRow.Item(colCtr.ColumnName.ToString) = DetailDT1.Rows(RowCtr).Item(colCtr.ColumnName.ToString.Replace("PODET1", ""))
                    If DetailDT2.Columns.Contains(colCtr.ColumnName.ToString.Replace("PODET2", "")) Then nextRow.Item(colCtr.ColumnName.ToString) = DetailDT2.Rows(RowCtr).Item(colCtr.ColumnName.ToString.Replace("PODET2", ""))
                Next
            Next

            Dim deleteRows() As Data.DataRow
            deleteRows = headerDT.Select("PODet1Column2 IS Null ")
            For Each deleteRow As Data.DataRow In deleteRows
                deleteRow.Delete()
            Next
            ' Delete only marks rows. AcceptChanges removes them before the table is passed on.
            headerDT.AcceptChanges()

            sResult = TGPPaste.POEntryPaste(headerDT)
            ' A null result is replaced so the string checks below cannot fail on Nothing.
            If sResult Is Nothing Then sResult = "No message Supplied"

            ' Success means ": " and a carriage return both appear past the first character and
            ' "Error" does not. The PO number is the text between the first ":" and the first CR.
            ' For example, "PO Number: PO123" & vbCr gives "PO123".
            If (sResult.IndexOf(": ") > 0 And sResult.IndexOf(ControlChars.Cr) > 0 And (Not sResult.Contains("Error"))) Then
                PONum = sResult.Substring(sResult.IndexOf(":") + 1, sResult.IndexOf(ControlChars.Cr) - sResult.IndexOf(":") - 1).Trim

                ' If Excel rejects this name, for example because it is longer than 31 characters,
                ' the upload has already gone through, but the marking below and the pane update
                ' are skipped.
                activeSheet.Name = "frmTGP_PO_" & PONum

                For Each thisName In activeSheet.Names
                    If (thisName.Name.Contains("frmTGP_PurchaseOrderWork_PONumber")) Then
                        Dim tempRng As Microsoft.Office.Interop.Excel.Range
                        tempRng = activeSheet.Range(thisName.RefersTo.ToString.Replace("""", ""))
                        tempRng.Value = PONum
                    End If
                    If (thisName.Name.Contains("frmTGP_PurchaseOrderWork_UserWhoEntered")) Then
                        Dim tempRng As Microsoft.Office.Interop.Excel.Range
                        tempRng = activeSheet.Range(thisName.RefersTo.ToString.Replace("""", ""))
                        tempRng.Value = TGP_GlobalUserID & " - " & TGP_GlobalUserName
                    End If
                    If (thisName.Name.Contains("frmTGP_PurchaseOrderWork_Status")) Then
                        Dim tempRng As Microsoft.Office.Interop.Excel.Range
                        tempRng = activeSheet.Range(thisName.RefersTo.ToString.Replace("""", ""))
                        tempRng.Value = "Saved to GP"
                        tempRng.Style = "Good"
                    End If
                    If (thisName.Name.Contains("frmTGP_PurchaseOrderLine_")) Then
                        Dim tempRng As Microsoft.Office.Interop.Excel.Range
                        tempRng = activeSheet.Range(thisName.RefersTo.ToString.Replace("""", ""))
                        tempRng.Interior.Color = Drawing.Color.LightGray
                    End If
                Next
            End If

            ' The result goes to the pane only when the pane exists and is visible. Otherwise it
            ' is shown in a message box.
            If uTaskPaneCopyPaste Is Nothing Then
                MessageBox.Show("Upload message:" & sResult, "TGP+ PO Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If uTaskPaneCopyPaste.Visible Then
                    RefreshCopyPastePane(True)
                    uTaskPaneCopyPaste.txtResults.Text = sResult
                Else
                    MessageBox.Show("Upload message:" & sResult, "TGP+ PO Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ' sResult is appended so the upload message is not lost when later steps fail.
            MessageBox.Show("Error display Purchase Order paste results: " & ex.Message & vbCr & vbCr & sResult, "TitaniumGP")
        End Try
        Exit Sub

    End Sub

    Private Sub sp_PTempl_PriceSheet_Click_1(sender As Object, e As RibbonControlEventArgs) Handles sp_PTempl_PriceLists.Click
        Try
            SetTemplateOptions()
            tgpPasteTemplates.GetItemPriceListTemplate()

            Dim thisWorksheet As Microsoft.Office.Interop.Excel.Worksheet
            Dim referencedWorkbook As Microsoft.Office.Interop.Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim excelApp As Microsoft.Office.Interop.Excel.Application
            excelApp = Globals.ThisAddIn.Application
            ' Creates a workbook when none is open, so there is a place to add the sheet.
            If referencedWorkbook Is Nothing Then referencedWorkbook = excelApp.Workbooks.Add

            thisWorksheet = referencedWorkbook.Worksheets.Add()
            ' Paste takes whatever is on the clipboard, so the template must have been put there
            ' by the calls above.
            thisWorksheet.Paste()

            thisWorksheet.Name = GetWorksheetName("Template", "TPL", "ItemPriceList", "")

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.Message, "TGP+ Paste Template", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub spForms_Click(sender As Object, e As RibbonControlEventArgs) Handles spForms.Click

    End Sub

    Private Sub btnReportsPane_Click(sender As Object, e As RibbonControlEventArgs) Handles btnReportsPane.Click
        SetupTaskPanes("", "CLOSEALL")
        SetupTaskPanes("TGPTASKPANE_REPORTS", "OPENCLOSE")

    End Sub

    Private Sub RbBtn_Help_Purchase_Click(sender As Object, e As RibbonControlEventArgs) Handles RbBtn_Help_Purchase.Click

        CreateSubscription()


    End Sub

    Private Sub btnActivationCode_Click(sender As Object, e As RibbonControlEventArgs) Handles btnActivationCode.Click
        ' Activation needs an open connection. Without one, the user only gets a prompt to log in.
        If sConn.State = ConnectionState.Open Then
            Dim newForm As New frmFindLicense
            newForm.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            newForm.TopMost = True
            newForm.Show()
        Else
            AdvMessage("Please login into TGP+ before entering an activation code", "TGP+ Activation", 0, 0, "", Drawing.Color.Red, "Normal")
        End If

    End Sub

    Private Sub RbBtn_SL_ClearRefresh_Click(sender As Object, e As RibbonControlEventArgs) Handles RbBtn_SL_ClearRefresh.Click
        Try
            ' Resets the sheet's list properties to placeholder values. Errors are swallowed, so a
            ' failure partway leaves the earlier properties reset with no message.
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

            ShowTGPWorksheetProperties()

        Catch ex As Exception
        End Try

    End Sub
End Class
