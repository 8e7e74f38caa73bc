Partial Class RibTitaniumGP
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Friend WithEvents sp_PTempl_ItemQuantities As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_ItemTransactions As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_ItemTransfers As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_VendorItems As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_PayableTransactions As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_PurchaseOrders As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_VendorAddresses As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_Vendors As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_CustomerAddresses As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_CustomerItems As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_Customers As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_SalesTransactions As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Chk_SP_Templates_AllFields As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents chk_SP_Templates_MultiDoc As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents RbBtn_SS_Tables As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbGrp_Setup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Rbbtn_FRM_Paste As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnJEFormUpdate As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_SL_Collapse As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_SL_DeleteSLWks As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_SL_Refresh As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_SL_Colors As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_SL_Cancel As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ChkIncludeTotals As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents ChkAllFields As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents ChkShowFilters As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents ChkShowGridLines As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents ChkAutoRefresh As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents RbBtn_SL_SmarterList As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents tmrLogin As System.Windows.Forms.Timer
    Friend WithEvents RbBtn_SL_WhereOrder As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents tglBtnTemplate As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents tmrAdjustUserDate As System.Windows.Forms.Timer
    Friend WithEvents btn_Form_POEntry As Microsoft.Office.Tools.Ribbon.RibbonButton

End Class
