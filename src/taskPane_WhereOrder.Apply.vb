' Turns the task pane's filter and sort controls into stored text and reads that text back into
' the controls. A comma-separated order string is parsed into the order list box. Operator codes
' "0" to "7" map either to SQL operators or to display labels. The apply button builds where and
' order clauses, saves them and the row list as custom properties, refreshes the list and then
' shows the sheet's filter text.
Partial Public Class taskPane_WhereOrder
    Inherits System.Windows.Forms.UserControl

    Private Sub WhereOrder_ShowOrderList(sOrder As String)
        Try
            Dim arOrder = sOrder.Split(",")
            Dim sSegment As String
            For i As Integer = 0 To arOrder.Count - 1
                If arOrder(i).Trim <> "" Then
                    ' Drops the last five characters, then removes brackets and spaces, so "[Name]
                    ' DESC" gives "Name"; a segment shorter than five characters throws and the
                    ' empty Catch ends parsing.
                    sSegment = arOrder(i).Substring(0, arOrder(i).Length - 5).Replace("[", "").Replace("]", "").Trim
                    lbOrderBy.Items.Add(sSegment & If(arOrder(i).Trim.EndsWith("DESC"), "  (↓)", "  (↑)"))
                    ' Removes a field that is already in the sort order from the available fields
                    ' so it cannot be picked twice.
                    If lbOrderFields.FindStringExact(sSegment) >= 0 Then
                        lbOrderFields.Items.RemoveAt(lbOrderFields.FindStringExact(sSegment))
                    End If
                End If

            Next
        Catch ex As Exception

        End Try


    End Sub
    Private Function Where_OperatorToSQL(sOperator As String)
        Dim sResult As String
        Select Case sOperator.ToUpper.Trim
            Case "=", "2"
                sResult = "="
            Case "<>", "5"
                sResult = "<>"
            Case "BETWEEN", "4"
                sResult = "BETWEEN"
            ' "BEGINS" and "CONTAINS" both become LIKE, so the two are not told apart here.
            Case "BEGINS", "3"
                sResult = "LIKE"
            Case "LIKE", "CONTAINS", "1"
                sResult = "LIKE"
            Case ">", "6"
                sResult = ">"
            Case "<", "7"
                sResult = "<"
            Case "0"
                sResult = ""
            ' Unrecognised text is returned unchanged, and "0" yields an empty string.
            Case Else
                sResult = sOperator
        End Select
        Return sResult
    End Function
    ''' <summary>
    ''' Uses the same codes as Where_OperatorToSQL but returns display labels such as "Between"
    ''' instead of SQL keywords.
    ''' </summary>
    Private Function Where_CodeToOperator(sOperator As String)
        Dim sResult As String
        Select Case sOperator.ToUpper.Trim
            Case "2"
                sResult = "="
            Case "5"
                sResult = "<>"
            Case "4"
                sResult = "Between"
            Case "1"
                sResult = "Contains"
            Case "3"
                sResult = "Begins"
            Case "6"
                sResult = ">"
            Case "7"
                sResult = "<"
            Case "0"
                sResult = ""
            Case Else
                sResult = sOperator
        End Select
        Return sResult
    End Function


    Private Sub btnApplyAndRefresh_Click(sender As Object, e As EventArgs) Handles btnApplyAndRefresh.Click
        Dim sWhere As String = CreateWhereClauseFromTaskPane()
        Dim sOrder = CreateOrderByClauseFromTaskPane()
        ' When the where builder returns Nothing, nothing is saved or refreshed.
        If sWhere IsNot Nothing Then
            AddModCustomProperties("INT_SL_Where", sWhere)
            AddModCustomProperties("INT_SL_WhereRows", CreateWhereRowsFromTaskPane())
            AddModCustomProperties("INT_SL_OrderBy", sOrder)
            RefreshSmartlist(True)
            rtbWhere.Text = GetCustomProperty(Globals.ThisAddIn.Application.ActiveSheet, "TGPSL_Filter")
        End If
    End Sub
End Class
