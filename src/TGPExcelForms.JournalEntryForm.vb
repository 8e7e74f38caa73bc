Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Windows.Forms

Partial Public Class TGPExcelForms

    ''' <summary>
    ''' Builds the journal-entry form on a new sheet in the active workbook: layout, header and line
    ''' labels, validation lists, debit and credit totals, balance and row status icons, and the
    ''' named cells that later code reads.
    ''' </summary>
    Friend Shared Sub TGPJEForm()
        ' Everything after this Try runs under one handler. The first exception ends the build,
        ' shows its message in a message box, and the method returns. Work done before the failure
        ' stays in the workbook, including the sheet that Worksheets.Add created, so a failure
        ' part way through leaves a partly built form sheet behind.
        Try
            Dim objBook As Excel.Workbook
            Dim objSheet As Excel.Worksheet
            ' objRange is reused for every block below. Each step reassigns it before using it, so
            ' a block acts only on the range set just above it.
            Dim objRange As Excel.Range
            Dim objInterior As Excel.Interior
            ' ActiveWorkbook is Nothing when no workbook is open. The Worksheets call that follows
            ' then raises, and the outer handler reports it without building anything.
            objBook = Globals.ThisAddIn.Application.ActiveWorkbook
            ' Worksheets.Add makes the new sheet active. The ActiveWindow, ActiveSheet, Select and
            ' Paste calls below all act on whatever sheet is active, so they depend on this sheet
            ' staying active.
            objSheet = objBook.Worksheets.Add()
            ' Columns C to G hold the form. A, B and H are narrow margins, and B also holds the
            ' row status icons.
            objSheet.Columns("A:A").ColumnWidth = 2
            objSheet.Columns("B:B").ColumnWidth = 2
            objSheet.Columns("C:C").ColumnWidth = 16
            objSheet.Columns("D:D").ColumnWidth = 32
            objSheet.Columns("E:E").ColumnWidth = 27
            objSheet.Columns("F:F").ColumnWidth = 19
            objSheet.Columns("G:G").ColumnWidth = 19
            objSheet.Columns("H:H").ColumnWidth = 2
            ' Excel rejects a sheet name that another sheet in the workbook already uses, that is
            ' too long, or that contains characters such as a slash or a colon. In that case this
            ' assignment raises, the outer handler shows the message, and the new sheet keeps its
            ' default name.
            objSheet.Name = TGPFunctions.GetWorksheetName("Form", "FIN", "JE", "")
            ' Runs before the validation lists and lookup formulas below, which refer to
            ' tbl_FIN_AccountsID, tbl_FIN_Accounts, tbl_FIN_Currency and
            ' tbl_FIN_FunctionalCurrency.
            TGPFunctions.CreateTGPListsWorksheet("FIN")
            ' These property keys and values tell later code which data set and tables this sheet
            ' belongs to. Changing a key or value breaks that lookup.
            objSheet.CustomProperties.Add("frmTGP_DataSet", "frmTGP_Form_JournalEntry")
            objSheet.CustomProperties.Add("frmTGP_Table1", "frmTGP_JournalEntryWork")
            objSheet.CustomProperties.Add("frmTGP_Table2", "frmTGP_JournalEntryLine")
            ' Only the four outer edges get thin continuous lines. Diagonals and inner lines are
            ' switched off, so the range reads as a single box.
            objRange = objsheet.Range("B2:F35")
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeLeft)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeRight)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            'sheet settings
            Globals.ThisAddIn.Application.ActiveWindow.DisplayGridlines = False
            ' C3:D13 is the header panel behind the labels in column C and the inputs in column D.
            ' Range.Select raises, and the outer handler catches it, when the range's sheet is not
            ' the active one.
            objRange = objSheet.Range("C3:D13")
            objRange.Select()
            With objRange.Interior
                .Pattern = XlPattern.xlPatternSolid
                .PatternColorIndex = XlPattern.xlPatternAutomatic
                .Color = 14799319
                .TintAndShade = 0
                .PatternTintAndShade = 0
            End With
            ' Column B next to the panel gets a horizontal gradient. Degree 0 runs the stops left
            ' to right, from the theme's Dark1 color at position 0 to the same color value used
            ' for the C3:D13 fill at position 1. The strip therefore blends into the panel along
            ' its right edge.
            objRange = objsheet.Range("B3:B13")
            objRange.Select()
            objInterior = objRange.Interior
            With objInterior
                .Pattern = XlPattern.xlPatternLinearGradient
                .Gradient.Degree = 0
                .Gradient.ColorStops.Clear()
            End With
            ' Because the default stops were cleared just before, the two Add calls below leave
            ' exactly two stops, at positions 0 and 1.
            With objRange.Interior.Gradient.ColorStops.Add(0)
                .ThemeColor = Microsoft.Office.Core.MsoThemeColorIndex.msoThemeColorDark1
                .TintAndShade = 0
            End With
            With objRange.Interior.Gradient.ColorStops.Add(1)
                .Color = 14799319
                .TintAndShade = 0
            End With
            objRange = objSheet.Range("E4")
            objRange = objSheet.Range("B2:F35")
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            ' Final frame around B2:H35. It takes the place of the B2:F35 frame drawn at the
            ' start, whose borders were cleared just above.
            objRange = objSheet.Range("B2:H35")
            ' Every border of B2:H35 is switched off first, and then the four outer edges are
            ' drawn thin and continuous. The frame now also takes in columns G and H.
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeLeft)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeRight)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            ' E3:G4 is the title band. The Journal Entry heading written to F4 next sits inside
            ' it.
            objRange = objSheet.Range("E3:G4")
            objRange.Select()
            With objRange.Interior
                .Pattern = XlPattern.xlPatternSolid
                .PatternColorIndex = XlPattern.xlPatternAutomatic
                .Color = 9856115
                .TintAndShade = 0
                .PatternTintAndShade = 0
            End With
            ' The alignment block below is written twice, and Excel keeps the last value of each
            ' property. F4 therefore ends up vertically centered rather than top-aligned, with
            ' general horizontal alignment and no wrapping.
            objRange = objSheet.Range("F4")
            objRange.Select()
            objRange.Value = "Journal Entry"
            objRange.Font.Size = 22
            objRange.Font.Bold = True
            With objRange.Font
                .ThemeColor = Microsoft.Office.Core.MsoThemeColorIndex.msoThemeColorDark1
                .TintAndShade = 0
            End With
            objRange.HorizontalAlignment = XlHAlign.xlHAlignGeneral
            objRange.VerticalAlignment = XlVAlign.xlVAlignTop
            objRange.WrapText = False
            objRange.Orientation = 0
            objRange.AddIndent = False
            objRange.IndentLevel = 0
            objRange.ShrinkToFit = False
            objRange.ReadingOrder = Excel.Constants.xlContext
            objRange.MergeCells = False
            objRange.HorizontalAlignment = XlHAlign.xlHAlignGeneral
            objRange.VerticalAlignment = XlVAlign.xlVAlignCenter
            objRange.WrapText = False
            objRange.Orientation = 0
            objRange.AddIndent = False
            objRange.IndentLevel = 0
            objRange.ShrinkToFit = False
            objRange.ReadingOrder = Excel.Constants.xlContext
            objRange.MergeCells = False
            objRange = objSheet.Range("G3")
            objRange.Select()
            ' A failure while adding the transaction type list only shows its message. The rest of
            ' the sheet is still built.
            Try
                Dim objActiveSheet As Excel.Worksheet
                ' This is the same sheet as objSheet only because the new sheet is still active.
                objActiveSheet = Globals.ThisAddIn.Application.ActiveSheet
                ' Builds "Standard,Reversing". The countdown leaves out the comma after the last
                ' item. An item that itself contained a comma would split into two list entries.
                Dim strX As List(Of String) = New List(Of String)() From {"Standard", "Reversing"}
                Dim strxResult As New System.Text.StringBuilder
                Dim strCount As Integer = strX.Count
                For Each str As String In strX
                    strxResult.Append(str)
                    strCount = strCount - 1
                    If strCount > 0 Then
                        strxResult.Append(",")
                    End If
                Next
                ' Formula1 is plain text here, not a range reference, so the list offers the
                ' literal items. Validation.Add raises if the cell already carries a rule, which
                ' cannot be the case on the sheet just created.
                objActiveSheet.Range("D6").Validation.Add(XlDVType.xlValidateList,
                                        Formula1:=strxResult.ToString())
                objRange = objSheet.Range("D6")
                ' Starts the transaction type at Standard, the first list item.
                objRange.Value = "Standard"
            Catch ex As Exception
                ' When this runs, D6 may be left without its list, without the Standard default,
                ' or without both, depending on which call raised.
                MessageBox.Show(ex.Message)
            End Try
            objRange = objSheet.Range("C4:D4")
            objRange.Select()
            With objRange.Font
                .Name = "Calibri"
                .Size = 20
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
            objRange.HorizontalAlignment = XlHAlign.xlHAlignCenter
            objRange.VerticalAlignment = XlVAlign.xlVAlignTop
            objRange.WrapText = False
            objRange.Orientation = 0
            objRange.AddIndent = False
            objRange.IndentLevel = 0
            objRange.ShrinkToFit = False
            objRange.MergeCells = False
            ' The merged C4:D4 holds the company name across both columns. The font settings after
            ' the merge replace the ones set before it, so the size ends at 18.
            objRange.Merge()
            With objRange.Font
                .Name = "Calibri"
                .Size = 18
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
            objRange.HorizontalAlignment = XlHAlign.xlHAlignLeft
            objRange.VerticalAlignment = XlVAlign.xlVAlignTop
            objRange.WrapText = False
            objRange.Orientation = 0
            objRange.AddIndent = False
            objRange.IndentLevel = 0
            objRange.ShrinkToFit = False
            objRange.MergeCells = True
            ' The company name is copied in as a fixed value when the form is built. Later changes
            ' to TitaniumGP.TGP_GlobalCompanyName do not reach this cell.
            objRange.Value = TitaniumGP.TGP_GlobalCompanyName
            ' D8 is the input named frmTGP_JEHdr_SourceDoc further down, so GJ becomes the
            ' starting source document. D8 gets no validation list in this method, so the user can
            ' type any other value over it.
            objRange = objSheet.Range("D8")
            objRange.Value = "GJ"
            objRange.HorizontalAlignment = XlHAlign.xlHAlignGeneral
            objRange.VerticalAlignment = XlVAlign.xlVAlignTop
            objRange.WrapText = False
            objRange.Orientation = 0
            objRange.AddIndent = False
            objRange.IndentLevel = 0
            objRange.ShrinkToFit = False
            objRange.ReadingOrder = Excel.Constants.xlContext
            objRange.MergeCells = False
            With objRange.Font
                .ThemeColor = Microsoft.Office.Core.MsoThemeColorIndex.msoThemeColorLight1
                .TintAndShade = 0
            End With
            ' D5 carries the name frmTGP_JEHdr_JournalEntryNumber further down. It starts with the
            ' text *new, while the note attached to that name asks the user to leave it blank for
            ' a newly assigned number.
            objRange = objSheet.Range("D5")
            objRange.Value = "*new"
            ' D5:D6, the entry number and transaction type inputs, get thin lines on every edge
            ' and between the two cells, so each input shows as its own box. D8:D10 and G5:G12 get
            ' the same treatment below.
            objRange = objSheet.Range("D5:D6")
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeLeft)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeRight)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlInsideVertical)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlInsideHorizontal)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            objRange = objSheet.Range("D8:D10")
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeLeft)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeRight)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlInsideVertical)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlInsideHorizontal)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            objRange = objSheet.Range("G5:G12")
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeLeft)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeRight)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlInsideVertical)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlInsideHorizontal)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            ' The labels in F5:F9 sit beside the inputs in G5:G9. Those inputs are named further
            ' down as the batch, transaction date, reversing date and the two user-defined fields.
            objSheet.Range("F5").Value = "Batch ID*"
            objSheet.Range("F6").Value = "Transaction Date*"
            ' The borders of F7, F8 and F9 are reset before their labels go in, and F8 and F9 also
            ' lose their fill. These label cells stay plain beside the boxed inputs in column G.
            objRange = objSheet.Range("F7")
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            objSheet.Range("F7").Value = "Reversing Date"
            objRange = objSheet.Range("F8")
            objRange.Select()
            With objRange.Interior
                .Pattern = XlLineStyle.xlLineStyleNone
                .TintAndShade = 0
                .PatternTintAndShade = 0
            End With
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Value = "User Defined 1"
            objRange = objSheet.Range("F9")
            objRange.Select()
            With objRange.Interior
                .Pattern = XlLineStyle.xlLineStyleNone
                .TintAndShade = 0
                .PatternTintAndShade = 0
            End With
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Value = "User Defined 2"
            ' Each label in column C names the D input on its own row: C5 goes with D5, C6 with
            ' D6, and C8 to C10 with D8 to D10. Column C has no label in row 7, while D7 gets a
            ' TODAY formula further down.
            objRange = objSheet.Range("C5")
            objRange.Value = "Journal Entry"
            objRange = objsheet.Range("C6")
            objRange.Value = "Transaction Type*"
            objRange = objsheet.Range("C8")
            objRange.Value = "Source Document*"
            objRange = objsheet.Range("C9")
            objRange.Value = "Reference*"
            objRange = objsheet.Range("C10")
            objRange.Value = "CurrencyID*"
            ' Taller header row for the line grid captions.
            objSheet.Rows("15:15").RowHeight = 29.25
            ' The captions name the role of each grid column that later formulas rely on: C is the
            ' account, D the looked-up description, E the distribution reference, F the debit and
            ' G the credit. Rows 16 to 31 below them are the 16 entry lines.
            objRange = objSheet.Range("C15")
            objRange.Value = "Account"
            objRange = objSheet.Range("D15")
            objRange.Value = "Account Description"
            objRange = objSheet.Range("E15")
            objRange.Value = "Distribution Reference"
            'Debit 
            objRange = objSheet.Range("F15")
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Value = "Debit"
            'Credit
            objRange = objSheet.Range("G15")
            objInterior = objRange.Interior
            With objInterior
                .Pattern = XlLineStyle.xlLineStyleNone
                .TintAndShade = 0
                .PatternTintAndShade = 0
            End With
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Value = "Credit"
            ' The caption row gets a vertical gradient with Degree 90. It runs from the title
            ' band's color value at stop 0 to the panel's color value at stop 1, the same two
            ' values used for E3:G4 and C3:D13.
            objRange = objSheet.Range("C15:G15")
            objRange.Select()
            objRange.HorizontalAlignment = XlHAlign.xlHAlignGeneral
            objRange.VerticalAlignment = XlVAlign.xlVAlignCenter
            objRange.WrapText = False
            objRange.Orientation = 0
            objRange.AddIndent = False
            objRange.IndentLevel = 0
            objRange.ShrinkToFit = False
            objRange.ReadingOrder = Excel.Constants.xlContext
            objRange.MergeCells = False
            With objRange.Interior
                .Pattern = XlPattern.xlPatternLinearGradient
                .Gradient.Degree = 90
                .Gradient.ColorStops.Clear()
            End With
            With objRange.Interior.Gradient.ColorStops.Add(0)
                .Color = 9856115
                .TintAndShade = 0
            End With
            With objRange.Interior.Gradient.ColorStops.Add(1)
                .Color = 14799319
                .TintAndShade = 0
            End With
            With objRange.Font
                .ThemeColor = Microsoft.Office.Core.MsoThemeColorIndex.msoThemeColorDark1
                .TintAndShade = 0
            End With
            ' The size is set twice, and only the later value of 14 points remains on the
            ' captions.
            objRange.Font.Size = 12
            objRange.Font.Size = 14
            ' F16:G16 gets a top border that separates the captions from the amount columns.
            objRange = objSheet.Range("F16:G16")
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            objRange.Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            ' F16:F31 gets a right edge, which draws the dividing line between the debit and
            ' credit columns for all 16 entry rows. It also gets a top edge that matches the one
            ' on row 16.
            objRange = objSheet.Range("F16:F31")
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            objRange.Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeRight)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            ' Double bottom edge under the totals row.
            objRange = objSheet.Range("F32:G32")
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlContinuous
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlDouble
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThick
            End With
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            objRange = objSheet.Range("F32")
            objRange.Select()
            ' From F32, R[-16]C:R[-1]C is F16:F31, the whole line grid. Function 109 sums it and
            ' skips hidden rows. Pasting into G32 keeps the reference relative, so G32 sums
            ' G16:G31.
            objRange.Value = "=SUBTOTAL(109,R[-16]C:R[-1]C)"
            ' Copy puts F32 on the clipboard with its formula and its formatting. The Paste below
            ' writes both into G32.
            objRange.Copy()
            objRange = objSheet.Range("G32")
            objRange.Select()
            ' Paste targets the current selection on the active sheet, so the Select just before
            ' it decides where the formula lands.
            objSheet.Paste()
            ' E32 sits to the left of the two totals. The icon set added here is removed by the
            ' FormatConditions.Delete call further down and replaced by the rule that stays on the
            ' finished sheet.
            objRange = objSheet.Range("E32")
            objRange.Select()
            Dim icsAllRed As IconSetCondition
            ' AddIconSetCondition appends the new rule after any others on the cell.
            ' FormatConditions.Count therefore indexes it until it is moved to the front.
            icsAllRed = objRange.FormatConditions.AddIconSetCondition
            icsAllRed.IconSet = objBook.IconSets(XlIconSet.xl3Symbols)
            objRange.FormatConditions(objRange.FormatConditions.Count).SetFirstPriority()
            With icsAllRed
                .ReverseOrder = False
                .ShowIconOnly = False
            End With
            With objRange.FormatConditions(1).IconCriteria(2)
                .Type = XlConditionValueTypes.xlConditionValuePercent
                .Value = 33
                .Operator = 7
            End With
            With objRange.FormatConditions(1).IconCriteria(3)
                .Type = XlConditionValueTypes.xlConditionValuePercent
                .Value = 67
                .Operator = 7
            End With
            Globals.ThisAddIn.Application.CutCopyMode = XlCutCopyMode.xlCopy
            ' E32 holds ABS(F32-G32), the gap between total debits and total credits, and 0 means
            ' the entry balances. Example: 150 in debits and 100 in credits give 50.
            objRange.Value = "=ABS(RC[1]-RC[2])"
            ' The format 0 shows the gap as a whole number. Once the replacement icon set turns
            ' ShowIconOnly on, the number is hidden and only the icon is visible. The second
            ' alignment block here overrides the first one.
            objRange = objSheet.Range("E32")
            objRange.Select()
            objRange.NumberFormat = "0"
            objRange.HorizontalAlignment = XlHAlign.xlHAlignRight
            objRange.VerticalAlignment = XlVAlign.xlVAlignBottom
            objRange.WrapText = False
            objRange.Orientation = 0
            objRange.AddIndent = False
            objRange.IndentLevel = 0
            objRange.ShrinkToFit = False
            objRange.ReadingOrder = Excel.Constants.xlContext
            objRange.MergeCells = False
            objRange.HorizontalAlignment = XlHAlign.xlHAlignGeneral
            objRange.VerticalAlignment = XlVAlign.xlVAlignBottom
            objRange.WrapText = False
            objRange.Orientation = 0
            objRange.AddIndent = False
            objRange.IndentLevel = 0
            objRange.ShrinkToFit = False
            objRange.ReadingOrder = Excel.Constants.xlContext
            objRange.MergeCells = False
            ' C16:E16 gets only a dotted bottom edge. This is the rule line under the account,
            ' description and reference cells of the first entry row.
            objRange = objSheet.Range("C16:E16")
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlDot
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            objRange = objSheet.Range("C16:E16")
            objRange.Select()
            ' Copying row 16's dotted bottom border into C17:E31 gives every line row the same
            ' underline.
            objRange.Copy()
            objRange = objSheet.Range("C17:E31")
            objRange.Select()
            objSheet.Paste()
            objRange = objSheet.Range("F23")
            objRange.Select()
            Globals.ThisAddIn.Application.CutCopyMode = XlCutCopyMode.xlCopy
            ' The footer labels in C33:C35 are 9-point text. C33 and C34 are the cells named
            ' frmTGP_JEHdr_UserWhoEntered and frmTGP_JEHdr_Status below, so those names point at
            ' cells that start out holding the label text itself, User: and Status:. C35 ends at
            ' 10 points because its size is set again later.
            objRange = objSheet.Range("C33")
            objRange.Select()
            objRange.Font.Size = 9
            objRange.Value = "User: "
            objRange = objSheet.Range("C34")
            objRange.Select()
            objRange.Value = "Status: "
            objRange.Font.Size = 9
            objRange = objSheet.Range("C35")
            objRange.Select()
            objRange.Value = "Company ID: "
            objRange.Font.Size = 9
            objRange = objSheet.Range("C5")
            objRange.Select()
            objRange.Font.Bold = True
            objRange = objSheet.Range("C8:C10")
            objRange.Select()
            objRange.Font.Bold = True
            ' The batch label in F5 is set to 12 points and then to 14, so the later value stays.
            objRange = objSheet.Range("F5")
            objRange.Select()
            objRange.Font.Size = 12
            objRange.Font.Size = 14
            objRange.Font.Bold = True
            objRange = objSheet.Range("F6")
            objRange.Select()
            objRange.Font.Bold = True
            ' D7 is not among the names added below. The named transaction date is G6.
            objRange = objSheet.Range("D7")
            objRange.Select()
            ' TODAY() recalculates, so D7 shows the date of the latest recalculation, not the date
            ' the form was built.
            objRange.Value = "=TODAY()"
            objRange = objSheet.Range("E32")
            objRange.Select()
            ' Deletes every conditional format on E32, so the icon set added next is the only rule
            ' in effect there.
            objRange.Cells.FormatConditions.Delete()
            objRange = objSheet.Range("E32")
            objRange.Select()
            Dim icsAllRedb As IconSetCondition
            ' This is the icon set that stays on E32. XlIconSet.xl3Symbols has three icons, so
            ' IconCriteria 2 and 3 below set the two lower bounds that split the value into three
            ' bands.
            icsAllRedb = objRange.FormatConditions.AddIconSetCondition
            icsAllRedb.IconSet = objBook.IconSets(XlIconSet.xl3Symbols)
            ' SetFirstPriority moves the new rule to index 1, which is why the lines after it
            ' address the rule as FormatConditions(1).
            objRange.FormatConditions(objRange.FormatConditions.Count).SetFirstPriority()
            With icsAllRedb
                .ReverseOrder = False
                .ShowIconOnly = False
            End With
            ' Reversed order moves the first icon of the three-symbol set to the highest band. A
            ' zero difference shows the check, and a difference of 0.000001 or more shows the
            ' cross. ShowIconOnly hides the number itself. Example: totals of 100.00 and 99.99
            ' give 0.01 and the cross.
            With objRange.FormatConditions(1)
                .ReverseOrder = True
                .ShowIconOnly = True
            End With
            ' Operator 5 is xlGreater and 7 is xlGreaterEqual.
            With objRange.FormatConditions(1).IconCriteria(2)
                .Type = XlConditionValueTypes.xlConditionValuePercent
                .Value = 0.000001
                .Operator = 5
            End With
            With objRange.FormatConditions(1).IconCriteria(3)
                .Type = XlConditionValueTypes.xlConditionValueNumber
                .Value = 0.000001
                .Operator = 7
            End With
            ' Right and bottom alignment are applied again after the icon rule. They replace the
            ' general horizontal alignment left by the earlier block.
            objRange.HorizontalAlignment = XlHAlign.xlHAlignRight
            objRange.VerticalAlignment = XlVAlign.xlVAlignBottom
            objRange.WrapText = False
            objRange.Orientation = 0
            objRange.AddIndent = False
            objRange.IndentLevel = 0
            objRange.ShrinkToFit = Microsoft.Office.Core.MsoTriState.msoFalse
            objRange.ReadingOrder = Excel.Constants.xlContext
            objRange.MergeCells = False
            objRange = objSheet.Range("C33:C35")
            objRange.Select()
            objRange = objSheet.Range("C35")
            objRange.Font.Size = 10
            ' G10:G12 lose the borders drawn earlier over G5:G12. The header inputs in G5:G9 get
            ' dotted borders next.
            objRange = objSheet.Range("G10:G12")
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
            ' The five header inputs get dotted lines on every edge and between the cells. These
            ' replace the thin continuous lines drawn earlier over G5:G12.
            objRange = objSheet.Range("G5:G9")
            objRange.Select()
            objRange.Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
            objRange.Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
            With objRange.Borders(XlBordersIndex.xlEdgeLeft)
                .LineStyle = XlLineStyle.xlDot
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeTop)
                .LineStyle = XlLineStyle.xlDot
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlDot
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlEdgeRight)
                .LineStyle = XlLineStyle.xlDot
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlInsideVertical)
                .LineStyle = XlLineStyle.xlDot
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            With objRange.Borders(XlBordersIndex.xlInsideHorizontal)
                .LineStyle = XlLineStyle.xlDot
                .ColorIndex = 0
                .TintAndShade = 0
                .Weight = XlBorderWeight.xlThin
            End With
            objRange = objSheet.Range("C15:G31")
            objRange.Select()
            Globals.ThisAddIn.Application.CutCopyMode = XlCutCopyMode.xlCopy
            ' These sheet-level names are what later code reads to collect the entry, so a renamed
            ' name must also be renamed wherever it is read. The detail name is built from the
            ' address of C15:G31, which includes header row 15.
            objSheet.Names.Add("frmTGP_JEDet", objRange.Address)
            ' Name.Comment sets the note that Excel shows for a name in the Name Manager. Only the
            ' entry number name gets a note here, and the batch name gets one in the loop below.
            objSheet.Names.Add("frmTGP_JEHdr_JournalEntryNumber", "D5").Comment = "Journal Entry , leave blank to select the new number assigned by Dynamics GP"
            objSheet.Names.Add("frmTGP_JEHdr_TransactionType", "D6")
            objSheet.Names.Add("frmTGP_JEHdr_SourceDoc", "D8")
            objSheet.Names.Add("frmTGP_JEHdr_Reference", "D9")
            objSheet.Names.Add("frmTGP_JEHdr_CurrencyID", "D10")
            objSheet.Names.Add("frmTGP_JEHdr_BatchNumber", "G5")
            objSheet.Names.Add("frmTGP_JEHdr_TransactionDate", "G6")
            objSheet.Names.Add("frmTGP_JEHdr_ReversingDate", "G7")
            objSheet.Names.Add("frmTGP_JEHdr_UserDefined1", "G8")
            objSheet.Names.Add("frmTGP_JEHdr_UserDefined2", "G9")
            objSheet.Names.Add("frmTGP_JEHdr_UserWhoEntered", "C33")
            objSheet.Names.Add("frmTGP_JEHdr_Status", "C34")
            ' Names.Item is 1-based, so the loop runs from 1 to Count inclusive. Contains would
            ' also match any longer name that includes this text.
            Dim x As Integer = objSheet.Names.Count
            Dim i As Integer = 1
            Do Until i > x
                'changing comment
                If objSheet.Names.Item(i).Name.ToString.Contains("frmTGP_JEHdr_BatchNumber") Then
                    ' The batch name got no note when it was added above, so this loop is where it
                    ' receives one.
                    objSheet.Names.Item(i).Comment = "BatchID, it does not exist, it will be created"
                End If
                i = i + 1
            Loop
            ' Row status code that the icon set on B16:B31 turns into a light. It returns 3 when
            ' the account is filled, exactly one of debit or credit is non-zero, their sum is
            ' positive and the distribution reference in E is filled. It returns 2 for the same
            ' row with E blank. It returns 1 when an account has both amounts or neither, or when
            ' an amount is present with no account. Otherwise it returns 0. Examples: C=1000,
            ' F=50, G=0, E="Rent" gives 3; the same row with E blank gives 2; C=1000, F=50, G=20
            ' gives 1; an empty row gives 0. A filled account with F=-5 and G=0 passes none of the
            ' tests and also gives 0.
            objRange = objSheet.Range("B16")
            objRange.Formula = "=IF(AND(TRIM(C16)<>""""," &
                               "OR(AND(F16<>0,G16=0),AND(F16=0,G16<>0))," &
                               "SUM(F16:G16)>0,TRIM(E16)<>""""),3," &
                               "IF(AND(TRIM(C16)<>""""," &
                               "OR(AND(F16<>0,G16=0),AND(F16=0,G16<>0))," &
                               "SUM(F16:G16)>0,TRIM(E16)=""""),2," &
                               "IF(OR(AND(TRIM(C16)<>""""," &
                               "F16<>0,G16<>0)," &
                               "AND(TRIM(C16)<>""""," &
                               "F16=0,G16=0)," &
                               "AND(TRIM(C16)=""""," &
                               "SUM(F16:G16)>0)),1,0)))"
            ' Copying B16 and pasting it over B17:B31 shifts every relative reference by row, so
            ' each B cell tests C, E, F and G of its own row. For example, B31 checks C31, E31 and
            ' F31:G31.
            objRange.Select()
            objRange.Copy()
            objRange = objSheet.Range("B17:B31")
            objRange.Select()
            objSheet.Paste()
            objRange = objSheet.Range("B16:B31")
            objRange.Select()
            Dim icsAllRedd As IconSetCondition
            icsAllRedd = objRange.FormatConditions.AddIconSetCondition
            ' xl4TrafficLights has four icons, which is why four criteria are set below.
            ' IconCriteria(1) is the lowest band and covers any value below 1.
            icsAllRedd.IconSet = objBook.IconSets(XlIconSet.xl4TrafficLights)
            objRange.FormatConditions(objRange.FormatConditions.Count).SetFirstPriority()
            With objRange.FormatConditions(1)
                .ReverseOrder = False
                .ShowIconOnly = True
            End With
            ' Band thresholds line up with the status codes from the column B formula: 0 gets no
            ' icon, 1 gets red, 2 yellow and 3 green. Each criterion reads as "value >= n",
            ' because Operator 7 is xlGreaterEqual.
            objRange.FormatConditions(1).IconCriteria(1).Icon = XlIcon.xlIconNoCellIcon
            With objRange.FormatConditions(1).IconCriteria(2)
                .Type = XlConditionValueTypes.xlConditionValueNumber
                .Value = 1
                .Operator = 7
                .Icon = XlIcon.xlIconRedCircleWithBorder
            End With
            With objRange.FormatConditions(1).IconCriteria(3)
                .Type = XlConditionValueTypes.xlConditionValueNumber
                .Value = 2
                .Operator = 7
                .Icon = XlIcon.xlIconYellowCircle
            End With
            With objRange.FormatConditions(1).IconCriteria(4)
                .Type = XlConditionValueTypes.xlConditionValueNumber
                .Value = 3
                .Operator = 7
                .Icon = XlIcon.xlIconGreenCircle
            End With
            ' Validation.Add raises when the range already has a rule, so the validation blocks
            ' from here on call Delete first. On a fresh sheet that Delete removes nothing, but it
            ' lets each block run again on a range that already has a rule.
            objRange = objSheet.Range("C16:C31")
            With objRange.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateList, AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Formula1:="=tbl_FIN_AccountsID")
                ' IgnoreBlank lets an entry line stay empty. InCellDropdown shows the
                ' tbl_FIN_AccountsID list as an arrow on each cell, and the input title and
                ' message appear when a cell in C16:C31 is selected.
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = "GP List"
                .ErrorTitle = ""
                .InputMessage = "Enter a valid GL Account"
                .ErrorMessage = ""
                .ShowInput = True
                ' With ShowError off, an account that is not in tbl_FIN_AccountsID is accepted
                ' without an alert. The column B status formula only tests whether C is blank, not
                ' whether the account exists.
                .ShowError = False
            End With
            Globals.ThisAddIn.Application.CutCopyMode = XlCutCopyMode.xlCopy
            objRange = objSheet.Range("G5")
            ' This expression rule is true when the batch ID in G5 is longer than 15 characters.
            ' Unlike the length rules that follow, no font or fill is assigned to it in this
            ' method.
            objRange.FormatConditions.Add(Type:=XlFormatConditionType.xlExpression, Formula1:="=LEN(G5)>15")
            objRange.FormatConditions(objRange.FormatConditions.Count).SetFirstPriority()
            ' Each length rule from here on recolors the font of a text cell that goes past its
            ' limit. It only colors the cell and does not block the entry.
            objRange = objSheet.Range("E16:E31")
            ' $E16 fixes the column while the row shifts, so each cell in E16:E31 tests its own
            ' text. Text longer than 30 characters recolors the font.
            objRange.FormatConditions.Add(Type:=XlFormatConditionType.xlExpression, Formula1:="=LEN($E16)>30")
            objRange.FormatConditions(objRange.FormatConditions.Count).SetFirstPriority()
            With objRange.FormatConditions(1).Font
                .Color = -16777024
                .TintAndShade = 0
            End With
            ' With StopIfTrue off, any lower-priority rules on the same cells still apply when the
            ' length test is true. The same setting follows each later length rule.
            objRange.FormatConditions(1).StopIfTrue = False
            objRange = objSheet.Range("D10")
            ' D10 starts as a formula that pulls the functional currency. Picking a value from the
            ' tbl_FIN_Currency list replaces the formula with a fixed value.
            objRange.Formula = "=tbl_FIN_FunctionalCurrency"
            ' With ShowError on, a typed currency that is not in tbl_FIN_Currency is refused with
            ' a stop alert. A blank entry is allowed because IgnoreBlank is on.
            With objRange.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateList, AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Formula1:="=tbl_FIN_Currency")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With
            ' G6 accepts only dates after the first day of 1900 and raises a stop alert for
            ' anything else, including plain text. It may be left blank because IgnoreBlank is on.
            ' For example, typing a word into G6 is refused.
            objRange = objSheet.Range("G6")
            With objRange.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateDate, AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Operator:=XlFormatConditionOperator.xlGreater, Formula1:="1/1/1900")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With
            ' The reversing date in G7 follows the same date rule as G6, and blank is also allowed
            ' here.
            objRange = objSheet.Range("G7")
            With objRange.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateDate, AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Operator:=XlFormatConditionOperator.xlGreater, Formula1:="1/1/1900")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With
            objRange = objSheet.Range("G8")
            ' Flags User Defined 1 text longer than 30 characters. G9 and D9 get the same rule
            ' below.
            objRange.FormatConditions.Add(Type:=XlFormatConditionType.xlExpression, Formula1:="=LEN(G8)>30")
            objRange.FormatConditions(objRange.FormatConditions.Count).SetFirstPriority()
            With objRange.FormatConditions(1).Font
                .Color = -16777024
                .TintAndShade = 0
            End With
            objRange.FormatConditions(1).StopIfTrue = False
            objRange = objSheet.Range("G9")
            objRange.FormatConditions.Add(Type:=XlFormatConditionType.xlExpression, Formula1:="=LEN(G9)>30")
            objRange.FormatConditions(objRange.FormatConditions.Count).SetFirstPriority()
            With objRange.FormatConditions(1).Font
                .Color = -16777024
                .TintAndShade = 0
            End With
            objRange.FormatConditions(1).StopIfTrue = False
            objRange = objSheet.Range("D9")
            objRange.FormatConditions.Add(Type:=XlFormatConditionType.xlExpression, Formula1:="=LEN(D9)>30")
            objRange.FormatConditions(objRange.FormatConditions.Count).SetFirstPriority()
            With objRange.FormatConditions(1).Font
                .Color = -16777024
                .TintAndShade = 0
            End With
            objRange.FormatConditions(1).StopIfTrue = False
            objRange = objSheet.Range("D16")
            ' Looks up the account typed in column C of the same row, exact match, in the second
            ' column of tbl_FIN_Accounts. An unknown or blank account gives an empty description
            ' instead of #N/A. AutoFill keeps RC[-1] relative, so each row from D16 to D31 reads
            ' its own C cell.
            objRange.FormulaR1C1 = "=IFNA(VLOOKUP(RC[-1],tbl_FIN_Accounts,2,FALSE),"""")"
            ' AutoFill copies the formula in D16 down through D31. The range passed to AutoFill
            ' has to begin with the source cell, and D16:D31 does.
            objRange.Copy()
            Globals.ThisAddIn.Application.CutCopyMode = XlCutCopyMode.xlCopy
            objRange.AutoFill(objSheet.Range("D16:D31"))
            ' Debit and credit cells accept only decimal numbers of zero or more and raise a stop
            ' alert otherwise. For example, -5 typed into F20 is refused, while 0 or a blank
            ' passes. The Comma style gives a thousands-separated display, which the NumberFormat
            ' set further down then replaces.
            objRange = objSheet.Range("F16:G31")
            With objRange.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateDecimal,
                    Operator:=XlFormatConditionOperator.xlGreaterEqual, Formula1:="0.00")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With
            objRange.Style = "Comma"
            ' Validation checks only values typed into a cell, not formula results. This rule on
            ' the SUBTOTAL cells therefore comes into play only if someone types over them.
            objRange = objSheet.Range("F32:G32")
            With objRange.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateDecimal,
                     Operator:=XlFormatConditionOperator.xlGreaterEqual, Formula1:="0.00")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With
            objRange = objSheet.Range("F33")
            ' F33 shows how far debits exceed credits, and G33 the reverse, so at most one of them
            ' is non-zero. Example: F32=150 and G32=100 give F33=50 and G33=0. Equal totals give 0
            ' in both.
            objRange.FormulaR1C1 = "=IF(R[-1]C>R[-1]C[1],R[-1]C-R[-1]C[1],0)"
            objRange = objSheet.Range("G33")
            ' G33 mirrors F33 with the columns swapped: it is G32 minus F32 when credits exceed
            ' debits, and 0 otherwise. For example, F32=80 and G32=120 give G33=40.
            objRange.FormulaR1C1 = "=IF(R[-1]C>R[-1]C[-1],R[-1]C-R[-1]C[-1],0)"
            objRange = objSheet.Range("F16:G33")
            ' The positive section uses #,###.00, so 0.5 displays as .50 with no leading zero.
            ' Negatives use #,##0.00, so -0.5 displays as (0.50).
            objRange.NumberFormat = "_(* #,###.00_);_(* (#,##0.00);_(* """"??_);_(@_)"
            ' AllowEditRanges mark areas that users may edit once the sheet is protected. Range1
            ' covers every column right of H, Range2 every row below 35, Range3 row 1 and Range4
            ' column A, so the form block B2:H35 falls outside all four. This method does not call
            ' Protect, so the ranges have no effect until the sheet is protected. Adding a title
            ' the sheet already uses raises an error, and a new sheet has none.
            objSheet.Protection.AllowEditRanges.Add("Range1", objSheet.Range("I:XFD"))
            objSheet.Protection.AllowEditRanges.Add("Range2", objSheet.Range("36:1048576"))
            objSheet.Protection.AllowEditRanges.Add("Range3", objSheet.Range("1:1"))
            objSheet.Protection.AllowEditRanges.Add("Range4", objSheet.Range("A:A"))
            ' G5, the batch ID input, is selected last, so the finished form opens with the cursor
            ' on that cell.
            objRange = objSheet.Range("G5")
            objRange.Select()
        Catch ex As Exception
            ' Any exception not caught by the inner Try ends the build here with a plain message
            ' box. Nothing is rolled back, and because the Sub returns normally, the caller gets
            ' no sign that the build failed.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
