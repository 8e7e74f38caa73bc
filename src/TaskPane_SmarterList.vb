Imports System.Data.SqlClient

''' <summary>The Smarter pane: the GP SmartList favourites in a tree; a favourite runs into a worksheet.</summary>
Public Class TaskPane_SmarterList
    Inherits UserControl

    ''' <summary>
    ''' Load fills this tree two levels deep: top nodes are SmartLists and their children are
    ''' favourites. ColorNodes walks only those two levels.
    ''' </summary>
    Friend WithEvents TvSmarterList As New TreeView With {.Dock = DockStyle.Fill}

    Public Sub New()
        Name = "TaskPane_SmarterList"
        Controls.Add(TvSmarterList)
    End Sub

    ''' <summary>
    ''' One node per SmartList (its save-level-0 row), holding that list's favourites of the company.
    ''' A node's Tag is {ASIEXP81 row id, "GP"/"SLD"/"SLB", SmartList name, save level}.
    ''' </summary>
    Private Sub TaskPane_SmarterList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The tree is emptied first, so each Load starts from an empty tree.
            TvSmarterList.Nodes.Clear()
            ' Each row A is joined to the save-level-0 row B of the same dictionary and type, so
            ' column 2 is the SmartList name. The ORDER BY puts a list's level-0 row before its
            ' favourites, which the loop needs because a favourite is attached only to a parent
            ' already added. The type column is SLB for one dictionary ID, SLD when ADH00101 has
            ' the same dictionary and type, and GP otherwise.
            Using cmd As New SqlCommand("SELECT A.DEX_ROW_ID, RTRIM(A.ASI_Favorite_Name), RTRIM(B.ASI_Favorite_Name), A.ASI_Favorite_Save_Level,
                        CASE WHEN A.ASI_Favorite_Dict_ID = 3830 THEN 'SLB'
                             WHEN EXISTS (SELECT 1 FROM ADH00101 D WHERE D.ASI_Favorite_Dict_ID = A.ASI_Favorite_Dict_ID AND D.ASI_Favorite_Type = A.ASI_Favorite_Type) THEN 'SLD'
                             ELSE 'GP' END
                    FROM ASIEXP81 A
                    JOIN ASIEXP81 B ON B.ASI_Favorite_Dict_ID = A.ASI_Favorite_Dict_ID AND B.ASI_Favorite_Type = A.ASI_Favorite_Type AND B.ASI_Favorite_Save_Level = 0
                    WHERE A.CMPANYID IN (0, (SELECT CMPANYID FROM SY01500 WHERE INTERID = @InterID))
                    ORDER BY B.ASI_Favorite_Name, A.ASI_Favorite_Save_Level, A.ASI_Favorite_Name", sConnSysDB)
                ' The intercompany ID is turned into a CMPANYID through SY01500, and rows of
                ' company 0 are read as well.
                cmd.Parameters.AddWithValue("@InterID", TGP_GlobalIntercompanyID)
                Using r As SqlDataReader = cmd.ExecuteReader()
                    While r.Read()
                        Dim aTag As String() = {r(0).ToString, r(4).ToString, r(2).ToString, r(3).ToString}
                        ' A level-0 row becomes a top node keyed and labelled by the list name
                        ' from column 2, not by its own favourite name.
                        If r(3) = 0 Then
                            TvSmarterList.Nodes.Add(aTag(2), aTag(2)).Tag = aTag
                        ElseIf TvSmarterList.Nodes.ContainsKey(aTag(2)) Then
                            ' A favourite whose list has no top node is dropped without notice.
                            ' For example, a level-2 row of "Customers" goes under the node keyed
                            ' "Customers" and shows its own favourite name from column 1.
                            TvSmarterList.Nodes(aTag(2)).Nodes.Add(r(1).ToString).Tag = aTag
                        End If
                    End While
                End Using
            End Using
            ' Colouring runs after the tree is complete because it only recolours nodes that
            ' already exist.
            TvSmarterList_ColorNodes()
        Catch ex As Exception
            ' Any connection or query error lands here, and the nodes added before the error stay
            ' in the tree.
            MessageBox.Show("Error loading the SmartList favourites: " & ex.Message, "TitaniumGP")
        End Try
    End Sub

    ''' <summary>With ShowColors, each favourite is coloured by its save level (system, company, class, user).</summary>
    Public Sub TvSmarterList_ColorNodes()
        ' The colour is indexed by save level, clamped to 4: level 1 is blue, 2 green, 3 dark
        ' orange, and 4 or higher purple. Top-level list nodes are never recoloured.
        Dim aColors As Color() = {SystemColors.WindowText, Color.Blue, Color.Green, Color.DarkOrange, Color.Purple}
        For Each oList As TreeNode In TvSmarterList.Nodes
            For Each oNode As TreeNode In oList.Nodes
                ' With ShowColors off, every favourite is set back to the window text colour, so
                ' turning colours off undoes earlier colouring.
                oNode.ForeColor = If(ShowColors, aColors(Math.Min(CInt(oNode.Tag(3)), 4)), SystemColors.WindowText)
            Next
        Next
    End Sub

    Private Sub TvSmarterList_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TvSmarterList.NodeMouseDoubleClick
        ' Nodes without a Tag are ignored by RunFavorite.
        RunFavorite(e.Node)
    End Sub

    ''' <summary>Runs a favourite into a new worksheet tagged with what RefreshSmartlist reads.</summary>
    Friend Sub RunFavorite(ByVal oNode As TreeNode)
        ' Nothing runs while SmarterListInProcess is set.
        If oNode Is Nothing OrElse oNode.Tag Is Nothing OrElse SmarterListInProcess Then Exit Sub
        Dim aTag As String() = oNode.Tag
        Try
            ' Worksheets.Add activates the new sheet, which is why the next statement can rename
            ' ActiveSheet.
            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets.Add()
            ' For a top node the third argument is empty; for a favourite it is the favourite's
            ' text.
            Globals.ThisAddIn.Application.ActiveSheet.Name = GetWorksheetName("SmartList", aTag(2), If(oNode.Parent Is Nothing, "", oNode.Text))
            AddModCustomProperties("SmarterList", "TitaniumGP")
            AddModCustomProperties("TGPSL_Module", aTag(2))
            AddModCustomProperties("TGPSL_Entity", oNode.Text)
            ' All spaces are removed, so "Customer Items" is stored as "CustomerItems".
            AddModCustomProperties("TGPSL_Smartlist", aTag(2).Replace(" ", ""))
            AddModCustomProperties("TGPSL_A81RowID", CInt(aTag(0)))
            AddModCustomProperties("TGPSL_SmartListType", aTag(1))
            AddModCustomProperties("TGPSL_Company", TGP_GlobalIntercompanyID)
            AddModCustomProperties("TGPSL_Database", sConn.Database)
            AddModCustomProperties("TGPSL_GPUser", TGP_GlobalUserID)
            ' The whole Tag is joined with "|", for example "12|GP|Customers|2".
            AddModCustomProperties("TGPSL_NodeTag", String.Join("|", aTag))
            ' A new run starts with the where and order-by properties set to a single space; the
            ' Apply button of the Where/Order pane later overwrites both.
            AddModCustomProperties("INT_SL_Where", " ")
            AddModCustomProperties("INT_SL_OrderBy", " ")
            ' This call passes False, while the Apply button of the Where/Order pane passes True.
            RefreshSmartlist(False)
        Catch ex As Exception
            ' If a step after Worksheets.Add fails, the new sheet stays in the workbook with only
            ' the properties set so far.
            MessageBox.Show("Error running the favourite " & oNode.Text & ": " & ex.Message, "TitaniumGP")
        End Try
    End Sub

End Class
