Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Tools.Excel

Partial Friend Class tgpPasteTemplates


    ''' <summary>
    ''' Builds the whole purchase order template as one HTML string and passes it to
    ''' HtmlToClipBoard. It takes no arguments. The columns depend only on the shared flags
    ''' TemplateUpdate, TemplateMultiDocument and TemplateAllFields as they stand when this runs, so
    ''' those options must be set before the call.
    ''' </summary>
    Public Shared Sub GetPurchaseOrderTemplate()
        ' The clipboard is emptied before any HTML is built, so its earlier content is gone even
        ' if building or copying fails afterwards. Windows Forms clipboard calls need the calling
        ' thread to be in single-threaded apartment mode and throw otherwise.
        Clipboard.Clear()

        ' Holds the whole HTML fragment. Each later statement appends to it, so the order of the
        ' appends is the left-to-right order of cells in each row and the top-to-bottom order of
        ' the rows.
        Dim htmlText As String

        ' The version is read from the assembly that contains this code and printed in its
        ' four-part form. This lets a filled-in template show which build produced it.
        htmlText = "<body lang=EN-US><font size=4><b>" & sWNPurchaseOrderEntry & " </font><font size=1>(CII - <span style='color:orange'>TitaniumGP v" & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString & "</span>)</font></b>"
        ' Ends the title line. The bold tag opened before the title closes only after the version
        ' span, so the version text is bold as well.
        htmlText &= "<BR>"
        ' The instruction text sits outside the table. When the user selects from the header row
        ' down, none of these lines is in the selected range.
        htmlText &= "<font size=2>Use this template to create or uppdate Purchase Orders using TitaniumGP</font>"
        ' Users are told to copy the header row together with the data, so the header row built
        ' below goes along with the rows they paste.
        htmlText &= "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' These three breaks leave blank lines between the instructions and the options summary.
        ' They are plain markup and add no table row or cell.
        htmlText &= "<BR>"
        htmlText &= "<BR>"
        ' The options line that follows also names TemplateAA and TemplateIncludeExchangeRate.
        ' Neither flag is tested anywhere else in this method, so they change that text and no
        ' column.
        htmlText &= "<BR>"
        ' Builds the options summary from the flags, always in this order. For example,
        ' TemplateAllFields = False, TemplateUpdate = True, TemplateMultiDocument = True and the
        ' other two False gives "Options: Regular, Update, MultiDocument". "Regular" or "Extended"
        ' always appears, and each other flag adds a comma-led label only when it is set.
        htmlText &= "<b><span style='color:blue'>Options: " & If(TemplateAllFields, "Extended", "Regular") & If(TemplateUpdate, ", Update", "") & If(TemplateMultiDocument, ", MultiDocument", "") & If(TemplateAA, ", Analytical Accounting", "") & If(TemplateIncludeExchangeRate, ", Exchange Rate", "") & "</span></b>"
        ' Everything below is one table, so cells line up by position only. The hint row and the
        ' header row must add their cells in the same order of blocks: Action, multi-document
        ' header fields, first extended block, fixed line fields, second extended block. A cell
        ' added to or dropped from one row but not the other moves every later hint under the
        ' wrong header.
        htmlText &= "<BR><BR><table>"
        ' Legend row: #D8F6CE marks string columns, #BDD7EE numeric and #FFFFCC date. Changing one
        ' of these colours here does not change the header cells, which repeat the same values in
        ' their own styles.
        htmlText &= "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' Hint row: one cell per column, placed directly above the header cell it describes.
        htmlText &= "<tr>"
        ' Action is the only column tied to the Update option, and it comes first in both rows.
        ' Turning Update on therefore moves every other column one place to the right.
        If TemplateUpdate Then
            ' The Action hint lists UpdateHeader, UpdateLine, VoidDoc and DeleteDoc. It is wrapped
            ' in a left-aligned paragraph with its own font size, unlike the centred xx-small
            ' style of every other hint. When Update is set it is column 1 of the hint row,
            ' directly above the Action header.
            htmlText &= "<td><p align=Left><span style='color:black'><font size=1>Action to perform, UpdateHeader, UpdateLine, VoidDoc, DeleteDoc</font></p></td>"
        End If
        ' This block adds 29 hint cells, matching the 29 header cells added under the same flag in
        ' the header row.
        If TemplateMultiDocument Then
            ' Position 1 of the 29-cell multi-document block, over PO Type. Its codes 1 to 4 are
            ' why PO Type has the numeric colour. Hint cells carry no border or background, so
            ' only the header row shows the legend colours.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>1=Standard (items shipped to business); 2=Drop ship (items shipped direct to customer) 3=Blanket 4=Drop Ship Blanket</td>"
            ' Position 2, over PO Number. With Update also set, this is column 3 of the table:
            ' Action, then PO Type, then PO Number.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:17)</td>"
            ' Position 3, over Vendor ID. Vendor ID is the second required column in this block,
            ' after PO Number.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 4, over Vendor Name. The same (s:64) note appears over ShipTo Company Name
            ' and Purchase Company Name in the extended block.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:64)</td>"
            ' Position 5, over Customer Id. From the next cell on, the header row holds six date
            ' columns in a row.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 6, over Document Date. Document Date is the only one of the six date
            ' columns here whose hint has text. The five after it get empty cells.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Document date; date of the purchase order</td>"
            ' Empty hint cells are placeholders. These five sit over Requisition Date through
            ' Contract Expiration Date, and removing one shifts every hint after it one column to
            ' the left.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 8, an empty cell over Required Date.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 9, an empty cell over Promise Date.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 10, an empty cell over Promise Ship Date.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 11, the last date placeholder, over Contract Expiration Date. Adding a date
            ' header in this range needs one more empty cell here as well.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"

            ' Position 12, over Buyer ID. Six described cells and five placeholders come before
            ' it, and 6 + 5 + 1 = 12 matches Buyer ID's place in the header block.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 13, over Currency Id.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 14, over Rate Type Id.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 15, over Allow Sales Commitments. The header is coloured numeric because
            ' the expected value is the code 1 described here.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Allow sales commitments: 1=Allow PO to be committed to SOP line items</td>"
            ' Four placeholders for the trade discount, freight, miscellaneous and tax amounts.
            ' The (s:15) cell after them sits over Vendor Address ID, the first column of the next
            ' header group.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 17, over Freight Amount. Position 16, the first of the four amount
            ' placeholders, is over Trade Discount Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 18, over Miscellaneous Charge Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 19, over Tax Amount, the last numeric column of the multi-document block.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 20, over Vendor Address ID. The blank source line before that header adds
            ' no cell, so the count runs on without a gap.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"

            ' These nine hints sit over Bill To Address Id through Comment Id, in that order. This
            ' brings the multi-document hint block to 11 + 9 + 9 = 29 cells, the same as its
            ' header block.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 22, over ShipTo Address Id. The cell just before it, position 21, is over
            ' Bill To Address Id.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 23, over Shipping Method.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 24, over Contract Number.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 25, over Payment Terms. It is the first hint in this block with a different
            ' number in the (s:) note after the run of (s:15) cells.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:20)</td>"
            ' Position 26, over Vendor Tax Registration Number.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:25)</td>"
            ' Position 27, over Confirm By.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:20)</td>"
            ' Position 28, over Tax Schedule Id.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 29 and the last multi-document hint, over Comment Id. The first extended
            ' hint, or the ORD hint when extended fields are off, follows directly.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"

        End If


        ' The first extended hint block has 68 cells, the same count as the first extended header
        ' block. That header block holds the ship-to group (15), the purchase address group (14),
        ' then discounts, comments, taxes, exchange-rate fields and status (36), and Comment Text,
        ' Control Blanket By and Notes (3).
        If TemplateAllFields Then
            ' Position 1 of the first extended block, over ShipTo Company Name. With Update and
            ' MultiDocument both set it is column 31 (1 + 29 + 1). With neither set it is column
            ' 1.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:64)</td>"
            ' Position 2, over ShipTo Contact Person.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 3, over ShipTo Address 1. The (s:30) note repeats for the three address
            ' lines and the city.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 4, over ShipTo Address 2.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 5, over ShipTo Address 3.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 6, over ShipTo City.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 7, over ShipTo State.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:29)</td>"
            ' Position 8, over ShipTo Zip Code.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:10)</td>"
            ' Position 9, over ShipTo Country Code.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:6)</td>"
            ' Position 10, over ShipTo Country.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:20)</td>"
            ' Positions 11 to 14 are the four (s:21) cells over ShipTo Phone 1, Phone 2, Phone 3
            ' and Fax. This one is Phone 1.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Position 12, over ShipTo Phone 2.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Position 13, over ShipTo Phone 3.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Position 14, over ShipTo Fax. The print phone hint at position 15 completes the
            ' 15-cell ship-to group.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Sits over Print Phone Number, the last ship-to column. The purchase address hints
            ' that follow repeat the ship-to pattern, except that they have no print phone entry.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Print phone number: 0=Do not print; 1=Phone 1; 2=Phone 2; 3=Phone 3; 4=Fax</td>"
            ' Position 16, over Purchase Company Name. The purchase group runs from here to
            ' position 29, 14 cells.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:64)</td>"
            ' Position 17, over Purchase Contact.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 18, over Purchase Address 1.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 19, over Purchase Address 2.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 20, over Purchase Address 3.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 21, over Purchase City.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 22, over Purchase State.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:29)</td>"
            ' Position 23, over Purchase Zip Code.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:10)</td>"
            ' Position 24, over Purchase Country Code.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:6)</td>"
            ' Position 25, over Purchase Country.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:20)</td>"
            ' Position 26, over Purchase Phone 1.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Position 27, over Purchase Phone 2.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Position 28, over Purchase Phone 3.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Position 29, over Purchase Fax. With no print phone entry here, the next cell is
            ' already the first discount placeholder.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Five placeholders for Discount Percent, Discount Dollar, Discount Available, Due
            ' Date and Discount Date. The four (s:50) hints that follow sit over Comment Part 1 to
            ' 4.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 31, over Discount Dollar Amount. Position 30, the first of these five
            ' placeholders, is over Discount Percent Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 32, over Discount Available Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 33, over Due Date.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 34, over Discount Date. Positions 35 to 38 are the comment parts.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 35, over Comment Part 1. The Comment Text hint at position 66 refers to
            ' these four columns by the names COMMENT_1 to COMMENT_4.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:50)</td>"
            ' Position 36, over Comment Part 2.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:50)</td>"
            ' Position 37, over Comment Part 3.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:50)</td>"
            ' Position 38, over Comment Part 4.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:50)</td>"
            ' Position 39, over Hold. The header is numeric because the value is 0 or 1.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>0=Not on hold; 1=On hold</td>"
            ' Position 40, over Purchase Freight Taxable, which takes codes 1 to 3.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Purchase freight taxable: 1=Taxable; 2=Nontaxable; 3=Based on vendor</td>"
            ' Position 41, over Purchase Miscellaneous Taxable, with the same three codes as
            ' freight.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Purchase miscellaneous taxable: 1=Taxable; 2=Nontaxable; 3=Based on vendor</td>"
            ' Position 42, over Freight Tax Schedule Id.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 43, over Miscellaneous Tax Schedule Id. The ten placeholders that follow
            ' cover positions 44 to 53.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Ten placeholders covering the tax and back-out amounts, Using Header Level Taxes,
            ' Exchange Rate, Expiration Date and Exchange Date.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 45, over Miscellaneous Tax Amount. Position 44, the first placeholder, is
            ' over Freight Tax Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 46, over Back Tax Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 47, over Back Out Freight Tax Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 48, over Back Out Miscellaneous Tax Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 49, over Back Out Trade Discount Tax Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 50, over Using Header Level Taxes.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 51, over Exchange Rate.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 52, over Expiration Date.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 53, over Exchange Date, the last of the ten placeholders.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 54, over Exchange Id Description.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Position 55, over Exchange Rate Source.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:50)</td>"
            ' Position 56, over Rate Expiration. Code 8 here is the value that the next hint, Days
            ' To Increment, depends on.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Rate expiration: 0=None 1=Daily; 2=Weekly; 3=Biweekly; 4=Semimonthly; 5=Monthly; 6=Quarterly; 7=Annually; 8=Miscellaneous; 9=None;</td>"
            ' Position 57, over Days To Increment. Its hint names RATEEXPR=8, meaning the Rate
            ' Expiration column just to its left holds 8 (Miscellaneous).
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Days to increment—used only when RATEEXPR=8</td>"
            ' Position 58, an empty cell over Rate Variance.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 59, over Transaction Date Default, with codes 0 to 2.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Transaction date default: 0=Exact date; 1=Next date; 2=Previous date</td>"
            ' Position 60, over Rate Calculation Method, with codes 0 and 1.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Rate calculation method: 0=Method; 1=Divide</td>"
            ' Position 61, an empty cell over Previous Days Limits.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 62, over Date Limits, with codes 0 and 1.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Date limits: 0=Unlimited; 1=Limited</td>"
            ' Position 63, an empty cell over Time1.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Position 64, over User ID.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Position 65, over PO Status. The line-level PO Line Status hint lists the same six
            ' codes.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>PO status: 1=New; 2=Released; 3=Change order; 4=Received; 5=Closed; 6=Cancelled</td>"
            ' Position 66, over Comment Text. It refers to the four Comment Part columns at
            ' positions 35 to 38.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Comment text; use only if not utilizing COMMENT_1 through COMMENT_4 (s:500)</td>"
            ' Position 67, over Control Blanket By, with codes 0 and 1.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Control Blanket By: 0=Quantity 1=Value</td>"
            ' Position 68 and the last cell of the first extended block, over Notes. 15 + 14 + 5 +
            ' 4 + 5 + 10 + 15 = 68 cells in all.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:8000)</td>"
        End If
        ' The fixed line block is present whatever the options are. It has 25 hint cells, matching
        ' the 25 header cells from ORD to Site Tax Schedule.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Sequence number used to track each item; must be unique per PO line.</td>"
        ' Fixed line position 2, over Item Number. With all three flags set, ORD is column 99 (1 +
        ' 29 + 68 + 1), and this cell is column 100.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:10)</td>"
        ' Fixed line position 3, over Item Description.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
        ' Fixed line position 4, over Vendor Item Number.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:100)</td>"
        ' Fixed line position 5, over Vendor Item Description.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
        ' Fixed line position 6, over Site ID.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:100)</td>"
        ' Fixed line position 7, over Unit Of Measure. The seven placeholders that follow start at
        ' position 8.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:8)</td>"
        ' Seven placeholders for Quantity, Unit Cost, Quantity Canceled and the four line dates.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' Position 9, over Unit Cost. Position 8, the first of these placeholders, is over
        ' Quantity.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' Position 10, over Quantity Canceled.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' Position 11, over Line Required Date, the first of four date columns.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' Position 12, over Line Release By Date.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' Position 13, over Line Promised Date.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' Position 14, over Line Promised Ship Date.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' Position 15, over Non Inven. The 0/1 code is why that header is numeric.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>0=Inventory item; 1=Non-inventory item</td>"
        ' Position 16, over Inventory Account.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:75)</td>"
        ' Position 17, over Free on Board, with codes 1 to 3.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>FOB Terms of sale that identify the point at which ownership of goods passes to the buyer: 1=None; 2=Origin; 3=Destination</td>"
        ' Five hints over Requested By, Landed Cost Group, Line Comment Id, Line Shipping Method
        ' and Address Code.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:20)</td>"
        ' Position 19, over Landed Cost Group. Position 18 is over Requested By.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
        ' Position 20, over Line Comment Id.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
        ' Position 21, over Line Shipping Method.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
        ' Position 22, over Address Code.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
        ' Position 23, over Inventory Item Taxable Option. Its code 1, Taxable, is the value that
        ' the next hint's condition depends on.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Purchase inventory item taxable: 1=Taxable; 2=Nontaxable; 3=Base on vendor</td>"
        ' Position 24, over Item Tax Schedule. It is to stay blank unless the column just to its
        ' left holds 1.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Purchase item tax schedule—blank unless Purchase_IV_Item_Taxable=1 (s:15)</td>"
        ' Position 25, over Site Tax Schedule. This is the last hint cell whenever extended fields
        ' are off.
        htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"

        ' Extended line-level hints come after the fixed line hints. This mirrors the header row,
        ' where the second extended block follows Site Tax Schedule. The header side of this block
        ' has 36 cells, and any edit here has to be counted against that.
        If TemplateAllFields Then

            ' Four line comment parts, then five placeholders for Based On Invoice Total, Line Tax
            ' Amount, Line Back Tax Amount, Planned Supplier and Back Out Trade Discount Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:50)</td>"
            ' Second-block position 2, over Line Comment Part 2. With all flags set, this block
            ' spans columns 124 to 159.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:50)</td>"
            ' Second-block position 3, over Line Comment Part 3.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:50)</td>"
            ' Second-block position 4, over Line Comment Part 4.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:50)</td>"
            ' Second-block position 5, the first of five empty cells, over Based On Invoice Total.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Second-block position 6, over Line Tax Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Second-block position 7, over Line Back Tax Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Second-block position 8, over Planned Supplier.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Second-block position 9, over Back Out Trade Discount Amount.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Second-block position 10, over PO Line Status. It uses the same six codes as the
            ' header-level PO Status hint.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>PO line status: 1=New; 2=Released; 3=Change order; 4=Received; 5=Closed; 6=Cancelled</td>"
            ' Second-block position 11, over Line Comment Text. It refers to the four line comment
            ' columns at positions 1 to 4 of this block.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Comment text; used only if utilizing COMMENT_1 through COMMENT_4 (s:500)</td>"
            ' Second-block position 12, over Line Customer Number.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
            ' Second-block position 13, over Name. From here to position 26 the notes repeat the
            ' ship-to pattern of the first extended block.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:64)</td>"
            ' Second-block position 14, over Line Contact.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Second-block position 18, over Line City.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
            ' Second-block position 19, over Line State.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:29)</td>"
            ' Second-block position 20, over Line Zip Code/Postal Code.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:10)</td>"
            ' Second-block position 21, over Line Country Code.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:6)</td>"
            ' Second-block position 22, over Line Country.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:20)</td>"
            ' Second-block position 23, over Line Phone 1.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Second-block position 24, over Line Phone 2.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Second-block position 25, over Line Phone 3.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Second-block position 26, over Line Fax.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
            ' Second-block position 27, over Line Print Phone Number, with the same codes 0 to 4
            ' as the ship-to print phone hint.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Print phone number: 0=Do not print; 1=Phone 1; 2=Phone 2; 3=Phone 3; 4=Fax</td>"
            ' Second-block position 28, over Project Number.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Project number; for use with Project Accounting only (s:15)</td>"
            ' Second-block position 29, over Cost Category Id.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Cost category ID; for use with Project Accounting only (s:15)</td>"
            ' Second-block position 30, over Line Number. The value 0 marks a blanket master line.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Line number: Use 0 for a master line of a Blanket PO</td>"
            ' Second-block position 31, over Line Notes.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Notes: In an update, an empty NOTETEXT element leaves existing notes unchanged. (s:8000)</td>"
            ' Second-block position 32, over Sop Number. The next two hints tie Sop Type and the
            ' line sequence to it.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>SOP number; pass in to remove just one SOP link (s:21)</td>"
            ' Second-block position 33, over Sop Type, which the hint makes required whenever Sop
            ' Number is filled.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>SOP type; used when SOP number as unique key; required when SOPNUMBE is passed in</td>"
            ' Second-block position 34, over Line Item Sequence Number.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Line item sequence number; used to identify specific line on SOP document to remove link</td>"
            ' Second-block position 35, over Component Sequence Number.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Component sequence number; used with kits</td>"
            ' Second-block position 36 and the last hint cell, over Remove All Links. With all
            ' three flags set it is column 159.
            htmlText &= "<td style='text-align: center;font-size: xx-small;' width=151>Remove all PO links: 0=No; 1=Yes (if 1, all links are removed regardless of SOP info)</td>"

        End If

        ' Closes the hint row. Because the fixed line block is unconditional, this row always
        ' holds at least 25 cells, even with every option off.
        htmlText &= "</tr>"
        ' An empty row separates the hints from the header row, so the user can select from the
        ' header row down without taking in any hint text.
        htmlText &= "<tr><td> </td><td> </td><td> </td></tr>"
        ' Header row. Cells per block are: Update 1, multi-document 29, first extended block 68,
        ' fixed line block 25, second extended block 36. For example, with only MultiDocument set
        ' the row has 29 + 25 = 54 cells. Adding Update makes it 55, with Action in column one.
        ' With all three flags set it has 1 + 29 + 68 + 25 + 36 = 159.
        htmlText &= "<tr>" ' bold = with <b>  italic = <i>
        ' With only Update set, the header row is Action plus the 25 fixed line columns, 26 cells
        ' in all.
        If TemplateUpdate Then
            ' Required columns are bold and carry a red asterisk. Action, PO Number and Vendor ID
            ' are the only columns marked this way.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Action<span style='color:red'>*</span></b></p></td>"
        End If
        ' Without this flag the header row has no PO Number or Vendor ID column. The template then
        ' holds the line columns, plus Action and the extended fields when those options are set.
        If TemplateMultiDocument Then
            ' Header backgrounds use the three legend colours, so the user can read each column's
            ' expected type from its colour. PO Type takes a number from 1 to 4 and uses the
            ' numeric blue.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>PO Type</p></td>"
            ' PO Number is block position 2, or table column 3 when Action comes first. Its hint
            ' reads (s:17).
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>PO Number<span style='color:red'>*</span></b></p></td>"
            ' Vendor ID is block position 3. Together with PO Number it is one of the two required
            ' columns that exist only under MultiDocument.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Vendor ID<span style='color:red'>*</span></b></p></td>"
            ' Vendor Name and Customer Id are optional string columns with no bold or asterisk.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Name</p></td>"
            ' Customer Id is block position 5. The six date-coloured columns start right after it.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Id</p></td>"
            ' Document Date through Contract Expiration Date, six in a row, all use the date
            ' yellow #FFFFCC.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Document Date</p></td>"
            ' Block position 7. This and the next four headers have empty hint cells above them.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Requisition Date</p></td>"
            ' Block position 8.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Required Date</p></td>"
            ' Block position 9.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Promise Date</p></td>"
            ' Block position 10.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Promise Ship Date</p></td>"
            ' Block position 11, the last header-level date in this block.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Contract Expiration Date</p></td>"
            ' Buyer ID, Currency Id and Rate Type Id, positions 12 to 14, return to the string
            ' green.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Buyer ID</p></td>"
            ' Block position 13.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Currency Id</p></td>"
            ' Block position 14.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Rate Type Id</p></td>"
            ' Allow Sales Commitments and the four amounts after it, positions 15 to 19, are
            ' numeric blue.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Allow Sales Commitments</p></td>"
            ' Position 16. This is the first of four amount headers that have empty hint cells
            ' above them.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Trade Discount Amount</p></td>"
            ' Position 17.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Freight Amount</p></td>"
            ' Position 18.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Miscellaneous Charge Amount</p></td>"
            ' Position 19, the last numeric column of this block.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Tax Amount</p></td>"

            ' Vendor Address ID through Comment Id, positions 20 to 29, are all string green.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Address ID</p></td>"
            ' Position 21.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Bill To Address Id</p></td>"
            ' Position 22.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Address Id</p></td>"
            ' Position 23.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Shipping Method</p></td>"
            ' Position 24.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Contract Number</p></td>"
            ' Position 25.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Payment Terms</p></td>"
            ' Position 26.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Tax Registration Number</p></td>"
            ' Position 27.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Confirm By</p></td>"
            ' Position 28.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Schedule Id</p></td>"
            ' Position 29, the last multi-document header. Its count must stay equal to the 29
            ' multi-document hint cells.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment Id</p></td>"
        End If
        ' Extended header fields sit after the multi-document fields and before the fixed line
        ' columns, in the same place as the first extended hint block.
        If TemplateAllFields Then
            ' The ship-to group has 14 string columns followed by Print Phone Number in numeric
            ' blue, 15 cells in all.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Company Name</p></td>"
            ' Extended position 2.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Contact Person</p></td>"
            ' Extended positions 3 to 5 are the three ShipTo address lines.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Address 1</p></td>"
            ' Extended position 4.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Address 2</p></td>"
            ' Extended position 5.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Address 3</p></td>"
            ' Extended position 6.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo City</p></td>"
            ' Extended position 7.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo State</p></td>"
            ' Extended position 8.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Zip Code</p></td>"
            ' Extended position 9.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Country Code</p></td>"
            ' Extended position 10.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Country</p></td>"
            ' Extended positions 11 to 14 are the three phones and the fax.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Phone 1</p></td>"
            ' Extended position 12.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Phone 2</p></td>"
            ' Extended position 13.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Phone 3</p></td>"
            ' Extended position 14.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ShipTo Fax</p></td>"
            ' Extended position 15. It is numeric because its hint lists the codes 0 to 4.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Print Phone Number</p></td>"

            ' The purchase group repeats the ship-to names but stops at Purchase Fax, with no
            ' print phone column, so it has 14 cells instead of 15.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Company Name</p></td>"
            ' Extended position 17.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Contact</p></td>"
            ' Extended position 18.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Address 1</p></td>"
            ' Extended position 19.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Address 2</p></td>"
            ' Extended position 20.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Address 3</p></td>"
            ' Extended position 21.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase City</p></td>"
            ' Extended position 22.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase State</p></td>"
            ' Extended position 23.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Zip Code</p></td>"
            ' Extended position 24.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Country Code</p></td>"
            ' Extended position 25.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Country</p></td>"
            ' Extended position 26.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Phone 1</p></td>"
            ' Extended position 27.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Phone 2</p></td>"
            ' Extended position 28.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Phone 3</p></td>"
            ' Extended position 29, the end of the purchase group.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Fax</p></td>"

            ' The three discount amounts, positions 30 to 32, are numeric, followed by two date
            ' columns.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Discount Percent Amount</p></td>"
            ' Extended position 31.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Discount Dollar Amount</p></td>"
            ' Extended position 32.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Discount Available Amount</p></td>"
            ' Due Date and Discount Date, positions 33 and 34, use the date yellow.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Due Date</p></td>"
            ' Extended position 34.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Discount Date</p></td>"
            ' Comment Part 1 to 4, positions 35 to 38, are string columns. Comment Text at
            ' position 66 is tied to them by its hint.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment Part 1</p></td>"
            ' Extended position 36.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment Part 2</p></td>"
            ' Extended position 37.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment Part 3</p></td>"
            ' Extended position 38.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment Part 4</p></td>"
            ' Hold and the two taxable options, positions 39 to 41, take numeric codes.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Hold</p></td>"
            ' Extended position 40.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Purchase Freight Taxable</p></td>"
            ' Extended position 41.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Purchase Miscellaneous Taxable</p></td>"
            ' The two tax schedule IDs, positions 42 and 43, are strings.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Freight Tax Schedule Id</p></td>"
            ' Extended position 43.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Miscellaneous Tax Schedule Id</p></td>"
            ' Positions 44 to 51 are numeric blue: six tax amounts, then Using Header Level Taxes
            ' and Exchange Rate.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Freight Tax Amount</p></td>"
            ' Extended position 45.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Miscellaneous Tax Amount</p></td>"
            ' Extended position 46.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Back Tax Amount</p></td>"
            ' Extended position 47.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Back Out Freight Tax Amount</p></td>"
            ' Extended position 48.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Back Out Miscellaneous Tax Amount</p></td>"
            ' Extended position 49.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Back Out Trade Discount Tax Amount</p></td>"
            ' Extended position 50.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Using Header Level Taxes</p></td>"
            ' Extended position 51.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Exchange Rate</p></td>"
            ' Expiration Date and Exchange Date, positions 52 and 53, use the date yellow.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Expiration Date</p></td>"
            ' Extended position 53.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Exchange Date</p></td>"
            ' Exchange Id Description and Exchange Rate Source, positions 54 and 55, are strings.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Exchange Id Description</p></td>"
            ' Extended position 55.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Exchange Rate Source</p></td>"
            ' Positions 56 to 62 are numeric exchange-rate settings. Most of them have code lists
            ' in their hints.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Rate Expiration</p></td>"
            ' Extended position 57.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Days To Increment</p></td>"
            ' Extended position 58.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Rate Variance</p></td>"
            ' Extended position 59.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Date Default</p></td>"
            ' Extended position 60.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Rate Calculation Method</p></td>"
            ' Extended position 61.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Previous Days Limits</p></td>"
            ' Extended position 62.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Date Limits</p></td>"
            ' Time1 is at position 63 and has the date yellow. Its hint cell is empty.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Time1</p></td>"
            ' Extended position 64.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User ID</p></td>"
            ' Extended position 65.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>PO Status</p></td>"

            ' Comment Text, Control Blanket By and Notes, positions 66 to 68, close the first
            ' extended block.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment Text</p></td>"
            ' Extended position 67.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Control Blanket By</p></td>"
            ' Extended position 68. This must match the 68 cells of the first extended hint block.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Notes</p></td>"

        End If
        ' ORD opens the fixed line columns found in every template. Its hint asks for a value that
        ' is unique for each PO line.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>ORD</p></td>"
        ' Item Number through Unit Of Measure, fixed positions 2 to 7, are string columns.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Item Number</p></td>"
        ' Fixed position 3.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Item Description</p></td>"
        ' Fixed position 4.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Item Number</p></td>"
        ' Fixed position 5.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Item Description</p></td>"
        ' Fixed position 6.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Site ID</p></td>"
        ' Fixed position 7.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Unit Of Measure</p></td>"
        ' Quantity, Unit Cost and Quantity Canceled, positions 8 to 10, are numeric.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity</p></td>"
        ' Fixed position 9.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Unit Cost</p></td>"
        ' Fixed position 10.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Canceled</p></td>"
        ' The four line dates, positions 11 to 14, use the date yellow.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Line Required Date</p></td>"
        ' Fixed position 12.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Line Release By Date</p></td>"
        ' Fixed position 13.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Line Promised Date</p></td>"
        ' Fixed position 14.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Line Promised Ship Date</p></td>"
        ' Non Inven, Inventory Account and Free on Board, positions 15 to 17, are numeric blue.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Non Inven</p></td>"
        ' Fixed position 16.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Inventory Account</p></td>"
        ' Fixed position 17.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Free on Board</p></td>"
        ' Positions 18 to 22 are string columns.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Requested By</p></td>"
        ' Fixed position 19.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Landed Cost Group</p></td>"
        ' Fixed position 20.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment Id</p></td>"
        ' Fixed position 21.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Shipping Method</p></td>"
        ' Fixed position 22.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address Code</p></td>"
        ' Fixed position 23. It is numeric because its hint lists the codes 1 to 3.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Inventory Item Taxable Option</p></td>"
        ' Fixed position 24.
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Item Tax Schedule</p></td>"
        ' Fixed position 25. With all three flags set, Site Tax Schedule is column 123 (1 + 29 +
        ' 68 + 25).
        htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Site Tax Schedule</p></td>"
        ' The second extended block follows Site Tax Schedule, so whenever extended fields are on,
        ' the line-level extended columns are the rightmost in the row.
        If TemplateAllFields Then
            ' The four line comment parts, positions 1 to 4 of the second extended block, are
            ' strings.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment Part 1</p></td>"
            ' Second-block position 2.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment Part 2</p></td>"
            ' Second-block position 3.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment Part 3</p></td>"
            ' Second-block position 4.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment Part 4</p></td>"
            ' Positions 5 to 10 are numeric blue, ending with PO Line Status.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Based On Invoice Total</p></td>"
            ' Second-block position 6.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Line Tax Amount</p></td>"
            ' Second-block position 7.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Line Back Tax Amount</p></td>"
            ' Second-block position 8.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Planned Supplier</p></td>"
            ' Second-block position 9.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Back Out Trade Discount Amount</p></td>"
            ' Second-block position 10.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>PO Line Status</p></td>"
            ' Positions 11 to 26 are all string green: line comment text, customer, name, contact,
            ' address and phones.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment Text</p></td>"
            ' Second-block position 12.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Customer Number</p></td>"
            ' Second-block position 13.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Name</p></td>"
            ' Second-block position 14.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Contact</p></td>"
            ' Second-block position 15.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Address Line 1</p></td>"
            ' Second-block position 16.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Address Line 2</p></td>"
            ' Second-block position 17.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Address Line 3</p></td>"
            ' Second-block position 18.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line City</p></td>"
            ' Second-block position 19.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line State</p></td>"
            ' Second-block position 20.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Zip Code/Postal Code</p></td>"
            ' Second-block position 21.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Country Code</p></td>"
            ' Second-block position 22. The blank source line after this adds no cell.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Country</p></td>"

            ' Second-block position 23.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Phone 1</p></td>"
            ' Second-block position 24.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Phone 2</p></td>"
            ' Second-block position 25.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Phone 3</p></td>"
            ' Second-block position 26.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Fax</p></td>"

            ' Second-block position 27. It is numeric for its print phone codes.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Line Print Phone Number</p></td>"
            ' Second-block position 28.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Project Number</p></td>"
            ' Second-block position 29.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Cost Category Id</p></td>"
            ' Second-block position 30. It is numeric because 0 marks a blanket master line.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Line Number</p></td>"
            ' Second-block position 31.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Notes</p></td>"
            ' Second-block position 32.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Sop Number</p></td>"
            ' Positions 33 to 36 are numeric.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Sop Type</p></td>"
            ' Second-block position 34.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Line Item Sequence Number</p></td>"
            ' Second-block position 35.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Component Sequence Number</p></td>"
            ' Second-block position 36, the last header cell. With all three flags set it is
            ' column 159, which matches the 159 hint cells.
            htmlText &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Remove All Links</p></td>"
        End If
        ' Closes the header row, the table and the body. The markup has no html or head element
        ' around the body.
        htmlText &= "</tr></table></body>"


        ' The finished string is handed over in a single call. Nothing else is put on the
        ' clipboard after the clear at the start.
        HtmlToClipBoard(htmlText)

    End Sub

End Class
