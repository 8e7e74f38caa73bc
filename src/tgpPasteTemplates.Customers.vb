' Builds an HTML customer-maintenance template and puts it on the clipboard. The user pastes it as
' a table, fills in rows, and copies the range with its headers back into the GP window, as the
' embedded instructions say. The single method writes four parts in order: a title and options
' banner, a colour legend row, a row of per-column notes, and the row of column headers. The
' TitaniumGP option flags decide what is written. TemplateAllFields is the only flag that adds
' columns, and it is tested separately in the notes row and the headers row. Those two blocks must
' stay in step so each note sits directly above its header.
Imports System.Runtime.InteropServices.Marshal
Imports System.Globalization
Imports TGPConn2018
Partial Friend Class tgpPasteTemplates

    ''' <summary>
    ''' Takes no arguments and returns nothing; its only output is the clipboard content. Everything
    ''' it writes depends on the shared TitaniumGP template flags as they stand at call time, so
    ''' those options have to be set before this is called.
    ''' </summary>
    Public Shared Sub GetCustomersTemplate()
        ' Empties the clipboard first, so that whatever was copied earlier is not left alongside
        ' or in place of the template built below.
        Clipboard.Clear()
        ' Starts the markup with a title line that includes the running assembly's four-part
        ' version number. The user can then tell which build produced a pasted template.
        Dim msg As String = "<body lang=EN-US><font size=4><b>Customer Maintenance Template " &
                    "</font><font size=1>(GARVANEX - <span style='color:orange'>TitaniumGP v" &
                     Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString & "</span>)</font></b>"

        ' Line break that separates the title from the usage instructions that follow.
        msg = msg & "<BR>"

        ' Two short instruction lines tell the user what to do with the template. The headers have
        ' to be part of the selection that goes back into GP.
        msg = msg & "<font size=2>Use this template to create/update Customers using TitaniumGP</font>"
        msg = msg & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' Builds the options banner from the flags. The base word is "Extended" when
        ' TemplateAllFields is set and "Regular" otherwise. Each other flag that is on adds a ",
        ' Name" suffix. For example, TemplateAllFields and TemplateUpdate on and the rest off
        ' gives "Options: Extended, Update". Of these flags, only TemplateAllFields also changes
        ' the columns below.
        msg = msg & "<BR><b><span style='color:blue'>Options: " & If(TitaniumGP.TemplateAllFields, "Extended", "Regular") & If(TitaniumGP.TemplateUpdate, ", Update", "") &
        If(TitaniumGP.TemplateMultiDocument, ", MultiDocument", "") & If(TitaniumGP.TemplateAA, ", Analytical Accounting", "") &
        If(TitaniumGP.TemplateIncludeExchangeRate, ", Exchange Rate", "") & "</span></b>"
        ' Everything from here until the closing tag goes into one HTML table, so the rows line up
        ' as columns when pasted.
        msg = msg & "<BR><BR><table>"

        ' The legend row shows the three cell colours used later in the header row: green #D8F6CE
        ' for strings, blue #BDD7EE for numbers, yellow #FFFFCC for dates. A header's background
        ' must use the matching colour for the legend to stay accurate.
        msg = msg & "<tr>" &
         "<td style='text-align: center;font-size: xx-small;'>Definition:</td>" &
         "<td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; " &
         "background:#D8F6CE'>" & "String" & "</td>" &
         "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>" & "Numeric" & "</td>" &
         "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>" & "Date" & "</td>" &
         "</tr>"

        ' Empty spacer row that separates the legend from the notes.
        msg = msg & "<tr><td></td></tr>"

        ' Two leading cells carry a general note: a row whose customer number already exists is
        ' treated as an update, not a new record.
        msg = msg &
                     "<td><p align=Left><span style='color:black'>" &
                     "<font size=1>If the Customer number exists then it will update</font></p></td>" &
                     "<td><p align=Left><span style='color:black'>" &
                     "<font size=1></font></p></td>"
        ' Closes the current row, adds an empty row, and opens the row of per-column notes. Each
        ' cell appended from here to the next row break sits above the header cell at the same
        ' position.
        msg = msg & "</tr><tr></tr><tr>"
        ' Notes for the 22 regular columns, in header order. The "(s:n)" annotations sit above
        ' string (green) columns. Longer notes give allowed codes and defaults for numeric flag
        ' columns.
        msg = msg & "<td>(s:15)</td>"
        ' Hold Status and Inactive both take 0 or 1 and default to 0 on a new record. The note
        ' text gives the meaning of each value.
        msg = msg & "<td>Hold status: 0=No hold; 1=Hold Default is zero on new record</td>"
        msg = msg & "<td>Inactive: 0=Active; 1=Inactive Default is zero on new record</td>"
        msg = msg & "<td>(s:64)</td>"
        msg = msg & "<td>Short name; if not passed in, default is CUSTNAME (s:15)</td>"
        msg = msg & "<td>Statement name; if not passed in, default is CUSTNAME (s:64)</td>"
        msg = msg & "<td>(s:15)</td>"
        ' Customer Priority takes 1 to 100, where 1 means none, and defaults to 1 on new records.
        msg = msg & "<td>Customer priority; valid input values 1 (none) to 100 Default is one on new record</td>"
        msg = msg & "<td>(s:15)</td>"
        msg = msg & "<td>(s:60)</td>"
        msg = msg & "<td>(s:60)</td>"
        msg = msg & "<td>(s:60)</td>"
        msg = msg & "<td>(s:60)</td>"
        msg = msg & "<td>(s:35)</td>"
        msg = msg & "<td>(s:29)</td>"
        msg = msg & "<td>(s:10)</td>"
        msg = msg & "<td>(s:6)</td>"
        msg = msg & "<td>(s:60)</td>"
        msg = msg & "<td>(s:21)</td>"
        msg = msg & "<td>(s:21)</td>"
        msg = msg & "<td>(s:21)</td>"
        msg = msg & "<td>(s:21)</td>"

        ' Extended notes, written only when TemplateAllFields is set. This block has 74 cells, one
        ' per extended header appended in the matching block further down. Adding, removing or
        ' reordering a cell here without the same change there shifts every later note onto the
        ' wrong column.
        If TitaniumGP.TemplateAllFields Then
            msg = msg & "<td>(s:3)</td>"
            msg = msg & "<td>(s:15)</td>"
            msg = msg & "<td>(s:15)</td>"
            ' Ship Complete Documents note; it is numeric 0 or 1, matching the blue Ship Complete
            ' Documents header at the same position.
            msg = msg & "<td>Ship complete documents: 0=False; 1=True Default is zero on new record</td>"
            msg = msg & "<td>(s:15)</td>"
            msg = msg & "<td>(s:15)</td>"
            msg = msg & "<td>(s:15)</td>"
            msg = msg & "<td>(s:15)</td>"
            msg = msg & "<td>(s:15)</td>"
            msg = msg & "<td>(s:20)</td>"
            msg = msg & "<td>(s:20)</td>"
            msg = msg & "<td>(s:30)</td>"
            msg = msg & "<td>(s:30)</td>"
            ' Empty note cells, like this one, sit above numeric columns that have no extra text,
            ' here Trade Discount. They still have to be present so that later notes keep their
            ' alignment.
            msg = msg & "<td></td>"
            msg = msg & "<td>(s:20)</td>"
            msg = msg & "<td></td>"
            msg = msg & "<td></td>"
            msg = msg & "<td>(s:10)</td>"
            ' The note above Note Text allows a much longer string (s:8000) than any other column
            ' in the template.
            msg = msg & "<td>(s:8000)</td>"
            ' From here the notes describe type codes and the amount columns that depend on them.
            ' For example, Finance Charge Percent applies only when the finance charge type is 1,
            ' and Finance Charge Dollar only when it is 2.
            msg = msg & "<td>Balance type: 0=Open item; 1=Balance forward Default is zero on new record</td>"
            msg = msg & "<td>Finance charge type: 0=None; 1=Percent; 2=Amount Default is zero for new record</td>"
            msg = msg & "<td>Finance charge percent; used if FNCHATYP=1</td>"
            msg = msg & "<td>Finance charge dollar; used if FNCHATYP=2</td>"
            msg = msg & "<td>Minimum payment type: 0=No minimum; 1=Percent; 2=Amount Default is zero for new record</td>"
            msg = msg & "<td>Minimum payment percent; used if MINPYTYP=1</td>"
            msg = msg & "<td>Minimum payment dollar amount; used if MINPYTYP=2</td>"
            ' Credit limit columns follow the same pattern. Amount, period and period amount apply
            ' only when the credit limit type is 2. The period fields also depend on the credit
            ' limit warning being used in the GP application.
            msg = msg & "<td>Credit limit type: 0=No credit; 1=Unlimited; 2=Amount Default is zero on new record</td>"
            msg = msg & "<td>Credit limit amount; used if CRLMTTYP=2</td>"
            msg = msg & "<td>Credit limit period; used if CRLMTTYP=2 and the credit limit warning is used in Microsoft Dynamics GP application</td>"
            msg = msg & "<td>Credit limit period amount; used if CRLMTTYP=2 and the credit limit warning is used in Microsoft Dynamics GP application</td>"
            msg = msg & "<td>Maximum write-off type: 0=Not allowed; 1=Unlimited; 2=Maximum Default is zero for new record</td>"
            msg = msg & "<td>Maximum write-off amount; used if MXWOFTYP=2</td>"
            ' Revalue Customer is the only flag in this group whose stated default is 1 instead of
            ' 0; the two notes after it also default to 1.
            msg = msg & "<td>Revalue customer: 0=Do not revalue; 1=Revalue Default is one for new record</td>"
            msg = msg & "<td>Post results to: 0=Receivables/Discount Account; 1=Sales offset Default is zero on new records</td>"
            msg = msg & "<td>Order fulfillment shortage: 1=None; 2=Back order remaining; 3=Cancel remaining Default is one on new record</td>"
            msg = msg & "<td>Include in demand planning: 0=Do not include; 1=Include Default is one on new record</td>"
            msg = msg & "<td>(s:15)</td>"
            msg = msg & "<td>(s:20)</td>"
            msg = msg & "<td></td>"
            msg = msg & "<td>(s:30)</td>"
            msg = msg & "<td>(s:20)</td>"
            msg = msg & "<td>User language; default is zero on new record</td>"
            msg = msg & "<td>(s:25)</td>"
            msg = msg & "<td>(s:25)</td>"
            msg = msg & "<td>(s:25)</td>"
            msg = msg & "<td>(s:15)</td>"
            msg = msg & "<td>(s:15)</td>"
            ' Statement Cycle uses codes 1 to 7, with 1 meaning no statement. No default is
            ' stated.
            msg = msg & "<td>Statement Cycle: 1=No Statement; 2=Weekly; 3=Biweekly; 4=Semimonthly; 5=Monthly; 6=Bimonthly; 7=Quarterly</td>"
            msg = msg & "<td>Maintain history—calendar year: 0=Do not maintain history; 1=Maintain history Default is 1 on new record</td>"
            msg = msg & "<td>Maintain history—fiscal year: 0=Do not maintain history; 1=Maintain history Default is 1 on new record</td>"
            msg = msg & "<td>Maintain history—transaction: 0=Do not maintain history; 1=Maintain history Default is 1 on new record</td>"
            msg = msg & "<td>Maintain history—distribution: 0=Do not maintain history; 1=Maintain history Default is 1 on new record</td>"
            msg = msg & "<td>Send e-mail statements: 0=Do not sent statements; 1=Send statements Default is zero on new record</td>"
            ' The three email recipient columns accept several addresses separated by semicolons,
            ' up to 80 characters each.
            msg = msg & "<td>To email recipient; separate each recipient with a semicolon (s:80)</td>"
            msg = msg & "<td>Carbon copy email recipient; separate each recipient with a semicolon (s:80)</td>"
            msg = msg & "<td>Blind carbon copy email recipient; separate each recipient with a semicolon (s:80)</td>"
            msg = msg & "<td>(s:15)</td>"
            ' Cash Account From chooses where the cash account comes from. The following Cash
            ' Account column applies only when that flag is 1 (Customer).
            msg = msg & "<td>Cash account from: 0=Checkbook; 1=Customer Default is zero on new record</td>"
            msg = msg & "<td>Cash account; only valid if DEFCACTY=1 (s:75)</td>"
            ' Account number columns; each allows up to 75 characters.
            msg = msg & "<td>(s:75)</td>"
            msg = msg & "<td>(s:75)</td>"
            msg = msg & "<td>(s:75)</td>"
            msg = msg & "<td>(s:75)</td>"
            msg = msg & "<td>(s:75)</td>"
            msg = msg & "<td>(s:75)</td>"
            msg = msg & "<td>(s:75)</td>"
            msg = msg & "<td>(s:75)</td>"
            msg = msg & "<td>(s:75)</td>"
            msg = msg & "<td>(s:75)</td>"
            msg = msg & "<td>(s:30)</td>"
            msg = msg & "<td></td>"
            msg = msg & "<td>(s:30)</td>"
            ' The last two extended notes describe control flags. One makes the customer class
            ' setting fill in values that were not passed. The other allows a primary address code
            ' to be created on the fly.
            msg = msg & "<td>Flag to have class setting roll down to elements not passed in; uses the CUSTCLAS class to roll down</td>"
            msg = msg & "<td>Flag to allow a primary address code to be created on the fly: 0=Do not create address code; 1=Create address code</td>"
        End If

        ' Closes the notes row, adds an empty spacer row, and opens the header row. The header
        ' row's cell count and order must match the notes row above.
        msg = msg & "</tr><tr></tr><tr>"

        ' Regular headers, always written, 22 cells in the same order as the regular notes. Every
        ' header cell uses width 151 so the pasted columns come out evenly sized. Customer Number
        ' is bold with a red asterisk marking it as the required key column.
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Customer Number <span style='color:red'>*</span></b></p></td>"
        ' Hold Status uses the blue numeric background, matching its 0/1 note.
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Hold Status</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Inactive</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Name</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Short Name</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Statement Name</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Class Id</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Customer Priority</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Primary Address Id</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Contact Person</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Address One</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Address Two</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Address Three</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>City</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>State</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Zip Code</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Country Code</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Country</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone One</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone Two</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone Three</p></td>"
        msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Fax</p></td>"

        ' Extended headers, written only under the same TemplateAllFields test as the extended
        ' notes, 74 cells in the same order. Each background colour follows the legend for that
        ' column's data type.
        If TitaniumGP.TemplateAllFields Then
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ups Zone</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Shipping Method</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Schedule Id</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Ship Complete Documents</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Primary Ship To Address Code</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Primary Bill To Address Code</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Statement To Address Code</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Salesperson Id</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Sales Territory</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User-Defined One</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User-Defined Two</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment One</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment Two</p></td>"
            ' Trade Discount, Discount Grace Period and Due Date Grace Period are numeric headers
            ' that sit below the empty note cells in the notes row.
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Trade Discount</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Payment Terms Id</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Discount Grace Period</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Due Date Grace Period</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Price Level</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Note Text</p></td>"
            ' The type-code and amount headers from Balance Type to Include In Demand Planning are
            ' all numeric. They pair one-for-one with the type/amount notes above.
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Balance Type</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Finance Charge Type</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Finance Charge Percent</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Finance Charge Dollar</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Payment Type</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Payment Percent</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Payment Dollar Amount</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Limit Type</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Limit Amount</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Limit Period</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Limit Period Amount</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maximum Write-Off Type</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maximum Write-Off Amount</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Revalue Customer</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Post Results To</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Order Fulfillment Shortage</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Include In Demand Planning</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Credit Card Id</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Credit Card Number</p></td>"
            ' Credit Card Expiration Date is the only header with the yellow date background, so
            ' it is the only date column in the template.
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Credit Card Expiration Date</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Bank Name</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Bank Branch</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>User Language</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Exempt One</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Exempt Two</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Registration Number</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Currency Id</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Rate Type Id</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Statement Cycle</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Calendar Year</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Fiscal Year</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Transaction</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Distribution</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Send E-Mail Statements</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>To Email Recipient</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Carbon Copy Email Recipient</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Blind Carbon Copy Email Recipient</p></td>"
            ' Checkbook Id is followed by Cash Account From and Cash Account, in the order their
            ' dependency notes describe.
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Checkbook Id</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Cash Account From</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Cash Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Accounts Receivable Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Sales Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Cost Of Sales Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Inventory Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Terms Discount Taken Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Terms Discount Available Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Finance Charges Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Write-Offs Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Sales Order Returns Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Overpayment Write-Offs Account</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Front Office Integration Id</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Integration Source</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Integration Id</p></td>"
            ' The two closing flag headers repeat their notes almost word for word and are
            ' numeric. Extended columns appended after them need matching note cells at the end of
            ' the extended notes block.
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Flag To Have Class Setting Roll Down To Elements Not Passed In</p></td>"
            msg = msg & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Flag To Allow A Primary Address Code To Be Created On The Fly</p></td>"

        End If
        ' Closes the header row, the table and the body. The finished string is built entirely in
        ' memory before anything is written.
        msg = msg & "</tr></table></body>"
        ' Hands the complete markup to HtmlToClipBoard, which puts it on the clipboard. This is
        ' the method's only output.
        HtmlToClipBoard(msg)
    End Sub


End Class
