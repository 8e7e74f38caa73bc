' Runs a Windows Forms task pane inside an Excel add-in that sends the selected worksheet range to
' a chosen paste option. ReloadComboBoxPasteOptions fills the combo with group headings and
' indented options, each gated by a TitaniumGP form flag. TaskPane_CopyPaste_Refresh can preselect
' an option from the sheet's custom properties, then captures a picture and a property grid of the
' selection and reapplies highlight and border. The user must pick an option and tick the
' confirmation box before proceed is enabled. Proceed turns the selection into a DataTable and
' hands it to a paste routine chosen by the option's text, while the shared
' TitaniumGP.HoldComboPasteOptions flag mutes the combo's change handler whenever code refills or
' reselects it.
Imports Microsoft.Office.Interop
Imports System.Data
Imports System.Windows.Forms

Public Class TaskPane_CopyPaste

    ''' <summary>
    ''' One PasteProperties instance for the pane's lifetime; it is passed to LoadRangeProperties on
    ''' every refresh, and the result is shown in PropertyGrid1.
    ''' </summary>
    Dim oProperties As New PasteProperties()

    ''' <summary>
    ''' Lifecycle events are wired here with AddHandler instead of Handles. Leaving, disposing,
    ''' destroying the handle and hiding all call HighlightRange(False) and BorderforRange(False),
    ''' so the sheet keeps no marks once the pane is gone.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Load, AddressOf TaskPane_CopyPaste_Load
        AddHandler Me.Leave, AddressOf TaskPane_CopyPaste_Leave
        AddHandler Me.Disposed, AddressOf TaskPane_CopyPaste_Disposed
        AddHandler Me.HandleDestroyed, AddressOf TaskPane_CopyPaste_HandleDestroyed
        AddHandler Me.VisibleChanged, AddressOf TaskPane_CopyPaste_VisibleChanged
    End Sub

#Region "UserCotrol Events"

    Private Sub Btn_CP_Refresh_Click(sender As Object, e As EventArgs) Handles btn_CP_Refresh.Click
        ' Any exception from the reload or refresh is swallowed here, so the click silently does
        ' nothing.
        Try
            ' -- refresh TGP+ and reload combobox
            ReloadComboBoxPasteOptions()
            ' The reload runs first because a FULL refresh searches the combo's items for the
            ' sheet's last entity.
            TaskPane_CopyPaste_Refresh("FULL")
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The confirmation checkbox is the only thing that enables proceed. With no option selected it
    ''' is forced back off. That assignment re-enters this handler, which finds the selection still
    ''' empty and leaves.
    ''' </summary>
    Private Sub ChkPasteConfirmation_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPasteConfirmation.CheckedChanged
        If cmbPasteOptions.SelectedItem Is Nothing Then
            ChkPasteConfirmation.Checked = False
            Exit Sub
        End If
        ' Only option items carry the ˪ or ˫ marker; headings such as "Financial" and the blank
        ' separators do not. For example, "  ˫ Items" enables proceed, but ticking the box with
        ' "Inventory" selected goes to the Else branch and keeps proceed disabled.
        If ChkPasteConfirmation.Checked And (cmbPasteOptions.SelectedItem.ToString.Contains("˪") Or cmbPasteOptions.SelectedItem.ToString.Contains("˫")) Then

            ' -- refresh PropertyGrid
            TaskPane_CopyPaste_Refresh("CheckOnly")
            ' The CheckOnly refresh skips the preselection block, so the user's chosen option
            ' survives while the picture and property grid are rebuilt for the current selection.
            btn_CP_proceed.Enabled = True
            btn_CP_proceed.BackColor = Color.PaleGreen
            ' Clears the previous paste report, so old results aren't mistaken for the next run.
            txtResults.Text = ""
        Else
            ' -- clear range picture
            picPasteRange.Image = Nothing
            ' Proceed is disabled whenever the box is unticked or the selection is not an option
            ' item.
            btn_CP_proceed.Enabled = False
            btn_CP_proceed.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub ChkBorderinRange_CheckedChanged(sender As Object, e As EventArgs) Handles Chk_CP_BorderinRange.CheckedChanged
        ' Passes the checkbox state straight through; the same state is reapplied after every
        ' refresh and selection change.
        BorderforRange(Chk_CP_BorderinRange.Checked)
    End Sub

    Private Sub Chk_CP_HighlightRange_CheckedChanged(sender As Object, e As EventArgs) Handles Chk_CP_HighlightRange.CheckedChanged
        ' Same pattern as the border checkbox, through HighlightRange.
        HighlightRange(Chk_CP_HighlightRange.Checked)
    End Sub

    Private Sub TaskPane_CopyPaste_Load(sender As Object, e As EventArgs)
        ' Reload runs before the FULL refresh so the preselection matches against freshly built
        ' items.
        ReloadComboBoxPasteOptions()
        TaskPane_CopyPaste_Refresh("FULL")
    End Sub

    Private Sub TaskPane_CopyPaste_Leave(sender As Object, e As EventArgs)
        ' Removes highlight and border whenever focus leaves the pane.
        HighlightRange(False)
        BorderforRange(False)
    End Sub

    Private Sub TaskPane_CopyPaste_Disposed(sender As Object, e As EventArgs)
        HighlightRange(False)
        BorderforRange(False)
    End Sub

    Private Sub TaskPane_CopyPaste_HandleDestroyed(sender As Object, e As EventArgs)
        HighlightRange(False)
        BorderforRange(False)
    End Sub

    Private Sub TaskPane_CopyPaste_VisibleChanged(sender As Object, e As EventArgs)
        ' Becoming visible repopulates and re-evaluates everything, because flags or the active
        ' sheet may differ since the pane was last shown. Hiding only clears the marks.
        If Me.Visible Then
            ReloadComboBoxPasteOptions()
            TaskPane_CopyPaste_Refresh("FULL")
        Else
            HighlightRange(False)
            BorderforRange(False)
        End If
    End Sub

    ''' <summary>
    ''' Reapplies both current checkbox choices after a selection change; the chRange argument is
    ''' not read here.
    ''' </summary>
    Private Sub ActiveWorksheet_SelectionChange(chRange As Excel.Range)
        HighlightRange(Chk_CP_HighlightRange.Checked)
        BorderforRange(Chk_CP_BorderinRange.Checked)
    End Sub


    ''' <summary>
    ''' Any RefreshOption other than "FULL" (for example "CheckOnly") skips preselection and goes
    ''' straight to the table name, button state, picture and property grid.
    ''' </summary>
    Friend Sub TaskPane_CopyPaste_Refresh(Optional ByVal RefreshOption As String = "FULL")
        ' OBS ** THIS ROUTINE MAY RUN BEFORE LOGIN **
        ' refresh range properties
        ' build the pane for the range selected
        ' o refresh the combo to a possible table name


        Dim currentSheet As Excel.Worksheet = CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet)
        ' These lookups run before the Try, so a failure here, such as a selection that is not a
        ' Range, reaches the caller instead of the message box below.
        Dim ActiveSelectedRange As Excel.Range = CType(currentSheet.Cells.Application.Selection, Excel.Range)
        Dim CurrentTGPTableName As String
        ' The module and entity saved as sheet custom properties are trimmed before they are
        ' compared with the fixed names below.
        Dim lastModuleFromSheet As String = TGPFunctions.GetCustomProperty(currentSheet, "TGPSL_Module").Trim
        Dim lastFunctionFromsheet As String = TGPFunctions.GetCustomProperty(currentSheet, "TGPSL_Entity").Trim
        Dim LastTableFromSheet As String

        Try
            ' The flag makes CmbPasteOptions_SelectedIndexChanged ignore the SelectedItem
            ' assignments below, which would otherwise untick confirmation and clear the picture.
            ' Finally always resets it.
            TitaniumGP.HoldComboPasteOptions = True
            ' Paired with ResumeLayout in Finally, so layout resumes even after an error or the
            ' early Exit Sub.
            Me.SuspendLayout()

            '___________________________________________________________________________
            If RefreshOption = "FULL" Then
                ' FULL will evaluate the Entity and change the dropdown accordingly

                If lastModuleFromSheet = "Finance" Or lastModuleFromSheet = "Financial" Then
                    ' Maps the saved entity to the combo's item text, but only when the matching
                    ' form flag is on. For example, module "Financial", entity "Accounts" and the
                    ' flag set give "Account Maintenance", which later matches "  ˫ Account
                    ' Maintenance". With the flag off, the entity passes through unchanged.
                    If TitaniumGP.TGP_Global_GPForm_AccountMaintenance And (lastFunctionFromsheet = "Account Maintenance" Or lastFunctionFromsheet = "Accounts") Then lastFunctionFromsheet = "Account Maintenance"
                    If TitaniumGP.TGP_Global_GPForm_TransactionEntry And lastFunctionFromsheet = "Journal Entry" Then lastFunctionFromsheet = "Journal Entries"
                End If

                If lastModuleFromSheet = "Inventory" Then
                    ' Several lines in this group map a name to itself; they change nothing, and
                    ' the name simply flows on to the combo search.
                    If TitaniumGP.TGP_Global_GPForm_ItemMaintenance And lastFunctionFromsheet = "Items" Then lastFunctionFromsheet = "Items"
                    If TitaniumGP.TGP_Global_GPForm_ItemQuantitiesMaintenance And lastFunctionFromsheet = "Item Quantities" Then lastFunctionFromsheet = "Item Quantities"
                    If TitaniumGP.TGP_Global_GPForm_ItemTransactionEntry And lastFunctionFromsheet = "Item Transactions" Then lastFunctionFromsheet = "Item Transactions"
                    If TitaniumGP.TGP_Global_GPForm_ItemTransferEntry And lastFunctionFromsheet = "Item Transfers" Then lastFunctionFromsheet = "Item Transfers"
                    If TitaniumGP.TGP_Global_GPForm_ItemVendorsMaintenance And lastFunctionFromsheet = "Vendor Items" Then lastFunctionFromsheet = "Vendor Items"
                    If TitaniumGP.TGP_Global_GPForm_ItemCurrencyMaintenance And lastFunctionFromsheet = "Item Currency" Then lastFunctionFromsheet = "Item Currency"
                End If

                If lastModuleFromSheet = "Payables" Or lastModuleFromSheet = "Purchasing" Then
                    If TitaniumGP.TGP_Global_GPForm_PayablesTransactionEntry And lastFunctionFromsheet = "Payables Transactions" Then lastFunctionFromsheet = "Payables Transactions"
                    If TitaniumGP.TGP_Global_GPForm_VendorMaintenance And lastFunctionFromsheet = "Vendors" Then lastFunctionFromsheet = "Vendors"
                    If TitaniumGP.TGP_Global_GPForm_VendorAddressMaintenance And lastFunctionFromsheet = "Vendor Addresses" Then lastFunctionFromsheet = "Vendor Address"
                End If
                If lastModuleFromSheet = "Payables" Or lastModuleFromSheet = "Purchasing" Then
                    If TitaniumGP.TGP_Global_GPForm_PurchaseOrderEntry And lastFunctionFromsheet = "Purchase Orders" Then lastFunctionFromsheet = " Purchase Order Entry"
                    If TitaniumGP.TGP_Global_GPForm_PurchaseOrderEntry And lastFunctionFromsheet = "Purchase Line Items" Then lastFunctionFromsheet = " Purchase Order Entry"
                End If

                If lastModuleFromSheet = "Receivables" Then
                    If TitaniumGP.TGP_Global_GPForm_CustomerMaintenance And lastFunctionFromsheet = "Customers" Then lastFunctionFromsheet = "Customer Maintenance"
                    If TitaniumGP.TGP_Global_GPForm_CustomerAddressMaintenance And lastFunctionFromsheet = "Customer Addresses" Then lastFunctionFromsheet = "Customer Address"
                End If

                If lastModuleFromSheet = "Sales" Then
                    If TitaniumGP.TGP_Global_GPForm_SalesTransactionEntry And lastFunctionFromsheet = "Sales Transactions" Then lastFunctionFromsheet = "Sales Transactions"
                    ' A sheet saved as "Sales Line Items" ends up selecting the "Sales
                    ' Transactions" option when the sales flag is on.
                    If TitaniumGP.TGP_Global_GPForm_SalesTransactionEntry And lastFunctionFromsheet = "Sales Line Items" Then lastFunctionFromsheet = "Sales Transactions"
                End If

                ' From here the mapped entity is treated as the bare text of a combo option.
                LastTableFromSheet = lastFunctionFromsheet

                ' --- fill combo and select based on the last table from sheet
                cmbPasteOptions.SelectedItem = Nothing

                ' An empty entity leaves the combo cleared by the line above, so nothing is
                ' preselected.
                If LastTableFromSheet.Trim <> "" Then
                    ' Each item is compared after stripping the two indent prefixes; "  ˫ Items"
                    ' becomes "Items". Headings are compared as they stand.
                    For Each iko As String In cmbPasteOptions.Items
                        ' --- evaluates based on text (sort of), search all items around
                        If iko.Replace("  ˫ ", "").Replace("  ˪ ", "") = LastTableFromSheet Then
                            cmbPasteOptions.SelectedItem = iko
                            ' The checkbox is enabled only on a match; without one, its enabled
                            ' state is left as it was.
                            ChkPasteConfirmation.Enabled = True
                            Exit For
                        End If
                    Next iko
                End If
            End If

            '___________________________________________________________________________

            If cmbPasteOptions.SelectedItem IsNot Nothing Then
                ' Builds the table name from the item's text with spaces and markers removed. For
                ' example, "  ˫ Purchase Line Items" gives "frmTGP_PurchaseLineItems".
                CurrentTGPTableName = "frmTGP_" & cmbPasteOptions.SelectedItem.ToString.Replace(" ", "").Replace("˫", "").Replace("˪", "").Trim
            Else
                ' With nothing selected, the name falls back to the sheet's TGPSL_ExcelTableName
                ' custom property.
                CurrentTGPTableName = GetCustomProperty(currentSheet, "TGPSL_ExcelTableName")
            End If

            ' enable or disable the "Add Action Column" button based on current selected function
            If CurrentTGPTableName.Contains("frmTGP_PurchaseLineItems") Or
                    CurrentTGPTableName.Contains("frmTGP_PurchaseOrders") Or
                    CurrentTGPTableName.Contains("frmTGP_SalesTransactions") Or
                    CurrentTGPTableName.Contains("frmTGP_SalesLineItems") Then
                ' Only four functions allow an Action column. The same test appears in
                ' CmbPasteOptions_SelectedIndexChanged and must stay in step with the Select Case
                ' in BtnAddActionColumn_Click.
                btn_CP_AddActionColumn.Enabled = True
            Else
                btn_CP_AddActionColumn.Enabled = False
            End If

            ' A selection of one row or one column, such as A1:A10 (10 rows by 1 column), ends the
            ' refresh here. The old picture and grid stay, but Finally still releases the flag and
            ' layout.
            If ActiveSelectedRange.Rows.Count <= 1 Or ActiveSelectedRange.Columns.Count <= 1 Then
                Exit Sub
            End If

            ' Highlight is switched off before the picture is taken and reapplied from the
            ' checkboxes afterwards.
            HighlightRange(False)
            ' screenshot of selected range
            TitaniumGP.uTaskPaneCopyPaste.picPasteRange.Image = GetRangeScreenshot()

            ' load range properties
            TitaniumGP.uTaskPaneCopyPaste.PropertyGrid1.SelectedObject = LoadRangeProperties(oProperties, ActiveSelectedRange, "Item Master")


            HighlightRange(Chk_CP_HighlightRange.Checked)
            BorderforRange(Chk_CP_BorderinRange.Checked)

        Catch ex As Exception
            ' Any failure is reported; Finally then clears the hold flag and resumes layout either
            ' way.
            MessageBox.Show("ERROR:" & ex.Message, "TGP+ CP Refresh", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            TitaniumGP.HoldComboPasteOptions = False
            Me.ResumeLayout()
        End Try
    End Sub


    ''' <summary>
    ''' Adds an "Action" column to the sheet's table. It puts a hidden instruction note on the
    ''' column's header cell and list validation built from the allowed actions.
    ''' </summary>
    Private Sub BtnAddActionColumn_Click(sender As Object, e As EventArgs) Handles btn_CP_AddActionColumn.Click

        Dim currentSheet As Excel.Worksheet = CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet)
        Dim WS2 As Excel.Window = CType(Globals.ThisAddIn.Application.ActiveWindow, Excel.Window)
        Dim line1Index As Integer = 1
        Dim lineactionIndex As Integer = 1
        Dim actionstype As String
        Dim actionsList As List(Of String)
        Dim actionrangeobjList As String
        Dim sb As New System.Text.StringBuilder


        Try
            Dim aRange As Excel.Range
            Dim aTable As Excel.ListObject
            Dim aColumn As Excel.ListColumn
            Dim aTKLObj As String = ""
            Dim aComment As Excel.Comment

            '___________________________________________________________________________
            txtResults.Text = ""

            ' actionstype list 
            actionsList = New List(Of String)

            ' The allowed actions depend on the selected option with its marker stripped and
            ' trimmed. Any other option, or no selection, leaves without touching the sheet.
            If cmbPasteOptions.SelectedItem IsNot Nothing Then
                Dim selectedfunction As String = cmbPasteOptions.SelectedItem.ToString.Replace("˫", "").Replace("˪", "").Trim
                Select Case selectedfunction
                    Case "Purchase Orders"
                        actionsList = New List(Of String) From {"DeleteDoc", "Ignore", "UpdateHeader", "VoidDoc"}
                    Case "Purchase Line Items"
                        actionsList = New List(Of String) From {"RemoveSOPLink", "Ignore", "UpdateLine"}
                    Case "Sales Transactions"
                        actionsList = New List(Of String) From {"DeleteDoc", "Purchase", "UpdateHeader", "VoidDoc"}
                    Case "Sales Line Items"
                        actionsList = New List(Of String) From {"AddLine", "DeleteLine", "UpdateLine"}
                    Case Else
                        Exit Sub
                End Select
            Else
                Exit Sub

            End If

            ' The target table comes from the sheet's custom property, not from the combo
            ' selection.
            Dim CurrentTGPTableName As String = GetCustomProperty(currentSheet, "TGPSL_ExcelTableName")

            ' ListObjects is 1-based. Names are compared trimmed, and only the first match is
            ' changed (Exit For below). If no table matches, nothing happens and no message is
            ' shown.
            For line1Index = 1 To currentSheet.ListObjects.Count
                If currentSheet.ListObjects(line1Index).Name.Trim = CurrentTGPTableName.Trim Then
                    aTable = currentSheet.ListObjects(line1Index)

                    For Each aColumn In aTable.ListColumns
                        ' The name check is exact, so a column named "action" would not count as
                        ' existing.
                        If aColumn.Name = "Action" Then
                            txtResults.Text = "Action Column already exists"
                            MessageBox.Show("Action Column already exists", "TGP+", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Exit Sub
                        End If
                    Next aColumn

                    aRange = currentSheet.Range("B8")
                    ' If B8 reads "Total", cells C1:C8 are shifted; otherwise C1:C7. An empty B8
                    ' makes Value() Nothing, and ToString then throws into the Catch.
                    If aRange.Value().ToString = "Total" Then
                        aRange = currentSheet.Range("C1:C8")
                    Else
                        aRange = currentSheet.Range("C1:C7")
                    End If
                    aRange.Select()
                    ' Only these cells above the table shift right; the table itself widens
                    ' through ListColumns.Add below.
                    aRange.Insert(Excel.XlInsertShiftDirection.xlShiftToRight, Excel.XlInsertFormatOrigin.xlFormatFromLeftOrAbove)

                    ' Position 1 inserts the new column as the table's first column.
                    aColumn = aTable.ListColumns.Add(1)
                    aColumn.Name = "Action"
                    currentSheet.Columns.AutoFit()
                    ' Everything is autofitted, then column B is fixed at 19. The validation range
                    ' below assumes the new first column sits in column B.
                    currentSheet.Columns("B:B").ColumnWidth = 19

                    ' Index 1 of the column's range is its header cell.
                    aRange = aColumn.Range(1)   ' 1 relative Column Index
                    aRange.HorizontalAlignment = Excel.XlVAlign.xlVAlignCenter
                    ' The same colour value is given to the note's instruction line further down.
                    aRange.Interior.Color = 14799319

                    aRange.Select()
                    ' Moves the active cell one row down, off the header and onto the first data
                    ' cell.
                    WS2.ActiveCell.Offset(1).Select()

                    ' Created with a short placeholder, hidden and rotated; the full text is set
                    ' once the action list is built.
                    aComment = aRange.AddComment("TGP+:")
                    aComment.Visible = False
                    aComment.Shape.IncrementRotation(20)

                    ' Two outputs are built from the same list: note text with one action per
                    ' line, and a comma-separated string in sb for validation.
                    aTKLObj = "TGP+:" & Chr(10) & "Enter action in each row" & Chr(10) & Chr(10)
                    lineactionIndex = actionsList.Count
                    For Each actionrangeobjList In actionsList
                        sb.Append(actionrangeobjList)
                        aTKLObj = aTKLObj & actionrangeobjList & Chr(10)

                        ' Counting down from the list size puts commas only between items. For
                        ' example, {"AddLine","DeleteLine","UpdateLine"} gives
                        ' "AddLine,DeleteLine,UpdateLine".
                        lineactionIndex = lineactionIndex - 1
                        If lineactionIndex > 0 Then sb.Append(",")

                    Next actionrangeobjList

                    aComment.Text(aTKLObj)
                    ' Validation covers the fixed rows B11:B20, ten cells, whatever size the table
                    ' is.
                    Dim myValidation As Excel.Validation = currentSheet.Range("B11:B20").Validation
                    myValidation.Add(Excel.XlDVType.xlValidateList, , Excel.XlFormatConditionOperator.xlBetween, sb.ToString)

                    Dim shape As Excel.Shape = aComment.Shape
                    Dim textFrame As Excel.TextFrame = shape.TextFrame

                    ' Set "TGP+:" in bold
                    textFrame.Characters.Font.Bold = False
                    ' Characters 1–5 are exactly "TGP+:".
                    textFrame.Characters(1, 5).Font.Bold = True
                    ' Character 7 starts after "TGP+:" and its line feed (6 characters). The 25
                    ' characters are "Enter action in each row" (24) plus its line feed, so only
                    ' that instruction line is recoloured.
                    textFrame.Characters(7, 25).Font.Color = 14799319
                    ' Stretches the note to 1.66 times its height, anchored at the top-left, so
                    ' the action lines fit.
                    shape.ScaleHeight(1.66, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoScaleFrom.msoScaleFromTopLeft)


                    Exit For
                End If

            Next line1Index

        Catch ex As Exception
            ' Any Excel failure during the insert is reported here; changes made before it stay on
            ' the sheet.
            MessageBox.Show("ERROR:" & ex.Message, "TGP+ Add Action Column", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Runs the user-facing reaction to a new option. While the hold flag is set, the change came
    ''' from code and is ignored.
    ''' </summary>
    Private Sub CmbPasteOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPasteOptions.SelectedIndexChanged
        ' OBS ** NO NEED FOR GP LOGIN TO EXECUTE THIS ROUTINE **
        Dim CurrentTGPTableName As String = ""
        Try
            If TitaniumGP.HoldComboPasteOptions Then Exit Sub
            ' Index 0 is the blank first item, so it never enables the checkbox. This line never
            ' disables it either.
            If cmbPasteOptions.SelectedIndex > 0 Then ChkPasteConfirmation.Enabled = True
            ' Any new choice must be confirmed again. Unticking fires
            ' ChkPasteConfirmation_CheckedChanged, which disables proceed.
            ChkPasteConfirmation.Checked = False
            picPasteRange.Image = Nothing
            txtResults.Text = ""
            If cmbPasteOptions.SelectedItem IsNot Nothing Then
                ' Same name construction as in the refresh, so both places agree on which
                ' functions allow an Action column.
                CurrentTGPTableName = "frmTGP_" & cmbPasteOptions.SelectedItem.ToString.Replace(" ", "").Replace("˫", "").Replace("˪", "").Trim
            End If

            ' With nothing selected, the name stays "", so the Add Action Column button is
            ' disabled.
            If CurrentTGPTableName.Contains("frmTGP_PurchaseLineItems") Or
                    CurrentTGPTableName.Contains("frmTGP_PurchaseOrders") Or
                    CurrentTGPTableName.Contains("frmTGP_SalesTransactions") Or
                    CurrentTGPTableName.Contains("frmTGP_SalesLineItems") Then
                btn_CP_AddActionColumn.Enabled = True
            Else
                btn_CP_AddActionColumn.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show("ERROR:" & ex.Message, "TGP+ Add Action Column", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the selection again at click time, refreshes it, converts it to a DataTable and runs
    ''' the paste routine named by the selected option.
    ''' </summary>
    Private Sub Btn_CP_proceed_Click(sender As Object, e As EventArgs) Handles btn_CP_proceed.Click

        Dim ActiveSelectedRange As Excel.Range
        Dim ResultadoPasteInfo As String = ""
        Dim dt As DataTable

        Try

            ' OBS
            ' ** THIS ROUTINE MAY BE CALLED BEFORE LOGIN**, therefore, many variables might be *Empty*
            GetGPSecurity()   ' -- GET SECURITY Info from gp

            ' After GetGPSecurity runs, a false Activated flag ends the click silently with
            ' nothing pasted.
            If Activated = False Then Exit Sub

            ' =============================================================================================
            ' -- Extend routine to read table and prepare inPasteText split by lines and then by TABS

            ActiveSelectedRange = CType(CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet).Cells.Application.Selection, Excel.Range)

            ' Rebuilds the picture and property grid for the selection as it is now, just before
            ' the data is read.
            TaskPane_CopyPaste_Refresh("CheckOnly")
            ' -- Force a re-learning of the columns - This may allow to double check again the LAST change made prior to activate paste
            Application.DoEvents()

            ' The DataTable is built from the selection captured above, before any later change in
            ' Excel.
            dt = Range2DataTable(ActiveSelectedRange)

            ' call specific Paste for the choosed option
            ' + There is a potential additional parameter from optionsaccept_click that is not longer used
            Select Case cmbPasteOptions.SelectedItem.ToString.Replace("˫", "").Replace("˪", "").Trim

                ' Options are matched on their text with markers removed. Headings and blank items
                ' match no case, leaving the result empty. Purchase and sales options each share
                ' one routine for both their header and line variants.
                Case "Account Maintenance"
                    ResultadoPasteInfo = ActMaintPaste(dt)
                Case "Journal Entries"
                    ResultadoPasteInfo = JEntryPaste(dt) ' had parDtlTransType="Transaction"
                Case "Item Currency"
                    ResultadoPasteInfo = ItemCurrencyPaste(dt)
                Case "Items"
                    ResultadoPasteInfo = ItemMaintPaste(dt)
                Case "Item Price List"
                    ResultadoPasteInfo = ItemPriceListPaste(dt)
                Case "Item Quantities"
                    ResultadoPasteInfo = ItemQuantitiesPaste(dt)
                Case "Item Transactions"
                    ResultadoPasteInfo = InvTransactionEntryPaste(dt)
                Case "Item Transfers"
                    ResultadoPasteInfo = InvTransferEntryPaste(dt)
                Case "Vendor Items"
                    ResultadoPasteInfo = ItemVendorPaste(dt)
                Case "Price Sheet"
                    ResultadoPasteInfo = PriceSheetPaste(dt)

                Case "Payables Transactions"
                    ResultadoPasteInfo = PayablesPaste(dt)

                Case "Purchase Line Items"
                    ResultadoPasteInfo = POEntryPaste(dt)
                Case "Purchase Orders"
                    ResultadoPasteInfo = POEntryPaste(dt)
                Case "Vendor Addresses"
                    ResultadoPasteInfo = VendorAddressPaste(dt)
                Case "Vendors"
                    ResultadoPasteInfo = VendorPaste(dt)

                Case "Customer Addresses"
                    ResultadoPasteInfo = CustomerAddressPaste(dt)
                Case "Customer Items"
                    ResultadoPasteInfo = CustomerItemPaste(dt)
                Case "Customers"
                    ResultadoPasteInfo = CustomerPaste(dt)

                Case "Sales Line Items"
                    ResultadoPasteInfo = SOPEntryPaste(dt)
                Case "Sales Transactions"
                    ResultadoPasteInfo = SOPEntryPaste(dt)

            End Select

            ' A routine may return Nothing; it becomes "" so the Replace below can't throw.
            If ResultadoPasteInfo Is Nothing Then ResultadoPasteInfo = ""
            uTaskPaneCustomCopyPaste.Visible = True
            ChkPasteConfirmation.Checked = False
            ' Selecting the blank item fires CmbPasteOptions_SelectedIndexChanged, which clears
            ' txtResults. The result is therefore written on the next line, after that reset.
            cmbPasteOptions.SelectedIndex = 0
            ' Carriage returns in the report become full new lines so the text box shows line
            ' breaks.
            uTaskPaneCopyPaste.txtResults.Text = ResultadoPasteInfo.Replace(Chr(13), vbNewLine)

        Catch ex As Exception

            ' Any partial report gathered so far is appended to the error message.
            MessageBox.Show("Error display  paste results: " & ex.Message & vbCr & vbCr & ResultadoPasteInfo, "TGP+", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Item layout: index 0 is blank, then each group has an unprefixed heading, its options and a
    ''' blank separator. The last option of each group is written with ˪ and the others with ˫. Only
    ''' prefixed items can enable proceed.
    ''' </summary>
    Sub ReloadComboBoxPasteOptions()
        ' add the options to Combobox depending on visibility of the WinForm
        ' Most WinForms exposes visibility property to Enable & Disable
        ' Some WinForms Doesn't expose visibility - The Excel Add-in Form Controller only track a few forms visibility
        ' OBS ** THIS ROUTINE MAY BE CALLED BEFORE LOGIN **

        TitaniumGP.HoldComboPasteOptions = True

        ' If Activated is false after GetGPSecurity, the existing items are left exactly as they
        ' were.
        GetGPSecurity()   ' -- GET SECURITY Info from gp

        If Activated Then

            ' Clearing also drops the selection. With the hold flag set, the change handler
            ' ignores that.
            cmbPasteOptions.Items.Clear()

            cmbPasteOptions.Items.Add("")
            cmbPasteOptions.Items.Add("Financial")
            If TitaniumGP.TGP_Global_GPForm_AccountMaintenance = True Then cmbPasteOptions.Items.Add("  ˫ " & "Account Maintenance")
            If TitaniumGP.TGP_Global_GPForm_TransactionEntry = True Then cmbPasteOptions.Items.Add("  ˪ " & "Journal Entries")

            cmbPasteOptions.Items.Add("")          ' -- empty line
            cmbPasteOptions.Items.Add("Inventory")       ' -- seconday Entity
            If TitaniumGP.TGP_Global_GPForm_ItemCurrencyMaintenance = True Then cmbPasteOptions.Items.Add("  ˫ " & "Item Currency")
            If TitaniumGP.TGP_Global_GPForm_ItemMaintenance = True Then cmbPasteOptions.Items.Add("  ˫ " & "Items")
            If TitaniumGP.TGP_Global_GPForm_ItemPriceListMaintenance = True Then cmbPasteOptions.Items.Add("  ˫ " & "Item Price List")
            If TitaniumGP.TGP_Global_GPForm_ItemQuantitiesMaintenance = True Then cmbPasteOptions.Items.Add("  ˫ " & "Item Quantities")
            If TitaniumGP.TGP_Global_GPForm_ItemTransactionEntry = True Then cmbPasteOptions.Items.Add("  ˫ " & "Item Transactions")
            If TitaniumGP.TGP_Global_GPForm_ItemTransferEntry = True Then cmbPasteOptions.Items.Add("  ˫ " & "Item Transfers")
            If TitaniumGP.TGP_Global_GPForm_ItemVendorsMaintenance = True Then cmbPasteOptions.Items.Add("  ˪ " & "Vendor Items")

            cmbPasteOptions.Items.Add("")          ' -- empty line
            cmbPasteOptions.Items.Add("Purchasing")             ' -- seconday Entity
            If TitaniumGP.TGP_Global_GPForm_PayablesTransactionEntry = True Then cmbPasteOptions.Items.Add("  ˫ " & "Payables Transactions")
            ' Both purchase options depend on one flag, and likewise both sales options below.
            If TitaniumGP.TGP_Global_GPForm_PurchaseOrderEntry = True Then cmbPasteOptions.Items.Add("  ˫ " & "Purchase Line Items")
            If TitaniumGP.TGP_Global_GPForm_PurchaseOrderEntry = True Then cmbPasteOptions.Items.Add("  ˫ " & "Purchase Orders")
            If TitaniumGP.TGP_Global_GPForm_VendorAddressMaintenance = True Then cmbPasteOptions.Items.Add("  ˫ " & "Vendor Addresses")
            If TitaniumGP.TGP_Global_GPForm_VendorMaintenance = True Then cmbPasteOptions.Items.Add("  ˪ " & "Vendors")

            cmbPasteOptions.Items.Add("")          ' --empty line
            cmbPasteOptions.Items.Add("Sales")             ' -- seconday Entity
            If TitaniumGP.TGP_Global_GPForm_CustomerAddressMaintenance = True Then cmbPasteOptions.Items.Add("  ˫ " & "Customer Addresses")
            If TitaniumGP.TGP_Global_GPForm_CustomerItemMaintenance = True Then cmbPasteOptions.Items.Add("  ˫ " & "Customer Items")
            If TitaniumGP.TGP_Global_GPForm_CustomerMaintenance = True Then cmbPasteOptions.Items.Add("  ˫ " & "Customers")
            If TitaniumGP.TGP_Global_GPForm_SalesTransactionEntry = True Then cmbPasteOptions.Items.Add("  ˫ " & "Sales Line Items")
            If TitaniumGP.TGP_Global_GPForm_SalesTransactionEntry = True Then cmbPasteOptions.Items.Add("  ˪ " & "Sales Transactions")

            cmbPasteOptions.Items.Add("")          ' -- empty line
        End If
        ' The flag is cleared unconditionally, whether or not the list was rebuilt.
        TitaniumGP.HoldComboPasteOptions = False
    End Sub

    Private Sub btn_CP_Refresh_Click_1(sender As Object, e As EventArgs) Handles btn_CP_Refresh.Click
        ' A second handler on the same button click; it runs a FULL refresh without reloading the
        ' combo.
        TaskPane_CopyPaste_Refresh("FULL")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btn_CP_Clear.Click
        ' Unticking disables proceed. Clearing the selection goes through the change handler,
        ' which disables Add Action Column.
        ChkPasteConfirmation.Checked = False
        cmbPasteOptions.SelectedItem = Nothing
        picPasteRange.Image = Nothing
    End Sub

    Private Sub TaskPane_CopyPaste_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' Copies the selection into a local DataTable. Hidden rows and columns are skipped, and
    ''' visible values are packed into the leftmost table columns in order.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        ' LOAD DATA FROM range to List
        Dim ActiveSelectedRange As Excel.Range
        ActiveSelectedRange = CType(CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet).Cells.Application.Selection, Excel.Range)
        Dim dt As New DataTable

        Try
            Dim _totalColumns As Integer
            Dim _totalRows As Integer
            Dim _IsVisible As Boolean
            Dim _NewDataRow As DataRow
            Dim _rangeRow As Excel.Range
            Dim _ColumnCount As Integer

            _totalRows = ActiveSelectedRange.Rows.Count
            _totalColumns = ActiveSelectedRange.Columns.Count

            For x As Integer = 1 To _totalColumns
                dt.Columns.Add()
            Next

            For _RowIdx As Integer = 1 To _totalRows
                _NewDataRow = dt.NewRow
                _IsVisible = False
                _rangeRow = ActiveSelectedRange.Rows(_RowIdx)
                If Not _rangeRow.Hidden Then
                    _ColumnCount = 0
                    For _ColIdx As Integer = 1 To _totalColumns
                        If Not ActiveSelectedRange.Columns(_ColIdx).Hidden Then
                            _ColumnCount = _ColumnCount + 1
                            ' Value2 being Nothing marks an empty cell. Such cells stay DBNull and
                            ' don't count toward keeping the row.
                            If _rangeRow.Cells(_RowIdx, _ColIdx).Value2 IsNot Nothing Then
                                _NewDataRow(_ColumnCount - 1) = _rangeRow.Cells(_RowIdx, _ColIdx).Value.ToString
                                If _NewDataRow(_ColumnCount - 1).ToString <> "" Then _IsVisible = True
                            End If
                        End If

                    Next
                    ' A row is kept only if at least one visible cell produced non-empty text.
                    If _IsVisible Then dt.Rows.Add(_NewDataRow)
                End If
            Next
            _IsVisible = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "TGP+ Error loading range to TitaniumGP", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        ' Shows the pane, panel and Clear button sizes in a message box.
        MessageBox.Show("me.width:" & Me.Width.ToString & vbNewLine & "me.height:" & Me.Height.ToString & vbNewLine &
                         "panel.width:" & pnlCopyPaste.Width.ToString & vbNewLine & "panel.height:" & pnlCopyPaste.Height.ToString &
                         vbNewLine & "btnClear.width:" & btn_CP_Clear.Width.ToString & vbNewLine & "btnClear.height:" & btn_CP_Clear.Height.ToString)
    End Sub

    Private Sub pnlCopyPaste_Paint(sender As Object, e As PaintEventArgs) Handles pnlCopyPaste.Paint
        ' The panel is at least 330 wide and 700 high and grows with the pane. The combo is 212
        ' wide above 330. From 201 to 330 it is the panel width minus 130, which is 200 because
        ' the panel is held at 330 there; for example, a width of 250 gives a 200-wide combo. At
        ' 200 or less it is 150.
        If Me.Width > 330 Then
            pnlCopyPaste.Width = Me.Width
        Else
            pnlCopyPaste.Width = 330
        End If
        If Me.Width > 330 Then
            cmbPasteOptions.Width = 212
        Else

            If Me.Width > 200 Then
                cmbPasteOptions.Width = pnlCopyPaste.Width - 130
            Else
                cmbPasteOptions.Width = 150
            End If
        End If

        If Me.Height > 700 Then
            pnlCopyPaste.Height = Me.Height
        Else
            pnlCopyPaste.Height = 700
        End If
    End Sub

#End Region

End Class
