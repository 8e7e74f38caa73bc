Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Reflection

Partial Class tgpPasteTemplates

    ''' <summary>
    ''' Builds the sales document paste template as one HTML table and puts it on the clipboard. The
    ''' four Template* flags add or drop whole column groups. The notes row and the header row must
    ''' get the same number of cells for each flag combination, or the notes land under the wrong
    ''' headers.
    ''' </summary>
    Public Shared Sub GetSalesOrderTemplate()

        ' sHtml accumulates the whole clipboard payload through repeated concatenation. It is
        ' handed on only once the table is closed, so the clipboard never receives a partial table
        ' from this method.
        Dim sHtml As String
        ' Holds the setup query text. It is assigned only in multi-document or update mode, where
        ' the user-defined column labels are looked up.
        Dim sSOP As String
        ' The command object is created up front but gets a connection and text only inside the
        ' multi-document or update branch. In regular create mode it is never executed.
        Dim cmd As New SqlCommand
        ' Assigned only by ExecuteReader in that same branch, so it stays unset when neither
        ' TemplateMultiDocument nor TemplateUpdate is true.
        Dim reader As SqlDataReader

        ' Any exception ends the method after showing its message. Because the clipboard has already been cleared,
        ' a failure before HtmlToClipBoard leaves the clipboard empty rather than holding an older
        ' template.
        Try

            ' Cleared first so that a failed build never leaves an older template behind to be
            ' pasted by mistake.
            Clipboard.Clear()

            ' The version shown is read from the running assembly, so each copied template records
            ' which build produced it.
            sHtml = "<body lang=EN-US>" _
                & "<font size=4><b>Sales Order" & IIf(TemplateUpdate, " Update", "") & " Template </font>" _
                & "<font size=1>(TSST - <span style='color:orange'>TitaniumGP v" & Assembly.GetExecutingAssembly().GetName().Version.ToString() & "</span>)</font></b>"

            ' Line break between the title block and the usage instructions.
            sHtml = sHtml & "<BR>"
            ' Both instruction lines are fixed text. None of the template flags changes them.
            sHtml = sHtml + "<font size=2>Use this template to paste to Sales Documents using TitaniumGP</font>"
            sHtml = sHtml + "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
            sHtml = sHtml & "<BR>"

            ' The options line names the mode first, then each extra flag in a fixed order. For
            ' example, TemplateAllFields False, TemplateUpdate True and TemplateAA True give
            ' "Options: Regular, Update, Analytical Accounting".
            sHtml = sHtml + "<b><span style='color:blue'>Options: "
            ' IIf returns Object. The + operator concatenates here only because both branches are
            ' strings; a non-string branch would turn this into late-bound arithmetic.
            sHtml = sHtml + IIf(TemplateAllFields, "Extended", "Regular")
            sHtml = sHtml + IIf(TemplateUpdate, ", Update", "")
            sHtml = sHtml + IIf(TemplateMultiDocument, ", MultiDocument", "")
            ' TemplateAA and TemplateIncludeExchangeRate appear only in this label. Nothing
            ' further down in this method adds or drops columns for them.
            sHtml = sHtml + IIf(TemplateAA, ", Analytical Accounting", "")
            sHtml = sHtml + IIf(TemplateIncludeExchangeRate, ", Exchange Rate", "")
            ' Closes the blue bold span opened for the options label.
            sHtml = sHtml + "</span></b>"

            ' Row layout: colour legend, two blank rows, the notes row, a blank row, the header
            ' row, and in update mode a final "Update" row.
            sHtml = sHtml + "<BR><BR><table>"

            ' Legend for the header fill colours used below: #D8F6CE string, #BDD7EE numeric,
            ' #FFFFCC date. Each header added later should use the fill that matches its data
            ' type.
            sHtml = sHtml + "<tr>"
            ' The legend row has one label cell and three colour swatches. It is not aligned with
            ' the template columns in the rows below it.
            sHtml = sHtml + "<td style='text-align: center;font-size: xx-small;'>Definition:</td>"
            ' String swatch. The same fill marks every text column in the header row.
            sHtml = sHtml + "<td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td>"
            ' Numeric swatch, used by columns such as Type, Freight Amount and Quantity.
            sHtml = sHtml + "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td>"
            ' Date swatch, used by Doc Date, ReqShipDate, Credit Card Expiration Date and the two
            ' date-type user-defined columns.
            sHtml = sHtml + "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td>"
            sHtml = sHtml + "</tr>"

            ' The two empty rows put vertical space between the legend and the notes row.
            sHtml = sHtml + "<tr></tr>"

            sHtml = sHtml + "<tr></tr>"

            ' Opens the notes row. Each cell added from here to the closing tag must sit in the
            ' same position as its header in the later header row. That is why every block below
            ' mirrors a header block with the same condition and the same cell count.
            sHtml = sHtml + "<tr>"

            ' Notes for the Action and Rolldown headers, which only update mode adds.
            If TemplateUpdate = True Then

                ' Two blanks, under Action and Rolldown, the first two header cells in update
                ' mode.
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"

            End If

            ' Mirrors the document-header block of the header row, which uses the same condition.
            ' For example, with TemplateMultiDocument True and TemplateUpdate False this block
            ' adds 29 cells: Type, TypeID, Document No, Customer No, Customer Name, four more
            ' fields, Currency ID, seventeen address and amount fields, then Shipping Method and
            ' Trade Discount Amount.
            If TemplateMultiDocument = True Or TemplateUpdate = True Then
                ' Note for Type, a numeric column with codes 1 to 6.
                sHtml = sHtml + "<td>1=Quote; 2=Order; 3=Invoice; 4=Return; 5=Back order; 6=Fulfillment order</td>"
                ' Placeholder for TypeID, a header present only when not in update mode.
                If TemplateUpdate = False Then sHtml = sHtml + "<td></td>"
                ' Note for Document No.
                sHtml = sHtml + "<td>'New' will create a new document</td>"

                ' Blanks under Customer No and, only in multi-document mode, Customer Name. Update
                ' mode offers neither header, so it adds neither blank.
                If TemplateUpdate = False Then
                    ' Under Customer No.
                    sHtml = sHtml + "<td></td>"
                    ' Under Customer Name, which the header row adds under the same multi-document
                    ' condition.
                    If TemplateMultiDocument = True Then sHtml = sHtml + "<td></td>"
                End If

                ' Ship To Address, Doc Date, Batch ID, Default Site Id.
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                ' Placeholder for Currency ID, which appears only when not in update mode.
                If TemplateUpdate = False Then sHtml = sHtml + "<td></td>"
                ' Seventeen cells here, from Customer PO through Miscellaneous Amount.
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                ' Last of the seventeen, under Miscellaneous Amount. Adding or removing a cell in
                ' this run shifts every later note by one column.
                sHtml = sHtml + "<td></td>"

                ' Four cells for the tax schedule and taxable option headers: two blanks under
                ' Freight and Miscellaneous Tax Schedule, then the code lists under Freight and
                ' Miscellaneous Taxable Option.
                If TemplateAllFields = True Or TemplateUpdate = True Then

                    sHtml = sHtml + "<td></td>"
                    sHtml = sHtml + "<td></td>"
                    ' Under Freight Taxable Option, a numeric column. The code list shows which
                    ' numbers it takes.
                    sHtml = sHtml + "<td>0=Default from SOP setup; 1=Taxable; 2=Nontaxable; 3=Base on customers</td>"
                    ' Same code list, under Miscellaneous Taxable Option.
                    sHtml = sHtml + "<td>0=Default from SOP setup; 1=Taxable; 2=Nontaxable; 3=Base on customers</td>"

                End If

                ' Shipping Method and Trade Discount Amount.
                sHtml = sHtml + "<td></td>"
                ' Under Trade Discount Amount, the last header of the document-header block.
                sHtml = sHtml + "<td></td>"

            End If

            ' Eighteen cells for the line-item headers from ItemNo through Serial Lot, which the
            ' header row adds only outside update mode.
            If TemplateUpdate = False Then
                ' First cell, under ItemNo.
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                ' Sixth cell, under Override Bin Shortage.
                sHtml = sHtml + "<td>0=Do not override; 1=Override</td>"
                ' The remaining twelve blanks run from Quantity through Serial Lot.
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                ' Under Serial Lot, the last line-item header.
                sHtml = sHtml + "<td></td>"

            End If

            ' Seven blanks for the extended-only headers, DropShip through Quote Expiration Date.
            If TemplateAllFields = True Then
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
            End If

            ' Ten cells for the header and line comment columns, which are always present.
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            ' The line comment cells start here, after the five header comment cells.
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"

            ' Three blanks under Territory, SalesPerson and ReqShipDate, which the header row adds
            ' after the comment columns in update mode.
            If TemplateUpdate = True Then
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
            End If

            ' Thirteen cells, from Inventory Account through Item Tax Schedule ID.
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            sHtml = sHtml + "<td></td>"
            ' Under Item Tax Schedule ID, the last of the thirteen account and tax cells.
            sHtml = sHtml + "<td></td>"

            ' Eleven blanks, reserved for Tracking Number and the ten user-defined columns: two
            ' dates, three lists and five text fields. The header row adds these in this mode when
            ' the setup query returns a row.
            If TemplateMultiDocument = True Or TemplateUpdate = True Then
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
                sHtml = sHtml + "<td></td>"
            End If

            ' The payment group starts here and is present in every mode. Its notes sit under
            ' Payment Amount through Quantity Shortage Option, in the same order as the headers.
            sHtml = sHtml + "<td>Payment amount; required and used only when Action=1 or 3</td>"
            ' Short notes under Checkbook Id, Credit Card Name, Check Number, Credit Card Number
            ' and Authorization Code, in that order.
            sHtml = sHtml + "<td>(s:15)</td>"
            sHtml = sHtml + "<td>(s:15)</td>"
            sHtml = sHtml + "<td>(s:20)</td>"
            sHtml = sHtml + "<td>(s:20)</td>"
            sHtml = sHtml + "<td>(s:15)</td>"
            ' Blank under Credit Card Expiration Date.
            sHtml = sHtml + "<td></td>"
            ' Under Payment Types, a numeric column that takes the three listed codes.
            sHtml = sHtml + "<td>Payment types: 1=Cash deposit; 2=Check deposit; 3=Credit card </td>"
            sHtml = sHtml + "<td>Payment number/cash receipt number;  (s:20)</td>"
            ' Under Override Tax.
            sHtml = sHtml + "<td>1=Yes;0=No</td>"
            ' Under Quantity Shortage Option. The six codes are the values that numeric column
            ' takes.
            sHtml = sHtml + "<td>1=Sell balance; 2=Override shortage; 3=Back Order all; 4=Back Order balance;5=Cancel all;6=Cancel balance</td>"
            ' The same config call is made again before the header row. Both calls must return the
            ' same result, so that this note and the Check Credit Limit header are added together
            ' or not at all.
            If TgpCheckConfig("EnableCreditLimitColumn", "TitaniumGP", TGP_GlobalUserID, "", False, False) = "TRUE" Then
                ' Last cell of the notes row, under Check Credit Limit.
                sHtml = sHtml + "<td>0=Does not check credit limit;1=Checks credit limit (Default)</td>"
            End If
            ' Ends the notes row.
            sHtml = sHtml + "</tr>"

            ' The blank row separates the notes from the header row.
            sHtml = sHtml + "<tr></tr><tr>"
            ' Action and Rolldown come first in update mode. The final "Update" row puts its value
            ' under Action.
            If TemplateUpdate = True Then
                ' Action is a string column. In update mode the sample row puts the word Update in
                ' its cell.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Action</span></p></td>"
                ' Rolldown, the second update-only column.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Rolldown</span></p></td>"
            End If

            ' Document header columns. Headers marked with a red asterisk stand out from the rest.
            If TemplateMultiDocument = True Or TemplateUpdate = True Then
                ' Type takes the numeric document codes listed in the notes row, so it gets the
                ' numeric fill.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Type</span><span style='color:red'>*</span></b></p></td>"
                ' In update mode the existing document is identified by Type and Document No
                ' alone. TypeID, Customer No, Customer Name and Currency ID are not offered.
                If TemplateUpdate = False Then sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>TypeID</span></p></td>"
                ' Document No is marked required. The note above it says that New in this column
                ' creates a new document.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Document No</span><span style='color:red'>*</span></b></p></td>"
                If TemplateUpdate = False Then
                    ' Customer No is marked required and appears in every create mode that reaches
                    ' this block.
                    sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Customer No</span><span style='color:red'>*</span></b></p></td>"
                    ' Customer Name is offered only with TemplateMultiDocument, matching the blank
                    ' added under the same condition in the notes row.
                    If TemplateMultiDocument = True Then sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer Name</span></p></td>"
                End If
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ship To Address</span></p></td>"
                ' Doc Date is the only date-filled header in this block, and it is marked
                ' required.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><b><span style='color:black'>Doc Date</span><span style='color:red'>*</span></b></p></td>"
                ' Batch ID is also marked required. The required headers in this block are Type,
                ' Document No, Doc Date and Batch ID, plus Customer No outside update mode.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Batch ID</span><span style='color:red'>*</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Default Site Id</span></p></td>"
                ' Currency ID, like TypeID and Customer No, is left out in update mode.
                If TemplateUpdate = False Then sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Currency ID</span></p></td>"
                ' Start of the seventeen fields from Customer PO through Miscellaneous Amount,
                ' matched one for one by the seventeen blanks in the notes row.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer PO</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Payment Terms</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Bill To Address</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ship To Name</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address 1</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address 2</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address 3</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Contact Person</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Fax Number</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>City</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>State</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Zip Code</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Country</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone 1</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ups Zone</span></b></p></td>"
                ' Freight Amount and Miscellaneous Amount are the only numeric fields in this run
                ' of seventeen.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Freight Amount</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Miscellaneous Amount</span></b></p></td>"

                ' Tax schedule and taxable option columns appear in either extended or update
                ' mode.
                If TemplateAllFields = True Or TemplateUpdate = True Then
                    ' First of four. The two tax schedules are strings and the two taxable options
                    ' are numeric.
                    sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Freight Tax Schedule </p></td>"
                    sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Miscellaneous Tax Schedule </p></td>"
                    sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Freight Taxable Option</p></td>"
                    sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Miscellaneous Taxable Option</p></td>"
                End If

                ' Shipping Method and Trade Discount Amount close the document-header block in
                ' every mode that reaches it.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Shipping Method</p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Trade Discount Amount</span></b></p></td>"

            End If

            ' Line-item columns exist only when creating documents, not in update mode.
            If TemplateUpdate = False Then
                ' ItemNo is the first line-item column and is marked required.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>ItemNo</span><span style='color:red'>*</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Description</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>UofM</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Site ID</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Bin</span></b></p></td>"
                ' Override Bin Shortage takes 0 or 1, as the note under it shows, but it uses the
                ' string fill.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Override Bin Shortage</span></b></p></td>"
                ' Quantity is the other required line-item column.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Quantity</span><span style='color:red'>*</span></b></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity On Hand</p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Returned</p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity In Use</p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity In Service</p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Damaged</p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity To Back Order</p></td>"
                ' Non IV, Unit Cost and Unit Price are numeric. Price Level and Serial Lot are
                ' strings.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Non IV</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Unit Cost</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Price Level</p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Unit Price</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Serial Lot</span></p></td>"
            End If

            ' Extended-only columns. Territory, SalesPerson and ReqShipDate from this group are
            ' also added after the comment columns in update mode.
            If TemplateAllFields = True Then
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>DropShip</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Territory</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>SalesPerson</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>MarkDown</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>MarkDown Percentage</span></p></td>"
                ' ReqShipDate and Quote Expiration Date get the date fill.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>ReqShipDate</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Quote Expiration Date</span></p></td>"
            End If

            ' Ten comment columns, five for the header and five for the line, present in every
            ' mode.
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Header Comment Id</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Header Comment 1</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Header Comment 2</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Header Comment 3</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Header Comment 4</p></td>"
            ' Line Comment Id begins the line comment group.
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment Id</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment 1</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment 2</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment 3</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Comment 4</p></td>"

            ' In update mode these three columns come after the comment columns rather than in the
            ' extended group. The notes row reserves three blanks at the same point.
            If TemplateUpdate = True Then
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Territory</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>SalesPerson</span></p></td>"
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>ReqShipDate</span></p></td>"
            End If

            ' Thirteen account and tax columns, present in every mode.
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Inventory Account</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Cost Of Goods Sold Account</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Sales Account</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Markdowns Account</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Returns Account</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>In Use Account</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>In Service Account</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Damaged Account</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Distribution Reference</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ship To Tax Schedule Id</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Line Tax Amount</p></td>"
            ' Iv Item Taxable is the only numeric column in this group.
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Iv Item Taxable</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Item Tax Schedule ID</p></td>"

            ' Tracking Number and the user-defined field columns appear only in multi-document or
            ' update mode.
            If TemplateMultiDocument = True Or TemplateUpdate = True Then
                ' Tracking Number comes first and is added whether or not the setup query returns
                ' a row.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tracking Number</span></p></td>"

                ' Only the label columns used below are read. TOP 1 takes whichever single row the
                ' setup table returns.
                sSOP = " SELECT TOP 1 USRDFPR1, USRDRPR2, USRDRPR3, USRDRPR4, USRDRPR5, USRDRPR6, USRDRPR7, USRDRPR8, USRDRPR9, USRDRP10, USRDRP11, USRDRP12, " _
                & "USRDFPR13, USRDFPR14, USRDFPR15, USRDFPR16, USRDFPR17 " _
                & "FROM SOP40100 "

                ' Runs on the shared connection the rest of the class uses, not on a connection
                ' owned by this method.
                SConnOpen(False)
                ' The command uses the shared sConn opened by SConnOpen just above. This method
                ' does not close that connection.
                cmd.Connection = sConn
                cmd.CommandType = CommandType.Text
                cmd.CommandText = sSOP
                ' ExecuteReader is called with no behaviour flags, so closing the reader later
                ' leaves the connection open.
                reader = cmd.ExecuteReader

                ' When no setup row is read, none of the ten user-defined headers is added. Only
                ' Tracking Number then precedes the payment columns.
                If reader.Read Then
                    ' A blank or whitespace-only label falls back to a generic caption, so the
                    ' column still gets a header.
                    If reader.Item("USRDRPR4").ToString.Trim <> "" Then
                        ' The label is trimmed before use, so a stored value such as "  Region "
                        ' heads the column as "Region".
                        sHtml = sHtml & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>" & reader.Item("USRDRPR4").ToString.Trim & "</span></p></td>"
                    Else
                        ' Fallback caption for the first date field.
                        sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Date Field 1</span></p></td>"
                    End If
                    ' Second date-type field, filled yellow like the first.
                    If reader.Item("USRDRPR5").ToString.Trim <> "" Then
                        sHtml = sHtml & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>" & reader.Item("USRDRPR5").ToString.Trim & "</span></p></td>"
                    Else
                        sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Date Field 2</span></p></td>"
                    End If

                    ' Columns 3 to 5 are the list fields, USRDFPR1, USRDRPR2 and USRDRPR3, in that
                    ' order.
                    If reader.Item("USRDFPR1").ToString.Trim <> "" Then
                        ' A non-blank USRDFPR1 replaces the List 1 caption.
                        sHtml = sHtml & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & reader.Item("USRDFPR1").ToString.Trim & "</span></p></td>"
                    Else
                        sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>List 1</span></p></td>"
                    End If
                    ' USRDRPR2 supplies the second list caption, or List 2 when blank.
                    If reader.Item("USRDRPR2").ToString.Trim <> "" Then
                        sHtml = sHtml & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & reader.Item("USRDRPR2").ToString.Trim & "</span></p></td>"
                    Else
                        sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>List 2</span></p></td>"
                    End If
                    ' USRDRPR3 supplies the third list caption, or List 3 when blank.
                    If reader.Item("USRDRPR3").ToString.Trim <> "" Then
                        sHtml = sHtml & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & reader.Item("USRDRPR3").ToString.Trim & "</span></p></td>"
                    Else
                        sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>List 3</span></p></td>"
                    End If
                    ' USRDRPR6 to USRDRP10 are text fields 1 to 5.
                    If reader.Item("USRDRPR6").ToString.Trim <> "" Then
                        sHtml = sHtml & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & reader.Item("USRDRPR6").ToString.Trim & "</span></p></td>"
                    Else
                        sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Text Field 1</span></p></td>"
                    End If
                    ' Second text field; it follows the same blank-to-fallback rule as the first.
                    If reader.Item("USRDRPR7").ToString.Trim <> "" Then
                        sHtml = sHtml & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & reader.Item("USRDRPR7").ToString.Trim & "</span></p></td>"
                    Else
                        sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Text Field 2</span></p></td>"
                    End If
                    If reader.Item("USRDRPR8").ToString.Trim <> "" Then
                        sHtml = sHtml & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & reader.Item("USRDRPR8").ToString.Trim & "</span></p></td>"
                    Else
                        sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Text Field 3</span></p></td>"
                    End If
                    If reader.Item("USRDRPR9").ToString.Trim <> "" Then
                        sHtml = sHtml & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & reader.Item("USRDRPR9").ToString.Trim & "</span></p></td>"
                    Else
                        sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Text Field 4</span></p></td>"
                    End If
                    ' USRDRP10 has a shorter column name than the others but is the fifth text
                    ' field and the last user-defined header.
                    If reader.Item("USRDRP10").ToString.Trim <> "" Then
                        sHtml = sHtml & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>" & reader.Item("USRDRP10").ToString.Trim & "</span></p></td>"
                    Else
                        sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Text Field 5</span></p></td>"
                    End If

                End If

                ' The reader is closed before the method continues building the HTML.
                reader.Close()
                ' The command is not used again in this method after this point.
                cmd = Nothing

            End If

            ' Eleven payment columns in every mode, matching the notes that begin with the payment
            ' amount note.
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Payment Amount</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Checkbook Id</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Credit Card Name</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Check Number</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Credit Card Number</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Authorization Code</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Credit Card Expiration Date</p></td>"
            ' Payment Types is numeric and takes codes 1 to 3, as listed in the notes row.
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Payment Types</p></td>"
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Payment Number</p></td>"
            ' Override Tax takes 1 or 0, per its note.
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Override Tax</p></td>"
            ' Quantity Shortage Option is numeric. Its codes 1 to 6 are listed in the notes row.
            sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Quantity Shortage Option</p></td>"

            ' This optional last column depends on a per-user setting read through TgpCheckConfig.
            ' It is added only when that call returns exactly "TRUE".
            If TgpCheckConfig("EnableCreditLimitColumn", "TitaniumGP", TGP_GlobalUserID, "", False, False) = "TRUE" Then
                ' Numeric column. Its note lists 0 and 1, with 1 marked as the default.
                sHtml = sHtml + "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Check Credit Limit</p></td>"
            End If

            ' Update mode adds a sample row whose first cell, under Action, holds "Update".
            If TemplateUpdate = True Then
                ' Closes the header row and opens one sample row.
                sHtml = sHtml + "</tr><tr>"
                ' The single cell falls under Action, the first header column in update mode.
                sHtml = sHtml + "<td>Update</td>"
                sHtml = sHtml + "</tr>"
            End If

            ' Closes the last open row, then the table and the body.
            sHtml = sHtml + "</tr></table></body>"

            ' Called only after the whole table is built, so a failure part-way leaves the cleared
            ' clipboard empty.
            HtmlToClipBoard(sHtml)

        Catch ex As Exception
            ' Only the exception message is shown. The exception is not rethrown, so the caller
            ' returns normally whether or not the template reached the clipboard.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

End Class
