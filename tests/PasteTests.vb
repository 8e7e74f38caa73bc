Imports System.Windows.Forms
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon

''' <summary>Paste to GP: the Copy/Paste pane and the paste routines, on sheets made from the ribbon's templates.</summary>
Public Class PasteTests

    ''' <summary>Logged in to TWO as sa with the licence flags the pane needs, and a fresh workbook.</summary>
    Friend Shared Sub Gates()
        ' Connect logs in to company TWO. The flags are then set directly, so the Copy/Paste pane
        ' and the templates work without a licence check.
        Connect()
        TitaniumGP.Activated = True : TitaniumGP.GoodLicense = True : TitaniumGP.EnabledCopyPaste = True : TitaniumGP.TablesCreated = True
        ' Each test writes to a new workbook, so one test's sheets and names don't leak into the
        ' next.
        Globals.ThisAddIn.Application.Workbooks.Add()
    End Sub

    ''' <summary>
    ''' The template of the button on a new sheet, with the rows written under its header row (values by
    ''' header, "*" marks aside), and the header row and rows selected.
    ''' </summary>
    Friend Shared Function TemplateSheet(btn As RibbonButton, firstHeader As String, ParamArray rows As Dictionary(Of String, String)()) As Range
        Return TemplateSheet(Sub() btn.PerformClick(), firstHeader, rows)
    End Function

    ''' <summary>As above, with the template's sheet made by the action given.</summary>
    Friend Shared Function TemplateSheet(makeSheet As Action, firstHeader As String, ParamArray rows As Dictionary(Of String, String)()) As Range
        ' The template is made inside Answering so that any message the button shows is answered
        ' OK. It then becomes the active sheet scanned below.
        Answering(DialogResult.OK, makeSheet)
        Dim ws As Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        ' The header is looked for in the first 40 rows and 5 columns. A header that starts
        ' further right or lower is not found, and the function throws.
        For r As Integer = 1 To 40
            For c As Integer = 1 To 5
                ' "*" marks on required headers are stripped before comparing, so callers name a
                ' header without them.
                If Txt(ws.Cells(r, c).Value).Replace("*", "").Trim = firstHeader Then
                    Dim n As Integer = 0
                    ' The header row's width is counted up to its first blank cell. A gap in the
                    ' headers would end the table early.
                    While Txt(ws.Cells(r, c + n).Value) <> "" : n += 1 : End While
                    For i As Integer = 0 To rows.Length - 1
                        For k As Integer = 0 To n - 1
                            Dim h As String = Txt(ws.Cells(r, c + k).Value).Replace("*", "").Trim
                            ' Only headers named in a row's dictionary are written. Other cells
                            ' stay blank, so each row carries just the fields it sets.
                            If rows(i).ContainsKey(h) Then ws.Cells(r + 1 + i, c + k).Value = rows(i)(h)
                        Next
                    Next
                    ' The range covers the header row plus one row per dictionary. For example,
                    ' two rows under a header found at row 10 give rows 10 to 12.
                    Dim rng As Range = ws.Range(ws.Cells(r, c), ws.Cells(r + rows.Length, c + n - 1))
                    ' The range is selected because the pane's paste takes the selection as its
                    ' input.
                    rng.Select()
                    Return rng
                End If
            Next
        Next
        Throw New Exception("no header " & firstHeader)
    End Function

    Friend Shared Function Txt(o As Object) As String
        ' Nothing becomes "", so an empty cell compares equal to a blank header.
        Return If(o Is Nothing, "", o.ToString)
    End Function

    Friend Shared Function Row(ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        ' The arguments are read as name/value pairs. An odd count fails on the last name, and a
        ' repeated name keeps its last value.
        For i As Integer = 0 To pairs.Length - 1 Step 2
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    ''' <summary>The Copy/Paste pane opened from the ribbon, refreshed, and the function chosen.</summary>
    Friend Shared Function OpenPane(sFunction As String) As TaskPane_CopyPaste
        ' Every pane is closed first, so the ribbon button opens a fresh Copy/Paste pane and
        ' uvTaskPaneCopyPaste refers to it.
        TGPFunctions.SetupTaskPanes("", "CLOSEALL")
        Answering(DialogResult.OK, Sub() Globals.Ribbons.Ribbon1.Rb_CP_PastePane.PerformClick())
        Dim cp As TaskPane_CopyPaste = TitaniumGP.uTaskPaneCopyPaste
        Answering(DialogResult.OK, Sub()
                                       cp.btn_CP_Refresh.PerformClick()
                                       ' The pane lists its functions with a prefix, so the item
                                       ' is matched by its ending. First throws if no function
                                       ' matches.
                                       cp.cmbPasteOptions.SelectedItem = cp.cmbPasteOptions.Items.Cast(Of String).First(Function(i) i.EndsWith(" " & sFunction))
                                   End Sub)
        Return cp
    End Function

    ''' <summary>The function chosen in the pane, confirmed, and Process Paste clicked.</summary>
    Friend Shared Function PasteThroughPane(sFunction As String) As TaskPane_CopyPaste
        Dim cp = OpenPane(sFunction)
        Answering(DialogResult.OK, Sub()
                                       ' Ticking the confirmation first lets Process Paste go
                                       ' ahead. The dialogs it raises are answered OK, and results
                                       ' collect in txtResults.
                                       cp.ChkPasteConfirmation.Checked = True
                                       cp.btn_CP_proceed.PerformClick()
                                   End Sub)
        Return cp
    End Function

    <Fact>
    Public Sub AccountsPastedThroughThePaneAppearInTheAccountMaster()
        Gates()
        ' The second row gives only a new description for an account that already exists, so the
        ' paste updates it in place.
        TemplateSheet(Globals.Ribbons.Ribbon1.sp_PTempl_Accounts, "Account",
                      Row("Account", "000-1300-00", "Account Description", "Accounts Receivable", "Typical Balance", "0"),
                      Row("Account", "000-4100-00", "Account Description", "Sales - Renamed"))
        Dim cp = PasteThroughPane("Account Maintenance")
        Assert.Equal("Account: 000-1300-00" & vbNewLine & "Account: 000-4100-00" & vbNewLine, cp.txtResults.Text)
        ' The account's second segment must be stored as 1300 and the account must be active, not
        ' just the description matched.
        Assert.Equal("Accounts Receivable", Scalar(TitaniumGP.sConn, "SELECT RTRIM(ACTDESCR) FROM GL00100 a JOIN GL00105 n ON n.ACTINDX = a.ACTINDX WHERE ACTNUMST = '000-1300-00' AND ACTNUMBR_2 = '1300' AND ACTIVE = 1"))
        Assert.Equal("Sales - Renamed", Scalar(TitaniumGP.sConn, "SELECT RTRIM(ACTDESCR) FROM GL00100 WHERE ACTINDX = 2 AND TPCLBLNC = 1"))
    End Sub

    <Fact>
    Public Sub ABalancedJournalEntryIsSavedWithItsLinesAndNumber()
        Gates()
        ' The next journal entry number is read before pasting. The saved entry must take it, and
        ' the counter must move up by one.
        Dim nNext As Integer = CInt(Scalar(TitaniumGP.sConn, "SELECT NJRNLENT FROM GL40000"))
        ' The second row has no batch, reference or date, so it is a further line of the same
        ' entry.
        TemplateSheet(Globals.Ribbons.Ribbon1.sp_PTempl_JournalEntries, "Batch Number",
                      Row("Batch Number", "JE-BAL", "Reference", "Cash sale", "Transaction Date", "2025-01-31", "Account", "000-1100-00", "Debit", "150.25"),
                      Row("Account", "000-4100-00", "Credit", "150.25"))
        Dim cp = PasteThroughPane("Journal Entries")
        Assert.Equal("Journal Entry: " & nNext & vbNewLine, cp.txtResults.Text)
        Assert.Equal(nNext + 1, CInt(Scalar(TitaniumGP.sConn, "SELECT NJRNLENT FROM GL40000")))
        Assert.Equal("JE-BAL", Scalar(TitaniumGP.sConn, "SELECT RTRIM(BACHNUMB) FROM GL10000 WHERE JRNENTRY = " & nNext))
        ' The debit of 150.25 plus the credit of 150.25 give 300.5 across the entry's two lines.
        Assert.Equal(300.5D, CDec(Scalar(TitaniumGP.sConn, "SELECT SUM(DEBITAMT + CRDTAMNT) FROM GL10001 WHERE JRNENTRY = " & nNext & " AND ACTINDX IN (1, 2)")))
    End Sub

    <Fact>
    Public Sub AnUnbalancedJournalEntryOrOneWithAnUnknownAccountIsRefusedWhole()
        Gates()
        Dim rng = TemplateSheet(Globals.Ribbons.Ribbon1.sp_PTempl_JournalEntries, "Batch Number",
                      Row("Batch Number", "JE-BAD", "Reference", "Unbalanced", "Transaction Date", "2025-01-31", "Account", "000-1100-00", "Debit", "10"),
                      Row("Account", "000-4100-00", "Credit", "9"),
                      Row("Batch Number", "JE-BAD", "Reference", "Unknown", "Transaction Date", "2025-01-31", "Account", "000-1100-00", "Debit", "10"),
                      Row("Account", "999-9999-99", "Credit", "10"))
        ' The paste routine is called directly on the selected range as a table. Its result holds
        ' one line per entry, each ending in a carriage return.
        Dim lines = tgpPaste.JEntryPaste(TGPFunctions.Range2DataTable(rng)).Split(Chr(13))
        ' Debits of 10 against credits of 9 are refused. The row number is the entry's first data
        ' row.
        Assert.StartsWith("Error Journal Entry new for reference Unbalanced (row 1)", lines(0))
        ' The second entry balances at 10 and 10 but names an unknown account, and the message
        ' gives the account. Its first data row is row 3.
        Assert.StartsWith("Error Journal Entry new for reference Unknown (row 3): account '999-9999-99'", lines(1))
        ' Nothing is written under the batch, so neither entry was partly saved.
        Assert.Equal(0, CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM GL10000 WHERE BACHNUMB = 'JE-BAD'")))
    End Sub

    <Fact>
    Public Sub EachJournalEntryOfAPasteBalancesOnItsOwnLines()
        Gates()
        Dim nNext As Integer = CInt(Scalar(TitaniumGP.sConn, "SELECT NJRNLENT FROM GL40000"))
        TemplateSheet(Globals.Ribbons.Ribbon1.sp_PTempl_JournalEntries, "Batch Number",
                      Row("Batch Number", "JE-TWO", "Reference", "Off by a cent", "Transaction Date", "2025-02-28", "Account", "000-1100-00", "Debit", "129.60"),
                      Row("Account", "000-4100-00", "Credit", "129.59"),
                      Row("Batch Number", "JE-TWO", "Reference", "Balanced", "Transaction Date", "2025-02-28", "Account", "000-1100-00", "Debit", "2"),
                      Row("Account", "000-4100-00", "Credit", "2"))
        Dim cp = PasteThroughPane("Journal Entries")
        ' The entries are checked one at a time. The first, 129.60 against 129.59, is refused, and
        ' the second still gets the next journal number.
        Assert.Equal("Error Journal Entry new for reference Off by a cent (row 1): debits 129.60 and credits 129.59 do not balance" & vbNewLine &
                     "Journal Entry: " & nNext & vbNewLine, cp.txtResults.Text)
        ' Grouping by reference would return the refused entry first if it had been saved. Its
        ' lines sum to 2 + 2 = 4.
        Assert.Equal("Balanced|4", Scalar(TitaniumGP.sConn, "SELECT RTRIM(h.REFRENCE) + '|' + CAST(CAST(SUM(l.DEBITAMT + l.CRDTAMNT) AS int) AS varchar(9)) FROM GL10000 h JOIN GL10001 l ON l.JRNENTRY = h.JRNENTRY WHERE h.BACHNUMB = 'JE-TWO' GROUP BY h.REFRENCE"))
    End Sub

    <Fact>
    Public Sub AnItemTransactionTakesTodayAndTheBaseUnitAndOneAlreadyInGPOrWithAnUnknownAccountIsRefused()
        Gates()
        TemplateSheet(Globals.Ribbons.Ribbon1.sp_PTempl_ItemTransactions, "Batch Number",
                      Row("Batch Number", "IV-DFLT", "ItemNo", "128 SDRAM", "Transaction Quantity", "3", "Location Id", "NORTH"))
        Dim cp = PasteThroughPane("Item Transactions")
        Assert.StartsWith("Item Transaction: ", cp.txtResults.Text)
        Assert.Equal(Today.ToString("yyyy-MM-dd") & "|Each", Scalar(TitaniumGP.sConn, "SELECT CONVERT(varchar(10), h.DOCDATE, 120) + '|' + RTRIM(l.UOFM) FROM IV10000 h JOIN IV10001 l ON l.IVDOCNBR = h.IVDOCNBR AND l.IVDOCTYP = h.IVDOCTYP WHERE h.BACHNUMB = 'IV-DFLT'"))

        ' A document number already in GP, or an unknown account on a later line, refuses the whole document.
        Dim sDoc As String = cp.txtResults.Text.Replace("Item Transaction: ", "").Trim
        ' The All Fields template has Document Number and Inventory Offset Account columns. The
        ' box is cleared again once the sheet is made.
        Globals.Ribbons.Ribbon1.Chk_SP_Templates_AllFields.Checked = True
        Dim rng = TemplateSheet(Globals.Ribbons.Ribbon1.sp_PTempl_ItemTransactions, "Batch Number",
                      Row("Batch Number", "IV-AGAIN", "Document Number", sDoc, "ItemNo", "128 SDRAM", "Transaction Quantity", "9", "Location Id", "NORTH"),
                      Row("Batch Number", "IV-ACCT", "Document Number", "IV-ACCT-1", "ItemNo", "128 SDRAM", "Transaction Quantity", "1", "Location Id", "NORTH"),
                      Row("ItemNo", "128 SDRAM", "Transaction Quantity", "1", "Location Id", "NORTH", "Inventory Offset Account", "999-9999-99"))
        Globals.Ribbons.Ribbon1.Chk_SP_Templates_AllFields.Checked = False
        Dim lines = tgpPaste.InvTransactionEntryPaste(TGPFunctions.Range2DataTable(rng)).Split(Chr(13))
        ' An existing document number and a bad account on a document's second line are both
        ' refused. The trailing "" comes from the final carriage return.
        Assert.Equal({"Error Item Transaction " & sDoc & ": Document Number '" & sDoc & "' already exists", "Error Item Transaction IV-ACCT-1: account '999-9999-99' not found", ""}, lines)
        ' Both counts are added: headers of either batch, and lines of the refused document or
        ' with quantity 9, must all be zero.
        Assert.Equal(0, CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM IV10000 WHERE BACHNUMB IN ('IV-AGAIN', 'IV-ACCT')")) + CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM IV10001 WHERE IVDOCNBR = 'IV-ACCT-1' OR TRXQTY = 9")))
    End Sub

    <Fact>
    Public Sub ItemQuantitiesTakeATimeTypedAsTextAndAnUnknownSiteIsRefused()
        Gates()
        ' All Fields is needed for the Next Count Time column, and the box is cleared once the
        ' sheet exists.
        Globals.Ribbons.Ribbon1.Chk_SP_Templates_AllFields.Checked = True
        Dim rng = TemplateSheet(Globals.Ribbons.Ribbon1.sp_PTempl_ItemQuantities, "Item Number",
                      Row("Item Number", "128 SDRAM", "Site ID", "NORTH", "Next Count Time", "10:30"),
                      Row("Item Number", "128 SDRAM", "Site ID", "NOWHERE"))
        Globals.Ribbons.Ribbon1.Chk_SP_Templates_AllFields.Checked = False
        Dim lines = tgpPaste.ItemQuantitiesPaste(TGPFunctions.Range2DataTable(rng)).Split(Chr(13))
        Assert.Equal("Item Quantities: 128 SDRAM NORTH", lines(0))
        Assert.Equal("Error Item Quantities 128 SDRAM NOWHERE: Site ID 'NOWHERE' not found", lines(1))
        ' The time typed as text is stored with the time only, on the 1900-01-01 base date.
        Assert.Equal("NORTH|1900-01-01 10:30", Scalar(TitaniumGP.sConn, "SELECT RTRIM(LOCNCODE) + '|' + CONVERT(varchar(16), NXTCNTTM, 120) FROM IV00102 WHERE ITEMNMBR = '128 SDRAM'"))
    End Sub

    <Fact>
    Public Sub AddActionColumnAddsTheColumnAndItsList()
        Gates()
        Dim rng = TemplateSheet(Globals.Ribbons.Ribbon1.sp_PTempl_PurchaseOrders, "PO Type", Row("PO Number", "PO-1"), Row("PO Number", "PO-2"))
        Dim ws As Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        ' The template range is turned into an Excel table, and a custom property names it, so the
        ' pane can find the table it adds the column to.
        ws.ListObjects.Add(XlListObjectSourceType.xlSrcRange, rng, , XlYesNoGuess.xlYes).Name = "frmTGP_PurchaseOrders"
        ws.CustomProperties.Add("TGPSL_ExcelTableName", "frmTGP_PurchaseOrders")
        Dim cp = OpenPane("Purchase Orders")
        Answering(DialogResult.OK, Sub() cp.btn_CP_AddActionColumn.PerformClick())
        ' The Action column is inserted as the table's first column.
        Assert.Equal("Action", ws.ListObjects("frmTGP_PurchaseOrders").ListColumns(1).Name)
        ' B12 is expected to carry the drop-down list of actions in the new column.
        Assert.Equal("DeleteDoc,Ignore,UpdateHeader,VoidDoc", ws.Range("B12").Validation.Formula1)
        ' A second click must not add another column. It reports that the column is already there.
        Dim shown = Answering(DialogResult.OK, Sub() cp.btn_CP_AddActionColumn.PerformClick())
        Assert.Contains(shown, Function(m) m.Contains("Action Column already exists"))
    End Sub

    <Fact>
    Public Sub AVendorAndItsAddressAreAddedThenUpdated()
        Gates()
        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1
        ' The vendor ID comes from the clock so that each run adds a new vendor rather than
        ' updating an earlier run's.
        Dim sID As String = "V" & DateTime.Now.Ticks Mod 10000000000L
        ' The first pass adds the vendor and its REMIT address, and the second pass updates both
        ' with a new name and city.
        For Each sCity In {"Perth", "Darwin"}
            Assert.Equal("Vendor: " & sID & Chr(13), tgpPaste.VendorPaste(TGPFunctions.Range2DataTable(
                TemplateSheet(rib.sp_PTempl_Vendors, "Vendor Id", Row("Vendor Id", sID, "Vendor Name", "Outback " & sCity, "City", sCity)))))
            Assert.Equal("Vendor Address: " & sID & " REMIT" & Chr(13), tgpPaste.VendorAddressPaste(TGPFunctions.Range2DataTable(
                TemplateSheet(rib.sp_PTempl_VendorAddresses, "Vendor ID", Row("Vendor ID", sID, "Address Code", "REMIT", "City", sCity)))))
        Next
        ' After the second pass, the name and city are Darwin's, showing an update rather than a
        ' second vendor.
        Assert.Equal("Outback Darwin|Darwin|1", Scalar(TitaniumGP.sConn, "SELECT RTRIM(VENDNAME) + '|' + RTRIM(CITY) + '|' + CAST(VENDSTTS AS varchar(5)) FROM PM00200 WHERE VENDORID = '" & sID & "'"))
        Assert.Equal("Darwin", Scalar(TitaniumGP.sConn, "SELECT RTRIM(CITY) FROM PM00300 WHERE VENDORID = '" & sID & "' AND ADRSCODE = 'REMIT'"))
        ' An address for a vendor that doesn't exist is refused with the vendor named.
        Assert.StartsWith("Error Vendor Address NOSUCHVENDOR REMIT: Vendor ID 'NOSUCHVENDOR' not found", tgpPaste.VendorAddressPaste(TGPFunctions.Range2DataTable(
                TemplateSheet(rib.sp_PTempl_VendorAddresses, "Vendor ID", Row("Vendor ID", "NOSUCHVENDOR", "Address Code", "REMIT")))))
    End Sub

    <Fact>
    Public Sub ASalesOrderForAnUnknownCustomerIsRefused()
        Gates()
        ' The count of all sales lines is taken before the paste, so any line written for the
        ' refused order would show.
        Dim nBefore As Integer = CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM SOP10200"))
        Dim sResult = tgpPaste.SOPEntryPaste(TGPFunctions.Range2DataTable(TemplateSheet(Globals.Ribbons.Ribbon1.sp_PTempl_SalesTransactions, "Type",
                      Row("Type", "2", "Customer No", "NOBODY0001", "Doc Date", "2025-02-01", "Batch ID", "SO-BAD", "ItemNo", "128 SDRAM", "Quantity", "1"))))
        Assert.Equal("Error Sales Transaction new for customer NOBODY0001 (row 1): Customer No 'NOBODY0001' not found" & Chr(13), sResult)
        Assert.Equal(0, CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM SOP10100 WHERE BACHNUMB = 'SO-BAD'")))
        Assert.Equal(nBefore, CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM SOP10200")))
    End Sub

    <Fact>
    Public Sub APayablesTransactionGetsItsVoucherNumber()
        Gates()
        ' The next voucher number is read before the paste, and the transaction must take it.
        Dim sNext As String = Scalar(TitaniumGP.sConn, "SELECT RTRIM(NTVCHNUM) FROM PM40100").ToString
        Dim sResult = tgpPaste.PayablesPaste(TGPFunctions.Range2DataTable(TemplateSheet(Globals.Ribbons.Ribbon1.sp_PTempl_PayableTransactions, "Batch Number",
                      Row("Batch Number", "PM-1", "Document Type", "1", "Doc. Date", "2025-02-01", "Vendor Id", "ACETRAVE0001", "Document Number", "INV-77", "Purchases", "100", "Freight", "5"))))
        Assert.Equal("Payables Transaction: " & sNext & Chr(13), sResult)
        ' The document amount is purchases plus freight: 100 + 5 = 105.
        Assert.Equal(105D, CDec(Scalar(TitaniumGP.sConn, "SELECT DOCAMNT FROM PM10000 WHERE VCHNUMWK = '" & sNext & "' AND DOCNUMBR = 'INV-77'")))
    End Sub

    <Fact>
    Public Sub EachActionOfAPurchaseOrderRowIsCarriedOutAndAnUnknownOrderOrActionIsRefused()
        Gates()
        ' The prefix comes from the clock, so each run's PO numbers are new.
        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1, p As String = "PA" & DateTime.Now.Ticks Mod 100000 & "-"
        ' The next PO number is read first. The row with no PO number must take it.
        Dim sNext As String = Scalar(TitaniumGP.sConn, "SELECT RTRIM(PONUMBER) FROM POP40100").ToString
        ' TemplateUpdate gives the template its Action column. It is turned off again after the
        ' second sheet is made.
        TitaniumGP.TemplateUpdate = True
        TemplateSheet(rib.sp_PTempl_PurchaseOrders, "Action",
                      Row("Action", "Purchase", "PO Number", p & "1", "Vendor ID", "ACETRAVE0001", "Item Number", "128 SDRAM", "Quantity", "2", "Unit Cost", "20"),
                      Row("Item Number", "ACCS-CRD-12WH", "Quantity", "5", "Unit Cost", "1.5"),
                      Row("Vendor ID", "AARONFIT0001", "Required Date", "2025-03-10", "Freight Amount", "15", "Item Number", "128 SDRAM", "Quantity", "1", "Unit Cost", "20"),
                      Row("PO Number", p & "2", "Vendor ID", "ACETRAVE0001", "Item Number", "128 SDRAM", "Quantity", "1", "Unit Cost", "20"),
                      Row("PO Number", p & "3", "Vendor ID", "ACETRAVE0001", "Item Number", "128 SDRAM", "Quantity", "1", "Unit Cost", "20"),
                      Row("Action", "Ignore", "PO Number", p & "4", "Vendor ID", "ACETRAVE0001", "Item Number", "128 SDRAM"),
                      Row("Item Number", "128 SDRAM", "Quantity", "1", "Unit Cost", "20"),
                      Row("Action", "Ignore", "PO Number", p & "6", "Vendor ID", "NOSUCHVEND"),
                      Row("Item Number", "128 SDRAM", "Quantity", "1", "Unit Cost", "20"))
        Assert.Equal(String.Join(vbNewLine, "Purchase Order: " & p & "1", "Purchase Order: " & sNext, "Purchase Order: " & p & "2", "Purchase Order: " & p & "3", "Purchase Order: " & p & "4",
                                 "Error Purchase Order " & p & "6: Vendor ID 'NOSUCHVEND' not found", ""),
                     PasteThroughPane("Purchase Orders").txtResults.Text)
        ' The first order's subtotal is 2 × 20 + 5 × 1.5 = 40 + 7.5 = 47.5.
        Assert.Equal(47.5D, CDec(Scalar(TitaniumGP.sConn, "SELECT SUBTOTAL FROM POP10100 WHERE PONUMBER = '" & p & "1'")))
        Assert.Equal("AARONFIT0001|2025-03-10|15|20", Scalar(TitaniumGP.sConn, "SELECT RTRIM(VENDORID) + '|' + CONVERT(varchar(10), REQDATE, 120) + '|' + CAST(CAST(FRTAMNT AS int) AS varchar(9)) + '|' + CAST(CAST(SUBTOTAL AS int) AS varchar(9)) FROM POP10100 WHERE PONUMBER = '" & sNext & "'"))
        ' The ignored first row still gives the document its number and vendor; on the All Fields template, with its Line
        ' Number column, a row names its line by item alone.
        rib.Chk_SP_Templates_AllFields.Checked = True
        ' On the All Fields template, rows without a PO number act on the order named by the row
        ' above.
        TemplateSheet(rib.sp_PTempl_PurchaseOrders, "Action",
                      Row("Action", "Ignore", "PO Number", p & "1", "Vendor ID", "ACETRAVE0001"),
                      Row("Action", "UpdateHeader", "Buyer ID", "ANN"),
                      Row("Action", "UpdateLine", "Item Number", "128 SDRAM", "Quantity", "3", "Unit Cost", "20"),
                      Row("Action", "DeleteLine", "Item Number", "ACCS-CRD-12WH"),
                      Row("Action", "VoidDoc", "PO Number", p & "2"),
                      Row("Action", "DeleteDoc", "PO Number", p & "3"),
                      Row("Action", "UpdateHeader", "PO Number", p & "5", "Buyer ID", "ANN"),
                      Row("Action", "DeleteDoc", "PO Number", p & "1"),
                      Row("Action", "AddLine", "Item Number", "128 SDRAM"))
        TitaniumGP.TemplateUpdate = False : rib.Chk_SP_Templates_AllFields.Checked = False
        Assert.Equal(String.Join(vbNewLine, "Purchase Order: " & p & "1", "Purchase Order: " & p & "2", "Purchase Order: " & p & "3", "Error Purchase Order " & p & "5: PO Number '" & p & "5' not found",
                                 "Error Purchase Order " & p & "1: Action 'AddLine' is not offered here", ""), PasteThroughPane("Purchase Line Items").txtResults.Text)
        ' p1 still exists with buyer ANN. Its subtotal is the updated 3 × 20 = 60 after the other
        ' line was deleted.
        Assert.Equal("ANN", Scalar(TitaniumGP.sConn, "SELECT RTRIM(BUYERID) FROM POP10100 WHERE PONUMBER = '" & p & "1' AND SUBTOTAL = 60"))
        Assert.Equal("128 SDRAM|3", Scalar(TitaniumGP.sConn, "SELECT RTRIM(MIN(ITEMNMBR)) + '|' + CAST(CAST(SUM(QTYORDER) AS int) AS varchar(9)) FROM POP10110 WHERE PONUMBER = '" & p & "1'"))
        Assert.Equal(6, CInt(Scalar(TitaniumGP.sConn, "SELECT POSTATUS FROM POP10100 WHERE PONUMBER = '" & p & "2'")))
        Assert.Equal("ACETRAVE0001", Scalar(TitaniumGP.sConn, "SELECT RTRIM(VENDORID) FROM POP10100 WHERE PONUMBER = '" & p & "4'"))
        ' The deleted order, the missing order and the refused vendor's order leave no headers,
        ' and p3 and p6 leave no lines.
        Assert.Equal(0, CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM POP10100 WHERE PONUMBER IN ('" & p & "3', '" & p & "5', '" & p & "6')")) + CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM POP10110 WHERE PONUMBER IN ('" & p & "3', '" & p & "6')")))
    End Sub

    <Fact>
    Public Sub EachActionOfASalesDocumentRowIsCarriedOutAndItsPurchaseLinkCanBeRemoved()
        Gates()
        ' The document-number prefix comes from the clock, so each run's sales documents are new.
        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1, s As String = "SA" & DateTime.Now.Ticks Mod 100000 & "-"
        TemplateSheet(rib.sp_PTempl_SalesTransactions, "Type",
                      Row("Type", "2", "Document No", s & "1", "Customer No", "ADVANCED0001", "ItemNo", "128 SDRAM", "Quantity", "2", "Unit Price", "10", "Unit Cost", "6"),
                      Row("ItemNo", "ACCS-CRD-12WH", "Quantity", "1", "Unit Price", "5"),
                      Row("Type", "2", "Document No", s & "2", "Customer No", "ADVANCED0001", "ItemNo", "128 SDRAM", "Quantity", "1"),
                      Row("Type", "2", "Document No", s & "3", "Customer No", "ADVANCED0001", "ItemNo", "128 SDRAM", "Quantity", "1"))
        PasteThroughPane("Sales Transactions")
        ' The PO counter is read after the paste. The first Purchase action below must take that
        ' number.
        Dim sPO As String = Scalar(TitaniumGP.sConn, "SELECT RTRIM(PONUMBER) FROM POP40100").ToString
        ' The template routine is followed by a paste into a new worksheet. That sheet is active,
        ' so TemplateSheet scans it.
        TemplateSheet(Sub()
                          tgpPasteTemplates.GetSalesOrderItemUpdateTemplate()
                          CType(Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Add(), Worksheet).Paste()
                      End Sub, "Action",
                      Row("Action", "AddLine", "Type", "2", "Document No", s & "1", "Item Number", "ACCS-CRD-12WH", "Quantity", "4", "Unit Price", "5"),
                      Row("Action", "UpdateLine", "Line Item Sequence Number", "16384", "Quantity", "3"),
                      Row("Action", "DeleteLine", "Line Item Sequence Number", "32768"),
                      Row("Action", "UpdateHeader", "Customer PO", "CPO-7"),
                      Row("Action", "Purchase", "Line Item Sequence Number", "16384", "Vendor ID", "ACETRAVE0001"),
                      Row("Action", "VoidDoc", "Type", "2", "Document No", s & "2"),
                      Row("Action", "Purchase", "Vendor ID", "ACETRAVE0001"),
                      Row("Action", "Purchase", "Type", "2", "Document No", s & "3", "Vendor ID", "ACETRAVE0001"),
                      Row("Action", "UpdateHeader", "Type", "2", "Document No", s & "9", "Customer PO", "CPO-9"),
                      Row("Action", "DeleteDoc", "Type", "2", "Document No", s & "3"))
        ' The results are split on the newline so that the PO numbers made for documents 2 and 3
        ' can be read before the full comparison.
        Dim lines = PasteThroughPane("Sales Line Items").txtResults.Text.Split({vbNewLine}, StringSplitOptions.None)
        Dim sPO2 As String = lines(3).Replace("Purchase Order: ", ""), sPO3 As String = lines(5).Replace("Purchase Order: ", "")
        Assert.Equal({"Sales Transaction: " & s & "1", "Purchase Order: " & sPO, "Sales Transaction: " & s & "2", "Purchase Order: " & sPO2, "Sales Transaction: " & s & "3", "Purchase Order: " & sPO3,
                      "Error Sales Transaction " & s & "9: Document No '" & s & "9' not found", "Sales Transaction: " & s & "3", ""}, lines)
        ' Document 1 becomes 3 × 10 for the updated line plus 4 × 5 for the added line, 30 + 20 =
        ' 50. The deleted 1 × 5 line no longer counts.
        Assert.Equal("CPO-7|50", Scalar(TitaniumGP.sConn, "SELECT RTRIM(CSTPONBR) + '|' + CAST(CAST(DOCAMNT AS int) AS varchar(9)) FROM SOP10100 WHERE SOPNUMBE = '" & s & "1' AND SUBTOTAL = 50"))
        Assert.Equal(2, CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM SOP10200 WHERE SOPNUMBE = '" & s & "1' AND LNITMSEQ IN (16384, 49152) AND QUANTITY IN (3, 4)")))
        Assert.Equal(1, CInt(Scalar(TitaniumGP.sConn, "SELECT VOIDSTTS FROM SOP10100 WHERE SOPNUMBE = '" & s & "2'")))
        Assert.Equal(0, CInt(Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM SOP10100 WHERE SOPNUMBE IN ('" & s & "3', '" & s & "9')")))
        Assert.Equal("ACETRAVE0001|18", Scalar(TitaniumGP.sConn, "SELECT RTRIM(VENDORID) + '|' + CAST(CAST(SUBTOTAL AS int) AS varchar(9)) FROM POP10100 WHERE PONUMBER = '" & sPO & "'"))
        Dim sLinks As String = "SELECT COUNT(*) FROM SOP60100 WHERE SOPNUMBE = '" & s & "1' AND LNITMSEQ = 16384 AND PONUMBER = '" & sPO & "' OR SOPNUMBE = '" & s & "2' AND PONUMBER = '" & sPO2 & "'"
        Assert.Equal(2, CInt(Scalar(TitaniumGP.sConn, sLinks)))
        ' The deleted sales document's link went with it.
        Assert.Equal("1|0", Scalar(TitaniumGP.sConn, "SELECT CAST(COUNT(*) AS varchar(9)) + '|' + CAST((SELECT COUNT(*) FROM SOP60100 WHERE PONUMBER = '" & sPO3 & "') AS varchar(9)) FROM POP10100 WHERE PONUMBER = '" & sPO3 & "'"))

        ' One link removed, the other with the PO it links.
        TitaniumGP.TemplateUpdate = True : rib.Chk_SP_Templates_AllFields.Checked = True
        ' RemoveSOPLink drops document 1's link to sPO. Deleting sPO2 removes document 2's link
        ' along with that PO.
        TemplateSheet(rib.sp_PTempl_PurchaseOrders, "Action", Row("Action", "RemoveSOPLink", "PO Number", sPO, "Item Number", "128 SDRAM", "Sop Number", s & "1", "Sop Type", "2"),
                      Row("Action", "DeleteDoc", "PO Number", sPO2))
        TitaniumGP.TemplateUpdate = False : rib.Chk_SP_Templates_AllFields.Checked = False
        Assert.Equal("Purchase Order: " & sPO & vbNewLine & "Purchase Order: " & sPO2 & vbNewLine, PasteThroughPane("Purchase Line Items").txtResults.Text)
        Assert.Equal(0, CInt(Scalar(TitaniumGP.sConn, sLinks)))
    End Sub

    <Fact>
    Public Sub FreightAndADateOnASalesOrderAreSaved()
        Gates()
        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1
        ' The next type-2 sales number is read before the paste. The order with no document number
        ' must take it.
        Dim sSO As String = Scalar(TitaniumGP.sConn, "SELECT RTRIM(SOPNUMBE) FROM SOP40200 WHERE SOPTYPE = 2").ToString
        ' All Fields provides the Freight Amount and ReqShipDate columns, and the box is cleared
        ' once the sheet exists.
        rib.Chk_SP_Templates_AllFields.Checked = True
        TemplateSheet(rib.sp_PTempl_SalesTransactions, "Type",
                      Row("Type", "2", "Customer No", "ADVANCED0001", "Freight Amount", "7.5", "ReqShipDate", "2025-03-12", "ItemNo", "128 SDRAM", "Quantity", "2", "Unit Price", "10"))
        rib.Chk_SP_Templates_AllFields.Checked = False
        Assert.Equal("Sales Transaction: " & sSO & vbNewLine, PasteThroughPane("Sales Transactions").txtResults.Text)
        ' The document amount is 2 × 10 plus freight of 7.5, which is 27.5.
        Assert.Equal(27.5D, CDec(Scalar(TitaniumGP.sConn, "SELECT DOCAMNT FROM SOP10100 WHERE SOPTYPE = 2 AND SOPNUMBE = '" & sSO & "' AND FRTAMNT = 7.5")))
        Assert.Equal(New Date(2025, 3, 12), CDate(Scalar(TitaniumGP.sConn, "SELECT ReqShipDate FROM SOP10100 WHERE SOPTYPE = 2 AND SOPNUMBE = '" & sSO & "'")))
    End Sub

End Class
