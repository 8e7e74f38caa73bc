' Builds HTML worksheet templates that a user pastes into a spreadsheet, fills in, and then pastes
' back through the Additional Menu. Each of the three shared subs builds one long string in the
' same order: a title with the executing assembly's version, an options summary, a colour legend,
' a row of field hints, an empty spacer row and a row of column headers. The shared TitaniumGP
' template flags decide which columns appear, and they are read at call time. The journal template
' also queries the database for optional user-defined columns. Nothing is kept between calls, and
' each string is handed to HtmlToClipBoard at the end.
Partial Friend Class tgpPasteTemplates
    'colors for field groups
    Public Const ColString = "#D8F6CE"
    Public Const ColNumeric = "#BDD7EE"
    Public Const ColDate = "#FFFFCC"

    ''' <summary>
    ''' Opening of a bordered header cell. It stops right after "background:", so a caller must
    ''' append a colour, the closing quote and "&gt;" before the cell text. Width 151 matches the
    ''' width the header rows write inline.
    ''' </summary>
    Private Const sHTMCelBegin As String = "<td width=151 style='border:solid windowtext 1.0pt;background:"
    ''' <summary>
    ''' Opening of a small, centred, borderless cell with the same 151 width. It is already closed
    ''' with "&gt;", so only the cell text and "&lt;/td&gt;" need to follow.
    ''' </summary>
    Private Const sHTMLHdrBegin As String = "<td style='text-align: center;font-size: xx-small;' width=151>"

    ''' <summary>
    ''' Builds the account maintenance template. Its column set is fixed: the options line still
    ''' reports every template flag, but no flag adds or removes a column. Under the legend it
    ''' writes a short hint row, a detail row and a header row of 25 columns. All three rows line up
    ''' with each other only by cell position.
    ''' </summary>
    Public Shared Sub GetAccountMaintTemplate()

        ' Empties the clipboard before the string is built. New content is only placed there by
        ' the HtmlToClipBoard call at the end.
        Clipboard.Clear()

        Dim sHTMC As String

        sHTMC = "<body lang=EN-US><font size=4><b>G/L Account Maintenance</font><font size=1>(CFA - <span style='color:orange'>TitaniumGP v" _
                & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() _
                & "</span>)</font></b>"
        sHTMC = sHTMC & "<BR>"
        sHTMC = sHTMC & "<font size=2>Use this template to create/update G/L Accounts using TitaniumGP</font>"
        sHTMC = sHTMC & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' The first word is always Extended or Regular, depending on TemplateAllFields. Each other
        ' flag that is True then appends its label in a fixed order. With only TemplateUpdate and
        ' TemplateAA set, the line reads "Options: Regular, Update, Analytical Accounting".
        sHTMC = sHTMC & "<BR><b><span style='color:blue'>Options: " &
                If(TitaniumGP.TemplateAllFields, "Extended", "Regular") _
                & If(TitaniumGP.TemplateUpdate, ", Update", "") _
                & If(TitaniumGP.TemplateMultiDocument, ", MultiDocument", "") _
                & If(TitaniumGP.TemplateAA, ", Analytical Accounting", "") _
                & If(TitaniumGP.TemplateIncludeExchangeRate, ", Exchange Rate", "") _
                & "</span></b>"
        sHTMC = sHTMC & "<BR><BR><table>"

        'header with field definitions
        sHTMC = sHTMC & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' First hint row. Hints sit over headers by position alone: the fourth cell is over
        ' Account Description, the fifth over Posting Type and the seventh over Active. Inserting
        ' or removing a header column means shifting these cells as well.
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Account Number with or without dashes</font></p></td>" 'account
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Up to 20 Characters</font></p></td>" 'account alias
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>1=Posting, 2=Unit</font></p></td>" 'ACCTTYPE
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Up to 50 Characters</font></p></td>" 'ACTCATEGORY 
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Balance / Profit</font></p></td>" 'ACTNUMST
        ' Placeholder over Account Category. It keeps Active/Inactive and Debit / Credit over the
        ' seventh and eighth headers, Active and Typical Balance.
        sHTMC = sHTMC & "<td></td>"
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Active/Inactive</font></p></td>" 'ACTIVE
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Debit / Credit</font></p></td>" 'INCLDBAL
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=2></font></p></td>" 'ALLOWDETAIL
        ' Closes the hint row, writes an empty spacer row and opens the detail row. The hint row
        ' stops after nine cells, so header columns ten onward get nothing in it.
        sHTMC = sHTMC & "</tr><tr></tr><tr>"
        ' Detail row: exactly one cell per header column, 25 in total, in header order. Coded
        ' columns list the numbers they accept, for example 0 or 1 under Active. Other cells hold
        ' only the short text shown.
        sHTMC = sHTMC & "<td>(s:75)</td>" 'account
        sHTMC = sHTMC & "<td>(s:21)</td>" 'account alias
        sHTMC = sHTMC & "<td>Account type: 1=Posting; 2=Unit account; 3=Posting allocation; 4=Unit allocation</td>" 'ACCTTYPE
        sHTMC = sHTMC & "<td>Account description: If a value is not supplied, the element value defaults from the segment setup. (s:50)</td>" 'ACTDESCR
        sHTMC = sHTMC & "<td>Posting type: 0=Balance sheet; 1=Profit & loss account</td>" 'POSTACCT
        sHTMC = sHTMC & "<td>(s:50)</td>" 'ACTCATEGORY 
        sHTMC = sHTMC & "<td>Active: 0=Inactive; 1=Active</td>" 'ACTIVE
        sHTMC = sHTMC & "<td>Typical balance: 0=Debit; 1=Credit</td>" 'TPCLBLNC
        sHTMC = sHTMC & "<td></td>" 'CURRNIDX not supported
        ' Cells 10 and 11, under Fixed Or Variable Allocation and Balance for Calculation, which
        ' follow the Decimal Places column.
        sHTMC = sHTMC & "<td>Fixed or variable allocation: 1=Fixed; 2=Variable</td>"
        sHTMC = sHTMC & "<td>Balance for Calculation flag: 0=Year to date; 1=Transaction period</td>"
        sHTMC = sHTMC & "<td>(s:20)</td>" 'USERDEF1
        sHTMC = sHTMC & "<td>(s:20)</td>" 'USERDEF2
        ' Cells 14 to 17, one per Post ... In header, from Post Sales In through Post Payroll In.
        ' Each accepts 1 or 2.
        sHTMC = sHTMC & "<td>Post sales in: 1=Detail; 2=Summary</td>"
        sHTMC = sHTMC & "<td>Post inventory in: 1=Detail; 2=Summary</td>"
        sHTMC = sHTMC & "<td>Post purchasing in: 1=Detail; 2=Summary</td>"
        sHTMC = sHTMC & "<td>Post payroll in: 1=Detail; 2=Summary</td>"
        sHTMC = sHTMC & "<td>Allow account entry: 0=False; 1=True</td>" 'ALLOWFORENTRY
        ' Cells 19 and 20, under User Defined String 1 and User Defined String 2. The two earlier
        ' user-defined cells, 12 and 13, sit under User Defined 1 and 2.
        sHTMC = sHTMC & "<td>(s:30)</td>"
        sHTMC = sHTMC & "<td>(s:30)</td>"
        sHTMC = sHTMC & "<td>(s:8000)</td>" 'NOTETEXT
        ' The four lookup cells (22 to 25) name the account types each flag applies to. They use
        ' the numeric codes given for Account Type in the third cell.
        sHTMC = sHTMC & "<td>Include in Lookup for Sales: 0=False; 1=True Valid for ACCTTYPE values of 1, 2, 3, and 4.</td>" 'INCLDILS
        sHTMC = sHTMC & "<td>Include in Lookup for Inventory Control: 0=False; 1=True Valid for ACCTTYPE values of 1, 3, and 4.</td>" 'INCLDILI
        sHTMC = sHTMC & "<td>Include in Lookup for Purchasing: 0=False; 1=True Valid for ACCTTYPE values of 1, 2, 3, and 4.</td>" 'INCLDILP
        sHTMC = sHTMC & "<td>Include in Lookup for Payroll: 0=False; 1=True Valid for ACCTTYPE values of 1, 3, and 4.</td>"
        sHTMC = sHTMC & "</tr><tr></tr><tr>"
        ' Header row. These labels are the column titles a pasted range must carry, and each
        ' cell's fill is the legend colour for the value type. No column here gets the red
        ' required-field asterisk that the other two templates use.
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Account</p></td>" 'account
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Account Alias</p></td>" 'account alias
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Account Type</p></td>" 'ACCTTYPE
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Account Description</p></td>" 'ACTDESCR
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Posting Type</p></td>" 'POSTACCT
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Account Category</p></td>" 'ACTCATEGORY
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Active</p></td>" 'ACTIVE
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Typical Balance</p></td>" 'TPCLBLNC
        ' Decimal Places has the numeric fill, but its detail cell above is the blank ninth cell.
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Decimal Places</p></td>" 'CURRNIDX 
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Fixed Or Variable Allocation</p></td>"
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Balance for Calculation</p></td>"
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 1</p></td>" 'USERDEF1
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 2</p></td>" 'USERDEF2
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Post Sales In</p></td>"
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Post Inventory In</p></td>"
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Post Purchasing In</p></td>"
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Post Payroll In</p></td>"
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Allow Account Entry</p></td>" 'ALLOWFORENTRY
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined String 1</p></td>"
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined String 2</p></td>"
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Notes Field</p></td>" 'NOTETEXT
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Include In Lookup For Sales</p></td>" 'INCLDILS
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Include In Lookup For Inventory Control</p></td>" 'INCLDILI
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Include In Lookup For Purchasing</p></td>" 'INCLDILP
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Include In Lookup For Payroll</p></td>" 'INCLDILPA

        ' Closes the header row, the table and the body. The finished string is passed whole to
        ' HtmlToClipBoard, the only step in this sub that places content on the clipboard.
        sHTMC = sHTMC & "</tr></table></body>"

        HtmlToClipBoard(sHTMC)


    End Sub

    ''' <summary>
    ''' Builds the journal entry template from four flags. TemplateMultiDocument adds eight
    ''' batch-level columns and a Note Text column. TemplateIncludeExchangeRate adds fourteen rate
    ''' columns, TemplateAllFields adds eight originating columns, and TemplateAA adds twelve
    ''' analytical columns. Before building, it checks the database to decide whether two
    ''' user-defined batch columns are offered.
    ''' </summary>
    Public Shared Sub GetJournalEntryTemplate()
        Dim sHTMC As String
        ' Starts False, so any failure in the probe below leaves the user-defined columns out of
        ' both rows.
        Dim bHasUserDefined_Text01 As Boolean = False
        Dim sUserDefinedText01 As String
        Dim oSqlCmd As New SqlClient.SqlCommand
        Try
            ' Returns a row only when table GL10000 exists and has a column named
            ' User_Defined_Text01. OBJECT_ID yields the table's id, and syscolumns lists that id's
            ' columns. If the table is missing, the id is null and no row matches.
            sUserDefinedText01 =
                " SELECT 1 " _
                & "FROM syscolumns " _
                & "WHERE id = OBJECT_ID('GL10000') " _
                & " AND name = 'User_Defined_Text01' "
            ' The command runs on the shared TitaniumGP.sConn after SConnOpen(False). Only the
            ' reader is closed here; the connection is left as it is.
            TitaniumGP.SConnOpen(False)
            oSqlCmd.Connection = TitaniumGP.sConn
            oSqlCmd.CommandType = CommandType.Text
            oSqlCmd.CommandText = sUserDefinedText01
            Dim reader As SqlClient.SqlDataReader = oSqlCmd.ExecuteReader
            ' Any returned row is enough; the selected value itself is never read.
            If reader.Read Then
                bHasUserDefined_Text01 = True
            End If
            reader.Close()
            oSqlCmd = Nothing
        Catch ex As Exception

        End Try

        ' Cleared only after the database probe, so the earlier clipboard content stays in place
        ' while the query runs.
        Clipboard.Clear()

        sHTMC = "<body lang=EN-US><font size=4><b>Journal Entry Template </font><font size=1>(BRIBEVEL - <span style='color:orange'>TitaniumGP v" _
                & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() _
                & "</span>)</font></b>"
        sHTMC = sHTMC & "<BR>"
        sHTMC = sHTMC & "<font size=2>Use this template to create Journal Entries using TitaniumGP</font>"
        sHTMC = sHTMC & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        sHTMC = sHTMC & "<BR><b><span style='color:blue'>Options: " &
                If(TitaniumGP.TemplateAllFields, "Extended", "Regular") _
                & If(TitaniumGP.TemplateUpdate, ", Update", "") _
                & If(TitaniumGP.TemplateMultiDocument, ", MultiDocument", "") _
                & If(TitaniumGP.TemplateAA, ", Analytical Accounting", "") _
                & If(TitaniumGP.TemplateIncludeExchangeRate, ", Exchange Rate", "") _
                & "</span></b>"
        sHTMC = sHTMC & "<BR><BR><table>"

        'header with field definitions
        sHTMC = sHTMC & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' Hint row, written in the same column order as the header row below so each hint sits
        ' over its column. In multi-document mode, the eight batch-level cells come first: an
        ' empty one over Batch Number, then hints for Journal Entry Number through Currency Id.
        If TitaniumGP.TemplateMultiDocument Then 'this is a OnHeader set of values
            sHTMC = sHTMC & "<td></td><td><p align=Left><span style='color:black'><font size=1>If empty, TitaniumGP will generate next JE #</font></p></td>" 'journal
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Up to 30 characters</font></p></td>" 'reference
            sHTMC = sHTMC & "<td></td>" 'date
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Must enter if TranType = 1</font></p></td>" 'reversing date - reversing journal
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>0=Regular; 1=Reversing</font></p></td>" 'transaction type
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1></font></p></td>" 'source
            sHTMC = sHTMC & "<td></td>" 'currency
            ' Uses the same flag as the header block below. The two user-defined cells therefore
            ' appear exactly when their headers do, and every later hint stays over its own
            ' column.
            If bHasUserDefined_Text01 Then
                sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>For GP 2018.X</span></p></td>" 'USERDEF1
                sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>For GP 2018.X</span></p></td>" 'USERDEF2
            End If
        End If
        ' Fourteen cells to match the fourteen exchange-rate headers: one blank, nine empty, the
        ' rate method hint, then three empty. Counting from Exchange Rate, the hint lands in cell
        ' eleven, over Rate Calculation Method.
        If TitaniumGP.TemplateIncludeExchangeRate Then
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=2></font></p></td>"
            sHTMC = sHTMC & "<td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td>"
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>0=None 1=Daily</font></p></td>" 'rate calc method
            sHTMC = sHTMC & "<td></td><td></td><td></td>"
        End If
        ' These four hints are always written, over Account, Debit, Credit and Distribution
        ' Reference. The originating, Note Text and analytical columns that may follow get no hint
        ' cell.
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Account Number with or without dashes</font></p></td>" 'Account
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Empty = Zero</font></p></td>" 'debit
        sHTMC = sHTMC & "<td></td>" 'credit
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Up to 30 characters</font></p></td>" 'distribution reference
        ' Ends the hint row, writes an empty spacer row and opens the header row.
        sHTMC = sHTMC & "</tr><tr></tr><tr>"
        ' Batch-level headers. A red asterisk marks Batch Number, Reference and Transaction Date
        ' as required. Journal Entry Number carries none, which matches the hint that a blank
        ' value gets the next number.
        If TitaniumGP.TemplateMultiDocument Then 'this is a OnHeader set of values
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><b><p align=center><span style='color:black'>Batch Number</span><span style='color:red'>*</span></p></b></td>" 'batch number
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Journal Entry Number</span></p></td>" 'journal entry
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><b><p align=center><span style='color:black'>Reference</span><span style='color:red'>*</span></p></b></td>" 'reference
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#FFFFCC'><b><p align=center><span style='color:black'>Transaction Date</span><span style='color:red'>*</span></p></b></td>" 'date entered
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#FFFFCC'><p align=center><span style='color:black'>Reversing Date</span></p></td>" 'reversing date - reversing journal
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Type</span></p></td>" 'transaction type
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Source Doc</span></p></td>" 'source document
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Currency Id</span></p></td>" 'currency
            If bHasUserDefined_Text01 Then
                sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 1</span></p></td>" 'USERDEF1
                sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 2</span></p></td>" 'USERDEF2
            End If
        End If
        ' Rate headers come after the batch block and before Account. With both flags set, Account
        ' is column 25 when the user-defined columns exist (8 + 2 + 14 + 1) and column 23 without
        ' them.
        If TitaniumGP.TemplateIncludeExchangeRate Then
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Exchange Rate</p></td>" 'exchange rate
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Rate Type Id</p></td>" 'rate type Id
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Expiration Date</p></td>" 'expiration date
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Exchange Date</p></td>" 'exchange date
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Exchange Id Description</p></td>" 'exch desc
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Exchange Rate Source</p></td>" 'rate source
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Rate Expiration</p></td>" 'rate expiration
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Days To Increment</p></td>" 'days to increment
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Rate Variance</p></td>" 'rate variance
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Date Default</p></td>" 'txdfltdt
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Rate Calculation Method</p></td>" 'rate calc method
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Previous Days Limits</p></td>" 'prvdaylm
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Date Limits</p></td>" 'datelimt
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Time 1</p></td>" 'time 1
        End If
        ' Account, Debit and Credit are always present and always marked required. With no flags
        ' set, they and Distribution Reference make up the whole header row.
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><b><p align=center><span style='color:black'>Account</span><span style='color:red'>*</span></p></b></td>" 'account
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><b><p align=center><span style='color:black'>Debit</span><span style='color:red'>*</span></p></b></td>" 'debits
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><b><p align=center><span style='color:black'>Credit</span><span style='color:red'>*</span></p></b></td>" 'credits
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Distribution Reference</span></p></td>" 'distribution reference
        ' Extended mode adds seven originating-document columns and CoID directly after
        ' Distribution Reference.
        If TitaniumGP.TemplateAllFields Then
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Originating Control Number</p></td>" 'Originating Control Number
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Originating Document Number</p></td>" 'Originating Document Number
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Originating Master Id</p></td>" 'Originating Master Id
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Originating Master Name</p></td>" 'Originating Master Name
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Originating Transaction Type</p></td>" 'Originating Transaction Type
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Originating Sequence Number</p></td>" 'Originating Sequence Number
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Originating Transaction Description</p></td>" 'Originating Transaction Description
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>CoID</span></p></td>" 'coid
        End If
        ' Note Text depends on TemplateMultiDocument, but its position depends on
        ' TemplateAllFields. It is the ninth column after Distribution Reference in extended mode
        ' and directly after it otherwise.
        If TitaniumGP.TemplateMultiDocument Then
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Note Text</span></p></td>"
        End If
        ' Analytical columns always come last, so adding them never shifts any earlier column. All
        ' twelve use the numeric fill, including the alpha, boolean and date dimension-code
        ' columns.
        If TitaniumGP.TemplateAA Then
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Dimension</span></p></td>" 'transaction dimension
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>AA Alias</span></p></td>" 'aa alias
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>AA Amount</span></p></td>" 'aa amount
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Assigned Percentage</span></p></td>" 'assigned percentage
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>AA Reference</span></p></td>" 'aa reference
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>AA Notes</span></p></td>" 'aa note
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Dimension Code Alpha </span></p></td>" 'trxdimcda - can have either date, alpha, numeric or boolean value
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Dimension Code Numeric</span></p></td>" 'trxdimcdn - can have either date, alpha, numeric or boolean value
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Dimension Code Bool</span></p></td>" 'trxdimcdb - can have either date, alpha, numeric or boolean value
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Dimension Code Date</span></p></td>" 'trxdimcdt - can have either date, alpha, numeric or boolean value
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>SubLedger Distribution</span></p></td>" 'subdist
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>SubLedger Assign</span></p></td>" 'subassng
        End If
        ' A trailing empty cell closes the header row before the table and body end.
        sHTMC = sHTMC & "<td></td></tr></table></body>"

        HtmlToClipBoard(sHTMC)


    End Sub

    ''' <summary>
    ''' Builds the bank transaction template. Only TemplateAllFields changes its columns. When set,
    ''' thirteen transaction-level columns from Option to Gl Batch Number come before the
    ''' distribution columns; otherwise only Account, Debit, Credit and Reference appear. The other
    ''' flags affect only the options line.
    ''' </summary>
    Public Shared Sub GetBankTransactionTemplate()
        Clipboard.Clear()

        Dim sHTMC As String

        sHTMC = "<body lang=EN-US><font size=4><b>Bank Transaction Template </font><font size=1>(BRIBEVEL - <span style='color:orange'>TitaniumGP v" _
                & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() _
                & "</span>)</font></b>"
        sHTMC = sHTMC & "<BR>"
        sHTMC = sHTMC & "<font size=2>Use this template to create Bank Transactions using TitaniumGP</font>"
        sHTMC = sHTMC & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        sHTMC = sHTMC & "<BR><b><span style='color:blue'>Options: " &
                If(TitaniumGP.TemplateAllFields, "Extended", "Regular") _
                & If(TitaniumGP.TemplateUpdate, ", Update", "") _
                & If(TitaniumGP.TemplateMultiDocument, ", MultiDocument", "") _
                & If(TitaniumGP.TemplateAA, ", Analytical Accounting", "") _
                & If(TitaniumGP.TemplateIncludeExchangeRate, ", Exchange Rate", "") _
                & "</span></b>"
        sHTMC = sHTMC & "<BR><BR><table>"

        'header with field definitions
        sHTMC = sHTMC & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' Thirteen hints, one per extended header below. Only the first three carry text; the rest
        ' are blank placeholders that keep the Account hint over the Account column. Option
        ' chooses which code applies: Transaction Type when Option is 1, Receipt Type when Option
        ' is 2.
        If TitaniumGP.TemplateAllFields Then 'we need all the fields
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>1=Enter transaction; 2=Enter receipt </font></p></td>" 'option
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Transaction type (only used when Option=1):   3=Check;   4=Withdrawal;   5=Increase adjustment; 6=Decrease adjustment </font></p></td>" 'tran Type
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Receipt type (only used when Option=2):   1=Check;   2=Cash;   3=Credit card  </font></p></td>" 'receipt type
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1> </font></p></td>" 'date
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1> </font></p></td>" 'checkbook
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1> </font></p></td>" 'currency
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1> </font></p></td>" 'tran Number
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1> </font></p></td>" 'credit card
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1> </font></p></td>" 'paid to
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1> </font></p></td>" 'comment
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1> </font></p></td>" 'tran amount
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1> </font></p></td>" 'GL Post date
            sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1> </font></p></td>" 'GL batch number
        End If
        ' Always written and always over the four distribution headers, whether or not the
        ' extended block precedes them.
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Account Number with or without dashes</font></p></td>" 'Account
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Empty = Zero</font></p></td>" 'debit
        sHTMC = sHTMC & "<td></td>" 'credit
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=1>Up to 30 characters</font></p></td>" 'distribution reference
        ' A fifth hint cell after the four distribution hints. It sits one column past the last
        ' header.
        sHTMC = sHTMC & "<td><p align=Left><span style='color:black'><font size=2></font></p></td>"

        sHTMC = sHTMC & "</tr><tr></tr><tr>"
        ' A red asterisk marks Option, Transaction Type and Checkbook Id as required. Receipt Type
        ' and Transaction Date are bold but carry no asterisk.
        If TitaniumGP.TemplateAllFields Then
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Option</span><span style='color:red'>*</span></b></p></td>" 'option 
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Transaction Type</span><span style='color:red'>*</span></b></p></td>" 'tran Type
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Receipt Type</span></b></p></td>" 'receipt type
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><b><span style='color:black'>Transaction Date</span></b></p></td>" 'date
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Checkbook Id</span><span style='color:red'>*</span></b></p></td>" 'checkbook
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Currency Id</span></p></td>" 'currency
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Transaction Number</span></p></td>" 'tran Number
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Credit Card Name</span></p></td>" 'credit card
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Paid To</span></p></td>" 'paid to
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Description</span></p></td>" 'comment
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Amount</span></p></td>" 'tran amount
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Gl Posting Date</span></p></td>" 'GL Post date
            sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Gl Batch Number</span></p></td>" 'GL Batch Number
        End If
        ' Always written. With TemplateAllFields set, Account is the fourteenth header; otherwise
        ' it is the first.
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Account</span><span style='color:red'>*</span></b></p></td>" 'account
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Debit</span><span style='color:red'>*</span></b></p></td>" 'debits
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Credit</span><span style='color:red'>*</span></b></p></td>" 'credits
        sHTMC = sHTMC & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Reference</span></p></td>" 'distribution reference
        sHTMC = sHTMC & "</tr></table></body>"
        HtmlToClipBoard(sHTMC)

    End Sub


End Class
