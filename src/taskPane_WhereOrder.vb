Imports System.ComponentModel

Partial Public Class taskPane_WhereOrder
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs every time the pane loads. The sizes below are read once here, so later resizing of
    ''' pnlFilter1 will not reach the text boxes.
    ''' </summary>
    Private Sub taskPane_WhereOrder_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Holds layout so the sixteen size changes cause one layout pass at ResumeLayout instead
        ' of one each.
        Me.SuspendLayout()
        ' Marks the feature as in use each time the pane opens.
        TGPFunctions.AddModCustomProperties("INT_WhereOrder", "ON")
        ' With OwnerDrawFixed the combo boxes paint no items themselves, so the list depends on a
        ' DrawItem handler. Every item also gets the same height.
        cmbFilter1.DrawMode = DrawMode.OwnerDrawFixed
        cmbFilter2.DrawMode = DrawMode.OwnerDrawFixed
        cmbFilter3.DrawMode = DrawMode.OwnerDrawFixed
        cmbFilter4.DrawMode = DrawMode.OwnerDrawFixed
        txtFilter1.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        ' Making the minimum equal to the maximum pins the box to one size. A 120x20 panel gives a
        ' box of exactly 120x20.
        txtFilter1.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter2.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter2.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter3.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter3.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter4.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter4.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        ' The second boxes also take pnlFilter1's size, so all eight boxes match pnlFilter1 and
        ' not their own panels.
        txtFilter1_2.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter1_2.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter2_2.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter2_2.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter3_2.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter3_2.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        txtFilter4_2.MaximumSize = New Size(pnlFilter1.Width, pnlFilter1.Height) 'Stops autosize overriding hard-set values on the forms designer
        txtFilter4_2.MinimumSize = New Size(pnlFilter1.Width - 0, pnlFilter1.Height - 0)
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Fills the field combos, lbOrderFields and SLDataTypes with the columns of the active sheet's
    ''' Smarter list (all of its view's columns with chkAllColumns), and lbOrderBy from its INT_SL_OrderBy.
    ''' The filter rows show the conditions in force: the rows the pane applied last (INT_SL_WhereRows),
    ''' else the favourite's saved search, joined as those were (sWhereJoin); rtbWhere shows the WHERE
    ''' the list was run with.
    ''' </summary>
    Friend Sub WhereOrder_ReLoad()
        Try
            Dim ws As Object = Globals.ThisAddIn.Application.ActiveSheet
            Dim nRowID As Integer = Val(GetCustomProperty(ws, "TGPSL_A81RowID"))
            If nRowID = 0 Then
                MessageBox.Show("The active worksheet holds no Smarter list", "TitaniumGP")
                Exit Sub
            End If
            Dim sAll As String = If(chkAllColumns.Checked, "1", "0")
            SConnOpen(False)
            Using cmd As New SqlClient.SqlCommand(If(GetCustomProperty(ws, "TGPSL_SmartListType") = "SLD", GetFromGP_ColumnsSLD(nRowID, sAll, True), GetFromGP_ColumnsGP(nRowID, sAll, True)), sConn), r As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If Not r.Read() Then Exit Sub
                ' A renamed column, "[Display] as [Alias]", is filtered and sorted on the view's own column.
                sDisplayNamesArray = r("DisplayNames").ToString.Trim.TrimEnd("|"c).Split("|"c).Select(Function(s) s.Split({"] as ["}, StringSplitOptions.None)(0).Trim.Trim("["c, "]"c)).ToArray
                WDataTypes = r("DataTypes").ToString.Trim.TrimEnd("|"c).Split("|"c)
            End Using
            ReDim SLDataTypes(1, sDisplayNamesArray.Length - 1)
            For i As Integer = 0 To sDisplayNamesArray.Length - 1
                SLDataTypes(0, i) = sDisplayNamesArray(i)
                SLDataTypes(1, i) = WDataTypes(i).Trim
            Next
            For Each cmb As ComboBox In {cmbWO_Field1, cmbWO_Field2, cmbWO_Field3, cmbWO_Field4, cmbWO_Field1_2, cmbWO_Field2_2, cmbWO_Field3_2, cmbWO_Field4_2}
                cmb.Items.Clear()
                cmb.Items.Add("")
                cmb.Items.AddRange(sDisplayNamesArray)
                cmb.SelectedIndex = 0
            Next
            lbOrderFields.Items.Clear()
            lbOrderFields.Items.AddRange(sDisplayNamesArray)
            lbOrderBy.Items.Clear()
            WhereOrder_ShowOrderList(GetCustomProperty(ws, "INT_SL_OrderBy"))
            Dim aRows As String() = GetCustomProperty(ws, "INT_SL_WhereRows").Split(vbLf)
            If aRows.Length < 4 Then
                Dim sType As String = GetCustomProperty(ws, "TGPSL_SmartListType")
                Using cmd As New SqlClient.SqlCommand(If(sType = "SLD", GetFromGP_WhereSLD(nRowID), If(sType = "SLB", GetFromGP_WhereSLB(nRowID), GetFromGP_WhereGP(nRowID))), sConn), r As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    r.Read()
                    aRows = (From n In {1, 2, 3, 4} Select String.Join("|", r("TGPW" & n & "_Field1"), Where_CodeToOperator(r("SearchType" & n).ToString), r("TGPW" & n & "_Value1"), r("TGPW" & n & "_Value2"), r("FieldComparison" & n), r("TGPW" & n & "_Field2"))).ToArray
                End Using
                ' The saved search joins its conditions with OR when its Logic Type is 2.
                Using cmd As New SqlClient.SqlCommand("SELECT ASI_Search_Logic_Type FROM " & TGPSystemDatabase.Trim & "..ASIEXP81 WHERE DEX_ROW_ID = @RowID", sConn)
                    cmd.Parameters.AddWithValue("@RowID", nRowID)
                    aRows = aRows.Append(If(Val(cmd.ExecuteScalar()) = 2, "OR", "AND")).ToArray
                End Using
            End If
            For n As Integer = 1 To 4
                WhereOrder_ShowRow(n, aRows(n - 1).Split("|"c))
            Next
            sWhereJoin = aRows(4)
            rtbWhere.Text = GetCustomProperty(ws, "TGPSL_Filter")
        Catch ex As Exception
            MessageBox.Show("Error loading the Smarter list's columns: " & ex.Message, "TitaniumGP")
        End Try
    End Sub

    ''' <summary>Shows a condition in filter row n: field, operator, value, second value, field comparison (1) and second field.</summary>
    Private Sub WhereOrder_ShowRow(ByVal n As Integer, ByVal aRow As String())
        GroupBox1.Controls("cmbWO_Field" & n).Text = aRow(0)
        GroupBox1.Controls("cmbFilter" & n).Text = aRow(1)
        For i As Integer = 0 To 1
            Controls.Find("txtFilter" & n & {"", "_2"}(i), True)(0).Text = aRow(2 + i)
            If GroupBox1.Controls("cmbWO_Field" & n).Tag = "3" AndAlso IsDate(aRow(2 + i)) Then CType(Controls.Find("dtPicker" & n & {"", "_2"}(i), True)(0), DateTimePicker).Value = CDate(aRow(2 + i))
        Next
        CType(GroupBox1.Controls("chkFieldComp" & n), CheckBox).Checked = aRow(4) = "1"
        GroupBox1.Controls("cmbWO_Field" & n & "_2").Text = aRow(5)
    End Sub

    ''' <summary>The filter rows as WhereOrder_ShowRow reads them, one line each, then their join, for INT_SL_WhereRows.</summary>
    Private Function CreateWhereRowsFromTaskPane() As String
        Return String.Join(vbLf, From n In {1, 2, 3, 4} Select String.Join("|", GroupBox1.Controls("cmbWO_Field" & n).Text.Trim, GroupBox1.Controls("cmbFilter" & n).Text,
                                                                             RowValue(n, ""), RowValue(n, "_2"), If(CType(GroupBox1.Controls("chkFieldComp" & n), CheckBox).Checked, "1", "0"), GroupBox1.Controls("cmbWO_Field" & n & "_2").Text.Trim)) & vbLf & sWhereJoin
    End Function

    ''' <summary>A value of filter row n (sBox "" or "_2"): its date picker's date for a date field, else its box's text.</summary>
    Private Function RowValue(ByVal n As Integer, ByVal sBox As String) As String
        Return If(GroupBox1.Controls("cmbWO_Field" & n).Tag = "3", CType(Controls.Find("dtPicker" & n & sBox, True)(0), DateTimePicker).Value.ToString("yyyy-MM-dd"), Controls.Find("txtFilter" & n & sBox, True)(0).Text.Trim)
    End Function

    ''' <summary>
    ''' The WHERE of the filter rows that have a field, joined with sWhereJoin: "[Field] op value", the value
    ''' quoted (with the % of Contains/Begins, both values of Between, the list of In) or, with Field
    ''' Comparison, the second field. Nothing, after a message, when a value does not fit its field.
    ''' </summary>
    Private Function CreateWhereClauseFromTaskPane() As String
        Dim aWhere As New List(Of String)
        Try
            For n As Integer = 1 To 4
                Dim cmbField As ComboBox = GroupBox1.Controls("cmbWO_Field" & n)
                Dim sOperator As String = GroupBox1.Controls("cmbFilter" & n).Text
                If cmbField.Text.Trim = "" OrElse sOperator = "" Then Continue For
                Dim aValues As String() = (From sBox In {"", "_2"} Select RowValue(n, sBox).Replace("'", "''")).ToArray
                If TextBoxBackColor(aValues(0), cmbField.Tag, "LostFocus") = Color.Red Then Throw New Exception("The value '" & aValues(0) & "' does not fit the field " & cmbField.Text)
                Dim sValue As String = "'" & aValues(0) & "'"
                Select Case sOperator
                    Case "Contains" : sValue = "'%" & aValues(0) & "%'"
                    Case "Begins" : sValue = "'" & aValues(0) & "%'"
                    Case "Between" : sValue &= " AND '" & aValues(1) & "'"
                    Case "In" : sValue = "(" & String.Join(",", aValues(0).Split(","c).Select(Function(s) "'" & s.Trim & "'")) & ")"
                End Select
                If CType(GroupBox1.Controls("chkFieldComp" & n), CheckBox).Checked Then sValue = "[" & GroupBox1.Controls("cmbWO_Field" & n & "_2").Text.Trim & "]"
                aWhere.Add("[" & cmbField.Text.Trim & "] " & Where_OperatorToSQL(sOperator) & " " & sValue)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "TitaniumGP Where/Order")
            Return Nothing
        End Try
        Return String.Join(" " & sWhereJoin & " ", aWhere)
    End Function

    ''' <summary>lbOrderBy's fields as "[Field] ASC|DESC" by their arrows, the form WhereOrder_ShowOrderList reads back.</summary>
    Private Function CreateOrderByClauseFromTaskPane() As String
        Return String.Join(", ", lbOrderBy.Items.Cast(Of String).Select(Function(s) "[" & s.Substring(0, s.Length - 5).Trim & "] " & If(s.EndsWith("(↓)"), "DESC", "ASC")))
    End Function

    ''' <summary>
    ''' The colour of a value box's frame: red when the value does not fit the field's type (1 numeric,
    ''' 3 date), else highlighted while typing and dark once the box is left.
    ''' </summary>
    Private Function TextBoxBackColor(ByVal sValue As String, ByVal oDataType As Object, ByVal sEvent As String) As Color
        If sValue.Trim <> "" AndAlso ((oDataType = "1" AndAlso Not IsNumeric(sValue)) OrElse (oDataType = "3" AndAlso Not IsDate(sValue))) Then Return Color.Red
        Return If(sEvent = "LostFocus", SystemColors.ControlDark, SystemColors.Highlight)
    End Function

    ''' <summary>Stops the resize timer with the pane.</summary>
    Private Sub taskPane_WhereOrder_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Timer1.Stop()
    End Sub

    ''' <summary>Each resize restarts Timer1, so the pane repaints once when the resizing stops.</summary>
    Private Sub taskPane_WhereOrder_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        bResizeBegin = True
        Timer1.Stop()
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        bResizeBegin = False
        Me.Refresh()
    End Sub

    ''' <summary>Opens the lookup list for the table mapped from the row's field; OK puts the pick into the row's first value box.</summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind1.Click, btnFind2.Click, btnFind3.Click, btnFind4.Click
        Dim n As String = sender.Name.Substring(7)
        Dim ListLookup As New frmListLookup
        Try
            ListLookup.lmTable = ConvertColumnToLookup(CType(CType(GroupBox1.Controls("cmbWO_Field" & n), ComboBox).SelectedItem, String))
            If ListLookup.ShowDialog = Windows.Forms.DialogResult.OK Then
                Controls.Find("txtFilter" & n, True)(0).Text = ListLookup.SelectedValue1
            End If
        Catch oExcp As Exception

        Finally
            ListLookup.Dispose()
        End Try
    End Sub

    ''' <summary>Moves the chosen field to the end of the order, ascending.</summary>
    Private Sub btnInsertOrder_Click(sender As Object, e As EventArgs) Handles btnInsertOrder.Click
        If lbOrderFields.SelectedItem Is Nothing Then Exit Sub
        lbOrderBy.Items.Add(lbOrderFields.SelectedItem & "  (↑)")
        lbOrderFields.Items.Remove(lbOrderFields.SelectedItem)
    End Sub

    ''' <summary>Gives the chosen order field back to the field list.</summary>
    Private Sub btnRemoveOrder_Click(sender As Object, e As EventArgs) Handles btnRemoveOrder.Click
        If lbOrderBy.SelectedItem Is Nothing Then Exit Sub
        lbOrderFields.Items.Add(lbOrderBy.SelectedItem.Substring(0, lbOrderBy.SelectedItem.Length - 5).Trim)
        lbOrderBy.Items.Remove(lbOrderBy.SelectedItem)
    End Sub

    Private Sub btnRemoveAllOrder_Click(sender As Object, e As EventArgs) Handles btnRemoveAllOrder.Click
        Do While lbOrderBy.Items.Count > 0
            lbOrderBy.SelectedIndex = 0
            btnRemoveOrder_Click(sender, e)
        Loop
    End Sub

    ''' <summary>Field Comparison shows the second field's combo in place of the row's value box.</summary>
    Private Sub chkFieldComp_CheckedChanged(sender As Object, e As EventArgs) Handles chkFieldComp1.CheckedChanged, chkFieldComp2.CheckedChanged, chkFieldComp3.CheckedChanged, chkFieldComp4.CheckedChanged
        Dim n As String = sender.Name.Substring(12)
        GroupBox1.Controls("cmbWO_Field" & n & "_2").Visible = sender.Checked
        GroupBox1.Controls("pnlFilter" & n).Visible = Not sender.Checked
    End Sub

    ''' <summary>Paints the operator lists, which Load makes owner-drawn.</summary>
    Private Sub cmbFilter_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbFilter1.DrawItem, cmbFilter2.DrawItem, cmbFilter3.DrawItem, cmbFilter4.DrawItem
        If e.Index < 0 Then Exit Sub
        e.DrawBackground()
        TextRenderer.DrawText(e.Graphics, sender.Items(e.Index).ToString, e.Font, e.Bounds, e.ForeColor, TextFormatFlags.Left)
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>Between shows the row's second value box.</summary>
    Private Sub cmbFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFilter1.SelectedIndexChanged, cmbFilter2.SelectedIndexChanged, cmbFilter3.SelectedIndexChanged, cmbFilter4.SelectedIndexChanged
        GroupBox1.Controls("pnlFilter" & sender.Name.Substring(9) & "_2").Visible = sender.Text = "Between"
    End Sub

    ''' <summary>The value box's frame shows whether its value fits the row's field.</summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter1.TextChanged, txtFilter2.TextChanged, txtFilter3.TextChanged, txtFilter4.TextChanged, txtFilter1.LostFocus, txtFilter2.LostFocus, txtFilter3.LostFocus, txtFilter4.LostFocus
        Dim n As String = sender.Name.Substring(9)
        sender.Parent.BackColor = TextBoxBackColor(sender.Text, GroupBox1.Controls("cmbWO_Field" & n).Tag, If(sender.Focused, "TextChanged", "LostFocus"))
    End Sub
End Class
