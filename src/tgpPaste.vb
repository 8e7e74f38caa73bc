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
                sb.Append("Error Journal Entry " & DocName(dt, h, sJE, "reference", "Reference") & ": " & ex.Message & Chr(13))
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
                sb.Append("Error Payables Transaction " & sDoc & " " & DocName(dt, h, "", "vendor", "Vendor Id") & ": " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' A purchase order per document, each row by its Action: none or "Purchase" saves a new PO under the sheet's number
    ''' or the next; "UpdateLine" changes (or adds) the line the row names by ORD, Line Number or item ("UpdateLine" on a
    ''' number not in GP yet, as the PO form sends, saves it as new); "DeleteLine" removes that line, "RemoveSOPLink" its
    ''' links to sales lines (all, or the one the SOP columns name); "UpdateHeader" changes only the header; "VoidDoc" marks
    ''' the PO cancelled and "DeleteDoc" removes it with its lines (a deletion takes its sales links with it); "Ignore"
    ''' skips the row, though the document's number and vendor are still those of its first row. A row that saves a line
    ''' or the header writes the columns it gives (a new PO's header the first row's vendor where the row gives none).
    ''' Every action, vendor (the first row's too), item, site and account must be valid, and the PO must exist for an action on one, before
    ''' anything of it is written; the subtotal is the sum of its lines after.
    ''' The columns go by the template's names or the PO form's.
    ''' </summary>
    Public Shared Function POEntryPaste(ByVal dt As DataTable) As String
        Dim sb As New System.Text.StringBuilder
        For Each doc As List(Of DataRow) In Documents(dt, "PO Number", "Vendor ID")
            Dim h As DataRow = doc(0)
            doc = doc.Where(Function(r) Not Col(dt, r, "Action").Equals(ProcessStyles.Ignore.ToString, StringComparison.OrdinalIgnoreCase)).ToList
            If doc.Count = 0 Then Continue For
            Dim sPO As String = Col(dt, h, "PO Number")
            If sPO = NewDocument Then sPO = ""
            Dim sName As String = DocName(dt, h, sPO, "vendor", "Vendor ID")
            Try
                Dim aActions As List(Of String) = RowActions(dt, doc, ProcessStyles.Purchase, ProcessStyles.UpdateLine, ProcessStyles.DeleteLine, ProcessStyles.RemoveSOPLink,
                                                             ProcessStyles.UpdateHeader, ProcessStyles.VoidDoc, ProcessStyles.DeleteDoc)
                Check(dt, h, "Vendor ID=PM00200.VENDORID")
                For Each r As DataRow In doc
                    Check(dt, r, "Vendor ID=PM00200.VENDORID|Item Number;Item No=IV00101.ITEMNMBR|Site ID=IV40700.LOCNCODE")
                    CheckAccounts(dt, r, POLine)
                Next
                Dim bExisted As Boolean = CInt(RunSQL("SELECT COUNT(*) FROM POP10100 WHERE PONUMBER = @p0", sPO)) > 0, bExists As Boolean = bExisted
                If Not bExisted And aActions.Any(Function(a) a <> "" And a <> "Purchase" And a <> "UpdateLine") Then Throw New Exception("PO Number '" & sPO & "' not found")
                If bExisted And aActions.Any(Function(a) a = "" Or a = "Purchase") Then Throw New Exception("PO Number '" & sPO & "' already exists")
                If Not bExisted And Col(dt, h, "Vendor ID") = "" Then Throw New Exception("Vendor ID is required")
                If sPO = "" Then sPO = NextNumber("POP40100", "PONUMBER")
                For i As Integer = 0 To doc.Count - 1
                    Dim r As DataRow = doc(i)
                    Dim nOrd As Object = If(bExisted, RunSQL("SELECT ORD FROM POP10110 WHERE PONUMBER = @p0 AND (ORD = @p1 OR @p1 = 0 AND (LineNumber = @p2 OR @p2 = 0 AND ITEMNMBR = @p3))",
                                                             sPO, Typed("#", Col(dt, r, "ORD")), Typed("#", Col(dt, r, "Line Number")), Col(dt, r, "Item Number;Item No")), Nothing)
                    Select Case aActions(i)
                        Case "DeleteDoc"
                            RunSQL("DELETE FROM POP10110 WHERE PONUMBER = @p0 DELETE FROM POP10100 WHERE PONUMBER = @p0 DELETE FROM SOP60100 WHERE PONUMBER = @p0", sPO)
                        Case "VoidDoc"
                            RunSQL("UPDATE POP10100 SET POSTATUS = 6 WHERE PONUMBER = @p0", sPO)
                        Case "DeleteLine"
                            RunSQL("DELETE FROM POP10110 WHERE PONUMBER = @p0 AND ORD = @p1 DELETE FROM SOP60100 WHERE PONUMBER = @p0 AND ORD = @p1", sPO, If(nOrd, 0))
                        Case "RemoveSOPLink"
                            RunSQL("DELETE FROM SOP60100 WHERE PONUMBER = @p0 AND ORD = @p1 AND (@p2 = 1 OR @p3 = '' OR SOPNUMBE = @p3 AND SOPTYPE = @p4 AND (@p5 = 0 OR LNITMSEQ = @p5) AND CMPNTSEQ = @p6)",
                                   sPO, If(nOrd, 0), Typed("#", Col(dt, r, "Remove All Links")), Col(dt, r, "Sop Number"), Typed("#", Col(dt, r, "Sop Type")),
                                   Typed("#", Col(dt, r, "Line Item Sequence Number")), Typed("#", Col(dt, r, "Component Sequence Number")))
                        Case Else
                            Dim aType() As Object = If(bExists And Col(dt, r, "PO Type") = "", {}, {"#POTYPE", POType(Col(dt, r, "PO Type"))})
                            SaveRow(dt, r, "POP10100", 1, POHeader, New Object() {"PONUMBER", sPO}.Concat(aType).ToArray)
                            If Not bExists And Col(dt, r, "Vendor ID") = "" Then RunSQL("UPDATE POP10100 SET VENDORID = @p1 WHERE PONUMBER = @p0", sPO, Col(dt, h, "Vendor ID"))
                            bExists = True
                            If aActions(i) <> "UpdateHeader" Then SavePOLine(dt, r, sPO, nOrd)
                    End Select
                Next
                RunSQL("UPDATE POP10100 SET SUBTOTAL = (SELECT ISNULL(SUM(EXTDCOST), 0) FROM POP10110 WHERE PONUMBER = @p0) WHERE PONUMBER = @p0", sPO)
                sb.Append("Purchase Order: " & sPO & Chr(13))
            Catch ex As Exception
                sb.Append("Error Purchase Order " & sName & ": " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    ''' <summary>The POP10100 columns of the PO template's and the PO form's header names (the PO type aside).</summary>
    Private Const POHeader As String = "Vendor ID=VENDORID|Vendor Name=VENDNAME|Customer Id=CUSTNMBR|Document Date=@DOCDATE|Requisition Date=@REQTNDT|Required Date=@REQDATE|" &
        "Promise Date;Promised Date=@PRMDATE|Promise Ship Date;Promised Ship Date=@PRMSHPDTE|Contract Expiration Date=@CONTENDDTE|Buyer ID=BUYERID|Currency Id=CURNCYID|" &
        "Rate Type Id=RATETPID|Allow Sales Commitments;AllowSOCommitments=#ALLOWSOCMTS|Trade Discount Amount=#TRDISAMT|Freight Amount=#FRTAMNT|" &
        "Miscellaneous Charge Amount;MiscChargesAmount=#MSCCHAMT|Tax Amount=#TAXAMNT|Vendor Address ID=VADCDPAD|Bill To Address Id=PRBTADCD|ShipTo Address Id=PRSTADCD|" &
        "Shipping Method=SHIPMTHD|Contract Number=POPCONTNUM|Payment Terms=PYMTRMID|Vendor Tax Registration Number=TXRGNNUM|Confirm By=CONFIRM1|Tax Schedule Id=TAXSCHID|" &
        "Comment Id=COMMNTID|ShipTo Company Name=CMPNYNAM|ShipTo Contact Person=CONTACT|ShipTo Address 1=ADDRESS1|ShipTo Address 2=ADDRESS2|ShipTo Address 3=ADDRESS3|" &
        "ShipTo City=CITY|ShipTo State=STATE|ShipTo Zip Code=ZIPCODE|ShipTo Country Code=CCode|ShipTo Country=COUNTRY|ShipTo Phone 1=PHONE1|ShipTo Phone 2=PHONE2|" &
        "ShipTo Phone 3=PHONE3|ShipTo Fax=FAX|Print Phone Number=#Print_Phone_NumberGB|Purchase Company Name=PURCHCMPNYNAM|Purchase Contact=PURCHCONTACT|" &
        "Purchase Address 1;Address1=PURCHADDRESS1|Purchase Address 2;Address2=PURCHADDRESS2|Purchase Address 3=PURCHADDRESS3|Purchase City;City=PURCHCITY|" &
        "Purchase State=PURCHSTATE|Purchase Zip Code=PURCHZIPCODE|Purchase Country Code=PURCHCCode|Purchase Country=PURCHCOUNTRY|Purchase Phone 1=PURCHPHONE1|" &
        "Purchase Phone 2=PURCHPHONE2|Purchase Phone 3=PURCHPHONE3|Purchase Fax=PURCHFAX|Discount Percent Amount=#DSCPCTAM|Discount Dollar Amount=#DSCDLRAM|" &
        "Discount Available Amount=#DISAMTAV|Due Date=@DUEDATE|Discount Date=@DISCDATE|Hold=#HOLD|Purchase Freight Taxable=#Purchase_Freight_Taxable|" &
        "Purchase Miscellaneous Taxable=#Purchase_Misc_Taxable|Freight Tax Schedule Id=FRTSCHID|Miscellaneous Tax Schedule Id=MSCSCHID|Freight Tax Amount=#FRTTXAMT|" &
        "Miscellaneous Tax Amount=#MSCTXAMT|Back Tax Amount=#BCKTXAMT|Back Out Freight Tax Amount=#BackoutFreightTaxAmt|Back Out Miscellaneous Tax Amount=#BackoutMiscTaxAmt|" &
        "Back Out Trade Discount Tax Amount=#BackoutTradeDiscTax|Using Header Level Taxes=#USINGHEADERLEVELTAXES|Exchange Rate=#XCHGRATE|Expiration Date=@EXPNDATE|" &
        "Exchange Date=@EXCHDATE|Rate Calculation Method=#RATECALC|Time1=@TIME1|User ID=USER2ENT|PO Status=#POSTATUS:1|Control Blanket By=#CNTRLBLKTBY|Revision Number=#REVNUMBR"

    ''' <summary>The POP10110 columns of the PO template's and the PO form's line names.</summary>
    Private Const POLine As String = "Item Number;Item No=ITEMNMBR|Item Description=ITEMDESC|Vendor Item Number;Vendor Item=VNDITNUM|Vendor Item Description=VNDITDSC|Site ID=LOCNCODE|" &
        "Unit Of Measure;UofM=UOFM|Quantity;Quantity Ordered=#QTYORDER|Unit Cost=#UNITCOST|Quantity Canceled=#QTYCANCE|Line Required Date=@REQDATE|Line Release By Date=@RELEASEBYDATE|" &
        "Line Promised Date;Line Promise Date=@PRMDATE|Line Promised Ship Date=@PRMSHPDTE|Non Inven=#NONINVEN|Free on Board=#FREEONBOARD|Requested By=REQSTDBY|" &
        "Landed Cost Group=Landed_Cost_Group_ID|Line Comment Id=COMMNTID|Line Shipping Method=SHIPMTHD|Address Code=ADRSCODE|Inventory Item Taxable Option=#Purchase_IV_Item_Taxable|" &
        "Item Tax Schedule=Purchase_Item_Tax_Schedu|Site Tax Schedule=Purchase_Site_Tax_Schedu|Based On Invoice Total=#BSIVCTTL|Line Tax Amount=#TAXAMNT|Line Back Tax Amount=#BCKTXAMT|" &
        "Planned Supplier=#PLNNDSPPLID|Back Out Trade Discount Amount=#BackoutTradeDiscTax|PO Line Status=#POLNESTA:1|Line Customer Number=CUSTNMBR|Name=CMPNYNAM|Line Contact=CONTACT|" &
        "Line Address Line 1=ADDRESS1|Line Address Line 2=ADDRESS2|Line Address Line 3=ADDRESS3|Line City=CITY|Line State=STATE|Line Zip Code/Postal Code=ZIPCODE|" &
        "Line Country Code=CCode|Line Country=COUNTRY|Line Phone 1=PHONE1|Line Phone 2=PHONE2|Line Phone 3=PHONE3|Line Fax=FAX|Line Print Phone Number=#Print_Phone_NumberGB|" &
        "Project Number=ProjNum|Cost Category Id=CostCatID|Inventory Account;Purch/Inv. Account=$INVINDX"

    ''' <summary>
    ''' Saves the row's line of the PO: the line at ORD nOrd, or a new line when nOrd is Nothing (at the row's ORD or
    ''' last); its line number is the row's or its place, and its extended cost follows.
    ''' </summary>
    Private Shared Sub SavePOLine(ByVal dt As DataTable, ByVal r As DataRow, ByVal sPO As String, ByVal nOrd As Object)
        If nOrd Is Nothing Then nOrd = If(Col(dt, r, "ORD") <> "", CInt(Col(dt, r, "ORD")), CInt(RunSQL("SELECT ISNULL(MAX(ORD), 0) + 16384 FROM POP10110 WHERE PONUMBER = @p0", sPO)))
        SaveRow(dt, r, "POP10110", 2, POLine, New Object() {"PONUMBER", sPO, "#ORD", nOrd, "#LineNumber", If(Col(dt, r, "Line Number") <> "", CInt(Col(dt, r, "Line Number")), CInt(nOrd) \ 16384)})
        RunSQL("UPDATE POP10110 SET EXTDCOST = QTYORDER * UNITCOST WHERE PONUMBER = @p0 AND ORD = @p1", sPO, nOrd)
    End Sub

    ''' <summary>Each row's Action as its ProcessStyles name ("" for none); throws for an action that is not among those offered.</summary>
    Private Shared Function RowActions(ByVal dt As DataTable, ByVal rows As List(Of DataRow), ParamArray offered() As ProcessStyles) As List(Of String)
        Return rows.Select(Function(r)
                               Dim sAction As String = Col(dt, r, "Action")
                               Dim sName As String = offered.Select(Function(p) p.ToString).FirstOrDefault(Function(p) p.Equals(sAction, StringComparison.OrdinalIgnoreCase))
                               If sAction <> "" And sName Is Nothing Then Throw New Exception("Action '" & sAction & "' is not offered here")
                               Return If(sName, "")
                           End Function).ToList
    End Function

    ''' <summary>The document's name in a result line: its number, or for a new one the party the row names, if any (e.g. "vendor X"), and the row.</summary>
    Private Shared Function DocName(ByVal dt As DataTable, ByVal h As DataRow, ByVal sNumber As String, ByVal sParty As String, ByVal sPartyHeader As String) As String
        Return If(sNumber <> "", sNumber, "new" & If(sParty <> "", " for " & sParty & " " & Col(dt, h, sPartyHeader), "") & " (row " & dt.Rows.IndexOf(h) & ")")
    End Function

    ''' <summary>Throws when an account the row gives under a "$" column of sMap is not in GP, so that a document can be checked before anything of it is written.</summary>
    Private Shared Sub CheckAccounts(ByVal dt As DataTable, ByVal r As DataRow, ByVal sMap As String)
        For Each p() As String In sMap.Split("|"c).Select(Function(s) s.Split("="c)).Where(Function(a) a(1).StartsWith("$"))
            Typed(p(1), Col(dt, r, p(0)))
        Next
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

    ''' <summary>
    ''' A sales transaction per document, each row by its Action: none saves a new document under the sheet's number or
    ''' the next of its type ("New" asks for the next) with its lines; on a document in GP, "AddLine" adds the row's line,
    ''' "UpdateLine" changes (or adds) the line it names by sequence number or item, "DeleteLine" removes it, "UpdateHeader"
    ''' changes only the header, "VoidDoc" marks it voided, "DeleteDoc" removes it with its lines (a deletion takes its
    ''' purchase links with it), and
    ''' "Purchase" buys the line it names (or all lines) on a new purchase order per vendor (the row's Vendor ID, else the
    ''' item's primary vendor at the line's site), linked to the sales lines. A row that saves a line or the header writes
    ''' the columns it gives. Every action, customer, item, site, vendor and account must be valid, and the document must
    ''' exist for an action on one, before anything of it is written; its subtotal and amount follow its lines.
    ''' </summary>
    Public Shared Function SOPEntryPaste(ByVal dt As DataTable) As String
        Dim sb As New System.Text.StringBuilder
        For Each doc As List(Of DataRow) In Documents(dt, "Type", "Document No", "Customer No")
            Dim h As DataRow = doc(0)
            Dim sDoc As String = Col(dt, h, "Document No")
            If sDoc.Equals("New", StringComparison.OrdinalIgnoreCase) Then sDoc = ""
            Dim sName As String = DocName(dt, h, sDoc, "customer", "Customer No")
            Try
                Dim aActions As List(Of String) = RowActions(dt, doc, ProcessStyles.AddLine, ProcessStyles.UpdateLine, ProcessStyles.DeleteLine, ProcessStyles.UpdateHeader,
                                                             ProcessStyles.VoidDoc, ProcessStyles.DeleteDoc, ProcessStyles.Purchase)
                For Each r As DataRow In doc
                    Check(dt, r, "Customer No=RM00101.CUSTNMBR|Item Number;ItemNo=IV00101.ITEMNMBR|Line Site ID=IV40700.LOCNCODE|Vendor ID=PM00200.VENDORID")
                    CheckAccounts(dt, r, SOPLine)
                Next
                Dim nType As Integer = CInt(Typed("#", If(Col(dt, h, "Type") = "", "2", Col(dt, h, "Type"))))
                Dim bExisted As Boolean = CInt(RunSQL("SELECT COUNT(*) FROM SOP10100 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1", nType, sDoc)) > 0
                If Not bExisted And aActions.Any(Function(a) a <> "") Then Throw New Exception("Document No '" & sDoc & "' not found")
                If bExisted And aActions.Contains("") Then Throw New Exception("Document No '" & sDoc & "' already exists")
                If Not bExisted And Col(dt, h, "Customer No") = "" Then Throw New Exception("Customer No is required")
                If sDoc = "" Then sDoc = NextNumber("SOP40200", "SOPNUMBE", "SOPTYPE = @p1", nType)
                Dim aBuy As New List(Of KeyValuePair(Of String, Object))
                For i As Integer = 0 To doc.Count - 1
                    If aActions(i) = "Purchase" Then aBuy.AddRange(PurchaseLines(dt, doc(i), nType, sDoc))
                Next
                For i As Integer = 0 To doc.Count - 1
                    Dim r As DataRow = doc(i)
                    Dim nSeq As Object = If(bExisted, RunSQL("SELECT LNITMSEQ FROM SOP10200 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1 AND (LNITMSEQ = @p2 OR @p2 = 0 AND ITEMNMBR = @p3)",
                                                             nType, sDoc, Typed("#", Col(dt, r, "Line Item Sequence Number")), Col(dt, r, "Item Number;ItemNo")), Nothing)
                    Select Case aActions(i)
                        Case "DeleteDoc"
                            RunSQL("DELETE FROM SOP10200 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1 DELETE FROM SOP10100 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1 DELETE FROM SOP60100 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1", nType, sDoc)
                        Case "VoidDoc"
                            RunSQL("UPDATE SOP10100 SET VOIDSTTS = 1 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1", nType, sDoc)
                        Case "DeleteLine"
                            RunSQL("DELETE FROM SOP10200 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1 AND LNITMSEQ = @p2 DELETE FROM SOP60100 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1 AND LNITMSEQ = @p2", nType, sDoc, If(nSeq, 0))
                        Case "Purchase"
                        Case Else
                            SaveRow(dt, r, "SOP10100", 2, SOPHeader, "#SOPTYPE", nType, "SOPNUMBE", sDoc)
                            If aActions(i) = "UpdateHeader" Then Continue For
                            If nSeq Is Nothing Or aActions(i) = "AddLine" Then
                                nSeq = If(Col(dt, r, "Line Item Sequence Number") <> "", CInt(Col(dt, r, "Line Item Sequence Number")),
                                          CInt(RunSQL("SELECT ISNULL(MAX(LNITMSEQ), 0) + 16384 FROM SOP10200 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1", nType, sDoc)))
                            End If
                            SaveRow(dt, r, "SOP10200", 3, SOPLine, "#SOPTYPE", nType, "SOPNUMBE", sDoc, "#LNITMSEQ", nSeq)
                            RunSQL("UPDATE SOP10200 SET XTNDPRCE = QUANTITY * UNITPRCE WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1 AND LNITMSEQ = @p2", nType, sDoc, nSeq)
                    End Select
                Next
                Dim sPOs As String = ""
                For Each g In aBuy.GroupBy(Function(b) b.Key)
                    Dim sPO As String = NextNumber("POP40100", "PONUMBER"), nOrd As Integer = 0
                    For Each b In g
                        nOrd += 16384
                        RunSQL("INSERT INTO POP10110 (PONUMBER, ORD, LineNumber, ITEMNMBR, ITEMDESC, LOCNCODE, UOFM, QTYORDER, UNITCOST, EXTDCOST, POLNESTA) SELECT @p0, @p1, @p1 / 16384, ITEMNMBR, ITEMDESC, LOCNCODE, UOFM, QUANTITY, UNITCOST, QUANTITY * UNITCOST, 1 " &
                               "FROM SOP10200 WHERE SOPTYPE = @p2 AND SOPNUMBE = @p3 AND LNITMSEQ = @p4 INSERT INTO SOP60100 (SOPTYPE, SOPNUMBE, LNITMSEQ, CMPNTSEQ, PONUMBER, ORD) VALUES (@p2, @p3, @p4, 0, @p0, @p1)",
                               sPO, nOrd, nType, sDoc, b.Value)
                    Next
                    RunSQL("INSERT INTO POP10100 (PONUMBER, POTYPE, POSTATUS, VENDORID, VENDNAME, DOCDATE, SUBTOTAL) " &
                           "SELECT @p0, 1, 1, VENDORID, VENDNAME, @p1, (SELECT SUM(EXTDCOST) FROM POP10110 WHERE PONUMBER = @p0) FROM PM00200 WHERE VENDORID = @p2", sPO, DateTime.Today, g.Key)
                    sPOs &= "Purchase Order: " & sPO & Chr(13)
                Next
                RunSQL("UPDATE SOP10100 SET SUBTOTAL = (SELECT ISNULL(SUM(XTNDPRCE), 0) FROM SOP10200 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1) WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1 " &
                       "UPDATE SOP10100 SET DOCAMNT = SUBTOTAL - TRDISAMT + FRTAMNT + MISCAMNT WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1", nType, sDoc)
                sb.Append("Sales Transaction: " & sDoc & Chr(13) & sPOs)
            Catch ex As Exception
                sb.Append("Error Sales Transaction " & sName & ": " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    ''' <summary>The SOP10100 columns of the sales templates' header names (the type and number aside).</summary>
    Private Const SOPHeader As String = "TypeID=DOCID|Customer No=CUSTNMBR|Customer Name=CUSTNAME|Ship To Address=PRSTADCD|Doc Date;Document Date=@DOCDATE|Batch ID;Batch No=BACHNUMB|" &
        "Default Site Id=LOCNCODE|Currency ID=CURNCYID|Customer PO=CSTPONBR|Payment Terms=PYMTRMID|Bill To Address=PRBTADCD|Ship To Name=ShipToName|Address 1=ADDRESS1|" &
        "Address 2=ADDRESS2|Address 3=ADDRESS3|Contact Person=CNTCPRSN|Fax Number=FAXNUMBR|City=CITY|State=STATE|Zip Code=ZIPCODE|Country=COUNTRY|Phone 1=PHNUMBR1|Ups Zone=UPSZONE|" &
        "Freight Amount=#FRTAMNT|Miscellaneous Amount;Miscellaneous=#MISCAMNT|Freight Tax Schedule=FRTSCHID|Miscellaneous Tax Schedule=MSCSCHID|Freight Taxable Option=#FRGTTXBL|" &
        "Miscellaneous Taxable Option=#MISCTXBL|Shipping Method=SHIPMTHD|Trade Discount Amount;Trade Discount=#TRDISAMT|Price Level=PRCLEVEL|Territory;Sales Territory=SALSTERR|" &
        "SalesPerson;Salesperson Id=SLPRSNID|ReqShipDate=@ReqShipDate|Quote Expiration Date=@QUOEXPDA|Header Comment Id=COMMNTID"

    ''' <summary>The SOP10200 columns of the sales templates' line names (the sequence number aside).</summary>
    Private Const SOPLine As String = "Item Number;ItemNo=ITEMNMBR|Item Description;Description=ITEMDESC|Unit Of Measure;UofM=UOFM|Line Site ID=LOCNCODE|Quantity=#QUANTITY|" &
        "Unit Price=#UNITPRCE|Unit Cost=#UNITCOST|Price Level=PRCLEVEL|Quantity On Hand=#QTYONHND|Quantity Returned=#QTYRTRND|Quantity In Use=#QTYINUSE|" &
        "Quantity In Service=#QTYINSVC|Quantity Damaged=#QTYDMGED|Quantity To Back Order=#QTYTBAOR|Quantity Canceled=#QTYCANCE|Quantity Fulfilled=#QTYFULFI|" &
        "Non IV;Non-Inventory=#NONINVEN|DropShip;Drop Ship=#DROPSHIP|Territory;Sales Territory=SALSTERR|SalesPerson;Salesperson Id=SLPRSNID|MarkDown;Markdown Amount=#MRKDNAMT|" &
        "MarkDown Percentage;Markdown Percent=#MRKDNPCT|ReqShipDate=@ReqShipDate|Fulfill Date=@FUFILDAT|Actual Ship Date=@ACTLSHIP|Ship To Tax Schedule Id=TAXSCHID|" &
        "Line Tax Amount;Tax Amount=#TAXAMNT|Iv Item Taxable=#IVITMTXB|Item Tax Schedule Id=ITMTSHID|Primary Ship To Address=PRSTADCD|Ship To Name=ShipToName|" &
        "Contact Person=CNTCPRSN|Customer Address 1=ADDRESS1|Customer Address 2=ADDRESS2|Customer Address 3c=ADDRESS3|City Per Ship To Line Item=CITY|" &
        "State Per Ship To Line Item=STATE|Zip Code Per Ship To Line Item=ZIPCODE|Country Per Ship To Line Item=COUNTRY|Phone 1 Per Ship To Line Item=PHONE1|" &
        "Phone 2 Per Ship To Line Item=PHONE2|Phone 3 Per Ship To Line Item=PHONE3|Fax Per Ship To Line Item=FAXNUMBR|Print Phone Number=#Print_Phone_NumberGB|" &
        "Inventory Account=$INVINDX|Cost Of Goods Sold Account=$CSLSINDX|Sales Account=$SLSINDX|Markdowns Account=$MKDNINDX|Returns Account=$RTNSINDX|" &
        "In Use Account=$INUSINDX|In Service Account=$INSRINDX|Damaged Account=$DMGDINDX"

    ''' <summary>
    ''' The lines of the sales document that a "Purchase" row buys (the line it names by sequence number or item, or
    ''' else all), each with its vendor: the row's Vendor ID, else the item's primary vendor at the line's site. Throws
    ''' when there is no such line or a line has no vendor.
    ''' </summary>
    Private Shared Function PurchaseLines(ByVal dt As DataTable, ByVal r As DataRow, ByVal nType As Integer, ByVal sDoc As String) As List(Of KeyValuePair(Of String, Object))
        Dim aBuy As New List(Of KeyValuePair(Of String, Object))
        Dim nSeq As Object = 0
        Do
            nSeq = RunSQL("SELECT MIN(LNITMSEQ) FROM SOP10200 WHERE SOPTYPE = @p0 AND SOPNUMBE = @p1 AND LNITMSEQ > @p2 AND (LNITMSEQ = @p3 OR @p3 = 0 AND (ITEMNMBR = @p4 OR @p4 = ''))",
                          nType, sDoc, nSeq, Typed("#", Col(dt, r, "Line Item Sequence Number")), Col(dt, r, "Item Number;ItemNo"))
            If IsDBNull(nSeq) Then Exit Do
            Dim sVendor As String = Col(dt, r, "Vendor ID")
            If sVendor = "" Then sVendor = If(RunSQL("SELECT PRIMVNDR FROM IV00102 v JOIN SOP10200 l ON v.ITEMNMBR = l.ITEMNMBR AND v.LOCNCODE = l.LOCNCODE WHERE l.SOPTYPE = @p0 AND l.SOPNUMBE = @p1 AND l.LNITMSEQ = @p2",
                                                     nType, sDoc, nSeq), "").ToString.Trim
            If sVendor = "" Then Throw New Exception("no vendor to purchase line " & nSeq.ToString & " from")
            aBuy.Add(New KeyValuePair(Of String, Object)(sVendor, nSeq))
        Loop
        If aBuy.Count = 0 Then Throw New Exception("no line to purchase")
        Return aBuy
    End Function

    ''' <summary>
    ''' An inventory transaction (adjustment) or transfer per document: every item, site and account must exist and the
    ''' document number must not be in GP yet, then the header and its lines are saved under it or the next number. A
    ''' blank document date is today, a blank unit of measure the item's base unit of measure (its U of M schedule's).
    ''' </summary>
    Private Shared Function InvDocPaste(ByVal dt As DataTable, ByVal bTransfer As Boolean) As String
        Dim sb As New System.Text.StringBuilder
        For Each doc As List(Of DataRow) In Documents(dt, "Batch Number", "Document Number", "Document Date")
            Dim h As DataRow = doc(0)
            Dim sDoc As String = Col(dt, h, "Document Number")
            Try
                For Each r As DataRow In doc
                    Check(dt, r, "ItemNo=IV00101.ITEMNMBR|Location Id=IV40700.LOCNCODE|From Location=IV40700.LOCNCODE|To Location=IV40700.LOCNCODE")
                    CheckAccounts(dt, r, InvLine)
                Next
                If CInt(RunSQL("SELECT COUNT(*) FROM IV10000 WHERE IVDOCNBR = @p0", sDoc)) > 0 Then Throw New Exception("Document Number '" & sDoc & "' already exists")
                If sDoc = "" Then sDoc = NextNumber("IV40100", If(bTransfer, "NXTIVXFR", "NXTIVNUM"))
                Dim nType As Integer = If(bTransfer, 3, If(Col(dt, h, "Document Type") = "", 1, CInt(Col(dt, h, "Document Type"))))
                SaveRow(dt, h, "IV10000", 2, "Batch Number=BACHNUMB|Document Date=@DOCDATE:" & Today.ToString("yyyy-MM-dd") & "|Note Text=~NOTEINDX", "IVDOCNBR", sDoc, "#IVDOCTYP", nType)
                For i As Integer = 0 To doc.Count - 1
                    Dim oBase As Object = RunSQL("SELECT BASEUOFM FROM IV40201 u JOIN IV00101 i ON i.UOMSCHDL = u.UOMSCHDL WHERE i.ITEMNMBR = @p0", Col(dt, doc(i), "ItemNo"))
                    SaveRow(dt, doc(i), "IV10001", 3, "ItemNo=ITEMNMBR|Unit Of Measure=UOFM:" & If(oBase, "").ToString.Trim & "|" & InvLine, "IVDOCNBR", sDoc, "#IVDOCTYP", nType, "#LNSEQNBR", (i + 1) * 16384)
                Next
                sb.Append(If(bTransfer, "Item Transfer: ", "Item Transaction: ") & sDoc & Chr(13))
            Catch ex As Exception
                sb.Append("Error " & If(bTransfer, "Item Transfer ", "Item Transaction ") & DocName(dt, h, sDoc, "", "") & ": " & ex.Message & Chr(13))
            End Try
        Next
        Return sb.ToString
    End Function

    ''' <summary>The IV10001 columns of the inventory templates' line names (the item and unit of measure aside).</summary>
    Private Const InvLine As String = "Transaction Quantity;Quantity=#TRXQTY|Unit Cost=#UNITCOST|Location Id;From Location=TRXLOCTN|To Location=TRNSTLOC|" &
        "From Quantity Type=#TRFQTYTY:1|To Quantity Type=#TRTQTYTY:1|Inventory Account Number;Inventory Account=$IVIVINDX|Inventory Offset Account;Inventory Account For Offset=$IVIVOFIX"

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

    ''' <summary>A cell's text as its column takes it: "#…" a number, "@…" a date (a time alone on 1900-01-01), "$…" an account's index (blank: 0, 1900-01-01, 0).</summary>
    Private Shared Function Typed(ByVal sColumn As String, ByVal sValue As String) As Object
        If sColumn.StartsWith("#") Then Return If(sValue = "", 0D, CDec(sValue))
        If sColumn.StartsWith("@") Then
            Dim d As DateTime = If(sValue = "", DateTime.MinValue, CDate(sValue))
            Return If(d.Year = 1, New DateTime(1900, 1, 1) + d.TimeOfDay, d)
        End If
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

''' <summary>The actions of a document paste row, as the Action column lists them.</summary>
Public Enum ProcessStyles
    UpdateLine
    DeleteLine
    Purchase
    AddLine
    UpdateHeader
    VoidDoc
    DeleteDoc
    Ignore
    RemoveSOPLink
End Enum
