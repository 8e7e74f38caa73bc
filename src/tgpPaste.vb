Imports System.Data.SqlClient

''' <summary>
''' The paste routines: each takes the rows of a template range (row 0 = header row) and writes them
''' to the GP tables of its entity, returning one result line per document or row, Chr(13)-separated.
''' </summary>
Public Class tgpPaste

    ''' <summary>The number the forms show for a document that is not in GP yet: it gets the next number.</summary>
    Private Const NewDocument As String = "*new"

    ''' <summary>
    ''' An account per row: its index (the next one for a new number), the account master columns the row gives,
    ''' the category by its description, the four lookups as DSPLKUPS bits (Sales first) and the notes.
    ''' </summary>
    Public Shared Function ActMaintPaste(ByVal dt As DataTable) As String
        Dim sb As New System.Text.StringBuilder
        For Each r As DataRow In DataRows(dt)
            Dim sAccount As String = Col(dt, r, "Account")
            Try
                If sAccount = "" Then Throw New Exception("Account is required")
                Check(dt, r, "Account Category=GL00102.ACCATDSC")
                Dim oIndex As Object = RunSQL("SELECT ACTINDX FROM GL00105 WHERE ACTNUMST = @p0", sAccount)
                If oIndex Is Nothing Then
                    oIndex = CInt(RunSQL("SELECT ISNULL(MAX(ACTINDX), 0) + 1 FROM GL00105"))
                    RunSQL("INSERT INTO GL00105 (ACTINDX, ACTNUMST) VALUES (@p0, @p1)", oIndex, sAccount)
                End If
                Dim aSegments() As String = (sAccount & "--").Split("-"c)
                SaveRow(dt, r, "GL00100", 1, "Account Alias=ACTALIAS|Account Type=#ACCTTYPE:1|Account Description=ACTDESCR|Posting Type=#PSTNGTYP|Active=#ACTIVE:1|Typical Balance=#TPCLBLNC|Decimal Places=#DECPLACS|Fixed Or Variable Allocation=#FXDORVAR|Balance for Calculation=#BALFRCLC|User Defined 1=USERDEF1|User Defined 2=USERDEF2|Post Sales In=#PostSlsIn|Post Inventory In=#PostIvIn|Post Purchasing In=#PostPurchIn|Post Payroll In=#PostPRIn|Allow Account Entry=#ACCTENTR|User Defined String 1=USRDEFS1|User Defined String 2=USRDEFS2|Notes Field=~NOTEINDX",
                        "#ACTINDX", oIndex, "ACTNUMBR_1", aSegments(0), "ACTNUMBR_2", aSegments(1), "ACTNUMBR_3", aSegments(2))
                If Col(dt, r, "Account Category") <> "" Then RunSQL("UPDATE GL00100 SET ACCATNUM = (SELECT ACCATNUM FROM GL00102 WHERE ACCATDSC = @p1) WHERE ACTINDX = @p0", oIndex, Col(dt, r, "Account Category"))
                Dim aLookups() As String = {"Sales", "Inventory Control", "Purchasing", "Payroll"}.Select(Function(s) Col(dt, r, "Include In Lookup For " & s)).ToArray
                If aLookups.Any(Function(s) s <> "") Then RunSQL("UPDATE GL00100 SET DSPLKUPS = @p1 WHERE ACTINDX = @p0", oIndex, aLookups.Select(Function(s, i) CInt(Typed("#", s)) << i).Sum)
                sb.Append("Account: " & sAccount & Chr(13))
            Catch ex As Exception
                sb.Append("Error Account " & If(sAccount = "", "(row " & dt.Rows.IndexOf(r) & ")", sAccount) & ": " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' One journal entry per document (rows whose header columns are blank belong to the one above). A
    ''' document is saved, with the next journal entry number unless the sheet gives one, only when its own lines
    ''' balance and every account exists; otherwise nothing of it is written. The User Defined columns are written
    ''' only when the sheet has them (the template shows them only where GL10000 has User_Defined_Text01); the
    ''' transaction type is the template's number or the JE form's name (Standard, Reversing).
    ''' </summary>
    Public Shared Function JEntryPaste(ByVal dt As DataTable) As String
        Dim sb As New System.Text.StringBuilder
        Dim sUserDefined As String = If(Col(dt, dt.Rows(0), "User Defined 1") = "", "", "|User Defined 1=User_Defined_Text01|User Defined 2=User_Defined_Text02")
        For Each doc As List(Of DataRow) In Documents(dt, "Journal Entry Number", "Batch Number", "Reference", "Transaction Date")
            Dim h As DataRow = doc(0)
            Dim sRef As String = Col(dt, h, "Reference")
            Dim sJE As String = Col(dt, h, "Journal Entry Number")
            If sJE = NewDocument Then sJE = ""
            Try
                Dim aIndex As New List(Of Object)
                Dim nDebit As Decimal = 0, nCredit As Decimal = 0
                For Each r As DataRow In doc
                    Dim oIndex As Object = RunSQL("SELECT ACTINDX FROM GL00105 WHERE ACTNUMST = @p0", Col(dt, r, "Account"))
                    If oIndex Is Nothing Then Throw New Exception("account '" & Col(dt, r, "Account") & "' not found")
                    aIndex.Add(oIndex)
                    nDebit += Typed("#", Col(dt, r, "Debit")) : nCredit += Typed("#", Col(dt, r, "Credit"))
                Next
                If nDebit <> nCredit Then Throw New Exception("debits " & nDebit & " and credits " & nCredit & " do not balance")
                Dim nType As Integer = Array.IndexOf({"Standard", "Reversing"}, Col(dt, h, "Transaction Type"))
                If sJE = "" Then sJE = NextNumber("GL40000", "NJRNLENT")
                SaveRow(dt, h, "GL10000", 1, "Batch Number=BACHNUMB|Reference=REFRENCE|Transaction Date=@TRXDATE|Reversing Date=@RVRSNGDT|Source Doc=SOURCDOC|Currency Id=CURNCYID|Note Text=~NOTEINDX" & sUserDefined,
                        "#JRNENTRY", CInt(sJE), "#TRXTYPE", If(nType >= 0, nType, Typed("#", Col(dt, h, "Transaction Type"))))
                For i As Integer = 0 To doc.Count - 1
                    SaveRow(dt, doc(i), "GL10001", 2, "Debit=#DEBITAMT|Credit=#CRDTAMNT|Distribution Reference=DSCRIPTN|Originating Control Number=ORCTRNUM|Originating Document Number=ORDOCNUM|Originating Master Id=ORMSTRID|Originating Master Name=ORMSTRNM|Originating Transaction Type=#ORTRXTYP|Originating Sequence Number=#OrigSeqNum|Originating Transaction Description=ORTRXDESC|CoID=INTERID",
                            "#JRNENTRY", CInt(sJE), "#SQNCLINE", (i + 1) * 16384, "#ACTINDX", aIndex(i))
                Next
                sb.Append("Journal Entry: " & sJE & Chr(13))
            Catch ex As Exception
                sb.Append("Error Journal Entry " & If(sJE = "", "(new, reference " & sRef & ")", sJE) & ": " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    Public Shared Function ItemCurrencyPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Item Currency", "IV00105", 2, "Item Number=ITEMNMBR|Currency Id=CURNCYID|Decimal Places Currency=#DECPLCUR|List Price=#LISTPRCE",
                           "Item Number=IV00101.ITEMNMBR|Currency Id=MC40200.CURNCYID")
    End Function

    Public Shared Function ItemMaintPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Item", "IV00101", 1, "Item Number=ITEMNMBR|Item Description=ITEMDESC|Short Description=ITMSHNAM|Generic Description=ITMGEDSC|Class Id=ITMCLSCD|Inactive=#INACTIVE|Item Type=#ITEMTYPE:1|Valuation Method=#VCTNMTHD:1|Sales Tax Options=#TAXOPTNS:1|Tax Schedule Id=ITMTSHID|Unit Of Measure Schedule Id=UOMSCHDL|Shipping Weight=#ITEMSHWT|Quantity Decimals=#DECPLQTY|" &
                           "Tax Community Code=TCC|Country Origin=CNTRYORGN|Currency Decimals=#DECPLCUR|Purchasing Tax Option=#Purchase_Tax_Options:1|Purchase Tax Schedule Id=Purchase_Item_Tax_Schedu|Standard Cost=#STNDCOST|Current Cost=#CURRCOST|Note Text=~NOTEINDX|Alternate Item 1=ALTITEM1|Alternate Item 2=ALTITEM2|Item Tracking=#ITMTRKOP:1|Lot Category=LOTTYPE|Lot Expiration Warn=#LOTEXPWARN|Days Before Lot Expires=#LOTEXPWARNDAYS|Include In Demand Planning=#INCLUDEINDP|" &
                           "Minimum Shelf Life 1=#MINSHELF1|Minimum Shelf Life 2=#MINSHELF2|Allow Back Orders=#ALWBKORD|Warranty Days=#WRNTYDYS|Abc Code=#ABCCODE:1|User Category 1=USCATVLS_1|User Category 2=USCATVLS_2|User Category 3=USCATVLS_3|User Category 4=USCATVLS_4|User Category 5=USCATVLS_5|User Category 6=USCATVLS_6|" &
                           "Maintain History—Calendar Year=#KPCALHST|Maintain History—Fiscal Year=#KPERHIST|Maintain History—Transaction=#KPTRXHST|Maintain History—Distribution=#KPDSTHST|Inventory Account=$IVIVINDX|Inventory Offset Account=$IVIVOFIX|Cost Of Goods Sold Account=$IVCOGSIX|Sales Account=$IVSLSIDX|Markdown Account=$IVSLDSIX|Sales Return Account=$IVSLRNIX|" &
                           "In Use Account=$IVINUSIX|In Service Account=$IVINSVIX|Damaged Account=$IVDMGIDX|Variance Account=$IVVARIDX|Drop-Ship Items Account=$DPSHPIDX|Purchase Price Variance Account=$PURPVIDX|Unrealized Purchase Price Variance Account=$UPPVIDX|Inventory Returns Account=$IVRETIDX|Assembly Variance Account=$ASMVRIDX|" &
                           "Cost Of Goods Sold Account Source=#KTACCTSR|Selling Unit Of Measure=SELNGUOM|Purchasing Unit Of Measure=PRCHSUOM|Revalue Inventory For Cost Variance=#Revalue_Inventory|Tolerance Percentage=#Tolerance_Percentage", "")
    End Function

    Public Shared Function ItemPriceListPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Item Price List", "IV00108", 4, "Item No=ITEMNMBR|Currency ID=CURNCYID|Price Level=PRCLEVEL|UofM=UOFM|End Quantity=#TOQTY:999999999999|Price=#UOMPRICE",
                           "Item No=IV00101.ITEMNMBR|Currency ID=MC40200.CURNCYID|Price Level=IV40800.PRCLEVEL")
    End Function

    Public Shared Function ItemQuantitiesPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Item Quantities", "IV00102", 2, "Item Number=ITEMNMBR|Site ID=LOCNCODE|Bin=BINNMBR|Primary Vendor=PRIMVNDR|Landed Cost Group Id=Landed_Cost_Group_ID|Requisition Quantity=#QTYRQSTN|Item Freeze Flag=#ITMFRFLG|" &
                           "Next Count Date=@NXTCNTDT|Next Count Time=@NXTCNTTM|Last Count Date=@LSTCNTDT|Last Count Time=@LSTCNTTM|Stock Count Interval=#STCKCNTINTRVL|Buyer ID=BUYERID|Planner ID=PLANNERID|Order Policy=#ORDERPOLICY|Fixed Order Qty=#FXDORDRQTY|Order Point Qty=#ORDRPNTQTY|Number of Days=#NMBROFDYS|" &
                           "Minimum Order Qty=#MNMMORDRQTY|Maximum Order Qty=#MXMMORDRQTY|Order Multiple=#ORDERMULTIPLE|Replenishment Method=#REPLENISHMENTMETHOD|Shrinkage Factor=#SHRINKAGEFACTOR|Purchasing Lead Time=#PRCHSNGLDTM|Manufacturing Fixed Lead Time=#MNFCTRNGFXDLDTM|Manufacturing Variable Lead Time=#MNFCTRNGVRBLLDTM|" &
                           "Staging Lead Time=#STAGINGLDTME|Planning Time Fence Days=#PLNNNGTMFNCDYS|Demand Time Fence Periods=#DMNDTMFNCPRDS|Included in Planning=#INCLDDINPLNNNG|Calculate ATP=#CALCULATEATP|Auto Check ATP=#AUTOCHKATP|Plan Final PAB=#PLNFNLPAB|Forecast Consumption Period=#FRCSTCNSMPTNPRD|Order Up To Level=#ORDRUPTOLVL|" &
                           "Safety Stock Qty=#SFTYSTCKQTY|Reorder Variance=#REORDERVARIANCE|Purchase Receipt Bin=PORECEIPTBIN|Purchase Returns Bin=PORETRNBIN|SO Fulfillment Bin=SOFULFILLMENTBIN|SO Return Bin=SORETURNBIN|BOM Receipt Bin=BOMRCPTBIN|Material Issues Bin=MATERIALISSUEBIN|MO Receipt Bin=MORECEIPTBIN|Repair Issues Bin=REPAIRISSUESBIN|" &
                           "Replenishment Level=#ReplenishmentLevel|POP Order Method=#POPOrderMethod|Master Location Code=MasterLocationCode|POP Vendor Selection=#POPVendorSelection|POP Pricing Selection=#POPPricingSelection|Purchase Price=#PurchasePrice|Include Allocations=#IncludeAllocations|Include Backorders=#IncludeBackorders|Include Requisitions=#IncludeRequisitions|" &
                           "Picking Ticket Item Option=#PICKTICKETITEMOPT|Inactive=#INACTIVE",
                           "Item Number=IV00101.ITEMNMBR|Site ID=IV40700.LOCNCODE|Primary Vendor=PM00200.VENDORID")
    End Function

    Public Shared Function InvTransactionEntryPaste(ByVal dt As DataTable) As String
        Return InvDocPaste(dt, False)
    End Function

    Public Shared Function InvTransferEntryPaste(ByVal dt As DataTable) As String
        Return InvDocPaste(dt, True)
    End Function

    Public Shared Function ItemVendorPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Vendor Item", "IV00103", 2, "Item Number=ITEMNMBR|Vendor Id=VENDORID|Vendor Item Number=VNDITNUM|Vendor Item Description=VNDITDSC|Minimum Order Quantity=#MINORQTY|Maximum Order Quantity=#MAXORDQTY|Economic Order Quantity=#ECORDQTY|Last Originating Cost=#Last_Originating_Cost|Purchasing Unit Of Measure=PRCHSUOM|" &
                           "Quantity Requisitioned=#QTYRQSTN|Average Lead Time=#AVRGLDTM|Number Of Receipts For Item=#NORCTITM|Last Currency Id=Last_Currency_ID|Free On Board=#FREEONBOARD|Planning Lead Time=#PLANNINGLEADTIME|Order Multiple=#ORDERMULTIPLE|Manufacturers Item=MNFCTRITMNMBR",
                           "Item Number=IV00101.ITEMNMBR|Vendor Id=PM00200.VENDORID")
    End Function

    Public Shared Function PriceSheetPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Price Sheet", "IV10401", 4, "Pricesheet=PRCSHID|Item No=ITEMNMBR|U Of M=UOFM|Start Qty=#QTYFROM:1|End Qty=#QTYTO:999999999999|Line Type=#EPITMTYP|Item Value=#PSITMVAL",
                           "Pricesheet=IV10400.PRCSHID|Item No=IV00101.ITEMNMBR")
    End Function

    ''' <summary>A payables transaction per document, for a vendor that exists, under the next voucher number.</summary>
    Public Shared Function PayablesPaste(ByVal dt As DataTable) As String
        Dim sb As New System.Text.StringBuilder
        For Each doc As List(Of DataRow) In Documents(dt, "Document Number", "Vendor Id")
            Dim h As DataRow = doc(0)
            Dim sDoc As String = Col(dt, h, "Document Number")
            Try
                If Col(dt, h, "Vendor Id") = "" Then Throw New Exception("Vendor Id is required")
                Check(dt, h, "Vendor Id=PM00200.VENDORID")
                Dim nPurchases As Decimal = Typed("#", Col(dt, h, "Purchases")), nTrade As Decimal = Typed("#", Col(dt, h, "Trade Discount")), nFreight As Decimal = Typed("#", Col(dt, h, "Freight")),
                    nMisc As Decimal = Typed("#", Col(dt, h, "Miscellaneous")), nTax As Decimal = Typed("#", Col(dt, h, "Tax"))
                Dim sVoucher As String = NextNumber("PM40100", "NTVCHNUM")
                SaveRow(dt, h, "PM10000", 1, "Batch Number=BACHNUMB|Document Type=#DOCTYPE:1|Doc. Date=@DOCDATE|Description=TRXDSCRN|Vendor Id=VENDORID|Address Id=VADDCDPR|Remit Address=VADCDTRO|Payment Terms=PYMTRMID|Document Number=DOCNUMBR|PO Number=PORDNMBR|Purchases=#PRCHAMNT|Trade Discount=#TRDISAMT|Freight=#FRTAMNT|" &
                        "Miscellaneous=#MSCCHAMT|Tax=#TAXAMNT|1099 Amount=#TEN99AMNT|Posting Date=@PSTGDATE|Cash Amount=#CASHAMNT|Cash Amount Checkbook Id=CAMCBKID|Cash Document Number=CDOCNMBR|Cash Amount Date=@CAMTDATE|Cash Amount Payment Number=CAMPMTNM|Check Amount=#CHEKAMNT|Check Amount Checkbook Id=CHAMCBID|" &
                        "Check Document Number=CHEKNMBR|Check Amount Date=@CHEKDATE|Check Payment Number=CAMPYNBR|Credit Card Amount=#CRCRDAMT|Credit Card Payment Number=CCAMPYNM|Credit Card Name=CARDNAME|Credit Card Receipt Number=CCRCTNUM|Credit Card Amount Date=@CRCARDDT|1099 Type=#TEN99TYPE|1099 Box Number=#TEN99BOXNUMBER|" &
                        "Discount Amount Available=#DISAMTAV|Discount Taken Amount=#DISTKNAM|Applied Discount Taken Amount=#APDSTKAM|Checkbook Id=CHEKBKID|Shipping Method=SHIPMTHD|Tax Schedule Id=TAXSCHID|Due Date=@DUEDATE|Discount Amount=#DSCDLRAM|Discount Date=@DISCDATE|Currency Id=CURNCYID|Notes=~NOTEINDX",
                        "VCHNUMWK", sVoucher, "#DOCAMNT", nPurchases - nTrade + nFreight + nMisc + nTax)
                sb.Append("Payables Transaction: " & sVoucher & Chr(13))
            Catch ex As Exception
                sb.Append("Error Payables Transaction (new, vendor " & Col(dt, h, "Vendor Id") & ", document " & sDoc & "): " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' A purchase order per document: "Purchase" (or no action) saves a new one with its lines under the sheet's
    ''' number or the next; "UpdateLine" and "DeleteLine" change (or add) or remove the lines the rows name on an existing one
    ''' ("UpdateLine" on a number not in GP yet, as the PO form sends, saves it as new). Every vendor, item and site must
    ''' exist before anything is written; the subtotal is the sum of the PO's lines after each change. The line columns
    ''' go by the template's names or the PO form's.
    ''' </summary>
    Public Shared Function POEntryPaste(ByVal dt As DataTable) As String
        Dim sb As New System.Text.StringBuilder
        For Each doc As List(Of DataRow) In Documents(dt, "PO Number", "Vendor ID")
            Dim h As DataRow = doc(0)
            Dim sPO As String = Col(dt, h, "PO Number")
            Dim sAction As String = Col(dt, h, "Action")
            If sPO = NewDocument Then sPO = ""
            Try
                For Each r As DataRow In doc
                    Check(dt, r, "Vendor ID=PM00200.VENDORID|Item Number;Item No=IV00101.ITEMNMBR|Site ID=IV40700.LOCNCODE")
                Next
                Dim bExists As Boolean = CInt(RunSQL("SELECT COUNT(*) FROM POP10100 WHERE PONUMBER = @p0", sPO)) > 0
                If sAction = ProcessStyles.DeleteLine.ToString Or (sAction = ProcessStyles.UpdateLine.ToString And bExists) Then
                    If Not bExists Then Throw New Exception("PO Number '" & sPO & "' not found")
                    For Each r As DataRow In doc
                        Dim nOrd As Object = RunSQL("SELECT ORD FROM POP10110 WHERE PONUMBER = @p0 AND (LineNumber = @p1 OR @p1 = 0 AND ITEMNMBR = @p2)",
                                                    sPO, Typed("#", Col(dt, r, "Line Number")), Col(dt, r, "Item Number;Item No"))
                        If sAction = ProcessStyles.DeleteLine.ToString Then
                            RunSQL("DELETE FROM POP10110 WHERE PONUMBER = @p0 AND ORD = @p1", sPO, If(nOrd, 0))
                        Else
                            SavePOLine(dt, r, sPO, nOrd)
                        End If
                    Next
                Else
                    If Col(dt, h, "Vendor ID") = "" Then Throw New Exception("Vendor ID is required")
                    If sPO = "" Then sPO = NextNumber("POP40100", "PONUMBER")
                    For Each r As DataRow In doc
                        SavePOLine(dt, r, sPO, Nothing)
                    Next
                    RunSQL("INSERT INTO POP10100 (PONUMBER, POTYPE, POSTATUS, VENDORID, VENDNAME, DOCDATE, BUYERID, CURNCYID) VALUES (@p0, @p1, 1, @p2, @p3, @p4, @p5, @p6)",
                           sPO, POType(Col(dt, h, "PO Type")), Col(dt, h, "Vendor ID"), Col(dt, h, "Vendor Name"), Typed("@", Col(dt, h, "Document Date")), Col(dt, h, "Buyer ID"), Col(dt, h, "Currency Id"))
                End If
                RunSQL("UPDATE POP10100 SET SUBTOTAL = (SELECT ISNULL(SUM(EXTDCOST), 0) FROM POP10110 WHERE PONUMBER = @p0) WHERE PONUMBER = @p0", sPO)
                sb.Append("Purchase Order: " & sPO & Chr(13))
            Catch ex As Exception
                sb.Append("Error Purchase Order " & sPO & ": " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    ''' <summary>Saves the row's line of the PO: the line at ORD nOrd, or a new last line when nOrd is Nothing; its extended cost follows.</summary>
    Private Shared Sub SavePOLine(ByVal dt As DataTable, ByVal r As DataRow, ByVal sPO As String, ByVal nOrd As Object)
        If nOrd Is Nothing Then nOrd = CInt(RunSQL("SELECT ISNULL(MAX(ORD), 0) + 16384 FROM POP10110 WHERE PONUMBER = @p0", sPO))
        SaveRow(dt, r, "POP10110", 2, "Item Number;Item No=ITEMNMBR|Item Description=ITEMDESC|Vendor Item Number;Vendor Item=VNDITNUM|Vendor Item Description=VNDITDSC|Site ID=LOCNCODE|Unit Of Measure;UofM=UOFM|Quantity;Quantity Ordered=#QTYORDER|Unit Cost=#UNITCOST",
                "PONUMBER", sPO, "#ORD", nOrd, "#LineNumber", CInt(nOrd) \ 16384)
        RunSQL("UPDATE POP10110 SET EXTDCOST = QTYORDER * UNITCOST WHERE PONUMBER = @p0 AND ORD = @p1", sPO, nOrd)
    End Sub

    ''' <summary>The PO type as a number (1 to 4), from the number the template takes or the name the PO form shows.</summary>
    Private Shared Function POType(ByVal sType As String) As Decimal
        Dim nType As Integer = Array.IndexOf({"Standard", "Drop-Ship", "Blanket", "Drop-Ship Blanket"}, sType) + 1
        Return If(nType > 0, nType, Typed("#", If(sType = "", "1", sType)))
    End Function

    Public Shared Function VendorAddressPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Vendor Address", "PM00300", 2, "Vendor ID=VENDORID|Address Code=ADRSCODE|Vendor Contact=VNDCNTCT|Address 1=ADDRESS1|Address 2=ADDRESS2|Address 3=ADDRESS3|City=CITY|State=STATE|Zip Code=ZIPCODE|Country=COUNTRY|Phone Number 1=PHNUMBR1|Phone Number 2=PHNUMBR2|Phone 3=PHONE3|Fax Number=FAXNUMBR|UPS Zone=UPSZONE|Shipping Method=SHIPMTHD|Tax Schedule ID=TAXSCHID|" &
                           "Email Purchase Orders=#EmailPOs|Purchase Order Email Recipient=POEmailRecipient|Email PO Format=#EmailPOFormat|Fax Purchase Orders=#FaxPOs|Purchase Order Fax Number=POFaxNumber|Fax PO Format=#FaxPOFormat|Country Code=CCode|Declarant ID=DECLID",
                           "Vendor ID=PM00200.VENDORID")
    End Function

    Public Shared Function VendorPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Vendor", "PM00200", 1, "Vendor Id=VENDORID|Vendor Name=VENDNAME|Vendor Short Name=VENDSHNM|Vendor Check Name=VNDCHKNM|Hold=#HOLD|Vendor Status=#VENDSTTS:1|Vendor Class Id=VNDCLSID|Primary Vendor Address Id=VADDCDPR|Vendor Contact=VNDCNTCT|Address 1=ADDRESS1|Address 2=ADDRESS2|Address 3=ADDRESS3|City=CITY|State=STATE|Zip Code=ZIPCODE|Country Code=CCode|Country=COUNTRY|Phone 1=PHNUMBR1|Phone 2=PHNUMBR2|Phone 3=PHONE3|Fax Number=FAXNUMBR|" &
                           "Tax Schedule Id=TAXSCHID|Shipping Method=SHIPMTHD|Ups Zone=UPSZONE|Vendor Purchase Address Id=VADCDPAD|Vendor Remit To Address Id=VADCDTRO|Vendor Ship From Address Id=VADCDSFR|Vendor Account Number=ACNMVNDR|Comment 1=COMMENT1|Comment 2=COMMENT2|Note Text=~NOTEINDX|Currency Id=CURNCYID|Rate Type Id=RATETPID|Payment Terms Id=PYMTRMID|" &
                           "Discount Grace Period=#DISGRPER|Due Date Grace Period=#DUEGRPER|Payment Priority=PYMNTPRI|Minimum Order=#MINORDER|Trade Discount=#TRDDISCT|Tax Id Number=TXIDNMBR|Tax Registration Number=TXRGNNUM|Checkbook Id=CHEKBKID|User-Defined 1=USERDEF1|User-Defined 2=USERDEF2|Tax 1099 Type=#TEN99TYPE|Tax 1099 Box Number=#TEN99BOXNUMBER|" &
                           "Free On Board=#FREEONBOARD|User Language=#USERLANG|Minimum Payment Type=#MINPYTYP|Minimum Payment Dollar Amount=#MINPYDLR|Minimum Payment Percent=#MINPYPCT|Maximum Invoice Amount Type=#MXIAFVND|Maximum Invoice Dollar Amount=#MAXINDLR|Credit Limit Type=#CREDTLMT|Credit Limit Dollar Amount=#CRLMTDLR|Write-Off Type=#WRITEOFF|" &
                           "Maximum Write-Off Amount=#MXWOFAMT|Revalue Vendor=#Revalue_Vendor|Post Results To=#Post_Results_To|Maintain History—Calendar Year=#KPCALHST|Maintain History—Fiscal Year=#KPERHIST|Maintain History—Transaction=#KPTRXHST|Maintain History—Distribution=#KGLDSTHS|Use Cash Account From=#PTCSHACF|Cash Account=$PMCSHIDX|" &
                           "Accounts Payable Account=$PMAPINDX|Terms Discount Available Account=$PMDAVIDX|Terms Discount Taken Account=$PMDTKIDX|Finance Charges Account=$PMFINIDX|Purchases Account=$PMPRCHIX|Trade Discount Account=$PMTDSCIX|Miscellaneous Account=$PMMSCHIX|Freight Account=$PMFRTIDX|Tax Account=$PMTAXIDX|Write-Off Account=$PMWRTIDX|" &
                           "Accrued Purchases Account=$ACPURIDX|Purchase Price Variance Account=$PURPVIDX", "")
    End Function

    Public Shared Function CustomerAddressPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Customer Address", "RM00102", 2, "Customer Number=CUSTNMBR|Address Id=ADRSCODE|Salesperson Id=SLPRSNID|Ups Zone=UPSZONE|Shipping Method=SHIPMTHD|Tax Schedule=TAXSCHID|Contact Person=CNTCPRSN|Customer Address One=ADDRESS1|Customer Address Two=ADDRESS2|Customer Address Three=ADDRESS3|Customer Country=COUNTRY|Customer City=CITY|Customer State=STATE|Customer Zip=ZIP|Phone One=PHONE1|Phone Two=PHONE2|Phone Three=PHONE3|Fax=FAX|" &
                           "Country Code=CCode|Site ID=LOCNCODE|Sales Territory=SALSTERR|Ship To Name=ShipToName|Print Phone Number=#Print_Phone_NumberGB|User Defined 1=USERDEF1|User Defined 2=USERDEF2",
                           "Customer Number=RM00101.CUSTNMBR")
    End Function

    Public Shared Function CustomerItemPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Customer Item", "SOP60300", 2, "Customer Id=CUSTNMBR|Item Number=ITEMNMBR|Customer Item=CUSTITEMNMBR|Customer Item Description=CUSTITEMDESC|Customer Item Short Name=CUSTITEMSHORTNAME|Customer Generic=CUSTITEMGENERICDESC|" &
                           "User Defined 1=USERDEF1|User Defined 2=USERDEF2|User Defined 3=USRDEF03|User Defined 4=USRDEF04|User Defined 5=USRDEF05",
                           "Customer Id=RM00101.CUSTNMBR|Item Number=IV00101.ITEMNMBR")
    End Function

    Public Shared Function CustomerPaste(ByVal dt As DataTable) As String
        Return MasterPaste(dt, "Customer", "RM00101", 1, "Customer Number=CUSTNMBR|Hold Status=#HOLD|Inactive=#INACTIVE|Customer Name=CUSTNAME|Short Name=SHRTNAME:[Customer Name]:15|Statement Name=STMTNAME:[Customer Name]|Customer Class Id=CUSTCLAS|Customer Priority=#CUSTPRIORITY:1|Primary Address Id=ADRSCODE|Contact Person=CNTCPRSN|" &
                           "Customer Address One=ADDRESS1|Customer Address Two=ADDRESS2|Customer Address Three=ADDRESS3|City=CITY|State=STATE|Zip Code=ZIP|Country Code=CCode|Country=COUNTRY|Phone One=PHONE1|Phone Two=PHONE2|Phone Three=PHONE3|Fax=FAX|Ups Zone=UPSZONE|Shipping Method=SHIPMTHD|Tax Schedule Id=TAXSCHID|" &
                           "Ship Complete Documents=#SHIPCOMPLETE|Primary Ship To Address Code=PRSTADCD|Primary Bill To Address Code=PRBTADCD|Statement To Address Code=STADDRCD|Salesperson Id=SLPRSNID|Sales Territory=SALSTERR|User-Defined One=USERDEF1|User-Defined Two=USERDEF2|Comment One=COMMENT1|Comment Two=COMMENT2|" &
                           "Trade Discount=#CUSTDISC|Payment Terms Id=PYMTRMID|Discount Grace Period=#DISGRPER|Due Date Grace Period=#DUEGRPER|Price Level=PRCLEVEL|Note Text=~NOTEINDX|Balance Type=#BALNCTYP|Finance Charge Type=#FNCHATYP|Finance Charge Percent=#FNCHPCNT|Finance Charge Dollar=#FINCHDLR|" &
                           "Minimum Payment Type=#MINPYTYP|Minimum Payment Percent=#MINPYPCT|Minimum Payment Dollar Amount=#MINPYDLR|Credit Limit Type=#CRLMTTYP|Credit Limit Amount=#CRLMTAMT|Credit Limit Period=#CRLMTPER|Credit Limit Period Amount=#CRLMTPAM|Maximum Write-Off Type=#MXWOFTYP|Maximum Write-Off Amount=#MXWROFAM|" &
                           "Revalue Customer=#Revalue_Customer:1|Post Results To=#Post_Results_To|Order Fulfillment Shortage=#ORDERFULFILLDEFAULT:1|Include In Demand Planning=#INCLUDEINDP:1|Credit Card Id=CRCARDID|Credit Card Number=CRCRDNUM|Credit Card Expiration Date=@CCRDXPDT|Bank Name=BANKNAME|Bank Branch=BNKBRNCH|" &
                           "User Language=#USERLANG|Tax Exempt One=TAXEXMT1|Tax Exempt Two=TAXEXMT2|Tax Registration Number=TXRGNNUM|Currency Id=CURNCYID|Rate Type Id=RATETPID|Statement Cycle=#STMTCYCL|Maintain History—Calendar Year=#KPCALHST:1|Maintain History—Fiscal Year=#KPERHIST:1|Maintain History—Transaction=#KPTRXHST:1|" &
                           "Maintain History—Distribution=#KPDSTHST:1|Send E-Mail Statements=#Send_Email_Statements|Checkbook Id=CHEKBKID|Cash Account From=#DEFCACTY|Cash Account=$RMCSHACC|Accounts Receivable Account=$RMARACC|Sales Account=$RMSLSACC|Cost Of Sales Account=$RMCOSACC|Inventory Account=$RMIVACC|" &
                           "Terms Discount Taken Account=$RMTAKACC|Terms Discount Available Account=$RMAVACC|Finance Charges Account=$RMFCGACC|Write-Offs Account=$RMWRACC|Sales Order Returns Account=$RMSORACC|Overpayment Write-Offs Account=$RMOvrpymtWrtoffAcctIdx|Front Office Integration Id=GPSFOINTEGRATIONID|" &
                           "Integration Source=#INTEGRATIONSOURCE|Integration Id=INTEGRATIONID", "")
    End Function

    ''' <summary>A sales transaction per document, for a customer and items that exist, under the sheet's number or the next of its type.</summary>
    Public Shared Function SOPEntryPaste(ByVal dt As DataTable) As String
        Dim sb As New System.Text.StringBuilder
        For Each doc As List(Of DataRow) In Documents(dt, "Type", "Document No", "Customer No")
            Dim h As DataRow = doc(0)
            Dim sDoc As String = Col(dt, h, "Document No")
            Try
                If Col(dt, h, "Customer No") = "" Then Throw New Exception("Customer No is required")
                For Each r As DataRow In doc
                    Check(dt, r, "Customer No=RM00101.CUSTNMBR|ItemNo=IV00101.ITEMNMBR|Line Site ID=IV40700.LOCNCODE")
                Next
                Dim nType As Integer = CInt(Typed("#", If(Col(dt, h, "Type") = "", "2", Col(dt, h, "Type"))))
                If sDoc = "" Then sDoc = NextNumber("SOP40200", "SOPNUMBE", "SOPTYPE = @p1", nType)
                Dim nTotal As Decimal = 0
                For i As Integer = 0 To doc.Count - 1
                    Dim r As DataRow = doc(i)
                    Dim nQty As Decimal = Typed("#", Col(dt, r, "Quantity")), nPrice As Decimal = Typed("#", Col(dt, r, "Unit Price"))
                    RunSQL("INSERT INTO SOP10200 (SOPTYPE, SOPNUMBE, LNITMSEQ, ITEMNMBR, ITEMDESC, UOFM, LOCNCODE, QUANTITY, UNITPRCE, XTNDPRCE) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)",
                           nType, sDoc, (i + 1) * 16384, Col(dt, r, "ItemNo"), Col(dt, r, "Description"), Col(dt, r, "UofM"), Col(dt, r, "Line Site ID"), nQty, nPrice, nQty * nPrice)
                    nTotal += nQty * nPrice
                Next
                RunSQL("INSERT INTO SOP10100 (SOPTYPE, SOPNUMBE, DOCID, CUSTNMBR, CUSTNAME, DOCDATE, BACHNUMB, LOCNCODE, CURNCYID, CSTPONBR, DOCAMNT) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)",
                       nType, sDoc, Col(dt, h, "TypeID"), Col(dt, h, "Customer No"), Col(dt, h, "Customer Name"), Typed("@", Col(dt, h, "Doc Date")), Col(dt, h, "Batch ID"), Col(dt, h, "Default Site Id"), Col(dt, h, "Currency ID"), Col(dt, h, "Customer PO"), nTotal)
                sb.Append("Sales Transaction: " & sDoc & Chr(13))
            Catch ex As Exception
                sb.Append("Error Sales Transaction " & sDoc & ": " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' An inventory transaction (adjustment) or transfer per document: every item and site must exist, then the
    ''' header and its lines are saved under the sheet's document number or the next one. A blank document date is
    ''' today, a blank unit of measure the item's base unit of measure (its U of M schedule's).
    ''' </summary>
    Private Shared Function InvDocPaste(ByVal dt As DataTable, ByVal bTransfer As Boolean) As String
        Dim sb As New System.Text.StringBuilder
        For Each doc As List(Of DataRow) In Documents(dt, "Batch Number", "Document Number", "Document Date")
            Dim h As DataRow = doc(0)
            Dim sDoc As String = Col(dt, h, "Document Number")
            Try
                For Each r As DataRow In doc
                    Check(dt, r, "ItemNo=IV00101.ITEMNMBR|Location Id=IV40700.LOCNCODE|From Location=IV40700.LOCNCODE|To Location=IV40700.LOCNCODE")
                Next
                If sDoc = "" Then sDoc = NextNumber("IV40100", If(bTransfer, "NXTIVXFR", "NXTIVNUM"))
                Dim nType As Integer = If(bTransfer, 3, If(Col(dt, h, "Document Type") = "", 1, CInt(Col(dt, h, "Document Type"))))
                SaveRow(dt, h, "IV10000", 2, "Batch Number=BACHNUMB|Document Date=@DOCDATE:" & Today.ToString("yyyy-MM-dd") & "|Note Text=~NOTEINDX", "IVDOCNBR", sDoc, "#IVDOCTYP", nType)
                For i As Integer = 0 To doc.Count - 1
                    Dim oBase As Object = RunSQL("SELECT BASEUOFM FROM IV40201 u JOIN IV00101 i ON i.UOMSCHDL = u.UOMSCHDL WHERE i.ITEMNMBR = @p0", Col(dt, doc(i), "ItemNo"))
                    SaveRow(dt, doc(i), "IV10001", 3, "ItemNo=ITEMNMBR|Unit Of Measure=UOFM:" & If(oBase, "").ToString.Trim & "|Transaction Quantity;Quantity=#TRXQTY|Unit Cost=#UNITCOST|Location Id;From Location=TRXLOCTN|To Location=TRNSTLOC|" &
                            "From Quantity Type=#TRFQTYTY:1|To Quantity Type=#TRTQTYTY:1|Inventory Account Number;Inventory Account=$IVIVINDX|Inventory Offset Account;Inventory Account For Offset=$IVIVOFIX",
                            "IVDOCNBR", sDoc, "#IVDOCTYP", nType, "#LNSEQNBR", (i + 1) * 16384)
                Next
                sb.Append(If(bTransfer, "Item Transfer: ", "Item Transaction: ") & sDoc & Chr(13))
            Catch ex As Exception
                sb.Append("Error " & If(bTransfer, "Item Transfer ", "Item Transaction ") & If(sDoc = "", "(new, row " & dt.Rows.IndexOf(h) & ")", sDoc) & ": " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' A master record per row: sMap's "Header=COLUMN" pairs (as SaveRow takes them), the first nKeys its key;
    ''' sChecks' "Header=TABLE.COLUMN" pairs name the records a given value must exist as. Returns "sLabel: key"
    ''' per row, or an Error line with the reason that names the key, or the row when it has none.
    ''' </summary>
    Private Shared Function MasterPaste(ByVal dt As DataTable, ByVal sLabel As String, ByVal sTable As String, ByVal nKeys As Integer, ByVal sMap As String, ByVal sChecks As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each r As DataRow In DataRows(dt)
            Dim sKey As String = String.Join(" ", sMap.Split("|"c).Take(nKeys).Select(Function(p) Col(dt, r, p.Split("="c)(0))))
            If sKey.Trim = "" Then sKey = "(row " & dt.Rows.IndexOf(r) & ")"
            Try
                Check(dt, r, sChecks)
                SaveRow(dt, r, sTable, nKeys, sMap)
                sb.Append(sLabel & ": " & sKey & Chr(13))
            Catch ex As Exception
                sb.Append("Error " & sLabel & " " & sKey & ": " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    ''' <summary>Throws when a value the row gives for a "Header=TABLE.COLUMN" pair of sChecks is not in that table.</summary>
    Private Shared Sub Check(ByVal dt As DataTable, ByVal r As DataRow, ByVal sChecks As String)
        For Each sPair As String In sChecks.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim a() As String = sPair.Split("="c, "."c)
            Dim sValue As String = Col(dt, r, a(0))
            If sValue <> "" AndAlso CInt(RunSQL("SELECT COUNT(*) FROM " & a(1) & " WHERE " & a(2) & " = @p0", sValue)) = 0 Then
                Throw New Exception(a(0).Split(";"c)(0) & " '" & sValue & "' not found")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds the row's record to sTable, or updates the one with its key (the first nKeys columns, the extra
    ''' "COLUMN", value pairs first). An update writes only the values the row gives. sMap's "Header=COLUMN" pairs:
    ''' "#" a number, "@" a date, "$" an account number kept as its index, "~NOTEINDX" the record's note text;
    ''' ":value" the default of a new record ("[Header]" the row's value under that header, then ":n" cut to n
    ''' characters); a key without a default is required.
    ''' </summary>
    Private Shared Sub SaveRow(ByVal dt As DataTable, ByVal r As DataRow, ByVal sTable As String, ByVal nKeys As Integer, ByVal sMap As String, ParamArray extra() As Object)
        Dim aCols As New List(Of String), aVals As New List(Of Object), aGiven As New List(Of Boolean), sNote As String = ""
        For i As Integer = 0 To extra.Length - 1 Step 2
            aCols.Add(extra(i).ToString.TrimStart("#"c, "@"c)) : aVals.Add(extra(i + 1)) : aGiven.Add(True)
        Next
        For Each sPair As String In sMap.Split("|"c)
            Dim a() As String = sPair.Split("="c, ":"c)
            Dim sValue As String = Col(dt, r, a(0))
            If aCols.Count < nKeys And sValue = "" And a.Length < 3 Then Throw New Exception(a(0) & " is required")
            If a(1).StartsWith("~") Then sNote = sValue : Continue For
            Dim sDefault As String = If(a.Length > 2, a(2), "")
            If sDefault.StartsWith("[") Then sDefault = Left(Col(dt, r, sDefault.Trim("["c, "]"c)), If(a.Length > 3, CInt(a(3)), Integer.MaxValue))
            aCols.Add(a(1).TrimStart("#"c, "@"c, "$"c)) : aVals.Add(Typed(a(1), If(sValue = "", sDefault, sValue))) : aGiven.Add(sValue <> "")
        Next
        Dim sWhere As String = String.Join(" AND ", aCols.Take(nKeys).Select(Function(c, i) c & " = @p" & i))
        Dim aSet = Enumerable.Range(nKeys, aCols.Count - nKeys).Where(Function(i) aGiven(i)).Select(Function(i) aCols(i) & " = @p" & i).ToList
        If CInt(RunSQL("SELECT COUNT(*) FROM " & sTable & " WHERE " & sWhere, aVals.ToArray)) = 0 Then
            RunSQL("INSERT INTO " & sTable & " (" & String.Join(", ", aCols) & ") VALUES (" & String.Join(", ", aCols.Select(Function(c, i) "@p" & i)) & ")", aVals.ToArray)
        ElseIf aSet.Count > 0 Then
            RunSQL("UPDATE " & sTable & " SET " & String.Join(", ", aSet) & " WHERE " & sWhere, aVals.ToArray)
        End If
        If sNote <> "" Then SaveNote(sNote, sTable, sWhere, aVals.Take(nKeys).ToArray)
    End Sub

    ''' <summary>
    ''' Writes sText ("\n" a line break) as the note (SY03900) of the sTable record where sWhere holds for the
    ''' keys: under the record's note index, or under a new one (the highest in SY03900 + 1) that the record takes.
    ''' </summary>
    Private Shared Sub SaveNote(ByVal sText As String, ByVal sTable As String, ByVal sWhere As String, ByVal keys() As Object)
        Dim oNote As Object = RunSQL("SELECT NOTEINDX FROM " & sTable & " WHERE NOTEINDX > 0 AND " & sWhere, keys)
        If oNote Is Nothing Then
            oNote = RunSQL("SELECT ISNULL(MAX(NOTEINDX), 0) + 1 FROM SY03900")
            RunSQL("UPDATE " & sTable & " SET NOTEINDX = @p" & keys.Length & " WHERE " & sWhere, keys.Concat({oNote}).ToArray)
        End If
        RunSQL("DELETE FROM SY03900 WHERE NOTEINDX = @p0", oNote)
        RunSQL("INSERT INTO SY03900 (NOTEINDX, TXTFIELD) VALUES (@p0, @p1)", oNote, sText.Replace("\n", vbCr))
    End Sub

    ''' <summary>The value of the row under the template header (row 0; "*" marks, spaces and case aside; "A;B" either name), or "" when the sheet has no such column.</summary>
    Private Shared Function Col(ByVal dt As DataTable, ByVal r As DataRow, ByVal sHeader As String) As String
        For i As Integer = 0 To dt.Columns.Count - 1
            If sHeader.Split(";"c).Any(Function(n) String.Equals(dt.Rows(0)(i).ToString.Replace("*", "").Replace(" ", ""), n.Replace(" ", ""), StringComparison.OrdinalIgnoreCase)) Then Return r(i).ToString.Trim
        Next
        Return ""
    End Function

    ''' <summary>A cell's text as its column takes it: "#…" a number, "@…" a date, "$…" an account's index (blank: 0, 1900-01-01, 0).</summary>
    Private Shared Function Typed(ByVal sColumn As String, ByVal sValue As String) As Object
        If sColumn.StartsWith("#") Then Return If(sValue = "", 0D, CDec(sValue))
        If sColumn.StartsWith("@") Then Return If(sValue = "", New DateTime(1900, 1, 1), CDate(sValue))
        If sColumn.StartsWith("$") Then
            Dim oIndex As Object = If(sValue = "", 0, RunSQL("SELECT ACTINDX FROM GL00105 WHERE ACTNUMST = @p0", sValue))
            If oIndex Is Nothing Then Throw New Exception("account '" & sValue & "' not found")
            Return oIndex
        End If
        Return sValue
    End Function

    ''' <summary>The rows under the header row that hold any value.</summary>
    Private Shared Function DataRows(ByVal dt As DataTable) As List(Of DataRow)
        Return dt.Rows.Cast(Of DataRow).Skip(1).Where(Function(r) r.ItemArray.Any(Function(v) v.ToString.Trim <> "")).ToList
    End Function

    ''' <summary>The data rows by document: a row starts a new one when a key value it gives differs from the document's; a blank key value is the one above.</summary>
    Private Shared Function Documents(ByVal dt As DataTable, ParamArray keys() As String) As List(Of List(Of DataRow))
        Dim docs As New List(Of List(Of DataRow))
        Dim aLast() As String = Nothing
        For Each r As DataRow In DataRows(dt)
            Dim aKey() As String = keys.Select(Function(k) Col(dt, r, k)).ToArray
            If docs.Count = 0 OrElse aKey.Where(Function(v, i) v <> "" AndAlso v <> aLast(i)).Any Then docs.Add(New List(Of DataRow)) : aLast = aKey
            docs.Last.Add(r)
        Next
        Return docs
    End Function

    ''' <summary>The setup table's next number (optionally of the row where sWhere holds for @p1), moved on by one.</summary>
    Private Shared Function NextNumber(ByVal sTable As String, ByVal sColumn As String, Optional ByVal sWhere As String = "1 = 1", Optional ByVal oKey As Object = "") As String
        Dim sNumber As String = RunSQL("SELECT " & sColumn & " FROM " & sTable & " WHERE " & sWhere, "", oKey).ToString.Trim
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(sNumber, "\d+$")
        Dim sNext As String = sNumber.Substring(0, m.Index) & (CLng(m.Value) + 1).ToString.PadLeft(m.Length, "0"c)
        RunSQL("UPDATE " & sTable & " SET " & sColumn & " = @p0 WHERE " & sWhere, sNext, oKey)
        Return sNumber
    End Function

    ''' <summary>Runs the SQL on the company database with the values as @p0, @p1 …; returns the first value it selects.</summary>
    Private Shared Function RunSQL(ByVal sSQL As String, ParamArray values() As Object) As Object
        Using cmd As New SqlCommand(sSQL, TitaniumGP.sConn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

End Class

''' <summary>The actions of a purchase-order paste row, as the Action column lists them.</summary>
Public Enum ProcessStyles
    UpdateLine
    DeleteLine
    Purchase
End Enum
