Partial Class RibTitaniumGP
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DialogBoxLauncher3 As Microsoft.Office.Tools.Ribbon.RibbonDialogLauncher = Me.Factory.CreateRibbonDialogLauncher()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibTitaniumGP))
        Dim RbGrp_CopyPaste_DialogBoxLauncher As Microsoft.Office.Tools.Ribbon.RibbonDialogLauncher = Me.Factory.CreateRibbonDialogLauncher()
        Dim RbGrp_Forms_DialogBoxLauncher As Microsoft.Office.Tools.Ribbon.RibbonDialogLauncher = Me.Factory.CreateRibbonDialogLauncher()
        Dim RibbonDropDownItemImpl1 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Dim RibbonDropDownItemImpl2 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Dim RibbonDropDownItemImpl3 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Dim RibbonDropDownItemImpl4 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Dim RibbonDropDownItemImpl5 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Dim RibbonDropDownItemImpl6 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Dim RibbonDropDownItemImpl7 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Dim RibbonDropDownItemImpl8 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Dim RibbonDropDownItemImpl9 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Dim RibbonDropDownItemImpl10 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Me.tabTGP = Me.Factory.CreateRibbonTab()
        Me.RbGrp_Settings = Me.Factory.CreateRibbonGroup()
        Me.rb_GP_btnLogin = Me.Factory.CreateRibbonButton()
        Me.rbBtn_LG_ChangeCompany = Me.Factory.CreateRibbonButton()
        Me.rbBtn_LG_CloseConnection = Me.Factory.CreateRibbonButton()
        Me.rbBtn_LG_Settings = Me.Factory.CreateRibbonButton()
        Me.RbGrp_Setup = Me.Factory.CreateRibbonGroup()
        Me.RbBtn_SS_Tables = Me.Factory.CreateRibbonButton()
        Me.RbGrp_SmarterLists = Me.Factory.CreateRibbonGroup()
        Me.RbBtn_SL_SmarterList = Me.Factory.CreateRibbonButton()
        Me.RbBtn_SL_Refresh = Me.Factory.CreateRibbonButton()
        Me.RbBtn_SL_Cancel = Me.Factory.CreateRibbonButton()
        Me.rib_SB_Configuration = Me.Factory.CreateRibbonSplitButton()
        Me.ChkIncludeTotals = Me.Factory.CreateRibbonCheckBox()
        Me.ChkAllFields = Me.Factory.CreateRibbonCheckBox()
        Me.ChkShowFilters = Me.Factory.CreateRibbonCheckBox()
        Me.ChkAutoRefresh = Me.Factory.CreateRibbonCheckBox()
        Me.ChkShowGridLines = Me.Factory.CreateRibbonCheckBox()
        Me.rib_SB_Propertoes = Me.Factory.CreateRibbonSplitButton()
        Me.BtnWksProperties = Me.Factory.CreateRibbonButton()
        Me.RbBtn_SL_WhereOrder = Me.Factory.CreateRibbonButton()
        Me.RbBtn_SL_DeleteSLWks = Me.Factory.CreateRibbonButton()
        Me.RbBtn_SL_Collapse = Me.Factory.CreateRibbonButton()
        Me.RbBtn_SL_Colors = Me.Factory.CreateRibbonButton()
        Me.RbBtn_SL_ClearRefresh = Me.Factory.CreateRibbonButton()
        Me.RbGrp_CopyPaste = Me.Factory.CreateRibbonGroup()
        Me.Rb_CP_PastePane = Me.Factory.CreateRibbonButton()
        Me.SbTemplate = Me.Factory.CreateRibbonSplitButton()
        Me.sp_PTempl_Financial = Me.Factory.CreateRibbonSplitButton()
        Me.sp_PTempl_JournalEntries = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_Accounts = Me.Factory.CreateRibbonButton()
        Me.SplitButton2 = Me.Factory.CreateRibbonSplitButton()
        Me.sp_PTempl_ItemCurrency = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_Items = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_ItemQuantities = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_ItemTransactions = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_ItemTransfers = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_VendorItems = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_PriceLists = Me.Factory.CreateRibbonButton()
        Me.SplitButton7 = Me.Factory.CreateRibbonSplitButton()
        Me.sp_PTempl_PayableTransactions = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_PurchaseOrders = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_VendorAddresses = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_Vendors = Me.Factory.CreateRibbonButton()
        Me.SplitButton8 = Me.Factory.CreateRibbonSplitButton()
        Me.sp_PTempl_CustomerAddresses = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_CustomerItems = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_Customers = Me.Factory.CreateRibbonButton()
        Me.sp_PTempl_SalesTransactions = Me.Factory.CreateRibbonButton()
        Me.tglBtnTemplate = Me.Factory.CreateRibbonToggleButton()
        Me.Chk_SP_Templates_AllFields = Me.Factory.CreateRibbonCheckBox()
        Me.chk_SP_Templates_MultiDoc = Me.Factory.CreateRibbonCheckBox()
        Me.RbGrp_Forms = Me.Factory.CreateRibbonGroup()
        Me.spForms = Me.Factory.CreateRibbonSplitButton()
        Me.btn_Form_JournalEntry = Me.Factory.CreateRibbonButton()
        Me.btn_Form_POEntry = Me.Factory.CreateRibbonButton()
        Me.btnJEFormUpdate = Me.Factory.CreateRibbonButton()
        Me.RbBtn_FRM_Clear = Me.Factory.CreateRibbonButton()
        Me.RbBtn_FRM_First = Me.Factory.CreateRibbonButton()
        Me.RbBtn_FRM_Previous = Me.Factory.CreateRibbonButton()
        Me.RbBtn_FRM_Refresh = Me.Factory.CreateRibbonButton()
        Me.RbBtn_FRM_Last = Me.Factory.CreateRibbonButton()
        Me.RbBtn_FRM_Next = Me.Factory.CreateRibbonButton()
        Me.Rbbtn_FRM_Paste = Me.Factory.CreateRibbonButton()
        Me.btnPOFormUpdate = Me.Factory.CreateRibbonButton()
        Me.btnReportsPane = Me.Factory.CreateRibbonButton()
        Me.RbGrp_Verification = Me.Factory.CreateRibbonGroup()
        Me.BtnVerify = Me.Factory.CreateRibbonButton()
        Me.DdValidateEntity = Me.Factory.CreateRibbonDropDown()
        Me.BtnReconcile = Me.Factory.CreateRibbonButton()
        Me.RbGrp_Functions = Me.Factory.CreateRibbonGroup()
        Me.Button11 = Me.Factory.CreateRibbonButton()
        Me.Button9 = Me.Factory.CreateRibbonButton()
        Me.Btn_Func_GetGP = Me.Factory.CreateRibbonButton()
        Me.RbGrp_Help = Me.Factory.CreateRibbonGroup()
        Me.RbBtn_Help_Help = Me.Factory.CreateRibbonButton()
        Me.RbBtn_Help_ContactUs = Me.Factory.CreateRibbonButton()
        Me.RbBtn_Help_WhstsNew = Me.Factory.CreateRibbonButton()
        Me.RbBtn_Help_Purchase = Me.Factory.CreateRibbonButton()
        Me.btnActivationCode = Me.Factory.CreateRibbonButton()
        Me.tmrLogin = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAdjustUserDate = New System.Windows.Forms.Timer(Me.components)
        Me.Button10 = Me.Factory.CreateRibbonButton()
        Me.tabTGP.SuspendLayout()
        Me.RbGrp_Settings.SuspendLayout()
        Me.RbGrp_Setup.SuspendLayout()
        Me.RbGrp_SmarterLists.SuspendLayout()
        Me.RbGrp_CopyPaste.SuspendLayout()
        Me.RbGrp_Forms.SuspendLayout()
        Me.RbGrp_Verification.SuspendLayout()
        Me.RbGrp_Functions.SuspendLayout()
        Me.RbGrp_Help.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabTGP
        '
        Me.tabTGP.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.tabTGP.Groups.Add(Me.RbGrp_Settings)
        Me.tabTGP.Groups.Add(Me.RbGrp_Setup)
        Me.tabTGP.Groups.Add(Me.RbGrp_SmarterLists)
        Me.tabTGP.Groups.Add(Me.RbGrp_CopyPaste)
        Me.tabTGP.Groups.Add(Me.RbGrp_Forms)
        Me.tabTGP.Groups.Add(Me.RbGrp_Verification)
        Me.tabTGP.Groups.Add(Me.RbGrp_Functions)
        Me.tabTGP.Groups.Add(Me.RbGrp_Help)
        Me.tabTGP.KeyTip = "ELRITRO"
        Me.tabTGP.Label = "ELRITRO+"
        Me.tabTGP.Name = "tabTGP"
        '
        'RbGrp_Settings
        '
        DialogBoxLauncher3.Image = My.Resources.Resources.ModAdmin
        DialogBoxLauncher3.ScreenTip = "Licenses, Setup and configuration of ELRITRO+"
        DialogBoxLauncher3.SuperTip = "Configuration"
        Me.RbGrp_Settings.DialogLauncher = DialogBoxLauncher3
        Me.RbGrp_Settings.Items.Add(Me.rb_GP_btnLogin)
        Me.RbGrp_Settings.Items.Add(Me.rbBtn_LG_ChangeCompany)
        Me.RbGrp_Settings.Items.Add(Me.rbBtn_LG_CloseConnection)
        Me.RbGrp_Settings.Items.Add(Me.rbBtn_LG_Settings)
        Me.RbGrp_Settings.Label = "Dynamics GP"
        Me.RbGrp_Settings.Name = "RbGrp_Settings"
        '
        'rb_GP_btnLogin
        '
        Me.rb_GP_btnLogin.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.rb_GP_btnLogin.Image = CType(resources.GetObject("rb_GP_btnLogin.Image"), System.Drawing.Image)
        Me.rb_GP_btnLogin.Label = "Login"
        Me.rb_GP_btnLogin.Name = "rb_GP_btnLogin"
        Me.rb_GP_btnLogin.ShowImage = True
        Me.rb_GP_btnLogin.SuperTip = "Login into Dynamics GP by using your regular GP credentials"
        '
        'rbBtn_LG_ChangeCompany
        '
        Me.rbBtn_LG_ChangeCompany.Label = "Change Company"
        Me.rbBtn_LG_ChangeCompany.Name = "rbBtn_LG_ChangeCompany"
        Me.rbBtn_LG_ChangeCompany.OfficeImageId = "ChartMoreElement"
        Me.rbBtn_LG_ChangeCompany.ShowImage = True
        Me.rbBtn_LG_ChangeCompany.Visible = False
        '
        'rbBtn_LG_CloseConnection
        '
        Me.rbBtn_LG_CloseConnection.Enabled = False
        Me.rbBtn_LG_CloseConnection.Label = "Close Connection"
        Me.rbBtn_LG_CloseConnection.Name = "rbBtn_LG_CloseConnection"
        Me.rbBtn_LG_CloseConnection.OfficeImageId = "CloseOutlookDataFile"
        Me.rbBtn_LG_CloseConnection.ShowImage = True
        Me.rbBtn_LG_CloseConnection.Visible = False
        '
        'rbBtn_LG_Settings
        '
        Me.rbBtn_LG_Settings.Label = "Connection Settings"
        Me.rbBtn_LG_Settings.Name = "rbBtn_LG_Settings"
        Me.rbBtn_LG_Settings.OfficeImageId = "CurrentViewSettings"
        Me.rbBtn_LG_Settings.ShowImage = True
        Me.rbBtn_LG_Settings.Visible = False
        '
        'RbGrp_Setup
        '
        Me.RbGrp_Setup.Items.Add(Me.RbBtn_SS_Tables)
        Me.RbGrp_Setup.Label = "Setup"
        Me.RbGrp_Setup.Name = "RbGrp_Setup"
        Me.RbGrp_Setup.Visible = False
        '
        'RbBtn_SS_Tables
        '
        Me.RbBtn_SS_Tables.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.RbBtn_SS_Tables.Description = "Install the ELRITRO+ Tables"
        Me.RbBtn_SS_Tables.Label = "Setup ELRITRO Tables"
        Me.RbBtn_SS_Tables.Name = "RbBtn_SS_Tables"
        Me.RbBtn_SS_Tables.OfficeImageId = "AdpDiagramArrangeTables"
        Me.RbBtn_SS_Tables.ScreenTip = "ELRITRO+ Tables"
        Me.RbBtn_SS_Tables.ShowImage = True
        Me.RbBtn_SS_Tables.SuperTip = "Create the audit and log tables, this is required to enable copy/paste and offli" &
    "ne forms"
        '
        'RbGrp_SmarterLists
        '
        Me.RbGrp_SmarterLists.Items.Add(Me.RbBtn_SL_SmarterList)
        Me.RbGrp_SmarterLists.Items.Add(Me.RbBtn_SL_Refresh)
        Me.RbGrp_SmarterLists.Items.Add(Me.RbBtn_SL_Cancel)
        Me.RbGrp_SmarterLists.Items.Add(Me.rib_SB_Configuration)
        Me.RbGrp_SmarterLists.Items.Add(Me.rib_SB_Propertoes)
        Me.RbGrp_SmarterLists.Label = "Smarter"
        Me.RbGrp_SmarterLists.Name = "RbGrp_SmarterLists"
        '
        'RbBtn_SL_SmarterList
        '
        Me.RbBtn_SL_SmarterList.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.RbBtn_SL_SmarterList.Label = "Smarter"
        Me.RbBtn_SL_SmarterList.Name = "RbBtn_SL_SmarterList"
        Me.RbBtn_SL_SmarterList.OfficeImageId = "NewList"
        Me.RbBtn_SL_SmarterList.ShowImage = True
        '
        'RbBtn_SL_Refresh
        '
        Me.RbBtn_SL_Refresh.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.RbBtn_SL_Refresh.Label = "Refresh"
        Me.RbBtn_SL_Refresh.Name = "RbBtn_SL_Refresh"
        Me.RbBtn_SL_Refresh.OfficeImageId = "GroupSyncStatus"
        Me.RbBtn_SL_Refresh.ShowImage = True
        Me.RbBtn_SL_Refresh.Visible = False
        '
        'RbBtn_SL_Cancel
        '
        Me.RbBtn_SL_Cancel.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.RbBtn_SL_Cancel.Label = "Cancel"
        Me.RbBtn_SL_Cancel.Name = "RbBtn_SL_Cancel"
        Me.RbBtn_SL_Cancel.OfficeImageId = "CancelAll"
        Me.RbBtn_SL_Cancel.ShowImage = True
        Me.RbBtn_SL_Cancel.Visible = False
        '
        'rib_SB_Configuration
        '
        Me.rib_SB_Configuration.Items.Add(Me.ChkIncludeTotals)
        Me.rib_SB_Configuration.Items.Add(Me.ChkAllFields)
        Me.rib_SB_Configuration.Items.Add(Me.ChkShowFilters)
        Me.rib_SB_Configuration.Items.Add(Me.ChkAutoRefresh)
        Me.rib_SB_Configuration.Items.Add(Me.ChkShowGridLines)
        Me.rib_SB_Configuration.ItemSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.rib_SB_Configuration.Label = "Configuration"
        Me.rib_SB_Configuration.Name = "rib_SB_Configuration"
        '
        'ChkIncludeTotals
        '
        Me.ChkIncludeTotals.Checked = True
        Me.ChkIncludeTotals.Label = "Incl.Totals"
        Me.ChkIncludeTotals.Name = "ChkIncludeTotals"
        Me.ChkIncludeTotals.Visible = False
        '
        'ChkAllFields
        '
        Me.ChkAllFields.Label = "All Columns"
        Me.ChkAllFields.Name = "ChkAllFields"
        Me.ChkAllFields.Visible = False
        '
        'ChkShowFilters
        '
        Me.ChkShowFilters.Checked = True
        Me.ChkShowFilters.Label = "Filters"
        Me.ChkShowFilters.Name = "ChkShowFilters"
        Me.ChkShowFilters.Visible = False
        '
        'ChkAutoRefresh
        '
        Me.ChkAutoRefresh.Label = "Auto Refresh"
        Me.ChkAutoRefresh.Name = "ChkAutoRefresh"
        Me.ChkAutoRefresh.Visible = False
        '
        'ChkShowGridLines
        '
        Me.ChkShowGridLines.Label = "Gridlines"
        Me.ChkShowGridLines.Name = "ChkShowGridLines"
        Me.ChkShowGridLines.Visible = False
        '
        'rib_SB_Propertoes
        '
        Me.rib_SB_Propertoes.Items.Add(Me.BtnWksProperties)
        Me.rib_SB_Propertoes.Items.Add(Me.RbBtn_SL_WhereOrder)
        Me.rib_SB_Propertoes.Items.Add(Me.RbBtn_SL_DeleteSLWks)
        Me.rib_SB_Propertoes.Items.Add(Me.RbBtn_SL_Collapse)
        Me.rib_SB_Propertoes.Items.Add(Me.RbBtn_SL_Colors)
        Me.rib_SB_Propertoes.Items.Add(Me.RbBtn_SL_ClearRefresh)
        Me.rib_SB_Propertoes.Label = "Properties"
        Me.rib_SB_Propertoes.Name = "rib_SB_Propertoes"
        '
        'BtnWksProperties
        '
        Me.BtnWksProperties.Label = "Worksheet Properties"
        Me.BtnWksProperties.Name = "BtnWksProperties"
        Me.BtnWksProperties.OfficeImageId = "CreateFormInDesignView"
        Me.BtnWksProperties.ShowImage = True
        '
        'RbBtn_SL_WhereOrder
        '
        Me.RbBtn_SL_WhereOrder.Label = "Where Order"
        Me.RbBtn_SL_WhereOrder.Name = "RbBtn_SL_WhereOrder"
        Me.RbBtn_SL_WhereOrder.OfficeImageId = "AdvancedFind"
        Me.RbBtn_SL_WhereOrder.ShowImage = True
        '
        'RbBtn_SL_DeleteSLWks
        '
        Me.RbBtn_SL_DeleteSLWks.Label = "Delete SL Worksheets"
        Me.RbBtn_SL_DeleteSLWks.Name = "RbBtn_SL_DeleteSLWks"
        Me.RbBtn_SL_DeleteSLWks.OfficeImageId = "DeleteAll"
        Me.RbBtn_SL_DeleteSLWks.ShowImage = True
        Me.RbBtn_SL_DeleteSLWks.Visible = False
        '
        'RbBtn_SL_Collapse
        '
        Me.RbBtn_SL_Collapse.Label = "Collapse SL Tree"
        Me.RbBtn_SL_Collapse.Name = "RbBtn_SL_Collapse"
        Me.RbBtn_SL_Collapse.OfficeImageId = "VerticalSpacingDecrease"
        Me.RbBtn_SL_Collapse.ShowImage = True
        Me.RbBtn_SL_Collapse.Visible = False
        '
        'RbBtn_SL_Colors
        '
        Me.RbBtn_SL_Colors.Label = "Colors"
        Me.RbBtn_SL_Colors.Name = "RbBtn_SL_Colors"
        Me.RbBtn_SL_Colors.OfficeImageId = "ToggleColorMode"
        Me.RbBtn_SL_Colors.ShowImage = True
        Me.RbBtn_SL_Colors.Visible = False
        '
        'RbBtn_SL_ClearRefresh
        '
        Me.RbBtn_SL_ClearRefresh.Label = "Clear Refresh Info"
        Me.RbBtn_SL_ClearRefresh.Name = "RbBtn_SL_ClearRefresh"
        Me.RbBtn_SL_ClearRefresh.OfficeImageId = "BorderErase"
        Me.RbBtn_SL_ClearRefresh.ShowImage = True
        '
        'RbGrp_CopyPaste
        '
        RbGrp_CopyPaste_DialogBoxLauncher.Enabled = False
        Me.RbGrp_CopyPaste.DialogLauncher = RbGrp_CopyPaste_DialogBoxLauncher
        Me.RbGrp_CopyPaste.Items.Add(Me.Rb_CP_PastePane)
        Me.RbGrp_CopyPaste.Items.Add(Me.SbTemplate)
        Me.RbGrp_CopyPaste.Items.Add(Me.tglBtnTemplate)
        Me.RbGrp_CopyPaste.Items.Add(Me.Chk_SP_Templates_AllFields)
        Me.RbGrp_CopyPaste.Items.Add(Me.chk_SP_Templates_MultiDoc)
        Me.RbGrp_CopyPaste.Label = "Add / Update GP"
        Me.RbGrp_CopyPaste.Name = "RbGrp_CopyPaste"
        '
        'Rb_CP_PastePane
        '
        Me.Rb_CP_PastePane.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Rb_CP_PastePane.Label = "Paste to GP"
        Me.Rb_CP_PastePane.Name = "Rb_CP_PastePane"
        Me.Rb_CP_PastePane.OfficeImageId = "CopyAllRules"
        Me.Rb_CP_PastePane.ShowImage = True
        '
        'SbTemplate
        '
        Me.SbTemplate.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SbTemplate.ImageName = "jjjj\"
        Me.SbTemplate.Items.Add(Me.sp_PTempl_Financial)
        Me.SbTemplate.Items.Add(Me.SplitButton2)
        Me.SbTemplate.Items.Add(Me.SplitButton7)
        Me.SbTemplate.Items.Add(Me.SplitButton8)
        Me.SbTemplate.ItemSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SbTemplate.Label = "Templates"
        Me.SbTemplate.Name = "SbTemplate"
        Me.SbTemplate.OfficeImageId = "AdpDiagramCustomView"
        '
        'sp_PTempl_Financial
        '
        Me.sp_PTempl_Financial.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.sp_PTempl_Financial.Image = My.Resources.Resources.ModFinance
        Me.sp_PTempl_Financial.Items.Add(Me.sp_PTempl_JournalEntries)
        Me.sp_PTempl_Financial.Items.Add(Me.sp_PTempl_Accounts)
        Me.sp_PTempl_Financial.Label = "Financial"
        Me.sp_PTempl_Financial.Name = "sp_PTempl_Financial"
        '
        'sp_PTempl_JournalEntries
        '
        Me.sp_PTempl_JournalEntries.Label = "Journal Entries"
        Me.sp_PTempl_JournalEntries.Name = "sp_PTempl_JournalEntries"
        Me.sp_PTempl_JournalEntries.ShowImage = True
        '
        'sp_PTempl_Accounts
        '
        Me.sp_PTempl_Accounts.Label = "Accounts"
        Me.sp_PTempl_Accounts.Name = "sp_PTempl_Accounts"
        Me.sp_PTempl_Accounts.ShowImage = True
        '
        'SplitButton2
        '
        Me.SplitButton2.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton2.Image = My.Resources.Resources.ModInventory
        Me.SplitButton2.Items.Add(Me.sp_PTempl_ItemCurrency)
        Me.SplitButton2.Items.Add(Me.sp_PTempl_Items)
        Me.SplitButton2.Items.Add(Me.sp_PTempl_ItemQuantities)
        Me.SplitButton2.Items.Add(Me.sp_PTempl_ItemTransactions)
        Me.SplitButton2.Items.Add(Me.sp_PTempl_ItemTransfers)
        Me.SplitButton2.Items.Add(Me.sp_PTempl_VendorItems)
        Me.SplitButton2.Items.Add(Me.sp_PTempl_PriceLists)
        Me.SplitButton2.Label = "Inventory"
        Me.SplitButton2.Name = "SplitButton2"
        '
        'sp_PTempl_ItemCurrency
        '
        Me.sp_PTempl_ItemCurrency.Label = "Item Currency"
        Me.sp_PTempl_ItemCurrency.Name = "sp_PTempl_ItemCurrency"
        Me.sp_PTempl_ItemCurrency.ShowImage = True
        '
        'sp_PTempl_Items
        '
        Me.sp_PTempl_Items.Label = "Items"
        Me.sp_PTempl_Items.Name = "sp_PTempl_Items"
        Me.sp_PTempl_Items.ShowImage = True
        '
        'sp_PTempl_ItemQuantities
        '
        Me.sp_PTempl_ItemQuantities.Label = "Item Quantities"
        Me.sp_PTempl_ItemQuantities.Name = "sp_PTempl_ItemQuantities"
        Me.sp_PTempl_ItemQuantities.ShowImage = True
        '
        'sp_PTempl_ItemTransactions
        '
        Me.sp_PTempl_ItemTransactions.Label = "Item Transactions"
        Me.sp_PTempl_ItemTransactions.Name = "sp_PTempl_ItemTransactions"
        Me.sp_PTempl_ItemTransactions.ShowImage = True
        '
        'sp_PTempl_ItemTransfers
        '
        Me.sp_PTempl_ItemTransfers.Label = "Item Transfers"
        Me.sp_PTempl_ItemTransfers.Name = "sp_PTempl_ItemTransfers"
        Me.sp_PTempl_ItemTransfers.ShowImage = True
        '
        'sp_PTempl_VendorItems
        '
        Me.sp_PTempl_VendorItems.Label = "Vendor Items"
        Me.sp_PTempl_VendorItems.Name = "sp_PTempl_VendorItems"
        Me.sp_PTempl_VendorItems.ShowImage = True
        '
        'sp_PTempl_PriceLists
        '
        Me.sp_PTempl_PriceLists.Label = "Price List"
        Me.sp_PTempl_PriceLists.Name = "sp_PTempl_PriceLists"
        Me.sp_PTempl_PriceLists.ShowImage = True
        '
        'SplitButton7
        '
        Me.SplitButton7.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton7.Image = My.Resources.Resources.ModPurchasing
        Me.SplitButton7.Items.Add(Me.sp_PTempl_PayableTransactions)
        Me.SplitButton7.Items.Add(Me.sp_PTempl_PurchaseOrders)
        Me.SplitButton7.Items.Add(Me.sp_PTempl_VendorAddresses)
        Me.SplitButton7.Items.Add(Me.sp_PTempl_Vendors)
        Me.SplitButton7.Label = "Purchasing"
        Me.SplitButton7.Name = "SplitButton7"
        '
        'sp_PTempl_PayableTransactions
        '
        Me.sp_PTempl_PayableTransactions.Label = "Payables Transactions"
        Me.sp_PTempl_PayableTransactions.Name = "sp_PTempl_PayableTransactions"
        Me.sp_PTempl_PayableTransactions.ShowImage = True
        '
        'sp_PTempl_PurchaseOrders
        '
        Me.sp_PTempl_PurchaseOrders.Label = "Purchase Orders"
        Me.sp_PTempl_PurchaseOrders.Name = "sp_PTempl_PurchaseOrders"
        Me.sp_PTempl_PurchaseOrders.ShowImage = True
        '
        'sp_PTempl_VendorAddresses
        '
        Me.sp_PTempl_VendorAddresses.Label = "Vendor Addresses"
        Me.sp_PTempl_VendorAddresses.Name = "sp_PTempl_VendorAddresses"
        Me.sp_PTempl_VendorAddresses.ShowImage = True
        '
        'sp_PTempl_Vendors
        '
        Me.sp_PTempl_Vendors.Label = "Vendors"
        Me.sp_PTempl_Vendors.Name = "sp_PTempl_Vendors"
        Me.sp_PTempl_Vendors.ShowImage = True
        '
        'SplitButton8
        '
        Me.SplitButton8.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.SplitButton8.Image = My.Resources.Resources.ModSales
        Me.SplitButton8.Items.Add(Me.sp_PTempl_CustomerAddresses)
        Me.SplitButton8.Items.Add(Me.sp_PTempl_CustomerItems)
        Me.SplitButton8.Items.Add(Me.sp_PTempl_Customers)
        Me.SplitButton8.Items.Add(Me.sp_PTempl_SalesTransactions)
        Me.SplitButton8.Label = "Sales"
        Me.SplitButton8.Name = "SplitButton8"
        '
        'sp_PTempl_CustomerAddresses
        '
        Me.sp_PTempl_CustomerAddresses.Label = "Customer Addresses"
        Me.sp_PTempl_CustomerAddresses.Name = "sp_PTempl_CustomerAddresses"
        Me.sp_PTempl_CustomerAddresses.ShowImage = True
        '
        'sp_PTempl_CustomerItems
        '
        Me.sp_PTempl_CustomerItems.Label = "Customer Items"
        Me.sp_PTempl_CustomerItems.Name = "sp_PTempl_CustomerItems"
        Me.sp_PTempl_CustomerItems.ShowImage = True
        '
        'sp_PTempl_Customers
        '
        Me.sp_PTempl_Customers.Label = "Customers"
        Me.sp_PTempl_Customers.Name = "sp_PTempl_Customers"
        Me.sp_PTempl_Customers.ShowImage = True
        '
        'sp_PTempl_SalesTransactions
        '
        Me.sp_PTempl_SalesTransactions.Label = "Sales Transactions"
        Me.sp_PTempl_SalesTransactions.Name = "sp_PTempl_SalesTransactions"
        Me.sp_PTempl_SalesTransactions.ShowImage = True
        '
        'tglBtnTemplate
        '
        Me.tglBtnTemplate.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.tglBtnTemplate.Label = "Template Target"
        Me.tglBtnTemplate.Name = "tglBtnTemplate"
        Me.tglBtnTemplate.OfficeImageId = "AccessNavigationOptions"
        Me.tglBtnTemplate.ShowImage = True
        '
        'Chk_SP_Templates_AllFields
        '
        Me.Chk_SP_Templates_AllFields.Label = "Show All Fields"
        Me.Chk_SP_Templates_AllFields.Name = "Chk_SP_Templates_AllFields"
        '
        'chk_SP_Templates_MultiDoc
        '
        Me.chk_SP_Templates_MultiDoc.Checked = True
        Me.chk_SP_Templates_MultiDoc.Label = "Multi Doc. Template"
        Me.chk_SP_Templates_MultiDoc.Name = "chk_SP_Templates_MultiDoc"
        '
        'RbGrp_Forms
        '
        Me.RbGrp_Forms.DialogLauncher = RbGrp_Forms_DialogBoxLauncher
        Me.RbGrp_Forms.Items.Add(Me.spForms)
        Me.RbGrp_Forms.Items.Add(Me.btnJEFormUpdate)
        Me.RbGrp_Forms.Items.Add(Me.RbBtn_FRM_Clear)
        Me.RbGrp_Forms.Items.Add(Me.RbBtn_FRM_First)
        Me.RbGrp_Forms.Items.Add(Me.RbBtn_FRM_Previous)
        Me.RbGrp_Forms.Items.Add(Me.RbBtn_FRM_Refresh)
        Me.RbGrp_Forms.Items.Add(Me.RbBtn_FRM_Last)
        Me.RbGrp_Forms.Items.Add(Me.RbBtn_FRM_Next)
        Me.RbGrp_Forms.Items.Add(Me.Rbbtn_FRM_Paste)
        Me.RbGrp_Forms.Items.Add(Me.btnPOFormUpdate)
        Me.RbGrp_Forms.Items.Add(Me.btnReportsPane)
        Me.RbGrp_Forms.Label = "Forms and Reports"
        Me.RbGrp_Forms.Name = "RbGrp_Forms"
        '
        'spForms
        '
        Me.spForms.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.spForms.Items.Add(Me.btn_Form_JournalEntry)
        Me.spForms.Items.Add(Me.btn_Form_POEntry)
        Me.spForms.ItemSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.spForms.Label = "Forms"
        Me.spForms.Name = "spForms"
        Me.spForms.OfficeImageId = "NewForm"
        '
        'btn_Form_JournalEntry
        '
        Me.btn_Form_JournalEntry.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_Form_JournalEntry.Image = CType(resources.GetObject("btn_Form_JournalEntry.Image"), System.Drawing.Image)
        Me.btn_Form_JournalEntry.Label = "Journal Entry"
        Me.btn_Form_JournalEntry.Name = "btn_Form_JournalEntry"
        Me.btn_Form_JournalEntry.ScreenTip = "Financial - Transaction Entry"
        Me.btn_Form_JournalEntry.ShowImage = True
        '
        'btn_Form_POEntry
        '
        Me.btn_Form_POEntry.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_Form_POEntry.Image = CType(resources.GetObject("btn_Form_POEntry.Image"), System.Drawing.Image)
        Me.btn_Form_POEntry.Label = "Purchase Order"
        Me.btn_Form_POEntry.Name = "btn_Form_POEntry"
        Me.btn_Form_POEntry.ScreenTip = "Purchasing - Purchase Order Entry"
        Me.btn_Form_POEntry.ShowImage = True
        '
        'btnJEFormUpdate
        '
        Me.btnJEFormUpdate.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnJEFormUpdate.Label = "Update JE"
        Me.btnJEFormUpdate.Name = "btnJEFormUpdate"
        Me.btnJEFormUpdate.OfficeImageId = "MoveUpSection"
        Me.btnJEFormUpdate.ShowImage = True
        Me.btnJEFormUpdate.Visible = False
        '
        'RbBtn_FRM_Clear
        '
        Me.RbBtn_FRM_Clear.Label = "Clear"
        Me.RbBtn_FRM_Clear.Name = "RbBtn_FRM_Clear"
        Me.RbBtn_FRM_Clear.OfficeImageId = "Clear"
        Me.RbBtn_FRM_Clear.ShowImage = True
        Me.RbBtn_FRM_Clear.Visible = False
        '
        'RbBtn_FRM_First
        '
        Me.RbBtn_FRM_First.Enabled = False
        Me.RbBtn_FRM_First.Label = "First"
        Me.RbBtn_FRM_First.Name = "RbBtn_FRM_First"
        Me.RbBtn_FRM_First.OfficeImageId = "CatalogMergeGoToFirstRecord"
        Me.RbBtn_FRM_First.ShowImage = True
        Me.RbBtn_FRM_First.Visible = False
        '
        'RbBtn_FRM_Previous
        '
        Me.RbBtn_FRM_Previous.Enabled = False
        Me.RbBtn_FRM_Previous.Label = "Previous"
        Me.RbBtn_FRM_Previous.Name = "RbBtn_FRM_Previous"
        Me.RbBtn_FRM_Previous.OfficeImageId = "CatalogMergeGoToPreviousRecord"
        Me.RbBtn_FRM_Previous.ShowImage = True
        Me.RbBtn_FRM_Previous.Visible = False
        '
        'RbBtn_FRM_Refresh
        '
        Me.RbBtn_FRM_Refresh.Label = "Refresh"
        Me.RbBtn_FRM_Refresh.Name = "RbBtn_FRM_Refresh"
        Me.RbBtn_FRM_Refresh.OfficeImageId = "RefreshAll"
        Me.RbBtn_FRM_Refresh.ShowImage = True
        Me.RbBtn_FRM_Refresh.Visible = False
        '
        'RbBtn_FRM_Last
        '
        Me.RbBtn_FRM_Last.Description = "this is the description of the button"
        Me.RbBtn_FRM_Last.Label = "Last"
        Me.RbBtn_FRM_Last.Name = "RbBtn_FRM_Last"
        Me.RbBtn_FRM_Last.OfficeImageId = "CatalogMergeGoToLastRecord"
        Me.RbBtn_FRM_Last.ShowImage = True
        Me.RbBtn_FRM_Last.Visible = False
        '
        'RbBtn_FRM_Next
        '
        Me.RbBtn_FRM_Next.Enabled = False
        Me.RbBtn_FRM_Next.Label = "Next"
        Me.RbBtn_FRM_Next.Name = "RbBtn_FRM_Next"
        Me.RbBtn_FRM_Next.OfficeImageId = "CatalogMergeGoToNextRecord"
        Me.RbBtn_FRM_Next.ShowImage = True
        Me.RbBtn_FRM_Next.Visible = False
        '
        'Rbbtn_FRM_Paste
        '
        Me.Rbbtn_FRM_Paste.Label = "Paste JE"
        Me.Rbbtn_FRM_Paste.Name = "Rbbtn_FRM_Paste"
        Me.Rbbtn_FRM_Paste.Visible = False
        '
        'btnPOFormUpdate
        '
        Me.btnPOFormUpdate.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnPOFormUpdate.Label = "Update PO"
        Me.btnPOFormUpdate.Name = "btnPOFormUpdate"
        Me.btnPOFormUpdate.OfficeImageId = "MoveUpSection"
        Me.btnPOFormUpdate.ShowImage = True
        Me.btnPOFormUpdate.Visible = False
        '
        'btnReportsPane
        '
        Me.btnReportsPane.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnReportsPane.Label = "Reports Pane"
        Me.btnReportsPane.Name = "btnReportsPane"
        Me.btnReportsPane.OfficeImageId = "ActiveXTextBox"
        Me.btnReportsPane.ShowImage = True
        '
        'RbGrp_Verification
        '
        Me.RbGrp_Verification.Items.Add(Me.BtnVerify)
        Me.RbGrp_Verification.Items.Add(Me.DdValidateEntity)
        Me.RbGrp_Verification.Items.Add(Me.BtnReconcile)
        Me.RbGrp_Verification.Label = "Reconcile and Verify"
        Me.RbGrp_Verification.Name = "RbGrp_Verification"
        Me.RbGrp_Verification.Visible = False
        '
        'BtnVerify
        '
        Me.BtnVerify.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.BtnVerify.Label = "Verify"
        Me.BtnVerify.Name = "BtnVerify"
        Me.BtnVerify.OfficeImageId = "ContentControlCheckBox"
        Me.BtnVerify.ShowImage = True
        '
        'DdValidateEntity
        '
        RibbonDropDownItemImpl1.Label = "All"
        RibbonDropDownItemImpl1.OfficeImageId = "ControlWizards"
        RibbonDropDownItemImpl2.Label = "Accounts"
        RibbonDropDownItemImpl2.OfficeImageId = "AddressBook"
        RibbonDropDownItemImpl3.Image = CType(resources.GetObject("RibbonDropDownItemImpl3.Image"), System.Drawing.Image)
        RibbonDropDownItemImpl3.Label = "Items"
        RibbonDropDownItemImpl3.OfficeImageId = "_3DLightingFlatClassic"
        RibbonDropDownItemImpl4.Label = "Vendors"
        RibbonDropDownItemImpl4.OfficeImageId = "ArrangeByLogContact"
        RibbonDropDownItemImpl5.Label = "Customers"
        RibbonDropDownItemImpl5.OfficeImageId = "CoauthorCount"
        RibbonDropDownItemImpl6.Label = "Fixed Assets"
        RibbonDropDownItemImpl6.OfficeImageId = "_3DLightingDimClassic"
        RibbonDropDownItemImpl7.Label = "Payment Terms"
        RibbonDropDownItemImpl7.OfficeImageId = "CalculatedCurrency"
        RibbonDropDownItemImpl8.Label = "Employees"
        RibbonDropDownItemImpl8.OfficeImageId = "CondolatoryEvent"
        RibbonDropDownItemImpl9.Label = "Pay Codes"
        RibbonDropDownItemImpl9.OfficeImageId = "ApplyCurrencyFormat"
        RibbonDropDownItemImpl10.Label = "Locations"
        RibbonDropDownItemImpl10.OfficeImageId = "ChartMoreElement"
        Me.DdValidateEntity.Items.Add(RibbonDropDownItemImpl1)
        Me.DdValidateEntity.Items.Add(RibbonDropDownItemImpl2)
        Me.DdValidateEntity.Items.Add(RibbonDropDownItemImpl3)
        Me.DdValidateEntity.Items.Add(RibbonDropDownItemImpl4)
        Me.DdValidateEntity.Items.Add(RibbonDropDownItemImpl5)
        Me.DdValidateEntity.Items.Add(RibbonDropDownItemImpl6)
        Me.DdValidateEntity.Items.Add(RibbonDropDownItemImpl7)
        Me.DdValidateEntity.Items.Add(RibbonDropDownItemImpl8)
        Me.DdValidateEntity.Items.Add(RibbonDropDownItemImpl9)
        Me.DdValidateEntity.Items.Add(RibbonDropDownItemImpl10)
        Me.DdValidateEntity.Label = "Entity"
        Me.DdValidateEntity.Name = "DdValidateEntity"
        '
        'BtnReconcile
        '
        Me.BtnReconcile.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.BtnReconcile.Label = "Reconcile"
        Me.BtnReconcile.Name = "BtnReconcile"
        Me.BtnReconcile.OfficeImageId = "ActiveXTextBox"
        Me.BtnReconcile.ShowImage = True
        '
        'RbGrp_Functions
        '
        Me.RbGrp_Functions.Items.Add(Me.Button11)
        Me.RbGrp_Functions.Items.Add(Me.Button9)
        Me.RbGrp_Functions.Items.Add(Me.Btn_Func_GetGP)
        Me.RbGrp_Functions.Label = "Functions"
        Me.RbGrp_Functions.Name = "RbGrp_Functions"
        Me.RbGrp_Functions.Visible = False
        '
        'Button11
        '
        Me.Button11.Label = "Get Item Quantities"
        Me.Button11.Name = "Button11"
        Me.Button11.OfficeImageId = "ActiveXTextBox"
        Me.Button11.ShowImage = True
        '
        'Button9
        '
        Me.Button9.Label = "Get Balance"
        Me.Button9.Name = "Button9"
        Me.Button9.OfficeImageId = "ActiveXTextBox"
        Me.Button9.ShowImage = True
        '
        'Btn_Func_GetGP
        '
        Me.Btn_Func_GetGP.Enabled = False
        Me.Btn_Func_GetGP.Label = "GetGP"
        Me.Btn_Func_GetGP.Name = "Btn_Func_GetGP"
        Me.Btn_Func_GetGP.OfficeImageId = "ActiveXTextBox"
        Me.Btn_Func_GetGP.ShowImage = True
        '
        'RbGrp_Help
        '
        Me.RbGrp_Help.Items.Add(Me.RbBtn_Help_Help)
        Me.RbGrp_Help.Items.Add(Me.RbBtn_Help_ContactUs)
        Me.RbGrp_Help.Items.Add(Me.RbBtn_Help_WhstsNew)
        Me.RbGrp_Help.Items.Add(Me.RbBtn_Help_Purchase)
        Me.RbGrp_Help.Items.Add(Me.btnActivationCode)
        Me.RbGrp_Help.Label = "ELRITRO Help"
        Me.RbGrp_Help.Name = "RbGrp_Help"
        '
        'RbBtn_Help_Help
        '
        Me.RbBtn_Help_Help.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.RbBtn_Help_Help.Label = "Help"
        Me.RbBtn_Help_Help.Name = "RbBtn_Help_Help"
        Me.RbBtn_Help_Help.OfficeImageId = "HelpContactMicrosoft"
        Me.RbBtn_Help_Help.ShowImage = True
        Me.RbBtn_Help_Help.SuperTip = "Get help from LanviTix website"
        '
        'RbBtn_Help_ContactUs
        '
        Me.RbBtn_Help_ContactUs.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.RbBtn_Help_ContactUs.Label = "Contact Us"
        Me.RbBtn_Help_ContactUs.Name = "RbBtn_Help_ContactUs"
        Me.RbBtn_Help_ContactUs.OfficeImageId = "TechnicalSupport"
        Me.RbBtn_Help_ContactUs.ShowImage = True
        '
        'RbBtn_Help_WhstsNew
        '
        Me.RbBtn_Help_WhstsNew.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.RbBtn_Help_WhstsNew.Label = "What's New?"
        Me.RbBtn_Help_WhstsNew.Name = "RbBtn_Help_WhstsNew"
        Me.RbBtn_Help_WhstsNew.OfficeImageId = "NewDiscussionTool"
        Me.RbBtn_Help_WhstsNew.ScreenTip = "See what are we working on..."
        Me.RbBtn_Help_WhstsNew.ShowImage = True
        '
        'RbBtn_Help_Purchase
        '
        Me.RbBtn_Help_Purchase.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.RbBtn_Help_Purchase.Label = "Purchase"
        Me.RbBtn_Help_Purchase.Name = "RbBtn_Help_Purchase"
        Me.RbBtn_Help_Purchase.OfficeImageId = "SubmitOptions"
        Me.RbBtn_Help_Purchase.ShowImage = True
        '
        'btnActivationCode
        '
        Me.btnActivationCode.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnActivationCode.Label = "Have Activation Code?"
        Me.btnActivationCode.Name = "btnActivationCode"
        Me.btnActivationCode.OfficeImageId = "ActionInsert"
        Me.btnActivationCode.ShowImage = True
        '
        'tmrLogin
        '
        Me.tmrLogin.Interval = 1000
        '
        'tmrAdjustUserDate
        '
        Me.tmrAdjustUserDate.Enabled = True
        Me.tmrAdjustUserDate.Interval = 28800000
        '
        'Button10
        '
        Me.Button10.Label = "Button10"
        Me.Button10.Name = "Button10"
        '
        'RibLanviTix
        '
        Me.Name = "RibLanviTix"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.tabTGP)
        Me.tabTGP.ResumeLayout(False)
        Me.tabTGP.PerformLayout()
        Me.RbGrp_Settings.ResumeLayout(False)
        Me.RbGrp_Settings.PerformLayout()
        Me.RbGrp_Setup.ResumeLayout(False)
        Me.RbGrp_Setup.PerformLayout()
        Me.RbGrp_SmarterLists.ResumeLayout(False)
        Me.RbGrp_SmarterLists.PerformLayout()
        Me.RbGrp_CopyPaste.ResumeLayout(False)
        Me.RbGrp_CopyPaste.PerformLayout()
        Me.RbGrp_Forms.ResumeLayout(False)
        Me.RbGrp_Forms.PerformLayout()
        Me.RbGrp_Verification.ResumeLayout(False)
        Me.RbGrp_Verification.PerformLayout()
        Me.RbGrp_Functions.ResumeLayout(False)
        Me.RbGrp_Functions.PerformLayout()
        Me.RbGrp_Help.ResumeLayout(False)
        Me.RbGrp_Help.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
