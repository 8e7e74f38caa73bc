' Sets up fixed cells of a purchase order worksheet so they accept and show amounts and dates in
' set formats. Each range gets its validation rule first, then its number format, then font or
' alignment. The number formats at the end replace the format the Comma style set earlier, so the
' order of steps decides what the cells show.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Excel
Imports System.Data
Imports System.Data.OleDb
Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel
Imports MsForms = System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Net.Mail
Partial Public Class TGPExcelForms

    ''' <summary>
    ''' Applies validation, number formats, font and alignment to fixed cells of the purchase order
    ''' sheet. Any exception stops the remaining steps and is passed on to the caller, as later steps depend
    ''' on earlier ranges and the table existing.
    ''' </summary>
    Friend Shared Sub TGPPOForm_Format(ByVal activeWorkbook As Excel.Workbook, ByVal newWorksheet As Excel.Worksheet)
        Try
            With newWorksheet.Range("G16:I31")
                With .Validation
                    ' Existing rules are cleared first because Validation.Add raises an error on a
                    ' range that already holds validation.
                    .Delete()
                    ' Only decimals of zero or more pass, so entering -1.5 is rejected; with
                    ' AlertStyle left missing, Excel uses its default stop alert.
                    .Add(Type:=XlDVType.xlValidateDecimal, AlertStyle:=System.Type.Missing, Operator:= _
                         XlFormatConditionOperator.xlGreaterEqual, _
                    Formula1:="0.00")
                    ' Blank cells pass the rule, so unused order lines stay valid.
                    .IgnoreBlank = True
                    .InCellDropdown = True
                    .InputTitle = ""
                    .ErrorTitle = ""
                    .InputMessage = ""
                    .ErrorMessage = ""
                    .ShowInput = True
                    .ShowError = True
                End With
                ' The Comma style is applied before the custom format below, which then replaces
                ' the style's number part.
                .Style = "Comma"
            End With
            With newWorksheet.Range("M16:N31").Validation
                .Delete()
                ' Dates before 1/1/1900, the first date Excel stores as a serial number, are
                ' refused.
                .Add(Type:=XlDVType.xlValidateDate, AlertStyle:=System.Type.Missing, Operator:= _
                     XlFormatConditionOperator.xlGreaterEqual, _
                Formula1:="1/1/1900")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With
            ' I37 shares this rule but gets its own currency format further down.
            With newWorksheet.Range("I32:I37").Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateDecimal, AlertStyle:=System.Type.Missing, Operator:= _
                     XlFormatConditionOperator.xlGreaterEqual, _
                Formula1:="0.00")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With
            ' A zero shows as an empty string padded to digit width, so unused lines look blank.
            newWorksheet.Range("G16:I31").NumberFormat = "_(* #,###.00_);_(* (#,##0.00);_(* """"??_);_(@_)"
            ' Unlike the lines above, a zero here prints as 0.00.
            newWorksheet.Range("I32:I36").NumberFormat = "_(* #,###.00_);_(* (#,##0.00);_(* """"0.00_);_(@_)"
            With newWorksheet.Range("I37")
                ' A zero total shows as a dash with the dollar sign.
                .NumberFormat = "_($* #,##0.00_);_($* (#,##0.00);_($* ""-""??_);_(@_)"
                .Select()
                With .Font
                    .Name = "Calibri"
                    .Size = 12
                    .Strikethrough = False
                    .Superscript = False
                    .Subscript = False
                    .OutlineFont = False
                    .Shadow = False
                    .Underline = XlUnderlineStyle.xlUnderlineStyleNone
                    .ThemeColor = XlThemeColor.xlThemeColorLight1
                    .TintAndShade = 0
                    .ThemeFont = XlThemeFont.xlThemeFontMinor
                End With
            End With
            newWorksheet.Range("D11:D13").NumberFormat = TitaniumGP.TGPDateFormat
            ' The structured reference covers every column of table frmTGP_PODet2 from the first
            ' named header through the second, inclusive.
            newWorksheet.Range("frmTGP_PODet2[[Line Promised Ship Date]:[Line Promise Date]]").NumberFormat = TitaniumGP.TGPDateFormat
            With newWorksheet.Range("D7")
                .HorizontalAlignment = XlHAlign.xlHAlignLeft
                .Select()
            End With
            With newWorksheet.Range("D5:D13")
                .HorizontalAlignment = XlHAlign.xlHAlignLeft
                .Select()
            End With
            ' This last Select leaves H5:I13 as the sheet's selection.
            With newWorksheet.Range("H5:I13")
                .HorizontalAlignment = XlHAlign.xlHAlignLeft
                .Select()
            End With
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace for the caller.
            Throw
        End Try
    End Sub
End Class
