' Drives the four field rows of the where/order panel. Picking a column in a field combo looks up
' its type code in SLDataTypes (row 0 holds names, row 1 holds codes) and stores that code in the
' combo's Tag. The Tag then decides whether date pickers or text boxes are shown and how the
' filter panel is colored. Each second Find button opens a lookup dialog whose table comes from
' ConvertColumnToLookup and writes the chosen value into that row's second filter box. Clearing a
' field combo's text clears its first filter box, and the button and the all-columns checkbox both
' rebuild the layout.
Partial Public Class taskPane_WhereOrder
    Inherits System.Windows.Forms.UserControl

#Region " Private Methods "
    ''' <summary>
    ''' Turns a column name or alias into a lookup table name by uppercasing it and removing spaces
    ''' before matching. For example, "Customer ID" becomes "CUSTOMERID" and maps to "CustomerNO",
    ''' while "SOP Number" becomes "SOPNUMBER" and maps to "Sales Orders".
    ''' </summary>
    Private Function ConvertColumnToLookup(ByVal sLookup As String) As String
        Dim FixedUp As String = ""
        ' Replacing Nothing keeps ToUpper from throwing. A Nothing input falls through to the Else
        ' branch and returns "".
        If sLookup Is Nothing Then sLookup = ""

        ' Replace has already removed spaces, so Trim only strips other leading or trailing
        ' whitespace such as tabs.
        Select Case sLookup.ToUpper.Replace(" ", "").Trim
            Case "ACTNUMBR", "ACTINDX", "ACCOUNTNO", "ACCOUNTNUMBER" : FixedUp = "Accounts"
            Case "BUDGET", "BUDGETID"                               : FixedUp = "Budget"
            Case "BATCH", "BATCHNO", "BACHNUMB", "BACHNUMBER"       : FixedUp = "Batch"
            Case "CUSTOMERNO", "CUSTOMERID", "CUSTNMBR", "CUSTOMERNUMBER" : FixedUp = "CustomerNO"
            Case "EMPLOYEEID", "EMPLOYID", "EMPLOYEE", "EMPLOYEENO" : FixedUp = "EmployeeID"
            Case "IVDOCNMBR", "DOCNUMBR", "IVDOCNO", "DOCUMENTNUMBER"  : FixedUp = "Inv.Transaction"
            Case "ITEMNMBR", "ITEMNO", "ITEM", "ITEMNUMBER"         : FixedUp = "ItemNo"
            Case "SITEID", "LOCNCODE", "LOCATIONCODE", "LOCATIONID", "SITE" : FixedUp = "SiteID"
            Case "JRNENTRY", "JOURNALENTRIES", "JOURNALENTRY"       : FixedUp = "Journal Entries"
            Case "PAYMENTNO", "PMNTNMBR"                            : FixedUp = "Payments"
            Case "VCHNUMWK", "VCHRNMBR", "PAYABLES", "VOUCHER", "VOUCHERNUMBER", "VOUCHERNO" : FixedUp = "Payables"
            Case "PONUMBER", "PONO"                                 : FixedUp = "Purchase Orders"
            Case "POPRECEIPTNUMBER", "POPRCTNM", "RECEIPTNUMBER", "RECEIPTNO" : FixedUp = "Receivings"
            Case "SOPNUMBE", "SOPNUMBER", "SOPDOC", "DOCNO"         : FixedUp = "Sales Orders"
            Case "VENDORS", "VENDORNO", "VENDORID", "VENDOR"        : FixedUp = "VendorID"
            Case "PAYMENTTERMS", "PYMTRMID", "PAYMENTTERMID"        : FixedUp = "PaymentTerms"

            ' Unmatched names are returned exactly as passed in, not in the normalized form, so
            ' "foo bar" comes back as "foo bar".
            Case Else : FixedUp = sLookup
        End Select

        Return FixedUp
    End Function

    ''' <summary>
    ''' Tag is cleared first so that a column missing from SLDataTypes leaves Tag as "". An empty
    ''' Tag never equals "3", so the text boxes are shown for that column.
    ''' </summary>
    Private Sub cmbWO_Field1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbWO_Field1.SelectedIndexChanged
        cmbWO_Field1.Tag = ""
        Try
            ' Entries run along the second dimension. The match is an exact, case-sensitive
            ' comparison of the trimmed selection against the row 0 name, and the first hit wins.
            For i As Integer = 0 To SLDataTypes.GetLength(1) - 1
                If Not SLDataTypes(0, i) Is Nothing Then
                    If Convert.ToString(cmbWO_Field1.SelectedItem).Trim = SLDataTypes(0, i) Then
                        cmbWO_Field1.Tag = SLDataTypes(1, i).Trim
                        Exit For
                    End If
                End If
            Next
            ' Row 1 resets its operator to index 1 and clears its text on every column change,
            ' before the inputs are swapped.
            cmbFilter1.SelectedIndex = 1
            txtFilter1.Text = ""

            ' When the type code is "3", both input slots of the row switch from text boxes to
            ' date pickers.
            If cmbWO_Field1.Tag = "3" Then
                dtPicker1.Visible = True
                txtFilter1.Visible = False
                dtPicker1_2.Visible = True
                txtFilter1_2.Visible = False
            Else
                dtPicker1.Visible = False
                txtFilter1.Visible = True
                dtPicker1_2.Visible = False
                txtFilter1_2.Visible = True
            End If

            ' The panel color is recomputed from the new type code and the just-cleared text,
            ' passing "LostFocus" as the event name.
            pnlFilter1.BackColor = TextBoxBackColor(txtFilter1.Text, cmbWO_Field1.Tag, "LostFocus")

            ' The Find buttons are only usable while a column is selected. Otherwise the code
            ' forces a selection, and that assignment raises this handler again. If the list is
            ' too short, the resulting exception is swallowed by the empty Catch.
            If Not cmbWO_Field1.SelectedItem Is Nothing Then
                btnFind1.Enabled = True
                btnFind1_2.Enabled = True
            Else
                btnFind1.Enabled = False
                btnFind1_2.Enabled = False
                cmbWO_Field1.SelectedIndex = 1
            End If
            ' Choosing the first entry resets the row's operator and clears its text.
            If cmbWO_Field1.SelectedIndex = 0 Then
                cmbFilter1.SelectedIndex = 1
                txtFilter1.Text = ""
            End If
        Catch oExcp As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same steps as row 1 for row 2, except the operator and text are kept when another column is
    ''' chosen. They are reset, to operator index 0, only when index 0 is selected. Any exception
    ''' leaves the controls in whatever state was reached.
    ''' </summary>
    Private Sub cmbWO_Field2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbWO_Field2.SelectedIndexChanged
        cmbWO_Field2.Tag = ""
        Try
            For i As Integer = 0 To SLDataTypes.GetLength(1) - 1
                If Not SLDataTypes(0, i) Is Nothing Then
                    If Convert.ToString(cmbWO_Field2.SelectedItem).Trim = SLDataTypes(0, i) Then
                        cmbWO_Field2.Tag = SLDataTypes(1, i).Trim
                        Exit For
                    End If
                End If
            Next

            If cmbWO_Field2.Tag = "3" Then
                dtPicker2.Visible = True
                txtFilter2.Visible = False
                dtPicker2_2.Visible = True
                txtFilter2_2.Visible = False
            Else
                dtPicker2.Visible = False
                txtFilter2.Visible = True
                dtPicker2_2.Visible = False
                txtFilter2_2.Visible = True
            End If

            pnlFilter2.BackColor = TextBoxBackColor(txtFilter2.Text, cmbWO_Field2.Tag, "LostFocus")

            If Not cmbWO_Field2.SelectedItem Is Nothing Then
                btnFind2.Enabled = True
                btnFind2_2.Enabled = True
            Else
                btnFind2.Enabled = False
                btnFind2_2.Enabled = False
                cmbWO_Field2.SelectedIndex = 0
            End If
            If cmbWO_Field2.SelectedIndex = 0 Then
                cmbFilter2.SelectedIndex = 0
                txtFilter2.Text = ""
            End If
        Catch oExcp As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same steps as row 2, applied to row 3's combo, pickers, text boxes, panel and Find buttons.
    ''' </summary>
    Private Sub cmbWO_Field3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbWO_Field3.SelectedIndexChanged
        cmbWO_Field3.Tag = ""
        Try
            For i As Integer = 0 To SLDataTypes.GetLength(1) - 1
                If Not SLDataTypes(0, i) Is Nothing Then
                    If Convert.ToString(cmbWO_Field3.SelectedItem).Trim = SLDataTypes(0, i) Then
                        cmbWO_Field3.Tag = SLDataTypes(1, i).Trim
                        Exit For
                    End If
                End If
            Next

            If cmbWO_Field3.Tag = "3" Then
                dtPicker3.Visible = True
                txtFilter3.Visible = False
                dtPicker3_2.Visible = True
                txtFilter3_2.Visible = False
            Else
                dtPicker3.Visible = False
                txtFilter3.Visible = True
                dtPicker3_2.Visible = False
                txtFilter3_2.Visible = True
            End If

            pnlFilter3.BackColor = TextBoxBackColor(txtFilter3.Text, cmbWO_Field3.Tag, "LostFocus")

            If Not cmbWO_Field3.SelectedItem Is Nothing Then
                btnFind3.Enabled = True
                btnFind3_2.Enabled = True
            Else
                btnFind3.Enabled = False
                btnFind3_2.Enabled = False
                cmbWO_Field3.SelectedIndex = 0
            End If
            If cmbWO_Field3.SelectedIndex = 0 Then
                cmbFilter3.SelectedIndex = 0
                txtFilter3.Text = ""
            End If
        Catch oExcp As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same steps as row 2, applied to row 4's combo, pickers, text boxes, panel and Find buttons.
    ''' </summary>
    Private Sub cmbWO_Field4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbWO_Field4.SelectedIndexChanged
        cmbWO_Field4.Tag = ""
        Try
            For i As Integer = 0 To SLDataTypes.GetLength(1) - 1
                If Not SLDataTypes(0, i) Is Nothing Then
                    If Convert.ToString(cmbWO_Field4.SelectedItem).Trim = SLDataTypes(0, i) Then
                        cmbWO_Field4.Tag = SLDataTypes(1, i).Trim
                        Exit For
                    End If
                End If
            Next

            If cmbWO_Field4.Tag = "3" Then
                dtPicker4.Visible = True
                txtFilter4.Visible = False
                dtPicker4_2.Visible = True
                txtFilter4_2.Visible = False
            Else
                dtPicker4.Visible = False
                txtFilter4.Visible = True
                dtPicker4_2.Visible = False
                txtFilter4_2.Visible = True
            End If

            pnlFilter4.BackColor = TextBoxBackColor(txtFilter4.Text, cmbWO_Field4.Tag, "LostFocus")

            If Not cmbWO_Field4.SelectedItem Is Nothing Then
                btnFind4.Enabled = True
                btnFind4_2.Enabled = True
            Else
                btnFind4.Enabled = False
                btnFind4_2.Enabled = False
                cmbWO_Field4.SelectedIndex = 0
            End If
            If cmbWO_Field4.SelectedIndex = 0 Then
                cmbFilter4.SelectedIndex = 0
                txtFilter4.Text = ""
            End If
        Catch oExcp As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Blanking or whitespace in the field combo clears only the first filter box. The second box,
    ''' txtFilter1_2, keeps its value.
    ''' </summary>
    Private Sub cmbWO_Field1_TextChanged(sender As System.Object, e As System.EventArgs) Handles cmbWO_Field1.TextChanged
        If cmbWO_Field1.Text.Trim = "" Then txtFilter1.Text = ""
    End Sub
    ''' <summary>
    ''' Same rule for row 2: only txtFilter2 is cleared.
    ''' </summary>
    Private Sub cmbWO_Field2_TextChanged(sender As System.Object, e As System.EventArgs) Handles cmbWO_Field2.TextChanged
        If cmbWO_Field2.Text.Trim = "" Then txtFilter2.Text = ""
    End Sub
    ''' <summary>
    ''' Same rule for row 3: only txtFilter3 is cleared.
    ''' </summary>
    Private Sub cmbWO_Field3_TextChanged(sender As System.Object, e As System.EventArgs) Handles cmbWO_Field3.TextChanged
        If cmbWO_Field3.Text.Trim = "" Then txtFilter3.Text = ""
    End Sub
    ''' <summary>
    ''' Same rule for row 4: only txtFilter4 is cleared.
    ''' </summary>
    Private Sub cmbWO_Field4_TextChanged(sender As System.Object, e As System.EventArgs) Handles cmbWO_Field4.TextChanged
        If cmbWO_Field4.Text.Trim = "" Then txtFilter4.Text = ""
    End Sub

    ''' <summary>
    ''' The lookup table is taken from row 1's selected column. A missing selection casts to Nothing
    ''' and reaches the dialog as "".
    ''' </summary>
    Private Sub btnFind1_2_Click(sender As System.Object, e As System.EventArgs) Handles btnFind1_2.Click
        Dim ListLookup As New frmListLookup
        Try
            ListLookup.lmTable = ConvertColumnToLookup(CType(cmbWO_Field1.SelectedItem, String))
            ' Only an OK result copies the chosen value, and it goes into the second filter box,
            ' not the first. Cancel leaves the box unchanged.
            If ListLookup.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtFilter1_2.Text = ListLookup.SelectedValue1
            End If
        Catch oExcp As Exception

        Finally
            ' A form shown with ShowDialog is not disposed on close, so it is disposed here
            ' whether or not the lookup failed.
            ListLookup.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup flow for row 2, filling txtFilter2_2 from the dialog's SelectedValue1.
    ''' </summary>
    Private Sub btnFind2_2_Click(sender As System.Object, e As System.EventArgs) Handles btnFind2_2.Click
        Dim ListLookup As New frmListLookup
        Try
            ListLookup.lmTable = ConvertColumnToLookup(CType(cmbWO_Field2.SelectedItem, String))
            If ListLookup.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtFilter2_2.Text = ListLookup.SelectedValue1
            End If
        Catch oExcp As Exception

        Finally
            ListLookup.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup flow for row 3, filling txtFilter3_2 from the dialog's SelectedValue1.
    ''' </summary>
    Private Sub btnFind3_2_Click(sender As System.Object, e As System.EventArgs) Handles btnFind3_2.Click
        Dim ListLookup As New frmListLookup
        Try
            ListLookup.lmTable = ConvertColumnToLookup(CType(cmbWO_Field3.SelectedItem, String))
            If ListLookup.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtFilter3_2.Text = ListLookup.SelectedValue1
            End If
        Catch oExcp As Exception

        Finally
            ListLookup.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup flow for row 4, filling txtFilter4_2 from the dialog's SelectedValue1.
    ''' </summary>
    Private Sub btnFind4_2_Click(sender As System.Object, e As System.EventArgs) Handles btnFind4_2.Click
        Dim ListLookup As New frmListLookup
        Try
            ListLookup.lmTable = ConvertColumnToLookup(CType(cmbWO_Field4.SelectedItem, String))
            If ListLookup.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtFilter4_2.Text = ListLookup.SelectedValue1
            End If
        Catch oExcp As Exception

        Finally
            ListLookup.Dispose()
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Reloads the filter layout; also when Show All Columns changes.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click, chkAllColumns.CheckedChanged
        WhereOrder_ReLoad()
    End Sub


End Class
