Option Explicit On

Partial Public Class clsDictionaries
    ''' <summary>
    ''' Builds lookup maps that tie TGPR form field names to SQL column expressions and GP data
    ''' types, each keyed by a sequential integer. The constructor calls CreateDictionaries, which
    ''' creates every dictionary. It then fills only the purchase order header and line maps,
    ''' passing pipe-delimited entries to AddRsc, which splits and numbers them. This code leaves
    ''' the other TGPRsc dictionaries and dGPTables empty.
    ''' </summary>
    Public dPurchaseOrderWork As Dictionary(Of Integer, clsDictionaries.TGPRsc)
    Public dPurchaseOrderLine As Dictionary(Of Integer, clsDictionaries.TGPRsc)
    Public dPMVendorMasterFile As Dictionary(Of Integer, clsDictionaries.TGPRsc)
    Public dItemMaster As Dictionary(Of Integer, clsDictionaries.TGPRsc)
    Public dRMCustomerMSTR As Dictionary(Of Integer, clsDictionaries.TGPRsc)
    Public dSalesTransactionWork As Dictionary(Of Integer, clsDictionaries.TGPRsc)
    Public dSalesTransactionAmountsWork As Dictionary(Of Integer, clsDictionaries.TGPRsc)
    Public dSalesUser_DefinedWorkHistory As Dictionary(Of Integer, clsDictionaries.TGPRsc)
    Public dSalesTrackingNumbersWorkHistory As Dictionary(Of Integer, clsDictionaries.TGPRsc)

    ''' <summary>
    ''' Keyed by table number, and holds clsDictionaries.TGPTables values instead of clsDictionaries.TGPRsc.
    ''' </summary>
    Public dGPTables As Dictionary(Of Integer, clsDictionaries.TGPTables)

    Public Sub New()
        ' Fields start as Nothing; this call runs once per new instance, before any caller can
        ' read the fields.
        CreateDictionaries()
    End Sub

    ''' <summary>
    ''' Makes every map. dPurchaseOrderWork and dPurchaseOrderLine map the PO form's names to the
    ''' POP10100 and POP10110 columns; an ACCT column holds an account index.
    ''' </summary>
    Private Sub CreateDictionaries()
        dPurchaseOrderWork = New Dictionary(Of Integer, clsDictionaries.TGPRsc)
        dPurchaseOrderLine = New Dictionary(Of Integer, clsDictionaries.TGPRsc)
        dPMVendorMasterFile = New Dictionary(Of Integer, clsDictionaries.TGPRsc)
        dItemMaster = New Dictionary(Of Integer, clsDictionaries.TGPRsc)
        dRMCustomerMSTR = New Dictionary(Of Integer, clsDictionaries.TGPRsc)
        dSalesTransactionWork = New Dictionary(Of Integer, clsDictionaries.TGPRsc)
        dSalesTransactionAmountsWork = New Dictionary(Of Integer, clsDictionaries.TGPRsc)
        dSalesUser_DefinedWorkHistory = New Dictionary(Of Integer, clsDictionaries.TGPRsc)
        dSalesTrackingNumbersWorkHistory = New Dictionary(Of Integer, clsDictionaries.TGPRsc)
        ' No entry is added to dGPTables here, so it stays empty after construction unless other
        ' code fills it.
        dGPTables = New Dictionary(Of Integer, clsDictionaries.TGPTables)

        ' Form name suffix | SQL column or expression | GP type
        For Each s As String In {"PONumber|RTRIM(PONUMBER)|STR", "POType|CASE POTYPE WHEN 1 THEN 'Standard' WHEN 2 THEN 'Drop-Ship' WHEN 3 THEN 'Blanket' ELSE 'Drop-Ship Blanket' END|INT",
                                 "DocumentDate|DOCDATE|DATE", "BuyerID|RTRIM(BUYERID)|STR", "Hold|HOLD|INT", "RequiredDate|REQDATE|DATE", "PromisedDate|PRMDATE|DATE",
                                 "PromisedShipDate|PRMSHPDTE|DATE", "VendorID|RTRIM(VENDORID)|STR", "CurrencyID|RTRIM(CURNCYID)|STR", "RevisionNumber|REVNUMBR|INT",
                                 "POStatus|POSTATUS|INT", "UserToEnter|RTRIM(USER2ENT)|STR", "CommentID|RTRIM(COMMNTID)|STR", "FreightAmount|FRTAMNT|CUR", "TaxAmount|TAXAMNT|CUR",
                                 "AllowSOCommitments|ALLOWSOCMTS|INT", "Address1|RTRIM(PURCHADDRESS1)|STR", "Address2|RTRIM(PURCHADDRESS2)|STR", "City|RTRIM(PURCHCITY)|STR",
                                 "TradeDiscountAmount|TRDISAMT|CUR", "MiscChargesAmount|MSCCHAMT|CUR"}
            ' Each entry's position in the array fixes its key: PONumber gets 1, POType gets 2,
            ' and so on. Reordering or inserting entries renumbers every later ResourceID.
            AddRsc(dPurchaseOrderWork, "frmTGP_PurchaseOrderWork_", s)
        Next
        ' Line keys start again at 1 because AddRsc numbers from this dictionary's own count. The
        ' names PromisedShipDate and PromisedDate also appear in the header map but stay apart,
        ' since each gets its own prefix.
        For Each s As String In {"LineNumber|LineNumber|INT", "VendorItemNumber|RTRIM(VNDITNUM)|STR", "VendorItemDescription|RTRIM(VNDITDSC)|STR", "UOfM|RTRIM(UOFM)|STR",
                                 "QTYOrdered|QTYORDER|CUR", "UnitCost|UNITCOST|CUR", "ExtendedCost|EXTDCOST|CUR", "InventoryIndex|INVINDX|ACCT",
                                 "PromisedShipDate|PRMSHPDTE|DATE", "PromisedDate|PRMDATE|DATE", "ItemNumber|RTRIM(ITEMNMBR)|STR", "ItemDescription|RTRIM(ITEMDESC)|STR"}
            AddRsc(dPurchaseOrderLine, "frmTGP_PurchaseOrderLine_", s)
        Next
    End Sub

    ''' <summary>
    ''' Appends one entry to d whose key is one more than its current count. Calling it on a map
    ''' where entries were removed could reuse a key already in the map, and then Add throws.
    ''' </summary>
    Private Sub AddRsc(d As Dictionary(Of Integer, clsDictionaries.TGPRsc), sPrefix As String, sEntry As String)
        ' The entry needs at least three parts, or reading a(2) throws. The SQL part must not
        ' contain a pipe, or the type moves into the wrong slot.
        Dim a As String() = sEntry.Split("|"c)
        ' Both d.Count + 1 values are computed before Add runs, so the key and ResourceID match.
        ' For example, with two entries present, "DocumentDate|DOCDATE|DATE" becomes key 3 with
        ' TGPRName "frmTGP_PurchaseOrderWork_DocumentDate".
        d.Add(d.Count + 1, New clsDictionaries.TGPRsc With {.ResourceID = d.Count + 1, .SQLName = a(1), .DispName = a(0), .GPType = a(2), .TGPRName = sPrefix & a(0)})
    End Sub

End Class
