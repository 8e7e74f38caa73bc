' Stand-in for Excel and VSTO as the add-in sees them: Excel's Range (Microsoft.Office.Interop.Excel), a box
' of cells on a sheet, and the parsing of what Worksheet.Paste finds on the clipboard.
Imports System.Collections
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace Microsoft.Office.Interop.Excel

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer
        ''' <summary>How Count, Item and For Each see the box: 0 cells, 1 rows, 2 columns.</summary>
        Friend ReadOnly Kind As Integer

        Friend Sub New(ws As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional kind As Integer = 0)
            If Math.Min(r1, r2) < 1 OrElse Math.Min(c1, c2) < 1 OrElse Math.Max(r1, r2) > MaxRow OrElse Math.Max(c1, c2) > MaxCol Then
                Throw New ArgumentException("Application-defined or object-defined error")
            End If
            Sheet = ws
            Me.R1 = Math.Min(r1, r2) : Me.R2 = Math.Max(r1, r2)
            Me.C1 = Math.Min(c1, c2) : Me.C2 = Math.Max(c1, c2)
            Me.Kind = kind
        End Sub

        Private ReadOnly Property Height As Integer
            Get
                Return R2 - R1 + 1
            End Get
        End Property

        Private ReadOnly Property Width As Integer
            Get
                Return C2 - C1 + 1
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Sheet.Book.App
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return If(Kind = 1, Height, If(Kind = 2, Width, CInt(CLng(Height) * Width)))
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, R1, C1, R2, C2, 2)
            End Get
        End Property

        ''' <summary>
        ''' Item(row, column): the cell at that place counted from the top-left (it may lie outside the box). Item(i):
        ''' the i-th row of Rows, the i-th column of Columns, else the i-th cell row by row. Item("B:B") and the like:
        ''' that address, counted from the top-left.
        ''' </summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                If Given(ColumnIndex) Then
                    Dim c As Integer = If(TypeOf ColumnIndex Is String AndAlso Not IsNumeric(ColumnIndex), ColNum(CStr(ColumnIndex)), CInt(ColumnIndex))
                    Return New Range(Sheet, R1 + CInt(RowIndex) - 1, C1 + c - 1, R1 + CInt(RowIndex) - 1, C1 + c - 1)
                End If
                If TypeOf RowIndex Is String AndAlso Not IsNumeric(RowIndex) Then
                    Dim a As Integer() = ParseAddress(CStr(RowIndex))
                    If a Is Nothing Then Throw New ArgumentException("Application-defined or object-defined error")
                    Dim full As Boolean = R1 = 1 AndAlso C1 = 1
                    Return New Range(Sheet, If(full, a(0), R1 + a(0) - 1), If(full, a(1), C1 + a(1) - 1), If(full, a(2), R1 + a(2) - 1), If(full, a(3), C1 + a(3) - 1), Kind)
                End If
                Dim i As Integer = CInt(RowIndex) - 1
                If Kind = 1 Then Return New Range(Sheet, R1 + i, C1, R1 + i, C2, 1)
                If Kind = 2 Then Return New Range(Sheet, R1, C1 + i, R2, C1 + i, 2)
                Return New Range(Sheet, R1 + i \ Width, C1 + i Mod Width, R1 + i \ Width, C1 + i Mod Width)
            End Get
        End Property

        Public Function Offset(Optional RowOffset As Integer = 0, Optional ColumnOffset As Integer = 0) As Range
            Return New Range(Sheet, R1 + RowOffset, C1 + ColumnOffset, R2 + RowOffset, C2 + ColumnOffset)
        End Function

        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property

        ''' <summary>"$A$1", "$A$1:$C$3", "$A:$A" or "$1:$1"; without the $ of rows or columns when asked.</summary>
        Public ReadOnly Property Address(Optional RowAbsolute As Boolean = True, Optional ColumnAbsolute As Boolean = True) As String
            Get
                Dim s As String = FormatAddress({R1, C1, R2, C2})
                If Not RowAbsolute Then s = Regex.Replace(s, "\$(?=[0-9])", "")
                If Not ColumnAbsolute Then s = Regex.Replace(s, "\$(?=[A-Z])", "")
                Return s
            End Get
        End Property

        ' ---- values ----

        ''' <summary>
        ''' One cell: its value (Nothing when empty). More cells: a 1-based Object(rows, columns) array. Setting a
        ''' single value fills every cell; a 2-D array fills cell by cell and a 1-D array fills each row (#N/A
        ''' where the array is short). A string that starts with "=" is kept as the formula, with no value.
        ''' </summary>
        Public Property Value As Object
            Get
                If Height = 1 AndAlso Width = 1 Then
                    Dim c As Cell = Sheet.GetCell(R1, C1)
                    Return If(c Is Nothing, Nothing, c.Value)
                End If
                Dim a As Array = Array.CreateInstance(GetType(Object), {Height, Width}, {1, 1})
                For Each kv In Sheet.Data
                    Dim r As Integer = CInt(kv.Key >> 15), c As Integer = CInt(kv.Key And &H7FFF)
                    If r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2 Then a.SetValue(kv.Value.Value, r - R1 + 1, c - C1 + 1)
                Next
                Return a
            End Get
            Set(value As Object)
                SetValues(value, False)
            End Set
        End Property

        ''' <summary>As Value, but dates come back as Doubles (OLE dates), as Excel gives them.</summary>
        Public Property Value2 As Object
            Get
                Dim v As Object = Value
                If TypeOf v Is Date Then Return DirectCast(v, Date).ToOADate()
                Dim a As Array = TryCast(v, Array)
                If a IsNot Nothing Then
                    For i As Integer = 1 To Height
                        For j As Integer = 1 To Width
                            If TypeOf a.GetValue(i, j) Is Date Then a.SetValue(DirectCast(a.GetValue(i, j), Date).ToOADate(), i, j)
                        Next
                    Next
                End If
                Return v
            End Get
            Set(value As Object)
                SetValues(value, False)
            End Set
        End Property

        ''' <summary>The top-left cell's value as shown: "" when empty, dates as m/d/yyyy, TRUE/FALSE, numbers as General.</summary>
        Public ReadOnly Property Text As String
            Get
                Dim v As Object = Sheet.GetCell(R1, C1)?.Value
                If TypeOf v Is Date Then Return DirectCast(v, Date).ToString("M/d/yyyy", CultureInfo.InvariantCulture)
                If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
                Return Convert.ToString(v, CultureInfo.InvariantCulture)
            End Get
        End Property

        ''' <summary>The top-left cell's formula as given, else its value as text ("" when empty). Setting it sets every cell.</summary>
        Public Property Formula As Object
            Get
                Dim c As Cell = Sheet.GetCell(R1, C1)
                If c Is Nothing Then Return ""
                Return If(c.Formula, Convert.ToString(c.Value, CultureInfo.InvariantCulture))
            End Get
            Set(value As Object)
                SetValues(value, False)
            End Set
        End Property

        ''' <summary>As Formula, for formulas in R1C1 style (kept as given, not moved when pasted).</summary>
        Public Property FormulaR1C1 As Object
            Get
                Return Formula
            End Get
            Set(value As Object)
                SetValues(value, True)
            End Set
        End Property

        Private Sub SetValues(v As Object, r1c1 As Boolean)
            Dim a As Array = TryCast(v, Array)
            For i As Integer = 0 To Height - 1
                For j As Integer = 0 To Width - 1
                    Dim x As Object = v
                    If a IsNot Nothing AndAlso a.Rank = 2 Then
                        Dim ii As Integer = If(a.GetLength(0) = 1, 0, i), jj As Integer = If(a.GetLength(1) = 1, 0, j)
                        x = If(ii < a.GetLength(0) AndAlso jj < a.GetLength(1), a.GetValue(a.GetLowerBound(0) + ii, a.GetLowerBound(1) + jj), "#N/A")
                    ElseIf a IsNot Nothing Then
                        Dim jj As Integer = If(a.Length = 1, 0, j)
                        x = If(jj < a.Length, a.GetValue(a.GetLowerBound(0) + jj), "#N/A")
                    End If
                    Sheet.SetCell(R1 + i, C1 + j, x, r1c1)
                Next
            Next
        End Sub

        ''' <summary>Setting a name defines a workbook-level name that refers to this range.</summary>
        Public Property Name As Object
            Get
                Return Sheet.Book.AllNames.FirstOrDefault(Function(n) n.Target Is Sheet AndAlso n.Area.SequenceEqual({R1, C1, R2, C2}))
            End Get
            Set(value As Object)
                Sheet.Book.Names.Add(CStr(value), Me)
            End Set
        End Property

        ''' <summary>The hidden flag of the columns (Columns, whole columns) or else of the rows.</summary>
        Public Property Hidden As Object
            Get
                If Kind = 2 OrElse (R1 = 1 AndAlso R2 = MaxRow) Then Return Enumerable.Range(C1, Width).All(Function(c) Sheet.HiddenCols.Contains(c))
                Return Enumerable.Range(R1, Height).All(Function(r) Sheet.HiddenRows.Contains(r))
            End Get
            Set(value As Object)
                Dim cols As Boolean = Kind = 2 OrElse (R1 = 1 AndAlso R2 = MaxRow)
                Dim hs As HashSet(Of Integer) = If(cols, Sheet.HiddenCols, Sheet.HiddenRows)
                For i As Integer = If(cols, C1, R1) To If(cols, C2, R2)
                    If CBool(value) Then hs.Add(i) Else hs.Remove(i)
                Next
            End Set
        End Property

        ' ---- actions ----

        ''' <summary>Makes this the selection of its sheet (its top-left cell the active cell) and activates the sheet.</summary>
        Public Function [Select]() As Object
            Sheet.Activate()
            Sheet.Sel = New Range(Sheet, R1, C1, R2, C2)
            Sheet.ActiveC = New Range(Sheet, R1, C1, R1, C1)
            Return True
        End Function

        Public Function ClearContents() As Object
            For Each key As Long In Sheet.Data.Keys.ToList()
                Dim r As Integer = CInt(key >> 15), c As Integer = CInt(key And &H7FFF)
                If r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2 Then Sheet.Data.Remove(key)
            Next
            Sheet.Changes += 1
            Return True
        End Function

        ''' <summary>
        ''' Without Destination: keeps the range for the next Worksheet.Paste (CutCopyMode = xlCopy) and puts its
        ''' values on the clipboard as tab-separated text, as Excel does.
        ''' </summary>
        Public Function Copy(Optional Destination As Object = Nothing) As Object
            If Given(Destination) Then
                DirectCast(Destination, Range).PasteFrom(Me)
                Return True
            End If
            Dim sb As New StringBuilder()
            For r As Integer = R1 To R2
                Dim row As Integer = r
                sb.Append(String.Join(vbTab, Enumerable.Range(C1, Width).Select(Function(c) Convert.ToString(Sheet.GetCell(row, c)?.Value, CultureInfo.InvariantCulture)))).Append(vbCrLf)
            Next
            Application.CopySource = Me
            Application.CopyText = sb.ToString()
            Try
                Clipboard.SetText(Application.CopyText)
            Catch ex As Exception
            End Try
            Return True
        End Function

        ''' <summary>Fills Destination (which starts with this range) with copies of it, as Copy and Paste would.</summary>
        Public Function AutoFill(Destination As Range, Optional Type As Object = Nothing) As Object
            Destination.PasteFrom(Me)
            Return True
        End Function

        ''' <summary>
        ''' Pastes the values and formulas of src here, repeated when this box is a multiple of it; relative A1
        ''' references in formulas move with the cell. The pasted cells become the selection.
        ''' </summary>
        Friend Sub PasteFrom(src As Range)
            Dim sh As Integer = src.Height, sw As Integer = src.Width
            Dim th As Integer = Height, tw As Integer = Width
            If th Mod sh <> 0 OrElse tw Mod sw <> 0 Then th = sh : tw = sw
            Dim snap(sh - 1, sw - 1) As Cell
            For i As Integer = 0 To sh - 1
                For j As Integer = 0 To sw - 1
                    snap(i, j) = src.Sheet.GetCell(src.R1 + i, src.C1 + j)
                Next
            Next
            For i As Integer = 0 To th - 1
                For j As Integer = 0 To tw - 1
                    Dim c As Cell = snap(i Mod sh, j Mod sw)
                    Dim r As Integer = R1 + i, col As Integer = C1 + j
                    If c Is Nothing Then
                        Sheet.SetCell(r, col, Nothing)
                    ElseIf c.Formula IsNot Nothing AndAlso Not c.R1C1 Then
                        Sheet.SetCell(r, col, ShiftFormula(c.Formula, r - src.R1 - i Mod sh, col - src.C1 - j Mod sw))
                    Else
                        Sheet.SetCell(r, col, c.Value, c.R1C1)
                    End If
                Next
            Next
            Dim pasted As New Range(Sheet, R1, C1, R1 + th - 1, C1 + tw - 1)
            pasted.Select()
        End Sub

        Public Function Merge(Optional Across As Object = Nothing) As Object
            MergeCells = True
            Return True
        End Function

        Public Function AutoFit() As Object
            Return True
        End Function

        ''' <summary>Inserts cells here: the cells at and after this box move right (xlShiftToRight) or down.</summary>
        Public Function Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing) As Object
            Dim down As Boolean = Not (Given(Shift) AndAlso CInt(Shift) = XlInsertShiftDirection.xlShiftToRight)
            If C1 = 1 AndAlso C2 = MaxCol Then down = True
            If R1 = 1 AndAlso R2 = MaxRow Then down = False
            Sheet.Shift(R1, C1, R2, C2, down, If(down, Height, Width))
            Return True
        End Function

        ''' <summary>A new comment on the top-left cell; an error if it has one.</summary>
        Public Function AddComment(Optional Text As Object = Nothing) As Comment
            Dim k As Long = Worksheet.K(R1, C1)
            If Sheet.Notes.ContainsKey(k) Then Throw New InvalidOperationException("Application-defined or object-defined error")
            Dim c As New Comment()
            If Given(Text) Then c.Text(CStr(Text))
            Sheet.Notes(k) = c
            Return c
        End Function

        Public ReadOnly Property Comment As Comment
            Get
                Dim c As Comment = Nothing
                Sheet.Notes.TryGetValue(Worksheet.K(R1, C1), c)
                Return c
            End Get
        End Property

        ''' <summary>
        ''' Filters the rows under the first row: a row stays visible when its value in column Field is one of
        ''' Criteria1 (a value, "=value" or an array of them). Without Field, shows every row again.
        ''' </summary>
        Public Function AutoFilter(Optional Field As Object = Nothing, Optional Criteria1 As Object = Nothing, Optional [Operator] As XlAutoFilterOperator = XlAutoFilterOperator.xlAnd, Optional Criteria2 As Object = Nothing, Optional VisibleDropDown As Object = Nothing) As Object
            For r As Integer = R1 + 1 To R2
                Sheet.HiddenRows.Remove(r)
            Next
            If Not Given(Field) Then Return True
            Dim crit As IEnumerable = If(TryCast(Criteria1, Array), New Object() {Criteria1})
            Dim keep As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each o As Object In crit
                Dim s As String = Convert.ToString(o, CultureInfo.InvariantCulture)
                keep.Add(If(s.StartsWith("="), s.Substring(1), s))
            Next
            For r As Integer = R1 + 1 To R2
                Dim c As Cell = Sheet.GetCell(r, C1 + CInt(Field) - 1)
                If Not keep.Contains(If(c Is Nothing, "", Convert.ToString(c.Value, CultureInfo.InvariantCulture))) Then Sheet.HiddenRows.Add(r)
            Next
            Return True
        End Function

        ' ---- formats: kept as given, read back from the top-left cell ----

        Friend Function F(key As String, Optional dflt As Object = Nothing) As Object
            Return If(Sheet.GetFmt(R1, C1, key), dflt)
        End Function

        Friend Sub SetF(key As String, v As Object, Optional a As Integer() = Nothing)
            Sheet.Fmt.Add(New FmtEntry With {.A = If(a, {R1, C1, R2, C2}), .Key = key, .Value = v})
        End Sub

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(New Bag(Me, "Font."))
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        Public ReadOnly Property Validation As Validation
            Get
                Return New Validation(Me)
            End Get
        End Property

        Public ReadOnly Property FormatConditions As FormatConditions
            Get
                Return New FormatConditions(Me)
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                Return F("NumberFormat", "General")
            End Get
            Set(value As Object)
                SetF("NumberFormat", value)
            End Set
        End Property

        Public Property Style As Object
            Get
                Return F("Style", "Normal")
            End Get
            Set(value As Object)
                SetF("Style", value)
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Return F("HorizontalAlignment", XlHAlign.xlHAlignGeneral)
            End Get
            Set(value As Object)
                SetF("HorizontalAlignment", value)
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return F("VerticalAlignment", XlVAlign.xlVAlignBottom)
            End Get
            Set(value As Object)
                SetF("VerticalAlignment", value)
            End Set
        End Property

        Public Property WrapText As Object
            Get
                Return F("WrapText", False)
            End Get
            Set(value As Object)
                SetF("WrapText", value)
            End Set
        End Property

        Public Property Orientation As Object
            Get
                Return F("Orientation", 0)
            End Get
            Set(value As Object)
                SetF("Orientation", value)
            End Set
        End Property

        Public Property AddIndent As Object
            Get
                Return F("AddIndent", False)
            End Get
            Set(value As Object)
                SetF("AddIndent", value)
            End Set
        End Property

        Public Property IndentLevel As Object
            Get
                Return F("IndentLevel", 0)
            End Get
            Set(value As Object)
                SetF("IndentLevel", value)
            End Set
        End Property

        Public Property ShrinkToFit As Object
            Get
                Return F("ShrinkToFit", False)
            End Get
            Set(value As Object)
                SetF("ShrinkToFit", value)
            End Set
        End Property

        Public Property ReadingOrder As Object
            Get
                Return F("ReadingOrder", Constants.xlContext)
            End Get
            Set(value As Object)
                SetF("ReadingOrder", value)
            End Set
        End Property

        Public Property MergeCells As Object
            Get
                Return F("MergeCells", False)
            End Get
            Set(value As Object)
                SetF("MergeCells", value)
            End Set
        End Property

        ''' <summary>The width of the columns (8.43 until set).</summary>
        Public Property ColumnWidth As Object
            Get
                Return F("ColumnWidth", 8.43)
            End Get
            Set(value As Object)
                SetF("ColumnWidth", value, {1, C1, MaxRow, C2})
            End Set
        End Property

        ''' <summary>The height of the rows (15 until set).</summary>
        Public Property RowHeight As Object
            Get
                Return F("RowHeight", 15.0)
            End Get
            Set(value As Object)
                SetF("RowHeight", value, {R1, 1, R2, MaxCol})
            End Set
        End Property
    End Class

    ''' <summary>What Worksheet.Paste finds on the clipboard, as rows of cell texts.</summary>
    Friend Module ClipboardReader

        ''' <summary>"HTML Format", or text that holds an HTML table, as HTML; else tab-separated text; Nothing when empty.</summary>
        Friend Function ClipboardRows() As List(Of List(Of String))
            Dim html As String = Nothing
            If Clipboard.ContainsData(DataFormats.Html) Then
                Dim o As Object = Clipboard.GetData(DataFormats.Html)
                html = If(TypeOf o Is IO.Stream, New IO.StreamReader(DirectCast(o, IO.Stream)).ReadToEnd(), TryCast(o, String))
            End If
            Dim text As String = If(Clipboard.ContainsText(), Clipboard.GetText(), Nothing)
            If html Is Nothing AndAlso text IsNot Nothing AndAlso text.IndexOf("<table", StringComparison.OrdinalIgnoreCase) >= 0 Then html = text
            If html IsNot Nothing Then Return HtmlRows(html)
            If String.IsNullOrEmpty(text) Then Return Nothing
            Dim lines As New List(Of String)(text.Replace(vbCrLf, vbLf).Split(ChrW(10)))
            If lines(lines.Count - 1) = "" Then lines.RemoveAt(lines.Count - 1)
            Return lines.Select(Function(l) l.Split(ChrW(9)).ToList()).ToList()
        End Function

        ''' <summary>
        ''' The fragment (between StartFragment and EndFragment when marked): each table row gives a row of cells
        ''' (colspan leaves blank cells; a cell outside a row opens one), and the text outside tables gives one
        ''' row per line (each br ends a line, an empty one too).
        ''' </summary>
        Friend Function HtmlRows(html As String) As List(Of List(Of String))
            Dim a As Integer = html.IndexOf("<!--StartFragment-->", StringComparison.OrdinalIgnoreCase)
            Dim b As Integer = html.IndexOf("<!--EndFragment-->", StringComparison.OrdinalIgnoreCase)
            If a >= 0 AndAlso b > a Then html = html.Substring(a + 20, b - a - 20)
            Dim rows As New List(Of List(Of String)), line As New StringBuilder()
            Dim row As List(Of String) = Nothing, cell As StringBuilder = Nothing, span As Integer = 1
            Dim flush = Sub(force As Boolean)
                            Dim s As String = line.ToString().Trim()
                            If s <> "" OrElse force Then rows.Add(New List(Of String) From {s})
                            line.Clear()
                        End Sub
            Dim endCell = Sub()
                              If cell Is Nothing OrElse row Is Nothing Then Return
                              row.Add(cell.ToString().Trim())
                              For i As Integer = 2 To span
                                  row.Add("")
                              Next
                              cell = Nothing
                          End Sub
            For Each m As Match In Regex.Matches(html, "<!--.*?-->|<(/?)([a-zA-Z0-9]+)([^>]*)>|([^<]+)", RegexOptions.Singleline)
                If m.Groups(4).Success Then
                    Dim t As String = Regex.Replace(Net.WebUtility.HtmlDecode(m.Value).Replace(ChrW(160), " "), "\s+", " ")
                    If cell IsNot Nothing Then
                        cell.Append(t)
                    ElseIf row Is Nothing Then
                        line.Append(t)
                    End If
                    Continue For
                End If
                If Not m.Groups(2).Success Then Continue For
                Dim closing As Boolean = m.Groups(1).Value = "/"
                Select Case m.Groups(2).Value.ToLowerInvariant()
                    Case "br"
                        If cell IsNot Nothing Then cell.Append(vbLf) Else If row Is Nothing Then flush(True)
                    Case "p", "div", "h1", "h2", "h3", "h4", "h5", "h6", "li"
                        If cell Is Nothing AndAlso row Is Nothing Then flush(False)
                    Case "table"
                        flush(False)
                    Case "tr"
                        endCell()
                        If row IsNot Nothing Then rows.Add(row)
                        row = If(closing, Nothing, New List(Of String))
                    Case "td", "th"
                        endCell()
                        If Not closing Then
                            If row Is Nothing Then row = New List(Of String)
                            cell = New StringBuilder()
                            Dim sp As Match = Regex.Match(m.Groups(3).Value, "colspan\s*=\s*['""]?(\d+)", RegexOptions.IgnoreCase)
                            span = If(sp.Success, CInt(sp.Groups(1).Value), 1)
                        End If
                End Select
            Next
            endCell()
            If row IsNot Nothing Then rows.Add(row)
            flush(False)
            Return rows
        End Function

        ''' <summary>A pasted text as Excel keeps it: "" empty, a number as a Double, else the text.</summary>
        Friend Function CellValue(s As String) As Object
            If s = "" Then Return Nothing
            Dim d As Double
            If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
            Return s
        End Function
    End Module

End Namespace
