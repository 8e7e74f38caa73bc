' Builds an HTML worksheet template for creating or updating vendor addresses and places it on the
' clipboard, so a user can paste it into a spreadsheet, fill it in and paste the range back. The
' single shared method reads the class-level Template flags; TemplateAllFields is the only one
' that changes which columns appear, while the rest only alter the options caption. Control runs
' in one straight pass: clear the clipboard, build the title, legend, hint row and header row as
' one string, then hand that string to HtmlToClipBoard. The hint row and header row are matched
' purely by cell position, so both must be edited together.
Imports System.Windows
Imports Microsoft.Office.Core
Imports CtlPL = Microsoft.Office.Core
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports MibeLor.TitaniumGP
Imports MibeLor.TGPWebVersion
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ServiceModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.OleDb
Imports Microsoft.Office.Tools.Excel
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Net.Mail
Imports Microsoft.Web.WebView2.Core
Imports System.Web.Script.Serialization
Imports System.Windows.Forms.DataVisualization
Imports GPConnect2018
Imports GPConnect2018.DSTableAdapters

Friend Partial Class tgpPasteTemplates

    ''' <summary>
    ''' Shared and parameterless, so callers rely only on the Template flags having been set
    ''' beforehand; the result is a side effect on the clipboard, not a return value.
    ''' </summary>
    Public Shared Sub GetVendorAddressTemplate()
        ' Clipboard.Clear empties the system clipboard first. If building the string fails
        ' partway, the clipboard is left empty rather than holding whatever was copied before;
        ' WinForms clipboard calls also require an STA thread.
        Clipboard.Clear()
        Dim strHTMLTable = "<body lang=EN-US><font size=4><b>Vendor Address Template </font><font size=1>(CPA - <span style='color:orange'>TitaniumGP v" + System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() + "</span>)</font></b>"
        strHTMLTable = strHTMLTable & "<BR>"
        strHTMLTable = strHTMLTable & "<font size=2>Use this template to create/update Vendor Addresses using TitaniumGP</font>"
        strHTMLTable = strHTMLTable & "<br><font size=2>Then, select the range including headers and paste in the GP Window using the Additional Menu</font>"
        ' The caption is made by plain concatenation: with TemplateAllFields and TemplateUpdate
        ' True and the other three False it reads "Options: Extended, Update". Only the first flag
        ' picks Extended or Regular; each of the others adds a suffix only when True, and apart
        ' from TemplateAllFields none of them adds or removes a column in this method.
        strHTMLTable = strHTMLTable & "<BR><b><span style='color:blue'>Options: " & If(TemplateAllFields = True, "Extended", "Regular") & If(TemplateUpdate = True, ", Update", "") & If(TemplateMultiDocument = True, ", MultiDocument", "") & If(TemplateAA = True, ", Analytical Accounting", "") & If(TemplateIncludeExchangeRate = True, ", Exchange Rate", "") & "</span></b>"
        ' One table holds three rows in order: the colour legend, the hint row, and the header row
        ' the user actually fills in.
        strHTMLTable = strHTMLTable & "<BR><BR><table>"
        ' The legend ties each background colour to a data type: #D8F6CE for string, #BDD7EE for
        ' numeric, #FFFFCC for date. The header cells below reuse exactly these hex values, so a
        ' colour changed here must also be changed on every matching header.
        strHTMLTable = strHTMLTable & "<tr><td style='text-align: center;font-size: xx-small;'>Definition:</td><td style='border:solid  windowtext 1.0pt; text-align: center; border-width: thin; font-size: xx-small; background:#D8F6CE'>String</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#BDD7EE'>Numeric</td><td style='border:solid windowtext 1.0pt;border-width: thin;text-align: center; border-width: thin; font-size: xx-small; background:#FFFFCC'>Date</td></tr>"
        ' This row carries per-column hints. Its cells carry no width or border, so each hint
        ' lands over the header in the same position only by its count of preceding cells.
        strHTMLTable = strHTMLTable & "<tr>"
        ' This text cell plus the empty cell after it take positions 1 and 2, above Vendor ID and
        ' Address Code, the two headers marked with a red asterisk.
        strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>Vendor number and Adddres Code must be entered</font></p></td><td></td>"
        ' The eight max-length hints on this and the next seven lines fill positions 3 through 10,
        ' which sit above Vendor Contact through Country. Inserting or removing a base header in
        ' that span shifts every later hint by one column.
        strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>Max length 60 chars</font></p></td>"
        strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>Max length 60 chars</font></p></td>"
        strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>Max length 60 chars</font></p></td>"
        strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>Max length 35 chars</font></p></td>"
        strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>Max length 29 chars</font></p></td>"
        strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>Max length 10 chars</font></p></td>"
        strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>Max length 6 chars</font></p></td>"
        strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>Max length 60 chars</font></p></td>"
        ' In extended mode the hint row continues from position 11. The empty cells are padding
        ' whose counts place each hint over the extended header it belongs to.
        If TemplateAllFields = True Then
            ' Thirteen empty cells fill positions 11 to 23, so the next hint lands at position 24,
            ' which is the Country Code header.
            strHTMLTable = strHTMLTable & "<td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td>"
            strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>Max length 6 chars</font></p></td>"
            ' Thirteen more empty cells fill positions 25 to 37, placing the following hint at
            ' position 38, above EFT Bank Type.
            strHTMLTable = strHTMLTable & "<td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td>"
            ' This hint sits over EFT Bank Type, one of the columns given the numeric colour in
            ' the header row.
            strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>US CANADA UK</font></p></td>"
            ' Five empty cells fill positions 39 to 43, so the next hint falls at position 44,
            ' which is GIRO Post Type.
            strHTMLTable = strHTMLTable & "<td></td><td></td><td></td><td></td><td></td>"
            ' The 1 and 2 codes are entered under the GIRO Post Type header, which is coloured as
            ' numeric.
            strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>1=Pure 2=Impure</font></p></td>"
            ' Nineteen empty cells fill positions 45 to 63, so the last two hints land at
            ' positions 64 and 65. Any change to this count misaligns both of them.
            strHTMLTable = strHTMLTable & "<td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td><td></td>"
            ' Position 64 sits over EFT Transfer Method; its codes run from 1 to 5.
            strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>1=Not Specified 2 = Business Account 3=Corporate Account 4=Personal Account 5=Foreign Account</font></p></td>"
            ' Position 65 sits over EFT Account Type; its codes run from 1 to 4, and it is the
            ' last hinted column. The two date columns at positions 66 and 67 get no hint cell.
            strHTMLTable = strHTMLTable & "<td><p align=Left><span style='color:black'><font size=1>1=Checking 2=Savings 3=General Ledger 4=Loan</font></p></td>"
        End If

        ' Closes the hint row, adds an empty row as a spacer, and opens the header row. The spacer
        ' keeps the hints apart from the header row that the user selects and pastes back.
        strHTMLTable = strHTMLTable & "</tr><tr></tr><tr>"
        ' Header cells share a fixed width of 151 and a solid border. The red asterisk on this
        ' cell and the next marks the two fields the hint row says must be entered.
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Vendor ID</span><span style='color:red'>*</span></b></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><b><span style='color:black'>Address Code</span><span style='color:red'>*</span></b></p></td>"
        ' Vendor Contact is position 3, the first column with a length hint above it.
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Vendor Contact</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address 1</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address 2</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Address 3</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>City</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>State</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Zip Code</span></p></td>"
        ' Country at position 10 is the last base column with a hint; UPS Zone, the phones and
        ' Fax, positions 11 to 15, get no hint in regular mode.
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Country</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>UPS Zone</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone Number 1</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone Number 2</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Phone 3</span></p></td>"
        strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Fax Number</span></p></td>"
        ' This block must stay in step with the hint block above: it adds headers at positions 16
        ' through 67, and the hint padding counts assume exactly this order.
        If TemplateAllFields = True Then
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Shipping Method</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Tax Schedule ID</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Email Purchase Orders</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Order Email Recipient</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Email PO Format</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Fax Purchase Orders</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Purchase Order Fax Number</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Fax PO Format</span></p></td>"
            ' Country Code is position 24, the column under the six-character hint added in
            ' extended mode.
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Country Code</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Declarant ID</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>E-Mail Address</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Web-Site Address</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Ftp Address</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Logon</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Password</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User-Defined Field 1</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>User-Defined Field 2</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Internet Information</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Messenger Address</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Email Bcc Address</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Email Cc Address</span></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Email To Address</span></p></td>"
            ' From here on, background colour marks the expected type. This header and the next
            ' two use the numeric colour, while most of the banking fields that follow stay
            ' string-coloured.
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>EFT Bank Type</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Foreign Bank</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Inactive</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Bank Name</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Bank Account</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Bank Branch</span></b></p></td>"
            ' GIRO Post Type is position 44, matching the 1=Pure 2=Impure hint.
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>GIRO Post Type</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Bank Code</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Bank Branch Code</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Bank Check Digit</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Building Society Roll No</span></b></p></td>"
            ' The bank identifiers here, such as IBAN and Swift Address, keep the string colour,
            ' so leading zeros and letters in them should not be treated as numbers.
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>International Bank Account Number</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Swift Address</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Customer/Vendor Country Code</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Delivery Country Code</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Bank Country Code</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Central Bank Code</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Address 1</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Address 2</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Address 3</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Address 4</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Regulatory Code 1</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>Regulatory Code 2</span></b></p></td>"
            ' Bank Info 7 at position 61 is numeric-coloured even though its neighbours are
            ' strings.
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>Bank Info 7</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Transit Routing Number</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#D8F6CE'><p align=center><span style='color:black'>EFT Currency ID</span></b></p></td>"
            ' EFT Transfer Method and EFT Account Type, positions 64 and 65, are the numeric
            ' columns whose code lists appear in the hint row.
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>EFT Transfer Method</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#BDD7EE'><p align=center><span style='color:black'>EFT Account Type</span></b></p></td>"
            ' The two closing columns use the date colour and are the only date fields in the
            ' template.
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>EFT Prenote Date</span></b></p></td>"
            strHTMLTable = strHTMLTable & "<td width=151 style='border:solid windowtext 1.0pt;background:#FFFFCC'><p align=center><span style='color:black'>EFT Termination Date</span></b></p></td>"

        End If

        ' Closing the header row, table and body at this point produces the same markup tail in
        ' both modes; only the number of columns differs, 15 in regular mode and 67 in extended
        ' mode.
        strHTMLTable = strHTMLTable & "</tr></table></body>"
        ' The complete HTML string is passed in one call, so the clipboard stays empty from the
        ' clear at the top until this call runs.
        HtmlToClipBoard(strHTMLTable)

    End Sub

End Class
