Imports TGPConnect
Imports Microsoft.Office
Imports Microsoft.Office.Interop.Excel
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Collections.Generic
Imports System.Net.Http
Imports System.Windows.Forms
Partial Public Class TGPExcelForms


    ''' <summary>
    ''' Builds a purchase order entry sheet in the active workbook. It lays out the header block,
    ''' two line tables and the totals block, then registers the sheet properties, tables and names
    ''' that tie each cell to a field of the purchase order data set. Any exception is caught below
    ''' and ignored. The new sheet stays in the workbook in whatever state it had reached.
    ''' </summary>
    Friend Shared Sub TGPPOForm()
        ' Every step of the build, down to the final Select of D5, runs inside this Try. A throw
        ' at any step skips all the steps after it. A failure early on therefore leaves a sheet
        ' without the tables, without the names and without the work of TGPPOForm_Formulas and
        ' TGPPOForm_Format.
        Try

            ' With no workbook open this is Nothing, and the Add below throws into the outer
            ' Catch.
            Dim workbook As Microsoft.Office.Interop.Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook

            ' Excel activates a newly added sheet. The ActiveWindow call and every Select further
            ' down rely on this sheet staying active.
            Dim wsformpo As Microsoft.Office.Interop.Excel.Worksheet = CType(workbook.Worksheets.Add(), Microsoft.Office.Interop.Excel.Worksheet)

            ' Inside this block a leading dot means the new sheet, except within a nested With,
            ' where it means the range, interior, font or border being set. Calls that must reach
            ' the sheet from inside a range block, such as the two pastes and the validation on
            ' D6, name wsformpo directly.
            With wsformpo

                .Columns("A:A").ColumnWidth = 2
                .Columns("B:B").ColumnWidth = 2
                ' Column C holds the header labels and, in rows 16 to 31, the line numbers. Column
                ' D holds the header values that get names further down, so it is wider than C.
                .Columns("C:C").ColumnWidth = 13
                .Columns("D:D").ColumnWidth = 20
                .Columns("E:E").ColumnWidth = 32
                .Columns("F:F").ColumnWidth = 15
                .Columns("G:G").ColumnWidth = 19
                .Columns("H:H").ColumnWidth = 14
                .Columns("I:I").ColumnWidth = 19
                ' Columns J and K are kept narrow as a gap between the first line table (C:I) and
                ' the second (L:P).
                .Columns("J:J").ColumnWidth = 2
                .Columns("K:K").ColumnWidth = 2
                ' These five widths match the second table's columns from left to right: account,
                ' promised ship date, promise date, item number and item description.
                .Columns("L:L").ColumnWidth = 19
                .Columns("M:M").ColumnWidth = 14
                .Columns("N:N").ColumnWidth = 14
                .Columns("O:O").ColumnWidth = 20
                .Columns("P:P").ColumnWidth = 32

                ' Setting Name throws if another sheet in the workbook already has the returned
                ' name. The outer Catch then ends the build before any lists worksheet call and
                ' before any cell is formatted.
                .Name = TGPFunctions.GetWorksheetName("Form", "PUR", "PO", "")
                ' These three calls run, one per module code, before any cell on the form is
                ' touched. If one of them throws, the outer Catch stops the build and the form
                ' stays a blank, named sheet with no custom properties, because those are added
                ' just after.
                TGPFunctions.CreateTGPListsWorksheet("PUR")
                TGPFunctions.CreateTGPListsWorksheet("INV")
                TGPFunctions.CreateTGPListsWorksheet("FIN")
                ' These three properties name the data set and its two tables. The names added
                ' below use the same prefixes: frmTGP_PurchaseOrderWork_ for header fields and
                ' frmTGP_PurchaseOrderLine_ for line columns.
                .CustomProperties.Add("frmTGP_DataSet", "frmTGP_Form_PurchaseOrder")
                .CustomProperties.Add("frmTGP_Table1", "frmTGP_PurchaseOrderWork")
                .CustomProperties.Add("frmTGP_Table2", "frmTGP_PurchaseOrderLine")

                ' Draws a thin frame on the four outer edges of B2:F35, with no inner or diagonal
                ' lines.
                With .Range("B2:F35")
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    With .Borders(XlBordersIndex.xlEdgeLeft)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeTop)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeBottom)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeRight)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    .Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
                End With
                ' DisplayGridlines belongs to the window, not the sheet. It only applies to this
                ' sheet because the new sheet is the active one.
                Globals.ThisAddIn.Application.ActiveWindow.DisplayGridlines = False

                With .Range("C3:D13")
                    .Select()
                    With .Interior
                        .Pattern = XlPattern.xlPatternSolid
                        .PatternColorIndex = XlPattern.xlPatternAutomatic
                        ' Interior.Color takes a single RGB number. The same number is the end
                        ' stop of the B3:B13 gradient and the second stop of both table header
                        ' gradients. The blends meet this fill only while all of them keep the
                        ' same value.
                        .Color = 14799319
                        .TintAndShade = 0
                        .PatternTintAndShade = 0
                    End With
                End With

                With .Range("B3:B13")
                    .Select()
                    With .Interior
                        ' Gradient at 0 degrees runs left to right across B3:B13, from the theme
                        ' dark colour to the same fill used on C3:D13.
                        .Pattern = XlPattern.xlPatternLinearGradient
                        .Gradient.Degree = 0
                        ' Clearing the stops first leaves exactly the two added just below, at
                        ' positions 0 and 1, whatever stops the gradient held before.
                        .Gradient.ColorStops.Clear()
                    End With
                    With .Interior.Gradient.ColorStops.Add(0)
                        .ThemeColor = Core.MsoThemeColorIndex.msoThemeColorDark1
                        .TintAndShade = 0
                    End With
                    With .Interior.Gradient.ColorStops.Add(1)
                        .Color = 14799319
                        .TintAndShade = 0
                    End With
                End With


                With .Range("E4")
                End With

                ' Clearing the inside borders of B2:J38 removes any border drawn earlier inside
                ' that area, including the frame set on B2:F35. Borders that must show have to be
                ' drawn after this point.
                With .Range("B2:J38")
                    .Select()
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
                End With

                ' Ends with a single thin frame around B2:J38 and no inner lines.
                With .Range("B2:J38")
                    .Select()
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    With .Borders(XlBordersIndex.xlEdgeLeft)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeTop)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeBottom)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeRight)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    .Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
                End With

                ' Fills the band E3:I4 behind the title written to G4. The fill number is the same
                ' one used as stop 0 of the C15:I15 and L15:P15 header gradients, so changing it
                ' here alone breaks that match.
                With .Range("E3:I4")
                    .Select()
                    With .Interior
                        .Pattern = XlPattern.xlPatternSolid
                        .PatternColorIndex = XlPattern.xlPatternAutomatic
                        .Color = 9856115
                        .TintAndShade = 0
                        .PatternTintAndShade = 0
                    End With
                End With

                ' Several alignment properties are set twice in a row here, and Excel keeps the
                ' last value written. The title therefore ends vertically centred rather than
                ' top-aligned. With WrapText off and general alignment, text too wide for G4 shows
                ' across H4 and I4 while those cells stay empty.
                With .Range("G4")
                    .Select()
                    .Value = "Purchase Order"
                    .Font.Size = 22
                    .Font.Bold = True
                    With .Font
                        .ThemeColor = Core.MsoThemeColorIndex.msoThemeColorDark1
                        .TintAndShade = 0
                    End With
                    .HorizontalAlignment = XlHAlign.xlHAlignGeneral
                    .VerticalAlignment = XlVAlign.xlVAlignTop
                    .WrapText = False
                    .Orientation = 0
                    .AddIndent = False
                    .IndentLevel = 0
                    .ShrinkToFit = False
                    .ReadingOrder = Excel.Constants.xlContext
                    .MergeCells = False
                    .HorizontalAlignment = XlHAlign.xlHAlignGeneral
                    .VerticalAlignment = XlVAlign.xlVAlignCenter
                    .WrapText = False
                    .Orientation = 0
                    .AddIndent = False
                    .IndentLevel = 0
                    .ShrinkToFit = False
                    .ReadingOrder = Excel.Constants.xlContext
                    .MergeCells = False
                End With

                ' This block only selects G3. The list and its default value go to D6, addressed
                ' through wsformpo rather than through the With range.
                With .Range("G3")
                    .Select()
                    Try
                        ' The PO type choices offered in D6. An entry may not contain a comma,
                        ' because the comma separates items in the validation list.
                        Dim thelist As List(Of String) = New List(Of String)
                        ' D6 is later named frmTGP_PurchaseOrderWork_POType, so these four strings
                        ' are the only values the cell accepts when a user types into it.
                        thelist.Add("Standard")
                        thelist.Add("Drop-Ship")
                        thelist.Add("Blanket")
                        thelist.Add("Drop-Ship Blanket")


                        ' The StringBuilder joins the list entries into the one comma-separated
                        ' text that Validation.Add takes as Formula1.
                        Dim singleResult As New System.Text.StringBuilder
                        ' i counts down so a comma goes after every item but the last. With 4
                        ' items this gives "Standard,Drop-Ship,Blanket,Drop-Ship Blanket" with 3
                        ' commas and no trailing one.
                        Dim i = thelist.Count
                        For Each result As String In thelist
                            singleResult.Append(result)
                            i = i - 1
                            If i > 0 Then singleResult.Append(",")
                        Next
                        ' Validation.Add throws if the cell already has validation. On a freshly
                        ' added sheet D6 has none.
                        wsformpo.Range("D6").Validation.Add(Type:=XlDVType.xlValidateList, Operator:=XlFormatConditionOperator.xlBetween, Formula1:=singleResult.ToString)
                        With wsformpo.Range("D6")
                            ' The default must match one of the list entries exactly, or the cell
                            ' starts with a value the list would reject.
                            .Value = "Standard"
                        End With

                    Catch ex As Exception
                        ' A failure here only shows the message. The inner Try lets the rest of
                        ' the sheet still be built.
                        MessageBox.Show(ex.Message)

                    End Try

                End With

                ' Settings on C4:D4 are applied in three passes, and only the last value of each
                ' property sticks. C4 ends unmerged, at font size 18, with general horizontal and
                ' top vertical alignment and the theme Light1 font colour, shown over the C3:D13
                ' fill.
                With .Range("C4:D4")
                    .Select()
                    With .Font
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
                    .HorizontalAlignment = XlHAlign.xlHAlignCenter
                    .VerticalAlignment = XlVAlign.xlVAlignTop
                    .WrapText = False
                    .Orientation = 0
                    .AddIndent = False
                    .IndentLevel = 0
                    .ShrinkToFit = False
                    .MergeCells = False
                    ' From here the range is merged. The MergeCells = False further down splits it
                    ' again, and the company name stays in C4.
                    .Merge()
                    With .Font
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
                    .HorizontalAlignment = XlHAlign.xlHAlignLeft
                    .VerticalAlignment = XlVAlign.xlVAlignTop
                    .WrapText = False
                    .Orientation = 0
                    .AddIndent = False
                    .IndentLevel = 0
                    .ShrinkToFit = False
                    .MergeCells = True
                    .Value = TitaniumGP.TGP_GlobalCompanyName

                    .HorizontalAlignment = XlHAlign.xlHAlignGeneral
                    .VerticalAlignment = XlVAlign.xlVAlignTop
                    .WrapText = False
                    .Orientation = 0
                    .AddIndent = False
                    .IndentLevel = 0
                    .ShrinkToFit = False
                    .ReadingOrder = Excel.Constants.xlContext
                    .MergeCells = False
                    With .Font
                        .ThemeColor = Core.MsoThemeColorIndex.msoThemeColorLight1
                        .TintAndShade = 0
                    End With
                End With

                'New
                With .Range("D5")
                    ' D5 starts with the text *new. It is the cell later named
                    ' frmTGP_PurchaseOrderWork_PONumber, so anything that reads that name sees
                    ' this text until the user replaces it.
                    .Value = "*new"

                End With

                ' D5:D13 gets thin lines on every edge and between every cell. It is drawn after
                ' B2:J38 was cleared, so this grid survives and marks the nine header value cells.
                With .Range("D5:D13")
                    .Select()
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    With .Borders(XlBordersIndex.xlEdgeLeft)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeTop)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeBottom)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeRight)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlInsideVertical)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlInsideHorizontal)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                End With

                .Range("G5").Value = "VendorID*"
                .Range("G6").Value = "Name"
                .Range("G11").Value = "CurrencyID"
                .Range("G12").Value = "Revision"
                .Range("G13").Value = "PO Status"

                With .Range("C5")
                    .Font.Size = 12
                    .Font.Bold = True
                    .Value = "PO Number"
                End With

                .Range("C6").Value = "PO Type*"
                .Range("C7").Value = "PO Date*"
                .Range("C8").Value = "Buyer*"
                .Range("C9").Value = "Allow Commit"
                .Range("C10").Value = "Hold"
                .Range("C11").Value = "Required Date"
                .Range("C12").Value = "Promise Date"
                .Range("C13").Value = "Prm.Ship Date"

                ' Taller header row leaves room for the wrapped two-line headers in M15 and N15.
                .Rows("15:15").RowHeight = 29.25

                ' Row 15 texts become the column names of the two tables added further down. Both
                ' tables are created with XlYesNoGuess.xlYes, which takes the first row of the
                ' range as headers. Each header cell is also given a frmTGP_PurchaseOrderLine_
                ' name.
                With .Range("C15")
                    .Font.Size = 12

                    .Value = "Line Number"
                End With

                With .Range("D15")

                    .Value = "Vendor Item"
                End With

                With .Range("E15")

                    .Value = "Vendor Item Description"
                End With

                With .Range("F15")
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
                    .Value = "UofM"
                End With

                With .Range("G15")

                    .Value = "Quantity Ordered"
                End With

                With .Range("H15")

                    .Value = "Unit Cost"
                End With

                With .Range("I15")

                    .Value = "Extended Cost"
                End With

                With .Range("L15")

                    .Value = "Purch/Inv. Account"
                End With

                With .Range("M15")

                    .Value = "Line Promised Ship Date"
                    .WrapText = True
                    .HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                    .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter

                End With

                With .Range("N15")

                    .Value = "Line Promise Date"
                    .WrapText = True
                End With

                With .Range("O15")

                    .Value = "Item No"
                End With

                With .Range("P15")

                    .Value = "Item Description"

                End With

                ' At 90 degrees the gradient runs vertically through each header cell. It goes
                ' from stop 0, the value used for the E3:I4 band, to stop 1, the value used for
                ' the C3:D13 fill. Header text is set to the theme Dark1 colour at size 12.
                With .Range("C15:I15")
                    .Select()
                    .HorizontalAlignment = XlHAlign.xlHAlignGeneral
                    .VerticalAlignment = XlVAlign.xlVAlignCenter
                    .WrapText = False
                    .Orientation = 0
                    .AddIndent = False
                    .IndentLevel = 0
                    .ShrinkToFit = False
                    .ReadingOrder = Excel.Constants.xlContext
                    .MergeCells = False

                    With .Interior
                        .Pattern = XlPattern.xlPatternLinearGradient
                        .Gradient.Degree = 90
                        .Gradient.ColorStops.Clear()
                    End With

                    With .Interior.Gradient.ColorStops.Add(0)
                        .Color = 9856115
                        .TintAndShade = 0
                    End With

                    With .Interior.Gradient.ColorStops.Add(1)
                        .Color = 14799319
                        .TintAndShade = 0
                    End With
                    With .Font
                        .ThemeColor = Core.MsoThemeColorIndex.msoThemeColorDark1

                        .TintAndShade = 0
                    End With
                    .Font.Size = 12
                End With

                ' Range-wide settings here reach every cell of L15:P15, including M15 and N15, so
                ' the wrap and centring given to those two above are replaced. WrapText ends False
                ' and horizontal alignment ends General. The gradient and font repeat the C15:I15
                ' header so both tables share one look.
                With .Range("L15:P15")
                    .Select()

                    .HorizontalAlignment = XlHAlign.xlHAlignGeneral
                    .VerticalAlignment = XlVAlign.xlVAlignCenter
                    .WrapText = False
                    .Orientation = 0
                    .AddIndent = False
                    .IndentLevel = 0
                    .ShrinkToFit = False
                    .ReadingOrder = Excel.Constants.xlContext
                    .MergeCells = False
                    With .Interior
                        .Pattern = XlPattern.xlPatternLinearGradient
                        .Gradient.Degree = 90
                        .Gradient.ColorStops.Clear()
                    End With
                    With .Interior.Gradient.ColorStops.Add(0)
                        .Color = 9856115
                        .TintAndShade = 0
                    End With
                    With .Interior.Gradient.ColorStops.Add(1)
                        .Color = 14799319
                        .TintAndShade = 0
                    End With
                    With .Font
                        .ThemeColor = Core.MsoThemeColorIndex.msoThemeColorDark1
                        .TintAndShade = 0
                    End With
                    .Font.Size = 12
                End With

                ' Top border on I32 separates the subtotal from the Extended Cost rows above it.
                With .Range("I32:I32")
                    .Select()
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
                    With .Borders(XlBordersIndex.xlEdgeTop)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    .Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
                End With

                With .Range("I32")
                    .Select()
                    ' Read in R1C1 form relative to I32, R[-16]C:R[-1]C spans I16:I31. That is the
                    ' Extended Cost column of every line row. Adding line rows past 31 means
                    ' widening this range.
                    .Value = "=SUM(R[-16]C:R[-1]C)"
                End With

                With .Range("I37")
                    .Select()
                    ' Relative to I37 this sums I32:I36 (Sub Total, Trade Discount, Freight,
                    ' Miscellaneous, Tax). Every one of them adds to Total, so a trade discount
                    ' lowers it only when entered as a negative amount.
                    .Value = "=SUM(R[-5]C:R[-1]C)"
                End With

                With .Range("C16")
                    .Select()

                    ' Only the bottom edge is drawn, dotted and thin, and every other edge is
                    ' cleared. Each cell that receives this format gets a dotted underline and
                    ' nothing else.
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
                    With .Borders(XlBordersIndex.xlEdgeBottom)
                        .LineStyle = XlLineStyle.xlDot
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    .Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
                    ' C16 is formatted first, then copied through the clipboard as the pattern for
                    ' every line cell. This replaces whatever the user had on the clipboard.
                    .Copy()
                End With

                ' Pasting one cell onto the 7 columns by 16 rows of C16:I31 repeats it in all 112
                ' cells, carrying C16's borders and number format to each of them.
                With .Range("C16:I31")
                    .Select()
                    ' Worksheet.Paste pastes into the current selection. The Select just above
                    ' decides the target.
                    wsformpo.Paste()
                End With

                ' The clipboard still holds C16, so the second paste gives the 80 cells of L16:P31
                ' (5 columns by 16 rows) the same dotted underline. The rows of both tables are
                ' then ruled alike.
                With .Range("L16:P31")

                    .Select()
                    wsformpo.Paste()
                End With

                ' This number format is set after the pastes, so only C16 gets it. A 1 typed into
                ' C16 shows as 001, while C17 to C31 keep the format they took from C16 before
                ' this change.
                With .Range("C16")
                    .Select()
                    .NumberFormat = "000"
                    .HorizontalAlignment = XlHAlign.xlHAlignCenter

                End With

                With .Range("F23")
                    .Select()
                    Globals.ThisAddIn.Application.CutCopyMode = XlCutCopyMode.xlCopy

                End With

                ' Footer labels C33 to C36 pair with D33 to D36, which are named below for the
                ' user, status, company and comment fields. Size 9 keeps these labels smaller than
                ' the header labels.
                With .Range("C33")
                    .Select()
                    .Font.Size = 9
                    .Value = "User: "
                End With

                With .Range("C34")
                    .Select()
                    .Value = "Status:"
                    .Font.Size = 9
                End With

                With .Range("C35")
                    .Select()
                    .Value = "Company ID: "
                    .Font.Size = 9
                End With

                With .Range("C36")
                    .Select()
                    .Value = "Comment ID: "
                    .Font.Size = 9
                End With

                With .Range("C5")
                    .Select()
                    .Font.Bold = True
                End With

                ' Font size is set twice and F5 keeps 14, the later value. F5 is bold, as is F6
                ' just below, but neither cell gets a value here.
                With .Range("F5")
                    .Select()
                    .Font.Size = 12
                    .Font.Size = 14
                    .Font.Bold = True
                End With

                With .Range("F6")
                    .Select()
                    .Font.Bold = True
                End With

                With .Range("D7")
                    .Select()
                    ' TODAY() recalculates, so the PO date follows the current day until a fixed
                    ' date is typed in.
                    .Value = "=TODAY()"
                End With

                ' Deletes any conditional format on E32, which lies just below the first line
                ' table and outside both table ranges.
                With .Range("E32")
                    .Select()
                    .Cells.FormatConditions.Delete()
                End With

                With .Range("E32")
                    .Select()
                End With

                ' Labels H32 to H37 pair with I32 to I37. Those cells are named further down as
                ' Subtotal, TradeDiscountAmount, FreightAmount, MiscChargesAmount, TaxAmount and
                ' Total.
                With .Range("H32")
                    .Select()
                    .Value = "Sub Total"
                    .Font.Bold = True
                End With

                With .Range("H33")
                    .Select()
                    .Value = "Trade Discount"
                End With

                With .Range("H34")
                    .Select()
                    .Value = "Freight"
                End With

                With .Range("H35")
                    .Select()
                    .Value = "Miscellaneous"
                End With

                With .Range("H36")
                    .Select()
                    .Value = "Tax"
                End With

                With .Range("H37")
                    .Select()
                    ' The larger bold label marks I37, which sums the five cells above it.
                    .Value = "Total"
                    .Font.Size = 14
                    .Font.Bold = True
                End With

                'style for Totals Section

                With .Range("I32:I37")
                    ' This ruling includes I32, whose top edge was drawn on its own above, so the
                    ' six totals cells end as one fully ruled block. Right alignment lines the
                    ' amounts up under the Extended Cost column.
                    .Select()
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    With .Borders(XlBordersIndex.xlEdgeLeft)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeTop)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeBottom)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeRight)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlInsideVertical)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlInsideHorizontal)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    .HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                    .VerticalAlignment = Excel.XlVAlign.xlVAlignBottom
                    .WrapText = False
                    .Orientation = 0
                    .AddIndent = False
                    .IndentLevel = 0
                    ' msoFalse has the value 0, the same as the False used for ShrinkToFit
                    ' elsewhere in this method.
                    .ShrinkToFit = Core.MsoTriState.msoFalse
                    .ReadingOrder = Excel.Constants.xlContext
                    .MergeCells = False
                End With

                With .Range("C15:I31")
                    .Select()
                    Globals.ThisAddIn.Application.CutCopyMode = XlCutCopyMode.xlCopy
                End With
                ' Header row 15 plus data rows 16 to 31 gives 16 line rows. This must run after
                ' the paste so the table takes over the pasted borders.
                Dim lotest As Microsoft.Office.Interop.Excel.ListObject = .ListObjects.Add(XlListObjectSourceType.xlSrcRange, .Range("C15:I31"), , XlYesNoGuess.xlYes, )
                ' Table names must be unique across the workbook. Building a second PO form in the
                ' same workbook makes this assignment throw, and the outer Catch ends the build
                ' with no message.
                lotest.Name = "frmTGP_PODet"
                ' Hides the filter buttons Excel puts on a new table's header row. frmTGP_PODet2
                ' below is not given this setting, so its header keeps them.
                lotest.ShowAutoFilter = False

                With .Range("L15:P31")
                    .Select()
                    Globals.ThisAddIn.Application.CutCopyMode = XlCutCopyMode.xlCopy
                End With
                ' Second table over L15:P31 holds the account, date and item columns for the same
                ' 16 line rows as frmTGP_PODet.
                .ListObjects.Add(XlListObjectSourceType.xlSrcRange, .Range("L15:P31"), , XlYesNoGuess.xlYes, ).Name = "frmTGP_PODet2"

                With .Range("C33:C35")
                    .Select()
                End With

                ' C35 ends at size 10, replacing the 9 set together with its label. C33, C34 and
                ' C36 stay at 9.
                With .Range("C35")
                    .Font.Size = 10
                End With

                With .Range("G10:G12")

                    .Select()
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlInsideHorizontal).LineStyle = XlLineStyle.xlLineStyleNone
                End With

                ' Thin lines go on every edge and between every cell of H5:I13. They are drawn
                ' before the merges below, so each merged pair keeps its outline.
                With .Range("H5:I13")
                    .Select()
                    .Borders(XlBordersIndex.xlDiagonalDown).LineStyle = XlLineStyle.xlLineStyleNone
                    .Borders(XlBordersIndex.xlDiagonalUp).LineStyle = XlLineStyle.xlLineStyleNone
                    With .Borders(XlBordersIndex.xlEdgeLeft)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeTop)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeBottom)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlEdgeRight)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlInsideVertical)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                    With .Borders(XlBordersIndex.xlInsideHorizontal)
                        .LineStyle = XlLineStyle.xlContinuous
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = XlBorderWeight.xlThin
                    End With
                End With
                ' Merging after the grid turns each of the nine rows, H5:I5 to H13:I13, into one
                ' ruled value cell. The vendor, currency, revision and status names added below
                ' point at these merged pairs.
                .Range("H5:I5").MergeCells = True
                .Range("H6:I6").MergeCells = True
                .Range("H7:I7").MergeCells = True
                .Range("H8:I8").MergeCells = True
                .Range("H9:I9").MergeCells = True
                .Range("H10:I10").MergeCells = True
                .Range("H11:I11").MergeCells = True
                .Range("H12:I12").MergeCells = True
                .Range("H13:I13").MergeCells = True


                Globals.ThisAddIn.Application.CutCopyMode = XlCutCopyMode.xlCopy


                ' Names added through the worksheet are scoped to this sheet. Unlike the table
                ' names, the same name can exist on several PO sheets.
                With .Names.Add("frmTGP_PurchaseOrderWork_PONumber", .Range("D5"))
                    ' The comment is stored on the name itself and shows in Excel's Name Manager.
                    ' RefersToRange is D5, so the font changes style the PO number cell, which
                    ' already holds *new.
                    .Comment = "Purchase Order , leave blank to select the new number assigned by Dynamics GP"
                    .RefersToRange.Font.Size = 14
                    .RefersToRange.Font.Bold = True
                End With
                ' Each header name points at the D cell on the row of its label. D6 pairs with PO
                ' Type*, D7 with PO Date*, and so on down to D13 with Prm.Ship Date.
                .Names.Add("frmTGP_PurchaseOrderWork_POType", .Range("D6"))
                .Names.Add("frmTGP_PurchaseOrderWork_DocumentDate", .Range("D7"))
                .Names.Add("frmTGP_PurchaseOrderWork_BuyerID", .Range("D8"))
                .Names.Add("frmTGP_PurchaseOrderWork_AllowSOCommitments", .Range("D9"))
                .Names.Add("frmTGP_PurchaseOrderWork_Hold", .Range("D10"))
                .Names.Add("frmTGP_PurchaseOrderWork_RequiredDate", .Range("D11"))
                .Names.Add("frmTGP_PurchaseOrderWork_PromisedDate", .Range("D12"))
                .Names.Add("frmTGP_PurchaseOrderWork_PromisedShipDate", .Range("D13"))
                ' The vendor fields refer to the whole merged pairs H5:I5 to H9:I9. H10:I10 is
                ' merged and ruled but is given no name.
                .Names.Add("frmTGP_PurchaseOrderWork_VendorID", .Range("H5:I5"))
                .Names.Add("frmTGP_PurchaseOrderWork_VendorName", .Range("H6:I6"))
                .Names.Add("frmTGP_PurchaseOrderWork_Address1", .Range("H7:I7"))
                .Names.Add("frmTGP_PurchaseOrderWork_Address2", .Range("H8:I8"))
                .Names.Add("frmTGP_PurchaseOrderWork_City", .Range("H9:I9"))

                .Names.Add("frmTGP_PurchaseOrderWork_CurrencyID", .Range("H11:I11"))
                .Names.Add("frmTGP_PurchaseOrderWork_RevisionNumber", .Range("H12:I12"))
                .Names.Add("frmTGP_PurchaseOrderWork_POStatus", .Range("H13:I13"))

                ' The footer names point at D33 to D36, the cells to the right of the User,
                ' Status, Company ID and Comment ID labels.
                .Names.Add("frmTGP_PurchaseOrderWork_UserToEnter", .Range("D33"))
                ' Names.Add with a name that already exists redefines it. After this runs,
                ' frmTGP_PurchaseOrderWork_POStatus refers to D34, not H13:I13.
                .Names.Add("frmTGP_PurchaseOrderWork_POStatus", .Range("D34"))
                .Names.Add("frmTGP_PurchaseOrderWork_CompanyID", .Range("D35"))
                .Names.Add("frmTGP_PurchaseOrderWork_CommentID", .Range("D36"))
                .Names.Add("frmTGP_PurchaseOrderWork_BuyerID", .Range("D8"))

                'table columns
                .Names.Add("frmTGP_PurchaseOrderLine_LineNumber", .Range("C15"))
                .Names.Add("frmTGP_PurchaseOrderLine_VendorItemNumber", .Range("D15"))
                .Names.Add("frmTGP_PurchaseOrderLine_VendorItemDescription", .Range("E15"))
                .Names.Add("frmTGP_PurchaseOrderLine_UOfM", .Range("F15"))
                .Names.Add("frmTGP_PurchaseOrderLine_QTYOrdered", .Range("G15"))
                .Names.Add("frmTGP_PurchaseOrderLine_UnitCost", .Range("H15"))
                .Names.Add("frmTGP_PurchaseOrderLine_ExtendedCost", .Range("I15"))
                ' The second table's header cells get the remaining line names, from L15 for the
                ' account column through P15 for the item description.
                .Names.Add("frmTGP_PurchaseOrderLine_InventoryIndex", .Range("L15"))
                .Names.Add("frmTGP_PurchaseOrderLine_PromisedShipDate", .Range("M15"))
                .Names.Add("frmTGP_PurchaseOrderLine_PromisedDate", .Range("N15"))
                .Names.Add("frmTGP_PurchaseOrderLine_ItemNumber", .Range("O15"))
                .Names.Add("frmTGP_PurchaseOrderLine_ItemDescription", .Range("P15"))

                ' I32 and I37 hold the SUM formulas written earlier, and I33 to I36 start empty.
                ' Total therefore first equals Sub Total, the sum of I16:I31.
                .Names.Add("frmTGP_PurchaseOrderWork_Subtotal", .Range("I32"))
                .Names.Add("frmTGP_PurchaseOrderWork_TradeDiscountAmount", .Range("I33"))
                .Names.Add("frmTGP_PurchaseOrderWork_FreightAmount", .Range("I34"))
                .Names.Add("frmTGP_PurchaseOrderWork_MiscChargesAmount", .Range("I35"))
                .Names.Add("frmTGP_PurchaseOrderWork_TaxAmount", .Range("I36"))
                .Names.Add("frmTGP_PurchaseOrderWork_Total", .Range("I37"))

                ' Called last, with every name and both tables already in place on the sheet.
                TGPPOForm_Formulas(workbook, wsformpo)
                TGPPOForm_Format(workbook, wsformpo)

                With .Range("D5")
                    ' Leaves the cursor on the PO number cell.
                    .Select()

                End With

            End With

        Catch ex As Exception
            ' Errors whose message contains this text fall into an empty block. All other errors
            ' are shown.
            If ex.Message.ToString.Contains("Exception from HRESULT") Then

            Else
                ' The message appears after the build has already stopped. Cells, names and tables
                ' added before the throw stay on the sheet.
                MessageBox.Show(ex.Message)
            End If

        End Try
    End Sub


End Class
