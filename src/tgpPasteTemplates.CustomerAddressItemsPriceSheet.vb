' Builds three paste templates (customer addresses, customer items and price sheets) as HTML
' tables and places each on the clipboard, so a user can fill in rows and paste the selected range
' back into the GP window. Every method follows the same path. It clears the clipboard, then
' concatenates a banner with the running assembly's version, an options line read from the shared
' TitaniumGP template flags, a colour legend, a row of per-column hints, a blank row and a row of
' column headers. It then passes the whole string to HtmlToClipBoard. The methods share no state
' with each other beyond those flags, so they can be called in any order.
Partial Friend Class tgpPasteTemplates

    ''' <summary>
    ''' Produces the address template. Its column set depends on TemplateAllFields: 18 header
    ''' columns in Regular mode and 35 in Extended mode.
    ''' </summary>
    Public Shared Sub GetCustomerAddressTemplate()

        ' Cleared first, so that if building the markup fails, the clipboard is left empty rather
        ' than still holding whatever was copied before.
        Clipboard.Clear()

        Dim stringBuilder As String
        ' The banner embeds the executing assembly's four-part version (major.minor.build.revision
        ' from Version.ToString), so a pasted template shows which build produced it. The variable
        ' is a plain String grown by concatenation, not a StringBuilder object.
        stringBuilder = "<body lang=EN-US><font size=4><b>Customer Address Template </font><font size=1>(CSA - <span style='color:orange'>TitaniumGP v" & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString & "</span>)</font></b>"
        stringBuilder = stringBuilder & "<BR>"
        stringBuilder = stringBuilder & "<font size=2>Use this template to create/update Customer Addresses using TitaniumGP</font>"
        stringBuilder = stringBuilder & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' The options text is built from five independent flags. TemplateAllFields picks Extended
        ' or Regular, and each other flag that is True appends its label. With TemplateAllFields
        ' and TemplateUpdate True and the rest False, it reads "Options: Extended, Update".
        stringBuilder = stringBuilder & "<BR><b><span style='color:blue'>Options: " & If(TitaniumGP.TemplateAllFields = True, "Extended", "Regular") & If(TitaniumGP.TemplateUpdate = True, ", Update", "") & If(TitaniumGP.TemplateMultiDocument = True, ", MultiDocument", "") & If(TitaniumGP.TemplateAA = True, ", Analytical Accounting", "") & If(TitaniumGP.TemplateIncludeExchangeRate = True, ", Exchange Rate", "") & "</span></b>"

        stringBuilder = stringBuilder & "<BR><BR><table>"

        ' Legend row: green #D8F6CE marks text, blue #BDD7EE marks numeric and yellow #FFFFCC
        ' marks date. Header cells below reuse these backgrounds, so a column's colour is how the
        ' template tells users its data type.
        stringBuilder = stringBuilder & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"

        ' Hint cells are positional: the Nth hint sits above the Nth header, so adding, removing
        ' or reordering a header needs the same change here. The first 18 hints cover the Regular
        ' headers; hints 19 to 23 line up with Country Code, Site ID, Sales Territory, Ship To
        ' Name and Print Phone Number.
        stringBuilder = stringBuilder & "<td>(s:15)</td>"
        stringBuilder = stringBuilder & "<td>(s:15)</td>"
        stringBuilder = stringBuilder & "<td>(s:15)</td>"
        stringBuilder = stringBuilder & "<td>(s:3)</td>"
        stringBuilder = stringBuilder & "<td>(s:15)</td>"
        stringBuilder = stringBuilder & "<td>(s:15)</td>"
        stringBuilder = stringBuilder & "<td>(s:60)</td>"
        stringBuilder = stringBuilder & "<td>(s:60)</td>"
        stringBuilder = stringBuilder & "<td>(s:60)</td>"
        stringBuilder = stringBuilder & "<td>(s:60)</td>"
        stringBuilder = stringBuilder & "<td>(s:60)</td>"
        stringBuilder = stringBuilder & "<td>(s:35)</td>"
        stringBuilder = stringBuilder & "<td>(s:29)</td>"
        stringBuilder = stringBuilder & "<td>(s:10)</td>"
        stringBuilder = stringBuilder & "<td>(s:21)</td>"
        stringBuilder = stringBuilder & "<td>(s:21)</td>"
        stringBuilder = stringBuilder & "<td>(s:21)</td>"
        stringBuilder = stringBuilder & "<td>(s:21)</td>"
        ' First hint belonging to the Extended columns. It and the next four are written even when
        ' TemplateAllFields is False, in which case they sit over columns that have no header.
        stringBuilder = stringBuilder & "<td>(s:6)</td>"
        stringBuilder = stringBuilder & "<td>(s:10)</td>"
        stringBuilder = stringBuilder & "<td>(s:15)</td>"
        stringBuilder = stringBuilder & "<td>(s:64)</td>"
        ' The only value-list hint in this row. Its codes 0 to 4 apply to the Print Phone Number
        ' column, which is the one blue (numeric) header in this template.
        stringBuilder = stringBuilder & "<td>Print phone number:0=Do not print;1=Phone 1;2=Phone 2;3=Phone 3;4=Fax</td>"
        ' Two empty trailing cells pad the hint row. In Extended mode they sit above User Defined
        ' 1 and User Defined 2, positions 24 and 25.
        stringBuilder = stringBuilder & "<td></td>"
        stringBuilder = stringBuilder & "<td></td>"
        ' Closes the hint row, then writes an empty row that becomes a blank line between hints
        ' and headers. It then opens the header row that all following cells fill.
        stringBuilder = stringBuilder & "</tr><tr></tr><tr>"

        ' Required columns are marked by bold text and a red asterisk; only Customer Number and
        ' Address Id carry it in this template. Every header cell has width 151 and a solid
        ' border, and only the background colour varies.
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Customer Number<span style='color:red'>*</span></b></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Address Id<span style='color:red'>*</span></b></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Salesperson Id</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ups Zone</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Shipping Method</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Schedule</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Contact Person</p></td>"

        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Address One</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Address Two</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Address Three</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Country</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer City</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer State</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Zip</p></td>"

        ' Phone and fax columns close the Regular set. Everything after them is appended only in
        ' Extended mode, so the Regular columns keep the same positions in both modes.
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone One</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone Two</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone Three</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Fax</p></td>"


        ' TemplateAllFields is read here and in the options line. Because both reads use the same
        ' flag, the banner says Extended exactly when these 17 extra columns are present.
        If TitaniumGP.TemplateAllFields = True Then

            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Country Code</p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Site ID</p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Sales Territory</p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ship To Name</p></td>"
            ' The blue background marks Print Phone Number as numeric, matching the 0 to 4 codes
            ' in the hint row above it.
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Print Phone Number</p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 1</p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 2</p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>E-Mail Address</span></p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Web-Site Address</span></p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ftp Address</span></p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Logon</span></p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Password</span></p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Internet Information</span></p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Messenger Address</span></p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Email Bcc Address</span></p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Email Cc Address</span></p></td>"
            stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Email To Address</span></p></td>"
        End If

        ' Closes the header row and the table. The string is complete only after this line, so any
        ' new column must be appended before it.
        stringBuilder = stringBuilder & "</tr></table></body>"

        ' HtmlToClipBoard receives the finished markup and is the only call in this method that
        ' puts content on the clipboard.
        HtmlToClipBoard(stringBuilder)

    End Sub

    ''' <summary>
    ''' Produces the customer items template with a fixed set of 14 columns. It has no
    ''' TemplateAllFields branch, so the option flags change only the banner text.
    ''' </summary>
    Public Shared Sub GetCustomerItemsTemplate()

        Clipboard.Clear()

        Dim stringBuilder As String

        ' Same banner pattern as the address template: a title, the executing assembly's version,
        ' then the options line built from the shared flags.
        stringBuilder = "<body lang=EN-US><font size=4><b>Customer Items Template </font><font size=1>( - <span style='color:orange'>TitaniumGP v" & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString & "</span>)</font></b>"
        stringBuilder = stringBuilder & "<BR>"
        stringBuilder = stringBuilder & "<font size=2>Use this template to create/update Customers using TitaniumGP</font>"
        stringBuilder = stringBuilder & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        stringBuilder = stringBuilder & "<BR><b><span style='color:blue'>Options: " & If(TitaniumGP.TemplateAllFields = True, "Extended", "Regular") & If(TitaniumGP.TemplateUpdate = True, ", Update", "") & If(TitaniumGP.TemplateMultiDocument = True, ", MultiDocument", "") & If(TitaniumGP.TemplateAA = True, ", Analytical Accounting", "") & If(TitaniumGP.TemplateIncludeExchangeRate = True, ", Exchange Rate", "") & "</span></b>"

        stringBuilder = stringBuilder & "<BR><BR><table>"

        stringBuilder = stringBuilder & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"

        ' Writes a row holding one empty cell, adding a spacer between the legend and the hint
        ' cells that follow.
        stringBuilder = stringBuilder + "<tr><td></td></tr>"

        ' Hints line up one-to-one with the 14 headers below. This first one, above Item Number,
        ' is the only hint that describes behaviour: it says an existing Customer/Item number is
        ' updated rather than created.
        stringBuilder = stringBuilder & "<td>If the Customer/Item number exists then it will update (s:30)</td>"
        stringBuilder = stringBuilder & "<td>(s:15)</td>"
        stringBuilder = stringBuilder & "<td>(s:30)</td>"
        stringBuilder = stringBuilder & "<td>(s:50)</td>"
        stringBuilder = stringBuilder & "<td>(s:15)</td>"
        stringBuilder = stringBuilder & "<td>(s:10)</td>"
        stringBuilder = stringBuilder & "<td>(s:20)</td>"
        stringBuilder = stringBuilder & "<td>(s:20)</td>"
        stringBuilder = stringBuilder & "<td>(s:20)</td>"
        stringBuilder = stringBuilder & "<td>(s:20)</td>"
        stringBuilder = stringBuilder & "<td>(s:20)</td>"
        stringBuilder = stringBuilder & "<td>(s:30)</td>"
        ' Two empty hints sit above the two date columns, Substitute Items Effective Start Date
        ' and End Date, which carry no length hint.
        stringBuilder = stringBuilder & "<td></td>"
        stringBuilder = stringBuilder & "<td></td>"
        stringBuilder = stringBuilder & "</tr><tr></tr><tr>"

        ' Item Number and Customer Id are the required columns, marked the same way as in the
        ' address template.
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Item Number <span style='color:red'>*</span></b></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Customer Id <span style='color:red'>*</span></b></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Item</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Item Description</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Item Short Name</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Generic</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 1</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 2</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 3</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 4</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User Defined 5</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Substitute Item Number</p></td>"
        ' Yellow #FFFFCC marks the two substitute-item dates as date columns, per the legend;
        ' every other column in this template is green text.
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Substitute Items Effective Start Date</p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Substitute Items Effective End Date</p></td>"

        stringBuilder = stringBuilder & "</tr></table></body>"

        HtmlToClipBoard(stringBuilder)

    End Sub

    ''' <summary>
    ''' Produces the price sheet template with 12 fixed columns, one spreadsheet row per price. It
    ''' has no required-column markers, and, as in the items template, no column depends on the
    ''' option flags.
    ''' </summary>
    Public Shared Sub GetPriceSheetTemplate()

        Clipboard.Clear()

        Dim stringBuilder As String
        stringBuilder = "<body lang=EN-US><b><font size=4>Extended Price Sheet Template </font><font size=1>(<span style='color:orange'>TitaniumGP v" & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString & "</span>)</font></b>"
        stringBuilder = stringBuilder & "<BR>"
        stringBuilder = stringBuilder & "<font size=2>Use this template to create or Update Pricesheets using TitaniumGP, one line per price</font>"
        stringBuilder = stringBuilder & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        stringBuilder = stringBuilder & "<BR><b><span style='color:blue'>Options: " & If(TitaniumGP.TemplateAllFields = True, "Extended", "Regular") & If(TitaniumGP.TemplateUpdate = True, ", Update", "") & If(TitaniumGP.TemplateMultiDocument = True, ", MultiDocument", "") & If(TitaniumGP.TemplateAA = True, ", Analytical Accounting", "") & If(TitaniumGP.TemplateIncludeExchangeRate = True, ", Exchange Rate", "") & "</span></b>"
        stringBuilder = stringBuilder & "<BR><BR><table>"

        stringBuilder = stringBuilder & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"

        ' Appends an empty left-aligned cell and a row end after the legend, acting as spacing
        ' before the hint row.
        stringBuilder = stringBuilder + "<td><p align=Left></p></td></tr>"

        ' Opens the hint row. Each of the 12 hints has width 151, so it lines up with the header
        ' in the same position.
        stringBuilder = stringBuilder + "<tr>"

        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151>G=Group I=Item</td>"
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151>1=Yes 0=No</td>"
        ' Promotion Type and Apply Promotion To each take a single code, for example P for Percent
        ' of List and 1 for Customer Price Sheet ID. This method only prints the lists and does
        ' not check any pasted value.
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151>N=Net Price P=Percent of List V=Value Off Q=Quantity Free</td>"
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151>1=Customer Price Sheet ID 2=Customer Price Book 3=Base Price Book</td>"
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151>1=Yes 0=No</td>"
        ' These four hints say what an empty cell means: Base U of M falls back to U of M, Start
        ' Qty to 1 and End Qty to 999,999,999,999. By those labels, a row with both quantity cells
        ' blank spans 1 to 999,999,999,999.
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151>Empty = U of M</td>"
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151>Valid UofM for the Item</td>"
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151>Empty = 1</td>"
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151>Empty = 999,999,999,999</td>"
        stringBuilder = stringBuilder + "<td style='text-align: center;font-size: xx-small;' width=151></td>"

        stringBuilder = stringBuilder + "</tr>"

        ' Closes the hint row, inserts a blank row and opens the header row.
        stringBuilder = stringBuilder + "<tr></tr><tr>"

        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Pricesheet</span></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Type</span></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Item No</span></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Active</span></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Promotion Type</span></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Apply Promotion To</span></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Enable Quantity Breaks</span></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Base U of M</span></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>U Of M</span></p></td>"
        ' Start Qty, End Qty and Item Value are the numeric (blue) columns, matching the quantity
        ' defaults hinted above them.
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Start Qty</span></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>End Qty</span></p></td>"
        stringBuilder = stringBuilder & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Item Value</span></p></td>"
        stringBuilder = stringBuilder & "</tr></table></body>"

        ' Same hand-off as the other templates: the finished HTML goes to HtmlToClipBoard, which
        ' is the only step here that fills the clipboard.
        HtmlToClipBoard(stringBuilder)

    End Sub

End Class
