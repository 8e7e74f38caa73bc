Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Shared helpers that the ribbon, the panes and the dialogs call as TGPFunctions.X or unqualified.
''' </summary>
Partial Public Class TGPFunctions

    ''' <summary>Doubles the quotes of a value that goes inside a '...' SQL literal and cuts it to MaxLen.</summary>
    Public Shared Function PrepSql(ByVal sValue As String, ByVal MaxLen As Integer, ByVal sDefault As String) As String
        If sValue Is Nothing OrElse sValue = "" Then sValue = sDefault
        If sValue.Length > MaxLen Then sValue = sValue.Substring(0, MaxLen)
        Return sValue.Replace("'", "''")
    End Function

    ''' <summary>The panes made so far, by pane key, each with its custom task pane.</summary>
    Private Shared TaskPanes As New Dictionary(Of String, Microsoft.Office.Tools.CustomTaskPane)

    ''' <summary>True when the connection's database holds a user table of that name.</summary>
    Friend Shared Function TableExists(ByVal conn As SqlConnection, ByVal sTable As String) As Boolean
        Using cmd As New SqlCommand("SELECT COUNT(*) FROM sysobjects WHERE name = @Table AND xtype = 'U'", conn)
            cmd.Parameters.AddWithValue("@Table", sTable)
            Return CInt(cmd.ExecuteScalar()) > 0
        End Using
    End Function

    ''' <summary>The GP version of the system database, as "major.minor.build".</summary>
    Public Shared Function GetGPVersion() As String
        Try
            Using cmd As New SqlCommand("SELECT TOP 1 db_verMajor, db_verMinor, db_verBuild FROM DB_Upgrade WHERE PRODID = 0 AND db_name = @SystemDatabase", sConnSysDB)
                cmd.Parameters.AddWithValue("@SystemDatabase", TGPSystemDatabase)
                Using rdr As SqlDataReader = cmd.ExecuteReader()
                    If rdr.Read() Then Return rdr(0).ToString & "." & rdr(1).ToString & "." & rdr(2).ToString
                End Using
            End Using
        Catch ex As Exception
            AdvLogging("Error", "GetGPVersion", "", ex.Message)
        End Try
        Return ""
    End Function

    ''' <summary>Sets the user date from this machine and the server date from the SQL server.</summary>
    Public Shared Sub GetUserDate()
        TGP_GlobalUserDate = Now
        Try
            If sConn.State = ConnectionState.Open Then
                Using cmd As New SqlCommand("SELECT GETDATE()", sConn)
                    TGP_GlobalServerDate = CDate(cmd.ExecuteScalar())
                End Using
            End If
        Catch ex As Exception
            AdvLogging("Error", "GetUserDate", "", ex.Message)
        End Try
    End Sub

    ''' <summary>Takes the user date from the internet time service (daytime protocol) when the local clock is wrong.</summary>
    Public Shared Sub GetNISTTimeYear()
        Try
            Using client As New System.Net.Sockets.TcpClient("time.nist.gov", 13)
                Using reader As New IO.StreamReader(client.GetStream())
                    ' "JJJJJ YY-MM-DD HH:MM:SS ..."
                    Dim parts() As String = reader.ReadToEnd().Trim.Split(" "c)
                    TGP_GlobalUserDate = DateTime.ParseExact("20" & parts(1) & " " & parts(2), "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The session table in the system database: "Check" is True when the user has a session there,
    ''' "Add" records this session (replacing the user's others), "Delete" removes the user's
    ''' sessions. Without a connection, or before the add-in's tables are set up, there is no session to find.
    ''' </summary>
    Public Shared Function ActivityTable(ByVal sAction As String, ByVal bShowMessage As Boolean) As Boolean
        Try
            If sConnSysDB.State <> ConnectionState.Open OrElse Not TableExists(sConnSysDB, "_SYS_Activity") Then Return sAction <> "Check"
            Dim cmd As New SqlCommand("", sConnSysDB)
            cmd.Parameters.AddWithValue("@UserID", TGP_GlobalUserID)
            Select Case sAction
                Case "Check"
                    cmd.CommandText = "SELECT COUNT(*) FROM _SYS_Activity WHERE USERID = @UserID"
                    Return CInt(cmd.ExecuteScalar()) > 0
                Case "Add"
                    cmd.CommandText = "DELETE FROM _SYS_Activity WHERE USERID = @UserID " &
                        "INSERT INTO _SYS_Activity (USERID, INTERID, MACHINE, LOGINDAT) VALUES (@UserID, @InterID, @Machine, GETDATE())"
                    cmd.Parameters.AddWithValue("@InterID", TGP_GlobalIntercompanyID)
                    cmd.Parameters.AddWithValue("@Machine", Environment.MachineName)
                Case "Delete"
                    cmd.CommandText = "DELETE FROM _SYS_Activity WHERE USERID = @UserID"
            End Select
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If bShowMessage Then MessageBox.Show("Error in the activity table (" & sAction & "): " & ex.Message, "ELRITRO+ ActivityTable", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the open company's name and ID, then the config codes (TGPadvSystemConfigCodes) of the
    ''' add-in's config table: the rows for all users first, then the user's own rows.
    ''' </summary>
    Public Shared Sub GetGPConfig()
        Try
            If sConnSysDB.State <> ConnectionState.Open Then Exit Sub
            Using cmd As New SqlCommand("SELECT CMPANYID, RTRIM(CMPNYNAM) FROM SY01500 WHERE INTERID = @InterID", sConnSysDB)
                cmd.Parameters.AddWithValue("@InterID", TGP_GlobalIntercompanyID)
                Using rdr As SqlDataReader = cmd.ExecuteReader()
                    If rdr.Read() Then
                        TGP_GlobalCompanyID = CInt(rdr(0))
                        TGP_GlobalCompanyName = rdr(1).ToString
                    End If
                End Using
            End Using
            If Not TableExists(sConnSysDB, "TGPadvSystemConfig") Then Exit Sub
            Using cmd As New SqlCommand("SELECT RTRIM(CODE), RTRIM(VALUE) FROM TGPadvSystemConfig WHERE USERID = '' OR USERID = @UserID ORDER BY USERID", sConnSysDB)
                cmd.Parameters.AddWithValue("@UserID", TGP_GlobalUserID)
                Using rdr As SqlDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        Dim bOn As Boolean = rdr(1).ToString.ToUpper = "TRUE"
                        Select Case rdr(0).ToString.ToUpper
                            Case "TGPENABLED" : DisabledTitaniumGP = Not bOn
                            Case "PASTE" : EnabledCopyPaste = bOn
                            Case "FORMS" : EnabledForms = bOn
                            Case "COPY" : EnabledCopy = bOn
                            Case "SEARCH" : EnabledSearch = bOn
                            Case "SAVETOEXCEL" : EnabledSaveToExcel = bOn
                            Case "NEXTID" : EnabledNextID = bOn
                            Case "TGPREMEMBER" : EnabledRemember = bOn
                            Case "TGPVALIDATE" : EnabledValidate = bOn
                            Case "TGPEXECUTE" : EnabledExecute = bOn
                            Case "ADVADMIN" : EnabledAdmin = bOn
                            Case "TGPREMOTECONTROL" : EnabledRemoteControl = bOn
                            Case "TGPPASSWORDRESET" : EnabledPasswordReset = bOn
                            Case "SQLTIMEOUT" : If Val(rdr(1)) > 0 Then TGPSQLTimeout = CInt(Val(rdr(1)))
                        End Select
                    End While
                End Using
            End Using
        Catch ex As Exception
            AdvLogging("Error", "GetGPConfig", "", ex.Message)
        End Try
    End Sub

    ''' <summary>TablesCreated is True once the add-in's own tables stand in the system and the company database.</summary>
    Public Shared Sub VerifyInstallation()
        Try
            TablesCreated = TableExists(sConnSysDB, "_SYS_Activity") And TableExists(sConnSysDB, "TGPadvSystemConfig") And
                TableExists(sConnSysDB, "TGPadvSecurity") And TableExists(sConn, "advLog")
        Catch ex As Exception
            TablesCreated = False
        End Try
    End Sub

    ''' <summary>The flags that follow from the company opened: GP's sample company, and the demo state without a licence.</summary>
    Public Shared Sub SetELRITROFlags()
        Fabrikam = TGP_GlobalCompanyName.StartsWith("Fabrikam")
        DemoVersion = Not GoodLicense
    End Sub

    ''' <summary>Back to the state before login: no licence, activation, company flags or enabled groups.</summary>
    Public Shared Sub ResetELRITROFlags()
        Activated = False : GoodLicense = False : TrialLicense = False : DemoVersion = False : Fabrikam = False
        TablesCreated = False : DisabledTitaniumGP = False
        For Each f As Reflection.FieldInfo In GetType(TitaniumGP).GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            If f.Name.StartsWith("Enabled") AndAlso f.FieldType Is GetType(Boolean) Then f.SetValue(Nothing, False)
        Next
        DisableMibeLorSecurity()
    End Sub

    ''' <summary>Clears the user's GP security: no form may be pasted to, no power user or admin.</summary>
    Public Shared Sub DisableMibeLorSecurity()
        IsSysAdmin = False : IsPowerUser = False : IsSAUser = False
        For Each f As Reflection.FieldInfo In GetType(TitaniumGP).GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            If f.Name.StartsWith("TGP_Global_GPForm_") Then f.SetValue(Nothing, False)
        Next
    End Sub

    ''' <summary>
    ''' The user's GP security from the add-in's security table: a row per GP form the user may paste
    ''' to (its TGP_Global_GPForm_ name), POWERUSER, ADMIN or DISABLED. The sysadmin logins may use
    ''' every form. Activation follows the licence, or GP's sample company.
    ''' </summary>
    Public Shared Sub GetGPSecurity()
        DisableMibeLorSecurity()
        Activated = (GoodLicense Or TrialLicense Or Fabrikam) And sConn.State = ConnectionState.Open
        Try
            If sConnSysDB.State <> ConnectionState.Open Then Exit Sub
            Dim flags As List(Of String) = GetUserSecurity(TGP_GlobalUserID)
            IsSysAdmin = {"SA", "DYNSA"}.Contains(TGP_GlobalUserID.ToUpper)
            IsPowerUser = flags.Contains("POWERUSER")
            IsSAUser = flags.Contains("ADMIN")
            If flags.Contains("DISABLED") Then DisabledTitaniumGP = True
            For Each f As Reflection.FieldInfo In GetType(TitaniumGP).GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
                If f.Name.StartsWith("TGP_Global_GPForm_") Then
                    f.SetValue(Nothing, IsSysAdmin Or flags.Contains(f.Name.Substring(18).ToUpper))
                End If
            Next
        Catch ex As Exception
            AdvLogging("Error", "GetGPSecurity", "", ex.Message)
        End Try
    End Sub

    ''' <summary>A user's rows in the add-in's security table, upper-cased; none while the table is missing.</summary>
    Public Shared Function GetUserSecurity(ByVal sUserID As String) As List(Of String)
        Dim flags As New List(Of String)
        If TableExists(sConnSysDB, "TGPadvSecurity") Then
            Using cmd As New SqlCommand("SELECT RTRIM(SECURITYID) FROM TGPadvSecurity WHERE USERID = @UserID", sConnSysDB)
                cmd.Parameters.AddWithValue("@UserID", sUserID)
                Using rdr As SqlDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        flags.Add(rdr(0).ToString.ToUpper)
                    End While
                End Using
            End Using
        End If
        Return flags
    End Function

    ''' <summary>The registered user's name and e-mail, as the activation form saves them.</summary>
    Public Shared Sub GetRegisteredUser()
        TGP_GlobalUserName = GetSetting("ELRITRO+", "Registration", "UserName", "")
        TGP_GlobalUserEmail = GetSetting("ELRITRO+", "Registration", "UserEmail", "")
    End Sub

    Public Shared Sub CloseAllPanes()
        SetupTaskPanes("", "CLOSEALL")
    End Sub

    Public Shared Sub SetupTaskPanes(ByVal sPaneKey As String, ByVal sAction As String)
        SetupTaskPanes(Nothing, sPaneKey, sAction, "")
    End Sub

    ''' <summary>
    ''' The add-in's task panes by key. "OPEN" shows the pane, "OPENCLOSE" shows or hides it, and
    ''' "CLOSEALL" hides every pane but the one named (all of them for ""). A pane is made on first
    ''' use and kept in its TitaniumGP field; sGPForm is the ScrollRecords pane's GP form. Once shown,
    ''' the Worksheet Properties pane shows the active sheet's and the Where/Order pane loads ws's Smarter list.
    ''' </summary>
    Public Shared Sub SetupTaskPanes(ByVal ws As Object, ByVal sPaneKey As String, ByVal sAction As String, ByVal sGPForm As String)
        Try
            If sAction = "CLOSEALL" Then
                For Each kv In TaskPanes
                    If kv.Key <> sPaneKey Then kv.Value.Visible = False
                Next
                Exit Sub
            End If
            If Not TaskPanes.ContainsKey(sPaneKey) Then
                Dim uc As UserControl
                Select Case sPaneKey
                    Case "TGPTASKPANE_SMARTLIST" : uTaskPaneSmarterList = New TaskPane_SmarterList : uc = uTaskPaneSmarterList
                    Case "TGPTASKPANE_COPYPASTE" : uTaskPaneCopyPaste = New TaskPane_CopyPaste : uc = uTaskPaneCopyPaste
                    Case "TGPTASKPANE_SCROLLRECORDS" : uTaskPaneScrollRecords = New TaskPane_ScrollRecords : uc = uTaskPaneScrollRecords
                    Case "TGPTASKPANE_RECONCILIATION" : uTaskPaneReconciliation = New TaskPane_Reconciliation : uc = uTaskPaneReconciliation : uTaskPaneReconciliation.TaskPane_Reconciliation_Refresh()
                    Case "TGPTASKPANE_WHEREORDER" : uTaskPaneWhereOrder = New taskPane_WhereOrder : uc = uTaskPaneWhereOrder
                    Case "TGPTASKPANE_VERIFY" : uTaskPaneVerify = New taskPane_Verify : uc = uTaskPaneVerify
                    Case "TGPTASKPANE_REPORTS" : uTaskPaneReports = New TaskPane_SSRS : uc = uTaskPaneReports
                    Case "ELRITROTaskPane_WksProperties" : uTaskPaneWKSProperties = New TaskPane_WksProperties : uc = uTaskPaneWKSProperties
                    Case Else : Exit Sub
                End Select
                Dim ctp As Microsoft.Office.Tools.CustomTaskPane = Globals.ThisAddIn.CustomTaskPanes.Add(uc, "ELRITRO+ " & uc.Name)
                ctp.DockPosition = Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionRight
                ctp.Width = 350
                TaskPanes(sPaneKey) = ctp
                If sPaneKey = "TGPTASKPANE_SMARTLIST" Then uTaskPaneCustomSmarterList = ctp
                If sPaneKey = "TGPTASKPANE_COPYPASTE" Then uTaskPaneCustomCopyPaste = ctp
            End If
            If sPaneKey = "TGPTASKPANE_SCROLLRECORDS" Then uTaskPaneScrollRecords.GPForm = sGPForm
            TaskPanes(sPaneKey).Visible = sAction = "OPEN" OrElse Not TaskPanes(sPaneKey).Visible
            If TaskPanes(sPaneKey).Visible AndAlso sPaneKey = "ELRITROTaskPane_WksProperties" Then ShowTGPWorksheetProperties()
            If TaskPanes(sPaneKey).Visible AndAlso sPaneKey = "TGPTASKPANE_WHEREORDER" AndAlso Val(GetCustomProperty(ws, "TGPSL_A81RowID")) <> 0 Then uTaskPaneWhereOrder.WhereOrder_ReLoad()
        Catch ex As Exception
            MessageBox.Show("Error opening the task pane " & sPaneKey & ": " & ex.Message, "ELRITRO+ SetupTaskPanes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A sheet name made of the module, name and suffix given, without the characters Excel refuses,
    ''' short enough for Excel, and made unique in the active workbook with "_2", "_3" …, so that it
    ''' also serves unquoted in name references and in the table names built from it.
    ''' </summary>
    Public Shared Function GetWorksheetName(ByVal sKind As String, ByVal sModule As String, ByVal sName As String, Optional ByVal sSuffix As String = "") As String
        Dim sBase As String = String.Join("_", {sModule, sName, sSuffix}.Where(Function(p) p <> ""))
        For Each c As Char In "[]:*?/\"
            sBase = sBase.Replace(c, "")
        Next
        sBase = Left(sBase, 25)
        Dim aNames As New List(Of String)
        For Each ws In Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets
            aNames.Add(ws.Name.ToString.ToUpper)
        Next
        Dim sSheetName As String = sBase
        Dim i As Integer = 1
        While aNames.Contains(sSheetName.ToUpper)
            i += 1
            sSheetName = sBase & "_" & i.ToString
        End While
        Return sSheetName
    End Function

    ''' <summary>
    ''' A config code's value for the user (the user's own row, else the row for all users), upper-cased,
    ''' or sDefault when the code is not set.
    ''' </summary>
    Public Shared Function TgpCheckConfig(ByVal sSetting As String, ByVal sApp As String, ByVal sUserID As String, ByVal sDefault As String, ByVal b1 As Boolean, ByVal b2 As Boolean) As String
        Try
            If sConnSysDB.State = ConnectionState.Open AndAlso TableExists(sConnSysDB, "TGPadvSystemConfig") Then
                Using cmd As New SqlCommand("SELECT TOP 1 RTRIM(VALUE) FROM TGPadvSystemConfig WHERE CODE = @Code AND (USERID = '' OR USERID = @UserID) ORDER BY USERID DESC", sConnSysDB)
                    cmd.Parameters.AddWithValue("@Code", sSetting)
                    cmd.Parameters.AddWithValue("@UserID", sUserID)
                    Dim oValue As Object = cmd.ExecuteScalar()
                    If oValue IsNot Nothing AndAlso oValue.ToString <> "" Then Return oValue.ToString.ToUpper
                End Using
            End If
        Catch ex As Exception
            AdvLogging("Error", "TgpCheckConfig", sSetting, ex.Message)
        End Try
        Return sDefault
    End Function

    ''' <summary>The range as a table of text, one row per visible row (row 0 the header row), columns Column1…N.</summary>
    Public Shared Function Range2DataTable(ByVal rng As Object) As DataTable
        Dim dt As New DataTable
        For c As Integer = 1 To rng.Columns.Count
            dt.Columns.Add()
        Next
        For r As Integer = 1 To rng.Rows.Count
            If CBool(rng.Rows(r).Hidden) Then Continue For
            Dim row As DataRow = dt.NewRow
            For c As Integer = 1 To rng.Columns.Count
                row(c - 1) = If(rng.Cells(r, c).Value, "").ToString
            Next
            dt.Rows.Add(row)
        Next
        Return dt
    End Function

    ''' <summary>A picture of the selection: its cells' text in a grid.</summary>
    Public Shared Function GetRangeScreenshot() As Image
        Dim rng As Excel.Range = Globals.ThisAddIn.Application.Selection
        Dim nRows As Integer = Math.Min(rng.Rows.Count, 40), nCols As Integer = Math.Min(rng.Columns.Count, 20)
        Dim bmp As New Bitmap(nCols * 80 + 1, nRows * 18 + 1)
        Using g As Graphics = Graphics.FromImage(bmp), f As New Font("Arial", 7)
            g.Clear(Color.White)
            For r As Integer = 1 To nRows
                For c As Integer = 1 To nCols
                    Dim box As New Rectangle((c - 1) * 80, (r - 1) * 18, 80, 18)
                    g.DrawRectangle(Pens.LightGray, box)
                    g.DrawString(If(rng.Cells(r, c).Value, "").ToString, f, If(r = 1, Brushes.DarkBlue, Brushes.Black), box)
                Next
            Next
        End Using
        Return bmp
    End Function

    ''' <summary>Marks the selection as the paste range (style "Neutral"), or gives the marked range its normal style back.</summary>
    Public Shared Sub HighlightRange(ByVal bHighlight As Boolean)
        If selectedPasteRange IsNot Nothing Then selectedPasteRange.Style = "Normal"
        selectedPasteRange = Nothing
        If Not bHighlight Then Exit Sub
        selectedPasteRange = Globals.ThisAddIn.Application.Selection
        selectedPasteRange.Style = "Neutral"
    End Sub

    ''' <summary>Draws a border round the selection, or takes it off the range that had it.</summary>
    Public Shared Sub BorderforRange(ByVal bBorder As Boolean)
        If TGPLastRangeHighlighted IsNot Nothing Then SetEdges(TGPLastRangeHighlighted, Excel.XlLineStyle.xlLineStyleNone)
        TGPLastRangeHighlighted = Nothing
        If Not bBorder Then Exit Sub
        TGPLastRangeHighlighted = Globals.ThisAddIn.Application.Selection
        SetEdges(TGPLastRangeHighlighted, Excel.XlLineStyle.xlContinuous)
    End Sub

    Private Shared Sub SetEdges(ByVal rng As Excel.Range, ByVal nStyle As Excel.XlLineStyle)
        For Each i As Excel.XlBordersIndex In {Excel.XlBordersIndex.xlEdgeLeft, Excel.XlBordersIndex.xlEdgeTop, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlBordersIndex.xlEdgeRight}
            rng.Borders(i).LineStyle = nStyle
        Next
    End Sub

    ''' <summary>Fills the pane's property object from the range: the function, the sheet, the address, its size and its headers.</summary>
    Public Shared Function LoadRangeProperties(ByVal oProperties As PasteProperties, ByVal rng As Object, ByVal sEntity As String) As Object
        oProperties.Entity = sEntity
        oProperties.Worksheet = Globals.ThisAddIn.Application.ActiveSheet.Name
        oProperties.Address = rng.Address
        oProperties.Rows = rng.Rows.Count - 1
        oProperties.Columns = rng.Columns.Count
        oProperties.Headers = String.Join(", ", Range2DataTable(rng.Rows(1)).Rows(0).ItemArray)
        Return oProperties
    End Function

    ''' <summary>Refreshes the Copy/Paste pane from the selection, opening it first when bVisible.</summary>
    Public Shared Sub RefreshCopyPastePane(ByVal bVisible As Boolean)
        If bVisible Then SetupTaskPanes("TGPTASKPANE_COPYPASTE", "OPEN")
        If uTaskPaneCopyPaste IsNot Nothing Then uTaskPaneCopyPaste.TaskPane_CopyPaste_Refresh("FULL")
    End Sub

    ''' <summary>The value of a sheet's custom property, or "" when the sheet has none of that name.</summary>
    Public Shared Function GetCustomProperty(ByVal ws As Object, ByVal sName As String) As String
        Try
            For i As Integer = 1 To ws.CustomProperties.Count
                If ws.CustomProperties.Item(i).Name = sName Then Return ws.CustomProperties.Item(i).Value.ToString
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>Adds a custom property to the active sheet, or gives the one of that name the new value.</summary>
    Public Shared Sub AddModCustomProperties(ByVal sName As String, ByVal oValue As Object)
        Dim ws As Object = Globals.ThisAddIn.Application.ActiveSheet
        If ws Is Nothing Then Exit Sub
        For i As Integer = 1 To ws.CustomProperties.Count
            If ws.CustomProperties.Item(i).Name = sName Then
                ws.CustomProperties.Item(i).Value = oValue
                Exit Sub
            End If
        Next
        ws.CustomProperties.Add(sName, oValue)
    End Sub

    ''' <summary>Shows the active sheet's custom properties in the Worksheet properties pane, when it is open.</summary>
    Public Shared Sub ShowTGPWorksheetProperties()
        If uTaskPaneWKSProperties Is Nothing Then Exit Sub
        Dim ws As Object = Globals.ThisAddIn.Application.ActiveSheet
        Dim oProperties As New WksProperties
        For i As Integer = 1 To ws.CustomProperties.Count
            oProperties.Values(ws.CustomProperties.Item(i).Name) = ws.CustomProperties.Item(i).Value
        Next
        uTaskPaneWKSProperties.ProGrid_WKSProperties.SelectedObject = oProperties
    End Sub

    ''' <summary>
    ''' Runs the active sheet's SmartList favourite again: its columns and saved search from the
    ''' GetFromGP_* builders, with the sheet's INT_SL_Where and INT_SL_OrderBy, into a table on the sheet.
    ''' Once the Where/Order pane has applied its rows (INT_SL_WhereRows), they stand in place of the
    ''' saved search. Records the WHERE in force (TGPSL_Filter) and the table's name (TGPSL_ExcelTableName).
    ''' </summary>
    Public Shared Sub RefreshSmartlist(ByVal bFromWhereOrder As Boolean)
        Dim ws As Object = Globals.ThisAddIn.Application.ActiveSheet
        Dim nRowID As Integer = Val(GetCustomProperty(ws, "TGPSL_A81RowID"))
        If SmarterListInProcess Then Exit Sub
        If nRowID = 0 Then
            MessageBox.Show("The active worksheet holds no Smarter list", "TitaniumGP")
            Exit Sub
        End If
        Dim GetValue = Function(sSQL As String) As String
                           Using cmd As New SqlCommand(sSQL, sConn), r As SqlDataReader = cmd.ExecuteReader()
                               Return If(r.Read(), r(0).ToString.Trim, "")
                           End Using
                       End Function
        SmarterListInProcess = True
        SmarterCancelProcess = False
        Try
            SConnOpen(False)
            Dim sType As String = GetCustomProperty(ws, "TGPSL_SmartListType")
            Dim sAll As String = If(TGPChkAllFieldsChecked, "1", "0")
            Dim sColumns As String = GetValue(If(sType = "SLD", GetFromGP_ColumnsSLD(nRowID, sAll), GetFromGP_ColumnsGP(nRowID, sAll))).TrimEnd(","c)
            Dim sFilter As String = If(GetCustomProperty(ws, "INT_SL_WhereRows") <> "", "", GetValue(If(sType = "SLD", GetFromGP_WhereSLD(nRowID), If(sType = "SLB", GetFromGP_WhereSLB(nRowID), GetFromGP_WhereGP(nRowID)))))
            Dim aWhere As New List(Of String)
            If sFilter <> "" Then aWhere.Add("(" & sFilter & ")")
            If GetCustomProperty(ws, "INT_SL_Where").Trim <> "" Then aWhere.Add("(" & GetCustomProperty(ws, "INT_SL_Where").Trim & ")")
            Dim sOrderBy As String = GetCustomProperty(ws, "INT_SL_OrderBy").Trim
            Dim sSQL As String = "SELECT " & sColumns & " FROM [" & GetCustomProperty(ws, "TGPSL_Smartlist") & "]" &
                If(aWhere.Count > 0, " WHERE " & String.Join(" AND ", aWhere), "") & If(sOrderBy <> "", " ORDER BY " & sOrderBy, "")

            Globals.ThisAddIn.Application.ScreenUpdating = TGPChkAutoRefreshChecked
            For i As Integer = ws.ListObjects.Count To 1 Step -1
                ws.ListObjects(i).Delete()
            Next
            ws.Cells.ClearContents()
            Dim nRow As Integer = 1
            If TGPChkShowFiltersChecked AndAlso aWhere.Count > 0 Then
                ws.Cells(1, 1).Value = "Filter: " & String.Join(" AND ", aWhere)
                nRow = 3
            End If
            Dim nRecords As Integer = 0, nCols As Integer
            Using cmd As New SqlCommand(sSQL, sConn), r As SqlDataReader = cmd.ExecuteReader()
                nCols = r.FieldCount
                For c As Integer = 0 To nCols - 1
                    ws.Cells(nRow, c + 1).Value = r.GetName(c)
                Next
                Dim aChunk As New List(Of Object())
                Dim bMore As Boolean = True
                While bMore
                    bMore = r.Read() AndAlso Not SmarterCancelProcess
                    If bMore Then
                        Dim aValues(nCols - 1) As Object
                        r.GetValues(aValues)
                        aChunk.Add(aValues.Select(Function(v) If(IsDBNull(v), "", If(TypeOf v Is String, v.ToString.TrimEnd, v))).ToArray)
                    End If
                    If aChunk.Count > 0 AndAlso (aChunk.Count = RowsChunk OrElse Not bMore) Then
                        Dim aBlock(aChunk.Count - 1, nCols - 1) As Object
                        For i As Integer = 0 To aChunk.Count - 1
                            For c As Integer = 0 To nCols - 1
                                aBlock(i, c) = aChunk(i)(c)
                            Next
                        Next
                        ws.Range(ws.Cells(nRow + nRecords + 1, 1), ws.Cells(nRow + nRecords + aChunk.Count, nCols)).Value = aBlock
                        nRecords += aChunk.Count
                        aChunk.Clear()
                        Globals.ThisAddIn.Application.StatusBar = "Records: " & nRecords.ToString
                        Application.DoEvents()
                    End If
                End While
            End Using
            Dim oTable As Object = ws.ListObjects.Add(Excel.XlListObjectSourceType.xlSrcRange, ws.Range(ws.Cells(nRow, 1), ws.Cells(nRow + nRecords, nCols)), , Excel.XlYesNoGuess.xlYes)
            oTable.ShowTotals = TGPChkIncludeTotalsChecked
            Globals.ThisAddIn.Application.ActiveWindow.DisplayGridlines = TGPChkShowGridLinesChecked
            AddModCustomProperties("TGPSL_Records", nRecords)
            AddModCustomProperties("TGPSL_ColumnList", sColumns)
            AddModCustomProperties("TGPSL_Tables", GetCustomProperty(ws, "TGPSL_Smartlist"))
            AddModCustomProperties("TGPSL_Filter", String.Join(" AND ", aWhere))
            AddModCustomProperties("TGPSL_ExcelTableName", oTable.Name)
            AddModCustomProperties("TGPSL_OrderBy", sOrderBy)
            AddModCustomProperties("TGPSL_TimeStamp", Now.ToString("yyyy/MM/dd HH:mm:ss"))
            AddModCustomProperties("TGPSL_User", Environment.UserName)
            AddModCustomProperties("TGPSL_Workstation", Environment.MachineName)
            AddModCustomProperties("TGPSL_Server", TGP_GlobalSQLServer)
            Globals.ThisAddIn.Application.StatusBar = If(SmarterCancelProcess, "Cancelled after ", "Records: ") & nRecords.ToString
        Catch ex As Exception
            MessageBox.Show("Error refreshing the Smarter list: " & ex.Message, "TitaniumGP")
        Finally
            Globals.ThisAddIn.Application.ScreenUpdating = True
            SmarterListInProcess = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes the module's lists of GP data ("FIN", "PUR", "INV") into the sheet "TGP_Lists" and names
    ''' them (tbl_FIN_Accounts …) for the forms' formulas and validations; the form sheet stays active.
    ''' </summary>
    Public Shared Sub CreateTGPListsWorksheet(ByVal sModule As String)
        Dim wsForm As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Try
            If TGP_GlobalCompanyName = "" Then GetGPConfig()
            If TGPDateFormat = "" Then TGPDateFormat = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
            Dim wb As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim wsList As Excel.Worksheet = Nothing
            For Each ws As Excel.Worksheet In wb.Worksheets
                If ws.Name = "TGP_Lists" Then wsList = ws
            Next
            If wsList Is Nothing Then
                wsList = wb.Worksheets.Add(After:=wb.Worksheets(wb.Worksheets.Count))
                wsList.Name = "TGP_Lists"
            End If
            Select Case sModule
                Case "FIN"
                    TGPList(wb, wsList, 1, sConn, "SELECT RTRIM(b.ACTNUMST), RTRIM(a.ACTDESCR) FROM GL00100 a JOIN GL00105 b ON a.ACTINDX = b.ACTINDX ORDER BY 1", "tbl_FIN_AccountsID", "tbl_FIN_Accounts")
                    TGPList(wb, wsList, 3, sConnSysDB, "SELECT RTRIM(CURNCYID) FROM MC40200 ORDER BY 1", "tbl_FIN_Currency", "")
                    TGPList(wb, wsList, 4, sConn, "SELECT RTRIM(FUNLCURR) FROM MC40000", "tbl_FIN_FunctionalCurrency", "")
                Case "PUR"
                    TGPList(wb, wsList, 6, sConn, "SELECT RTRIM(VENDORID), RTRIM(VENDNAME) FROM PM00200 ORDER BY 1", "tbl_PUR_VendorsID", "tbl_PUR_Vendors")
                Case "INV"
                    TGPList(wb, wsList, 9, sConn, "SELECT DISTINCT RTRIM(BASEUOFM) FROM IV40201 ORDER BY 1", "tbl_INV_UofM", "")
                    TGPList(wb, wsList, 10, sConn, "SELECT RTRIM(ITEMNMBR), RTRIM(ITEMDESC) FROM IV00101 ORDER BY 1", "tbl_INV_ItemsID", "tbl_INV_Items")
            End Select
        Catch ex As Exception
            MessageBox.Show("Error creating the " & sModule & " lists: " & ex.Message, "ELRITRO+ Lists", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            wsForm.Activate()
        End Try
    End Sub

    ''' <summary>The rows of sSQL from column iCol down (row 1 left blank), named sNameID (first column) and sName (all columns).</summary>
    Private Shared Sub TGPList(wb As Excel.Workbook, wsList As Excel.Worksheet, iCol As Integer, conn As SqlConnection, sSQL As String, sNameID As String, sName As String)
        Dim iRow As Integer = 1, iCols As Integer = 1
        wsList.Range(wsList.Cells(1, iCol), wsList.Cells(1048576, iCol + 1)).ClearContents()
        Using cmd As New SqlCommand(sSQL, conn)
            Using rdr As SqlDataReader = cmd.ExecuteReader()
                iCols = rdr.FieldCount
                While rdr.Read()
                    iRow += 1
                    For i As Integer = 0 To iCols - 1
                        wsList.Cells(iRow, iCol + i).Value = rdr(i).ToString
                    Next
                End While
            End Using
        End Using
        iRow = Math.Max(iRow, 2)
        wb.Names.Add(sNameID, wsList.Range(wsList.Cells(2, iCol), wsList.Cells(iRow, iCol)))
        If sName <> "" Then wb.Names.Add(sName, wsList.Range(wsList.Cells(2, iCol), wsList.Cells(iRow, iCol + iCols - 1)))
    End Sub

    ''' <summary>
    ''' Paste Excel Spreadsheet Journal Entry Detail into Dynamics GP
    ''' </summary>
    Public Shared Sub UploadJE()
        Dim myResults As String = ""
        Try
            Dim ActiveWorkSheet As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
            Dim ActiveWorkBook As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
            Dim vActivesheet = Globals.Factory.GetVstoObject(ActiveWorkSheet)

            Dim RowJETable As DataRow

            Dim JETable As New DataTable
            Dim RowDeleteCriteria As String = ""

            'Find the named range that contains the journal entry detail: "TGP_JEDet"
            For Each nm As Excel.Name In ActiveWorkSheet.Names

                If nm.Name.Contains("TGP_JEDet") Then
                    ' Double quotes are stripped from RefersTo before it is passed to Range.
                    Dim rng As Excel.Range = ActiveWorkSheet.Range(nm.RefersTo.ToString.Replace("""", ""))
                    JETable = TGPFunctions.Range2DataTable(rng)
                    JETable.AcceptChanges()

                    ' Walks rows from last to first so that RemoveAt does not shift rows that have
                    ' not been checked yet. A row is dropped only when every cell trims to empty,
                    ' because the trimmed cells are joined and compared with "".
                    For x As Integer = JETable.Rows.Count - 1 To 0 Step -1
                        RowDeleteCriteria = ""
                        RowJETable = JETable.Rows(x)
                        For i As Integer = 0 To JETable.Columns.Count - 1
                            RowDeleteCriteria = RowDeleteCriteria & RowJETable.Item(i).ToString.Trim
                        Next
                        If RowDeleteCriteria = "" Then
                            JETable.Rows.RemoveAt(x)
                        End If
                    Next
                    JETable.AcceptChanges()

                    ' Only the first name containing "TGP_JEDet" supplies the detail table. Any
                    ' later matching names are ignored.
                    Exit For
                End If
            Next

            Dim HdrCount As Integer = 1
            Dim JEHdrRng As Excel.Range

            ' Each name containing "TGP_JEHdr_" adds one string column, HdrCol1, HdrCol2 and so
            ' on, in the order Names returns them. Row 0 gets the header's name and row 1 gets its
            ' value. This needs at least two detail rows left after blank rows are removed.
            ' Otherwise Rows(1) throws and the catch below reports it.
            For Each nm As Excel.Name In ActiveWorkSheet.Names

                If nm.Name.Contains("TGP_JEHdr_") Then
                    JETable.Columns.Add("HdrCol" & HdrCount.ToString.Trim, Type.GetType("System.String"))
                    JEHdrRng = ActiveWorkSheet.Range(nm.RefersTo.ToString.Replace("""", ""))

                    ' Only the first cell of a header range is read. An empty header still gets
                    ' its column, but both rows stay blank for it.
                    If JEHdrRng(1).Value IsNot Nothing Then
                        JETable.Rows(0).SetField("HdrCol" & HdrCount.ToString.Trim, nm.Name.ToString.Replace(ActiveWorkSheet.Name.ToString.Trim & "!frmTGP_JEHdr_", ""))
                        JETable.Rows(1).SetField("HdrCol" & HdrCount.ToString.Trim, JEHdrRng(1).Value.ToString)
                    End If

                    ' The counter advances even for empty headers, so column numbers always follow
                    ' the order of the matching names.
                    HdrCount = HdrCount + 1
                End If

            Next


            'Save Journal Entry
            myResults = tgpPaste.JEntryPaste(JETable)

            ' Success is taken to be a reply with a colon after position 0, a carriage return, and
            ' no "Error".
            If myResults.IndexOf(":") > 0 And myResults.IndexOf(Chr(13)) > 0 And Not myResults.Contains("Error") Then
                ' The journal number is the trimmed text between the first colon and the first
                ' carriage return. For example, "Journal Entry: 1234" followed by Chr(13) gives
                ' "1234". If a carriage return comes before the colon, the length goes negative,
                ' Substring throws, and the catch below handles it.
                Dim JENum As String = myResults.Substring(myResults.IndexOf(":") + 1, myResults.IndexOf(Chr(13)) - myResults.IndexOf(":") - 1).Trim

                ' Excel rejects sheet names longer than 31 characters or names already used in the
                ' workbook. In either case the rename throws and none of the header cells below
                ' are updated.
                ActiveWorkSheet.Name = "frmTGP_JE_" & JENum

                For Each nm As Excel.Name In ActiveWorkSheet.Names

                    If nm.Name.Contains("frmTGP_JEHdr_JournalEntryNumber") Then
                        JEHdrRng = ActiveWorkSheet.Range(nm.RefersTo.ToString.Replace("""", ""))
                        JEHdrRng.Value = JENum
                    End If

                    If nm.Name.Contains("frmTGP_JEHdr_UserWhoEntered") Then
                        JEHdrRng = ActiveWorkSheet.Range(nm.RefersTo.ToString.Replace("""", ""))
                        JEHdrRng.Value = TGP_GlobalUserID & " - " & TGP_GlobalUserName
                    End If

                    If nm.Name.Contains("frmTGP_JEHdr_Status") Then
                        JEHdrRng = ActiveWorkSheet.Range(nm.RefersTo.ToString.Replace("""", ""))
                        JEHdrRng.Value = "Saved to GP"
                        JEHdrRng.Style = "Good"
                    End If

                    If nm.Name.Contains("frmTGP_JEHdr_BatchNumber") Then
                        JEHdrRng = ActiveWorkSheet.Range(nm.RefersTo.ToString.Replace("""", ""))
                        JEHdrRng.Value = JEHdrRng.Value.ToString.ToUpper
                    End If

                    If nm.Name.Contains("frmTGP_JEDet") Then
                        JEHdrRng = ActiveWorkSheet.Range(nm.RefersTo.ToString.Replace("""", ""))
                        JEHdrRng.Interior.Color = Drawing.Color.LightGray
                    End If

                Next
            End If

            ' The reply goes to the copy/paste pane when it is open. Otherwise it is shown in a
            ' message box.
            If uTaskPaneCopyPaste IsNot Nothing Then
                If uTaskPaneCopyPaste.Visible Then
                    RefreshCopyPastePane(True)
                    uTaskPaneCopyPaste.txtResults.Text = myResults
                Else
                    MessageBox.Show("Upload message:" & myResults, "TGP+ JE Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("Upload message:" & myResults, "TGP+ JE Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' The sheet is protected after every upload attempt that reaches this line, whether
            ' the reply signalled success or not.
            ActiveWorkSheet.Protect(, True, True, True)

        Catch ex As Exception
            ' The server reply is appended so it is not lost when displaying it fails.
            MessageBox.Show("Error display Journal Entry paste results: " & ex.Message & Chr(13) & Chr(13) & myResults, "TitaniumGP")
        End Try
    End Sub

    ''' <summary>
    ''' Uploads the active purchase order sheet as one table and, on success, renames and marks the
    ''' sheet. Row 0 of the table holds field labels, row 1 the header values, and any further rows
    ''' the extra order lines.
    ''' </summary>
    Public Shared Sub UploadPO()
        Dim sResult As String = ""
        Try
            Dim activeSheet As Microsoft.Office.Interop.Excel.Worksheet
            Dim thisWorkbook As Microsoft.Office.Interop.Excel.Workbook

            activeSheet = Globals.ThisAddIn.Application.ActiveSheet
            thisWorkbook = Globals.ThisAddIn.Application.ActiveWorkbook

            Globals.Factory.GetVstoObject(activeSheet)

            ' The Action column tells the paste routine each row's role: "Action" on the label
            ' row, "UpdateLine" on the data rows.
            Dim headerDT As New Data.DataTable
            headerDT.Columns.Add("Action")
            Dim nextRow As Data.DataRow = headerDT.Rows.Add()
            nextRow.Item("Action") = "Action"
            headerDT.Rows.Add()

            Dim thisName As Microsoft.Office.Interop.Excel.Name
            Dim xCtr As Integer = 1
            Dim PONum As String = ""
            Dim PONumCtr As Integer

            ' Every matching name gets its own HdrColN column, even when its cell is empty. This
            ' keeps the column of the PO number in step with PONumCtr.
            For Each thisName In activeSheet.Names
                If (thisName.Name.Contains("frmTGP_PurchaseOrderWork_PONumber")) Then
                    PONum = If(activeSheet.Range(thisName.Value).Value, "").ToString.Trim()
                    PONumCtr = xCtr
                End If

                ' The status cell shows the last upload's outcome ("Saved to GP"), not a PO status to save, so it is not sent.
                If (thisName.Name.Contains("frmTGP_PurchaseOrderWork_")) And Not thisName.Name.Contains("POStatus") Then
                    headerDT.Columns.Add("HdrCol" & xCtr.ToString.Trim(), System.Type.GetType("System.String"))
                    Dim tempRng As Microsoft.Office.Interop.Excel.Range
                    tempRng = activeSheet.Range(thisName.RefersTo.ToString.Replace("""", ""))

                    If tempRng(1).Value IsNot Nothing Then
                        headerDT.Rows(0).SetField(Of String)("HdrCol" & xCtr.ToString.Trim(), thisName.Name.ToString.Replace(activeSheet.Name.ToString.Trim() & "!" & "frmTGP_PurchaseOrderWork_", ""))
                        ' The PO number column is always labelled "PONumber", whatever prefix its
                        ' name carries.
                        If (thisName.Name.Contains("PONumber")) Then
                            headerDT.Rows(0).SetField(Of String)("HdrCol" & xCtr.ToString.Trim(), "PONumber")
                        End If
                        headerDT.Rows(1).SetField(Of String)("HdrCol" & xCtr.ToString.Trim(), tempRng(1).Value.ToString)
                    End If
                    xCtr = xCtr + 1
                End If
            Next

            Dim curRng As Microsoft.Office.Interop.Excel.Range
            ' Each detail table is read whole: its header row and all 16 line rows.
            curRng = activeSheet.ListObjects("frmTGP_PODet").Range
            Dim DetailDT1 As Data.DataTable = Range2DataTable(curRng)
            curRng = activeSheet.ListObjects("frmTGP_PODet2").Range
            Dim DetailDT2 As Data.DataTable = Range2DataTable(curRng)

            ' The prefixes keep the columns of the two detail blocks apart from each other and
            ' from the HdrColN columns. For example, "Column2" of the first block becomes
            ' "PODET1Column2".
            For Each colCtr As Data.DataColumn In DetailDT1.Columns
                headerDT.Columns.Add("PODET1" & colCtr.ColumnName.ToString)
            Next
            For Each colCtr As Data.DataColumn In DetailDT2.Columns
                headerDT.Columns.Add("PODET2" & colCtr.ColumnName.ToString)
            Next

            ' Detail rows 0 and 1 are merged into the existing label and value rows, and later
            ' rows are appended. The second detail block must have at least as many rows as the
            ' first, or the row index throws.
            For RowCtr As Integer = 0 To DetailDT1.Rows.Count - 1
                ' nextRow is still row 0 here, so its Action is put back to "Action" after pass 0
                ' set it to "UpdateLine".
                If RowCtr = 1 Then
                    nextRow.Item("Action") = "Action"
                End If
                If RowCtr > headerDT.Rows.Count - 1 Then
                    nextRow = headerDT.Rows.Add()
                    ' Appended rows get the PO number copied in, so every line carries it.
                    nextRow.Item("HdrCol" & PONumCtr.ToString.Trim) = PONum
                    nextRow.Item("Action") = "UpdateLine"
                Else
                    nextRow = headerDT.Rows(RowCtr)
                    nextRow.Item("Action") = "UpdateLine"
                End If
                For Each colCtr As Data.DataColumn In headerDT.Columns
                    If DetailDT1.Columns.Contains(colCtr.ColumnName.ToString.Replace("PODET1", "")) Then nextRow.Item(colCtr.ColumnName.ToString) = DetailDT1.Rows(RowCtr).Item(colCtr.ColumnName.ToString.Replace("PODET1", ""))
                    If DetailDT2.Columns.Contains(colCtr.ColumnName.ToString.Replace("PODET2", "")) Then nextRow.Item(colCtr.ColumnName.ToString) = DetailDT2.Rows(RowCtr).Item(colCtr.ColumnName.ToString.Replace("PODET2", ""))
                Next
            Next

            Dim deleteRows() As Data.DataRow
            ' A form line is blank when it has neither a vendor item nor an item (the cells hold "", not Null).
            deleteRows = headerDT.Select("ISNULL(PODet1Column2, '') = '' AND ISNULL(PODet2Column4, '') = ''")
            For Each deleteRow As Data.DataRow In deleteRows
                deleteRow.Delete()
            Next
            ' Delete only marks rows. AcceptChanges removes them before the table is passed on.
            headerDT.AcceptChanges()

            sResult = TGPPaste.POEntryPaste(headerDT)
            ' A null result is replaced so the string checks below cannot fail on Nothing.
            If sResult Is Nothing Then sResult = "No message Supplied"

            ' Success means ": " and a carriage return both appear past the first character and
            ' "Error" does not. The PO number is the text between the first ":" and the first CR.
            ' For example, "PO Number: PO123" & vbCr gives "PO123".
            If (sResult.IndexOf(": ") > 0 And sResult.IndexOf(ControlChars.Cr) > 0 And (Not sResult.Contains("Error"))) Then
                PONum = sResult.Substring(sResult.IndexOf(":") + 1, sResult.IndexOf(ControlChars.Cr) - sResult.IndexOf(":") - 1).Trim

                ' If Excel rejects this name, for example because it is longer than 31 characters,
                ' the upload has already gone through, but the marking below and the pane update
                ' are skipped.
                activeSheet.Name = "frmTGP_PO_" & PONum

                For Each thisName In activeSheet.Names
                    If (thisName.Name.Contains("frmTGP_PurchaseOrderWork_PONumber")) Then
                        Dim tempRng As Microsoft.Office.Interop.Excel.Range
                        tempRng = activeSheet.Range(thisName.RefersTo.ToString.Replace("""", ""))
                        tempRng.Value = PONum
                    End If
                    If (thisName.Name.Contains("frmTGP_PurchaseOrderWork_UserToEnter")) Then
                        Dim tempRng As Microsoft.Office.Interop.Excel.Range
                        tempRng = activeSheet.Range(thisName.RefersTo.ToString.Replace("""", ""))
                        tempRng.Value = TGP_GlobalUserID & " - " & TGP_GlobalUserName
                    End If
                    If (thisName.Name.Contains("frmTGP_PurchaseOrderWork_POStatus")) Then
                        Dim tempRng As Microsoft.Office.Interop.Excel.Range
                        tempRng = activeSheet.Range(thisName.RefersTo.ToString.Replace("""", ""))
                        tempRng.Value = "Saved to GP"
                        tempRng.Style = "Good"
                    End If
                    If (thisName.Name.Contains("frmTGP_PurchaseOrderLine_")) Then
                        Dim tempRng As Microsoft.Office.Interop.Excel.Range
                        tempRng = activeSheet.Range(thisName.RefersTo.ToString.Replace("""", ""))
                        tempRng.Interior.Color = Drawing.Color.LightGray
                    End If
                Next
            End If

            ' The result goes to the pane only when the pane exists and is visible. Otherwise it
            ' is shown in a message box.
            If uTaskPaneCopyPaste Is Nothing Then
                MessageBox.Show("Upload message:" & sResult, "TGP+ PO Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If uTaskPaneCopyPaste.Visible Then
                    RefreshCopyPastePane(True)
                    uTaskPaneCopyPaste.txtResults.Text = sResult
                Else
                    MessageBox.Show("Upload message:" & sResult, "TGP+ PO Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ' sResult is appended so the upload message is not lost when later steps fail.
            MessageBox.Show("Error display Purchase Order paste results: " & ex.Message & vbCr & vbCr & sResult, "TitaniumGP")
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Counts, column by column, the selection's values found and not found in the GP master table of
    ''' the entity: the one chosen, or for "" (All) the one the column's header names. Headers and
    ''' entities are compared without spaces or dashes and upper-cased, as the Verify pane's field help
    ''' says; a first row that names an entity is the header, not a value. Fills TGPVerify_Table
    ''' (ProcesName, Value1 = found, Value2 = not found), TGPVerify_Rows and TGPVerify_Cols.
    ''' </summary>
    Public Shared Sub VerifyRange(ByVal rng As Object, ByVal sEntity As String)
        ' Entity, master table, key field and the header names that choose it.
        Dim aEntities(,) As String = {
            {"Accounts", "GL00105", "ACTNUMST", "ACCOUNTS|ACCOUNT|ACCOUNTNUMBER|ACCOUNTNO|ACTNUMST"},
            {"Items", "IV00101", "ITEMNMBR", "ITEMS|ITEM|ITEMNO|ITEMNMBR|ITEMNUMBER"},
            {"Vendors", "PM00200", "VENDORID", "VENDORS|VENDOR|VENDORID"},
            {"Customers", "RM00101", "CUSTNMBR", "CUSTOMERS|CUSTOMER|CUSTOMERNO|CUSTOMERNUMBER|CUSTNMBR"},
            {"Fixed Assets", "FA00100", "ASSETID", "FIXEDASSETS|FIXEDASSET|ASSETINDEX|ASSET|ASSETID"},
            {"Payment Terms", "SY03300", "PYMTRMID", "PAYMENTTERMS|PAYMENTTERM|PAYTERM|PAYTERMS|PYMTRMID"},
            {"Employees", "UPR00100", "EMPLOYID", "EMPLOYEES|EMPLOYID|EMPLOYEE|EMPLOYEEID"},
            {"Pay Codes", "UPR40600", "PAYRCORD", "PAYCODES|PAYCODE|PAYRCORD"},
            {"Locations", "IV40700", "LOCNCODE", "LOCATIONS|LOCATION|TRXLOCATION|LOCNCODE|LOCATIONCODE|SITE|SITEID"}}
        Dim EntityOf = Function(o As Object) As Integer
                           Dim sName As String = Convert.ToString(o).Replace(" ", "").Replace("-", "").ToUpper
                           For e As Integer = 0 To aEntities.GetUpperBound(0)
                               If sName <> "" AndAlso aEntities(e, 3).Split("|"c).Contains(sName) Then Return e
                           Next
                           Return -1
                       End Function
        Dim dt As New DataTable
        dt.Columns.Add("ProcesName", GetType(String))
        dt.Columns.Add("Value1", GetType(Integer))
        dt.Columns.Add("Value2", GetType(Integer))
        For c As Integer = 1 To rng.Columns.Count
            Dim iHeader As Integer = EntityOf(rng.Cells(1, c).Value)
            Dim iEntity As Integer = If(sEntity <> "", EntityOf(sEntity), iHeader)
            If iEntity < 0 Then Continue For
            Dim iFound As Integer = 0, iNotFound As Integer = 0
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM " & aEntities(iEntity, 1) & " WHERE " & aEntities(iEntity, 2) & " = @Value", sConn)
                cmd.Parameters.Add("@Value", SqlDbType.VarChar)
                For r As Integer = If(iHeader >= 0, 2, 1) To rng.Rows.Count
                    Dim sValue As String = Trim(Convert.ToString(rng.Cells(r, c).Value))
                    If sValue = "" Then Continue For
                    cmd.Parameters("@Value").Value = sValue
                    If CInt(cmd.ExecuteScalar()) > 0 Then iFound += 1 Else iNotFound += 1
                Next
            End Using
            dt.Rows.Add(aEntities(iEntity, 0), iFound, iNotFound)
        Next
        TGPVerify_Table = dt
        TGPVerify_Rows = rng.Rows.Count
        TGPVerify_Cols = rng.Columns.Count
    End Sub

    ''' <summary>The subscription pane, made on the first Purchase click.</summary>
    Private Shared SubscribePane As Microsoft.Office.Tools.CustomTaskPane

    ''' <summary>Opens the subscription pane (TaskPane_Subscribe); its subscribe step creates the subscription customer.</summary>
    Public Shared Sub CreateSubscription()
        If SubscribePane Is Nothing Then
            SubscribePane = Globals.ThisAddIn.CustomTaskPanes.Add(New TaskPane_Subscribe, "ELRITRO+ Subscribe")
            SubscribePane.DockPosition = Microsoft.Office.Core.MsoCTPDockPosition.msoCTPDockPositionRight
            SubscribePane.Width = 350
        End If
        SubscribePane.Visible = True
    End Sub

    ''' <summary>True when the subscription service answers.</summary>
    Public Shared Function CheckForInternetConnection() As Boolean
        Try
            Using client As New Net.WebClient
                Using client.OpenRead("https://subscription.lanvitix.com/subscriptions.asmx")
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Saves a config code's value in the add-in's config table, for every user ("") or for one user.</summary>
    Public Shared Sub elritroSaveConfig(ByVal sCode As String, ByVal sSection As String, ByVal sUser As String, ByVal sValue As String, ByVal bShowMessage As Boolean)
        Try
            Using cmd As New SqlCommand("DELETE FROM TGPadvSystemConfig WHERE CODE = @Code AND USERID = @UserID " &
                "INSERT INTO TGPadvSystemConfig (CODE, USERID, VALUE) VALUES (@Code, @UserID, @Value)", sConnSysDB)
                cmd.Parameters.AddWithValue("@Code", sCode)
                cmd.Parameters.AddWithValue("@UserID", sUser)
                cmd.Parameters.AddWithValue("@Value", sValue)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            AdvLogging("Error", "elritroSaveConfig", sCode, ex.Message)
            If bShowMessage Then MessageBox.Show("Error saving " & sSection & " " & sCode & ": " & ex.Message, "ELRITRO+ Config", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Registers the user with the registration service; its answer, or "" when it gives none.</summary>
    Public Shared Function RegisterAtLanviTix(ByVal sUserName As String, ByVal sCompany As String, ByVal sEmail As String, ByVal sInstruction As String) As String
        Try
            Return New ELRITROService().Upload("1121", sUserName, "", sEmail, TGP_GlobalSiteName, sInstruction, sCompany, "", "", TGP_GlobalCompanyCity, TGP_GlobalCompanyState, "", "", "")
        Catch ex As Exception
            AdvLogging("Error", "RegisterAtLanviTix", "", ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>The XML instruction sent to the registration service: the operation, the user and site, and the value.</summary>
    Public Shared Function xmlELRITROInstruction(ByVal sOperation As String, ByVal sEmail As String, ByVal sValue As String) As String
        Dim docData As String = "<ELRITROInstruction>"
        docData = docData & "<Operation>" & sOperation & "</Operation>"
        docData = docData & "<UserID>" & TGP_GlobalUserID & "</UserID>"
        docData = docData & "<SiteName>" & TGP_GlobalSiteName & "</SiteName>"
        docData = docData & "<eMail>" & sEmail & "</eMail>"
        docData = docData & "<Value>" & sValue & "</Value>"
        docData = docData & "<Version>" & TGP_GlobalTGPVersion & "</Version>"
        Return docData & "</ELRITROInstruction>"
    End Function

    ''' <summary>The data encrypted with the instruction key (TripleDES, UTF-16 text), in Base64.</summary>
    Public Shared Function EncDataELRITROInstruction(ByVal sData As String) As String
        Dim mStream As New IO.MemoryStream
        Try
            Dim inData() As Byte = Text.Encoding.Unicode.GetBytes(sData)
            Dim cStream As New Security.Cryptography.CryptoStream(mStream, TripleDesTGPInstruction.CreateEncryptor(), Security.Cryptography.CryptoStreamMode.Write)
            cStream.Write(inData, 0, inData.Length)
            cStream.FlushFinalBlock()
        Catch ex As Exception
            AdvLogging("Error", "EncDataELRITROInstruction", "", ex.Message)
        End Try
        Return Convert.ToBase64String(mStream.ToArray)
    End Function

End Class
