Imports System.Windows.Forms

''' <summary>The Smarter pane and the Smarter ribbon group: GP SmartList favourites run into sheets.</summary>
Public Class SmarterTests

    ''' <summary>Opens the Smarter pane from the ribbon on the company, with the run options given.</summary>
    Friend Shared Function OpenPane() As TaskPane_SmarterList
        ' Connects, activates the add-in and clears all three run options on every call, so a test
        ' that needs an option must set it after OpenPane returns.
        Connect()
        TitaniumGP.Activated = True
        TitaniumGP.TGPChkShowFiltersChecked = False
        TitaniumGP.TGPChkIncludeTotalsChecked = False
        TitaniumGP.TGPChkAllFieldsChecked = False
        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1
        ' The ribbon button is clicked only when the custom pane is missing or hidden, so repeated
        ' calls reuse a pane that is already open.
        If TitaniumGP.uTaskPaneCustomSmarterList Is Nothing OrElse Not TitaniumGP.uTaskPaneCustomSmarterList.Visible Then rib.RbBtn_SL_SmarterList.PerformClick()
        ' CreateControl forces the pane's handle and child controls to exist, so its tree can be
        ' read before the pane is drawn.
        TitaniumGP.uTaskPaneSmarterList.CreateControl()
        Return TitaniumGP.uTaskPaneSmarterList
    End Function

    ''' <summary>Runs the favourite of that name from the pane's tree; returns the new sheet.</summary>
    Friend Shared Function RunFavorite(sName As String) As Microsoft.Office.Interop.Excel.Worksheet
        Dim tv = OpenPane().TvSmarterList
        ' Only top-level nodes and their direct children are searched, and the first node whose
        ' text matches wins; a deeper favourite is not found, and First throws when nothing
        ' matches.
        Dim oNode = tv.Nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(n.Nodes.Cast(Of TreeNode))).First(Function(n) n.Text = sName)
        TitaniumGP.uTaskPaneSmarterList.RunFavorite(oNode)
        ' Running a favourite activates the sheet it creates, so the active sheet is returned as
        ' that new sheet.
        Return Globals.ThisAddIn.Application.ActiveSheet
    End Function

    Private Shared Function Prop(ws As Object, sName As String) As String
        Return TGPFunctions.GetCustomProperty(ws, sName)
    End Function

    <Fact>
    Public Sub RunningAFavouriteWritesItsRowsAndPropertiesToANewSheet()
        AddIn()
        Dim nSheets = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Count
        Dim ws As Object = Nothing
        Dim shown = Answering(DialogResult.OK, Sub() ws = RunFavorite("Customers"))
        ' Joining the texts gives "" only when no dialog was shown at all.
        Assert.Equal("", String.Join(";", shown))
        Assert.Equal(nSheets + 1, Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Count)
        Assert.Equal("Customers", Prop(ws, "TGPSL_Module"))
        Assert.Equal("4", Prop(ws, "TGPSL_Records"))
        Assert.Equal("[Customer Number],[Customer Name],[Customer Class],[Created Date]", Prop(ws, "TGPSL_ColumnList"))
        Dim lo = ws.ListObjects(1)
        ' Four records under one header row, in the four columns of TGPSL_ColumnList, give A1 to
        ' D5: header in row 1, data in rows 2 to 5.
        Assert.Equal("$A$1:$D$5", lo.Range.Address)
        Assert.Equal("Customer Number", ws.Cells(1, 1).Value)
        Assert.Equal("AARONFIT0001", ws.Cells(2, 1).Value)
        Assert.Equal("Alton Manufacturing", ws.Cells(5, 2).Value)
    End Sub

    <Fact>
    Public Sub AFavouriteWithASavedSearchReturnsOnlyTheMatchingRowsUnderItsFilter()
        Connect()
        TitaniumGP.Initialize()
        Assert.True(TitaniumGP.AccountSegment3Exist)
        ' Initialize reads the company's account segment layout, and these checks confirm it
        ' before the run.
        Assert.Equal(4, TitaniumGP.AccountSegment2Size)
        OpenPane()
        ' Set after OpenPane, which clears this option.
        TitaniumGP.TGPChkShowFiltersChecked = True
        ' This favourite is the one whose saved search value the UPDATE below rewrites.
        Dim ws = TitaniumGP.uTaskPaneSmarterList.TvSmarterList.Nodes("Customers").Nodes(0)
        TitaniumGP.uTaskPaneSmarterList.RunFavorite(ws)
        Dim sh = Globals.ThisAddIn.Application.ActiveSheet
        Assert.Equal("2", Prop(sh, "TGPSL_Records"))
        Assert.StartsWith("Filter: ([City]", CStr(sh.Cells(1, 1).Value))
        Assert.Equal({"Chicago", "Chicago"}, {sh.Cells(4, 3).Value, sh.Cells(5, 3).Value})
        ' With filters shown, row 1 holds the filter text; the two matching rows land in rows 4
        ' and 5 and row 6 is empty, so nothing beyond the 2 records was written.
        Assert.Null(sh.Cells(6, 1).Value)

        ' A saved value holding a quote is matched as it is.
        Scalar(TitaniumGP.sConnSysDB, "UPDATE ASIEXP81 SET ASI_String_Start_1 = 'Coeur d''Alene' WHERE ASI_Favorite_Name = 'Chicago Customers'")
        Try
            Assert.Empty(Answering(DialogResult.OK, Sub() TitaniumGP.uTaskPaneSmarterList.RunFavorite(ws)))
            Assert.Equal("0", Prop(Globals.ThisAddIn.Application.ActiveSheet, "TGPSL_Records"))
        Finally
            ' Finally puts the saved value back even when an assertion fails, so later runs of
            ' this favourite still find Chicago.
            Scalar(TitaniumGP.sConnSysDB, "UPDATE ASIEXP81 SET ASI_String_Start_1 = 'Chicago' WHERE ASI_Favorite_Name = 'Chicago Customers'")
        End Try
    End Sub

    <Fact>
    Public Sub RefreshReRunsWithTheSheetsWhereAndOrderAndNothingWithoutAList()
        Dim ws = RunFavorite("Customers")
        TGPFunctions.AddModCustomProperties("INT_SL_Where", "[Customer Class] = 'USA-ILMO-T1'")
        ' Both properties go onto the active sheet, the one just created, and Refresh reads them
        ' as the WHERE and ORDER BY of the re-run: 2 customers match the class, and DESC puts
        ' ADVANCED0001 before AARONFIT0001.
        TGPFunctions.AddModCustomProperties("INT_SL_OrderBy", "[Customer Number] DESC")
        Globals.Ribbons.Ribbon1.RbBtn_SL_Refresh.PerformClick()
        Assert.Equal("2", Prop(ws, "TGPSL_Records"))
        Assert.Equal({"ADVANCED0001", "AARONFIT0001"}, {ws.Cells(2, 1).Value, ws.Cells(3, 1).Value})
        ' Still one table, so the refresh rewrites the existing ListObject instead of adding a
        ' second one.
        Assert.Equal(1, ws.ListObjects.Count)

        Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Add()
        Dim shown = Answering(DialogResult.OK, Sub() TGPFunctions.RefreshSmartlist(False))
        ' The new plain sheet has no Smarter properties, so refresh shows this message and runs
        ' nothing.
        Assert.Equal({"TitaniumGP: The active worksheet holds no Smarter list"}, shown)
    End Sub

    <Fact>
    Public Sub DeleteSmarterWorksheetsRemovesOnlyTheTaggedSheets()
        RunFavorite("Customers")
        Dim book = Globals.ThisAddIn.Application.ActiveWorkbook
        book.Worksheets.Add()
        Dim sPlain As String = Globals.ThisAddIn.Application.ActiveSheet.Name
        ' The book now holds Smarter, plain and Smarter sheets, in that order of creation.
        RunFavorite("Customers")
        Answering(DialogResult.Yes, Sub() Globals.Ribbons.Ribbon1.RbBtn_SL_DeleteSLWks.PerformClick())
        Dim aLeft = book.Worksheets.Cast(Of Object).ToList
        ' A non-empty TGPSL_Module is what tags a Smarter sheet, so no remaining sheet may have
        ' one.
        Assert.DoesNotContain(aLeft, Function(w) Prop(w, "TGPSL_Module") <> "")
        Assert.Contains(aLeft, Function(w) w.Name = sPlain)

        ' Every sheet a Smarter sheet: that sheet goes, and a blank one is left in its place.
        Dim sSmarter As String = RunFavorite("Customers").Name
        ' All other sheets are deleted in one call through an array of their names, leaving the
        ' new Smarter sheet as the only one.
        book.Worksheets(aLeft.Select(Function(w) CStr(w.Name)).ToArray).Delete()
        Answering(DialogResult.Yes, Sub() Globals.Ribbons.Ribbon1.RbBtn_SL_DeleteSLWks.PerformClick())
        Assert.Equal(1, book.Worksheets.Count)
        ' A workbook must keep one sheet, so the count stays 1, but the sheet left is a new one
        ' with another name and no tag.
        Assert.NotEqual(sSmarter, book.Worksheets(1).Name)
        Assert.Equal("", Prop(book.Worksheets(1), "TGPSL_Module"))
        Assert.Equal("Worksheets removed: 1", Globals.ThisAddIn.Application.StatusBar)

        ' No Smarter sheet left: answered Yes, nothing is added or removed.
        Answering(DialogResult.Yes, Sub() Globals.Ribbons.Ribbon1.RbBtn_SL_DeleteSLWks.PerformClick())
        Assert.Equal(1, book.Worksheets.Count)
        Assert.Equal("Worksheets removed: 0", Globals.ThisAddIn.Application.StatusBar)
    End Sub

    <Fact>
    Public Sub ClearRefreshInfoResetsThePropertiesAndShowsThem()
        Dim ws = RunFavorite("Customers")
        Globals.Ribbons.Ribbon1.BtnWksProperties.PerformClick()
        Globals.Ribbons.Ribbon1.RbBtn_SL_ClearRefresh.PerformClick()
        ' After clearing, A81RowID reads "0" and Records reads a single space.
        Assert.Equal("0", Prop(ws, "TGPSL_A81RowID"))
        Assert.Equal(" ", Prop(ws, "TGPSL_Records"))
        Dim grid = TitaniumGP.uTaskPaneWKSProperties.ProGrid_WKSProperties
        ' The properties pane opened above now shows the cleared sheet; its grid holds A81RowID as
        ' the number 0, while the custom property reads as the text "0".
        Assert.Equal(0, System.ComponentModel.TypeDescriptor.GetProperties(grid.SelectedObject)("TGPSL_A81RowID").GetValue(grid.SelectedObject))
    End Sub

End Class
