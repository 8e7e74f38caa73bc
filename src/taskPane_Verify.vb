' Shows a lookup of reference fields and a chart of verification results. On load, five parallel
' arrays are filled so that one index describes one field: its code, a readable description, the
' table holding it, that table's description, and the pipe-separated header spellings accepted for
' it. Choosing an entry in cmbFieldHelp copies the matching slot of every array into the labels.
' TaskPane_Verify_Refresh is Friend, so other code in the assembly can rebuild the chart from the
' verify table and the row and column counts held by TitaniumGP.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing

Public Class taskPane_Verify

    ''' <summary>
    ''' Each array has 22 slots, because VB declares the upper bound, so indices run 0 through 21.
    ''' Slot i of every array describes the same field, so a new field must go into all five arrays
    ''' at the same index.
    ''' </summary>
    Dim aField(21) As String
    Dim aFieldDesc(21) As String
    Dim aTable(21) As String
    Dim aTableDesc(21) As String
    Dim aHeaderNames(21) As String


    ''' <summary>
    ''' Fills the lookup arrays once when the pane loads. Entries follow the alphabetical order of
    ''' the field code. For example, slot 9 pairs ITEMNMBR with Item Number, table IV00101 and the
    ''' headers ITEMS, ITEM, ITEMNO, ITEMNMBR and ITEMNUMBER.
    ''' </summary>
    Private Sub taskPane_Verify_Load(sender As Object, e As EventArgs) Handles Me.Load
        aField(0) = "ACCATDSC" : aField(1) = "ACTNUMST" : aField(2) = "ASSETID" : aField(3) = "BUYERID" : aField(4) = "CHEKBKID" : aField(5) = "CURNCYID"
        aField(6) = "CUSTNMBR" : aField(7) = "EMPLOYID" : aField(8) = "ITMCLSCD" : aField(9) = "ITEMNMBR" : aField(10) = "LOCNCODE" : aField(11) = "PAYRCORD"
        aField(12) = "PYMTRMID" : aField(13) = "PLANNERID" : aField(14) = "PONUMBER" : aField(15) = "SHIPMTHD" : aField(16) = "SOPNUMBE" : aField(17) = "TAXSCHID"
        aField(18) = "UOFM" : aField(19) = "UOMSCHDL" : aField(20) = "VENDORID" : aField(21) = "VNDITNUM"

        aFieldDesc(0) = "Account Category Description" : aFieldDesc(1) = "Account Number String" : aFieldDesc(2) = "Asset ID" : aFieldDesc(3) = "Buyer ID"
        aFieldDesc(4) = "Checkbook ID"
        aFieldDesc(5) = "Currency ID" : aFieldDesc(6) = "Customer Number" : aFieldDesc(7) = "Employee ID" : aFieldDesc(8) = "Item Class Code" : aFieldDesc(9) = "Item Number"
        aFieldDesc(10) = "Location Code" : aFieldDesc(11) = "Pay Record" : aFieldDesc(12) = "Payment Terms ID" : aFieldDesc(13) = "Planner ID" : aFieldDesc(14) = "PO Number"
        aFieldDesc(15) = "Shipping Method" : aFieldDesc(16) = "SOP Number" : aFieldDesc(17) = "Tax Schedule ID" : aFieldDesc(18) = "U Of M" : aFieldDesc(19) = "U Of M Schedule"
        aFieldDesc(20) = "Vendor ID" : aFieldDesc(21) = "Vendor Item Number"

        aTable(0) = "GL00102" : aTable(1) = "GL00105" : aTable(2) = "FA00100" : aTable(3) = "POP00101" : aTable(4) = "CM00100" : aTable(5) = "MC40200"
        aTable(6) = "RM00101" : aTable(7) = "UPR00100" : aTable(8) = "IV40400" : aTable(9) = "IV00101" : aTable(10) = "IV40700" : aTable(11) = "UPR40600"
        aTable(12) = "SY03300" : aTable(13) = "IV00110" : aTable(14) = "POP10100" : aTable(15) = "SY03000" : aTable(16) = "SOP10100" : aTable(17) = "TX00102"
        aTable(18) = "IV40202" : aTable(19) = "IV40202" : aTable(20) = "PM00200" : aTable(21) = "IV00103"

        aTableDesc(0) = "Account Category Master" : aTableDesc(1) = "Account Index Master" : aTableDesc(2) = "Asset General Information Master" : aTableDesc(3) = "Buyer Master"
        aTableDesc(4) = "CM Checkbook Master" : aTableDesc(5) = "Currency Setup" : aTableDesc(6) = "RM Customer MSTR" : aTableDesc(7) = "Payroll Master" : aTableDesc(8) = "Item Class Setup"
        aTableDesc(9) = "Item Master" : aTableDesc(10) = "Site Setup" : aTableDesc(11) = "Payroll Pay Code Setup" : aTableDesc(12) = "Payment Terms Master" : aTableDesc(13) = "Planner Master"
        aTableDesc(14) = "POE Purchase Order Work" : aTableDesc(15) = "Shipping Methods Master" : aTableDesc(16) = "Sales Transaction Work" : aTableDesc(17) = "Sales/Purchases Tax Schedule Master"
        aTableDesc(18) = "Inventory U of M Schedule Detail Setup" : aTableDesc(19) = "Inventory U of M Schedule Detail Setup" : aTableDesc(20) = "PM Vendor Master File"
        aTableDesc(21) = "Item Vendor Master"

        ' Each entry is a single string of alternative column header spellings separated by "|".
        ' The combo handler splits it onto separate lines for display.
        aHeaderNames(0) = "GLCATEGORIES|ACCOUNTCATEGORY|ACCOUNTCATEGORYNUMBER|CATEGORY|GLCATEGORY|ACCATDSC"
        aHeaderNames(1) = "ACCOUNTS|ACCOUNT|ACCOUNTNUMBER|ACCOUNTNO|ACTNUMST"
        aHeaderNames(2) = "FIXEDASSET|ASSETINDEX|FIXEDASSETS|ASSET|ASSETID"
        aHeaderNames(3) = "BUYER|BUYERID"
        aHeaderNames(4) = "CHECKBOOKID|CHECKBOOK|CHECKBOOKID|CHEKBKID"
        aHeaderNames(5) = "CURRENCYID|CURRENCY|CURNCYID"
        aHeaderNames(6) = "CUSTOMERS|CUSTOMER|CUSTOMERNO|CUSTOMERNUMBER|CUSTNMBR"
        aHeaderNames(7) = "EMPLOYEES|EMPLOYID|EMPLOYEE|EMPLOYEEID"
        aHeaderNames(8) = "ITEMCLASSID|ITEMCLASSCODE|ITEMCLASS|ITMCLSCD"
        aHeaderNames(9) = "ITEMS|ITEM|ITEMNO|ITEMNMBR|ITEMNUMBER"
        aHeaderNames(10) = "LOCATIONS|LOCATION|TRXLOCATION|LOCNCODE|LOCATIONCODE|SITE|SITEID"
        aHeaderNames(11) = "PAYCODES|PAYCODE|PAYRCORD"
        aHeaderNames(12) = "PAYMENTTERMS|PAYMENTTERM|PAYTERM|PAYTERMS|PYMTRMID"
        aHeaderNames(13) = "PLANNER|PLANNERID"
        aHeaderNames(14) = "PONO|PONUMBER"
        aHeaderNames(15) = "SHIPPINGMETHOD|SHIPMTHD"
        aHeaderNames(16) = "SOPNO|SOPNUMBE"
        aHeaderNames(17) = "TAXSCHEDULE|TAXSCHEDULEID|TAXSCHID"
        aHeaderNames(18) = "UNITOFMEASURE|UOFM"
        aHeaderNames(19) = "UOFMSCHEDULE|UOFMSHED|UOMSCHDL"
        aHeaderNames(20) = "VENDORS|VENDOR|VENDORID|VENDORID"
        aHeaderNames(21) = "VENDORITEM|VENDORITEM|VENDITEM|VENDORITEMNUMBER|VNDITNUM"

    End Sub

    ''' <summary>
    ''' The selected index is used directly as the array subscript, so the combo's item order must
    ''' match the array order. When nothing is selected, SelectedIndex is -1 and the first array
    ''' access throws. The empty Catch swallows this, and all labels keep their previous text.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFieldHelp.SelectedIndexChanged
        Try
            lblField.Text = aField(cmbFieldHelp.SelectedIndex)
            lblFieldDesc.Text = aFieldDesc(cmbFieldHelp.SelectedIndex)
            lblTable.Text = aTable(cmbFieldHelp.SelectedIndex)
            lblTableDesc.Text = aTableDesc(cmbFieldHelp.SelectedIndex)
            ' For example, slot 3 holds "BUYER|BUYERID", which becomes two lines, BUYER and
            ' BUYERID, one accepted header per line.
            lblHeaderOptions.Text = aHeaderNames(cmbFieldHelp.SelectedIndex).Replace("|", vbCrLf)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole chart on each call instead of updating it in place. Any exception is
    ''' swallowed, so a failure can leave the chart partly built.
    ''' </summary>
    Friend Sub TaskPane_Verify_Refresh()
        Try
            ' Clearing comes first because adding a series or chart area whose name already exists
            ' throws. Without it, a second refresh would stop at the first Add.
            Chart1.Series.Clear()
            Chart1.ChartAreas.Clear()
            Chart1.Titles.Clear()
            Chart1.Legends.Clear()

            ' The bound table must expose columns named ProcesName, Value1 and Value2, because the
            ' series below bind to them by name.
            Chart1.DataSource = TitaniumGP.TGPVerify_Table
            Chart1.ChartAreas.Add("Area0")
            Chart1.Series.Add("Found")
            Chart1.Series.Add("Not Found")
            Chart1.Titles.Add("TopTitle").Text = "Verify Results"
            ' The legend title carries the counts, for example "Rows:120 Columns:8".
            Chart1.Legends.Add("FirstLegend").Title = "Rows:" + TitaniumGP.TGPVerify_Rows.ToString + " Columns:" + TitaniumGP.TGPVerify_Cols.ToString

            Chart1.Legends(0).Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Bottom
            Chart1.Legends(0).Alignment = System.Drawing.StringAlignment.Far

            ' Both series share the ProcesName category. As stacked bars, each process gets one
            ' horizontal bar with the Found segment (Value1) and the Not Found segment (Value2)
            ' end to end. For example, 90 found and 10 not found give a bar of length 100 with
            ' both counts labelled.
            Chart1.Series(0).XValueMember = "ProcesName"
            Chart1.Series(0).YValueMembers = "Value1"
            Chart1.Series(0).IsValueShownAsLabel = True
            Chart1.Series(0).ChartType = SeriesChartType.StackedBar

            Chart1.Series(1).XValueMember = "ProcesName"
            Chart1.Series(1).YValueMembers = "Value2"
            Chart1.Series(1).IsValueShownAsLabel = True
            Chart1.Series(1).ChartType = SeriesChartType.StackedBar
        Catch ex As Exception
        End Try

    End Sub

End Class
