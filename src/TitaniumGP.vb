' Keeps the add-in's process-wide state in Shared fields: the two SQL connections, the logged-in
' user and company, license and feature flags, ribbon and checkbox defaults, the account segment
' layout and window-title strings. SConnOpen builds sConn for the company database (or the system
' database in Step1 mode) and sConnSysDB for the system database, then hands both to
' OpenGPVersion, which picks the x64 or x86 connector to open them. Initialize reads the account
' segment layout and separator over those connections, so it only gets real values once SConnOpen
' has succeeded. AdvLogging writes audit rows to advLog over sConn, and AdvMessage and AdvInput
' show frmInputMessage dialogs.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Cryptography

Public Class TitaniumGP
    ''' <summary>
    ''' Nothing in this class assigns these formatting strings, so they stay Nothing rather than ""
    ''' until some other code sets them.
    ''' </summary>
    Friend Shared TGPNumberGroupSeparator As String
    Friend Shared TGPNumberDecimalSeparator As String
    Friend Shared TGPDateFormat As String
    Friend Shared TGPVerify_Table As DataTable
    ''' <summary>
    ''' AdvMessage reuses this one dialog and only creates a new one when the field is Nothing or
    ''' the form has been disposed. Width and height therefore carry over from call to call: after a
    ''' "Large" call, later "Normal" calls still show at 650 by 650.
    ''' </summary>
    Friend Shared advMessageFrm As frmInputMessage
    Friend Shared fLogin As frmLogin
    Friend Shared advLogRowID As String
    Public Const tgpDisabledMsg As String = "TGP+ is disabled, please visit/contact: " & vbCrLf & vbCrLf & "www.vendor.example, 555-0100 or sales@vendor.example to purchase"
    Public Const tgpFreeMsg As String = "TitaniumGP is running the Free Version and does not allow this operation" & vbCrLf & vbCrLf & " Contact your partner, or visit store.vendor.example or support@vendor.example to purchase "
    Public Shared aFramework() As Integer
    ''' <summary>
    ''' There is one shared instance per task pane control, so every caller works against the same
    ''' pane object.
    ''' </summary>
    Friend Shared uTaskPaneCopyPaste As TaskPane_CopyPaste
    Friend Shared uTaskPaneReconciliation As TaskPane_Reconciliation
    Friend Shared uTaskPaneScrollRecords As TaskPane_ScrollRecords
    Friend Shared uTaskPaneSmarterList As TaskPane_SmarterList
    Friend Shared uTaskPaneWhereOrder As taskPane_WhereOrder
    Friend Shared uTaskPaneSSRS As TaskPane_SSRS
    Friend Shared uTaskPaneWKSProperties As TaskPane_WksProperties
    Friend Shared uTaskPaneComingSoon As TaskPane_ComingSoon
    ''' <summary>
    ''' This field has the same TaskPane_SSRS type as uTaskPaneSSRS but is a separate field, so the
    ''' two can hold different instances.
    ''' </summary>
    Friend Shared uTaskPaneReports As TaskPane_SSRS
    Friend Shared uTaskPaneVerify As taskPane_Verify
    ''' <summary>
    ''' These are the Office CustomTaskPane hosts, which are separate objects from the user controls
    ''' they contain.
    ''' </summary>
    Friend Shared uTaskPaneCustomSmarterList As Microsoft.Office.Tools.CustomTaskPane
    Friend Shared uTaskPaneCustomCopyPaste As Microsoft.Office.Tools.CustomTaskPane
    Friend Shared utaskCustomPaneComingSoon As Microsoft.Office.Tools.CustomTaskPane
    Friend Shared uCurrentSQLName As String = ""
    Friend Shared TGPLastRangeHighlighted As Microsoft.Office.Interop.Excel.Range
    Friend Shared selectedPasteRange As Microsoft.Office.Interop.Excel.Range

    'Ribbon
    Friend Shared TemplateAllFields As Boolean = True
    ''' <summary>
    ''' These are the ribbon template toggles. TemplateAllFields and TemplateMultiDocument start as
    ''' True and the rest of the group starts as False.
    ''' </summary>
    Friend Shared TemplateUpdate As Boolean = False
    Friend Shared TemplateIncludeExchangeRate As Boolean = False
    Friend Shared TemplateAA As Boolean = False
    Friend Shared TemplateMultiDocument As Boolean = True
    Friend Shared TemplateMasterData As Boolean = False
    Friend Shared TemplateNewWorksheet As Boolean = False
    Friend Shared TextClipboard As Boolean = False
    Friend Shared ClipboardType As String = "TEXT"
    Friend Shared TablesCreated As Boolean = False
    Friend Shared IsRegistered As Boolean = False
    Friend Shared HasLicense As Boolean = False
    Friend Shared HasBeenConfigured As Boolean = False
    Friend Shared FA0010Exists As Boolean = False
    Public Shared Activated As Boolean = False
    Friend Shared InDialogProcess As Boolean = False
    Friend Shared RibbonActivated As Boolean = False
    Friend Shared HasLoggedIn As Boolean = False
    Friend Shared SmarterExpanding As Boolean = False
    Friend Shared SmarterCancelProcess As Boolean = False
    ''' <summary>
    ''' This is the company-database connection, or the system-database connection after
    ''' SConnOpen(True). SConnOpen replaces this object with a new SqlConnection, so callers must
    ''' read the field each time rather than keep a reference to an earlier instance.
    ''' </summary>
    Friend Shared sConn As SqlConnection = New SqlConnection
    ''' <summary>
    ''' This connection always targets TGPSystemDatabase. Initialize reads the account separator
    ''' through it, and SConnOpen disposes and recreates it whenever it has to build a new sConn.
    ''' </summary>
    Friend Shared sConnSysDB As SqlConnection = New SqlConnection
    ''' <summary>
    ''' SConnOpen clears this first and then fills it with OpenGPVersion's text. After a successful
    ''' open that text begins with "GP Server connection open: ".
    ''' </summary>
    Friend Shared sConnErrorStatus As String = ""
    Friend Shared tgpPasteRecords As String = ""
    Friend Shared TGPSQLTimeout As Integer = 600
    ''' <summary>
    ''' This value becomes the Connection Timeout keyword of both connection strings, which
    ''' SqlClient reads in seconds, so changing it affects the company and system connections alike.
    ''' </summary>
    Friend Shared TGPOpenSqlTimeOut As Integer = 8
    ''' <summary>
    ''' This is the database name for sConnSysDB, and also for sConn when SConnOpen runs with Step1
    ''' = True.
    ''' </summary>
    Friend Shared TGPSystemDatabase As String = ""
    Friend Shared TGPVerify_Rows As Integer = 0
    Friend Shared TGPVerify_Cols As Integer = 0
    Friend Shared RegistrationMessage As String = ""
    Friend Shared dtPossibleValues As DataTable = New DataTable
    Friend Shared TGP_GlobalUserID As String = ""
    Friend Shared TGP_GlobalUserName As String = ""
    Friend Shared TGP_GlobalUserEmail As String = ""
    Friend Shared TGP_GlobalIntercompanyID As String = ""
    Friend Shared TGP_GlobalCompanyName As String = ""
    Friend Shared TGP_GlobalCompanyAddress1 As String = ""
    Friend Shared TGP_GlobalCompanyCity As String = ""
    Friend Shared TGP_GlobalCompanyState As String = ""
    Friend Shared TGP_GlobalCompanyFirstDate As String = ""

    Friend Shared TGP_GlobalCompanyID As Integer = 0
    Friend Shared TGP_GlobalSiteName As String = ""
    Friend Shared TGP_GlobalLoginDate As String = ""
    Friend Shared TGP_GlobalLoginTime As String = ""
    ''' <summary>
    ''' This server is passed to each connector's GPOpen. The x64 path refuses to call GPOpen when
    ''' it is blank.
    ''' </summary>
    Friend Shared TGP_GlobalSQLServer As String = ""
    Friend Shared TGP_GlobalSQLServerVersion As String = ""
    Friend Shared TGP_GlobalSQLCollation As String = ""
    ''' <summary>
    ''' SConnOpen compares this with sConn.DataSource to decide whether an open connection still
    ''' points at the right server. Blank or Nothing stops SConnOpen with a message box.
    ''' </summary>
    Friend Shared TGP_GlobalSQLDataSourceName As String = ""
    ''' <summary>
    ''' The password goes to GPOpen as an argument and never appears in either connection string
    ''' built here.
    ''' </summary>
    Friend Shared TGP_GlobalSQLPassword As String = ""
    ''' <summary>
    ''' AdvLogging writes this session ID in parentheses after the user ID in the advLog UserID
    ''' column.
    ''' </summary>
    Friend Shared TGP_GlobalSQLSessionID As String = ""
    ''' <summary>
    ''' These Date fields start from string literals, so the text is converted to Date when the
    ''' class initializes. That relies on implicit conversion with Option Strict Off.
    ''' </summary>
    Friend Shared TGP_GlobalUserDate As Date = "1900/01/01"
    Friend Shared TGP_GlobalServerDate As Date = "1900/01/01"
    Friend Shared TGPExpirationDate As Date = "2024/06/15"
    Friend Shared TGP_GlobalNumberOfUsers As Integer = 0
    Friend Shared TGP_GlobalAccountNumber As String = ""
    Friend Shared TGP_GlobalTGPVersion As String = ""

    ''' <summary>
    ''' Two code paths write this field in different forms. OpenGPVersion stores the connector's raw
    ''' success message, and GetAssemblyByName stores a short label such as "GP2016". Whichever runs
    ''' last decides the value.
    ''' </summary>
    Friend Shared TGP_GlobalGPConnVersion As String = ""
    Friend Shared DynamicsGPVersion As String = ""
    Friend Shared OverrideGPConn As Boolean = False
    Friend Shared MEMAvail As Boolean = False
    Friend Shared LicenseDomain As String = ""
    Friend Shared CheckedFields As Boolean = False
    Friend Shared SLDExists As Boolean = False
    Friend Shared SLBExists As Boolean = False
    Friend Shared DYNActivityClientUIExist As Boolean = False
    Friend Shared DYNSmartlistPasswordExists As Boolean = False

    ''' <summary>
    ''' Initialize sets these fields by reflection, building the name from the segment number:
    ''' "AccountSegment" &amp; n &amp; "Exist" for n from 1 to 9. The names must keep this exact
    ''' pattern and stay Friend Shared, because the lookup uses NonPublic Or Static binding flags.
    ''' </summary>
    Friend Shared AccountSegment1Exist As Boolean = False
    Friend Shared AccountSegment2Exist As Boolean = False
    Friend Shared AccountSegment3Exist As Boolean = False
    Friend Shared AccountSegment4Exist As Boolean = False
    Friend Shared AccountSegment5Exist As Boolean = False
    Friend Shared AccountSegment6Exist As Boolean = False
    Friend Shared AccountSegment7Exist As Boolean = False
    Friend Shared AccountSegment8Exist As Boolean = False
    Friend Shared AccountSegment9Exist As Boolean = False

    ''' <summary>
    ''' Initialize fills these sizes through the same reflection lookup, with "Size" as the suffix.
    ''' Segments missing from SY00300 keep size 0.
    ''' </summary>
    Friend Shared AccountSegment1Size As Integer = 0
    Friend Shared AccountSegment2Size As Integer = 0
    Friend Shared AccountSegment3Size As Integer = 0
    Friend Shared AccountSegment4Size As Integer = 0
    Friend Shared AccountSegment5Size As Integer = 0
    Friend Shared AccountSegment6Size As Integer = 0
    Friend Shared AccountSegment7Size As Integer = 0
    Friend Shared AccountSegment8Size As Integer = 0
    Friend Shared AccountSegment9Size As Integer = 0
    Friend Shared TGPADVConfigDYN As Boolean = False

    Friend Shared DisabledTitaniumGP As Boolean = False
    Friend Shared ShownLicenseMessages As Boolean = False
    Friend Shared GoodLicense As Boolean = False
    Friend Shared TrialLicense As Boolean = False
    Friend Shared TitaniumGPLoaded As Boolean = False
    Friend Shared TGPUserPort As Integer = 0
    Friend Shared AmILocked As Boolean = False 'Is yourSQL Session Locked
    Friend Shared AmIConnected As Boolean = False
    Friend Shared IsSysAdmin As Boolean = False
    Friend Shared MethodDataEntry As String = ""
    Friend Shared IsPowerUser As Boolean = False
    Friend Shared IsSAUser As Boolean = False 'Has Security Access on the Advanced Tools module
    Friend Shared FreeVersion As Boolean = False
    ''' <summary>
    ''' OpenGPVersion uses the x86 connector only when this is 0. Any other value, including the
    ''' default 2, selects x64.
    ''' </summary>
    Friend Shared UseX64 As Integer = 2
    Friend Shared rFeatureElastic As Boolean = False
    Friend Shared rFeatureCopy As Boolean = False
    Friend Shared rFeatureCopyPaste As Boolean = False
    Friend Shared rFeatureSearch As Boolean = False
    Friend Shared rFeatureSaveToExcel As Boolean = False
    Friend Shared rFeatureNextID As Boolean = False
    Friend Shared rFeatureFreeVersion As Boolean = False
    Friend Shared rFeatureTGPRemember As Boolean = False
    Friend Shared rFeatureTGPValidate As Boolean = False
    Friend Shared rFeatureAdmin As Boolean = False
    Friend Shared rFeatureTGPExecute As Boolean = False
    Friend Shared rFeatureTGPPasswordReset As Boolean = False
    Friend Shared rFeatureTGPRemoteControl As Boolean = False
    Friend Shared rFeatureTGPBridge As Boolean = False
    Friend Shared rFeatureTGPSafe As Boolean = False
    Friend Shared rFeatureMibeLor As Boolean = False
    Friend Shared rFeatureTGPLabeling As Boolean = False
    Friend Shared rFeature16 As Boolean = False
    ''' <summary>
    ''' These are three independent TripleDES providers, so a key or IV set on one does not affect
    ''' the others.
    ''' </summary>
    Friend Shared TripleDes As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider
    Friend Shared TripleDesReg As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider
    Friend Shared TripleDesTGPInstruction As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider
    Friend Shared LicenseAboutToExpire As Boolean = False
    Friend Shared LicenseAboutToExpireMessage As String = ""
    Friend Shared SubscriptionCustomerID As String = ""
    Friend Shared SQLServerName As String = ""
    Friend Shared TGP_Global_GPForm_AccountMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_TransactionEntry As Boolean = False
    Friend Shared TGP_Global_GPForm_ItemCurrencyMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_ItemMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_ItemPriceListMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_ItemQuantitiesMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_ItemVendorsMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_ItemTransactionEntry As Boolean = False
    Friend Shared TGP_Global_GPForm_ItemTransferEntry As Boolean = False
    Friend Shared TGP_Global_GPForm_PayablesTransactionEntry As Boolean = False
    Friend Shared TGP_Global_GPForm_VendorAddressMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_VendorMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_PurchaseOrderEntry As Boolean = False
    Friend Shared TGP_Global_GPForm_CustomerAddressMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_CustomerMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_CustomerItemMaintenance As Boolean = False
    Friend Shared TGP_Global_GPForm_SalesTransactionEntry As Boolean = False
    Friend Shared DemoVersion As Boolean = False
    Friend Shared Fabrikam As Boolean = False
    Friend Shared IsConnectedToGP As Boolean = False
    Friend Shared TGPCurrentYear As Integer = 0
    Friend Shared ExistTGPResourcesTable As Boolean = False
    ''' <summary>
    ''' This field is declared without As, so it is typed Object and holds a boxed Boolean.
    ''' </summary>
    Public Shared HoldComboPasteOptions = False
    Friend Shared MibeLorEnabled As Boolean = False
    Friend Shared EnabledElastic As Boolean = False
    Friend Shared EnabledCopy As Boolean = False
    Friend Shared EnabledCopyPaste As Boolean = False
    Friend Shared EnabledSearch As Boolean = False
    Friend Shared EnabledSaveToExcel As Boolean = False
    Friend Shared EnabledNextID As Boolean = False
    Friend Shared EnabledFreeVersion As Boolean = False
    Friend Shared EnabledRemember As Boolean = False
    Friend Shared EnabledPasswordReset As Boolean = False
    Friend Shared EnabledValidate As Boolean = False
    Friend Shared EnabledAdmin As Boolean = False
    Friend Shared EnabledExecute As Boolean = False
    Friend Shared EnabledRemoteControl As Boolean = False
    Friend Shared EnabledTGPBridge As Boolean = False
    Friend Shared EnabledTGPSafe As Boolean = False
    Friend Shared EnabledTGPResources As Boolean = False
    Friend Shared EnabledTGPLabeling As Boolean = False
    Friend Shared EnabledForms As Boolean = False

    'TGP+ objects - these are Dynamics dictionaries details
    Friend Shared sWNAccountMaintenance As String = ""
    ''' <summary>
    ''' Initialize assigns only some of these window titles, for example Company Setup and Vendor
    ''' Maintenance. Every field it does not assign is still "" after it runs.
    ''' </summary>
    Friend Shared sWNGLSegment As String = ""
    Friend Shared sWNAttendanceTransaction As String = ""
    Friend Shared sWNEmployeeAttendanceMaint As String = ""
    Friend Shared sWNCollectionsMaint As String = ""
    Friend Shared sWNCompanySetup As String = ""
    Friend Shared sWNCustomerAddressMaintenance As String = ""
    Friend Shared sWNCustEFTMaint As String = ""
    Friend Shared sWNCustomerInquiry As String = ""
    Friend Shared sWNCustomerItemMaintenance As String = ""
    Friend Shared sWNCustomerMaintenance As String = ""
    Friend Shared sWNEditPayablesCheckBatch As String = ""
    Friend Shared sWNEmployeeBenefit As String = ""
    Friend Shared sWNEmployeeDeduction As String = ""
    Friend Shared sWNEmployeeInquiry As String = ""
    Friend Shared sWNEmployeeMaintenance As String = ""
    Friend Shared sWNEmployeePayCode As String = ""
    Friend Shared sWNFAGeneral As String = ""
    Friend Shared sWNFABook As String = ""
    Friend Shared sWNHRApplicant As String = ""
    Friend Shared sWNHRDiscipline As String = ""
    Friend Shared sWNInternetAddress As String = ""
    Friend Shared sWNInTransit As String = ""
    Friend Shared sWNEquipmentMaintenance As String = ""
    Friend Shared sWNDeferrals As String = ""
    Friend Shared sWNGLBatchEntry As String = ""
    Friend Shared sWNINVBatch As String = ""
    Friend Shared sWNInvRecon As String = ""
    Friend Shared sWNItemCurrency As String = ""
    Friend Shared sWNItemClass As String = ""
    Friend Shared sWNItemInquiry As String = ""
    Friend Shared sWNLotNumberInquiry As String = ""
    Friend Shared sWNSerialNumberInquiry As String = ""
    Friend Shared sWNItemMaintenance As String = ""
    Friend Shared sWNItemPriceList As String = ""
    Friend Shared sWNItemQuantitiesMaintenance As String = ""
    Friend Shared sWNItemVendorMaintenance As String = ""
    Friend Shared sWNItemTransactionEntry As String = ""
    Friend Shared sWNInvTransactionLot As String = ""
    Friend Shared sWNInvTransactionSerial As String = ""
    Friend Shared sWNItemTransInquiry As String = ""
    Friend Shared sWNInvTransInquiryLot As String = ""
    Friend Shared sWNInvTransInquirySerial As String = ""
    Friend Shared sWNItemTransferEntry As String = ""
    Friend Shared sWNInvTransferLot As String = ""
    Friend Shared sWNInvTransferSerial As String = ""
    Friend Shared sWNIvBinToBinTransfer As String = ""
    Friend Shared sWNIvBinToBinLot As String = ""
    Friend Shared sWNIvBinToBinSerial As String = ""
    Friend Shared sWNIvBinToBinInquiry As String = ""
    Friend Shared sWNIvBinToBinLotInquiry As String = ""
    Friend Shared sWNIvBinToBinSerialInquiry As String = ""
    Friend Shared sWNJEInquiry As String = ""
    Friend Shared sWNPayablesTransactionDistInq As String = ""
    Friend Shared sWNPayablesTransactionEntry As String = ""
    Friend Shared sWNPayablesTransactionEntryDist As String = ""
    Friend Shared sWNPayablesTransactionInq As String = ""
    Friend Shared sWNPayrollTransactionEntry As String = ""
    Friend Shared sWNVoidHistoric As String = ""
    Friend Shared sWNVoidOpen As String = ""
    Friend Shared sWNPMBatch As String = ""
    Friend Shared sWNPMManualPayment As String = ""
    Friend Shared sWNPOPDistributionEntry As String = ""
    Friend Shared sWNBillOfMaterials As String = ""
    Friend Shared sWNAssemblyEntry As String = ""
    Friend Shared sWNAssemblyInquiry As String = ""
    Friend Shared sWNPurchInvoiceDist As String = ""
    Friend Shared sWNItemTransactionDist As String = ""
    Friend Shared sWNItemTransferDist As String = ""
    Friend Shared sWNPOPInvoices As String = ""
    Friend Shared sWNPOPInvoiceInquiry As String = ""
    Friend Shared sWNPriceSheetMnt As String = ""
    Friend Shared sWNProspect As String = ""
    Friend Shared sWNPurchaseOrderEntry As String = ""
    Friend Shared sWNPORequisition As String = ""
    Friend Shared sWNPORequisitionInquiry As String = ""
    Friend Shared sWNPOPBatch As String = ""
    Friend Shared sWNPOInquiry As String = ""
    Friend Shared sWNQuickJournal As String = ""
    Friend Shared sWNReceivablesTransactionEntry As String = ""
    Friend Shared sWNReceivablesTransactionInquiry As String = ""
    Friend Shared sWNReceivingsTransactionEntry As String = ""
    Friend Shared sWNReturnsTransactionEntry As String = ""
    Friend Shared sWNRecSerialTransactionEntry As String = ""
    Friend Shared sWNRecLotTransactionEntry As String = ""
    Friend Shared sWNPOInquirySerialLot As String = ""
    Friend Shared sWNRMAEntry As String = ""
    Friend Shared sWNRTVEntry As String = ""
    Friend Shared sWNRTVReceiving As String = ""
    Friend Shared sWNRMBatch As String = ""
    Friend Shared sWNRMCashApply As String = ""
    Friend Shared sWNSalespersonMaintenance As String = ""
    Friend Shared sWNSalesProspectMaintenance As String = ""
    Friend Shared sWNSalesSerialEntry As String = ""
    Friend Shared sWNSalesTerritoryMaintenance As String = ""
    Friend Shared sWNSalesTransactionEntry As String = ""
    Friend Shared sWNSOPLot As String = ""
    Friend Shared sWNSOPSerial As String = ""
    Friend Shared sWNSalesTransactionInquiry As String = ""
    Friend Shared sWNSopBoAllocation As String = ""
    Friend Shared sWNSiteBinMaint As String = ""
    Friend Shared sWNSiteMaintenance As String = ""
    Friend Shared sWNItemResourcePlanning As String = ""
    Friend Shared sWNSOPBatch As String = ""
    Friend Shared sWNStockCountEntry As String = ""
    Friend Shared sWNStockCountSch As String = ""
    Friend Shared sWNSYPaymentTerms As String = ""
    Friend Shared sWNTransactionEntry As String = ""
    Friend Shared sWNBankTransaction As String = ""
    Friend Shared sWNBankTransfer As String = ""
    Friend Shared sWNUserSetup As String = ""
    Friend Shared sWNVendorAddressMaintenance As String = ""
    Friend Shared sWNVendorInquiry As String = ""
    Friend Shared sWNVendorMaintenance As String = ""
    Friend Shared sWNVendEFTMaint As String = ""
    Friend Shared sWNAccountLookup As String = ""
    Friend Shared sWNGlSeriesPost As String = ""
    Friend Shared sWNIvSeriesPost As String = ""
    Friend Shared sWNPmSeriesPost As String = ""
    Friend Shared sWNRmSeriesPost As String = ""
    Friend Shared TGPCopyPasteInProcess As Boolean = False
    Friend Shared sWNPurchasingItemDetailInquiryZoom As String = ""
    Friend Shared sWNReceivingsTransactionInquiryZoom As String = ""
    Friend Shared sWNReceivingsItemDetailInquiryZoom As String = ""
    Friend Shared sWNPurchasingInvoiceInquiryZoom As String = ""
    Friend Shared sWNPurchasingDistributionInquiryZoom As String = ""
    Friend Shared sWNItemBinTransferLotNumberinquiry As String = ""
    Friend Shared sWNAccountSegmentSetup As String = ""
    Friend Shared sWNMOEntry As String = ""
    Friend Shared sWNMRPItemInquiry As String = ""
    Friend Shared sWNMRPWorkbench As String = ""
    Friend Shared sWNMFGBillOfMaterialsView As String = ""
    Friend Shared sWNMFGBillOfMaterialsEntry As String = ""
    Friend Shared sWNManufacturingComponent As String = ""
    Friend Shared sWNAATrxDimCodeMnt As String = ""
    Friend Shared sWNPAProjectMaintenance As String = ""
    Friend Shared sWNPAContractMaintenance As String = ""

    ''' <summary>
    ''' Nothing assigned to an Integer gives 0, so these three fields all start at zero.
    ''' </summary>
    Public Shared aMainSegment As Integer = Nothing
    Public Shared aNumSegments As Integer = Nothing
    Public Shared aAcctLength As Integer = Nothing
    ''' <summary>
    ''' The "-" default survives when SY01500 returns no row for the company. It also survives when
    ''' the query in Initialize fails.
    ''' </summary>
    Public Shared aAccountSeparator As String = "-"

    ''' <summary>
    ''' The config codes are separated by "|", and the spaces around each code vary (for example "
    ''' REGISTERED "). The string also contains a line break, so any code that parses it must trim
    ''' each piece before comparing.
    ''' </summary>
    Friend Shared TGPadvSystemConfigCodes As String = "ACCOUNTKEY |ADVADMIN |ANALYTICALACCOUNTING |COPY |FIELDSERVICE |FIXEDASSETS |HUMANRESOURCES " &
            "|MELISSADATAADDRESSCHECK |NEXTID |PARTNERNAME |PASTE |PROJECTACCOUNTING |REMEMBER |SAVETOEXCEL |SEARCH |SQLTIMEOUT |SUPPORTEMAIL |TGPPASSWORD " &
            "|TGPPASSWORDRESET |TGPPWDRESETCC |TGPUPDATELOCATION |TGPUPDATEPROCEED | " &
            vbCrLf & "|USERINSTALL |USESY09400 |TGPENABLED |TGPEXECUTE |TGPREMEMBER |TGPVALIDATE |ENABLEUDP |TGPREMOTECONTROL |HEARTBEAT |TGPPASS |AGREEDEULA " &
            "| REGISTERED | TGPUSERDISABLED | CLOSEINACTIVESESSIONS | CLOSEHOUR | CLOSEMINUTES | CLOSEIDLETIME | " &
            " CLOSEONDAYS | CLOSEREMOTEDISCONNECTED | " &
            "BILL_ADDRESS1 |BILL_ADDRESS2 |BILL_CITY |BILL_COMPANY |BILL_COUNTRY |BILL_EMAIL |BILL_FIRSTNAME |BILL_LASTNAME |BILL_PHONE " &
            "|BILL_POSTAL |BILL_STATE | " &
            "REGISTRATION_ADDRESS1 |REGISTRATION_ADDRESS2 |REGISTRATION_CITY |REGISTRATION_COMPANY |REGISTRATION_COUNTRY " &
            "|REGISTRATION_EMAIL |REGISTRATION_FIRSTNAME |REGISTRATION_LASTNAME |REGISTRATION_PHONE |REGISTRATION_POSTAL " &
            "|REGISTRATION_STATE |REGISTRATION_PARTNER |CHECKVERSION |ELASTICPOSITIONADJUSTMENTWITHRIBBON " &
            "|ELASTICPOSITIONADJUSTMENTNORIBBON |TGPREMOTECONTROLUSERDISABLED |BUSINESSHOURSSTART |BUSINESSHOURSEND |BUSINESSHOURSCLOSEIDLETIME " &
            "|AFTERHOURSCLOSEIDLETIME |BUSINESSDAYS |CLOSEINBUSINESSHOURS |CLOSEAFTERHOURS |CLOSEREMOTEDISCONNECTEDSESSIONS |TGPREMOTECONTROLUSERDISABLED |"

    'Windows settings were previously in TGPadvSystemConfig but the form kept breaking on upgrades, decided to force the code to set the records with the code in startup
    Friend Shared TGPadvSystemConfigWindows As String = "SUBSCRIPTION |COUPON | "

    ''' <summary>
    ''' These are the starting states of the option checkboxes. Include Totals and Show Filters
    ''' start checked and the rest start unchecked.
    ''' </summary>
    Friend Shared TGPChkSLColorChecked As Boolean = False
    Friend Shared TGPChkIncludeTotalsChecked As Boolean = True
    Friend Shared TGPChkAutoRefreshChecked As Boolean = False
    Friend Shared TGPChkShowGridLinesChecked As Boolean = False
    Friend Shared TGPChkShowFiltersChecked As Boolean = True
    Friend Shared TGPChkAllFieldsChecked As Boolean = False

    Friend Shared ShowColors As Boolean = False
    Friend Shared SmarterListInProcess As Boolean = False
    Friend Shared NewLicenseLoaded As Boolean = False
    Friend Shared LastExecutedNode As String = "TGP+ *"
    'TGP+ Verify
    Friend Shared DebugOn As Boolean = False
    Friend Shared ShowSmarterListErrors As Boolean = False
    ''' <summary>
    ''' 1_000 uses VB's digit separator and equals 1000.
    ''' </summary>
    Friend Shared RowsChunk As Integer = 1_000

    ''' <summary>
    ''' Every member of the class is Shared, so this constructor has nothing to set up and instances
    ''' carry no state of their own.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Loads the company's account layout from GP tables and then fills the window-title fields. It
    ''' expects sConn to be open on the company database and sConnSysDB on the system database. If
    ''' either is closed, the Try swallows the failure and the layout fields keep their earlier
    ''' values.
    ''' </summary>
    Friend Shared Sub Initialize()

        ' This call sits before the Try, so an exception thrown by GetGPVersion leaves Initialize
        ' instead of being swallowed.
        DynamicsGPVersion = TGPFunctions.GetGPVersion()
        ' The company's account format: the segments it uses, their sizes and the separator.
        Try
            ' The query is limited to segment numbers 1 to 9, so every row maps to an existing
            ' AccountSegmentNExist/Size field pair. The reader is closed by Using before the
            ' separator query runs.
            Using cmd As New SqlClient.SqlCommand("SELECT SGMTNUMB, LNGTH FROM SY00300 WHERE SGMTNUMB BETWEEN 1 AND 9", sConn), r = cmd.ExecuteReader()
                While r.Read()
                    ' For example, a row with SGMTNUMB 3 and LNGTH 4 sets AccountSegment3Exist to
                    ' True and AccountSegment3Size to 4. A NULL length makes CInt throw, which
                    ' ends the loop and also skips the separator read that follows.
                    GetType(TitaniumGP).GetField("AccountSegment" & r(0).ToString & "Exist", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, True)
                    GetType(TitaniumGP).GetField("AccountSegment" & r(0).ToString & "Size", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, CInt(r(1)))
                End While
            End Using
            Using cmd As New SqlClient.SqlCommand("SELECT ACSEGSEP FROM SY01500 WHERE INTERID = @InterID", sConnSysDB)
                cmd.Parameters.AddWithValue("@InterID", TGP_GlobalIntercompanyID)
                ' ExecuteScalar returns Nothing when there is no row, so If() keeps the current
                ' separator. A NULL ACSEGSEP comes back as DBNull instead, and its ToString gives
                ' "".
                aAccountSeparator = If(cmd.ExecuteScalar(), aAccountSeparator).ToString
            End Using
        Catch ex As Exception
        End Try
        ' The title assignments come after the Try block, so they run even when the SQL reads
        ' failed.
        sWNCompanySetup = "Company Setup"
        sWNAccountMaintenance = "Account Maintenance"
        sWNQuickJournal = "Quick Journal Setup"
        sWNCustomerAddressMaintenance = "Customer Address Maintenance"
        sWNCustomerItemMaintenance = "Customer Item Maintenance"
        sWNCustomerMaintenance = "Customer Maintenance"
        sWNCustomerInquiry = "Customer Inquiry"


        sWNEmployeeMaintenance = "Employee Maintenance"
        sWNItemMaintenance = "Item Maintenance"
        sWNItemQuantitiesMaintenance = "Item Quantities Maintenance"
        sWNItemTransactionEntry = "Item Transaction Entry"
        sWNIvBinToBinTransfer = "Item Bin Transfer Entry"
        sWNItemTransferEntry = "Item Transfer Entry"
        sWNSiteBinMaint = "Site Bin Maintenance"
        sWNStockCountSch = "Stock Count Schedule"
        sWNStockCountEntry = "Stock Count Entry"
        sWNBillOfMaterials = "Bill of Materials Maintenance"
        sWNItemPriceList = "Item Price List Maintenance"


        sWNEditPayablesCheckBatch = "Edit Payables Check Batch"
        sWNPayablesTransactionEntry = "Payables Transaction Entry"
        sWNPayablesTransactionEntryDist = "Payables Transaction Entry Distribution"
        sWNPayablesTransactionInq = "Payables Transaction Entry Zoom"

        sWNPMBatch = "Payables Batch Entry"
        sWNRMBatch = "Receivables Batch Entry"
        sWNSOPBatch = "Sales Batch Entry"
        sWNINVBatch = "Inventory Batch Entry"
        sWNInvRecon = "Reconcile Inventory Quantities"
        sWNReceivablesTransactionEntry = "Receivables Transaction Entry"

        sWNRMCashApply = "Apply Sales Documents"

        sWNPurchaseOrderEntry = "Purchase Order Entry"
        sWNReceivingsTransactionEntry = "Receivings Transaction Entry"

        sWNPOPDistributionEntry = "Purchasing Distribution Entry"
        sWNPOPInvoices = "Purchasing Invoice Entry"
        sWNRecSerialTransactionEntry = "Purchasing Serial Number Entry"

        sWNSalesProspectMaintenance = "Sales Prospect Maintenance"
        sWNSalesTerritoryMaintenance = "Sales Territory Maintenance"
        sWNSalesTransactionEntry = "Sales Transaction Entry"

        sWNPriceSheetMnt = "Price Sheet Maintenance"
        sWNSalesSerialEntry = "Sales Serial Number Entry"
        sWNSalesTransactionInquiry = "Sales Transaction Inquiry Zoom"
        sWNSalespersonMaintenance = "Salesperson Maintenance"
        sWNSiteMaintenance = "Site Maintenance"
        sWNTransactionEntry = "Transaction Entry"
        sWNVendorAddressMaintenance = "Vendor Address Maintenance"
        sWNVendorMaintenance = "Vendor Maintenance"

        sWNCollectionsMaint = "Collections Management Main Window"
        sWNJEInquiry = "Journal Entry Inquiry"
        sWNHRApplicant = "Applicant"

        sWNHRDiscipline = "Discipline Entry"
        sWNSYPaymentTerms = "Payment Terms Setup"
        sWNAATrxDimCodeMnt = "Transaction Dimension Code Maintenance"

        ' This takes the add-in's own assembly version, in four-part "a.b.c.d" form.
        TGP_GlobalTGPVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString().Trim


    End Sub


    ''' <summary>
    ''' Makes sure sConn is open on the database it should point at. It reuses an open connection
    ''' that already matches; otherwise it builds both connections again and calls OpenGPVersion to
    ''' open them. Every failure ends in a message box, never an exception for the caller.
    ''' </summary>
    Friend Shared Sub SConnOpen(Optional Step1 As Boolean = False)
        Try
            Dim sDataBase As String
            If sConn Is Nothing Then sConn = New SqlConnection
            If Not Step1 Then 'Going to GP, verify we have at least the company open, Step 1 means just go to DYNAMICS (need conn as well)
                ' A Nothing company ID is replaced with "" here, so later string work on the field
                ' does not hit a null.
                If Not TGP_GlobalIntercompanyID Is Nothing Then
                    sDataBase = TGP_GlobalIntercompanyID.Trim
                Else
                    TGP_GlobalIntercompanyID = ""
                    sDataBase = TGP_GlobalIntercompanyID.Trim
                End If
                ' An open connection that points at another company or server is closed here,
                ' which forces the rebuild below. This check only happens in company mode. With
                ' Step1 = True, an already open sConn is kept whatever database it points at.
                If Not sConn.Database.Trim = sDataBase Or Not sConn.DataSource = TGP_GlobalSQLDataSourceName Then
                    If sConn.State = ConnectionState.Open Then sConn.Close()
                End If
                ' With no company selected, company mode stops here without opening anything.
                If sDataBase = "" Then Exit Sub
            Else
                sDataBase = TGPSystemDatabase
            End If

            ' Reaching this line with sConn open means it already matches the target, so nothing
            ' is rebuilt.
            If sConn.State = ConnectionState.Open Then Exit Sub
            If sConnSysDB IsNot Nothing Then sConnSysDB.Dispose()
            ' Both connections are replaced with new objects, which is why code holding an earlier
            ' sConn or sConnSysDB reference would end up with a stale one.
            sConn = Nothing : sConn = New SqlConnection : sConnSysDB = Nothing : sConnSysDB = New SqlConnection
            ' The connection strings carry only the database, application name, timeout and MARS
            ' setting. The server and credentials reach the connector through GPOpen's arguments.
            sConn.ConnectionString = "DATABASE=" & sDataBase & ";Application Name=MibeLor;Connection Timeout=" & TGPOpenSqlTimeOut.ToString.Trim _
                & ";MultipleActiveResultSets=true" 'Short Timeout, 8 sec, since we stop normal processing if we need a new connection
            sConnSysDB.ConnectionString = "DATABASE=" & TGPSystemDatabase & ";Application Name=MibeLor;Connection Timeout=" & TGPOpenSqlTimeOut.ToString.Trim _
                & ";MultipleActiveResultSets=true"
            ' These checks run after the new connection objects exist but before anything opens
            ' them, so a failed check leaves both connections closed and unopened.
            If TGP_GlobalSQLDataSourceName Is Nothing Then MessageBox.Show("Connection cannot be empty", "Connection") : Exit Sub
            If TGP_GlobalSQLDataSourceName.Trim = "" Then MessageBox.Show("Connection cannot be empty", "Connection") : Exit Sub
            If TGP_GlobalUserID Is Nothing Then MessageBox.Show("User ID cannot be empty", "Connection") : Exit Sub
            If TGP_GlobalSQLPassword Is Nothing Then MessageBox.Show("Password cannot be empty", "Connection") : Exit Sub
            sConnErrorStatus = ""
            ' The status text comes from OpenGPVersion, which both picks the connector and
            ' performs the open.
            If Not sConn.State = ConnectionState.Open Then
                sConnErrorStatus = TitaniumGP.OpenGPVersion()
            End If
            Dim X As ConnectionState = sConn.State
        Catch sqlEx As SqlException
            MessageBox.Show("Error connecting to GP (SQL Exception):" & vbCrLf & sqlEx.Message, "TitaniumGP - Initialize OpenDB", MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show("Error connecting to GP (Exception):" & vbCrLf & ex.Message, "TitaniumGP - Initialize OpenDB", MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens both connections through the connector chosen by UseX64 and returns a status text. On
    ''' success it records the connector message in TGP_GlobalGPConnVersion; on failure it saves the
    ''' message as a setting instead. Exceptions are turned into returned text rather than being
    ''' thrown.
    ''' </summary>
    Public Shared Function OpenGPVersion() As String
        Dim sMessage As String = ""
        Try
            If UseX64 <> 0 Then
                sMessage = OpenGP2018_x64()
            Else
                sMessage = OpenGP2018_x86()
            End If

            ' Success is judged only by sConn's state, so sConnSysDB's state does not affect the
            ' result.
            If sConn.State = ConnectionState.Open Then
                TGP_GlobalGPConnVersion = sMessage
                sMessage = "GP Server connection open: " & sMessage
            Else
                ' SaveSetting writes to VB's per-user registry settings under TGP+ / Connection
                ' Settings / Logging. Each failure overwrites the message saved before it.
                SaveSetting("TGP+", "Connection Settings", "Logging", sMessage)
            End If
        Catch ex As Exception
            ' The message combines the connection state, whatever status text came back before the
            ' exception, and the exception text.
            sMessage = " Error State:" & sConn.State.ToString & vbCrLf &
            "; Reported Status (OpenGP):" & sMessage & vbCrLf &
            "; Error Message: " & ex.Message
        End Try
        Return sMessage
    End Function

    ''' <summary>
    ''' Opens both connections with the x86 connector and returns its message followed by a step
    ''' code in parentheses.
    ''' </summary>
    Public Shared Function OpenGP2018_x86() As String
        Dim sMessage As String
        Dim sTempMEssage As String = ""
        Dim sCurrentStep As String = ""
        Try
            ' The step codes record progress. PL is set before the connector is created, RO before
            ' the GPOpen calls, RT after them, and CO or CN means sConn ended up open or not. An
            ' exception therefore reports the last step reached.
            sCurrentStep = "PL"
            Dim dGP As New TGPConn2018_x86.TGPFunctions
            sCurrentStep = "RO"
            sTempMEssage = dGP.GPOpen(sConn, TGP_GlobalSQLServer, TGP_GlobalUserID, TGP_GlobalSQLPassword)
            ' This second call's message replaces the first, so the returned text comes from the
            ' system-database open.
            sTempMEssage = dGP.GPOpen(sConnSysDB, TGP_GlobalSQLServer, TGP_GlobalUserID, TGP_GlobalSQLPassword)
            sCurrentStep = "RT"
            ' For example, if sConn is open and the last GPOpen returned "x", the result is
            ' "Connection Opened Successfully, x (CO)".
            If sConn.State = ConnectionState.Open Then
                sCurrentStep = "CO"
                sTempMEssage = "Connection Opened Successfully, " & sTempMEssage
            Else
                sCurrentStep = "CN"
            End If
            sMessage = sTempMEssage & " (" & sCurrentStep & ")"
        Catch ex As Exception
            sMessage = "Error (GPOpen_x86): " & ex.Message & " (" & sCurrentStep & ")"
        End Try
        Return sMessage
    End Function

    ''' <summary>
    ''' Works like OpenGP2018_x86 but uses the x64 connector. It also refuses to call GPOpen when
    ''' the server name is blank, returning "Invalid Server value &lt;empty&gt; (FS)".
    ''' </summary>
    Public Shared Function OpenGP2018_x64() As String
        Dim sMessage As String
        Dim sTempMEssage As String = ""
        Dim sCurrentStep As String = ""
        Try
            sCurrentStep = "PL"
            Dim dGP As New TGPConn2018_x64.TGPFunctions
            sCurrentStep = "RO"

            ' If TGP_GlobalSQLServer is Nothing, Trim throws. The Catch then returns
            ' "(Err:GPOpenx64): ..." with step RO.
            If TGP_GlobalSQLServer.Trim = "" Then
                sCurrentStep = "FS"
                sMessage = "Invalid Server value <empty> (" & sCurrentStep & ")"
                Return sMessage
            End If
            sTempMEssage = dGP.GPOpen(sConn, TGP_GlobalSQLServer, TGP_GlobalUserID, TGP_GlobalSQLPassword)
            sTempMEssage = dGP.GPOpen(sConnSysDB, TGP_GlobalSQLServer, TGP_GlobalUserID, TGP_GlobalSQLPassword)
            If TGP_GlobalSQLServer.Trim = "" Then
                sCurrentStep = "FS"
            End If
            sCurrentStep = "RT"
            If sConn.State = ConnectionState.Open Then
                sCurrentStep = "CO"
                sTempMEssage = "Connection Opened Successfully, " & sTempMEssage
            Else
                sCurrentStep = "CN"
            End If
            sMessage = sTempMEssage & " (" & sCurrentStep & ")"
        Catch ex As Exception
            sMessage = "(Err:GPOpenx64): " & ex.Message & " (" & sCurrentStep & ")"
        End Try
        Return sMessage
    End Function


    ''' <summary>
    ''' Probes for an installed GPConnNet assembly by strong name, trying the versions from newest
    ''' to oldest. The first version that loads sets TGP_GlobalGPConnVersion to its label, which is
    ''' also returned. If none loads, it returns "" and leaves TGP_GlobalGPConnVersion untouched.
    ''' </summary>
    Public Shared Function GetAssemblyByName() As String
        ' Attempt to load based on strong name.
        Dim GPConnNETAssembly As System.Reflection.Assembly
        Dim bVersionLoaded As Boolean = False
        Dim sVersion As String = ""
        ' Under Resume Next, a failed Assembly.Load simply moves on to the next line, so each
        ' probe's result is tested by checking for Nothing.
        On Error Resume Next ' Ignore errors...
        ' The variable is cleared before each load so that a failed assignment cannot leave a
        ' result from an earlier probe in it.
        GPConnNETAssembly = Nothing
        GPConnNETAssembly = System.Reflection.Assembly.Load("GPConnNet,version=18.0.0.00,culture=neutral,publicKeyToken=31BF3856AD364E35")
        If Not GPConnNETAssembly Is Nothing Then
            TGP_GlobalGPConnVersion = "GP2018"
            bVersionLoaded = True
        End If

        If bVersionLoaded = False Then
            GPConnNETAssembly = Nothing
            GPConnNETAssembly = System.Reflection.Assembly.Load("GPConnNet,version=16.0.0.00,culture=neutral,publicKeyToken=31BF3856AD364E35")
            If Not GPConnNETAssembly Is Nothing Then
                TGP_GlobalGPConnVersion = "GP2016"
                bVersionLoaded = True
            End If
        End If
        If bVersionLoaded = False Then
            GPConnNETAssembly = Nothing
            GPConnNETAssembly = System.Reflection.Assembly.Load("GPConnNet,version=14.0.0.00,culture=neutral,publicKeyToken=31BF3856AD364E35")
            If Not GPConnNETAssembly Is Nothing Then
                TGP_GlobalGPConnVersion = "GP2015"
                bVersionLoaded = True
            End If
        End If
        If bVersionLoaded = False Then
            GPConnNETAssembly = Nothing
            GPConnNETAssembly = System.Reflection.Assembly.Load("GPConnNet,version=12.0.0.00,culture=neutral,publicKeyToken=31BF3856AD364E35")
            If Not GPConnNETAssembly Is Nothing Then
                TGP_GlobalGPConnVersion = "GP2013"
                bVersionLoaded = True
            End If
        End If
        If bVersionLoaded = False Then
            GPConnNETAssembly = Nothing
            GPConnNETAssembly = System.Reflection.Assembly.Load("GPConnNet,version=11.0.0.00,culture=neutral,publicKeyToken=31BF3856AD364E35")
            If Not GPConnNETAssembly Is Nothing Then
                TGP_GlobalGPConnVersion = "GP2010"
                bVersionLoaded = True
            End If
        End If

        If Not bVersionLoaded Then
            sVersion = ""
        Else
            sVersion = TGP_GlobalGPConnVersion
        End If


        Return sVersion
    End Function

    ''' <summary>
    ''' Writes one row to advLog over sConn. When sConn is not open, it writes only sScript to a new
    ''' temporary file instead, and the other arguments are not kept.
    ''' </summary>
    Public Shared Sub AdvLogging(ByVal sProcess As String, ByVal sProgram As String, ByVal sScript As String, ByVal sResults As String)
        Dim cLogCommand As New SqlCommand, sCreatephysicalInsertLog As String
        On Error Resume Next
        ' Path.GetTempFileName creates a new, uniquely named file in the user's temp folder, so
        ' each logging call made while offline leaves another file behind.
        If sConn Is Nothing OrElse sConn.State <> ConnectionState.Open Then
            Dim objWriter As New System.IO.StreamWriter(Path.GetTempFileName())
            objWriter.Write(sScript)
            objWriter.Close()
            Exit Sub
        End If
        ' Nothing arguments become the text "nothing", which keeps the string building below from
        ' failing on null references.
        If sProcess Is Nothing Then sProcess = "nothing"
        If sProgram Is Nothing Then sProgram = "nothing"
        If sScript Is Nothing Then sScript = "nothing"
        If sResults Is Nothing Then sResults = "nothing"
        sCreatephysicalInsertLog = "" :
        ' The INSERT is guarded by an existence check on the user table advLog, so when the table
        ' is missing the batch runs and does nothing.
        sCreatephysicalInsertLog &= "IF EXISTS (SELECT 1 FROM sysobjects WHERE NAME = '" & "advLog" & "' AND XTYPE ='U') "
        ' Process and Program go through PrepSql with length 65, and Script and Results with
        ' length 1500. The UserID column takes the first 15 characters of the user ID plus the
        ' session ID, with single quotes doubled. For an empty sResults, Results becomes
        ' "[End:<now>]", a line break, then "(TGPVer:<version>)". The closing bracket and version
        ' are appended after PrepSql, so they fall outside the 1500 limit.
        sCreatephysicalInsertLog &= "INSERT INTO [dbo].[advLog]  " &
                    "([Process] " &
                    " ,[Program] " &
                    " ,[UserID] " &
                    " ,[Script] " &
                    " ,[Results] " &
                    " )  " & "VALUES  " &
                    "('" & TGPFunctions.PrepSql(sProcess, 65, "") & "','" & TGPFunctions.PrepSql(sProgram, 65, "") & "','" &
                        Left(TGP_GlobalUserID, 15).Trim.Replace("'", "''") & " (" & TGP_GlobalSQLSessionID.ToString.Trim.Replace("'", "''") & ") " & "','" &
                        TGPFunctions.PrepSql(sScript, 1500, "") & "','" & TGPFunctions.PrepSql(sResults & If(sResults.Trim = "", "", vbCrLf & vbCrLf) & "[End:" & Now.ToString.Trim, 1500, "") & "]" & vbCrLf &
                        "(TGPVer:" & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString.Trim & ")" & "')"
        cLogCommand.CommandText = sCreatephysicalInsertLog
        cLogCommand.Connection = sConn
        ' Resume Next is still active here, so a failed INSERT is dropped silently and the caller
        ' never learns of it.
        cLogCommand.ExecuteNonQuery()
        cLogCommand.Dispose()
        On Error GoTo 0 'return to normal error handling
    End Sub

    ''' <summary>
    ''' Shows the shared frmInputMessage modally and returns its result, or DialogResult.None if anything
    ''' throws.
    ''' </summary>
    Friend Shared Function AdvMessage(Message As String, caption As String, Optional MsgButton As Integer = 0, Optional MsgIcon As Integer = 0, Optional errImage As String = "", Optional ByVal StatusColor As Color = Nothing, Optional ByVal Size As String = "Normal") As DialogResult
        Try
            AdvMessage = CType(-1, DialogResult)
            If advMessageFrm Is Nothing Then advMessageFrm = New frmInputMessage
            If advMessageFrm.IsDisposed Then advMessageFrm = New frmInputMessage
            ' An omitted StatusColor arrives as the default Color, and that is turned into
            ' Transparent.
            If StatusColor = Nothing Then
                advMessageFrm.StatusColor = Color.Transparent
            Else
                advMessageFrm.StatusColor = StatusColor
            End If
            ' Only "Small" and "Large" change the size; "Normal" or any other text leaves the
            ' form's current size, including one left from an earlier call.
            If Size = "Small" Then advMessageFrm.Height = 240
            If Size = "Large" Then
                advMessageFrm.Height = 650 : advMessageFrm.Width = 650
            End If
            advMessageFrm.mImgMessage = errImage
            advMessageFrm.Message = Message
            advMessageFrm.Header = caption

            ' ShowDialog blocks until the user closes the form, and its result is returned
            ' directly.
            Return advMessageFrm.ShowDialog
        Catch ex As Exception
            Return DialogResult.None
        End Try
    End Function

    ''' <summary>
    ''' Shows a new frmInputMessage configured as an input prompt and returns its DialogResult as an
    ''' Integer. On any exception it shows the message together with the last step number reached
    ''' and returns -999.
    ''' </summary>
    Friend Shared Function AdvInput(Message As String, caption As String, Optional pwd As String = "", Optional MsgButtonType As Integer = 0, Optional MsgIcon As Integer = 0, Optional errImage As String = "", Optional ByVal StatusColor As Color = Nothing, Optional ByVal Size As String = "Normal", Optional ByVal TechnicalInfo As String = "", Optional ByVal ButtonInstructions As String = "", Optional ByVal TGPValidationParameters As String = "") As Integer
        Dim AdvInputFrm As frmInputMessage = Nothing, I As Integer
        Try
            I = 0 : AdvInput = 1 'default with cancel
            ' Unlike AdvMessage, each call builds a fresh form, so size and password settings
            ' never carry over between prompts.
            AdvInputFrm = New frmInputMessage : I = 4
            If AdvInputFrm.IsDisposed Then AdvInputFrm = New frmInputMessage
            I = 5
            If StatusColor = Nothing Then
                AdvInputFrm.StatusColor = Color.Transparent
            Else
                I = 6 : AdvInputFrm.StatusColor = StatusColor
            End If
            I = 7
            If Size = "Small" Then AdvInputFrm.Height = 240
            If Size = "Large" Then
                AdvInputFrm.Height = 650 : AdvInputFrm.Width = 650
            End If
            I = 8 : AdvInputFrm.mImgMessage = errImage
            I = 9 : AdvInputFrm.Message = Message
            I = 10 : AdvInputFrm.Header = caption
            I = 11 : AdvInputFrm.mMessageButtonType = MsgButtonType
            ' mPassword receives the caller's pwd and the password box starts empty. What the form
            ' does with the two values is handled inside frmInputMessage.
            I = 12 : AdvInputFrm.mPassword = pwd
            I = 13 : AdvInputFrm.txtPassword.Text = ""
            I = 14 : AdvInputFrm.TechnicalInfo = TechnicalInfo
            AdvInputFrm.ButtonInstructions = ButtonInstructions
            AdvInputFrm.TGPValidateParameters = TGPValidationParameters
            ' DialogResult converts to its integer value, for example OK gives 1 and Cancel gives
            ' 2. A completed dialog therefore never returns a negative number.
            Return AdvInputFrm.ShowDialog
        Catch ex As Exception
            ' -999 lies outside the DialogResult range, which lets callers tell a setup failure
            ' apart from any answer the user gave.
            MessageBox.Show(ex.Message & " (ST:" & I.ToString & ")", "advInput")
            Return -999
        End Try
    End Function
    ''' <summary>
    ''' Every feature has an explicit value, 1 through 18 with no gaps, so reordering the members
    ''' does not change any number.
    ''' </summary>
    Public Enum TGPFeatures As Integer
        Elastic = 1
        CopyPaste = 2
        MenuCSearch = 3
        SaveToExcel = 4
        NextID = 5
        FreeVersion = 6
        AdvAdmin = 7
        TGPRemember = 8
        TGPExecute = 9
        TGPValidate = 10
        TGPPasswordReset = 11
        TGPRemoteControl = 12
        TGPBridge = 13
        TGPSafe = 14
        TGPLabeling = 15
        TheButton = 16
        GPResources = 17
        MibeLor = 18
    End Enum

    Public Enum ELRITROMsgDefaultButton As Integer
        Button1 = 0
    End Enum

    ''' <summary>
    ''' OK = 0 equals the default MsgIcon value of AdvMessage and AdvInput.
    ''' </summary>
    Public Enum ELRITROMsgIcon As Integer
        OK = 0
        Critical = 1
    End Enum


End Class
