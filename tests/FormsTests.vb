Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>The Journal Entry and Purchase Order forms: built from the ribbon, listed, loaded, cleared and uploaded through the ScrollRecords pane.</summary>
Public Class FormsTests

    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so this runs before every test.
    ''' AddIn builds the add-in and its registry entries only on its first call, and every later
    ''' call returns the same instance.
    ''' </summary>
    Public Sub New()
        AddIn()
    End Sub

    ''' <summary>Behind the gates, in a new workbook: the form built by its ribbon button; returns its sheet.</summary>
    Private Shared Function BuildForm(button As Microsoft.Office.Tools.Ribbon.RibbonControl) As Excel.Worksheet
        ' Connect logs in to company TWO. The three flags are then set directly, so the form
        ' button runs as it would for an activated, licensed user with forms enabled, whatever the
        ' login left them as.
        Connect()
        TitaniumGP.Activated = True : TitaniumGP.GoodLicense = True : TitaniumGP.EnabledForms = True
        Globals.ThisAddIn.Application.Workbooks.Add()
        ' Every pane is closed before the click, so the ScrollRecords pane that Pane() reads
        ' afterwards belongs to this form and not to an earlier test's.
        TGPFunctions.CloseAllPanes()
        ' Any dialog the button raises is answered OK and recorded. The empty assertion makes a
        ' build that shows a message fail here, instead of failing later on a cell check.
        Dim seen = Answering(DialogResult.OK, Sub() button.PerformClick())
        Assert.Empty(seen)
        ' The button leaves the new form sheet active, so the active sheet is the form.
        Return Globals.ThisAddIn.Application.ActiveSheet
    End Function

    ''' <summary>
    ''' The pane is read through the shared field on each call, so a call made after the pane is
    ''' rebuilt still reaches the current one.
    ''' </summary>
    Private Shared Function Pane() As TaskPane_ScrollRecords
        Return TitaniumGP.uTaskPaneScrollRecords
    End Function

    ''' <summary>
    ''' The active form is uploaded from the pane, and each dialog is answered OK. The returned
    ''' captions and texts are where the tests look for the saved number or an error.
    ''' </summary>
    Private Shared Function Upload() As List(Of String)
        Return Answering(DialogResult.OK, Sub() Pane().btnUpload.PerformClick())
    End Function

    <Fact>
    Public Sub JournalEntryFormIsBuiltWithItsNamesAndLists()
        Dim ws = BuildForm(Globals.Ribbons.Ribbon1.btn_Form_JournalEntry)
        Dim wb As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
        ' The form's sheet name and the pane's entity list both identify the journal entry form,
        ' and C4 shows the connected company's name.
        Assert.Equal("FIN_JE", ws.Name)
        Assert.Equal("Journal Entries", Pane().CmbEntity.Text)
        Assert.Equal("Fabrikam, Inc.", ws.Range("C4").Value)
        ' The batch-number name holds the cell address as a text constant rather than a range
        ' reference, so RefersTo is compared as that literal formula.
        Assert.Equal("=""G5""", ws.Names.Item("frmTGP_JEHdr_BatchNumber").RefersTo)
        ' Assert.Subset takes the superset first. The account IDs read from the workbook name form
        ' the superset, and both accounts that the upload test posts to must be in it.
        Assert.Subset(New HashSet(Of Object)(CType(wb.Names.Item("tbl_FIN_AccountsID").RefersToRange.Value2, Object(,)).Cast(Of Object)), New HashSet(Of Object)({"000-1100-00", "000-4100-00"}))
        ' The accounts table's second column holds descriptions, and its first row belongs to the
        ' first account.
        Assert.Equal("Cash - Operating Account", wb.Names.Item("tbl_FIN_Accounts").RefersToRange.Cells(1, 2).Value)
        ' Value2 of a multi-cell range is a 2-D array, and Cast flattens it row by row. The
        ' currency list must therefore hold exactly these two codes in this order.
        Assert.Equal({"Z-C$", "Z-US$"}, CType(wb.Names.Item("tbl_FIN_Currency").RefersToRange.Value2, Object(,)).Cast(Of Object).ToArray)
        Assert.Equal("Z-US$", wb.Names.Item("tbl_FIN_FunctionalCurrency").RefersToRange.Value)
        ' D10 takes the functional currency through the workbook name rather than holding a copied
        ' value.
        Assert.Equal("=tbl_FIN_FunctionalCurrency", ws.Range("D10").Formula)
    End Sub

    <Fact>
    Public Sub JournalEntryFilledOnTheFormUploadsAndShowsItsNumber()
        Dim ws = BuildForm(Globals.Ribbons.Ribbon1.btn_Form_JournalEntry)
        ' The batch number is typed in lower case. After the upload it is expected back in upper
        ' case.
        ws.Range("G5").Value = "forms" : ws.Range("G6").Value = "2024-03-15" : ws.Range("D9").Value = "Form entry"
        ' A debit of 100 on one account and a credit of 100 on the other make the entry balance,
        ' so the upload is not refused.
        ws.Range("C16").Value = "000-1100-00" : ws.Range("E16").Value = "Cash" : ws.Range("F16").Value = 100
        ws.Range("C17").Value = "000-4100-00" : ws.Range("E17").Value = "Sales" : ws.Range("G17").Value = 100
        Dim seen = Upload()
        ' The dialog texts are joined with "|" so that one Contains check covers every dialog
        ' shown.
        Assert.Contains("Journal Entry: ", String.Join("|", seen))
        Assert.Equal("Saved to GP", ws.Range("C34").Value)
        Assert.Equal("FORMS", ws.Range("G5").Value)
        ' After the save, D5 holds the new journal entry number and the sheet is renamed with it.
        Assert.Equal("frmTGP_JE_" & ws.Range("D5").Value, ws.Name)
        ' Exactly one header row for that number shows the entry was written once, not once per
        ' line.
        Assert.Equal(1, CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM GL10000 WHERE JRNENTRY = " & CInt(ws.Range("D5").Value))))
    End Sub

    <Fact>
    Public Sub PurchaseOrderListLoadsTheChosenOrderAndClearEmptiesTheForm()
        Dim ws = BuildForm(Globals.Ribbons.Ribbon1.btn_Form_POEntry)
        Assert.Equal("Purchase Orders", Pane().CmbEntity.Text)
        Assert.Equal("Aaron Fitz Electrical", Globals.ThisAddIn.Application.ActiveWorkbook.Names.Item("tbl_PUR_Vendors").RefersToRange.Cells(1, 2).Value)
        ' Filtering on the vendor and refreshing fills the lookup grid with that vendor's orders.
        Pane().TxtFilter1.Text = "AARONFIT0001"
        Pane().btn_Refresh.PerformClick()
        Dim grid = Pane().DgvLookupRecords
        ' Only the first two rows are compared, so any later orders of the same vendor don't
        ' affect the test.
        Assert.Equal({"PO1001", "PO1002"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString).Take(2).ToArray)
        ' No row has been clicked yet, so the form already shows the first order of the list.
        Assert.Equal("PO1001", ws.Range("D5").Value)
        Assert.Equal("AARONFIT0001", ws.Range("H5").Value)
        Assert.Equal("Standard", ws.Range("D6").Value)
        Assert.Equal({"SD-128", "SD-128"}, {ws.Range("D16").Value, ws.Range("D17").Value})
        Assert.Equal("000-4100-00", ws.Range("L17").Value)
        Assert.Equal(200D, CDec(ws.Range("I16").Value))

        ' The selection is cleared first so that row 1 becomes the only selected row. Selecting it
        ' loads its order into the form.
        grid.ClearSelection()
        grid.Rows(1).Selected = True
        Assert.Equal("PO1002", ws.Range("D5").Value)
        ' The second order has a single line. Its quantity replaces the first order's, and the
        ' first order's second line is cleared from row 17.
        Assert.Equal(3D, CDec(ws.Range("G16").Value))
        Assert.Null(ws.Range("D17").Value)

        ' Clear raises no dialog. It empties the header cells and lines and also resets the pane's
        ' filter.
        Dim seen = Answering(DialogResult.OK, Sub() Pane().btnClear.PerformClick())
        Assert.Empty(seen)
        Assert.Null(ws.Range("D5").Value)
        Assert.Null(ws.Range("H5").Value)
        Assert.Null(ws.Range("D16").Value)
        Assert.Equal("", Pane().TxtFilter1.Text)
    End Sub

    <Fact>
    Public Sub PurchaseOrderFormUploadsItsLinesAndAnEditedQuantity()
        Dim ws = BuildForm(Globals.Ribbons.Ribbon1.btn_Form_POEntry)
        ' Cleared, the PO number is blank: a new PO.
        Answering(DialogResult.OK, Sub() Pane().btnClear.PerformClick())
        ' The PO number was cleared, so the vendor, buyer, addresses and the amounts in I33 and
        ' I35 make up the header of a new order.
        ws.Range("H5").Value = "AARONFIT0001" : ws.Range("D8").Value = "JOE"
        ws.Range("D9").Value = 1 : ws.Range("H7").Value = "12 Main St" : ws.Range("H8").Value = "Suite 4" : ws.Range("H9").Value = "Chicago" : ws.Range("I33").Value = 5 : ws.Range("I35").Value = 2
        ' The first line is 12 at 2.5, which is 30.
        ws.Range("O16").Value = "128 SDRAM" : ws.Range("F16").Value = "Each" : ws.Range("G16").Value = 12 : ws.Range("H16").Value = 2.5
        ' The second line is typed in the form's last line row; its number is what C31's formula gives.
        ws.Range("O31").Value = "ACCS-CRD-12WH" : ws.Range("F31").Value = "Each" : ws.Range("G31").Value = 4 : ws.Range("H31").Value = 31.75 : ws.Range("C31").Value = 2
        Dim seen = Upload()
        ' A successful upload reports "Purchase Order: " followed by the number it was given.
        Assert.Contains("Purchase Order: ", String.Join("|", seen))
        Assert.StartsWith("frmTGP_PO_", ws.Name)
        Dim sPO As String = ws.Range("D5").Value
        ' "frmTGP_PO_" is 10 characters, so the rest of the sheet name must equal the number
        ' written to D5.
        Assert.Equal(ws.Name.Substring(10), sPO)
        Assert.Equal("Saved to GP", ws.Range("D34").Value)
        ' POLines reads the lines in stored order. The line typed in row 31 comes second, after
        ' the row 16 line.
        Assert.Equal("128 SDRAM|Each|12|2.5;ACCS-CRD-12WH|Each|4|31.75", POLines(sPO))
        ' The subtotal is 12 × 2.5 + 4 × 31.75 = 30 + 127 = 157.
        Assert.Equal(157D, CDec(Scalar(TitaniumGP.sConn, "SELECT SUBTOTAL FROM POP10100 WHERE PONUMBER = '" & sPO & "'")))

        ' Cleared and loaded back through the pane's list, a quantity changed and uploaded again.
        Answering(DialogResult.OK, Sub() Pane().btnClear.PerformClick())
        ' The form is reloaded through the pane's list rather than from the sheet, so what follows
        ' checks what was actually stored.
        Pane().TxtFilter1.Text = "AARONFIT0001"
        Pane().btn_Refresh.PerformClick()
        Dim grid = Pane().DgvLookupRecords
        grid.ClearSelection()
        ' The listed number is trimmed before matching, so padding in the grid cell can't stop the
        ' match. First throws if the new order isn't listed.
        grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value.ToString.Trim = sPO).Selected = True
        ' Loaded back, the line typed in row 31 sits directly under the first line, in row 17.
        Assert.Equal("ACCS-CRD-12WH", ws.Range("O17").Value)
        Assert.Equal(4D, CDec(ws.Range("G17").Value))
        ' The address lines and the amounts in D9, I33 and I35 come back as typed, so the header
        ' fields survive the round trip.
        Assert.Equal({"12 Main St", "Suite 4", "Chicago"}, {"H7", "H8", "H9"}.Select(Function(c) CStr(ws.Range(c).Value)).ToArray)
        Assert.Equal({1D, 5D, 2D}, {"D9", "I33", "I35"}.Select(Function(c) CDec(ws.Range(c).Value)).ToArray)
        ' The rows under the record hold the form's formulas again. Two lines added there with no vendor item description
        ' are new lines, though their items are on the PO already; their line numbers (C18, C19) are typed as Excel would
        ' show them, and a second upload changes the first of them.
        Assert.Equal({"=IF(CONCATENATE(D18,O18)<>"""",MAX(C$15:C17)+1,"""")", "=G18*H18"}, {ws.Range("C18").Formula, ws.Range("I18").Formula})
        ' The second line's quantity goes from 4 to 5.
        ws.Range("G17").Value = 5
        ws.Range("O18").Value = "128 SDRAM" : ws.Range("F18").Value = "Each" : ws.Range("G18").Value = 3 : ws.Range("H18").Value = 2.75 : ws.Range("C18").Value = 3
        ws.Range("O19").Value = "ACCS-CRD-12WH" : ws.Range("F19").Value = "Each" : ws.Range("G19").Value = 1 : ws.Range("H19").Value = 30 : ws.Range("C19").Value = 4
        Upload()
        ws.Range("G18").Value = 6
        ' Only the quantity in G18 changed between the two uploads. The final list still has four
        ' lines with 6 on the third, so that line was updated and not added again.
        Upload()
        Assert.Equal("128 SDRAM|Each|12|2.5;ACCS-CRD-12WH|Each|5|31.75;128 SDRAM|Each|6|2.75;ACCS-CRD-12WH|Each|1|30", POLines(sPO))
        ' The new subtotal is 12 × 2.5 + 5 × 31.75 + 6 × 2.75 + 1 × 30 = 30 + 158.75 + 16.5 + 30 =
        ' 235.25.
        Assert.Equal(235.25D, CDec(Scalar(TitaniumGP.sConn, "SELECT SUBTOTAL FROM POP10100 WHERE PONUMBER = '" & sPO & "'")))
    End Sub

    <Fact>
    Public Sub PurchaseOrderFormWithAnUnknownItemIsRefusedAndNothingIsWritten()
        Dim ws = BuildForm(Globals.Ribbons.Ribbon1.btn_Form_POEntry)
        ' The count covers the lines of every order, so any line written by the refused upload
        ' would change it.
        Dim nBefore As Integer = CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM POP10110"))
        ws.Range("H5").Value = "AARONFIT0001" : ws.Range("D8").Value = "JOE"
        ws.Range("O16").Value = "128 SDRAM" : ws.Range("G16").Value = 1 : ws.Range("H16").Value = 20
        ws.Range("O17").Value = "NO-SUCH-ITEM" : ws.Range("G17").Value = 1 : ws.Range("H17").Value = 20
        Dim seen = Upload()
        Assert.Contains("Error Purchase Order new for vendor AARONFIT0001 (row 1): Item Number 'NO-SUCH-ITEM' not found", String.Join("|", seen))
        ' The unchanged count shows the valid first line was not written either. The order is
        ' refused as a whole.
        Assert.Equal(nBefore, CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM POP10110")))
    End Sub

    ''' <summary>The PO's lines in order: item|unit|quantity|unit cost, ";"-separated.</summary>
    Private Shared Function POLines(sPO As String) As String
        Dim a As New List(Of String)
        ' ORD gives the lines in their order on the PO, and a parameter carries the PO number.
        Using cmd As New SqlClient.SqlCommand("SELECT ITEMNMBR, UOFM, QTYORDER, UNITCOST FROM POP10110 WHERE PONUMBER = @p ORDER BY ORD", TitaniumGP.sConn)
            cmd.Parameters.AddWithValue("@p", sPO)
            Using rdr = cmd.ExecuteReader()
                While rdr.Read()
                    ' Text columns are trimmed, and "0.##" drops trailing zeros, so a cost stored
                    ' as 2.50 reads "2.5" and a quantity of 12 reads "12".
                    a.Add(String.Join("|", rdr(0).ToString.Trim, rdr(1).ToString.Trim, CDec(rdr(2)).ToString("0.##"), CDec(rdr(3)).ToString("0.##")))
                End While
            End Using
        End Using
        ' An order with no lines gives an empty string.
        Return String.Join(";", a)
    End Function

End Class
