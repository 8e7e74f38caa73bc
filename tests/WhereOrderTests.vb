Imports System.Windows.Forms

''' <summary>The Where/Order pane on a Smarter sheet, and the list lookup dialog.</summary>
Public Class WhereOrderTests

    ''' <summary>The favourite run into a new sheet, and the pane opened on it from the ribbon.</summary>
    Private Shared Function OpenPane(Optional sOrderBy As String = " ", Optional sFavorite As String = "Customers") As taskPane_WhereOrder
        ' RunFavorite leaves a new sheet active. Its INT_SL_OrderBy property is then set,
        ' defaulting to a single space.
        Dim ws = SmarterTests.RunFavorite(sFavorite)
        TGPFunctions.AddModCustomProperties("INT_SL_OrderBy", sOrderBy)
        TitaniumGP.GoodLicense = True
        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1
        ' The button is enabled from the licence flag because PerformClick ignores a disabled
        ' button.
        rib.RbBtn_SL_WhereOrder.Enabled = TitaniumGP.GoodLicense
        ' All panes are closed first so the click opens the pane for this sheet.
        TGPFunctions.CloseAllPanes()
        rib.RbBtn_SL_WhereOrder.PerformClick()
        Return TitaniumGP.uTaskPaneWhereOrder
    End Function

    Private Shared Sub Row(p As taskPane_WhereOrder, n As Integer, sField As String, sOperator As String, sValue As String)
        ' n picks the row's controls by name. GroupBox1.Controls looks only at its direct children
        ' and returns Nothing for an unknown name. Find searches every descendant of the pane and
        ' gives an empty array, so (0) throws.
        CType(p.GroupBox1.Controls("cmbWO_Field" & n), ComboBox).SelectedItem = sField
        CType(p.GroupBox1.Controls("cmbFilter" & n), ComboBox).SelectedItem = sOperator
        p.Controls.Find("txtFilter" & n, True)(0).Text = sValue
    End Sub

    ''' <summary>Apply, with no dialog; returns the active sheet.</summary>
    Private Shared Function Apply(p As taskPane_WhereOrder) As Object
        ' Applying must show no dialog at all.
        Assert.Empty(Answering(DialogResult.OK, Sub() p.btnApplyAndRefresh.PerformClick()))
        Return Globals.ThisAddIn.Application.ActiveSheet
    End Function

    Private Shared Function Prop(ws As Object, sName As String) As String
        Return TGPFunctions.GetCustomProperty(ws, sName)
    End Function

    <Fact>
    Public Sub ApplyStoresTheRowsAndOrderAndRefreshesTheSheetToThem()
        Dim p = OpenPane("[Customer Number] DESC")
        ' A descending field is listed with "(↓)", and it is no longer offered among the fields to
        ' order by.
        Assert.Equal({"Customer Number  (↓)"}, p.lbOrderBy.Items.Cast(Of String))
        Assert.DoesNotContain("Customer Number", p.lbOrderFields.Items.Cast(Of String))
        Row(p, 1, "Customer Class", "<>", "USA-ULOH-T3")
        Row(p, 2, "Customer Number", "<", "ADV")
        p.lbOrderFields.SelectedItem = "Customer Name"
        ' A field inserted this way sorts ASC, as the stored order below shows.
        p.btnInsertOrder.PerformClick()
        Dim ws = Apply(p)
        ' Rows are joined with AND, and text values are quoted.
        Assert.Equal("[Customer Class] <> 'USA-ULOH-T3' AND [Customer Number] < 'ADV'", Prop(ws, "INT_SL_Where"))
        Assert.Equal("[Customer Number] DESC, [Customer Name] ASC", Prop(ws, "INT_SL_OrderBy"))
        Assert.Equal("2", Prop(ws, "TGPSL_Records"))
        ' Rows 2 and 3 are the first data rows under the header, in Customer Number DESC order.
        Assert.Equal({"ADAMPARK0001", "AARONFIT0001"}, {ws.Cells(2, 1).Value, ws.Cells(3, 1).Value})
    End Sub

    <Fact>
    Public Sub OperatorsQuotesAndFieldComparisonsBuildTheWhereAndRemovedOrderFieldsLeaveIt()
        Dim p = OpenPane("[Customer Name] ASC")
        Row(p, 1, "Customer Name", "Contains", "a")
        Row(p, 2, "Customer Number", "Begins", "AD")
        ' In splits the value at commas, trims each part and doubles the quote, so O'Brien becomes
        ' 'O''Brien'.
        Row(p, 3, "Customer Class", "In", "USA-ILMO-T1, O'Brien")
        ' With the check set, row 4 compares its field with the one in cmbWO_Field4_2, and the
        ' empty text box is not used.
        p.chkFieldComp4.Checked = True
        Row(p, 4, "Customer Name", "<>", "")
        p.cmbWO_Field4_2.SelectedItem = "Customer Class"
        ' Removing every order field puts Customer Name back in the field list and leaves
        ' INT_SL_OrderBy empty.
        p.btnRemoveAllOrder.PerformClick()
        Assert.Contains("Customer Name", p.lbOrderFields.Items.Cast(Of String))
        Dim ws = Apply(p)
        ' Contains becomes LIKE '%a%' and Begins becomes LIKE 'AD%'.
        Assert.Equal("[Customer Name] LIKE '%a%' AND [Customer Number] LIKE 'AD%' AND [Customer Class] In ('USA-ILMO-T1','O''Brien') AND [Customer Name] <> [Customer Class]", Prop(ws, "INT_SL_Where"))
        Assert.Equal("", Prop(ws, "INT_SL_OrderBy"))
        Assert.Equal("1", Prop(ws, "TGPSL_Records"))
        Assert.Equal("ADVANCED0001", ws.Cells(2, 1).Value)

        Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Add()
        ' On the new sheet, with no Smarter list, Button1 shows this single message.
        Assert.Equal({"TitaniumGP: The active worksheet holds no Smarter list"}, Answering(DialogResult.OK, Sub() p.Button1.PerformClick()))
    End Sub

    <Fact>
    Public Sub ADateFieldSwitchesItsRowToTheDatePickersAndBetweenTakesBoth()
        Dim p = OpenPane()
        Row(p, 1, "Created Date", "Between", "")
        ' A date field swaps the row's text box for date pickers, and Between also shows the
        ' second picker's panel.
        Assert.True(p.dtPicker1.Visible)
        Assert.False(p.txtFilter1.Visible)
        Assert.True(p.pnlFilter1_2.Visible)
        p.dtPicker1.Value = #4/13/2017#
        p.dtPicker1_2.Value = #5/10/2017#
        Dim ws = Apply(p)
        ' Dates are written as yyyy-MM-dd.
        Assert.Equal("[Created Date] BETWEEN '2017-04-13' AND '2017-05-10'", Prop(ws, "INT_SL_Where"))
        Assert.Equal({"ADAMPARK0001", "ADVANCED0001"}, {ws.Cells(2, 1).Value, ws.Cells(3, 1).Value})
        Assert.Equal("2", Prop(ws, "TGPSL_Records"))
    End Sub

    <Fact>
    Public Sub OpenedOnAFavouriteTheRowsShowItsSavedSearchAndApplyKeepsItsRows()
        Dim p = OpenPane(, "Chicago Customers")
        ' The favourite's saved search is loaded into row 1.
        Assert.Equal({"City", "=", "Chicago"}, {p.cmbWO_Field1.Text, p.cmbFilter1.Text, p.txtFilter1.Text})
        Assert.Contains("[City]", p.rtbWhere.Text)
        Dim ws = Apply(p)
        Assert.Equal("[City] = 'Chicago'", Prop(ws, "INT_SL_Where"))
        Assert.Equal("2", Prop(ws, "TGPSL_Records"))
        Assert.Equal({"Chicago", "Chicago"}, {ws.Cells(2, 3).Value, ws.Cells(3, 3).Value})

        ' Setting the field to index 0 drops row 1's condition, and the sheet then holds 4 records
        ' instead of 2.
        p.cmbWO_Field1.SelectedIndex = 0
        Apply(p)
        Assert.Equal("4", Prop(ws, "TGPSL_Records"))

        ' A saved search that matches any of its conditions: its rows are joined with OR, and the sheet keeps that join.
        p = OpenPane(, "Chicago or Dallas Customers")
        ' The sheet is captured at once, while it is still the active one.
        Dim wsAny = Globals.ThisAddIn.Application.ActiveSheet
        Assert.Equal({"City", "=", "Dallas"}, {p.cmbWO_Field2.Text, p.cmbFilter2.Text, p.txtFilter2.Text})
        Assert.Equal("3", Prop(wsAny, "TGPSL_Records"))
        Apply(p)
        Assert.Equal("[City] = 'Chicago' OR [City] = 'Dallas'", Prop(wsAny, "INT_SL_Where"))
        Assert.Equal("3", Prop(wsAny, "TGPSL_Records"))
        ws.Activate()
        ' Button1 is pressed on each sheet in turn. The later Apply on wsAny still finds 3
        ' records, so its OR join survives the switch.
        p.Button1.PerformClick()
        wsAny.Activate()
        p.Button1.PerformClick()
        Apply(p)
        Assert.Equal("3", Prop(wsAny, "TGPSL_Records"))
    End Sub

    <Fact>
    Public Sub TheLookupReturnsTheChosenKeyOnOkAndKeepsTheCallersValueOtherwise()
        Connect()
        Dim f As New frmListLookup With {.lmTable = "CustomerNO"}
        ' On OK, ShowDialog returns OK and SelectedValue1 holds the first customer number.
        Assert.Equal({"CustomerNO - CUSTNMBR: "}, Answering(DialogResult.OK, Sub() Assert.Equal(DialogResult.OK, f.ShowDialog())))
        Assert.Equal("AARONFIT0001", f.SelectedValue1)

        Dim g As New frmListLookup With {.lmTable = "Purchase Orders", .WhereFilterField1 = "VendorID", .SelectedValue1 = "X"}
        Assert.Equal({"Purchase Orders - VENDORID: "}, Answering(DialogResult.Cancel, Sub() g.ShowDialog()))
        ' On Cancel the caller's preset "X" is kept.
        Assert.Equal("X", g.SelectedValue1)

        ' The pane's lookup button on a "Customer Number" row opens the customers.
        Dim p = OpenPane()
        Row(p, 1, "Customer Number", "=", "")
        Assert.Equal({"CustomerNO - CUSTNMBR: "}, Answering(DialogResult.OK, Sub() p.btnFind1.PerformClick()))
        ' The row's lookup button writes the chosen key into txtFilter1.
        Assert.Equal("AARONFIT0001", p.txtFilter1.Text)
    End Sub

End Class
