' Builds an HTML table that describes the columns of a sales-document update sheet and places it
' on the clipboard. The table gives the user a titled sheet with hints and column captions.
' GetSalesOrderItemUpdateTemplate works in order: it reads one row of user-defined field captions
' from SOP40100 over the shared connection sConn, then writes a title and an option summary from
' the shared template flags. It then appends a hint row, a spacer row and a caption row, and hands
' the finished markup to HtmlToClipBoard. Hint cells and caption cells are matched only by their
' position within their rows. An optional credit-limit column is added to both rows under the same
' configuration check.
Partial Friend Class tgpPasteTemplates

    ''' <summary>
    ''' Takes no input and returns nothing, so its whole result is the clipboard content. Each call
    ''' queries SOP40100 again and reads the credit-limit setting again. The captions and the set of
    ''' columns therefore match the database and configuration at the moment of the call, not those
    ''' of any earlier template.
    ''' </summary>
    Public Shared Sub GetSalesOrderItemUpdateTemplate()
        Dim sCmd As New SqlClient.SqlCommand
        Dim sSQLCmd As String
        ' Holds the single setup row. Its values are copied out only after the title and the first
        ' hint cells have been built, so the reader must stay open and positioned on that row
        ' until the caption overrides run.
        Dim dR As SqlClient.SqlDataReader
        ' True only when the setup query returned a row. It guards every dR.Item access, because
        ' reading a column from a reader that has no current row throws.
        Dim bFlag As Boolean

        bFlag = False

        'For SOP Document Only
        sSQLCmd = " SELECT TOP 1 USRDFPR1, USRDRPR2, USRDRPR3, USRDRPR4, USRDRPR5, USRDRPR6, USRDRPR7, USRDRPR8, USRDRPR9, USRDRP10, USRDRP11, USRDRP12, USRDFPR13, USRDFPR14, USRDFPR15, USRDFPR16, USRDFPR17 FROM SOP40100 "

        ' SConnOpen prepares the shared connection sConn that the command then uses, so it must
        ' run before Connection is assigned and before ExecuteReader. The query asks for TOP 1
        ' with no ORDER BY, so when the table holds several rows the server chooses which one
        ' comes back. Seventeen columns are selected, but only the first ten are read below.
        SConnOpen(False)
        sCmd.Connection = sConn
        sCmd.CommandType = CommandType.Text
        sCmd.CommandText = sSQLCmd

        ' ExecuteReader runs the query at once. A failure here, such as a closed connection or a
        ' missing table, propagates out before Clipboard.Clear runs, so the user's existing
        ' clipboard content survives it.
        dR = sCmd.ExecuteReader

        ' Read moves to the first row. On an empty table it returns False, bFlag stays False, and
        ' every user-defined caption keeps its generic default such as List 1 or Text Field 5.
        If dR.Read Then
            bFlag = True
        End If

        ' The whole table is built in this one string by repeated concatenation and handed over in
        ' a single call at the end. No partial markup ever reaches the clipboard.
        Dim strHTML As String
        ' Empties the clipboard before the markup is built. If anything between here and
        ' HtmlToClipBoard throws, the user is left with an empty clipboard rather than the
        ' previous content. Windows Forms clipboard calls require a single-threaded apartment
        ' thread, so this method must run on the UI thread.
        Clipboard.Clear()

        strHTML = "<body lang=EN-US><font size=4><b>" & sWNSalesTransactionEntry & " Update </font><font size=1>(CII - <span style='color:orange'>TitaniumGP v" & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() & "</span>)</font></b>"
        strHTML = strHTML & "<BR>"
        ' These two lines are plain instructions for the user. The second tells them to include
        ' the headers in their selection, so the caption row built below is part of what they
        ' paste back.
        strHTML = strHTML & "<font size=2>Use this template to create Sales Documents using TitaniumGP</font>"
        strHTML = strHTML & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' Summarises the shared template flags. TemplateAllFields picks Extended or Regular, and
        ' each other flag that is True appends its own label. With TemplateAllFields and
        ' TemplateUpdate True and the rest False, the line reads "Options: Extended, Update". With
        ' every flag False it reads "Options: Regular".
        strHTML = strHTML & "<BR><b><span style='color:blue'>Options: " & If(TemplateAllFields, "Extended", "Regular") & If(TemplateUpdate, ", Update", "") & If(TemplateMultiDocument, ", MultiDocument", "") & If(TemplateAA, ", Analytical Accounting", "") & If(TemplateIncludeExchangeRate, ", Exchange Rate", "") & "</span></b>"

        ' Two line breaks separate the instructions from the table. The legend, hint, spacer and
        ' caption rows all live in this one table, so they share a single column grid and line up
        ' cell by cell.
        strHTML = strHTML & "<BR><BR><table>"
        ' Legend row: the first cell holds the label "Definition:", and the next three show the
        ' background colours used on the captions below. #D8F6CE marks String, #BDD7EE marks
        ' Numeric and #FFFFCC marks Date, so a caption's colour tells the user what kind of value
        ' its column takes.
        strHTML = strHTML & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' Opens the hint row. A hint appears above whichever caption has the same cell index in
        ' the caption row. Adding, removing or reordering a cell in either row therefore shifts
        ' every hint after that point relative to the captions.
        strHTML = strHTML & "<tr>"
        ' Lists the keywords the user may type in the Action column. The keywords are shown as
        ' plain text here and are not checked by this method.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>UpdateHeader, VoidDoc, DeleteDoc, AddLine, UpdateLine, DeleteLine, Purchase</td>"
        ' Type is entered as a numeric code. The hint maps 1 through 6 to document types, and the
        ' Type caption below carries the Numeric colour to match.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>1=Quote; 2=Order; 3=Invoice; 4=Return; 5=Back order; 6=Fulfillment order</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:21)</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"

        ' Declared on one line with a single As String, all ten variables are of type String in
        ' VB. Each starts with a generic caption, which the sheet shows when the setup query
        ' returns no row.
        Dim USRDFPR1, USRDRPR2, USRDRPR3, USRDRPR4, USRDRPR5, USRDRPR6, USRDRPR7, USRDRPR8, USRDRPR9, USRDRP10 As String
        USRDFPR1 = "List 1"
        USRDRPR2 = "List 2"
        USRDRPR3 = "List 3"
        USRDRPR4 = "Date Field 1"
        USRDRPR5 = "Date Field 2"
        USRDRPR6 = "Text Field 1"
        USRDRPR7 = "Text Field 2"
        USRDRPR8 = "Text Field 3"
        USRDRPR9 = "Text Field 4"
        USRDRP10 = "Text Field 5"

        ' With a row present, each caption is replaced by the trimmed column value, or by a
        ' generic caption when that value is blank. For example, a stored "  Region " becomes
        ' "Region". A NULL column yields an empty string from ToString, so the fallback applies.
        ' Each column is looked up by name twice, once for the test and once for the assignment.
        If bFlag Then
            If dR.Item("USRDFPR1").ToString.Trim <> "" Then USRDFPR1 = dR.Item("USRDFPR1").ToString.Trim Else USRDFPR1 = "List 1"
            If dR.Item("USRDRPR2").ToString.Trim <> "" Then USRDRPR2 = dR.Item("USRDRPR2").ToString.Trim Else USRDRPR2 = "List 2"
            If dR.Item("USRDRPR3").ToString.Trim <> "" Then USRDRPR3 = dR.Item("USRDRPR3").ToString.Trim Else USRDRPR3 = "List 3"
            If dR.Item("USRDRPR4").ToString.Trim <> "" Then USRDRPR4 = dR.Item("USRDRPR4").ToString.Trim Else USRDRPR4 = "Date Field 1"
            If dR.Item("USRDRPR5").ToString.Trim <> "" Then USRDRPR5 = dR.Item("USRDRPR5").ToString.Trim Else USRDRPR5 = "Date Field 2"
            If dR.Item("USRDRPR6").ToString.Trim <> "" Then USRDRPR6 = dR.Item("USRDRPR6").ToString.Trim Else USRDRPR6 = "Text Field 1"
            If dR.Item("USRDRPR7").ToString.Trim <> "" Then USRDRPR7 = dR.Item("USRDRPR7").ToString.Trim Else USRDRPR7 = "Text Field 2"
            If dR.Item("USRDRPR8").ToString.Trim <> "" Then USRDRPR8 = dR.Item("USRDRPR8").ToString.Trim Else USRDRPR8 = "Text Field 34"
            If dR.Item("USRDRPR9").ToString.Trim <> "" Then USRDRPR9 = dR.Item("USRDRPR9").ToString.Trim Else USRDRPR9 = "Text Field 4"
            If dR.Item("USRDRP10").ToString.Trim <> "" Then USRDRP10 = dR.Item("USRDRP10").ToString.Trim Else USRDRP10 = "Text Field 5"
        End If

        ' Hint cells resume here. Most of them are empty and serve only to advance the position,
        ' so that later hint text lands farther along the row under the cell-index pairing.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"

        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"

        ' These two cells carry no style attributes, so they render at the default font size and
        ' width, unlike the xx-small cells around them.
        strHTML = strHTML & "<td></td>"
        strHTML = strHTML & "<td></td>"

        ' The same taxable-option code list, 0 through 3, is written twice, once for each of two
        ' adjacent taxable-option columns. Like every hint, each copy's placement depends only on
        ' the number of cells before it.
        strHTML = strHTML & "<td>0=Default from SOP setup; 1=Taxable; 2=Nontaxable; 3=Base on customers</td>"
        strHTML = strHTML & "<td>0=Default from SOP setup; 1=Taxable; 2=Nontaxable; 3=Base on customers</td>"

        ' Another run of empty spacer cells. Removing one would move every later hint, including
        ' the line-sequence, quantity and markdown notes, one column to the left.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"

        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"

        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Line item sequence number; by default, the line item sequence number will be autoincremented by 16,384 for each SOP line if it is not passed in</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' The meaning of the quantity depends on the document type chosen in the Type column. On a
        ' quote it is the quantity to order, on an order or back order the quantity to invoice, on
        ' an invoice the billed quantity, and on a return the total quantity.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Quote=Quantity to order; Order and Bkorder=Quantity to invoice; Invoice=Billed quantity; Return=Total quantity</td>"

        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"

        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' Warns that using the markdown percent requires the header-level DEFPRICING element to be
        ' set to 1. The hint names error 67 as the result otherwise.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Markdown percent; if MRKDNPCT is utilized, in <taSopHdrIvcInsert> the element DEFPRICING must be set to 1 or error 67 will occur.</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"

        ' Flag hints for non-inventory and drop-ship lines. Both take small integer codes, and
        ' their captions below use the Numeric colour.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Non-inventory: 0=No; 1=Yes</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Drop ship flag 1=Drop ship</td>"
        ' Distinguishes an empty cell from an explicit blank. To pass a blank tax schedule ID on
        ' purpose, the user types two single quotes rather than leaving the cell empty.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Delivery method tax schedule ID; can be used to override the default delivery method tax schedule; if user wants to pass in a blank schedule ID, '' (tick tick) must be passed in for TAXSCHID (s:15)</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>IV item taxable; user can change item tax option per line: 0=Default; 1=Tax; 2=Nontax; 3=Based on customer</td>"
        ' Same two-single-quote convention for the item tax schedule ID. The preceding hint lets
        ' the item tax option be changed per line with codes 0 through 3.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Item tax schedule ID; if user wants to pass in a blank schedule ID, '' (tick tick) must be passed in for ITMTSHID (s:15)</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>(s:15)</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"

        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' Allocation-mode hints for serial and lot numbers share the same three codes: 0 for
        ' automatic, 1 for manual and 2 for mixed.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Autoallocate serial numbers on the fly: 0=Auto; 1=Manual; 2=Mixed</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Autoallocate lot numbers on the fly: 0=Auto; 1=Manual; 2=Mixed</td>"
        ' Per the hint, the canceled quantity is subtracted from the QUANTITY passed in. With
        ' QUANTITY 10 and QTYCANCE 3, the effective quantity is 7.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Quantity canceled; will subtract from the QUANTITY passed in</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Allocates quantities; 0=Use DOCID default; 1=Allocate quantities</td>"
        ' Per the hint, the quote quantity to invoice is added to QUANTITY and QTYCANCE to give
        ' the total quote amount. With values 5, 2 and 3, the total is 10.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Quote quantity to invoice; added to QUANTITY and QTYCANCE for total quote amount</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Total line quantity; used if total line quantity exceeds individual quantity amounts being sent in</td>"
        ' The free comment text holds up to 500 characters. It is used only when the four separate
        ' comment columns are empty.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Comment text; used only if COMMENT_1 through COMMENT_4 are not being used (s:500)</td>"
        ' Setting this flag to 1 requires a line item sequence number on the same row, because
        ' each kit component has to be tied to a line.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Manually passing kit components: 0=False; 1=True (if 1, LNITMSEQ is required)</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>1=Unit price and extended price will use default</td>"

        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151></td>"
        ' The cell beside this one is an empty spacer, and this text says the amount defaults from
        ' the unit price and quantity when left blank.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Will Use The Default Based On The Unit Price And Quantity Passed In </td>"
        ' The credit-limit hint is added only when the EnableCreditLimitColumn setting comes back
        ' as "TRUE". The caption row repeats this exact check, so both rows gain or lose a cell
        ' together and the offset between later hints and captions does not change.
        If TgpCheckConfig("EnableCreditLimitColumn", "TitaniumGP", TGP_GlobalUserID, "", False, False) = "TRUE" Then
            strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>0=Does not check credit limit;1=Checks credit limit (Default)</td>"
        End If
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>0=Do not override; 1=Override</td>"
        ' Quantity shortage codes 1 through 6 choose how a shortage is handled: sell the balance,
        ' override, back order all or the balance, or cancel all or the balance.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Quantity shortage option: 1=Sell balance; 2=Override shortage; 3=Back Order all; 4=Back Order balance; 5=Cancel all; 6=Cancel balance More information available in SOP Transaction General Information.</td>"
        ' Tells the user that the remove-payments value only applies when the row's Action is
        ' DeleteDoc.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Remove Payments, only used with DELETEDOC action </td>"

        ' Three recreate flags, for commissions, taxes and distributions. Each takes 0 to leave
        ' the existing records and 1 to rebuild them.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>0=Do not Create; 1=ReCreate Commissions</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>0=Do not Create; 1=ReCreate Taxes</td>"
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>0=Do not Create; 1=ReCreate Distribution</td>"
        ' The vendor ID is only relevant to rows whose Action is Purchase, for buying
        ' non-inventory items.
        strHTML = strHTML & "<td style='text-align: center;font-size: xx-small;' width=151>Vendor ID for use with purchase of Non Inventory Items (Action=Purchase)</td>"

        ' Closes the hint row. Its cell count depends on the credit-limit setting, exactly as the
        ' caption row's does.
        strHTML = strHTML & "</tr>"

        ' A spacer row of three cells, each holding a space, puts a visible gap between the hints
        ' and the captions. This lets the user start the selection at the caption row without
        ' taking in any hints.
        strHTML = strHTML & "<tr><td> </td><td> </td><td> </td></tr>"

        ' Opens the caption row. Each cell's background colour comes from the legend palette and
        ' states the expected value type for its column.
        strHTML = strHTML & "<tr>"
        ' A red asterisk marks a required column. Six captions carry it: Action, Type, Document
        ' No, Item Number, Quantity and Line Site ID.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Action<span style='color:red'>*</span></b></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Type<span style='color:red'>*</span></b></p></td>"

        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Document No<span style='color:red'>*</span></b></p></td>"
        ' Header columns for the batch, document date, customer PO, requested ship date and
        ' tracking number. All of them are coloured String, including the two date-like ones.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Batch No</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Document Date</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer PO</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>ReqShipDate</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tracking Number</p></td>"

        ' The ten user-defined captions use the names read from SOP40100 or their fallbacks. Their
        ' colours are fixed whatever the caption says: the first two are Date yellow and the
        ' remaining eight are String green.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>" & USRDFPR1 & "</span></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>" & USRDRPR2 & "</span></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & USRDRPR3 & "</span></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & USRDRPR4 & "</span></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & USRDRPR5 & "</span></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & USRDRPR6 & "</span></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & USRDRPR7 & "</span></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & USRDRPR8 & "</span></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & USRDRPR9 & "</span></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & USRDRP10 & "</span></p></td>"

        ' Freight and miscellaneous amounts, with their tax schedules, are coloured String. The
        ' two taxable-option captions that follow switch to Numeric.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Freight Amount</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Miscellaneous</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Freight Tax Schedule </p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Miscellaneous Tax Schedule </p></td>"

        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Freight Taxable Option</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Miscellaneous Taxable Option</p></td>"

        ' Header-level columns, from trade discount through the four header comments, all
        ' String-coloured.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Trade  Discount</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Shipping Method</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Rolldown</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Header Comment Id</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Header Comment 1</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Header Comment 2</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Header Comment 3</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Header Comment 4</p></td>"
        ' The line comment ID and four line comments mirror the header comment columns but apply
        ' to the individual line.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment Id</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment 1</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment 2</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment 3</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment 4</p></td>"
        ' Pricing and sales assignment columns: price level, territory and salesperson.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Price Level</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Sales Territory</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Salesperson Id</p></td>"
        ' The ship-to block runs from the primary ship-to address through fax. All of it is
        ' String-coloured, because codes and phone numbers are entered as text.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Primary Ship To Address</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ship To Name</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Contact Person</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Address 1</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Address 2</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Address 3c</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>City Per Ship To Line Item</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>State Per Ship To Line Item</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Zip Code Per Ship To Line Item</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Country Per Ship To Line Item</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone 1 Per Ship To Line Item</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone 2 Per Ship To Line Item</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone 3 Per Ship To Line Item</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Fax Per Ship To Line Item</p></td>"

        ' Print Phone Number is the only Numeric column inside the otherwise String address block.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Print Phone Number</p></td>"

        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Default Site ID</p></td>"
        ' Numeric sequence column that pairs with the Manually Passing Kit Components flag further
        ' right, which requires it.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Line Item Sequence Number</p></td>"

        ' Item Number is required on every line and is entered as text.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Item Number<span style='color:red'>*</span></b></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Item Description</p></td>"

        ' Quantity and Line Site ID are both required. Both captions carry the Numeric colour.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Quantity<span style='color:red'>*</span></b></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Line Site ID<span style='color:red'>*</span></b></p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Unit Price</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Extended Price</p></td>"

        ' Markdown can be given as an amount or as a percent. The percent column carries the
        ' DEFPRICING prerequisite described in the hint row.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Markdown Amount</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Markdown Percent</p></td>"

        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Auto Assign Bin </p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Unit Cost</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Tax Amount </p></td>"

        ' Six quantity-bucket columns, from on hand through back order, all Numeric.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity On Hand</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Returned</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity In Use</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity In Service</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Damaged</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity To Back Order</p></td>"

        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Non-Inventory</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Drop Ship</p></td>"

        ' The tax schedule IDs are String and the taxable flag between them is Numeric. This
        ' follows the two-single-quote convention for explicit blanks.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ship To Tax Schedule Id</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Iv Item Taxable</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Item Tax Schedule Id</p></td>"

        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Resource Planning</p></td>"

        ' These two captions carry the Date colour, the only other yellow captions besides the
        ' first two user-defined fields.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Fulfill Date</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Actual Ship Date</p></td>"

        ' Eight account overrides, from inventory through damaged, all String-coloured.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Inventory Account</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Cost Of Goods Sold Account</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Sales Account</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Markdowns Account</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Returns Account</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>In Use Account</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>In Service Account</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Damaged Account</p></td>"

        ' Allocation and quantity-control columns, all Numeric, except Comment Text, which is
        ' String and holds up to 500 characters.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Autoallocate Serial Numbers</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Autoallocate Lot Numbers</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Canceled</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Fulfilled</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Allocate</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quote Quantity To Invoice</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Total Line Quantity</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Comment Text</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Manually Passing Kit Components</p></td>"
        ' Default Pricing takes 1 to let unit and extended price use defaults. Unit Of Measure is
        ' text and Include Promotion is a numeric flag.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Default Pricing</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Unit Of Measure</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Include Promotion</p></td>"
        ' The same configuration check as in the hint row decides whether the Check Credit Limit
        ' caption appears. Both rows must keep using one condition so their cell counts change
        ' together.
        If TgpCheckConfig("EnableCreditLimitColumn", "TitaniumGP", TGP_GlobalUserID, "", False, False) = "TRUE" Then
            strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Check Credit Limit</p></td>"
        End If
        ' The trailing columns are bin-shortage override, shortage option, remove payments, three
        ' recreate flags and vendor ID. They run in the same order as their hints.
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Override Bin Shortage</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Shortage Option</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Remove Payments</p></td>"

        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Create Comm</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Create Taxes</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Create Dist</p></td>"
        strHTML = strHTML & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Vendor ID</p></td>"


        ' Closes the caption row, the table and the body in one append. The fragment has no html
        ' or head element around it.
        strHTML = strHTML & "</tr></table></body>"

        ' The only place this method writes the clipboard. Everything built above goes out in this
        ' single call, after the earlier Clear.
        HtmlToClipBoard(strHTML)

    End Sub


End Class
