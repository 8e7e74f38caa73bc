Option Explicit On

Partial Public Class clsDictionaries
    Public dPurchaseOrderWork As Dictionary(Of Integer, ELRITRORsc)
    Public dPurchaseOrderLine As Dictionary(Of Integer, ELRITRORsc)
    Public dPMVendorMasterFile As Dictionary(Of Integer, ELRITRORsc)
    Public dItemMaster As Dictionary(Of Integer, ELRITRORsc)
    Public dRMCustomerMSTR As Dictionary(Of Integer, ELRITRORsc)
    Public dSalesTransactionWork As Dictionary(Of Integer, ELRITRORsc)
    Public dSalesTransactionAmountsWork As Dictionary(Of Integer, ELRITRORsc)
    Public dSalesUser_DefinedWorkHistory As Dictionary(Of Integer, ELRITRORsc)
    Public dSalesTrackingNumbersWorkHistory As Dictionary(Of Integer, ELRITRORsc)

    ''' <summary>
    ''' Keyed by table number, and holds ELRITROTables values instead of ELRITRORsc.
    ''' </summary>
    Public dGPTables As Dictionary(Of Integer, ELRITROTables)

    Public Sub New()
        ' Fields start as Nothing; this call runs once per new instance, before any caller can
        ' read the fields.
        CreateDictionaries()
    End Sub

End Class
