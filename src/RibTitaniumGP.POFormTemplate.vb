' Builds a blank purchase-order form on a new worksheet in the active workbook, ready for later
' data binding. POFormTemplate adds the sheet, names it, and stores custom properties that record
' a data set and three table names. It then fills and formats header cells, and creates a table
' for line items. Finally it defines names whose "TGP.Table.Column" prefixes match those stored
' table properties. Any failure after the sheet is added is reported in a message box.
Option Strict Off

Imports System.Data.SqlClient
Imports System.Security.AccessControl
Imports System.Reflection.Emit
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class RibTitaniumGP
    Inherits RibbonBase

    Private Sub POFormTemplate()
        'Create a new worksheet
        Dim WB As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
        ' The sheet is added before the Try, so if a later step throws, the new sheet stays in the
        ' workbook with whatever was done so far.
        Dim WS As Excel.Worksheet = WB.Worksheets.Add
        Try

            ' The name comes from the global SQL server, the intercompany ID and the two literal
            ' strings. If Excel rejects the name, for example because it is already taken, control
            ' jumps to the Catch.
            WS.Name = TGPFunctions.GetWorksheetName(TitaniumGP.TGP_GlobalSQLServer, TitaniumGP.TGP_GlobalIntercompanyID, "Form", "POForm")

            'Add a custom property with databinding info
            WS.CustomProperties.Add("RowID", 25)
            ' The TGP.Table1 to TGP.Table3 values below are the same prefixes used by the cell
            ' names defined at the end of this method, so the two must be kept in step when either
            ' is changed.
            WS.CustomProperties.Add("TGP.DataSet", "PO")
            WS.CustomProperties.Add("TGP.Table1", "TGP.PurchaseOrderWork")
            WS.CustomProperties.Add("TGP.Table2", "TGP.PurchaseOrderLine")
            WS.CustomProperties.Add("TGP.Table3", "TGP.PMVendorMasterFile")

            Dim lp_oExcel As Excel.Application = WS.Cells.Application
            Dim lp_oExcelWR As Excel.Range = lp_oExcel.Selection

            'Format Cells (background and borders)
            WS.Range("B8:C8").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#736496")
            ' The first color is used for section header rows, which later get white bold text.
            ' The second color shades some of the detail rows under those headers.
            WS.Range("B9:C9").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("B11:C11").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("B13:C13").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("F2:G2").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#736496")
            WS.Range("F3:G3").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("F5:G5").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#736496")
            WS.Range("F6:G6").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("F8:G8").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#736496")
            WS.Range("F9:G9").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("F11:G11").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("F13:G13").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("B16:G16").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#736496")
            WS.Range("B17:G17").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("B19:G19").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#736496")
            WS.Range("F31:G31").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("F33:G33").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#EFEEF6")
            WS.Range("F34:G34").Interior.Color = System.Drawing.ColorTranslator.FromHtml("#736496")

            'Format Cells (fonts)
            WS.Range("B8:C8").Font.Color = System.Drawing.Color.White
            ' Each range made white and bold here is one of the ranges filled with the header
            ' color above.
            WS.Range("F2:G2").Font.Color = System.Drawing.Color.White
            WS.Range("F5:G5").Font.Color = System.Drawing.Color.White
            WS.Range("B16:G16").Font.Color = System.Drawing.Color.White
            WS.Range("B19:G19").Font.Color = System.Drawing.Color.White
            WS.Range("F34:G34").Font.Color = System.Drawing.Color.White
            WS.Range("B8:C8").Font.Bold = True
            WS.Range("F2:G2").Font.Bold = True
            WS.Range("F5:G5").Font.Bold = True
            WS.Range("B16:G16").Font.Bold = True
            WS.Range("B19:G19").Font.Bold = True
            WS.Range("F34:G34").Font.Bold = True

            'Pre-Size the cells
            WS.Range("B1").ColumnWidth = 15
            ' Column D is wider because it holds the line-item Description and the Buyer value.
            WS.Range("C1").ColumnWidth = 15
            WS.Range("D1").ColumnWidth = 50
            WS.Range("E1").ColumnWidth = 15
            WS.Range("F1").ColumnWidth = 15
            WS.Range("G1").ColumnWidth = 15

            'Place Header Data
            WS.Range("B8").Value = "Vendor"
            WS.Range("B9").Value = "Name:"
            WS.Range("B10").Value = "Company Name:"
            WS.Range("B11").Value = "Street Address:"
            WS.Range("B12").Value = "City, State, Zip:"
            WS.Range("B13").Value = "Phone:"
            WS.Range("B14").Value = "Email Adddress:"
            ' The labels in F2:G2 and B16:C16 sit above F3:G3 and B17:C17. Names for the PO number
            ' and document date are defined on those cells further down.
            WS.Range("F2").Value = "PO Number"
            WS.Range("G2").Value = "PO Date"
            WS.Range("F5").Value = "Deliver To"
            WS.Range("F8").Value = "Ship To"
            WS.Range("F9").Value = "Name:"
            WS.Range("F10").Value = "Company Name:"
            WS.Range("F11").Value = "Street Address:"
            WS.Range("F12").Value = "City, State, Zip:"
            WS.Range("F13").Value = "Phone:"
            WS.Range("F14").Value = "Email Adddress:"
            WS.Range("B16").Value = "PO Number"
            WS.Range("C16").Value = "Date"
            WS.Range("D16").Value = "Buyer"
            WS.Range("E16").Value = "Vendor No"
            WS.Range("F16").Value = "Terms"
            WS.Range("G16").Value = "Ship Via"

            'Add "Line Items" header 
            WS.Range("B19").Value = "#"
            WS.Range("C19").Value = "Part No"
            WS.Range("D19").Value = "Description"
            WS.Range("E19").Value = "Quantity"
            WS.Range("F19").Value = "Unit Price"
            WS.Range("G19").Value = "Amount"

            ' These labels sit next to G31:G34, which get the totals names further down.
            WS.Range("F31").Value = "Subtotal"
            WS.Range("F32").Value = "Tax"
            WS.Range("F33").Value = "Freight"
            WS.Range("F34").Value = "Total"

            'Add data to (named) cells
            WS.Range("B20").Name = "TGP.PurchaseOrderLine.LineNumber"
            WS.Range("C20").Name = "TGP.PurchaseOrderLine.ItemNumber"
            WS.Range("D20").Name = "TGP.PurchaseOrderLine.ItemDescription"
            WS.Range("E20").Name = "TGP.PurchaseOrderLine.QtyOrdered"
            WS.Range("F20").Name = "TGP.PurchaseOrderLine.UnitCost"
            WS.Range("G20").Name = "TGP.PurchaseOrderLine.ExtendedCost"

            'Add table to the worksheet
            Dim lp_TableRange As Excel.Range = WS.Range("B19:G20")
            ' The range is the header row 19 plus one data row 20, so the table's columns line up
            ' with the names just set on B20:G20.
            Dim lp_Table As Excel.ListObject = WS.ListObjects.AddEx(SourceType:=Excel.XlListObjectSourceType.xlSrcRange, [Source]:=lp_TableRange, XlListObjectHasHeaders:=Excel.XlYesNoGuess.xlYes)
            ' Table names must be unique in the workbook, so the sheet name is included to tell
            ' one PO form's table from another's.
            lp_Table.Name = WS.Name.Trim + "_PODetTable"
            ' A second empty data row is added, which extends the table to row 21.
            lp_Table.ListRows.AddEx()

            'Add data to (named) cells
            'TGP.PurchaseOrderWork database variables
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.PONumber", RefersTo:=WS.Range("F3"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.DocumentDate", RefersTo:=WS.Range("G3"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.Contact", RefersTo:=WS.Range("F6"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.VendorName", RefersTo:=WS.Range("C9"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.PONumber", RefersTo:=WS.Range("B17"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.DocumentDate", RefersTo:=WS.Range("C17"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.BuyerID", RefersTo:=WS.Range("D17"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.VendorID", RefersTo:=WS.Range("E17"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.PaymentTermsID", RefersTo:=WS.Range("F17"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.ShippingMethod", RefersTo:=WS.Range("G17"))
            ' The totals names point at column G beside the labels in F31:F34.
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.Subtotal", RefersTo:=WS.Range("G31"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.TaxAmount", RefersTo:=WS.Range("G32"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.FreightAmount", RefersTo:=WS.Range("G33"))
            WS.Names.Add(Name:="TGP.PurchaseOrderWork.Subtotal", RefersTo:=WS.Range("G34"))
            'TGP.PMVendorMasterFile database variables
            WS.Names.Add(Name:="TGP.PMVendorMasterFile.VendorContact", RefersTo:=WS.Range("C10"))
            WS.Names.Add(Name:="TGP.PMVendorMasterFile.Address1", RefersTo:=WS.Range("C11"))
            WS.Names.Add(Name:="TGP.PMVendorMasterFile.City", RefersTo:=WS.Range("C12"))
            WS.Names.Add(Name:="TGP.PMVendorMasterFile.PhoneNumber1", RefersTo:=WS.Range("C13"))

            'Location Master File variables (Warehouse tab)
            WS.Names.Add(Name:="TGP.DeliverTo", RefersTo:=WS.Range("C14"))

        Catch lp_ex As Exception
            ' Only the message text is shown. The half-built sheet is not removed and the
            ' exception is not rethrown.
            MessageBox.Show("Error adding PO Form: " + lp_ex.Message)
        End Try
    End Sub
End Class
