' A task pane that lets the user pick a record type, list matching records from the SQL Server
' connection sConn in a grid, and write the selected record onto the active Excel worksheet.
' Choosing an entry in CmbEntity sets up the filter labels and boxes. The filter and refresh
' buttons call FillList, which fills DgvLookupRecords. Any change of grid selection, including the
' first/previous/next/last buttons, calls GetRecord. GetRecord builds a query from the workbook's
' defined names with PrepSQLForWorksheet and hands the reader to PresentRecord. PresentRecord puts
' the first result set into single named cells and the second into rows below named detail cells.
Imports System.Exception
Imports System.Net.Http
Imports System.ServiceModel
Imports System.Web
Imports System.Windows.Forms.AxHost
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualStudio.Tools.Office
Imports Microsoft.Win32
Imports Microsoft.Web.WebView2.Core

Public Class TaskPane_ScrollRecords
    Dim Filter1Text As String = ""
    ''' <summary>
    ''' Entity name to preselect in CmbEntity when the pane loads; it must be set before Load runs
    ''' to have effect, and TaskPane_ScrollRecords_DropDownValue does not change it because its
    ''' parameter of the same name shadows it.
    ''' </summary>
    Public GPForm As String = ""

    ''' <summary>
    ''' Runs the record query on sConn, which FillList opens through SConnOpen before the grid can
    ''' hold any row to select. Any exception is swallowed, so if the query fails before
    ''' PresentRecord runs, the sheet keeps its previous contents.
    ''' </summary>
    Private Sub GetRecord(Target As String, KeyCode As String)

        Dim Command1 As New SqlClient.SqlCommand
        Dim textCMD As String
        Dim TGPRecord As SqlClient.SqlDataReader

        Try
            Command1.Connection = sConn
            Command1.CommandType = CommandType.Text

            textCMD = Target
            ' PrepSQLForWorksheet returns an empty string for every entity except "Purchase
            ' Orders". ExecuteReader then throws on the empty command text, and the Catch below
            ' hides that.
            textCMD = PrepSQLForWorksheet(CmbEntity.Text, KeyCode)

            Command1.CommandText = textCMD
            ' Both SELECT statements in the batch refer to @KeyCode, so one parameter serves both
            ' result sets.
            Command1.Parameters.AddWithValue("@KeyCode", KeyCode)
            TGPRecord = Command1.ExecuteReader

            ' The order of the two statements in the batch matters: PresentRecord reads the first
            ' result set as single values and the second as detail rows.
            PresentRecord("frmTGP_PurchaseOrderWork", TGPRecord)

            TGPRecord.Close()

        Catch ex As Exception

        End Try

    End Sub
    Private Function PrepSQLForWorksheet(GPForm As String, KeyCode As String) As String

        Dim thisWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim thisWorkSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim dicts As New clsDictionaries
        Dim ColumnName As String
        Dim FullSQL As String = ""
        Dim ColSQL As String = ""
        Dim ColDef As Boolean = False

        ' Only the active sheet's "SheetName!" prefix is stripped below, so names scoped to any
        ' other sheet keep their prefix and never match a dictionary entry.
        thisWorkBook = Globals.ThisAddIn.Application.ActiveWorkbook
        thisWorkSheet = Globals.ThisAddIn.Application.ActiveSheet
        Try

            Select Case GPForm
                Case "Purchase Orders"
                    ColSQL = " SELECT TOP 1 "
                    ' Workbook.Names includes sheet-scoped names as well as workbook-level ones,
                    ' so both kinds are candidates here.
                    For Each wrkName As Microsoft.Office.Interop.Excel.Name In thisWorkBook.Names
                        For Each purchaseOrderItem As KeyValuePair(Of Integer, clsDictionaries.TGPRsc) In dicts.dPurchaseOrderWork
                            ColumnName = wrkName.Name.Replace(thisWorkSheet.Name.Trim & "!", "")
                            If purchaseOrderItem.Value.TGPRName.ToString = ColumnName Then
                                ColSQL = ColSQL & purchaseOrderItem.Value.SQLName & " AS [" & purchaseOrderItem.Value.TGPRName.ToString.Trim & "],"
                                ColDef = True
                            End If
                        Next purchaseOrderItem
                    Next wrkName
                    ' Cuts off the trailing comma of the last column. When nothing matched, this
                    ' cuts only the final space of " SELECT TOP 1 ", and the ColDef check below
                    ' then discards the statement anyway.
                    ColSQL = ColSQL.Substring(0, ColSQL.Length - 1) & " FROM POP10100 "
                    ColSQL = ColSQL & "WHERE PONUMBER = @KeyCode "
                    ColSQL = ColSQL & "ORDER BY DEX_ROW_ID "
                    ' With no matching column, the first statement is dropped completely. FullSQL
                    ' can then hold only the line query, which PresentRecord would read as its
                    ' first result set.
                    If Not ColDef Then
                        ColSQL = ""
                    End If
                    FullSQL = FullSQL & ColSQL
                    ' Reset so that the second statement is kept or dropped by its own matches
                    ' only.
                    ColDef = False

                    ' No TOP here, so every line row for the key is returned.
                    ColSQL = " SELECT "
                    For Each wrkName As Microsoft.Office.Interop.Excel.Name In thisWorkBook.Names
                        ' Only names containing "PurchaseOrderLine" can supply detail columns.
                        ' Single-value columns above may come from any name.
                        If wrkName.Name.Contains("PurchaseOrderLine") Then
                            For Each purchaseOrderItem As KeyValuePair(Of Integer, clsDictionaries.TGPRsc) In dicts.dPurchaseOrderLine
                                ColumnName = wrkName.Name.Replace(thisWorkSheet.Name.Trim & "!", "")
                                If purchaseOrderItem.Value.TGPRName.ToString = ColumnName Then

                                    ' For GPType "ACCT" the column becomes a correlated subquery
                                    ' that replaces the stored index with the trimmed ACTNUMST
                                    ' from GL00105. For example, SQLName "ACTINDX" gives " (SELECT
                                    ' RTRIM(ACTNUMST) ACCOUNTNO FROM GL00105 WHERE ACTINDX =
                                    ' ACTINDX) AS [name]". Any other type uses the column as it
                                    ' is.
                                    ColSQL = ColSQL & IIf(purchaseOrderItem.Value.GPType = "ACCT",
                                                          " (SELECT RTRIM(ACTNUMST) ACCOUNTNO FROM GL00105 WHERE ACTINDX = " & purchaseOrderItem.Value.SQLName & ")",
                                                          purchaseOrderItem.Value.SQLName) + " AS [" & purchaseOrderItem.Value.TGPRName.ToString.Trim + "],"
                                    ColDef = True
                                End If
                            Next purchaseOrderItem
                        End If
                    Next wrkName

                    ' The two statements are joined only by whitespace, which SQL Server accepts
                    ' as one batch that returns two result sets.
                    ColSQL = ColSQL.Substring(0, ColSQL.Length - 1) & " FROM POP10110 "
                    ColSQL = ColSQL & "WHERE PONUMBER = @KeyCode "
                    ColSQL = ColSQL & "ORDER BY LineNumber "
                    If Not ColDef Then
                        ColSQL = ""
                    End If
                    FullSQL = FullSQL & ColSQL
                Case Else
            End Select
        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message, "PrepSQLForWorksheet")
        Finally
            PrepSQLForWorksheet = FullSQL
        End Try

    End Function
    ''' <summary>
    ''' Blanks the worksheet form by clearing the data bodies of both detail tables, then emptying
    ''' the cell of each sheet-scoped name outside the detail tables. It then calls
    ''' TGPPOForm_Formulas last, so formulas come back after the blanking. Both tables must exist on
    ''' the active sheet; otherwise the exception stops the work at that point and only a message
    ''' box is shown.
    ''' </summary>
    Private Sub ClearTGPForm(TGPForm As String)
        Dim thisWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim thisWorkSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim TGPDetailsList As Microsoft.Office.Interop.Excel.ListObject
        Dim TGPDetailsList2 As Microsoft.Office.Interop.Excel.ListObject

        Dim UsedRange As Microsoft.Office.Interop.Excel.Range

        thisWorkBook = Globals.ThisAddIn.Application.ActiveWorkbook
        thisWorkSheet = Globals.ThisAddIn.Application.ActiveSheet
        Try

            TGPDetailsList = thisWorkSheet.ListObjects("frmTGP_PODet")

            TGPDetailsList2 = thisWorkSheet.ListObjects("frmTGP_PODet2")

            TGPDetailsList.DataBodyRange.ClearContents()

            TGPDetailsList2.DataBodyRange.ClearContents()

            ' Walks only the sheet's own names, unlike PrepSQLForWorksheet, which walks the
            ' workbook's names.
            For Each wrkName As Microsoft.Office.Interop.Excel.Name In thisWorkSheet.Names
                If Not wrkName.Name.ToString.Contains("frmTGP_PODet") And Not wrkName.Name.ToString.Contains("frmTGP_PurchaseOrderLine") Then
                    wrkName.Name.Replace(thisWorkSheet.Name.Trim & "!", "")
                    ' Writes an empty string into every cell the name refers to, including all
                    ' cells of a multi-cell range.
                    wrkName.RefersToRange.Value2 = ""
                End If
            Next wrkName

            TGPPOForm_Formulas(thisWorkBook, thisWorkSheet)

        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message, "Clear Form")
        End Try
    End Sub

    ''' <summary>
    ''' Clears and trims both detail tables and restores the form formulas. It then writes each
    ''' field of the reader's first row to the sheet-scoped name whose bare name equals the field
    ''' alias. Each row of the next result set goes into the rows below the named detail cells.
    ''' Field aliases come from TGPRName in PrepSQLForWorksheet, which is what ties query columns to
    ''' names.
    ''' </summary>
    Private Sub PresentRecord(TGPDataSetName As String, TGPDataReader As SqlClient.SqlDataReader)

        Dim activeWB As Microsoft.Office.Interop.Excel.Workbook
        Dim activeWS As Microsoft.Office.Interop.Excel.Worksheet
        Dim ColumnName As String
        Dim TargetCell As Microsoft.Office.Interop.Excel.Range
        Dim DefinedNames_List As List(Of String)
        Dim UsedRange As Microsoft.Office.Interop.Excel.Range
        Dim cParam As Microsoft.Office.Interop.Excel.Range
        Dim TGPDetailsList As Microsoft.Office.Interop.Excel.ListObject
        Dim TGPDetailsList2 As Microsoft.Office.Interop.Excel.ListObject
        Dim startRowIndex As Integer

        activeWB = Globals.ThisAddIn.Application.ActiveWorkbook
        activeWS = Globals.ThisAddIn.Application.ActiveSheet

        Try

            TGPDetailsList = activeWS.ListObjects("frmTGP_PODet")
            TGPDetailsList.DataBodyRange.ClearContents()

            TGPDetailsList2 = activeWS.ListObjects("frmTGP_PODet2")
            TGPDetailsList2.DataBodyRange.ClearContents()

            ' Shrinks both tables to 16 data rows. With Count = 20, rows 19, 18, 17 and 16 are
            ' deleted in turn, and the old last row slides down each time. With 16 or fewer rows
            ' the loop does not run. Both tables use the same index, so the second table must have
            ' at least as many rows as the first.
            For index As Integer = TGPDetailsList.ListRows.Count To 17 Step -1
                TGPDetailsList.ListRows(index - 1).Delete()
                TGPDetailsList2.ListRows(index - 1).Delete()
            Next

            ' As in ClearTGPForm, the cleared rows get the form's formulas back before the record
            ' is written over them.
            TGPPOForm_Formulas(activeWB, activeWS)

            ' Only the first row of the first result set is used; the TOP 1 in PrepSQLForWorksheet
            ' keeps it to one row.
            If TGPDataReader.Read() Then
                For i As Integer = 0 To TGPDataReader.FieldCount - 1

                    For Each wrkName As Microsoft.Office.Interop.Excel.Name In activeWS.Names
                        ColumnName = wrkName.Name.Replace(activeWS.Name.Trim & "!", "")
                        If TGPDataReader.GetName(i) = ColumnName Then

                            Dim physAddressRng As Microsoft.Office.Interop.Excel.Name
                            physAddressRng = activeWS.Names.Item(TGPDataReader.GetName(i))
                            'Set the 1st item in list to a little more precise RefersToR1C1
                            physAddressRng.RefersTo = activeWS.Names.Item(TGPDataReader.GetName(i)).RefersTo

                            TargetCell = physAddressRng.RefersToRange

                            ' The format is set before the value so that the number format applies
                            ' as the value is written.
                            SetFormat(TargetCell, TGPDataReader.GetFieldType(i))
                            TargetCell.Value2 = TGPDataReader(i)

                        End If
                    Next

                Next

            End If

            ' False when the batch held only one statement, for example when no line columns
            ' matched.
            If TGPDataReader.NextResult Then

                Dim rCnt As Integer = 0

                ' Loops through each row in the result set
                Do While TGPDataReader.Read()
                    rCnt = rCnt + 1
                    ' After trimming there are 16 rows, so from the 17th detail row on, a row is
                    ' added to both tables together to keep them the same length.
                    If rCnt > TGPDetailsList.ListRows.Count Then
                        TGPDetailsList.ListRows.Add()
                        TGPDetailsList2.ListRows.Add()
                    End If
                    For i As Integer = 0 To TGPDataReader.FieldCount - 1

                        For Each wrkName As Microsoft.Office.Interop.Excel.Name In activeWS.Names
                            ColumnName = wrkName.Name.Replace(activeWS.Name.Trim & "!", "")
                            If TGPDataReader.GetName(i) = ColumnName Then

                                ' The named cell is the anchor for its column, and row n goes n
                                ' rows below it. For example, for a name on C20, the third detail
                                ' row lands in C23.
                                cParam = activeWS.Range(TGPDataReader.GetName(i)).Cells
                                TargetCell = cParam.Offset(rCnt, 0)
                                SetFormat(TargetCell, TGPDataReader.GetFieldType(i))
                                TargetCell.Value2 = TGPDataReader(i)

                            End If
                        Next

                    Next
                Loop
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message, "PresentRecord")
        End Try


    End Sub
    ''' <summary>
    ''' Picks a number format from the CLR type name that GetFieldType reports. Int16/Int32 get "0",
    ''' DateTime gets month/day/year and String gets an empty format. Any other type, such as
    ''' Decimal or Int64, leaves the cell's existing format in place.
    ''' </summary>
    Private Sub SetFormat(fRange As Microsoft.Office.Interop.Excel.Range, fType As Type)

        Select Case fType.Name
            Case "Int", "Int16", "Int32"
                fRange.NumberFormat = "0"
            Case "Date", "DateTime"
                fRange.NumberFormat = "mm/dd/yyyy"
            Case "String"
                fRange.NumberFormat = ""
            Case Else

        End Select


    End Sub
    ''' <summary>
    ''' Opens frmListLookup modally with the entity, the first filter's label as the field, and both
    ''' current filter values. Its SelectedValue1 becomes the new first filter. FillList runs
    ''' whatever way the dialog closes, so the grid always reflects the text now in the boxes.
    ''' </summary>
    Private Sub BtnFilter1_Click(sender As Object, e As EventArgs) Handles BtnFilter1.Click

        Dim p_as_Lookup As frmListLookup

        p_as_Lookup = New frmListLookup
        p_as_Lookup.lmTable = CmbEntity.Text
        p_as_Lookup.WhereFilterField1 = lblFilter1.Text
        p_as_Lookup.SelectedValue1 = TxtFilter1.Text.Trim
        p_as_Lookup.SelectedValue2 = TxtFilter2.Text.Trim
        p_as_Lookup.StartPosition = FormStartPosition.CenterScreen
        p_as_Lookup.ShowDialog()
        TxtFilter1.Text = p_as_Lookup.SelectedValue1
        Me.FillList()

    End Sub
    ''' <summary>
    ''' Same as the first filter button, but passes lblFilter2 as the field. The pick still comes
    ''' back through SelectedValue1, and here it goes into TxtFilter2.
    ''' </summary>
    Private Sub BtnFilter2_Click(sender As Object, e As EventArgs) Handles BtnFilter2.Click

        Dim p_as_Lookup As frmListLookup

        p_as_Lookup = New frmListLookup
        p_as_Lookup.lmTable = CmbEntity.Text
        p_as_Lookup.WhereFilterField1 = lblFilter2.Text
        p_as_Lookup.SelectedValue1 = TxtFilter1.Text.Trim
        p_as_Lookup.SelectedValue2 = TxtFilter2.Text.Trim
        p_as_Lookup.StartPosition = FormStartPosition.CenterScreen
        p_as_Lookup.ShowDialog()
        TxtFilter2.Text = p_as_Lookup.SelectedValue1
        Me.FillList()

    End Sub

    ''' <summary>
    ''' Empties the grid, then hides and disables both filters. It turns each one back on only if
    ''' the entity set its label. For example, "Purchase Orders" gives VendorID as filter 1 and
    ''' "Purchase Orders" as filter 2, and shows the upload button. A blank or unknown entity leaves
    ''' both filters disabled, and their text boxes stay visible but unusable.
    ''' </summary>
    Private Sub CmbEntity_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbEntity.SelectedIndexChanged
        DgvLookupRecords.DataBindings.Clear()
        DgvLookupRecords.DataSource = Nothing
        DgvLookupRecords.Refresh()
        lblFilter1.Text = ""
        lblFilter2.Text = ""
        TxtFilter1.Text = ""
        TxtFilter2.Text = ""
        lblFilter1.Visible = False
        lblFilter2.Visible = False
        TxtFilter1.Enabled = False
        TxtFilter2.Enabled = False
        BtnFilter1.Enabled = False
        BtnFilter2.Enabled = False
        BtnFilter1.Visible = False
        BtnFilter2.Visible = False

        TxtFilter1.Visible = True
        TxtFilter2.Visible = True

        btnUpload.Visible = False
        Select Case CmbEntity.Text.Trim
            Case "Journal Entries"
                lblFilter1.Text = "Batch"
                lblFilter2.Text = "Journal Entries"
                btnUpload.Visible = True
            Case "Payables"
                lblFilter1.Text = "Batch"
                lblFilter2.Text = "VendorID"

            Case "Sales Orders"
                lblFilter1.Text = "Batch"
                lblFilter2.Text = "CustomerNo"

            Case "Purchase Orders"
                lblFilter1.Text = "VendorID"
                lblFilter2.Text = "Purchase Orders"
                btnUpload.Visible = True

            Case "Receivings"
                lblFilter1.Text = "Batch"
                lblFilter2.Text = "VendorID"

            Case "Inv.Transaction"
                lblFilter1.Text = "Batch"
                lblFilter2.Text = "Inv.Transaction"

            Case "Inv.Transfer"
                lblFilter1.Text = "Batch"
                lblFilter2.Text = "Inv.Transaction"

            Case Else
        End Select

        If lblFilter1.Text <> "" Then
            lblFilter1.Visible = True : TxtFilter1.Enabled = True : BtnFilter1.Enabled = True : BtnFilter1.Visible = True
        End If

        If lblFilter2.Text <> "" Then
            lblFilter2.Visible = True : TxtFilter2.Enabled = True : BtnFilter2.Enabled = True : BtnFilter2.Visible = True
        End If

    End Sub

    Private Sub FillList()
        Dim s As String = ""
        Dim w As String = ""
        Dim Command1 As New SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        Dim bs As New BindingSource

        Try
            SConnOpen(False)
            Select Case CmbEntity.Text
                Case "Journal Entries"
                    s = "SELECT JRNENTRY JrnEntry, RTRIM(BACHNUMB) BatchNo, Convert(date,TRXDATE) TrxDate, RTRIM(REFRENCE) Reference FROM GL10000 "
                    If TxtFilter1.Text.Trim <> "" Then
                        w = "BACHNUMB = @Filter1"
                    End If
                    If TxtFilter2.Text.Trim <> "" Then
                        w = w & IIf(TxtFilter1.Text.Trim <> "", " AND ", "") & "JRNENTRY = @Filter2"
                    End If
                Case "Payables"
                    s = "SELECT RTRIM(VCHNUMWK) VoucherNo, RTRIM(DOCNUMBR) DocumentNo, Convert(date, DOCDATE) DocDate, RTRIM(BACHNUMB) BatchNo, RTRIM(VENDORID) VendorID FROM PM10000 "
                    w = ""
                    If TxtFilter1.Text.Trim <> "" Then
                        w = "BACHNUMB = @Filter1"
                    End If
                    If TxtFilter2.Text.Trim <> "" Then
                        w = w & IIf(TxtFilter1.Text.Trim <> "", " AND ", "") & "VENDORID = @Filter2"
                    End If

                Case "Sales Orders"
                    s = "SELECT RTRIM(SOPNUMBE) DocumentNo, Convert(date, DOCDATE) DocDate, RTRIM(BACHNUMB) BatchNo, RTRIM(CUSTNMBR) CustomerNo, RTRIM(CUSTNAME) CustomerName FROM SOP10100 "
                    w = ""
                    If TxtFilter1.Text.Trim <> "" Then
                        w = "BACHNUMB = @Filter1"
                    End If
                    If TxtFilter2.Text.Trim <> "" Then
                        w = w & IIf(TxtFilter1.Text.Trim <> "", " AND ", "") & "CUSTNMBR = @Filter2"
                    End If

                Case "Purchase Orders"
                    s = "SELECT RTRIM(PONUMBER) PONumber, Convert(date, DOCDATE) DocDate, RTRIM(VENDORID) VendorID, RTRIM(VENDNAME) VendorName FROM POP10100 "
                    If TxtFilter1.Text.Trim <> "" Then
                        w = "VENDORID = @Filter1"
                    End If
                    If TxtFilter2.Text.Trim <> "" Then
                        w = w & IIf(TxtFilter1.Text.Trim <> "", " AND ", "") & "PONUMBER = @Filter2"
                    End If

                Case "Receivings"
                    s = "SELECT RTRIM(POPRCTNM) ReceiptNo, Convert(date, receiptdate) ReceiptDate, RTRIM(BACHNUMB) BatchNo, RTRIM(VNDDOCNM) VendorDoc, RTRIM(VENDORID) VendorID, RTRIM(VENDNAME) VendorName FROM POP10300 "
                    If TxtFilter1.Text.Trim <> "" Then
                        w = "BACHNUMB = @Filter1"
                    End If
                    If TxtFilter2.Text.Trim <> "" Then
                        w = w & IIf(TxtFilter1.Text.Trim <> "", " AND ", "") & "VENDORID = @Filter2"
                    End If

                ' Both inventory entries always start the WHERE clause with a document-type
                ' condition, so a WHERE is always present, and the second filter is ignored.
                Case "Inv.Transaction"
                    s = "SELECT RTRIM(BACHNUMB) BatchNo, RTRIM(IVDOCNBR) DocNo, Convert(date, DOCDATE) ReceiptDate, TRXQTYTL QtyTotal FROM IV10000 "
                    w = " IVDOCTYP IN (1,3)  "
                    If TxtFilter1.Text.Trim <> "" Then
                        w = w & " AND BACHNUMB = @Filter1"
                    End If


                Case "Inv.Transfer"
                    s = "SELECT RTRIM(BACHNUMB) BatchNo, RTRIM(IVDOCNBR) DocNo, Convert(date, DOCDATE) ReceiptDate, TRXQTYTL QtyTotal FROM IV10000 "
                    w = " IVDOCTYP IN (2)  "
                    If TxtFilter1.Text.Trim <> "" Then
                        w = w & " AND BACHNUMB = @Filter1"
                    End If


                Case Else

            End Select
            If w.Trim <> "" Then
                s = s & " WHERE " & w
            End If

            ' For an entity with no case, s stays empty and no ORDER BY is added. The adapter's
            ' Fill then fails, and the error is shown in the message box below.
            If s.Trim <> "" Then
                s = s & " ORDER BY 1"
            End If

            da = New SqlClient.SqlDataAdapter(s, sConn)
            ' Both parameters are added every time, even when the built query uses only one of
            ' them or neither.
            da.SelectCommand.Parameters.AddWithValue("@Filter1", TxtFilter1.Text.Trim)
            da.SelectCommand.Parameters.AddWithValue("@Filter2", TxtFilter2.Text.Trim)
            da.Fill(dt)
            bs.DataSource = dt
            DgvLookupRecords.DataSource = bs
            DgvLookupRecords.RowHeadersVisible = False
            ' Full-row selection makes SelectedRows reflect the clicked row. The navigation
            ' buttons and the selection handler read SelectedRows.
            DgvLookupRecords.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DgvLookupRecords.AutoResizeColumns()

        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message, "FillList")

        End Try
    End Sub

    ''' <summary>
    ''' Clears only the filter values and the grid ("Selection" keeps the chosen entity and labels),
    ''' then blanks the worksheet form.
    ''' </summary>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ClearFilterPane("Selection")
        ClearTGPForm("PO")
    End Sub
    ''' <summary>
    ''' With "All" it also resets the labels and selects index 0, the blank entry added in Load. If
    ''' that changes the index, it triggers CmbEntity_SelectedIndexChanged.
    ''' </summary>
    Private Sub ClearFilterPane(Target As String)
        Try
            TxtFilter1.Text = "" : TxtFilter2.Text = ""
            If Target = "All" Then
                lblFilter1.Text = "" : lblFilter2.Text = "" : CmbEntity.SelectedIndex = 0
            End If
            DgvLookupRecords.DataBindings.Clear()
            DgvLookupRecords.DataSource = Nothing
            DgvLookupRecords.Refresh()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the entity list with a blank first entry, so index 0 means no entity. If GPForm was
    ''' set beforehand, selecting it runs CmbEntity_SelectedIndexChanged and sets up the filters for
    ''' that entity.
    ''' </summary>
    Private Sub TaskPane_ScrollRecords_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        CmbEntity.Items.Clear()
        CmbEntity.Items.Add("")
        CmbEntity.Items.Add("Journal Entries")
        CmbEntity.Items.Add("Purchase Orders")
        TxtFilter1.Text = ""
        TxtFilter2.Text = ""
        If GPForm.Trim <> "" Then
            CmbEntity.SelectedItem = GPForm
        End If

        ' When GoodLicense is False, the upload button stays disabled even for entities where
        ' CmbEntity_SelectedIndexChanged makes it visible.
        If Not GoodLicense Then
            btnUpload.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Lets a caller switch the entity after the pane has loaded. Errors from the selection change,
    ''' including those raised by the handlers it triggers, are ignored.
    ''' </summary>
    Public Sub TaskPane_ScrollRecords_DropDownValue(GPForm As String)
        Try
            If GPForm.Trim <> "" Then
                CmbEntity.SelectedItem = GPForm
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every selection change, including ClearSelection, raises SelectionChanged. Selecting a row
    ''' therefore loads that record onto the sheet, while clearing reaches the handler with no
    ''' selected rows and loads nothing.
    ''' </summary>
    Private Sub BtnFirstRecord_Click(sender As Object, e As EventArgs) Handles BtnFirstRecord.Click
        DgvLookupRecords.ClearSelection()
        If DgvLookupRecords.RowCount > 0 Then
            DgvLookupRecords.Rows(0).Selected = True
        End If

        Me.CheckSelectedRowAlwaysVisible()

    End Sub


    Private Sub BtnPreviousRecord_Click(sender As Object, e As EventArgs) Handles BtnPreviousRecord.Click
        Dim RowIndex As Integer

        ' With nothing selected, row 0 is selected first, which already loads it. Its index is
        ' then 0, so the step back below does not run.
        If DgvLookupRecords.SelectedRows.Count = 0 AndAlso DgvLookupRecords.RowCount > 0 Then
            DgvLookupRecords.Rows(0).Selected = True
        End If

        If DgvLookupRecords.RowCount > 0 AndAlso DgvLookupRecords.SelectedRows(0).Index > 0 Then
            RowIndex = DgvLookupRecords.SelectedRows(0).Index - 1
            DgvLookupRecords.ClearSelection()
            DgvLookupRecords.Rows(RowIndex).Selected = True

        End If

        Me.CheckSelectedRowAlwaysVisible()
    End Sub


    Private Sub BtnNextRecord_Click(sender As Object, e As EventArgs) Handles BtnNextRecord.Click
        Dim RowIndex As Integer
        ' With nothing selected, row 0 is selected and loaded first, and then the selection moves
        ' to row 1. A first Next press therefore lands on the second record. On the last row
        ' nothing changes and no record is reloaded.
        If DgvLookupRecords.SelectedRows.Count = 0 AndAlso DgvLookupRecords.RowCount > 0 Then
            DgvLookupRecords.Rows(0).Selected = True
        End If

        If DgvLookupRecords.RowCount > 0 AndAlso DgvLookupRecords.SelectedRows(0).Index < DgvLookupRecords.RowCount - 1 Then
            RowIndex = DgvLookupRecords.SelectedRows(0).Index + 1
            DgvLookupRecords.ClearSelection()
            DgvLookupRecords.Rows(RowIndex).Selected = True

        End If

        Me.CheckSelectedRowAlwaysVisible()
    End Sub

    Private Sub BtnLastRecord_Click(sender As Object, e As EventArgs) Handles BtnLastRecord.Click
        Try

            ' With an empty grid, Rows(-1) throws and the empty Catch absorbs it, so the button
            ' does nothing.
            DgvLookupRecords.ClearSelection()
            DgvLookupRecords.Rows(DgvLookupRecords.RowCount - 1).Selected = True

            CheckSelectedRowAlwaysVisible()


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Scrolls so that the selected row becomes the top visible row, but only when it is off
    ''' screen. With no selection, SelectedRows(0) throws and the Catch absorbs it.
    ''' </summary>
    Private Sub CheckSelectedRowAlwaysVisible()

        'This 1st "Try" knocks out errors when no item is selected and one of the scroll buttons are selected
        Try
            If Not DgvLookupRecords.SelectedRows(0).Displayed Then DgvLookupRecords.FirstDisplayedScrollingRowIndex = DgvLookupRecords.SelectedRows(0).Index
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click

        Try
            ' With both filters blank, the grid is emptied rather than listing every record of the
            ' entity.
            If TxtFilter1.Text.Trim + TxtFilter2.Text.Trim <> "" Then
                Me.FillList()
            Else
                DgvLookupRecords.DataBindings.Clear()
                DgvLookupRecords.DataSource = Nothing
                DgvLookupRecords.Rows.Clear()
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub DgvLookupRecords_SelectionChanged(sender As Object, e As EventArgs) Handles DgvLookupRecords.SelectionChanged
        Try
            If DgvLookupRecords.SelectedRows.Count > 0 Then
                ' The first cell of the selected row is used as the key. For Purchase Orders that
                ' is PONumber, the column that the query in PrepSQLForWorksheet filters on. A null
                ' cell makes ToString throw, and the empty Catch hides it.
                GetRecord(CmbEntity.Text, DgvLookupRecords.SelectedRows(0).Cells(0).Value.ToString)
            Else

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lists every name in the workbook's Names collection, one per line, with sheet-scoped names
    ''' showing their "SheetName!" prefix. These are the strings that PrepSQLForWorksheet compares
    ''' against the dictionary entries.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim thisWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim thisWorkSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim nms As String
        Try
            thisWorkBook = Globals.ThisAddIn.Application.ActiveWorkbook
            thisWorkSheet = Globals.ThisAddIn.Application.ActiveSheet
            nms = ""
            For Each wrkName As Microsoft.Office.Interop.Excel.Name In thisWorkBook.Names
                nms = nms & wrkName.Name & vbCr

            Next wrkName
            MessageBox.Show(nms)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim cell As String = "MyRange"
        Dim newValue As String = "New Value"

        ' There is no error handling here, so a sheet without a name "MyRange" raises an exception
        ' straight out of the click handler.
        CType(Globals.ThisAddIn.Application.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet).Range(cell).Value = newValue
    End Sub

    ''' <summary>
    ''' Turns A1:D1 into a table whose single row is the header (xlYes), then appends three data
    ''' rows of four strings each. ListRow.Index is used to address every new row.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim thisWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim thisWorkSheet As Microsoft.Office.Interop.Excel.Worksheet

        thisWorkBook = Globals.ThisAddIn.Application.ActiveWorkbook
        thisWorkSheet = Globals.ThisAddIn.Application.ActiveSheet

        Dim Range As Microsoft.Office.Interop.Excel.Range = thisWorkSheet.Range("A1:D1")
        Dim list As Microsoft.Office.Interop.Excel.ListObject = thisWorkSheet.ListObjects.Add(Microsoft.Office.Interop.Excel.XlListObjectSourceType.xlSrcRange, Range, Type.Missing, Excel.XlYesNoGuess.xlYes, Type.Missing, Type.Missing)

        Dim row1 As Microsoft.Office.Interop.Excel.ListRow = list.ListRows.Add()
        list.ListRows(row1.Index).Range.Value2 = New String() {"John", "Doe", "johndoe@example.com", "123-456-7890"}

        ' Adds the row and fills it in one expression, using the Index of the row just added.
        list.ListRows(list.ListRows.Add().Index).Range.Value2 = New String() {"Jane", "Doe", "janedoe@example.com", "123-456-7890"}

        Dim row2 As Microsoft.Office.Interop.Excel.ListRow = list.ListRows.Add()
        list.ListRows(row2.Index).Range.Value2 = New String() {"Bob", "Smith", "bobsmith@example.com", "123-456-7890"}

    End Sub

    ''' <summary>
    ''' Same as Button3, but the source is A1:D4. Rows 2 to 4 are already data rows, so the three
    ''' added rows go after them, on sheet rows 5 to 7.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim thisWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim thisWorkSheet As Microsoft.Office.Interop.Excel.Worksheet

        thisWorkBook = Globals.ThisAddIn.Application.ActiveWorkbook
        thisWorkSheet = Globals.ThisAddIn.Application.ActiveSheet

        Dim Range As Microsoft.Office.Interop.Excel.Range = thisWorkSheet.Range("A1:D4")
        Dim list As Microsoft.Office.Interop.Excel.ListObject = thisWorkSheet.ListObjects.Add(Microsoft.Office.Interop.Excel.XlListObjectSourceType.xlSrcRange, Range, Type.Missing, Excel.XlYesNoGuess.xlYes, Type.Missing, Type.Missing)
        Dim row1 As Microsoft.Office.Interop.Excel.ListRow = list.ListRows.Add()
        list.ListRows(row1.Index).Range.Value2 = New String() {"John", "Doe", "johndoe@example.com", "123-456-7890"}

        Dim row2 As Microsoft.Office.Interop.Excel.ListRow = list.ListRows.Add()
        list.ListRows(row2.Index).Range.Value2 = New String() {"Jane", "Doe", "janedoe@example.com", "123-456-7890"}

        Dim row3 As Microsoft.Office.Interop.Excel.ListRow = list.ListRows.Add()
        list.ListRows(row3.Index).Range.Value2 = New String() {"Bob", "Smith", "bobsmith@example.com", "123-456-7890"}

    End Sub

    ''' <summary>
    ''' Within this class, this handler is the only code that makes Button2, Button3 and Button4
    ''' visible.
    ''' </summary>
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        Me.Button2.Visible = True
        Me.Button3.Visible = True
        Me.Button4.Visible = True
    End Sub

    Private Sub DgvLookupRecords_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvLookupRecords.CellContentClick

    End Sub

    ''' <summary>
    ''' Sends the upload to UploadJE or UploadPO by entity. CmbEntity_SelectedIndexChanged shows the
    ''' button only for these two entities, so the Else branch does nothing.
    ''' </summary>
    Private Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
        Select Case CmbEntity.Text
            Case "Journal Entries"
                UploadJE()
            Case "Purchase Orders"
                UploadPO()
            Case Else

        End Select
    End Sub
End Class
