' Builds and copies to the clipboard an HTML sheet that serves as a paste template for Payables
' transactions, one row per transaction. The single shared method assembles, in order, a title
' with the running assembly's version, instructions, an options line, a colour legend, a row of
' value hints, an empty row and a header row of coloured column titles. Several TitaniumGP flags
' decide which column groups appear, and the hint row is padded with empty cells so each hint sits
' above the header it describes. The finished markup goes to HtmlToClipBoard.
Imports System.Security.Cryptography
Imports TGPConn2018
Imports Microsoft.Office.Tools.Ribbon

Partial Friend Class tgpPasteTemplates

#Region "Get Templates"

    ''' <summary>
    ''' Every fragment is appended to one string in document order, so both the hint row and the
    ''' header row must receive their conditional groups in the same sequence and under the same
    ''' flags, or the hints drift under the wrong columns. Because it uses the Windows Forms
    ''' Clipboard, it has to run on an STA thread such as the UI thread.
    ''' </summary>
    Public Shared Sub GetPayableTransactionsTemplate()
        ' The clipboard is emptied before any markup is built, ahead of the single HtmlToClipBoard
        ' call at the end.
        System.Windows.Forms.Clipboard.Clear()

        ' The version comes from the assembly that contains this code, so the title always shows
        ' the add-in's own build number in Major.Minor.Build.Revision form.
        Dim html As String = "<body lang=EN-US><font size=4><b>Payables Transaction Template " _
                            & "</font><font size=1>(TPTE - <span style='color:orange'>TitaniumGP v" _
                            & Reflection.Assembly.GetExecutingAssembly().GetName.Version.ToString _
                            & "</span>)</font></b>"

        ' These instruction lines sit outside the table, so selecting only the table from the blue
        ' headers down leaves them out of the pasted range.
        html &= "<BR>"
        html &= "<font size=2>Use this template to create Payables transactions using TitaniumGP, one line per transaction (plus distribution)</font>"
        html &= "<br><font size=2>Then, select the range including blue headers and paste in the GP Window using the Additional Menu</font>"
        ' "Extended" or "Regular" always comes first, so each later option can simply start with a
        ' comma. For example, with all fields and multi-document on and the rest off, the line
        ' reads "Options: Extended, MultiDocument".
        html &= "<BR><b><span style='color:blue'>Options: " _
                & If(TitaniumGP.TemplateAllFields, "Extended", "Regular") _
                & If(TitaniumGP.TemplateUpdate, ", Update", "") _
                & If(TitaniumGP.TemplateMultiDocument, ", MultiDocument", "") _
                & If(TitaniumGP.TemplateAA, ", Analytical Accounting", "") _
                & If(TitaniumGP.TemplateIncludeExchangeRate, ", Exchange Rate", "") _
                & "</span></b>"
        ' The table holds three rows in this order: the legend, the hint row, then an empty row
        ' followed by the header row.
        html &= "<BR><BR><table>"
        ' The legend's three background colours (#D8F6CE string, #BDD7EE numeric, #FFFFCC date)
        ' are reused on the header cells below to show each column's expected data type.
        html &= "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td" _
                & " style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td>" _
                & "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td>" _
                & "<td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' This opens the hint row, which stays open until the "</tr>" at the start of the header
        ' block. Every conditional hint or spacer cell appended below therefore lands in this same
        ' row, and this first blank cell sits above Batch Number.
        html &= "<tr><td><p align=Left><span style='color:black'><font size=1> </font></p></td>"
        ' This hint sits above Document Type, which takes the numeric codes listed here.
        html &= "<td><font size=1><b>1=Invoice</b>  2=Finance Charge  3=Miscellaneous Charge  4=Return  5=Credit Memo</font> </td>"
        ' This empty cell sits above Doc. Date and keeps the next hint above Description.
        html &= "<td></td>"
        html &= "<td><font size=1>Max 30 Characters</Font></td>"
        ' In Regular mode the hint row stops after these four cells, because the header then has
        ' only the 16 basic columns.
        If TitaniumGP.TemplateAllFields Then
            ' Twelve spacers cover columns 5 to 16, Vendor Id through 1099 Amount, so the next
            ' hint lands in column 17.
            html &= "<td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td>"
            ' The account-type code list sits above Distr. Account Type 1.
            html &= "<td><p align=Left><span style='color:black'><font size=1>1=Cash; 2=Pay; 3=Avail; 4=Taken;5=Fnchg; 6=Purch; 7=Trade;8=Misc;9=Freight;10=Taxes; 11=Write; 12=Other;13=Gst; 14=Wh; 15=Unit;16=Round</font></p></td>"
            ' This note sits above Distr. Account Number 1.
            html &= "<td><p align=Left><span style='color:black'><font size=1>Up to 100 Dist Lines.</font></p></td>"
            If TitaniumGP.TemplateAA Then
                ' Five spacers match the five AA columns that the header inserts after
                ' distribution 1, so enabling AA shifts the hints and headers by the same amount.
                html &= "<td></td><td></td><td></td><td></td><td></td>"
            End If
            ' Thirty-three spacers cover the columns between Distr. Account Number 1 and 1099
            ' Type: the 4 remaining distribution-1 columns plus 6+6 for distributions 2 and 3, 1
            ' posting date, 5 cash, 5 check and 6 credit card (4+29). Adding or removing a header
            ' column in that span needs a matching change here.
            html &= "<td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td>"
            ' This hint sits above 1099 Type. The extra code 5 appears only when the
            ' DynamicsGPVersion string contains the substring "18.3" anywhere, since Contains is a
            ' plain substring test.
            html &= "<td><p align=Left><span style='color:black'><font size=1>Tax Type  " _
                & "2 - Dividend 3 - Interest 4 - Miscellaneous " _
                & If(TitaniumGP.DynamicsGPVersion.Contains("18.3"), "5 - NonEmployee Compensation", "") _
                & "</font></p></td>"
            ' This list of allowed box values sits above 1099 Box Number.
            html &= "<td><p align=Left><span style='color:black'><font size=1>1,1a,1b,2,2a,2b,2c,2d,3,4,5,6,7,8,9,10,11,13,14,15a,15b,16,18</font></p></td>"
        End If
        ' The AndAlso mirrors the header, where the exchange-rate group is nested inside the
        ' all-fields block, so these hints never appear without their columns.
        If TitaniumGP.TemplateAllFields AndAlso TitaniumGP.TemplateIncludeExchangeRate Then
            ' There are 14 cells for the 14 exchange-rate headers. The only text is in the 7th
            ' cell, which sits above Rate Expiration.
            html &= "<td></td><td></td><td></td><td></td><td></td><td></td><td>0=None 1=Daily</td><td></td><td></td><td></td><td></td><td></td><td></td><td></td>"
        End If

        ' This closes the hint row, adds an empty row and opens the header row. A red asterisk
        ' marks the five required columns: Batch Number, Document Type, Doc. Date, Vendor Id and
        ' Document Number. In Regular mode this header has exactly 16 columns.
        html &= "</tr>" _
        & "<tr></tr>" _
        & "<tr>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Batch Number</span><span style='color:red'>*</span></b></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><b><span style='color:black'>Document Type</span><span style='color:red'>*</span></b></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><b><span style='color:black'>Doc. Date</span><span style='color:red'>*</span></b></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Description</span></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Vendor Id</span><span style='color:red'>*</span></b></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address Id</span></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Remit Address</span></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Payment Terms</span></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Document Number</span><span style='color:red'>*</span></b></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>PO Number</span></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Purchases</span></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Trade Discount</span></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Freight</span></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Miscellaneous</span></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Tax</span></b></p></td>" _
        & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>1099 Amount</span></b></p></td>"
        ' Extended mode appends the groups below, giving 65 columns in total with neither option
        ' on, 70 with AA and 84 with both AA and exchange rate.
        If TitaniumGP.TemplateAllFields Then
            html &= "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. Account Type 1</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. Account Number 1</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. Debit 1</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. Credit 1</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. Reference 1</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. COID 1</span></p></td>"
            ' The AA columns follow distribution 1 only. Distributions 2 and 3 have no AA columns,
            ' which is why the hint row needs exactly five extra spacers.
            If TitaniumGP.TemplateAA Then
                html &= "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>AA Amount 1</span></p></td>" _
                    & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>AA Assigned Percent 1</span></p></td>" _
                    & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>AA Distr Reference 1</span></p></td>" _
                    & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>AA TRX Dim 1</span></p></td>" _
                    & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>AA TRX Dim Code 1</span></p></td>"
            End If
            ' Distributions 2 and 3, posting date, the cash, check and credit card groups and the
            ' two 1099 columns come in this fixed order. The spacer count at the hint row depends
            ' on the number of columns in this block.
            html &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Distr. Account Type 2</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Distr. Account Number 2</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Distr. Debit 2</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Distr. Credit 2</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Distr. Reference 2</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Distr. COID 2</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. Account Type 3</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. Account Number 3</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. Debit 3</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. Credit 3</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. Reference 3</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Distr. COID 3</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Posting Date</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Cash Amount</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Cash Amount Checkbook Id</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Cash Document Number</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Cash Amount Date</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Cash Amount Payment Number</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Check Amount</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Check Amount Checkbook Id</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Check Document Number</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Check Amount Date</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#2E64FE'><p align=center><span style='color:black'>Check Payment Number</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Card Amount</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Card Payment Number</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Card Name</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Card Receipt Number</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Card Amount Date</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Credit Card Checkbook Id</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>1099 Type</span></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>1099 Box Number</span></p></td>"
            ' The 14 exchange-rate columns go between 1099 Box Number and the trailing
            ' discount/checkbook block, matching the position of their hints.
            If TitaniumGP.TemplateIncludeExchangeRate Then
                html &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Exchange Rate</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Rate Type Id</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Expiration Date</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Exchange Date</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Exchange Id Description</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Exchange Rate Source</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Rate Expiration</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Days To Increment</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Rate Variance</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Transaction Date Default</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Rate Calculation Method</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Previous Days Limits</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Date Limits</p></td>" _
                & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Time 1</p></td>"
            End If
            ' These last 12 columns close every Extended header and have no hints, so the hint row
            ' simply ends before them.
            html &= "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Discount Amount Available</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Discount Taken Amount</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Applied Discount Taken Amount</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Checkbook Id</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Checkbook Id For The Batch</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Shipping Method</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Schedule Id</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Due Date</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Discount Amount</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>Discount Date</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Currency Id</span></b></p></td>" _
            & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Notes</span></b></p></td>"
        End If
        ' This closes the header row, which is open in both modes, and then the table and body.
        html &= "</tr></table></body>"

        ' The whole markup is handed over in one call, so the clipboard is written only after the
        ' template is fully built.
        HtmlToClipBoard(html)
    End Sub

#End Region

End Class
