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

    Public Shared Sub ShowTGPWorksheetProperties()
        Throw New NotImplementedException("[smarter]")
    End Sub

    Public Shared Sub RefreshSmartlist(ByVal bFromWhereOrder As Boolean)
        Throw New NotImplementedException("[smarter]")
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
