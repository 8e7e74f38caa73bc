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
    ''' sessions. Before the add-in's tables are set up there is no session to find.
    ''' </summary>
    Public Shared Function ActivityTable(ByVal sAction As String, ByVal bShowMessage As Boolean) As Boolean
        Try
            If Not TableExists(sConnSysDB, "_SYS_Activity") Then Return sAction <> "Check"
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
            Dim flags As New List(Of String)
            IsSysAdmin = {"SA", "DYNSA"}.Contains(TGP_GlobalUserID.ToUpper)
            If TableExists(sConnSysDB, "TGPadvSecurity") Then
                Using cmd As New SqlCommand("SELECT RTRIM(SECURITYID) FROM TGPadvSecurity WHERE USERID = @UserID", sConnSysDB)
                    cmd.Parameters.AddWithValue("@UserID", TGP_GlobalUserID)
                    Using rdr As SqlDataReader = cmd.ExecuteReader()
                        While rdr.Read()
                            flags.Add(rdr(0).ToString.ToUpper)
                        End While
                    End Using
                End Using
            End If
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
    ''' use and kept in its TitaniumGP field; sGPForm is the ScrollRecords pane's GP form.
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
                    Case "TGPTASKPANE_RECONCILIATION" : uTaskPaneReconciliation = New TaskPane_Reconciliation : uc = uTaskPaneReconciliation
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
        Catch ex As Exception
            MessageBox.Show("Error opening the task pane " & sPaneKey & ": " & ex.Message, "ELRITRO+ SetupTaskPanes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A sheet name made of the module, name and suffix given, without the characters Excel refuses,
    ''' short enough for Excel, and made unique in the active workbook with " (2)", " (3)" ….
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
            sSheetName = sBase & " (" & i.ToString & ")"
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

    Public Shared Function Range2DataTable(ByVal rng As Object) As DataTable
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Function GetRangeScreenshot() As Image
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Sub HighlightRange(ByVal bHighlight As Boolean)
        Throw New NotImplementedException("[paste]")
    End Sub

    Public Shared Sub BorderforRange(ByVal bBorder As Boolean)
        Throw New NotImplementedException("[paste]")
    End Sub

    Public Shared Function LoadRangeProperties(ByVal oProperties As PasteProperties, ByVal rng As Object, ByVal sEntity As String) As Object
        Throw New NotImplementedException("[paste]")
    End Function

    Public Shared Sub RefreshCopyPastePane(ByVal bVisible As Boolean)
        Throw New NotImplementedException("[paste]")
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
            Dim sFilter As String = GetValue(If(sType = "SLD", GetFromGP_WhereSLD(nRowID), If(sType = "SLB", GetFromGP_WhereSLB(nRowID), GetFromGP_WhereGP(nRowID))))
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
            AddModCustomProperties("TGPSL_Filter", sFilter)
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

    Public Shared Sub CreateTGPListsWorksheet(ByVal sModule As String)
        Throw New NotImplementedException("[forms]")
    End Sub

    Public Shared Sub UploadJE()
        Throw New NotImplementedException("[forms]")
    End Sub

    Public Shared Sub UploadPO()
        Throw New NotImplementedException("[forms]")
    End Sub

    Public Shared Sub VerifyRange(ByVal rng As Object, ByVal sEntity As String)
        Throw New NotImplementedException("[verify]")
    End Sub

    Public Shared Sub CreateSubscription()
        Throw New NotImplementedException("[web]")
    End Sub

    Public Shared Function CheckForInternetConnection() As Boolean
        Throw New NotImplementedException("[web]")
    End Function

    Public Shared Sub elritroSaveConfig(ByVal sCode As String, ByVal sSection As String, ByVal sUser As String, ByVal sValue As String, ByVal bShowMessage As Boolean)
        Throw New NotImplementedException("[web]")
    End Sub

    Public Shared Function RegisterAtLanviTix(ByVal sUserName As String, ByVal sCompany As String, ByVal sEmail As String, ByVal sInstruction As String) As String
        Throw New NotImplementedException("[web]")
    End Function

    Public Shared Function xmlELRITROInstruction(ByVal sOperation As String, ByVal sEmail As String, ByVal sValue As String) As String
        Throw New NotImplementedException("[web]")
    End Function

    Public Shared Function EncDataELRITROInstruction(ByVal sData As String) As String
        Throw New NotImplementedException("[web]")
    End Function

End Class
