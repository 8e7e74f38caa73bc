' Builds HTML worksheets that lay out the columns for pasting item data into the GP window, and
' places each sheet on the clipboard. Each of the two shared Subs follows the same order. It
' clears the clipboard, then concatenates one HTML string: a title carrying the executing
' assembly's version, usage lines, an options caption read from the shared TitaniumGP template
' flags, a type-colour legend, a hint row and a header row. It then hands that string to
' HtmlToClipBoard. In the item maintenance sheet, TitaniumGP.TemplateAllFields also decides
' whether the extended hint and header cells are emitted. The hint row and the header row are
' built separately and match up only by position.
Partial Friend Class tgpPasteTemplates

    ''' <summary>
    ''' Produces the item maintenance sheet: 13 base columns, or 65 when TemplateAllFields is True.
    ''' Nothing is returned; the only output is what HtmlToClipBoard receives at the end.
    ''' </summary>
    Public Shared Sub GetItemMaintenanceTemplate()
        ' Empties the clipboard before any markup is built, so the earlier contents are not left
        ' next to the sheet that HtmlToClipBoard places there afterwards.
        Clipboard.Clear()
        ' Title line: the display name from TitaniumGP.sWNItemMaintenance, followed by a small
        ' orange tag with the executing assembly's Version.ToString(), which gives the four-part
        ' form such as 1.0.0.0. The pasted sheet therefore records which build produced it.
        Dim sHTML As String = "<body lang=EN-US>" &
            "<font size=4><b>" & TitaniumGP.sWNItemMaintenance & " </font>" &
            "<font size=1>(XYZ - <span style='color:orange'>TitaniumGP v" & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() & "</span>)</font></b>"
        sHTML += "<BR>"
        sHTML += "<font size=2>Use this template to create/update Items using TitaniumGP</font>"
        sHTML += "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' Options caption built from five independent flags. For example, TemplateAllFields True
        ' and TemplateUpdate True with the rest False gives "Options: Extended, Update". With
        ' every flag False it gives "Options: Regular". Only TemplateAllFields also changes the
        ' columns below; the other four flags affect this caption alone.
        sHTML += "<BR><b><span style='color:blue'>" &
            "Options: " & If(TitaniumGP.TemplateAllFields, "Extended", "Regular") & If(TitaniumGP.TemplateUpdate, ", Update", "") & If(TitaniumGP.TemplateMultiDocument, ", MultiDocument", "") & If(TitaniumGP.TemplateAA, ", Analytical Accounting", "") & If(TitaniumGP.TemplateIncludeExchangeRate, ", Exchange Rate", "") & "</span></b>"
        ' The table holds three row groups in order: the legend, the hint row, and the header row
        ' that the user selects and pastes.
        sHTML += "<BR><BR><table>"
        ' Legend row that maps each background colour to a data type. The header cells reuse
        ' #D8F6CE for string columns and #BDD7EE for numeric ones, so a column's colour is what
        ' tells the user its type. No column in this file uses the #FFFFCC Date colour.
        sHTML += "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td>" &
            "<td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td>" &
            "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td>" &
            "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' Hint row. Each cell sits over the header in the same position further down, so adding,
        ' removing or reordering a hint must be mirrored in the header section, or every later
        ' hint shifts under the wrong column.
        sHTML += "<tr>"
        ' First of 12 base hints, covering Item Number through Shipping Weight (header cells 1 to
        ' 12).
        sHTML += "<td>(s:30)</td>"
        sHTML += "<td>(s:100)</td>"
        sHTML += "<td>(s:15)</td>"
        sHTML += "<td>(s:10)</td>"
        sHTML += "<td>(s:10)</td>"
        ' Sits over the Inactive header, which is coloured as a string column, so the expected
        ' entry is the word shown rather than a 0/1 code.
        sHTML += "<td>Active / Inactive</td>"
        ' Item Type is a numeric column (#BDD7EE), so this hint lists the accepted codes 1 to 6.
        ' Several later hints (valuation, shipping weight, item tracking, quantity decimals)
        ' depend on the value chosen here.
        sHTML += "<td>Item type 1=Sales inventory; 2=Discontinued; 3=Kit; 4=Miscellaneous charges; 5=Services; 6=Flat fee Default is one on new record</td>"
        ' Valuation Method depends on Item Type. For example, an item of type 3 (Kit) must use 0,
        ' while a type 1 item may use 1 to 5.
        sHTML += "<td>Valuation method: 0=Any ITEMTYPE other than 1 or 2; 1=FIFO perpetual; 2=LIFO perpetual; 3=Average perpetual; 4=FIFO periodic; 5=LIFO periodic Default is one on new record</td>"
        sHTML += "<td>Sales tax options: 1=Taxable; 2=Nontaxable; 3=Base on customers Default is one on new record</td>"
        sHTML += "<td>(s:15)</td>"
        sHTML += "<td>(s:10)</td>"
        ' Last base hint. The twelfth header, Shipping Weight, lines up with it.
        sHTML += "<td>Shipping weight; only used when ITEMTYPE=1, 2, or 3</td>"
        ' Extended hints, emitted only when TemplateAllFields is True. This block adds 53 cells,
        ' giving 65 hints in total to match the 65 headers of the extended sheet.
        If TitaniumGP.TemplateAllFields Then
            ' This Quantity Decimals hint is inside the If, but its header (the thirteenth) is
            ' emitted unconditionally. In the regular sheet, 12 hints therefore sit over 13
            ' headers and Quantity Decimals has no annotation. In the extended sheet, this hint
            ' lands exactly over it.
            sHTML += "<td>Quantity Decimals; DECPLQTY can equal 0, 1, 2, 3, 4, or 5; if ITEMTYPE=3, then DECPLQTY must be set to zero Default is zero on new record</td>"
            ' Tax Community Code hint, which lines up with the first header of the extended header
            ' block.
            sHTML += "<td>Tax community code; only used if the " &
                " Enable Intrastat Tracking " &
                " option is enabled in Company Setup (s:30)</td>"
            sHTML += "<td>Country origin; only used if the " &
                " Enable Intrastat Tracking " &
                " option is enabled in Company Setup (s:6)</td>"
            sHTML += "<td>Currency Decimals; used for item if not registered for multi-currency or used for functional currency</td>"
            sHTML += "<td>Purchasing tax option: 1=Taxable; 2=Nontaxable; 3=Base on vendors Default is one on new record</td>"
            sHTML += "<td>(s:15)</td>"
            ' Two empty hints over Standard Cost and Current Cost; they keep the positions aligned
            ' even though nothing is shown.
            sHTML += "<td></td>"
            sHTML += "<td></td>"
            ' Over Note Text, the widest string column in the sheet.
            sHTML += "<td>(s:8000)</td>"
            sHTML += "<td>(s:30)</td>"
            sHTML += "<td>(s:30)</td>"
            ' Item Tracking codes. The lot-related hints that follow (category, expiration
            ' warning, days, shelf life) only matter when this column is 3.
            sHTML += "<td>Item tracking: 1=None; 2=Serial Numbers; 3=Lot Numbers Used when ITEMTYPE= 1 or 2 Default is one on new record</td>"
            sHTML += "<td>(s:10)</td>"
            sHTML += "<td>Lot Expiration Warn: 0 = no warning 1 = warnings enabled If this item is not lot tracked, the value of this element is not used.</td>"
            ' Days Before Lot Expires is tied to the previous column: with Lot Expiration Warn at
            ' 0, this value is treated as 0 whatever is entered.
            sHTML += "<td>Days Before Lot Expires: Valid entries equal 0 - 999. If LOTEXPWARN is 0 then LOTEXPWARNDAYS always defaults to 0.</td>"
            sHTML += "<td>Include in Demand Planning; 0=Do Not Include; 1=Include Default is zero on new record</td>"
            sHTML += "<td>Minimum shelf life 1: Valid entries equal 0-9999 Use when ITMTRKOP=3 Default is zero on new record</td>"
            sHTML += "<td>Minimum shelf life 2: Valid entries equal 0-9999 Use when ITMTRKOP=3 Default is zero on new record</td>"
            sHTML += "<td>Allow back orders: 0=Do not allow back orders; 1=Allow back orders Default is zero on new record</td>"
            sHTML += "<td>Warranty days; valid entries equal 0-9999 Default is zero on new record</td>"
            sHTML += "<td>ABC code: 1=None; 2=A; 3=B; 4=C Default is one on new record</td>"
            ' Six identical hints over User Category 1 to 6, in that order.
            sHTML += "<td>(s:10)</td>"
            sHTML += "<td>(s:10)</td>"
            sHTML += "<td>(s:10)</td>"
            sHTML += "<td>(s:10)</td>"
            sHTML += "<td>(s:10)</td>"
            sHTML += "<td>(s:10)</td>"
            ' Four history flags in the order calendar year, fiscal year, transaction,
            ' distribution, matching the four Maintain History headers.
            sHTML += "<td>Maintain history—calendar year: 0=Do not keep history; 1=Keep history Default is 0 on new record</td>"
            sHTML += "<td>Maintain history—fiscal year: 0=Do not keep history; 1=Keep history Default is 0 on new record</td>"
            sHTML += "<td>Maintain history—transaction: 0=Do not keep history; 1=Keep history Default is 0 on new record</td>"
            sHTML += "<td>Maintain history—distribution: 0=Do not keep history; 1=Keep history Default is 0 on new record</td>"
            ' Fifteen identical hints, one for each GL account header from Inventory Account
            ' through Assembly Variance Account. Adding or removing one here shifts every hint
            ' after it.
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            sHTML += "<td>(s:75)</td>"
            ' Lines up with Cost Of Goods Sold Account Source, the numeric column that follows the
            ' fifteen account headers.
            sHTML += "<td>Cost of goods sold account source: 0=From component item; 1=From kit item Default is zero on new record</td>"
            ' The two (s:8) hints sit over Selling and Purchasing Unit Of Measure.
            sHTML += "<td>(s:8)</td>"
            sHTML += "<td>(s:8)</td>"
            sHTML += "<td>Revalue inventory for cost variance: 0=Do not revalue; 1=Revalue Default is zero on new record</td>"
            ' Empty hint over Tolerance Percentage, kept so that Site ID and Use Item Class stay
            ' in step.
            sHTML += "<td></td>"
            sHTML += "<td>Site ID; assigns site to item if it is not already assigned (s:10)</td>"
            ' Last hint (the 65th), over the Use Item Class header. That column is coloured
            ' numeric, but this hint describes a Yes/empty entry.
            sHTML += "<td>Flag to have class setting roll down to elements that are not passed in; uses the ITMCLSCD class (Yes/Empty=No)</td>"
        End If
        ' Closes the hint row, adds an empty row as a visual spacer, and opens the header row.
        ' This header row, together with the data rows typed under it, is what the user selects
        ' and pastes.
        sHTML += "</tr><tr></tr><tr>"
        ' Item Number is the only header in this sheet marked with the red asterisk, which flags
        ' it as required. Every header cell shares the same width and border, and only the
        ' background colour changes with the type.
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><b><span style='color:black'>Item Number</span><span style='color:red'>*</span></b></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Item Description</span></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Short Description</span></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Generic Description</span></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Class Id</span></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Inactive</span></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Item Type</span></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Valuation Method</span></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Sales Tax Options</span></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Tax Schedule Id</span></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Unit Of Measure Schedule Id</span></b></p></td>"
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Shipping Weight</span></b></p></td>"
        ' Quantity Decimals is emitted for both options. It is the thirteenth and last base
        ' header, and its hint exists only in the extended sheet.
        sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Decimals</span></b></p></td>"


        ' Extended headers: 52 cells, which together with the 13 base headers make 65. Their order
        ' must stay identical to the extended hint block above for each hint to sit over its
        ' column.
        If TitaniumGP.TemplateAllFields Then
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Tax Community Code</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Country Origin</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Currency Decimals</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Purchasing Tax Option</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Tax Schedule Id</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Standard Cost</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Current Cost</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Note Text</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Alternate Item 1</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Alternate Item 2</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Item Tracking</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Lot Category</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Lot Expiration Warn</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Days Before Lot Expires</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Include In Demand Planning</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Shelf Life 1</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Minimum Shelf Life 2</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Allow Back Orders</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Warranty Days</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Abc Code</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>User Category 1</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>User Category 2</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>User Category 3</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>User Category 4</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>User Category 5</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>User Category 6</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Calendar Year</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Fiscal Year</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Transaction</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Maintain History—Distribution</span></b></p></td>"
            ' Start of the fifteen GL account headers, all string-coloured; they line up one for
            ' one with the fifteen (s:75) hints.
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Inventory Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Inventory Offset Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Cost Of Goods Sold Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Sales Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Markdown Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Sales Return Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>In Use Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>In Service Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Damaged Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Variance Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Drop-Ship Items Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Price Variance Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Unrealized Purchase Price Variance Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Inventory Returns Account</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Assembly Variance Account</span></b></p></td>"
            ' Numeric source flag placed directly after the account block, matching hint code 0
            ' (component item) or 1 (kit item).
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Cost Of Goods Sold Account Source</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Selling Unit Of Measure</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Purchasing Unit Of Measure</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Revalue Inventory For Cost Variance</span></b></p></td>"
            ' Tolerance Percentage has an empty hint and numeric colouring.
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#BDD7EE'><p align=center><span style='color:black'>Tolerance Percentage</span></b></p></td>"
            sHTML += " <td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin;background:#D8F6CE'><p align=center><span style='color:black'>Site ID</span></b></p></td>"
            ' Final extended header, which closes the 65-column layout.
            sHTML += "<td width=151 style='border:solid windowtext 1.0pt; text-align: center; border-width: thin; background:#BDD7EE'><p align=center><span style='color:black'>Use Item Class</p></td>"
        End If

        ' Closes the header row, the table and the body. The markup is only complete after this
        ' line, so everything must be appended before it.
        sHTML += "</tr></table></body>"

        ' Hands the finished markup to this class's HtmlToClipBoard. The clipboard was already
        ' cleared at the top, so this sheet is the only thing placed there.
        tgpPasteTemplates.HtmlToClipBoard(sHTML)
    End Sub


    ''' <summary>
    ''' Produces the item currency sheet with a fixed set of four columns. TemplateAllFields changes
    ''' only the options caption here, not the columns, although all five flags still appear in the
    ''' caption.
    ''' </summary>
    Public Shared Sub GetItemCurrencyTemplate()
        ' Clears the clipboard first, as in the maintenance sheet, before the new markup is
        ' assembled.
        Clipboard.Clear()

        ' Same title format as the maintenance sheet, but with the TitaniumGP.sWNItemCurrency name
        ' and the same assembly version tag.
        Dim sHTML As String = "<body lang=EN-US>" &
            "<font size=4><b>" & TitaniumGP.sWNItemCurrency & " </font>" &
            "<font size=1>(XYZ - <span style='color:orange'>TitaniumGP v" & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() & "</span>)</font></b>"
        sHTML += "<BR>"
        sHTML += "<font size=2>Use this template to create Item Currency using TitaniumGP</font>"
        sHTML += "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        sHTML += "<BR><b><span style='color:blue'>" &
            "Options: " & If(TitaniumGP.TemplateAllFields, "Extended", "Regular") & If(TitaniumGP.TemplateUpdate, ", Update", "") & If(TitaniumGP.TemplateMultiDocument, ", MultiDocument", "") & If(TitaniumGP.TemplateAA, ", Analytical Accounting", "") & If(TitaniumGP.TemplateIncludeExchangeRate, ", Exchange Rate", "") & "</span></b>"
        sHTML += "<BR><BR><table>"
        ' Legend row identical to the maintenance sheet; the four headers below use only the
        ' string and numeric colours.
        sHTML += "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td>" &
            "<td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td>" &
            "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td>" &
            "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' Hint row with four cells, one for each header below, in the same order.
        sHTML += "<tr>"
        ' Over Item Number.
        sHTML += "<td>(s:30)</td>"
        ' Over Currency Id.
        sHTML += "<td>(s:15)</td>"
        ' Over Decimal Places Currency: the value takes effect only when the currency record is
        ' added; an update leaves it unchanged.
        sHTML += "<td>Currency Decimals cannot be updated, only added (GP Directives)</td>"
        ' Empty hint over List Price, keeping the four positions aligned.
        sHTML += "<td></td>"
        ' Spacer row of blank cells between the hints and the headers, the same role the empty row
        ' plays in the maintenance sheet.
        sHTML += "<tr><td> </td><td> </td><td> </td></tr>"

        ' Header row: the range the user selects, including these headers, when pasting.
        sHTML += "<tr>"

        ' Item Number and Currency Id both carry the red asterisk, so an item currency row needs
        ' both to identify it.
        sHTML += "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Item Number <span style='color:red'>*</span></b></p></td>"
        sHTML += "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Currency Id <span style='color:red'>*</span></b></p></td>"
        ' Numeric-coloured column; the hint above says it is set only when the record is added.
        sHTML += "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Decimal Places Currency</p></td>"
        ' List Price, the second numeric column and the last column of this sheet.
        sHTML += "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>List Price</p></td>"
        ' Closes the header row, the table and the body; nothing may be appended after this line.
        sHTML += "</tr></table></body>"


        ' Passes the completed four-column sheet to HtmlToClipBoard, the same final step used for
        ' the maintenance sheet.
        tgpPasteTemplates.HtmlToClipBoard(sHTML)
    End Sub

End Class
