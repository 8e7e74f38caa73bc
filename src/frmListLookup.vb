''' <summary>A modal list of the values of a table's key column; the choice comes back in SelectedValue1/2.</summary>
Public Class frmListLookup
    Inherits Form

    Public lmTable As String = ""
    Public WhereFilterField1 As String = ""
    Public SelectedValue1 As String = ""
    Public SelectedValue2 As String = ""

    ''' <summary>The company table and key column of each lookup name that the panes pass.</summary>
    Private Shared ReadOnly Lookups As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase) From {
        {"Accounts", {"GL00105", "ACTNUMST"}}, {"Budget", {"GL00200", "BUDGETID"}}, {"Batch", {"SY00500", "BACHNUMB"}},
        {"CustomerNO", {"RM00101", "CUSTNMBR"}}, {"EmployeeID", {"UPR00100", "EMPLOYID"}}, {"Inv.Transaction", {"IV10000", "IVDOCNBR"}},
        {"Inv.Transfer", {"IV10000", "IVDOCNBR"}}, {"ItemNo", {"IV00101", "ITEMNMBR"}}, {"SiteID", {"IV40700", "LOCNCODE"}},
        {"Journal Entries", {"GL10000", "JRNENTRY"}}, {"Payments", {"PM10400", "PMNTNMBR"}}, {"Payables", {"PM10000", "VCHNUMWK"}},
        {"Purchase Orders", {"POP10100", "PONUMBER"}}, {"Receivings", {"POP10300", "POPRCTNM"}}, {"Sales Orders", {"SOP10100", "SOPNUMBE"}},
        {"VendorID", {"PM00200", "VENDORID"}}, {"PaymentTerms", {"SY03300", "PYMTRMID"}}}

    Private WithEvents lbValues As New ListBox With {.Dock = DockStyle.Fill}
    Private WithEvents btnOK As New Button With {.Text = "&Ok", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Lookup"
        Size = New Size(300, 400)
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        Controls.Add(lbValues)
        Controls.Add(btnOK)
        AcceptButton = btnOK
    End Sub

    ''' <summary>
    ''' Lists lmTable's key column, or, when WhereFilterField1 names another lookup, that lookup's column
    ''' in lmTable's table (the vendors of the purchase orders …); the current SelectedValue1 is chosen.
    ''' </summary>
    Private Sub frmListLookup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If Not Lookups.ContainsKey(lmTable) Then Exit Sub
            Dim sColumn As String = If(Lookups.ContainsKey(WhereFilterField1), Lookups(WhereFilterField1)(1), Lookups(lmTable)(1))
            Text = lmTable & " - " & sColumn
            SConnOpen(False)
            Using cmd As New SqlClient.SqlCommand("SELECT DISTINCT RTRIM(" & sColumn & ") FROM " & Lookups(lmTable)(0) & " ORDER BY 1", sConn), r As SqlClient.SqlDataReader = cmd.ExecuteReader()
                While r.Read()
                    lbValues.Items.Add(r(0).ToString)
                End While
            End Using
            If lbValues.Items.Count > 0 Then lbValues.SelectedIndex = Math.Max(0, lbValues.FindStringExact(SelectedValue1))
        Catch ex As Exception
            MessageBox.Show("Error loading the list " & lmTable & ": " & ex.Message, "TitaniumGP")
        End Try
    End Sub

    Private Sub lbValues_DoubleClick(sender As Object, e As EventArgs) Handles lbValues.DoubleClick
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>OK returns the chosen value; any other close leaves SelectedValue1/2 as the caller set them.</summary>
    Private Sub frmListLookup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.OK AndAlso lbValues.SelectedItem IsNot Nothing Then SelectedValue1 = lbValues.SelectedItem
    End Sub

End Class
