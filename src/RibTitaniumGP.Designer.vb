Partial Class RibTitaniumGP
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Friend WithEvents tabTGP As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents RbGrp_Settings As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents RbGrp_CopyPaste As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents RbGrp_Functions As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents rb_GP_btnLogin As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents rbBtn_LG_Settings As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SbTemplate As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents sp_PTempl_JournalEntries As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbGrp_Verification As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents DdValidateEntity As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents BtnVerify As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Btn_Func_GetGP As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents rbBtn_LG_CloseConnection As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbGrp_Help As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents RbBtn_Help_ContactUs As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_Help_Help As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_Help_WhstsNew As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbGrp_Forms As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents RbGrp_SmarterLists As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button10 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents spForms As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents btn_Form_JournalEntry As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_FRM_First As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_FRM_Previous As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_FRM_Next As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_FRM_Last As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents rbBtn_LG_ChangeCompany As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_FRM_Clear As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents RbBtn_FRM_Refresh As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BtnReconcile As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button9 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button11 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BtnWksProperties As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_Financial As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents sp_PTempl_Accounts As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SplitButton2 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents SplitButton7 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents SplitButton8 As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents Rb_CP_PastePane As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_ItemCurrency As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents sp_PTempl_Items As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class
