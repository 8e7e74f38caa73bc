Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>The Verify and Reconcile buttons and the GetGP worksheet function.</summary>
Public Class VerifyTests

    ''' <summary>A new active sheet holding the rows given, from A1.</summary>
    Private Shared Function NewSheet(ParamArray rows As String()()) As Excel.Worksheet
        AddIn()
        Dim ws As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Add()
        For r As Integer = 0 To rows.Length - 1
            For c As Integer = 0 To rows(r).Length - 1
                ' Rows and columns are 0-based in the arrays but 1-based in Cells, hence the +1;
                ' Worksheets.Add has already made the new sheet active.
                ws.Cells(r + 1, c + 1).Value = rows(r)(c)
            Next
        Next
        Return ws
    End Function

    Private Shared Sub ClickVerify(rib As RibTitaniumGP, entity As String)
        ' Picks the dropdown item by its label; First throws when no item has it.
        rib.DdValidateEntity.SelectedItem = rib.DdValidateEntity.Items.First(Function(i) i.Label = entity)
        Assert.Empty(Answering(DialogResult.OK, Sub() rib.BtnVerify.PerformClick()))
    End Sub

    <Fact>
    Public Sub VerifyCountsFoundVendorsAndRefreshesTheShownChart()
        Connect()
        Dim ws = NewSheet({"Vendor"}, {"ACETRAVE0001"}, {"NOSUCHVEND"}, {"ASSOCIAT0001"})
        ws.Range("A1:A4").Select()
        ClickVerify(Globals.Ribbons.Ribbon1, "Vendors")

        Dim row = TitaniumGP.TGPVerify_Table.Rows(0)
        ' The "Vendor" header is not counted: of the three values two exist and NOSUCHVEND does
        ' not, giving 2 found and 1 missing.
        Assert.Equal({"Vendors", 2, 1}, {row("ProcesName"), row("Value1"), row("Value2")})
        Dim pane = TitaniumGP.uTaskPaneVerify
        Assert.True(pane.Visible)
        Dim chart As Object = pane.Controls.Find("Chart1", True)(0)
        Assert.Same(TitaniumGP.TGPVerify_Table, chart.DataSource)
        ' The legend title reports the selection's size, header included: 4 rows and 1 column.
        Assert.Equal("Rows:4 Columns:1", chart.Legends(0).Title)
    End Sub

    <Fact>
    Public Sub VerifyAllTakesEachColumnsEntityFromItsHeader()
        Connect()
        Dim ws = NewSheet({"Customer Number", "Item-No", "Notes"}, {"AARONFIT0001", "128 SDRAM", "x"}, {"NOBODY", "", "y"})
        ws.Range("A1:C3").Select()
        ClickVerify(Globals.Ribbons.Ribbon1, "All")

        Dim rows = TitaniumGP.TGPVerify_Table.Rows.Cast(Of DataRow).Select(Function(r) r("ProcesName") & ":" & r("Value1") & "/" & r("Value2"))
        ' Each header picks its entity, and "Notes" matches none, so it gives no row; Customers:
        ' AARONFIT0001 found and NOBODY not gives 1/1; Items: the blank cell is not counted,
        ' giving 1/0.
        Assert.Equal({"Customers:1/1", "Items:1/0"}, rows)
    End Sub

    <Fact>
    Public Sub ReconcileFiltersTheTableToThePastedKeysAndMarksTheMissingOne()
        AddIn()
        Dim ws = NewSheet({"Vendor", "Name"}, {"ACETRAVE0001", "a"}, {"ADVANCED0001", "b"}, {"ASSOCIAT0001", "c"})
        ' The range is made a ListObject so Reconcile has a table to filter.
        ws.ListObjects.Add(Excel.XlListObjectSourceType.xlSrcRange, ws.Range("A1:B4"))
        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1
        rib.BtnReconcile.PerformClick()
        Dim pane = TitaniumGP.uTaskPaneReconciliation

        Clipboard.SetText("ACETRAVE0001" & vbCrLf & "ASSOCIAT0001" & vbCrLf & "MISSING0001" & vbCrLf)
        Assert.Empty(Answering(DialogResult.OK,
                               Sub()
                                   pane.Button2.PerformClick()
                                   ' A second paste adds its value below the first ones.
                                   Clipboard.SetText("ADVANCED0001" & vbCrLf)
                                   pane.Button2.PerformClick()
                                   pane.btnLoadFields.PerformClick()
                                   pane.cmbReconcileColumns.SelectedItem = "Vendor"
                                   pane.Reconcile.PerformClick()
                               End Sub))

        ' All three keys in the table were pasted, one of them in the second paste, so no row is
        ' hidden.
        Assert.Equal({False, False, False}, {ws.Range("A2").Hidden, ws.Range("A3").Hidden, ws.Range("A4").Hidden})
        Dim marked = pane.dgvReconcileValues.Rows.Cast(Of DataGridViewRow).
            Where(Function(r) r.Cells(0).Style.BackColor = Drawing.Color.LightSalmon).Select(Function(r) r.Cells(0).Value)
        ' Only the pasted value that has no row in the table is marked in LightSalmon.
        Assert.Equal({"MISSING0001"}, marked)
    End Sub

    <Fact>
    Public Sub GetGPReadsTheCompanyThroughTheAddInsConnection()
        Connect()
        Dim udf As New clsUDFunctions
        Assert.Equal("A Travel Company", udf.GetGP("ACETRAVE0001"))
        Assert.Equal("Advanced Office Systems", udf.GetGP("ADVANCED0001", "VENDOR", "VENDNAME"))
        ' A parameter containing a quote is refused with a message text instead of being run.
        Assert.StartsWith("<<Parameters of this function must not contain", udf.GetGP("O'Brien"))
    End Sub

    <Fact>
    Public Sub GetGPErrorLeavesTheConnectionUsable()
        Connect()
        Dim udf As New clsUDFunctions
        Assert.StartsWith("<<Error:", udf.GetGP("ACETRAVE0001", "VENDOR", "NOSUCHFIELD"))
        ' The error comes back as text, and the next call on the same connection still returns the
        ' name.
        Assert.Equal("A Travel Company", udf.GetGP("ACETRAVE0001", "VENDOR", "VENDNAME"))
    End Sub

End Class
