' Builds HTML paste templates for three inventory entry kinds (item transactions, item transfers
' and bin-to-bin transfers) and places each on the clipboard. Every method takes the same steps in
' the same order: it clears the clipboard, then builds a title with the executing assembly's
' version and an options line taken from the shared Template flags. It then adds a colour legend
' row, a row of hint cells, an empty spacer row and a header row, and passes the finished string
' to HtmlToClipBoard. The hint row and the header row are parallel, so hint cell n describes
' header column n. Any column added, removed or moved under a flag must change both rows together.
Imports System.Diagnostics
Imports TGPConn2018_x86.DictionaryId


Partial Friend Class tgpPasteTemplates

    '*********************************************
    Public Shared Sub GetInventoryTransactionTemplate()
        ' The clipboard is emptied before any markup is built, so the old contents are gone even
        ' though the new text is only written at the end by HtmlToClipBoard.
        Clipboard.Clear()

        'Defines the html content for inventory transaction 

        Dim html1 As String = "<body lang=EN-US><font size=4><b>" + sWNItemTransactionEntry + " </font><font size=1>(TITE - <span style='color:orange'>TitaniumGP v" + System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() + "</span>)</font></b>"
        html1 = html1 + "<BR>"
        html1 = html1 + "<font size=2>Use this template to create Inventory Transaction using TitaniumGP</font>"
        html1 = html1 + "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' Each flag adds its own text. If TemplateAllFields and TemplateUpdate are true and the
        ' rest are false, the line reads "Options: Extended, Update". If every flag is false it
        ' reads "Options: Regular". The exchange rate and analytical accounting flags are only
        ' reported here and do not change any column in this method.
        html1 += "<BR><b><span style='color:blue'>Options: " & If(TemplateAllFields, "Extended", "Regular") & If(TemplateUpdate, ", Update", "") & If(TemplateMultiDocument, ", MultiDocument", "") & If(TemplateAA, ", Analytical Accounting", "") & If(TemplateIncludeExchangeRate, ", Exchange Rate", "") & "</span></b>"
        html1 = html1 + "<BR><BR><table>"

        ' The legend ties each background colour to a data type: #D8F6CE is String, #BDD7EE is
        ' Numeric and #FFFFCC is Date. Every header cell below must use the colour that matches
        ' its column's type, so a new column must pick from these three.
        html1 = html1 + "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"

        ' The hint row starts here. Its cells line up one-to-one with the header row built further
        ' down, so both rows must keep the same order under the same flag conditions.
        html1 = html1 + "<tr>"
        If TemplateMultiDocument Then
            ' These five hint cells line up with Batch Number, Document Number, Document Type,
            ' Document Date and Note Text. The text "\n" reaches the sheet as a literal backslash
            ' and n, because Visual Basic strings have no escape sequences.
            html1 = html1 + "<td></td><td><font size=1>If exists process will be rejected</font></td><td><font size=1><B>1=Adjustment</B> 2=Variance</font></td><td>Default Today</td><td><font size=1>Up to 8000 Characters \n for line feed</font></td>"
        End If
        ' The first unconditional hint cell sits under ItemNo and is left empty on purpose. The
        ' next cell sits under Unit Of Measure.
        html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
        html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1>Base UofM will default if left blank</font></p></td>"
        ' This cell and the cells on the next line fill the slots under Transaction Quantity, Unit
        ' Cost and Location Id. The final empty cell on the next line is one slot past Location
        ' Id, so in extended mode it falls under Inventory Account Number.
        html1 = html1 + "<td><font size=1></font></td><td><p align=Left><span style='color:black'>"
        html1 = html1 + "<font size=1></font></p></td><td></td><td></td>"
        If TemplateAllFields Then
            ' In extended mode this empty cell sits under Inventory Offset Account, which puts the
            ' override note on the next line under Override Quantity Flag.
            html1 = html1 + "<td></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1>0=Reset TRXQTY with Qty Avail; 1=Override Qty Avail and use TRXQTY</font></p></td>"
            ' These ten cells cover Serial Number through Override Bin Shortage in header order.
            ' The last cell carries the 0/1 override note for Override Bin Shortage, so inserting
            ' a cell here would push that note under the wrong header.
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1>0=Do not override 1=Override</font></p></td>"
        End If
        html1 = html1 + "</tr>"


        ' The empty row between the hint row and the header row keeps the hints visually apart
        ' from the headers the user selects and pastes.
        html1 = html1 + "</tr><tr></tr><tr>"
        If TemplateMultiDocument Then
            ' A red asterisk marks a column the template shows as mandatory. Here that is Batch
            ' Number in multi-document mode and ItemNo in every mode.
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Batch Number</span><span style='color:red'>*</span></b></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Document Number</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Document Type</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Document Date</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Note Text</span></p></td>"
        End If
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>ItemNo</span><span style='color:red'>*</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Unit Of Measure</span></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Quantity</span></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Unit Cost</span></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Location Id</span></p></td>"
        ' The order of these extended headers must match the extended hint cells above, one for
        ' one. For example, Override Quantity Flag is the third extended column, and so is the
        ' hint cell with the TRXQTY note.
        If TemplateAllFields Then
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Inventory Account Number</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Inventory Offset Account</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Override Quantity Flag</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Serial Number</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Autocreate Serial Number On The Fly</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Lot Number</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity For Lot Item</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Expiration Date</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Manufacturing Date</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Autocreate Lot Numbers On The Fly</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Bin</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Create Bin On The Fly</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Override Bin Shortage</span></p></td>"
        End If
        ' A trailing empty cell is added to the header row before the table and body are closed.
        ' The string is then handed to HtmlToClipBoard with no further changes.
        html1 = html1 + "<td></td></tr></table></body>"

        HtmlToClipBoard(html1)

    End Sub

    '*********************************************
    Public Shared Sub GetInventoryTransferTemplate()
        Clipboard.Clear()

        ' The title reuses the transaction layout with the sWNItemTransferEntry text and its own
        ' short tag. The version again comes from the executing assembly.
        Dim html1 As String = "<body lang=EN-US><font size=4><b>" + sWNItemTransferEntry + " </font><font size=1>(TIF - <span style='color:orange'>TitaniumGP v" + System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() + "</span>)</font></b>"
        html1 = html1 + "<BR>"
        html1 = html1 + "<font size=2>Use this template to create Item Transfers using TitaniumGP</font>"
        html1 = html1 + "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' The options line is the same expression as in the transaction template, so all three
        ' templates report the flags in the same wording and order.
        html1 += "<BR><b><span style='color:blue'>Options: " & If(TemplateAllFields, "Extended", "Regular") & If(TemplateUpdate, ", Update", "") & If(TemplateMultiDocument, ", MultiDocument", "") & If(TemplateAA, ", Analytical Accounting", "") & If(TemplateIncludeExchangeRate, ", Exchange Rate", "") & "</span></b>"
        html1 = html1 + "<BR><BR><table>"


        html1 = html1 + "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"

        html1 = html1 + "<tr>"
        If TemplateMultiDocument Then
            ' These four hint cells line up with Batch Number, Document Number, Document Date and
            ' Note Text. Unlike the transaction template, there is no Document Type cell.
            html1 = html1 + "<td></td><td><font size=1>If exists, paste process will be rejected</font></td><td><font size=1>Default Today</font></td><td><font size=1>Up to 8000 Characters \n for line feed</font></td>"
        End If
        ' Quantity comes right after ItemNo in this template, so the Base UofM hint sits two cells
        ' later, under Unit Of Measure, instead of directly after ItemNo.
        html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td>"
        html1 = html1 + "<td><font size=1></font></td>"
        html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1>Base UofM will default if left blank</font></p></td>"
        html1 = html1 + "<td><p align=Left><span style='color:black'>"
        ' Together with the cell started on the previous line, these cells fill Unit Cost, From
        ' Location, To Location, From Bin and To Bin. All of them are left without hints.
        html1 = html1 + "<font size=1></font></p></td><td></td><td></td><td></td><td></td>"
        If TemplateAllFields Then
            ' The two quantity-type hints line up with From Quantity Type and To Quantity Type.
            ' Each lists the codes 1 to 5, with 1 (On hand) shown in bold.
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1><B>1=On hand</B>; 2=Returned; 3=In use; 4=In service; 5=Damaged</font></p></td>"
            html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1><B>1=On hand</B>; 2=Returned; 3=In use; 4=In service; 5=Damaged</font></p></td>"
        End If
        ' These two empty cells are written in every mode. In extended mode they sit under
        ' Inventory Account and Inventory Account For Offset, which places the TRXQTY note from
        ' the next line under Override Quantity Flag.
        html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1></font></p></td><td><p align=Left><span style='color:black'><font size=1></font></p></td>"
        If TemplateAllFields Then html1 = html1 + "<td><p align=Left><span style='color:black'><font size=1>0=Reset TRXQTY with Qty Avail; 1=Override Qty Avail and use TRXQTY</font></p></td>"
        ' The hint row is closed and the spacer row is added in a single statement, before the
        ' header row opens.
        html1 = html1 + "</tr><tr></tr><tr>"
        If TemplateMultiDocument Then
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Batch Number</span><span style='color:red'>*</span></b></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Document Number</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Document Date</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Note Text</span></p></td>"
        End If
        ' ItemNo is the only item column with a red asterisk. Quantity, From Location, To
        ' Location, From Bin and To Bin are bold but carry no asterisk.
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>ItemNo</span><span style='color:red'>*</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Quantity</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Unit Of Measure</span></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Unit Cost</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>From Location</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>To Location</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>From Bin</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>To Bin</span></b></p></td>"
        If TemplateAllFields Then
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>From Quantity Type</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>To Quantity Type</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Inventory Account</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Inventory Account For Offset</span></p></td>"
            html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Override Quantity Flag</span></p></td>"
        End If
        ' SerialLot is written in every mode and is always the last header, after the extended
        ' block when TemplateAllFields is set.
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>SerialLot</span></p></td>"
        html1 = html1 + "</tr></table></body>"

        HtmlToClipBoard(html1)

    End Sub

    '*********************************************
    Public Shared Sub GetInvBinToBinTransferTemplate()
        Clipboard.Clear()

        ' Unlike the other two titles, there is no short tag before the version inside the
        ' parentheses.
        Dim html1 As String = "<body lang=EN-US><font size=4><b>" + sWNIvBinToBinTransfer + " </font><font size=1>( <span style='color:orange'>TitaniumGP v" + System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() + "</span>)</font></b>"
        html1 = html1 + "<BR>"
        html1 = html1 + "<font size=2>Use this template to create Inv. Bin to Bin Transfer using TitaniumGP</font>"
        html1 = html1 + "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        html1 += "<BR><b><span style='color:blue'>Options: " & If(TemplateAllFields, "Extended", "Regular") & If(TemplateUpdate, ", Update", "") & If(TemplateMultiDocument, ", MultiDocument", "") & If(TemplateAA, ", Analytical Accounting", "") & If(TemplateIncludeExchangeRate, ", Exchange Rate", "") & "</span></b>"
        html1 = html1 + "<BR><BR><table>"

        html1 = html1 + "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"

        ' Each of these fifteen hint cells matches a header below in order. For example, the
        ' seventh hint, about unit of measure, sits under Unit Of Measure, the seventh header.
        html1 = html1 + "<tr>"
        html1 = html1 + "<td>(s:17) If not supplied, next ID will be used</td>"
        html1 = html1 + "<td>If not supplied, user date will be used</td>"
        html1 = html1 + "<td>(s:15)</td>"
        html1 = html1 + "<td>(s:30)</td>"
        html1 = html1 + "<td>(s:10)</td>"
        html1 = html1 + "<td>Quantity type: 1=On hand (Default); 2=Returned; 3=In use; 4=In service; 5=Damaged</td>"
        ' This hint, together with the Quantity hint two cells later, states a paired rule for
        ' serial-numbered items: they must use the base unit of measure and transfer a quantity of
        ' 1.
        html1 = html1 + "<td>Unit of measure; if not passed in, default is with the base unit of measure; serial numbers must use base unit of measure and only one can be transferred at a time (s:8)</td>"
        html1 = html1 + "<td>(s:15)</td>"
        html1 = html1 + "<td>Quantity; if it is a serial-numbered quantity, it must be set to 1</td>"
        html1 = html1 + "<td>(s:15)</td>"
        ' The three 0/1 flag columns (Create Bin On The Fly, Reset Quantity Flag and Add
        ' Additional Serial Lot Numbers) are Numeric. This is why their headers use the #BDD7EE
        ' background.
        html1 = html1 + "<td>Create bin on the fly: 0=False; 1=True</td>"
        html1 = html1 + "<td>Reset quantity flag: 0=Do not reset QUANTITY to the quantity available; 1=Reset QUANTITY to the quantity available in the bin</td>"
        html1 = html1 + "<td>Add additional serial lot numbers to an existing document: 0=Do not allow; 1=Allow</td>"
        html1 = html1 + "<td>Serial or lot number; required if the item is serial or lot numbered (s:20)</td>"
        html1 = html1 + "<td>Expiration Date: Can be used to select a specific lot layer.</td>"
        ' This fragment is written inside the row after the last hint cell, just before the row is
        ' closed.
        html1 = html1 + "<font size=1></font></p>"
        html1 = html1 + "</tr>"


        ' The spacer row follows the hint row here as well, so all three templates share the same
        ' row structure: legend, hints, spacer, headers.
        html1 = html1 + "</tr><tr></tr><tr>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Document Number</p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Document Date</p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Reason Code</p></td>"
        ' Item Number, Site Id, Bin (Transfer From), Quantity and To Bin (Transfer To) carry the
        ' red asterisk. In each of these, the asterisk sits inside the bold label text.
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Item Number <span style='color:red'>*</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Site Id <span style='color:red'>*</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Type</p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Unit Of Measure</p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Bin (Transfer From) <span style='color:red'>*</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Quantity<span style='color:red'>*</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>To Bin (Transfer To) <span style='color:red'>*</span></b></p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Create Bin On The Fly</p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Reset Quantity Flag</p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Add Additional Serial Lot Numbers To An Existing Document</p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Serial Or Lot Number</p></td>"
        html1 = html1 + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Expiration Date</p></td>"
        ' The table is closed right after the last header, with no trailing empty cell, and the
        ' markup goes to HtmlToClipBoard exactly as the other two templates do.
        html1 = html1 + "</tr></table></body>"

        HtmlToClipBoard(html1)

    End Sub

End Class
