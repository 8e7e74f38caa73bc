' Stand-in for Excel as the host program: makes the Excel Application with a workbook, creates the
' add-in (ThisAddIn) and runs its start as Excel would, loads its ribbon, and shows one window: the
' ribbon's visible groups as buttons, the active sheet as a grid (its selection is Excel's
' selection; CSV files given on the command line open as sheets), and the task panes at the right.
' With MIBELOR_SQL_PORT set, it first points the ODBC entry MibeLorGP at the SQL Server stand-in.
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Runs the add-in in a WinForms window in place of Excel. Main builds the in-memory Excel
''' application and a workbook, adds one sheet per command-line file, creates ThisAddIn, runs its
''' startup and each ribbon's OnLoad, and then builds the window. A half-second timer calls Redraw,
''' which joins ribbon, sheet and visible-pane state into one text. Redraw rebuilds the ribbon bar,
''' sheet list, grid and panes only when that text differs from the last one shown. Grid edits and
''' grid selections are written back to the active sheet, and the add-in's OnShutdown runs once the
''' window closes.
''' </summary>
Public Module ExcelHost

    Private xl As Excel.Application
    Private ribbonBar As FlowLayoutPanel
    Private grid As DataGridView
    Private panes As FlowLayoutPanel
    Private sheetTabs As ComboBox
    Private ribbons As RibbonBase()
    Private shownState As String = ""

    <STAThread>
    Public Sub Main(args As String())
        Application.EnableVisualStyles()
        ' As Excel does, an error in the add-in's windows is reported and the host goes on.
        Dim shownErrors As New HashSet(Of String)
        AddHandler Application.ThreadException, Sub(s, e) If shownErrors.Add(e.Exception.Message) Then Console.Error.WriteLine(e.Exception.ToString)
        ' The ODBC entry that the login reads its server from, pointed at the SQL Server stand-in.
        Dim sPort As String = Environment.GetEnvironmentVariable("MIBELOR_SQL_PORT")
        If sPort IsNot Nothing Then
            Dim dsn As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\WOW6432Node\ODBC\ODBC.INI\MibeLorGP")
            dsn.SetValue("Server", "127.0.0.1," & sPort)
            dsn.SetValue("Database", "DYNAMICS")
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources").SetValue("MibeLorGP", "SQL Server")
        End If
        xl = New Excel.Application
        Dim wb As Excel.Workbook = xl.Workbooks.Add()
        For Each sFile As String In args
            Dim ws As Excel.Worksheet = wb.Worksheets.Add()
            ws.Name = IO.Path.GetFileNameWithoutExtension(sFile)
            Dim r As Integer = 0
            For Each sLine As String In IO.File.ReadAllLines(sFile)
                r += 1
                Dim aValues() As String = sLine.Split(","c)
                For c As Integer = 0 To aValues.Length - 1
                    ' Every field is stored as the text it was split into, where Excel opening a
                    ' CSV file turns numeric and date text into values.
                    ws.Cells(r, c + 1).Value = aValues(c)
                Next
            Next
        Next

        Dim factory As New Microsoft.Office.Tools.Excel.ApplicationFactory
        Dim addIn As New MibeLor.ThisAddIn(factory, xl)
        ribbons = addIn.GetRibbons()
        addIn.OnStartup()
        For Each ribbon As RibbonBase In ribbons
            ribbon.OnLoad()
        Next

        Dim frm As New Form With {.Text = "Excel", .Size = New Size(1200, 760)}
        ribbonBar = New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 90, .AutoScroll = True}
        sheetTabs = New ComboBox With {.Dock = DockStyle.Bottom, .DropDownStyle = ComboBoxStyle.DropDownList}
        panes = New FlowLayoutPanel With {.Dock = DockStyle.Right, .Width = 380, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}
        grid = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = False, .AllowUserToAddRows = False}
        frm.Controls.AddRange({grid, panes, sheetTabs, ribbonBar})
        AddHandler grid.SelectionChanged, AddressOf Grid_SelectionChanged
        AddHandler grid.CellEndEdit, Sub(s, e) xl.ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Value = grid(e.ColumnIndex, e.RowIndex).Value
        AddHandler sheetTabs.SelectionChangeCommitted, Sub() xl.ActiveWorkbook.Worksheets(sheetTabs.SelectedItem.ToString).Activate()
        Dim tmr As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler tmr.Tick, Sub() Redraw(factory)
        Redraw(factory)
        Application.Run(frm)
        addIn.OnShutdown()
    End Sub

    ''' <summary>Shows again what changed: the visible ribbon controls, the sheet list, the active sheet and the visible panes.</summary>
    Private Sub Redraw(factory As Microsoft.Office.Tools.Excel.ApplicationFactory)
        Dim sState As String = RibbonState() & "|" & SheetState() & "|" & String.Join(",", factory.TaskPanes.Where(Function(p) p.Visible).Select(Function(p) p.Title))
        If sState = shownState Then Exit Sub
        shownState = sState
        ribbonBar.Controls.Clear()
        For Each ribbon As RibbonBase In ribbons
            For Each tab As RibbonTab In ribbon.Tabs
                For Each grp As RibbonGroup In tab.Groups
                    If Not grp.Visible Then Continue For
                    ribbonBar.Controls.Add(New Label With {.Text = grp.Label & ":", .AutoSize = True, .Font = New Font(ribbonBar.Font, FontStyle.Bold)})
                    AddControls(grp.Items)
                Next
            Next
        Next
        sheetTabs.Items.Clear()
        For Each ws As Excel.Worksheet In xl.ActiveWorkbook.Worksheets
            sheetTabs.Items.Add(ws.Name)
        Next
        sheetTabs.SelectedItem = xl.ActiveSheet.Name
        ShowSheet()
        panes.Controls.Clear()
        For Each pane In factory.TaskPanes.Where(Function(p) p.Visible)
            pane.Control.Width = panes.Width - 25
            panes.Controls.Add(pane.Control)
        Next
    End Sub

    Private Sub AddControls(items As IEnumerable(Of RibbonControl))
        For Each item As RibbonControl In items
            If Not item.Visible Then Continue For
            If TypeOf item Is RibbonSplitButton Then
                AddControls(CType(item, RibbonSplitButton).Items)
                Continue For
            End If
            Dim ctl As Control
            If TypeOf item Is RibbonCheckBox OrElse TypeOf item Is RibbonToggleButton Then
                Dim chk As New CheckBox With {.Text = item.Label, .AutoSize = True, .Checked = CallByName(item, "Checked", CallType.Get)}
                AddHandler chk.Click, Sub() item.PerformClick()
                ctl = chk
            ElseIf TypeOf item Is RibbonDropDown Then
                Dim cmb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                For Each dd As RibbonDropDownItem In CType(item, RibbonDropDown).Items
                    cmb.Items.Add(dd.Label)
                Next
                cmb.SelectedIndex = CType(item, RibbonDropDown).SelectedItemIndex
                AddHandler cmb.SelectedIndexChanged, Sub() CType(item, RibbonDropDown).SelectedItemIndex = cmb.SelectedIndex
                ctl = cmb
            Else
                Dim btn As New Button With {.Text = item.Label, .AutoSize = True, .Enabled = item.Enabled}
                AddHandler btn.Click, Sub() item.PerformClick()
                ctl = btn
            End If
            ribbonBar.Controls.Add(ctl)
        Next
    End Sub

    Private Function RibbonState() As String
        Dim sb As New System.Text.StringBuilder
        For Each ribbon As RibbonBase In ribbons
            For Each tab As RibbonTab In ribbon.Tabs
                For Each grp As RibbonGroup In tab.Groups
                    sb.Append(grp.Visible).Append(grp.Label)
                    For Each item As RibbonControl In grp.Items
                        sb.Append(item.Visible).Append(item.Enabled).Append(item.Label)
                    Next
                Next
            Next
        Next
        Return sb.ToString
    End Function

    Private Function SheetState() As String
        Dim ws As Excel.Worksheet = xl.ActiveSheet
        Return xl.ActiveWorkbook.Worksheets.Count & ws.Name & ws.UsedRange.Address & ws.Version
    End Function

    ''' <summary>The active sheet's used cells in the grid, with Excel's selection selected.</summary>
    Private Sub ShowSheet()
        Dim ws As Excel.Worksheet = xl.ActiveSheet
        Dim used As Excel.Range = ws.UsedRange
        Dim nRows As Integer = used.Row + used.Rows.Count - 1
        Dim nCols As Integer = used.Column + used.Columns.Count - 1
        RemoveHandler grid.SelectionChanged, AddressOf Grid_SelectionChanged
        grid.Rows.Clear()
        grid.Columns.Clear()
        For c As Integer = 1 To nCols
            grid.Columns.Add("C" & c, ws.Cells(1, c).Address(False, False).TrimEnd("0123456789".ToCharArray))
        Next
        For r As Integer = 1 To nRows
            Dim values(nCols - 1) As Object
            For c As Integer = 1 To nCols
                values(c - 1) = ws.Cells(r, c).Text
            Next
            grid.Rows.Add(values)
        Next
        AddHandler grid.SelectionChanged, AddressOf Grid_SelectionChanged
    End Sub

    Private Sub Grid_SelectionChanged(sender As Object, e As EventArgs)
        If grid.SelectedCells.Count = 0 Then Exit Sub
        Dim cells = grid.SelectedCells.Cast(Of DataGridViewCell)
        Dim ws As Excel.Worksheet = xl.ActiveSheet
        ws.Range(ws.Cells(cells.Min(Function(c) c.RowIndex) + 1, cells.Min(Function(c) c.ColumnIndex) + 1),
                 ws.Cells(cells.Max(Function(c) c.RowIndex) + 1, cells.Max(Function(c) c.ColumnIndex) + 1)).Select()
    End Sub

End Module
