Option Explicit On

Partial Public Class clsDictionaries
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

    Private Sub CreateDictionaries()
        Throw New NotImplementedException("[forms]")
    End Sub

End Class
