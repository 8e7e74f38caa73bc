' Stand-in for Excel and VSTO as the add-in sees them: Excel's object model (Microsoft.Office.Interop.Excel)
' as in-memory classes. Application, workbooks, worksheets, defined names, tables (list objects), custom
' properties per sheet, the active sheet and the selection. Cells keep values and formulas as given; nothing
' is calculated. Range and the formatting objects are in Range.vb and Format.vb.
Imports System.Collections
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>Excel itself. New gives one workbook, Book1, with Sheet1 active and A1 selected.</summary>
    Public Class Application
        ''' <summary>
        ''' Keeps Excel's object model in memory: an Application owns its Workbooks, and each
        ''' Workbook owns its sheet list, defined names, active sheet and selected group. Each
        ''' Worksheet keeps its cells in a dictionary keyed by the row shifted left 15 bits ORed
        ''' with the column, alongside format entries, conditions, tables and comments. Names and
        ''' tables keep their areas as {r1, c1, r2, c2} arrays, and Shift edits these in place when
        ''' cells are inserted or deleted.
        ''' </summary>
        Friend Active As Workbook
        Friend CopySource As Range
        Friend CopyText As String
        Private ReadOnly _books As Workbooks

        Public Sub New()
            _books = New Workbooks(Me)
            _books.Add()
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _books
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Active
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return If(Active Is Nothing, Nothing, Active.Active)
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return If(Active Is Nothing, Nothing, Active.Win)
            End Get
        End Property

        ''' <summary>The selection of the active sheet (a Range).</summary>
        Public ReadOnly Property Selection As Range
            Get
                Return If(ActiveSheet Is Nothing, Nothing, ActiveSheet.Sel)
            End Get
        End Property

        Public Property DisplayAlerts As Boolean = True
        Public Property StatusBar As Object = False
        Public Property ScreenUpdating As Boolean = True

        ''' <summary>xlCopy while a Range.Copy waits to be pasted; setting it to False (0) forgets the copy.</summary>
        Public Property CutCopyMode As XlCutCopyMode
            Get
                ' A pending copy always reads as xlCopy, whereas Excel reports xlCut after a
                ' Range.Cut.
                Return If(CopySource Is Nothing, CType(0, XlCutCopyMode), XlCutCopyMode.xlCopy)
            End Get
            Set(value As XlCutCopyMode)
                If CInt(value) = 0 Then CopySource = Nothing
            End Set
        End Property
    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Private ReadOnly _list As New List(Of Workbook)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>A new workbook BookN with Sheet1; it becomes the active workbook.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Template is ignored, so the workbook always starts with one blank sheet, whereas
            ' Excel would build it from the given template.
            Dim wb As New Workbook(_app, "Book" & (_list.Count + 1))
            _list.Add(wb)
            _app.Active = wb
            Return wb
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend ReadOnly Win As Window
        Friend ReadOnly List As New List(Of Worksheet)
        Friend Selected As New List(Of Worksheet)
        Friend ReadOnly AllNames As New List(Of Name)
        Friend Active As Worksheet
        Friend SheetCounter As Integer
        Friend TableCounter As Integer
        Private ReadOnly _sheets As Sheets

        Friend Sub New(app As Application, name As String)
            Me.App = app
            Me.Name = name
            Win = New Window(Me)
            _sheets = New Sheets(Me, Nothing)
            NewSheet(0).Activate()
        End Sub

        Friend Name As String

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        ''' <summary>All the workbook's names, workbook-level and sheet-level, in Excel's (alphabetical) order.</summary>
        Public ReadOnly Property Names As Names
            Get
                Return New Names(Me, Nothing)
            End Get
        End Property

        Public ReadOnly Property IconSets As IconSets
            Get
                Return New IconSets()
            End Get
        End Property

        ''' <summary>A new sheet named SheetN (N counts the sheets this workbook has made) at the given place.</summary>
        Friend Function NewSheet(at As Integer) As Worksheet
            Dim sName As String
            Do
                SheetCounter += 1
                sName = "Sheet" & SheetCounter
            Loop While FindSheet(sName) IsNot Nothing
            Dim ws As New Worksheet(Me, sName)
            List.Insert(at, ws)
            Return ws
        End Function

        Friend Function FindSheet(sName As String) As Worksheet
            Return List.FirstOrDefault(Function(w) String.Equals(w.Name, sName, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    ''' <summary>The window of a workbook: gridlines of its active sheet, its active cell, its selected sheets.</summary>
    Public Class Window
        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Public Property DisplayGridlines As Boolean
            Get
                Return _book.Active.Gridlines
            End Get
            Set(value As Boolean)
                _book.Active.Gridlines = value
            End Set
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Return _book.Active.ActiveC
            End Get
        End Property

        Public ReadOnly Property SelectedSheets As Sheets
            Get
                Return New Sheets(_book, New List(Of Worksheet)(_book.Selected))
            End Get
        End Property
    End Class

    ''' <summary>The worksheets of a workbook (Worksheets), or a group of them (Worksheets(names), SelectedSheets).</summary>
    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly _book As Workbook
        Private ReadOnly _group As List(Of Worksheet)

        Friend Sub New(book As Workbook, group As List(Of Worksheet))
            _book = book
            _group = group
        End Sub

        Private ReadOnly Property List As List(Of Worksheet)
            Get
                Return If(_group, _book.List)
            End Get
        End Property

        ''' <summary>Adds a sheet before the active sheet (or Before/After the sheet given) and activates it.</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Worksheet
            Dim at As Integer = If(_book.Active Is Nothing, _book.List.Count, _book.List.IndexOf(_book.Active))
            If TypeOf Before Is Worksheet Then at = _book.List.IndexOf(DirectCast(Before, Worksheet))
            If TypeOf After Is Worksheet Then at = _book.List.IndexOf(DirectCast(After, Worksheet)) + 1
            Dim ws As Worksheet = Nothing
            ' Type is ignored, so every added sheet is a worksheet, whereas Excel adds a chart or
            ' another sheet kind when Type asks for one.
            For i As Integer = 1 To If(Given(Count), CInt(Count), 1)
                ws = _book.NewSheet(at)
            Next
            ws.Activate()
            Return ws
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>A sheet by 1-based index or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    Dim ws As Worksheet = List.FirstOrDefault(Function(w) String.Equals(w.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If ws Is Nothing Then Throw New ArgumentException("Subscript out of range")
                    Return ws
                End If
                Return List(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>The group of sheets with these names.</summary>
        Default Public ReadOnly Property Item(Index As String()) As Sheets
            Get
                Return New Sheets(_book, Index.Select(Function(n) Item(CObj(n))).ToList())
            End Get
        End Property

        ''' <summary>Selects (groups) these sheets; the active sheet stays active if it is one of them.</summary>
        Public Sub [Select](Optional Replace As Object = Nothing)
            ' Replace is ignored and the new group always replaces the old one, whereas in Excel
            ' Replace:=False extends the current sheet selection.
            _book.Selected = New List(Of Worksheet)(List)
            If Not List.Contains(_book.Active) Then _book.Active = List(0)
            _book.App.Active = _book
        End Sub

        Public Sub Delete()
            ' Unlike Excel, no confirmation is asked before the sheets are deleted, whatever
            ' DisplayAlerts holds.
            If _book.List.All(Function(w) List.Contains(w)) Then Throw New InvalidOperationException("A workbook must contain at least one visible worksheet.")
            For Each ws As Worksheet In List.ToArray()
                ws.Delete()
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Interface _Worksheet
        ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
    End Interface

    Public Class Worksheet
        Implements _Worksheet
        Friend ReadOnly Book As Workbook
        Friend Data As New Dictionary(Of Long, Cell)
        Friend Notes As New Dictionary(Of Long, Comment)
        Friend ReadOnly Fmt As New List(Of FmtEntry)
        Friend ReadOnly Conds As New List(Of FormatCondition)
        Friend ReadOnly Lists As New List(Of ListObject)
        Friend ReadOnly HiddenRows As New HashSet(Of Integer)
        Friend ReadOnly HiddenCols As New HashSet(Of Integer)
        Friend Sel As Range
        Friend ActiveC As Range
        Friend Gridlines As Boolean = True
        Friend Changes As Integer
        Private _name As String
        Private ReadOnly _props As New CustomProperties()
        Private ReadOnly _protection As New Protection()

        Friend Sub New(book As Workbook, name As String)
            Me.Book = book
            _name = name
            Sel = New Range(Me, 1, 1, 1, 1)
            ActiveC = Sel
        End Sub

        ''' <summary>The sheet's name; Excel's rules: 1 to 31 characters, none of []:*?/\, unique in the workbook.</summary>
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) OrElse value.Length > 31 OrElse value.IndexOfAny("[]:*?/\".ToCharArray()) >= 0 OrElse value.StartsWith("'") OrElse value.EndsWith("'") Then
                    Throw New ArgumentException("You typed an invalid name for a sheet or chart.")
                End If
                Dim other As Worksheet = Book.FindSheet(value)
                If other IsNot Nothing AndAlso other IsNot Me Then Throw New ArgumentException("That name is already taken. Try a different one.")
                _name = value
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxCol)
            End Get
        End Property

        ''' <summary>The box of the cells that hold something (A1 on an empty sheet).</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                ' Only cells with a value or formula count here, whereas Excel's used range also
                ' takes in cells that only carry formatting.
                If Data.Count = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Dim rs = Data.Keys.Select(Function(k) CInt(k >> 15)), cs = Data.Keys.Select(Function(k) CInt(k And &H7FFF))
                Return New Range(Me, rs.Min(), cs.Min(), rs.Max(), cs.Max())
            End Get
        End Property

        ''' <summary>Counts the changes of the cells (for the host, to know when to show the sheet again).</summary>
        Public ReadOnly Property Version As Integer
            Get
                Return Changes
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxCol, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, MaxRow, MaxCol, 2)
            End Get
        End Property

        ''' <summary>
        ''' An A1 address ("B2", "$A$1:$C$3", "A:A", "1:1", "Sheet1!A1", "=Sheet1!$A$1"), a defined name, a table
        ''' name (its data rows) or Table[[Col1]:[Col2]]; with Cell2, the box that holds both.
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range Implements _Worksheet.Range
            Get
                Dim a As Range = ToRange(Cell1)
                If Not Given(Cell2) Then Return a
                Dim b As Range = ToRange(Cell2)
                Return New Range(a.Sheet, Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2))
            End Get
        End Property

        Private Function ToRange(o As Object) As Range
            If TypeOf o Is Range Then Return DirectCast(o, Range)
            Dim r As Range = Resolve(CStr(o), True)
            If r Is Nothing Then Throw New ArgumentException("Method 'Range' of object '_Worksheet' failed")
            Return r
        End Function

        ''' <summary>This sheet's names (sheet-level names), shown as "Sheet!name".</summary>
        Public ReadOnly Property Names As Names
            Get
                Return New Names(Book, Me)
            End Get
        End Property

        Public ReadOnly Property ListObjects As ListObjects
            Get
                Return New ListObjects(Me)
            End Get
        End Property

        Public ReadOnly Property CustomProperties As CustomProperties
            Get
                Return _props
            End Get
        End Property

        Public ReadOnly Property Protection As Protection
            Get
                Return _protection
            End Get
        End Property

        Public ReadOnly Property ProtectContents As Boolean

        Public Sub Protect(Optional Password As Object = Nothing, Optional DrawingObjects As Object = Nothing, Optional Contents As Object = Nothing, Optional Scenarios As Object = Nothing, Optional UserInterfaceOnly As Object = Nothing)
            ' Only Contents is kept; Password and the other flags are ignored, whereas Excel
            ' stores the password and applies each flag.
            _ProtectContents = Not Given(Contents) OrElse CBool(Contents)
        End Sub

        ''' <summary>Makes this the active sheet (and its workbook the active one); a group it belongs to stays selected.</summary>
        Public Sub Activate()
            Book.App.Active = Book
            Book.Active = Me
            If Not Book.Selected.Contains(Me) Then Book.Selected = New List(Of Worksheet) From {Me}
        End Sub

        ''' <summary>Removes the sheet, its sheet-level names and its tables; names that pointed at it become =#REF!.</summary>
        Friend Sub Delete()
            If Book.List.Count = 1 Then Throw New InvalidOperationException("A workbook must contain at least one visible worksheet.")
            Dim i As Integer = Book.List.IndexOf(Me)
            Book.List.Remove(Me)
            Book.Selected.Remove(Me)
            Book.AllNames.RemoveAll(Function(n) n.Scope Is Me)
            For Each n As Name In Book.AllNames.Where(Function(x) x.Target Is Me)
                n.RefersTo = "=#REF!"
            Next
            If Book.Active Is Me Then Book.Active = Book.List(Math.Min(i, Book.List.Count - 1))
            If Book.Selected.Count = 0 Then Book.Selected.Add(Book.Active)
            If Book.App.CopySource IsNot Nothing AndAlso Book.App.CopySource.Sheet Is Me Then Book.App.CopySource = Nothing
        End Sub

        ''' <summary>
        ''' Pastes at the selection (or Destination) as Excel does: a pending Range.Copy (values and formulas,
        ''' relative references moved, repeated to fill the selection) while the clipboard still holds what it
        ''' copied, else the clipboard: the HTML table (and the lines of text around it) of "HTML Format" or of
        ''' text that holds HTML, else tab-separated text. Numbers become Doubles. The pasted cells become the
        ''' selection.
        ''' </summary>
        Public Sub Paste(Optional Destination As Object = Nothing, Optional Link As Object = Nothing)
            ' Link is ignored, so pasting never builds the links to the source that Excel makes
            ' when Link is True.
            Dim dest As Range = If(Given(Destination), DirectCast(Destination, Range), Sel)
            Dim app As Application = Book.App
            If app.CopySource IsNot Nothing Then
                Dim text As String = Nothing
                Try
                    text = Clipboard.GetText()
                Catch ex As Exception
                    text = app.CopyText
                End Try
                If text = app.CopyText Then
                    dest.PasteFrom(app.CopySource)
                    Return
                End If
                app.CopySource = Nothing
            End If
            Dim rows As List(Of List(Of String)) = ClipboardRows()
            If rows Is Nothing OrElse rows.Count = 0 Then Throw New InvalidOperationException("Paste method of Worksheet class failed")
            Dim w As Integer = 1
            For i As Integer = 0 To rows.Count - 1
                For j As Integer = 0 To rows(i).Count - 1
                    SetCell(dest.R1 + i, dest.C1 + j, CellValue(rows(i)(j)))
                Next
                w = Math.Max(w, rows(i).Count)
            Next
            Dim pasted As New Range(Me, dest.R1, dest.C1, dest.R1 + rows.Count - 1, dest.C1 + w - 1)
            pasted.Select()
        End Sub

        ' ---- cells and formats ----

        Friend Shared Function K(r As Integer, c As Integer) As Long
            Return (CLng(r) << 15) Or c
        End Function

        Friend Function GetCell(r As Integer, c As Integer) As Cell
            Dim x As Cell = Nothing
            Data.TryGetValue(K(r, c), x)
            Return x
        End Function

        ''' <summary>Nothing, DBNull and "" empty the cell; a string that starts with "=" is kept as its formula, with no value (nothing is calculated).</summary>
        Friend Sub SetCell(r As Integer, c As Integer, v As Object, Optional r1c1 As Boolean = False)
            Changes += 1
            If v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then
                Data.Remove(K(r, c))
                Return
            End If
            Dim s As String = TryCast(v, String)
            Dim f As String = If(s IsNot Nothing AndAlso s.StartsWith("="), s, Nothing)
            Data(K(r, c)) = New Cell With {.Value = If(f Is Nothing, v, Nothing), .Formula = f, .R1C1 = r1c1}
        End Sub

        ''' <summary>The last format set on an area that holds (r, c) under this key; a key ending in * clears a group.</summary>
        Friend Function GetFmt(r As Integer, c As Integer, key As String) As Object
            For i As Integer = Fmt.Count - 1 To 0 Step -1
                Dim e As FmtEntry = Fmt(i)
                If r >= e.A(0) AndAlso r <= e.A(2) AndAlso c >= e.A(1) AndAlso c <= e.A(3) Then
                    If e.Key = key Then Return e.Value
                    If e.Key.EndsWith("*") AndAlso key.StartsWith(e.Key.TrimEnd("*"c)) Then Return Nothing
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Inserts (n &gt; 0) or deletes (n &lt; 0) cells as Excel does: down moves the cells at rows &gt;= r1 in columns
        ''' c1..c2, else the cells at columns &gt;= c1 in rows r1..r2. Names, tables, formats, conditions and comments move
        ''' along; formulas are not rewritten.
        ''' </summary>
        Friend Sub Shift(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, down As Boolean, n As Integer)
            Dim st As Integer = If(down, r1, c1), lo As Integer = If(down, c1, r1), hi As Integer = If(down, c2, r2)
            Dim move = Function(key As Long) As Long
                           Dim r As Integer = CInt(key >> 15), c As Integer = CInt(key And &H7FFF)
                           Dim along As Integer = If(down, r, c), across As Integer = If(down, c, r)
                           If across < lo OrElse across > hi OrElse along < st Then Return key
                           If along < st - n Then Return -1
                           Return If(down, K(r + n, c), K(r, c + n))
                       End Function
            Dim d2 As New Dictionary(Of Long, Cell), n2 As New Dictionary(Of Long, Comment)
            For Each kv In Data
                Dim k2 As Long = move(kv.Key)
                If k2 > 0 Then d2(k2) = kv.Value
            Next
            For Each kv In Notes
                Dim k2 As Long = move(kv.Key)
                If k2 > 0 Then n2(k2) = kv.Value
            Next
            Data = d2
            Notes = n2
            Changes += 1
            Dim areas As New List(Of Integer())
            areas.AddRange(Fmt.Select(Function(e) e.A))
            areas.AddRange(Conds.Select(Function(e) e.A))
            areas.AddRange(Lists.Select(Function(e) e.A))
            areas.AddRange(Book.AllNames.Where(Function(e) e.Target Is Me).Select(Function(e) e.Area))
            Dim p As Integer = If(down, 0, 1), q As Integer = 1 - p, max As Integer = If(down, MaxRow, MaxCol)
            For Each a As Integer() In areas
                If a(q) < lo OrElse a(q + 2) > hi Then Continue For
                If a(p) >= st Then a(p) = Math.Min(max, Math.Max(st, a(p) + n))
                If a(p + 2) >= st Then a(p + 2) = Math.Min(max, Math.Max(a(p), a(p + 2) + n))
            Next
        End Sub

        ''' <summary>An address with an optional sheet, and with names: a defined name, a table name or Table[[A]:[B]].</summary>
        Friend Function Resolve(s As String, names As Boolean) As Range
            s = s.Trim()
            If s.StartsWith("=") Then s = s.Substring(1).Trim()
            Dim ws As Worksheet = Me
            Dim bang As Integer = s.LastIndexOf("!"c)
            If bang > 0 AndAlso s.IndexOf("["c) < 0 Then
                Dim sn As String = s.Substring(0, bang)
                If sn.Length > 1 AndAlso sn.StartsWith("'") AndAlso sn.EndsWith("'") Then sn = sn.Substring(1, sn.Length - 2).Replace("''", "'")
                ws = Book.FindSheet(sn)
                If ws Is Nothing Then Return Nothing
                s = s.Substring(bang + 1)
            End If
            Dim a As Integer() = ParseAddress(s)
            If a IsNot Nothing Then Return New Range(ws, a(0), a(1), a(2), a(3))
            If Not names Then Return Nothing
            Dim m As Match = Regex.Match(s, "^([^\[\]]+)\[(.*)\]$")
            Dim tName As String = If(m.Success, m.Groups(1).Value, s)
            For Each w As Worksheet In Book.List
                For Each lo As ListObject In w.Lists
                    If Not String.Equals(lo.Name, tName, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim top As Integer = lo.A(0) + 1
                    If Not m.Success Then Return New Range(w, top, lo.A(1), lo.A(2), lo.A(3))
                    Dim cols As String() = Regex.Matches(m.Groups(2).Value, "\[([^\]]*)\]").Cast(Of Match)().Select(Function(x) x.Groups(1).Value).ToArray()
                    If cols.Length = 0 Then cols = {m.Groups(2).Value}
                    Return New Range(w, top, lo.A(1) + lo.ListColumns(cols(0)).Index - 1, lo.A(2), lo.A(1) + lo.ListColumns(cols(cols.Length - 1)).Index - 1)
                Next
            Next
            Dim nm As Name = Book.AllNames.FirstOrDefault(Function(x) x.Scope Is ws AndAlso String.Equals(x.Local, s, StringComparison.OrdinalIgnoreCase))
            If nm Is Nothing Then nm = Book.AllNames.FirstOrDefault(Function(x) x.Scope Is Nothing AndAlso String.Equals(x.Local, s, StringComparison.OrdinalIgnoreCase))
            Return If(nm Is Nothing, Nothing, nm.RefersToRange)
        End Function
    End Class

    Friend Class Cell
        Public Value As Object
        Public Formula As String
        Public R1C1 As Boolean
    End Class

    ''' <summary>A format given to an area {r1, c1, r2, c2}; the newest entry that holds a cell wins.</summary>
    Friend Class FmtEntry
        Public A As Integer()
        Public Key As String
        Public Value As Object
    End Class

    ''' <summary>Names of a workbook (all) or of a sheet (its sheet-level names), in alphabetical order as Excel lists them.</summary>
    Public Class Names
        Implements IEnumerable
        Private ReadOnly _book As Workbook
        Private ReadOnly _sheet As Worksheet

        Friend Sub New(book As Workbook, sheet As Worksheet)
            _book = book
            _sheet = sheet
        End Sub

        Private Function Items() As List(Of Name)
            Return _book.AllNames.Where(Function(n) _sheet Is Nothing OrElse n.Scope Is _sheet).OrderBy(Function(n) n.Name, StringComparer.OrdinalIgnoreCase).ToList()
        End Function

        ''' <summary>
        ''' Adds (or redefines) a name. RefersTo is a Range, a formula ("=Sheet1!$A$1", "=A1" on this sheet) or,
        ''' without "=", a constant (Excel keeps "D5" as ="D5").
        ''' </summary>
        Public Function Add(Optional Name As Object = Nothing, Optional RefersTo As Object = Nothing) As Global.Microsoft.Office.Interop.Excel.Name
            ' The name text is not checked, so names with spaces, names that start with a digit
            ' and names that look like cell addresses are accepted here, where Excel refuses them.
            ' Excel's other arguments, such as RefersToR1C1 and Visible, are not offered.
            Dim sName As String = CStr(Name)
            Dim nm As Global.Microsoft.Office.Interop.Excel.Name = _book.AllNames.FirstOrDefault(Function(x) x.Scope Is _sheet AndAlso String.Equals(x.Local, sName, StringComparison.OrdinalIgnoreCase))
            If nm Is Nothing Then
                nm = New Global.Microsoft.Office.Interop.Excel.Name(_book, _sheet, sName)
                _book.AllNames.Add(nm)
            End If
            nm.RefersTo = RefersTo
            Return nm
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items().Count
            End Get
        End Property

        ''' <summary>A name by 1-based index, or by its name (with or without the "Sheet!" part).</summary>
        Default Public ReadOnly Property Item(Index As Object) As Name
            Get
                If Not TypeOf Index Is String Then Return Items()(CInt(Index) - 1)
                Dim s As String = CStr(Index)
                Dim nm As Name = Items().FirstOrDefault(Function(n) String.Equals(n.Name, s, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(n.Local, s, StringComparison.OrdinalIgnoreCase))
                If nm Is Nothing Then Throw New ArgumentException("Invalid procedure call or argument")
                Return nm
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items().GetEnumerator()
        End Function
    End Class

    Public Class Name
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Scope As Worksheet
        Friend Local As String
        Friend Target As Worksheet
        Friend Area As Integer()
        Private _formula As String

        Friend Sub New(book As Workbook, scope As Worksheet, local As String)
            Me.Book = book
            Me.Scope = scope
            Me.Local = local
        End Sub

        ''' <summary>"name" for a workbook-level name, "Sheet1!name" (quoted as Excel does) for a sheet-level one.</summary>
        Public Property Name As String
            Get
                Return If(Scope Is Nothing, Local, SheetRef(Scope.Name) & "!" & Local)
            End Get
            Set(value As String)
                Local = value.Substring(value.LastIndexOf("!"c) + 1)
            End Set
        End Property

        ''' <summary>"=Sheet1!$A$1:$B$2" for a reference, else the formula or constant as kept.</summary>
        Public Property RefersTo As Object
            Get
                If Target IsNot Nothing Then Return "=" & SheetRef(Target.Name) & "!" & FormatAddress(Area)
                Return _formula
            End Get
            Set(value As Object)
                Target = Nothing
                If TypeOf value Is Range Then
                    Dim r As Range = DirectCast(value, Range)
                    Target = r.Sheet
                    Area = {r.R1, r.C1, r.R2, r.C2}
                    Return
                End If
                Dim s As String = CStr(value)
                If Not s.StartsWith("=") Then s = If(IsNumeric(s), "=" & s, "=""" & s.Replace("""", """""") & """")
                Dim home As Worksheet = If(Scope, Book.Active)
                Dim r2 As Range = If(home Is Nothing, Nothing, home.Resolve(s, False))
                If r2 IsNot Nothing Then
                    Target = r2.Sheet
                    Area = {r2.R1, r2.C1, r2.R2, r2.C2}
                Else
                    _formula = s
                End If
            End Set
        End Property

        Public Property Value As String
            Get
                Return CStr(RefersTo)
            End Get
            Set(value As String)
                RefersTo = value
            End Set
        End Property

        Public Property Comment As String = ""

        ''' <summary>The range the name refers to; an error when it is not a reference.</summary>
        Public ReadOnly Property RefersToRange As Range
            Get
                If Target IsNot Nothing Then Return New Range(Target, Area(0), Area(1), Area(2), Area(3))
                Dim r As Range = If(Book.Active Is Nothing OrElse _formula = "", Nothing, Book.Active.Resolve(_formula, True))
                If r Is Nothing Then Throw New InvalidOperationException("Application-defined or object-defined error")
                Return r
            End Get
        End Property
    End Class

    Public Class CustomProperties
        Friend ReadOnly List As New List(Of CustomProperty)

        Public Function Add(Name As String, Value As Object) As CustomProperty
            Dim p As New CustomProperty With {.Name = Name, .Value = Value}
            List.Add(p)
            Return p
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>A property by 1-based index (or by name).</summary>
        Default Public ReadOnly Property Item(Index As Object) As CustomProperty
            Get
                If TypeOf Index Is String Then Return List.First(Function(p) p.Name = CStr(Index))
                Return List(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class CustomProperty
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class ListObjects
        Implements IEnumerable
        Private ReadOnly _sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            _sheet = sheet
        End Sub

        ''' <summary>
        ''' A table TableN over Source (a Range) whose first row holds the headers (blank ones become ColumnN). A
        ''' source of one row gets Excel's blank insert row under the headers and no data rows.
        ''' </summary>
        Public Function Add(Optional SourceType As Object = Nothing, Optional Source As Object = Nothing, Optional LinkSource As Object = Nothing, Optional XlListObjectHasHeaders As Object = Nothing, Optional Destination As Object = Nothing, Optional TableStyleName As Object = Nothing) As ListObject
            ' XlListObjectHasHeaders is ignored, so the first row always becomes the headers,
            ' whereas Excel with xlNo adds a header row above the data. TableStyleName is ignored
            ' too, and a source that overlaps another table is not refused as Excel refuses it.
            Dim src As Range = DirectCast(Source, Range)
            Dim lo As New ListObject(_sheet, {src.R1, src.C1, src.R2, src.C2})
            Dim used As New List(Of String)
            For c As Integer = src.C1 To src.C2
                Dim cell As Cell = _sheet.GetCell(src.R1, c)
                Dim h As String = If(cell Is Nothing, "Column" & (c - src.C1 + 1), Convert.ToString(cell.Value))
                Dim h0 As String = h, i As Integer = 1
                While used.Contains(h, StringComparer.OrdinalIgnoreCase)
                    i += 1
                    h = h0 & i
                End While
                used.Add(h)
                _sheet.SetCell(src.R1, c, h)
            Next
            If src.R1 = src.R2 Then
                lo.A(2) += 1
                lo.Empty = True
            End If
            Dim book As Workbook = _sheet.Book
            Do
                book.TableCounter += 1
                lo.Name = "Table" & book.TableCounter
            Loop While book.List.Any(Function(w) w.Lists.Any(Function(x) x IsNot lo AndAlso String.Equals(x.Name, lo.Name, StringComparison.OrdinalIgnoreCase)))
            _sheet.Lists.Add(lo)
            Return lo
        End Function

        Public Function AddEx(Optional SourceType As Object = Nothing, Optional Source As Object = Nothing, Optional LinkSource As Object = Nothing, Optional XlListObjectHasHeaders As Object = Nothing, Optional Destination As Object = Nothing, Optional TableStyleName As Object = Nothing) As ListObject
            Return Add(SourceType, Source, LinkSource, XlListObjectHasHeaders, Destination, TableStyleName)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _sheet.Lists.Count
            End Get
        End Property

        ''' <summary>A table by 1-based index or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As ListObject
            Get
                If TypeOf Index Is String Then
                    Dim lo As ListObject = _sheet.Lists.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If lo Is Nothing Then Throw New ArgumentException("Subscript out of range")
                    Return lo
                End If
                Return _sheet.Lists(CInt(Index) - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _sheet.Lists.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class ListObject
        Friend ReadOnly Sheet As Worksheet
        ''' <summary>The whole table, headers included: {r1, c1, r2, c2}.</summary>
        Friend ReadOnly A As Integer()
        ''' <summary>True while the only body row is Excel's blank insert row.</summary>
        Friend Empty As Boolean
        Private _name As String

        Friend Sub New(sheet As Worksheet, a As Integer())
            Me.Sheet = sheet
            Me.A = a
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' Only uniqueness across the workbook is checked, whereas Excel also refuses a
                ' table name that has spaces or looks like a cell reference.
                If Sheet.Book.List.Any(Function(w) w.Lists.Any(Function(x) x IsNot Me AndAlso String.Equals(x.Name, value, StringComparison.OrdinalIgnoreCase))) Then
                    Throw New ArgumentException("A table cannot overlap a range that contains a PivotTable report, query results, protected cells or another table.")
                End If
                _name = value
            End Set
        End Property

        Public Property ShowAutoFilter As Boolean = True

        ''' <summary>Showing the totals row adds a row under the table with "Total" in its first cell; hiding it removes that row.</summary>
        Public Property ShowTotals As Boolean
            Get
                Return _totals
            End Get
            Set(value As Boolean)
                If value = _totals Then Return
                _totals = value
                A(2) += If(value, 1, -1)
                If value Then Sheet.SetCell(A(2), A(1), "Total") Else Sheet.Range(Sheet.Cells(A(2) + 1, A(1)), Sheet.Cells(A(2) + 1, A(3))).ClearContents()
            End Set
        End Property
        Private _totals As Boolean

        ''' <summary>Removes the table and the contents of its cells.</summary>
        Public Sub Delete()
            Range.ClearContents()
            Sheet.Lists.Remove(Me)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Sheet, A(0), A(1), A(2), A(3))
            End Get
        End Property

        ''' <summary>The data rows; Nothing while the table has none.</summary>
        Public ReadOnly Property DataBodyRange As Range
            Get
                Return If(Empty, Nothing, New Range(Sheet, A(0) + 1, A(1), A(2), A(3)))
            End Get
        End Property

        Public ReadOnly Property ListRows As ListRows
            Get
                Return New ListRows(Me)
            End Get
        End Property

        Public ReadOnly Property ListColumns As ListColumns
            Get
                Return New ListColumns(Me)
            End Get
        End Property
    End Class

    Public Class ListRows
        Implements IEnumerable
        Private ReadOnly _lo As ListObject

        Friend Sub New(lo As ListObject)
            _lo = lo
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return If(_lo.Empty, 0, _lo.A(2) - _lo.A(0))
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As ListRow
            Get
                If Index < 1 OrElse Index > Count Then Throw New ArgumentException("Subscript out of range")
                Return New ListRow(_lo, Index)
            End Get
        End Property

        ''' <summary>A row inserted at Position (default: at the end); the cells under it in the table's columns move down.</summary>
        Public Function Add(Optional Position As Object = Nothing, Optional AlwaysInsert As Object = Nothing) As ListRow
            If _lo.Empty Then
                _lo.Empty = False
                Return New ListRow(_lo, 1)
            End If
            ' AlwaysInsert is ignored and the cells below are always shifted, whereas in Excel
            ' AlwaysInsert:=False shifts them only when the row under the table is not empty.
            Dim pos As Integer = If(Given(Position), CInt(Position), Count + 1)
            Dim a As Integer() = CType(_lo.A.Clone(), Integer())
            Dim r As Integer = a(0) + pos
            _lo.Sheet.Shift(r, a(1), r, a(3), True, 1)
            a.CopyTo(_lo.A, 0)
            _lo.A(2) += 1
            Return New ListRow(_lo, pos)
        End Function

        Public Function AddEx(Optional Position As Object = Nothing, Optional AlwaysInsert As Object = Nothing) As ListRow
            Return Add(Position, AlwaysInsert)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Enumerable.Range(1, Count).Select(Function(i) New ListRow(_lo, i)).ToList().GetEnumerator()
        End Function
    End Class

    Public Class ListRow
        Private ReadOnly _lo As ListObject

        Friend Sub New(lo As ListObject, index As Integer)
            _lo = lo
            Me.Index = index
        End Sub

        Public ReadOnly Property Index As Integer

        Public ReadOnly Property Range As Range
            Get
                Return New Range(_lo.Sheet, _lo.A(0) + Index, _lo.A(1), _lo.A(0) + Index, _lo.A(3))
            End Get
        End Property

        ''' <summary>Removes the row; the cells under it in the table's columns move up. The last row leaves the blank insert row.</summary>
        Public Sub Delete()
            If _lo.A(2) - _lo.A(0) = 1 Then
                Range.ClearContents()
                _lo.Empty = True
                Return
            End If
            Dim a As Integer() = CType(_lo.A.Clone(), Integer())
            Dim r As Integer = a(0) + Index
            _lo.Sheet.Shift(r, a(1), r, a(3), True, -1)
            a.CopyTo(_lo.A, 0)
            _lo.A(2) -= 1
        End Sub
    End Class

    Public Class ListColumns
        Implements IEnumerable
        Private ReadOnly _lo As ListObject

        Friend Sub New(lo As ListObject)
            _lo = lo
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _lo.A(3) - _lo.A(1) + 1
            End Get
        End Property

        ''' <summary>A column by 1-based index or by header.</summary>
        Default Public ReadOnly Property Item(Index As Object) As ListColumn
            Get
                If TypeOf Index Is String Then
                    For i As Integer = 1 To Count
                        If String.Equals(New ListColumn(_lo, i).Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return New ListColumn(_lo, i)
                    Next
                    Throw New ArgumentException("Subscript out of range")
                End If
                Return New ListColumn(_lo, CInt(Index))
            End Get
        End Property

        ''' <summary>A column ColumnN inserted at Position (default: at the end); the cells right of it in the table's rows move right.</summary>
        Public Function Add(Optional Position As Object = Nothing) As ListColumn
            Dim pos As Integer = If(Given(Position), CInt(Position), Count + 1)
            Dim a As Integer() = CType(_lo.A.Clone(), Integer())
            Dim c As Integer = a(1) + pos - 1
            _lo.Sheet.Shift(a(0), c, a(2), c, False, 1)
            a.CopyTo(_lo.A, 0)
            _lo.A(3) += 1
            Dim n As Integer = Count, h As String
            Do
                h = "Column" & n
                n += 1
            Loop While Enumerable.Range(1, Count).Any(Function(i) String.Equals(New ListColumn(_lo, i).Name, h, StringComparison.OrdinalIgnoreCase))
            _lo.Sheet.SetCell(a(0), c, h)
            Return New ListColumn(_lo, pos)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Enumerable.Range(1, Count).Select(Function(i) New ListColumn(_lo, i)).ToList().GetEnumerator()
        End Function
    End Class

    Public Class ListColumn
        Private ReadOnly _lo As ListObject

        Friend Sub New(lo As ListObject, index As Integer)
            _lo = lo
            Me.Index = index
        End Sub

        Public ReadOnly Property Index As Integer

        ''' <summary>The header.</summary>
        Public Property Name As String
            Get
                Dim c As Cell = _lo.Sheet.GetCell(_lo.A(0), _lo.A(1) + Index - 1)
                Return If(c Is Nothing, "", Convert.ToString(c.Value))
            End Get
            Set(value As String)
                _lo.Sheet.SetCell(_lo.A(0), _lo.A(1) + Index - 1, value)
            End Set
        End Property

        ''' <summary>The column, header included.</summary>
        Public ReadOnly Property Range As Range
            Get
                Return New Range(_lo.Sheet, _lo.A(0), _lo.A(1) + Index - 1, _lo.A(2), _lo.A(1) + Index - 1)
            End Get
        End Property
    End Class

    Public Class Protection
        Public ReadOnly Property AllowEditRanges As New AllowEditRanges()
    End Class

    Public Class AllowEditRanges
        Public Function Add(Title As String, Range As Range, Optional Password As Object = Nothing) As AllowEditRange
            ' The range is returned but not kept, so the sheet's AllowEditRanges never lists it,
            ' and Password is ignored. Excel adds the range to the collection and protects it with
            ' the password.
            Return New AllowEditRange With {.Title = Title, .Range = Range}
        End Function
    End Class

    Public Class AllowEditRange
        Public Property Title As String
        Public Property Range As Range
    End Class

    ''' <summary>A1 addresses, Excel's limits and small helpers.</summary>
    Friend Module Addr
        Friend Const MaxRow As Integer = 1048576
        Friend Const MaxCol As Integer = 16384
        Private ReadOnly Part As New Regex("^\$?([A-Za-z]{1,3})?\$?([0-9]{1,7})?$")
        Private ReadOnly Ref As New Regex("(?<![A-Za-z0-9_.$\]])(\$?)([A-Za-z]{1,3})(\$?)([0-9]+)(?![A-Za-z0-9_(\[])")

        Friend Function Given(o As Object) As Boolean
            Return o IsNot Nothing AndAlso Not TypeOf o Is System.Reflection.Missing
        End Function

        Friend Function ColNum(s As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In s.ToUpperInvariant()
                n = n * 26 + (AscW(ch) - 64)
            Next
            Return n
        End Function

        Friend Function ColName(n As Integer) As String
            Dim s As String = ""
            While n > 0
                s = ChrW(65 + (n - 1) Mod 26) & s
                n = (n - 1) \ 26
            End While
            Return s
        End Function

        ''' <summary>{r1, c1, r2, c2} of "A1", "$A$1:$C$3", "A:C" or "1:3"; Nothing for anything else.</summary>
        Friend Function ParseAddress(s As String) As Integer()
            Dim ps As String() = s.Trim().Split(":"c)
            If ps.Length > 2 Then Return Nothing
            Dim rs(1), cs(1) As Integer
            For i As Integer = 0 To ps.Length - 1
                Dim m As Match = Part.Match(ps(i).Trim())
                If Not m.Success OrElse (Not m.Groups(1).Success AndAlso Not m.Groups(2).Success) Then Return Nothing
                cs(i) = If(m.Groups(1).Success, ColNum(m.Groups(1).Value), 0)
                rs(i) = If(m.Groups(2).Success, CInt(m.Groups(2).Value), 0)
                If cs(i) > MaxCol OrElse rs(i) > MaxRow OrElse (m.Groups(2).Success AndAlso rs(i) = 0) Then Return Nothing
            Next
            If ps.Length = 1 Then Return If(rs(0) > 0 AndAlso cs(0) > 0, {rs(0), cs(0), rs(0), cs(0)}, Nothing)
            If rs(0) > 0 AndAlso cs(0) > 0 AndAlso rs(1) > 0 AndAlso cs(1) > 0 Then Return {Math.Min(rs(0), rs(1)), Math.Min(cs(0), cs(1)), Math.Max(rs(0), rs(1)), Math.Max(cs(0), cs(1))}
            If rs(0) = 0 AndAlso rs(1) = 0 Then Return {1, Math.Min(cs(0), cs(1)), MaxRow, Math.Max(cs(0), cs(1))}
            If cs(0) = 0 AndAlso cs(1) = 0 Then Return {Math.Min(rs(0), rs(1)), 1, Math.Max(rs(0), rs(1)), MaxCol}
            Return Nothing
        End Function

        ''' <summary>"$A$1", "$A$1:$B$2", "$A:$B" or "$1:$2".</summary>
        Friend Function FormatAddress(a As Integer()) As String
            If a(0) = 1 AndAlso a(2) = MaxRow Then Return "$" & ColName(a(1)) & ":$" & ColName(a(3))
            If a(1) = 1 AndAlso a(3) = MaxCol Then Return "$" & a(0) & ":$" & a(2)
            Dim s As String = "$" & ColName(a(1)) & "$" & a(0)
            If a(0) = a(2) AndAlso a(1) = a(3) Then Return s
            Return s & ":$" & ColName(a(3)) & "$" & a(2)
        End Function

        ''' <summary>A sheet name as references write it: quoted when it is not a plain word.</summary>
        Friend Function SheetRef(n As String) As String
            If Regex.IsMatch(n, "^[A-Za-z_][A-Za-z0-9_.]*$") AndAlso ParseAddress(n) Is Nothing Then Return n
            Return "'" & n.Replace("'", "''") & "'"
        End Function

        ''' <summary>An A1 formula copied dr rows and dc columns away: its relative references move (strings are left alone).</summary>
        Friend Function ShiftFormula(f As String, dr As Integer, dc As Integer) As String
            Dim parts As String() = f.Split(""""c)
            For i As Integer = 0 To parts.Length - 1 Step 2
                parts(i) = Ref.Replace(parts(i), Function(m)
                                                     Dim c As Integer = ColNum(m.Groups(2).Value) + If(m.Groups(1).Value = "", dc, 0)
                                                     Dim r As Integer = CInt(m.Groups(4).Value) + If(m.Groups(3).Value = "", dr, 0)
                                                     If c < 1 OrElse c > MaxCol OrElse r < 1 OrElse r > MaxRow Then Return "#REF!"
                                                     Return m.Groups(1).Value & ColName(c) & m.Groups(3).Value & r
                                                 End Function)
            Next
            Return String.Join("""", parts)
        End Function
    End Module

End Namespace
