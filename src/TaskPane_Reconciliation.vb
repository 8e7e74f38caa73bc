Public Class TaskPane_Reconciliation
    ''' <summary>
    ''' Ctrl+V in the grid runs the same clipboard import as the paste button, so both paths share
    ''' PasteClipboard.
    ''' </summary>
    Private Sub DgvReconcileValues_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvReconcileValues.KeyDown

        If e.Control AndAlso e.KeyCode = Keys.V Then

            PasteClipboard()
        End If
    End Sub

    ''' <summary>
    ''' Copies the first tab-separated field of each clipboard line into column 0, appending one
    ''' grid row per line after the existing filled rows, and converts each value to the cell's
    ''' ValueType.
    ''' </summary>
    Private Sub PasteClipboard()
        Try
            Dim AInput As String()
            ' Splitting on line feeds alone leaves any carriage return on each piece; those are
            ' stripped when the value is written.
            AInput = System.Windows.Forms.Clipboard.GetText().Split(New Char() {Constants.vbLf})
            Dim updateFailureCount As Integer = 0
            Dim ARowInd As Integer = 0
            ' With the new-row placeholder turned off, Rows.Count covers only real rows, so the
            ' index arithmetic below never lands on the uncommitted row.
            dgvReconcileValues.AllowUserToAddRows = False

            'loop through the data grid view and reversed
            Dim i As Integer
            ' The loop walks backwards so RemoveAt does not shift rows not yet visited; it stops
            ' at 1, so row 0 is kept even if blank.
            For i = dgvReconcileValues.Rows.Count - 1 To 1 Step -1

                'traps for lookup table rows that have empty lookup column value and removes them from the list
                If dgvReconcileValues.Rows(i).Cells(0).Value Is Nothing Then
                    dgvReconcileValues.Rows.RemoveAt(i)
                Else
                    If dgvReconcileValues.Rows(i).Cells(0).Value.ToString.Trim() = "" Then
                        dgvReconcileValues.Rows.RemoveAt(i)
                    End If

                End If
            Next


            'resets the last row that had data
            Dim w As Integer
            ' Once the pass above has run, rows 1 and up all hold a value, so this search normally
            ' leaves ARowInd at 0 and the fallback below decides the start.
            For w = dgvReconcileValues.Rows.Count - 1 To 1 Step -1

                'traps for blank value in key column for setting the row index
                If dgvReconcileValues.Rows(w).Cells(0).Value Is Nothing Then
                    ARowInd = w

                Else
                    If dgvReconcileValues.Rows(w).Cells(0).Value.ToString.Trim() = "" Then
                        ARowInd = w

                    End If
                End If

                If ARowInd <> 0 Then
                    Exit For
                End If

            Next

            'check to make sure there is 1 record in the table
            If ARowInd < 1 Then
                ' Example: with 3 filled rows, ARowInd becomes 3 here and 4 below; with an empty
                ' grid or a blank row 0 it stays 1.
                ARowInd = 1
                If dgvReconcileValues.Rows.Count > 0 AndAlso dgvReconcileValues.Rows(0).Cells(0).Value IsNot Nothing AndAlso dgvReconcileValues.Rows(0).Cells(0).Value.ToString.Trim() <> "" Then
                    ARowInd = dgvReconcileValues.Rows.Count
                End If
            End If

            ' ARowInd is a 1-based row number; adding 1 here makes the first pasted line go after
            ' the last filled row.
            If ARowInd > 1 Then
                ARowInd = ARowInd + 1
            End If

            Dim ARow As String
            For Each ARow In AInput
                If ARowInd = 0 Then
                    ARowInd = dgvReconcileValues.Rows.Count
                End If
                ' An empty line ends the import, which drops the empty piece after a trailing line
                ' feed and skips any later lines.
                If ARow.Length = 0 Then Exit For
                Dim AValue As String() = ARow.Split(New Char() {Constants.vbTab})
                Application.DoEvents()
                'check to see how many rows we need to add
                If ARowInd >= dgvReconcileValues.RowCount Then
                    ' The "aaa" text is only a placeholder in the new row and is overwritten two
                    ' lines below.
                    dgvReconcileValues.Rows.Insert(dgvReconcileValues.Rows.Count, "aaa")
                    ARowInd = dgvReconcileValues.Rows.Count


                    Application.DoEvents()
                End If
                ' The row header shows the 1-based row number.
                dgvReconcileValues.Rows((ARowInd - 1)).HeaderCell.Value = ARowInd.ToString.Trim
                Dim ACell As DataGridViewCell
                ACell = dgvReconcileValues(0, (ARowInd - 1))
                ' A value that cannot be converted to the column type throws a FormatException,
                ' which is handled at the end of this method.
                ACell.Value = Convert.ChangeType(AValue(0).Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, ""), ACell.ValueType)
                ' Resetting to the row count means every later line is appended. Example: after
                ' writing row 4 of 4, the next line sees 4 >= 4 and inserts row 5.
                ARowInd = dgvReconcileValues.Rows.Count
                Application.DoEvents()
                Application.DoEvents()
                If updateFailureCount > 0 Then
                    Call MessageBox.Show(String.Format("{0} updates failed due to read only column setting", updateFailureCount))
                End If


            Next
            dgvReconcileValues.AllowUserToAddRows = True


        Catch ex As FormatException
            ' The new-row placeholder is turned back on here too, because the exception skips the
            ' normal reset.
            dgvReconcileValues.AllowUserToAddRows = True
            Call MessageBox.Show("The data you pasted is in the wrong format for the cell")
        End Try

    End Sub

    ''' <summary>
    ''' A row is removed only when every cell is Nothing or has empty text.
    ''' </summary>
    Private Sub ClearGrid(ByVal view As DataGridView)
        For i As Integer = 0 To view.Rows.Count - 1
            Dim ShouldDeleteRow As Boolean = True
            For j As Integer = 0 To view.Columns.Count - 1
                Dim obj As Object = view.Rows(i).Cells(j).Value
                If (obj IsNot Nothing AndAlso obj.ToString.Length > 0) Then ShouldDeleteRow = False : Exit For
            Next
            ' Decrement lowers i and returns the new value, and i + 1 then gives the original
            ' index, so Max removes the current row. The lowered i makes the loop test the same
            ' index again, which now holds the next row.
            If ShouldDeleteRow Then view.Rows.RemoveAt(Math.Max(Threading.Interlocked.Decrement(i), i + 1))
        Next
    End Sub

    Private Sub BtnLoadFields_Click(sender As Object, e As EventArgs) Handles btnLoadFields.Click
        Dim activeWorksheet As Microsoft.Office.Interop.Excel.Worksheet
        activeWorksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim objListObj As Microsoft.Office.Interop.Excel.ListObject
        Try
            ' This Macro assumes that it is being run from the first worksheet!         
            objListObj = activeWorksheet.ListObjects.Item(1)
            ' The empty loop leaves objListObj set to the last table on the sheet. Item(1) throws
            ' when the sheet has no table, and that error is reported by the catch below.
            For Each objListObj In activeWorksheet.ListObjects

            Next


            cmbReconcileColumns.Items.Clear()

            If Not objListObj Is Nothing Then

                ' The placeholder sits at index 0 and is selected below. If it is still chosen at
                ' reconcile time, the user is asked to select a column.
                If objListObj.ListColumns.Count > 0 Then cmbReconcileColumns.Items.Add("Select column...")
                ' Column names are listed in table order after the placeholder.
                For Each objListColumn As Microsoft.Office.Interop.Excel.ListColumn In
                objListObj.ListColumns


                    cmbReconcileColumns.Items.Add(objListColumn.Name)

                Next

                If objListObj.ListColumns.Count > 0 Then cmbReconcileColumns.SelectedIndex = 0       'Auto select the first one is the list.
            End If

        Catch exc As Exception
            MessageBox.Show("Error:" & exc.Message, "TGP+ btnLoadFields_Click")
        End Try

    End Sub

    Private Sub BtnReconcileClear_Click(sender As Object, e As EventArgs) Handles btnReconcileClear.Click

        dgvReconcileValues.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Filters the table to the pasted keys and highlights any grid key that is not found in the
    ''' chosen column.
    ''' </summary>
    Private Sub Reconcile_Click(sender As Object, e As EventArgs) Handles Reconcile.Click
        Dim activeWorksheet As Microsoft.Office.Interop.Excel.Worksheet
        activeWorksheet = Globals.ThisAddIn.Application.ActiveSheet
        Globals.Factory.GetVstoObject(activeWorksheet)
        Dim objListObj As Microsoft.Office.Interop.Excel.ListObject
        Dim StringList As New List(Of String)
        Dim searchColumnIndex As Integer = 0

        Try
            ' Index 0 is the placeholder item, so it counts as no selection.
            If cmbReconcileColumns.SelectedItem Is Nothing OrElse cmbReconcileColumns.SelectedIndex = 0 Then
                MessageBox.Show("Select a column from the dropdown to use to reconcile", "TGP+")
                Exit Sub
            End If

            ' This Macro assumes that it is being run from the first worksheet!         
            objListObj = activeWorksheet.ListObjects.Item(1)
            For Each objListObj In activeWorksheet.ListObjects

            Next

            ' AutoFilter is switched on before the filter call below.
            objListObj.ShowAutoFilter = True

            If Not objListObj Is Nothing Then

                ' Finds the 1-based position of the selected column. If two columns share a name,
                ' the last one wins.
                For i As Integer = 1 To objListObj.ListColumns.Count Step 1
                    If objListObj.ListColumns(i).Name = cmbReconcileColumns.SelectedItem.ToString Then
                        searchColumnIndex = i
                    End If
                Next
            End If

            dgvReconcileValues.ClearSelection()
            For Each rowC As DataGridViewRow In dgvReconcileValues.Rows
                If rowC.Cells(0).Value IsNot Nothing Then
                    If rowC.Cells(0).Value.ToString.Trim <> "" Then
                        ' Find returns Nothing when there is no match, and VB treats Nothing = ""
                        ' as True, so this adds each distinct non-blank key once.
                        If StringList.Find(Function(p) p = rowC.Cells(0).Value.ToString) = "" Then
                            StringList.Add(rowC.Cells(0).Value.ToString)
                        End If

                    End If
                End If
            Next

            Dim x As Microsoft.Office.Interop.Excel.ListColumns
            x = objListObj.ListColumns

            objListObj.Range.AutoFilter(searchColumnIndex, StringList.ToArray(), Microsoft.Office.Interop.Excel.XlAutoFilterOperator.xlFilterValues)

            ' ListRows includes rows hidden by the filter. Each key that matches a table value is
            ' removed from the list, leaving only keys absent from the table.
            For Each rowC As Microsoft.Office.Interop.Excel.ListRow In objListObj.ListRows
                If StringList.Find(Function(p) p = Convert.ToString(rowC.Range(1, x(cmbReconcileColumns.SelectedItem.ToString).Index).Value)) <> "" Then
                    StringList.Remove(Convert.ToString(rowC.Range(1, x(cmbReconcileColumns.SelectedItem.ToString).Index).Value))
                End If

            Next

            ' Every key cell is first reset to the default colour, so highlights from an earlier
            ' run do not carry over.
            For Each rowC As DataGridViewRow In dgvReconcileValues.Rows
                rowC.Cells(0).Style.BackColor = System.Drawing.Color.Empty
                If rowC.Cells(0).Value IsNot Nothing Then
                    ' Trimmed comparison: a pasted " A12 " matches a remaining "A12", and the cell
                    ' is highlighted.
                    If StringList.Find(Function(p) p.Trim = rowC.Cells(0).Value.ToString.Trim) <> "" Then


                        rowC.Cells(0).Style.BackColor = System.Drawing.Color.LightSalmon
                    End If
                End If
            Next

        Catch exc As Exception
            MessageBox.Show("Error:" & exc.Message, "btnLoadFields_Click")
        End Try


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        PasteClipboard()
    End Sub
    ''' <summary>
    ''' Sets up the grid on first use: one key column, and ten blank rows when the grid is empty.
    ''' </summary>
    Friend Sub TaskPane_Reconciliation_Refresh()

        If TitaniumGP.uTaskPaneReconciliation.dgvReconcileValues.Columns.Count < 1 Then
            TitaniumGP.uTaskPaneReconciliation.dgvReconcileValues.Columns.Add("KeyValue", "Key Value to Reconcile")
        End If
        If TitaniumGP.uTaskPaneReconciliation.dgvReconcileValues.Rows.Count < 1 Then
            TitaniumGP.uTaskPaneReconciliation.dgvReconcileValues.Rows.Add(10)
        End If
    End Sub

    Private Sub TaskPane_Reconciliation_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The fixed 470-pixel width lets the text wrap, and the label height is set to the
        ' measured height of the wrapped text.
        Dim AConstraint As Size = New Size(470, Int32.MaxValue)
        Dim Ah As Integer = TextRenderer.MeasureText(lblComment.Text, lblComment.Font, AConstraint).Height
        lblComment.Height = Ah
    End Sub

    Private Sub TaskPane_Reconciliation_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
