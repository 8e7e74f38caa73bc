' Builds three spreadsheet paste templates as HTML tables and places them on the clipboard, one
' shared method per template. Each builder empties the clipboard, then appends a title with the
' running assembly's version, usage text, an options line read from the MibeLor.TitaniumGP flags,
' a colour legend, a row of hint cells, and a row of coloured column captions. The hint cells and
' the captions line up by position only, so a column added to one row needs a matching cell in the
' other. Each builder ends by passing its markup to HtmlToClipBoard, which wraps it in the
' clipboard HTML header and writes it out.
Partial Class tgpPasteTemplates

    ''' <summary>
    ''' Builds the Item Site template; TemplateAllFields decides whether only the six base columns
    ''' appear or 50 more are appended after them.
    ''' </summary>
    Public Shared Sub GetItemSiteTemplate()
        ' The clipboard is emptied before anything is built, so if building or copying throws, the
        ' clipboard is left empty rather than holding the earlier content.
        Clipboard.Clear()
        Dim HTML As String
        ' The version comes from the assembly that contains this code, formatted by
        ' Version.ToString as four dot-separated parts, so the pasted sheet records which build
        ' produced it.
        HTML = "<body lang=EN-US><font size=4><b>Item Quantities / Site Template </font><font size=1>(CIQ - <span style='color:orange'>TitaniumGP v" & Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() & "</span>)</font></b>"
        HTML = HTML & "<BR>"
        HTML = HTML & "<font size=2>Use this template to create Item Sites using TitaniumGP, one line per transaction</font>"
        HTML = HTML & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' Each flag adds one fixed piece of text in a fixed order; for example TemplateAllFields
        ' and TemplateUpdate true with the rest false gives "Options: Extended, Update", and all
        ' false gives "Options: Regular".
        HTML = HTML & "<BR><b><span style='color:blue'>Options: " & If(MibeLor.TitaniumGP.TemplateAllFields, "Extended", "Regular") & If(MibeLor.TitaniumGP.TemplateUpdate, ", Update", "") & If(MibeLor.TitaniumGP.TemplateMultiDocument, ", MultiDocument", "") & If(MibeLor.TitaniumGP.TemplateAA, ", Analytical Accounting", "") & If(MibeLor.TitaniumGP.TemplateIncludeExchangeRate, ", Exchange Rate", "") & "</span></b>"
        HTML = HTML & "<BR><BR><table>"
        ' Legend row that ties the three background colours to String, Numeric and Date; the
        ' caption cells further down take their backgrounds from these same three colours.
        HTML = HTML & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        HTML = HTML & "<td><p align=Left></p></td>"
        HTML = HTML & "</tr><tr>"
        ' Hint row begins here; its first cell sits above Item Number, and each later cell sits
        ' above the caption in the same position, so cells are never skipped, only left empty.
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:10)</td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:20)</td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
        ' These two empty cells keep the alignment for the Landed Cost Group Id and Requisition
        ' Quantity captions, which have no hint text.
        HTML = HTML & "<td></td>"
        HTML = HTML & "<td></td>"

        ' Same flag as the caption block below; both blocks add 50 cells, so the hints stay over
        ' their captions only while the two blocks change together.
        If MibeLor.TitaniumGP.TemplateAllFields Then
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>0-False, 1-True</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
            ' Lines up with the Stock Count Interval caption, the sixth extended column.
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>In Days</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
            ' Numbered choices for the Order Policy column; the numbers are what a user types in
            ' the pasted cell.
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>1-Not planned, 2-Lot for Lot, 3-Fixed Order Quantity, 4-Period Order Quantity, 5-Order Point/Use PO Gen, 6-Manually Planned</td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>1-Make, 2-Buy, 3-Make Buy</td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            ' First of four flags, sitting above Included in Planning, Calculate ATP, Auto Check
            ' ATP and Plan Final PAB in that order.
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>Calculate MRP for this item/Site 0-False, 1-True</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>0-False, 1-True</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>0-False, 1-True</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>0-False, 1-True</td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:14)</td>"
            ' From here the hints follow the caption order Replenishment Level, POP Order Method,
            ' Master Location Code, POP Vendor Selection and POP Pricing Selection.
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>1-Order Point Quantity, 2-Order Up To Level, 3-Vendor EOQ</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>1-Order to Independent site, 2-Order to Master Site</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:10)</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>1-Site Primary Vendor, 2-Vendor with Lowest Cost, 3-Vendor with Shortest Lead Time</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>1-Vendor Last Originating Invoce Cost, 2-Item Current Cost,3-Item Standard Cost,4-Specified Cost</td>"
            HTML = HTML & "<td></td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>0-False, 1-True</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>0-False, 1-True</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>0-False, 1-True</td>"
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>1-Individual, 2-Bulk, 3-Both</td>"
            ' Last extended hint, above the Inactive caption, which closes the extended column
            ' list.
            HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>0-Active, 1-Inactive</td>"
        End If
        ' Closes the hint row; with the next line this leaves an empty row between the hints and
        ' the captions.
        HTML = HTML & "</tr><tr>"

        HTML = HTML & "</tr><tr>"

        ' Caption row; Item Number and Site ID are the only bold captions, and these six always
        ' appear whatever the options are.
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Item Number</span></b></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Site ID</span></b></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Bin</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Primary Vendor</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Landed Cost Group Id</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Requisition Quantity</span></p></td>"

        ' Extended captions, appended after the six base captions so the base columns keep their
        ' positions in both modes.
        If MibeLor.TitaniumGP.TemplateAllFields Then
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Item Freeze Flag</p></td>"
            ' Next Count Date through Last Count Time use the Date background, including the two
            ' time columns.
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Next Count Date</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Next Count Time</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Last Count Date</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Last Count Time</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Stock Count Interval</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Buyer ID</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Planner ID</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Order Policy</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Fixed Order Qty</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Order Point Qty</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Number of Days</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Order Qty</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maximum Order Qty</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Order Multiple</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Replenishment Method</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Shrinkage Factor</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Purchasing Lead Time</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Manufacturing Fixed Lead Time</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Manufacturing Variable Lead Time</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Staging Lead Time</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Planning Time Fence Days</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Demand Time Fence Periods</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Included in Planning</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Calculate ATP</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Auto Check ATP</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Plan Final PAB</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Forecast Consumption Period</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Order Up To Level</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Safety Stock Qty</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Reorder Variance</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Receipt Bin</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Returns Bin</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>SO Fulfillment Bin</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>SO Return Bin</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>BOM Receipt Bin</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Material Issues Bin</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>MO Receipt Bin</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Repair Issues Bin</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Replenishment Level</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>POP Order Method</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Master Location Code</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>POP Vendor Selection</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>POP Pricing Selection</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Purchase Price</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Include Allocations</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Include Backorders</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Include Requisitions</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Picking Ticket Item Option</p></td>"
            HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Inactive</p></td>"
        End If

        ' Closes the caption row, table and body; the string so far is only the fragment, and
        ' HtmlToClipBoard supplies the outer html and head.
        HTML = HTML & "</tr></table></body>"
        ' Writes the fragment to the clipboard; any exception from there reaches the caller of
        ' this method.
        HtmlToClipBoard(HTML)

    End Sub
    ''' <summary>
    ''' Builds the Item Vendor template with a fixed set of 17 columns; unlike the site template, no
    ''' flag changes the columns, only the options text.
    ''' </summary>
    Public Shared Sub GetItemVendorsTemplate()
        Clipboard.Clear()
        Dim HTML As String
        ' The title text is read from MibeLor.TitaniumGP instead of a literal, while the version
        ' suffix is built as in the other templates.
        HTML = "<body lang=EN-US><font size=4><b>" & MibeLor.TitaniumGP.sWNItemVendorMaintenance & " </font><font size=1>(CII - <span style='color:orange'>TitaniumGP v" & Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() & "</span>)</font></b>"
        HTML = HTML & "<BR>"
        HTML = HTML & "<font size=2>Use this template to create Sites using TitaniumGP</font>"
        HTML = HTML & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' Same options summary as in the site template, so the header text reports the current
        ' flags even though this table layout ignores them.
        HTML = HTML & "<BR><b><span style='color:blue'>Options: " & If(MibeLor.TitaniumGP.TemplateAllFields, "Extended", "Regular") & If(MibeLor.TitaniumGP.TemplateUpdate, ", Update", "") & If(MibeLor.TitaniumGP.TemplateMultiDocument, ", MultiDocument", "") & If(MibeLor.TitaniumGP.TemplateAA, ", Analytical Accounting", "") & If(MibeLor.TitaniumGP.TemplateIncludeExchangeRate, ", Exchange Rate", "") & "</span></b>"
        HTML = HTML & "<BR><BR><table>"
        HTML = HTML & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' Hint row with 17 cells, one per caption below, matched by position.
        HTML = HTML & "<tr>"

        ' First hint cell, above the Item Number caption.
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>If item/Vendor relationship exist, then this field is not required(s:30)</td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:100)</td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
        ' Numbered choices for the Free On Board caption in the same position; the number is what
        ' the user enters.
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>Free on board: 1=None; 2=Origin; 3=Destination</td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:8)</td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        HTML = HTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:30)</td>"
        HTML = HTML & "</tr>"

        ' Spacer row of three blank cells between the hints and the captions.
        HTML = HTML & "<tr><td> </td><td> </td><td> </td></tr>"
        HTML = HTML & "<tr>"

        ' Item Number and Vendor Id are the only bold captions and the only ones carrying a red
        ' asterisk.
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Item Number <span style='color:red'>*</span></b></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Vendor Id <span style='color:red'>*</span></b></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Item Number</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Requisitioned</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Average Lead Time</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Number Of Receipts For Item</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Order Quantity</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Maximum Order Quantity</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Economic Order Quantity</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Item Description</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Last Originating Cost</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Last Currency Id</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Free On Board</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchasing Unit Of Measure</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Planning Lead Time</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Order Multiple</p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Manufacturers Item</p></td>"
        ' Closes the table at the seventeenth caption, matching the seventeen hint cells above.
        HTML = HTML & "</tr></table></body>"
        HtmlToClipBoard(HTML)

    End Sub
    ''' <summary>
    ''' Builds the Item Price List template with 14 fixed columns; as with the vendor template, the
    ''' flags only change the options text.
    ''' </summary>
    Public Shared Sub GetItemPriceListTemplate()
        Clipboard.Clear()
        Dim HTML As String
        HTML = "<body lang=EN-US><font size=4><b>Item Price List Template </font><font size=1>(CIPL - <span style='color:orange'>TitaniumGP v" & Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() & "</span>)</font></b>"
        HTML = HTML & "<BR>"
        HTML = HTML & "<font size=2>Use this template to create/update Item Price list using TitaniumGP</font>"
        HTML = HTML & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' IIf returns Object and evaluates both of its arguments, and + concatenates here because
        ' the operands are strings; with literal arguments the result matches the If and & form
        ' used in the other templates.
        HTML = HTML + "<BR><b><span style='color:blue'>Options: " + IIf(MibeLor.TitaniumGP.TemplateAllFields, "Extended", "Regular") + IIf(MibeLor.TitaniumGP.TemplateUpdate, ", Update", "") + IIf(MibeLor.TitaniumGP.TemplateMultiDocument, ", MultiDocument", "") + IIf(MibeLor.TitaniumGP.TemplateAA, ", Analytical Accounting", "") + IIf(MibeLor.TitaniumGP.TemplateIncludeExchangeRate, ", Exchange Rate", "") + "</span></b>"
        HTML = HTML & "<BR><BR><table>"
        HTML = HTML & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' Hint cells begin here, 14 of them, each above the caption in the same position; this
        ' first one sits above Item No.
        HTML = HTML & "<td><p align=Left><span style='color:black'><font size=1>If the price exists then it will update</font></p></td>"
        ' Numbered choices for Price Method, with 1 used when the column is empty.
        HTML = HTML & "<td><font size=1>1=Currency Amt; 2=% of list; 3=% mark-up of current cost;4=% mark-up of standard cost;5=% margin of current cost;6=% margin of standard cost, the default is 1</font></td>"
        HTML = HTML & "<td><font size=1>If empty, default is from IV00101</font></td>"
        HTML = HTML & "<td><font size=1></font></td>"
        HTML = HTML & "<td><font size=1></font></td>"
        HTML = HTML & "<td><font size=1></font></td>"
        HTML = HTML & "<td><font size=1></font></td>"
        HTML = HTML & "<td><font size=1>Price or Percentage</font></td>"
        HTML = HTML & "<td><font size=1></font></td>"
        ' Sits above End Quantity, the tenth column.
        HTML = HTML & "<td><font size=1>Last qty should be: 999999999999</font></td>"
        ' Numbered choices for Round Policy; the next hint covers Round Option in the same way.
        HTML = HTML & "<td><font size=1>1=None 2=Up 3=Down 4=To nearest</font></td>"
        HTML = HTML & "<td><font size=1>1=Multiple of; 2=Ends in</font></td>"
        HTML = HTML & "<td><font size=1></font></td>"
        HTML = HTML & "<td><font size=1>1=Not available; 2=Whole; 3=Whole and fractional</font></td>"
        ' Closes the hint cells and adds an empty row before the caption row opens.
        HTML = HTML & "</tr><tr></tr><tr>"
        ' The two leading spaces fall between table tags, so they do not shift or add a column.
        HTML = HTML & "  <td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Item No</span><span style='color:red'>*</span></b></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Price Method</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Price Group</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Default Selling UofM</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Default Price Level</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Price Level</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>UofM</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Price</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Currency ID</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>End Quantity</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Round Policy</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Round Option</span></p></td>"
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Round Amount</span></p></td>"
        ' Fourteenth and last caption, matching the fourteenth hint cell above it.
        HTML = HTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>UofM Selling Option</span></p></td>"
        HTML = HTML & "</tr></table></body>"
        HtmlToClipBoard(HTML)
    End Sub
    ''' <summary>
    ''' Wraps an HTML fragment in the clipboard HTML format: a text header of byte offsets, then a
    ''' full html document with the fragment between StartFragment and EndFragment markers, and
    ''' writes the result as Text or Html depending on TitaniumGP.ClipboardType.
    ''' </summary>
    Public Shared Sub HtmlToClipBoard(html As String)
        ' Every exception here is passed on to the caller, so a failure to set the clipboard
        ' is not hidden.
        Try
            ' UTF-8 is used both to count bytes for the offsets and to name the charset in the
            ' meta tag, so the offsets and the declared encoding agree.
            Dim encoding = Text.Encoding.UTF8
            Dim version = "Version:0.9" & vbCrLf

            ' The format string pads each offset to six digits, so every header line has the same
            ' length whatever number later fills it; this is what lets the header be measured
            ' before the real offsets are known.
            Dim startHTML As String = "StartHTML:{0:000000}" & vbCrLf
            Dim endHTML As String = "EndHTML:{1:000000}" & vbCrLf
            Dim startFragment As String = "StartFragment:{2:000000}" & vbCrLf
            Dim endFragment As String = "EndFragment:{3:000000}" & vbCrLf

            ' Document start written before the fragment; its byte length is added to the header
            ' length to find where the fragment begins.
            Dim htmlBegin As String = "<html>" & vbCrLf & "<head>" & vbCrLf _
            & "<meta http-equiv=""Content-Type"" content=""text/html; charset=" & encoding.WebName & """>" & vbCrLf _
            & "</head>" & vbCrLf _
            & "<body>" & vbCrLf _
            & "<!--StartFragment-->"

            ' Document end written after the fragment; its byte length is what separates
            ' EndFragment from EndHTML.
            Dim htmlEnd As String = "<!--EndFragment-->" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf

            ' The four placeholders are filled in the order StartHTML, EndHTML, StartFragment,
            ' EndFragment.
            Dim headerBlock As String = version & startHTML & endHTML & startFragment & endFragment
            ' Formatting with zeros gives the exact final header size because the padded numbers
            ' are always six digits; the five lines come to 13, 18, 16, 22 and 20 bytes, so begin
            ' is 89.
            Dim begin As Integer = encoding.GetByteCount(String.Format(headerBlock, 0, 0, 0, 0))
            ' Byte counts are used instead of character counts, so any non-ASCII character in the
            ' fragment moves the later offsets by its full UTF-8 length.
            Dim startFrag = begin + encoding.GetByteCount(htmlBegin)
            ' For example, with begin 89 and a 122-byte document start, StartFragment is 211; a
            ' 500-byte fragment then makes EndFragment 711.
            Dim endFrag = startFrag + encoding.GetByteCount(html)
            ' Adding the 38-byte document end to that example gives EndHTML 749, the total length
            ' of the string.
            Dim endHTMLTotal = endFrag + encoding.GetByteCount(htmlEnd)

            ' The header is filled with the real offsets and followed by the document start, the
            ' fragment and the document end in the same order they were measured; any change to
            ' that order would make the offsets point to the wrong bytes.
            Dim htmlDataString = String.Format(headerBlock,
                    begin,
                    endHTMLTotal,
                    startFrag,
                    endFrag) & htmlBegin & html & htmlEnd
            ' Only the exact value "TEXT" takes this branch. Any other value, including Nothing,
            ' goes to the HTML format.
            If TitaniumGP.ClipboardType = "TEXT" Then
                ' A paste target reading plain text receives the full string, header lines and
                ' markup included, as literal text.
                Clipboard.SetText(htmlDataString, TextDataFormat.Text)
            Else
                ' This branch stores the whole string, header lines included, in the HTML format.
                Clipboard.SetText(htmlDataString, TextDataFormat.Html)
            End If

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception and keeps its original stack
            ' trace.
            Throw
        End Try
    End Sub
End Class
