''' <summary>
''' The paste routines: each takes the rows of a template range (row 0 = header row) and writes them
''' to the GP tables of its entity, returning one result line per document or row, Chr(13)-separated.
''' </summary>
Public Class tgpPaste

    Public Shared Function ActMaintPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function JEntryPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function ItemCurrencyPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function ItemMaintPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function ItemPriceListPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function ItemQuantitiesPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function InvTransactionEntryPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function InvTransferEntryPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function ItemVendorPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function PriceSheetPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function PayablesPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste-ps]")
    End Function

    Public Shared Function POEntryPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste-ps]")
    End Function

    Public Shared Function VendorAddressPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste-ps]")
    End Function

    Public Shared Function VendorPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste-ps]")
    End Function

    Public Shared Function CustomerAddressPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste-ps]")
    End Function

    Public Shared Function CustomerItemPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste-ps]")
    End Function

    Public Shared Function CustomerPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste-ps]")
    End Function

    Public Shared Function SOPEntryPaste(ByVal dt As DataTable) As String
        Throw New NotImplementedException("[paste-ps]")
    End Function

End Class

''' <summary>The actions of a purchase-order paste row, as the Action column lists them.</summary>
Public Enum ProcessStyles
    UpdateLine
    DeleteLine
    Purchase
End Enum
