Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>The paste templates: the Templates split button's buttons, its two option check boxes and the target toggle.</summary>
Public Class TemplateTests

    ''' <summary>The ribbon behind its gates, with the copy/paste group enabled and a fresh workbook active.</summary>
    Private Shared Function Ribbon() As RibTitaniumGP
        AddIn()
        ' The flag is set and the group is shown so the template buttons act; the new workbook
        ' gives each test a known sheet count.
        TitaniumGP.EnabledCopyPaste = True
        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1
        rib.RbGrp_CopyPaste.Visible = True
        Globals.ThisAddIn.Application.Workbooks.Add()
        Return rib
    End Function

    ''' <summary>Clicks the control as the user would; any dialog it shows fails the test.</summary>
    Private Shared Sub Click(click As Action)
        ' Every dialog is answered OK so none blocks the test, and Assert.Empty fails if even one
        ' was shown.
        Assert.Empty(Answering(DialogResult.OK, click))
    End Sub

    ''' <summary>The last row of the active sheet that holds something: the template's header row.</summary>
    Private Shared Function HeaderRow() As List(Of String)
        ' A1:GZ30 is read in one call as a 1-based 2-D array; GZ is column 208 (7 × 26 + 26),
        ' which matches the column loop below.
        Dim a As Array = CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet).Range("A1:GZ30").Value
        Dim header As New List(Of String)
        For r As Integer = 1 To 30
            Dim cells = Enumerable.Range(1, 208).Select(Function(c) CStr(a.GetValue(r, c))).ToList
            ' Each non-blank row replaces the one before, so the last non-blank row in the first
            ' 30 wins; blank cells are dropped, and a sheet with no values gives an empty list.
            If cells.Any(Function(s) s <> "") Then header = cells.Where(Function(s) s <> "").ToList
        Next
        Return header
    End Function

    <Fact>
    Public Sub TemplateButtonMakesANewUniquelyNamedSheetWithItsColumns()
        Dim rib = Ribbon()
        Dim wb As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
        Click(Sub() rib.sp_PTempl_Accounts.PerformClick())
        Click(Sub() rib.sp_PTempl_Accounts.PerformClick())
        ' The first sheet plus one per click gives 3; the second sheet gets the suffix _2 because
        ' TPL_Accounts is already taken.
        Assert.Equal(3, wb.Worksheets.Count)
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Assert.Equal("TPL_Accounts_2", ws.Name)
        Dim header = HeaderRow()
        Assert.Equal(25, header.Count)
        Assert.Equal({"Account", "Account Alias", "Account Type"}, header.Take(3))
        Assert.Equal("Include In Lookup For Payroll", header.Last)
        ' A7 holds the guidance text for the account column, which is not part of the header row.
        Assert.Equal("Account Number with or without dashes", ws.Range("A7").Value)
    End Sub

    <Fact>
    Public Sub AllFieldsAddsTheExtendedColumns()
        Dim rib = Ribbon()
        ' Unchecked explicitly so the first click gives the basic 13 columns; clicking the box
        ' then turns it on, and the extended set has 65.
        rib.Chk_SP_Templates_AllFields.Checked = False
        Click(Sub() rib.sp_PTempl_Items.PerformClick())
        Assert.Equal(13, HeaderRow().Count)
        Click(Sub() rib.Chk_SP_Templates_AllFields.PerformClick())
        Click(Sub() rib.sp_PTempl_Items.PerformClick())
        Assert.Equal(65, HeaderRow().Count)
        ' A4 records which option built the sheet.
        Assert.StartsWith("Options: Extended", CStr(CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet).Range("A4").Value))
    End Sub

    <Fact>
    Public Sub SalesTemplateReadsTheCompanyLabelsAndTheUserCreditLimitSetting()
        Connect()
        Dim dlg As New frmTGPSettingsDialog
        ' The tables must exist for SaveConfig to store the per-user credit-limit setting below.
        dlg.CreateTables()
        Dim rib = Ribbon()
        rib.chk_SP_Templates_MultiDoc.Checked = True
        Try
            Click(Sub() rib.sp_PTempl_SalesTransactions.PerformClick())
            Dim header = HeaderRow()
            Assert.Equal("TPL_SOP", CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet).Name)
            Assert.Equal({"Tracking Number", "Promise Date", "Date Field 2", "Region", "Sales Channel", "List 3", "Web Order No", "Text Field 2"},
                         header.SkipWhile(Function(s) s <> "Tracking Number").Take(8))
            Assert.Equal("Quantity Shortage Option", header.Last)

            ' The setting is stored for the current user only, and once it is on, the credit-limit
            ' column is added as the last one.
            dlg.SaveConfig("EnableCreditLimitColumn", TitaniumGP.TGP_GlobalUserID, "true")
            Click(Sub() rib.sp_PTempl_SalesTransactions.PerformClick())
            Assert.Equal("Check Credit Limit", HeaderRow().Last)
        Finally
            ' Finally writes "" back so later tests see no credit-limit column.
            dlg.SaveConfig("EnableCreditLimitColumn", TitaniumGP.TGP_GlobalUserID, "")
        End Try
    End Sub

    <Fact>
    Public Sub JournalEntryFollowsTheTemplateTargetToggle()
        Dim rib = Ribbon()
        Dim wb As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
        Dim sheet1 As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        rib.tglBtnTemplate.Checked = False
        Click(Sub() rib.tglBtnTemplate.PerformClick())
        ' Starting unchecked, one click checks the toggle and its label becomes "To Clipboard".
        Assert.Equal("To Clipboard", rib.tglBtnTemplate.Label)
        Click(Sub() rib.sp_PTempl_JournalEntries.PerformClick())
        Assert.Equal(1, wb.Worksheets.Count)
        Assert.Same(sheet1, Globals.ThisAddIn.Application.ActiveSheet)
        ' In this mode no sheet is added and the active sheet stays the same, yet the header can
        ' still be read on it.
        Assert.Contains("Distribution Reference", HeaderRow())

        Click(Sub() rib.tglBtnTemplate.PerformClick())
        Click(Sub() rib.sp_PTempl_JournalEntries.PerformClick())
        Assert.Equal(2, wb.Worksheets.Count)
        ' Clicking the toggle again unchecks it, so the template goes to a new sheet named TPL_JE.
        Assert.Equal("TPL_JE", CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet).Name)
        Assert.Contains("Distribution Reference", HeaderRow())
    End Sub

End Class
