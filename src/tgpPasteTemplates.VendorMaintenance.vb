' Builds an HTML page describing the vendor import layout and hands it to HtmlToClipBoard. The
' user pastes that page into a spreadsheet, fills rows under the headers, and pastes the range
' back into the GP window. The one shared method reads the template option flags
' (TemplateAllFields, TemplateUpdate and the others) and DynamicsGPVersion. It writes a title with
' the running assembly's version, an options line, and a table with a type legend row, a
' per-column hint row and a header row. TemplateAllFields decides whether extended hints and
' extended headers are appended, so those two rows grow together. The whole page is built as one
' string before anything is copied.
Imports System.Windows.Forms

Partial Class tgpPasteTemplates

    ''' <summary>
    ''' Takes no arguments and returns nothing; its only output goes through the clipboard. Every
    ''' variation in the page comes from the shared option flags and DynamicsGPVersion read while
    ''' building, so two calls with the same settings produce the same markup.
    ''' </summary>
    Public Shared Sub GetVendorMaintenanceTemplate()
        ' Emptying the clipboard first means the previous content is gone even if a later step
        ' fails. Windows Forms clipboard calls need a single-threaded apartment thread, so this
        ' method must run on an STA thread such as the usual UI thread.
        Clipboard.Clear()
        ' The title embeds the executing assembly's version as given by Version.ToString, with all
        ' its defined parts, so a pasted template shows which build produced it. The bold tag
        ' opened here is closed after the small font span at the end of this expression.
        Dim strRichText = "<body lang=EN-US><font size=4><b>Vendor Maintenance Template " & _
            "</font><font size=1>(CPV - " & _
            "<span style='color:orange'>TitaniumGP v" & _
            System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() & _
            "</span>)</font></b>"

        ' The break ends the title line so the two instruction lines below start on their own
        ' lines.
        strRichText = strRichText & "<BR>"
        strRichText = strRichText & "<font size=2>Use this template to create/update Vendors using TitaniumGP</font>"
        ' The instructions tell the user to copy the header row together with their filled rows,
        ' so the header text and column order below are part of what gets pasted back.
        strRichText = strRichText & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"

        ' Lists the active options in a fixed order: Extended or Regular first, then a
        ' comma-prefixed name for each other flag that is set. Example: TemplateAllFields True,
        ' TemplateUpdate True and the rest False gives "Options: Extended, Update". IIf evaluates
        ' both branches, which costs nothing here because every branch is a string literal.
        Dim strOptions = "<BR><b><span style='color:blue'>Options: " & _
            IIf(TemplateAllFields, "Extended", "Regular") & _
            IIf(TemplateUpdate = True, ", Update", "") & _
            IIf(TemplateMultiDocument, ", MultiDocument", "") & _
            IIf(TemplateAA, ", Analytical Accounting", "") & _
            IIf(TemplateIncludeExchangeRate, ", Exchange Rate", "") & _
            "</span></b>"
        ' The options line is appended after the instructions and before the spacing breaks, so it
        ' appears directly under the two help lines.
        strRichText = strRichText + strOptions


        strRichText = strRichText & "<BR><BR>"


        ' The table holds a type legend, a hint row, an empty spacer row and the header row. No
        ' data rows are written; the user adds them below the headers in the spreadsheet.
        strRichText = strRichText & "<table>"

        'Definitions Header
        strRichText = strRichText & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td>"
        ' Each legend colour is the same hex used on header cells: #D8F6CE marks text columns,
        ' #BDD7EE numeric ones and #FFFFCC dates, although no header here uses the date colour. A
        ' new column should reuse one of these colours so the legend still explains it.
        strRichText = strRichText & "<td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>" & "String" & "</td>"
        strRichText = strRichText & "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>" & "Numeric" & "</td>"
        strRichText = strRichText & "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>" & "Date" & "</td></tr>"

        'Definitions
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>If the Vendor number exists then it will update</font></p></td>"
        ' The length limits are display text only; nothing in this method checks pasted values
        ' against them.
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 60 Chars</font></p></td>"
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 15 Chars</font></p></td>"
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 64 characters</font></p></td>"
        ' Hold and Vendor Status take the integer codes shown, which matches their blue Numeric
        ' header colour.
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>0=Not on hold; 1=Hold</font></p></td>"
        ' The listed Status codes begin at 1, whereas the Hold codes begin at 0.
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>1=Active; 2=Inactive; 3=Temporary</font></p></td>"
        ' Three empty cells hold the places of Vendor Class Id, Primary Vendor Address Id and
        ' Vendor Contact, which have no hint. Dropping one would shift every later hint one column
        ' to the left.
        strRichText = strRichText & "<td></td><td></td><td></td>"
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 60 chars</font></p></td>"
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 60 chars</font></p></td>"
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 60 chars</font></p></td>"
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 35 chars</font></p></td>"
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 29 chars</font></p></td>"
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 10 chars</font></p></td>"
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 6 chars</font></p></td>"
        strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max length 60 chars</font></p></td>"

        ' Must test the same flag as the extended header block below, or the hint row and the
        ' header row would disagree in length.
        If TemplateAllFields = True Then
            ' The 17 empty cells cover the 4 phone and fax headers plus the 13 extended headers
            ' from Tax Schedule Id to Payment Terms Id. This places the next hint above Discount
            ' Grace Period.
            strRichText = strRichText & "<td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td>"
            ' Both Max Value 99 hints belong to the two grace-period columns, Discount Grace
            ' Period and then Due Date Grace Period.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max Value 99</font></p></td>"
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Max Value 99</font></p></td>"
            ' Eight empty cells skip Payment Priority through User-Defined 2, which brings the
            ' next hint above Tax 1099 Type.
            strRichText = strRichText & "<td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td>"
            ' Code 5 is listed only when the DynamicsGPVersion string contains "18.3"; otherwise
            ' the list of codes stops at 4.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>1=Not a 1099 vendor 2=Dividend 3=Interest 4=Miscellaneous" & IIf(DynamicsGPVersion.Contains("18.3"), " 5=NonEmployee Compensation", "") & "</font></p></td>"
            ' This single empty cell and the next two stand for Tax 1099 Box Number, User Language
            ' and Minimum Payment Dollar Amount, so each coded hint stays above its own type
            ' column.
            strRichText = strRichText & "<td></td>"
            ' The Free On Board codes 1 to 3 sit above that column.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>1=None 2=Origin 3=Destination</font></p></td>"
            strRichText = strRichText & "<td></td>"
            ' Type columns use 0 for "none". The amount or percent column that follows carries a
            ' hint pointing back to its type.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>0=No minimum 1=Percent 2=Amount</font></p></td>"
            strRichText = strRichText & "<td></td>"
            ' MINPYTYP in this text refers to the Minimum Payment Type column two cells to the
            ' left; the hint ties this percent to the value 1 in that column.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Minimum payment percent; used if MINPYTYP=1</font></p></td>"
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>0=No maximum 1=Amount</font></p></td>"
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Maximum invoice dollar amount; used if Max Invoice Type =1</font></p></td>"
            ' Credit Limit Type has codes 0 to 2. The Credit Limit Dollar Amount column after it
            ' gets only an empty cell, marked by the trailing note.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>0=No credit 1=Unlimited 2=Amount</font></p></td>"
            strRichText = strRichText & "<td></td>" 'Credit Limit
            ' Write-Off Type and Maximum Write-Off Amount pair up like the minimum-payment
            ' columns, and the amount hint applies when the type is 2.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>0=Not allowed 1=Unlimited 2=Maximum</font></p></td>"
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Maximum write-off amount; used if WRITEOFF=2</font></p></td>"
            ' Revalue Vendor and Post Results To are two-way choices shown above their own Numeric
            ' headers.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>0=Do not revalue 1=Revalue</font></p></td>"
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>0=Payable/Discount account 1=Purchasing offset account</font></p></td>"
            ' Four identical hints sit above the calendar-year, fiscal-year, transaction and
            ' distribution history columns, in that order.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Maintain history 0=Do not maintain; 1=Maintain</font></p></td>"
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Maintain history 0=Do not maintain; 1=Maintain</font></p></td>"
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Maintain history 0=Do not maintain; 1=Maintain</font></p></td>"
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Maintain history 0=Do not maintain; 1=Maintain</font></p></td>"
            ' The next hint says Cash Account is valid only when this column is 1.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>0=Checkbook 1=Vendor</font></p></td>"
            ' This is the last hint cell. With it the extended hint row reaches 65 cells and ends
            ' above Cash Account, so the 14 headers after that column have no hint.
            strRichText = strRichText & "<td><p align=Left><span style='color:black'><font size=1>Cash account; only valid if Cash Account from 1=Vendor</font></p></td>"

        End If


        ' Closes the hint row, inserts an empty row as spacing and opens the header row.
        strRichText = strRichText & "</tr><tr></tr><tr>"
        'Field's Name
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Vendor Id</span><span style='color:red'>*</span></b></b></p></td>"
        ' Every header cell has width 151 and a background colour taken from the legend, so
        ' changing a column's type means changing its colour here. Regular mode emits 21 headers,
        ' from Vendor Id through Fax Number.
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Name</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Short Name</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Check Name</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Hold</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Vendor Status</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Class Id</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Primary Vendor Address Id</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Contact</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address 1</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address 2</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address 3</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>City</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>State</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Zip Code</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Country Code</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Country</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone 1</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone 2</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone 3</span></b></p></td>"
        strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Fax Number</span></b></p></td>"

        ' Appends 58 extended headers, giving 79 columns in total. Their order must match the hint
        ' cells added under the same flag above.
        If TemplateAllFields = True Then
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Schedule Id</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Shipping Method</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ups Zone</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Purchase Address Id</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Remit To Address Id</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Ship From Address Id</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Account Number</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment 1</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment 2</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Note Text</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Currency Id</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Rate Type Id</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Payment Terms Id</span></b></p></td>"
            ' The grace periods are coloured Numeric and receive the two Max Value 99 hints.
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Discount Grace Period</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Due Date Grace Period</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Payment Priority</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Order</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Trade Discount</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Id Number</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Registration Number</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Checkbook Id</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User-Defined 1</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User-Defined 2</span></b></p></td>"
            ' From here to Use Cash Account From, the Numeric columns take the integer codes or
            ' amounts listed in the hint row.
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Tax 1099 Type</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Tax 1099 Box Number</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Free On Board</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>User Language</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Payment Type</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Payment Dollar Amount</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Payment Percent</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maximum Invoice Amount Type</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maximum Invoice Dollar Amount</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Limit Type</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Limit Dollar Amount</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Write-Off Type</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maximum Write-Off Amount</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Revalue Vendor</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Post Results To</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Calendar Year</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Fiscal Year</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Transaction</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Distribution</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Use Cash Account From</span></b></p></td>"
            ' Cash Account pairs with Use Cash Account From just before it, as its hint says.
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Cash Account</span></b></p></td>"
            ' The hint row has already ended at this point, so the account columns from here to
            ' Create Address have nothing written above them.
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Accounts Payable Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Terms Discount Available Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Terms Discount Taken Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Finance Charges Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchases Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Trade Discount Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Miscellaneous Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Freight Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Write-Off Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Accrued Purchases Account</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Price Variance Account</span></b></p></td>"
            ' Use Vendor Class and Create Address are Numeric flags without hints.
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Use Vendor Class</span></b></p></td>"
            strRichText = strRichText & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Create Address</span></b></p></td>"

        End If


        ' Closes the header row, the table and the body, completing the page string.
        strRichText = strRichText & "</tr></table></body>"

        ' The finished page is passed as one HTML string. Because the clipboard was emptied at the
        ' start, it holds nothing from before this call.
        HtmlToClipBoard(strRichText)


    End Sub

End Class
