Imports Microsoft.Win32
Imports System.Reflection
Imports System.Data.SqlClient

''' <summary>
''' Two-step login dialog. Panel1 collects the ODBC DSN, the bitness, the user and the password, and
''' checks them by opening the system-database connection. The form then slides to Panel2, which
''' lists the companies this login can reach. Choosing a company reconnects to that company and
''' closes the form with DialogResult.OK. State is shared with the rest of the program only through
''' global variables and VB registry settings.
''' </summary>
Public Class frmLogin
#Region "API Functions"
    Private Declare Function SetFocus Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function SQLDataSources Lib "odbc32.dll" (ByVal hEnv As Long, ByVal fDirection As Integer, ByVal szDSN As String, ByVal cbDSNMax As Integer, ByVal pcbDSN As Integer, ByVal szDescription As String, ByVal cbDescriptionMax As Integer, ByVal pcbDescription As Integer) As Long
    Private Declare Function SQLAllocHandle Lib "odbc32.dll" (ByVal HandleType As Integer, ByVal InputHandle As Long, ByVal OutputHandlePtr As Long) As Long
    Private Declare Function SQLSetEnvAttr Lib "odbc32.dll" (ByVal EnvironmentHandle As Long, ByVal dwAttribute As Long, ByVal ValuePtr As Long, ByVal StringLen As Long) As Long
    Private Declare Function SQLFreeHandle Lib "odbc32.dll" (ByVal HandleType As Integer, ByVal Handle As Long) As Long
#End Region

#Region "Declarations"
    ''' <summary>
    ''' When set to True before the form loads, Load skips the credential panel and goes straight to
    ''' the company list, using the connection that is already open.
    ''' </summary>
    Public CompanyChange As Boolean = False
    ''' <summary>
    ''' Guards the height adjustment in frmLogin_Paint so it runs on the first paint only.
    ''' </summary>
    Private bExpanded As Boolean = False
    ''' <summary>
    ''' Constants for the odbc32 functions declared above; the values and types match those
    ''' declarations.
    ''' </summary>
    Private Const SQL_MAX_DSN_LENGTH As Long = 32
    Private Const SQL_MAX_DESC_LENGTH As Long = 128
    Private Const SQL_SUCCESS As Long = 0
    Private Const SQL_FETCH_NEXT As Long = 1
    Private Const SQL_NULL_HANDLE As Long = 0&
    Private Const SQL_HANDLE_ENV As Long = 1
    Private Const SQL_ATTR_ODBC_VERSION As Long = 200
    Private Const SQL_OV_ODBC3 As Long = 3
    Private Const SQL_IS_INTEGER As Long = (-6)

   ' Custom constants
    Dim aCompanies(500) As String
#End Region

#Region "Regular Functions"
    ''' <summary>
    ''' Handles the cancel buttons on both panels. DialogResult is set before Close so the caller of
    ''' ShowDialog can tell that the user cancelled.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel2.Click, btnCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        GetConnectionInfoForSQL()
    End Sub
    ''' <summary>
    ''' Checks the step-1 inputs in this order: server, bitness, user, password. The first failure
    ''' writes a red message to the status strip and returns before any connection is touched. Only
    ''' when every check passes does it close an open sConn, reset the version text and panes, clear
    ''' Activated and verify the credentials.
    ''' </summary>
    Private Sub GetConnectionInfoForSQL()
        Try
            tsErrorLogin.Text = ""
            ' The Nothing test must come first, because the late-bound trim on the next check
            ' would throw on a missing item. That exception would land in the Catch and show as a
            ' message box instead of a status message.
            If Me.cmbServer.SelectedItem Is Nothing Then
                tsErrorLogin.Text = "Select a server to connect"
                tsErrorLogin.ForeColor = Color.Red
                Exit Sub
            End If
            If Me.cmbServer.SelectedItem.trim = "" Then
                tsErrorLogin.Text = "Select a server to connect"
                tsErrorLogin.ForeColor = Color.Red
                Exit Sub
            End If

            ' The bitness combo can be hidden by clicking LblServer, so it is shown again when it
            ' holds no choice.
            If Me.cmbGPVersion.SelectedItem Is Nothing Then
                tsErrorLogin.Text = "Select a GP Version to connect"
                tsErrorLogin.ForeColor = Color.Red
                Me.cmbGPVersion.Visible = True
                Me.LblGPConnNetVer.Visible = True
                Exit Sub
            End If

            If Me.cmbGPVersion.SelectedItem.ToString.Trim = "" Then 'Just means the user deleted the value inside
                tsErrorLogin.Text = "Select a GP Version to connect"
                tsErrorLogin.ForeColor = Color.Red
                Me.cmbGPVersion.Visible = True
                Me.LblGPConnNetVer.Visible = True
                Exit Sub
            End If


            If txtUserName.Text.Trim = "" Then
                tsErrorLogin.Text = "Enter a user ID to connect"
                tsErrorLogin.ForeColor = Color.Red
                txtUserName.Select()
                Exit Sub
            End If
            ' A whitespace-only password counts as blank. The trimmed text is what
            ' ConnectToSQLtoVerifyCredentials stores as the global password.
            If txtPassword.Text.Trim = "" Then
                tsErrorLogin.Text = "Enter a password to connect (blank password not allowed)"
                tsErrorLogin.ForeColor = Color.Red
                txtPassword.Select()
                Exit Sub
            End If
            '-----------------------------------------------------
            If sConn.State = ConnectionState.Open Then
                'Close the open connection before connecting again
                sConn.Close()
            End If

            tsVersion.Text = "ELRITRO+ Version: " & Assembly.GetExecutingAssembly().GetName().Version.ToString & " " & TGP_GlobalSiteName
            CloseAllPanes()
            DisableMibeLorSecurity()

            ' Cleared before each new attempt. CmbCompany_KeyDown reads this flag later to decide
            ' whether to close the form.
            TitaniumGP.Activated = False
            '-------------------------Connect-----------------------
            Call ConnectToSQLtoVerifyCredentials()
        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message, "ELRITRO+ GetConnectionInfoForSQL", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the DSN, server, user, password and system database into the globals, then opens the
    ''' system connection with SConnOpen(True). The connection's Open state is the only test of the
    ''' credentials. On success it works out the real system database name and resolves a duplicate
    ''' session. It then saves the settings, reopens the connection and loads the company list.
    ''' </summary>
    Private Sub ConnectToSQLtoVerifyCredentials()
        Try
            ' Keeps the DSN chosen at entry, so the globals can be reset to it later in this
            ' method.
            Dim sSelectedDSN As String

            '-- Obtain the current string in sDSN so I can restore it after checking the ELRITRO System Database if it happens the ODBC is wrong
            sSelectedDSN = Me.cmbServer.SelectedItem.ToString

            '-- V5.0.4  Find the Server and DATABASE NAME
            Call GetServerfromODBC(TGP_GlobalSQLDataSourceName)
            TGP_GlobalSQLDataSourceName = Me.cmbServer.SelectedItem.ToString()
            ' The server comes from the DSN's "Server" registry value. It is the DSN name itself
            ' when the key has no such value, and "" when no key exists.
            TGP_GlobalSQLServer = GetServerfromODBC(TGP_GlobalSQLDataSourceName)
            TGP_GlobalUserID = txtUserName.Text.Trim
            TGP_GlobalSQLPassword = txtPassword.Text.Trim
            ' Uses the DSN's "Database" value, or "DYNAMICS" when the value or the key is missing.
            ' The batch below refines this name.
            TGPSystemDatabase = GetDatabasefromODBC(Me.cmbServer.SelectedItem.ToString()).Trim

            tsErrorLogin.Text = ""
            tsErrorLogin.ForeColor = Color.Green
            '------------- Opens initial connection to GP System --------------
            Call SConnOpen(True)
            ' This is assigned after the first SConnOpen call and before the second one, further
            ' down.
            TGPOpenSqlTimeOut = 15
            ' A closed connection here means the credentials or the DSN failed, and the Else
            ' branch reports sConnErrorStatus.
            If (sConnSysDB.State = ConnectionState.Open) Then
                Dim cmdSysDB As New SqlCommand
                cmdSysDB.Connection = sConnSysDB
                cmdSysDB.CommandType = CommandType.Text
                Dim sCommand As String
                ' The batch picks the system database name in priority order. First it uses DBNAME
                ' from SY00100 if that table exists in the current database. Next it uses the
                ' @SystemDatabase parameter if a database of that name exists, and last a database
                ' literally named DYNAMICS. QUOTENAME with a single quote turns the name into a
                ' string literal, so a name like SYS gives SELECT 'SYS'.
                sCommand = "DECLARE @DynamicsDB varchar(100)
	                        , @sSQL varchar(1000)
                        IF EXISTS(SELECT 1 FROM sysobjects WHERE name = 'SY00100')
	                        SELECT @sSQL = 'SELECT RTRIM(DBNAME) FROM SY00100'
                        ELSE
	                        IF EXISTS (SELECT 1 FROM sys.databases WHERE name = @SystemDatabase)
		                        SELECT @sSQL = 'SELECT ' + QUOTENAME(@SystemDatabase, '''') + ' '
	                        ELSE
	                        IF EXISTS (SELECT 1 FROM sys.databases WHERE name = 'DYNAMICS')
		                        SELECT @sSQL = 'SELECT ''DYNAMICS'' '

                        EXEC sp_sqlexec @sSQL  "

                cmdSysDB.CommandText = sCommand
                ' The If operator passes "" when the global is Nothing, so the parameter always
                ' carries a string value.
                cmdSysDB.Parameters.AddWithValue("@SystemDatabase", If(TitaniumGP.TGPSystemDatabase, ""))
                Dim readerSysDB As SqlDataReader = cmdSysDB.ExecuteReader
                cmbCompany.Items.Clear()

                ' Only the first row is read. If no row comes back, the value taken from the DSN
                ' is kept.
                If readerSysDB.Read Then
                    TGPSystemDatabase = readerSysDB.Item(0).ToString.Trim
                End If
                ' The reader is closed before ActivityTable and the later queries run. An open
                ' SqlDataReader blocks other commands on the same connection unless multiple
                ' active result sets are enabled.
                readerSysDB.Close()
                readerSysDB = Nothing
                cmdSysDB = Nothing

                ' If the user already has a row in the activity table, they must agree to remove
                ' the other session to go on. Declining, or a failed delete, leaves the form on
                ' step 1 with the connection still open.
                If ActivityTable("Check", True) Then 'See if the username is already in the ActivityTable
                    'User is indeed in the table, therefore already running.............
                    If AdvMessage("User '" & TGP_GlobalUserID & "' already logged in, do you want to close the other session?", "Duplicate Session", ELRITROMsgDefaultButton.Button1, ELRITROMsgIcon.Critical, "", Color.Red, "Normal") = DialogResult.OK Then
                        If Not ActivityTable("Delete", True) Then '  Delete any other user in the ActivityTable
                            '  We could not delete the user from the activity table, exit out
                            Exit Sub
                        End If
                    Else 'User does not want to close their other session
                        Exit Sub
                    End If
                End If

                Label5.Text = "Select Company"

                '-- datasource=SQLSERVER;Initial Catalog=database;user id=loginUser;password=loginPassword;
                SaveSetting("ELRITRO+", "Connection Settings", "Server", TGP_GlobalSQLServer)
                ' The DSN, bitness and system database are saved on every successful check, and
                ' FrmLogin_Load reads the DSN and bitness back on the next start.
                SaveSetting("ELRITRO+", "Connection Settings", "DSN", Me.cmbServer.SelectedItem.ToString)
                SaveSetting("ELRITRO+", "Connection Settings", "GPConnNetVer", Me.cmbGPVersion.SelectedItem.ToString)
                SaveSetting("ELRITRO+", "Connection Settings", "SystemDatabase", TGPSystemDatabase.ToString)
                ' When remember is checked, the user ID is stored as typed. The password is
                ' encrypted with DPAPI for the current Windows user and stored as Base64. When it
                ' is unchecked, both settings are overwritten with "". Load reads back only
                ' UserID.
                If chkRememberUIDandPWD.Checked = True Then
                    SaveSetting("ELRITRO+", "Connection Settings", "UserID", txtUserName.Text)
                    SaveSetting("ELRITRO+", "Connection Settings", "Password", Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.Unicode.GetBytes(txtPassword.Text), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)))
                Else
                    SaveSetting("ELRITRO+", "Connection Settings", "UserID", "")
                    SaveSetting("ELRITRO+", "Connection Settings", "Password", "")
                End If

                '------SET the GLOBAL TGPSQLServer variable here-----------------
                '--Pass the ODBC name, we can also use it to determine the server name from the Registry--
                TGP_GlobalSQLDataSourceName = sSelectedDSN
                ' Resets the globals from the DSN captured at entry before the company query runs.
                TGP_GlobalSQLServer = GetServerfromODBC(TGP_GlobalSQLDataSourceName)
                '-- This traps situations where an ODBC connection has failed.. and the information is missing as a result
                If TGP_GlobalSQLServer.Trim = "" Then
                    ' An empty server comes from a DSN with no registry key, or from a registry
                    ' error. The messages are shown, but execution continues into the reconnect
                    ' and company load below.
                    Label5.Text = "SQL Server empty from ODBC"
                    tsErrorLogin.Text = "  Cannot connect, please ODBC Connection (ODBC-32 System DSN's)"
                    tsErrorLogin.ForeColor = Color.Red
                    AdvMessage(sConnErrorStatus, "Error", ELRITROMsgDefaultButton.Button1, ELRITROMsgIcon.OK, "", Color.Red, "Normal")
                End If

                ' Reopens the system connection and fills the company list. Step 2 is shown only
                ' when the list loads without an exception. Its server and user fields echo what
                ' was used on step 1.
                Call SConnOpen(True)
                If GetCompaniesForLogin() Then
                    ChangePanel("Step2")
                    txtServer.Text = cmbServer.SelectedItem.ToString
                    txtUserID2.Text = txtUserName.Text
                End If

                '---------------------------------------------------------------------
            Else
                ' The connection did not open, so the form stays on step 1 and shows the
                ' connection error text.
                Label5.Text = "Enter Dynamics GP Credentials"
                tsErrorLogin.Text = "  Cannot connect, please verify your credentials"
                tsErrorLogin.ForeColor = Color.Red
                AdvMessage(sConnErrorStatus, "Error", ELRITROMsgDefaultButton.Button1, ELRITROMsgIcon.OK, "", Color.Red, "Normal")
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message, "ELRITRO+ ConnectToSQLtoVerifyCredentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the DSN under HKLM ODBC.INI, trying the WOW6432Node (32-bit) path first and then
    ''' the native path. It returns the "Server" value when present, the DSN name when the key
    ''' exists without it, and "" when no key is found or an exception occurs. For example, a DSN
    ''' "Acct" whose key holds Server "SQL01\A" returns "SQL01\A".
    ''' </summary>
    Private Function GetServerfromODBC(sODBC As String) As String
        Dim sRegKey As String = GetSetting("ELRITRO+", "Connection Settings", "RegKey", "")
        Dim sRegServer As String = ""

        Try
            sRegKey = ""
            '--First pass try looking into the 32-bit view (WOW6432Node)
            Dim rkBase As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\WOW6432Node\ODBC\ODBC.INI\" & sODBC)
            If rkBase Is Nothing Then
                '--Second pass try looking into the native view
                rkBase = Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBC.INI\" & sODBC)
            End If
            GetServerfromODBC = ""
            If Not rkBase Is Nothing Then
                Dim sValue As String
                Dim arrValue As String()
                Dim valueCount As Integer
                Dim i As Integer

                arrValue = rkBase.GetValueNames
                valueCount = rkBase.ValueCount

                ' GetValue returns Object, and this assignment converts it to String through late
                ' binding.
                sRegServer = rkBase.GetValue("Server")
                If Not sRegServer Is Nothing Then
                    GetServerfromODBC = sRegServer
                Else
                    GetServerfromODBC = sODBC
                End If
                rkBase.Close()
            End If
        Catch ex As Exception
            GetServerfromODBC = ""
            MessageBox.Show("Error getting DSN Entries in Registry: " & sRegKey, "ELRITRO+ GetServerfromODBC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same two-path lookup as GetServerfromODBC but reads "Database". Unlike the server
    ''' lookup, a missing key or value falls back to "DYNAMICS"; "" is returned only when an
    ''' exception is caught.
    ''' </summary>
    Private Function GetDatabasefromODBC(sODBC As String) As String
        Dim sRegKey As String = GetSetting("ELRITRO+", "Connection Settings", "RegKey", "")
        Dim sRegDatabase As String = ""

        Try
            sRegKey = ""
            Dim rkBase As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\WOW6432Node\ODBC\ODBC.INI\" & sODBC)
            If rkBase Is Nothing Then
                rkBase = Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBC.INI\" & sODBC)
            End If

            GetDatabasefromODBC = ""
            If Not rkBase Is Nothing Then
                Dim sValue As String
                Dim arrValue As String()
                Dim valueCount As Integer
                Dim i As Integer

                arrValue = rkBase.GetValueNames
                valueCount = rkBase.ValueCount
                sRegDatabase = rkBase.GetValue("Database")
                If Not sRegDatabase Is Nothing Then
                    GetDatabasefromODBC = sRegDatabase
                Else
                    GetDatabasefromODBC = "DYNAMICS"
                End If
                rkBase.Close()
            Else
                GetDatabasefromODBC = "DYNAMICS"
            End If
        Catch ex As Exception
            GetDatabasefromODBC = ""
            MessageBox.Show("Error getting DSN Entries in Registry: " & sRegKey, "ELRITRO+ GetDatabasefromODBC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Wraps a name in brackets and doubles any closing bracket, so ab]c becomes [ab]]c]. Nothing
    ''' or "" gives "". A query built as "..SY01500" then resolves against the connection's current
    ''' database.
    ''' </summary>
    Private Function QuoteSqlName(sName As String) As String
        If sName Is Nothing OrElse sName = "" Then
            Return ""
        End If
        Return "[" & sName.Replace("]", "]]") & "]"
    End Function
    ''' <summary>
    ''' Makes sure sConnSysDB is open; if it is not, it clears the activity row, closes both
    ''' connections and calls SConnOpen(False). It then queries the companies and fills cmbCompany
    ''' with the names. In parallel, aCompanies stores each company's database name at the same
    ''' index that Items.Add returned. It returns True even when no company comes back.
    ''' </summary>
    Private Function GetCompaniesForLogin() As Boolean
        Dim cmd As New SqlCommand
        Dim dt As DataTable
        Dim sSQL, DatabaseConn As String
        Dim nIndex As Integer = 0

        Try
            If Not sConnSysDB.State = ConnectionState.Open Then
                ActivityTable("Delete", True)
                sConn.Close()
                sConnSysDB.Close()
                Call SConnOpen(False)
            End If
            cmd.Connection = sConnSysDB
            cmd.CommandType = CommandType.Text

            ' OverrideGPConn is set by clicking Label5 and lists every row in SY01500 with no
            ' access filter. The normal query impersonates the typed login with EXECUTE AS LOGIN.
            ' HAS_DBACCESS then keeps only the company databases that login can open, and REVERT
            ' ends the impersonation within the same batch.
            If OverrideGPConn = True Then
                sSQL = "select INTERID name, CMPNYNAM ,  ENCRYPTBYPASSPHRASE('LanviTix','LanviTix') from " & QuoteSqlName(TGPSystemDatabase) & "..SY01500 "
            Else
                sSQL = " EXECUTE AS LOGIN = @LoginName SELECT D.[name] name, CMPNYNAM CMPNYNAM , " &
                       " ENCRYPTBYPASSPHRASE('LanviTix','LanviTix') encrpt FROM master.sys.databases D" &
                       "	JOIN " & QuoteSqlName(TitaniumGP.TGPSystemDatabase) & "..SY01500 C ON D.[name] = C.INTERID " &
                       "	WHERE HAS_DBACCESS(D.[name]) = 1 ORDER BY CMPNYNAM REVERT "
            End If
            cmd = New SqlCommand(sSQL, sConnSysDB)
            ' Only the impersonating query references @LoginName. In the override branch the
            ' parameter is sent but not used.
            cmd.Parameters.AddWithValue("@LoginName", txtUserName.Text.Trim)
            Dim da As New SqlDataAdapter(cmd)
            dt = New DataTable()
            da.Fill(dt)
            da.Dispose()

            cmbCompany.Items.Clear()
            For Each row In dt.Rows
                ' Items.Add returns the new item's index, and column 0 (the database name) is
                ' stored at that index. SetConnectionToCompany relies on this to map SelectedIndex
                ' back to a database.
                nIndex = (cmbCompany.Items.Add(row(1).ToString.Trim))
                aCompanies(nIndex) = row(0).ToString
            Next
            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show("Error getting companies for user: " & txtUserName.Text.Trim & vbCrLf & "System Database:  " & TGPSystemDatabase & vbCrLf & "Error: " & ex.Message, "ELRITRO+ GetCompaniesForLogin", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' "Step2" hides Panel1, shows Panel2 and preselects the remembered company; any other value
    ''' returns to step 1. Each loop moves a panel in 10-pixel steps with no delay. With a form
    ''' width of 525, the hidden panel moves from x=125 to 525 and the active one from 525 back to
    ''' 125, each in 41 moves.
    ''' </summary>
    Private Sub ChangePanel(sPanel As String)
        Dim lY As Integer
        Dim pHide As Panel
        Dim pActive As Panel
        Dim sSelectedCompany As String = ""

        Try
            If sPanel = "Step2" Then
                pHide = Panel1
                pActive = Panel2
                cmbCompany.Select()
                ' The remembered name is matched against the trimmed display text, and the first
                ' match is selected.
                If GetSetting("ELRITRO+", "Connection Settings", "RememberCompany", "") = "TRUE" Then
                    chkRememberCompany.Checked = True
                    sSelectedCompany = GetSetting("ELRITRO+", "Connection Settings", "SelectedCompany", "").ToString.Trim
                    For Each row In cmbCompany.Items
                        If row.ToString.Trim = sSelectedCompany Then
                            cmbCompany.SelectedItem = row
                            Exit For 'Right, keep resources down, exit the loop now we found the company
                        End If
                    Next
                End If
            Else
                Label5.Text = "Enter Dynamics GP Credentials"
                pHide = Panel2
                pActive = Panel1
            End If

            For lY = 125 To Me.Width Step 10
                pHide.Location = New Point(lY, pHide.Location.Y)
            Next
            For lY = Me.Width To 125 Step -10
                pActive.Location = New Point(lY, pActive.Location.Y)
            Next
        Catch ex As Exception
            MessageBox.Show("Error : " & ex.Message, "ELRITRO+ ChangePanel", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Marks the dialog as in progress, restores the saved bitness, parks Panel2 off-screen to the
    ''' right and sets a minimum height. In company-change mode it loads the companies and slides to
    ''' step 2 at once. Otherwise it fills in the saved user and DSN and focuses the first empty
    ''' field.
    ''' </summary>
    Private Sub FrmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            InDialogProcess = True
            Call GetAssemblyByName()
            AutoScaleDimensions = New SizeF(6.0!, 13.0!)
            AutoScaleMode = AutoScaleMode.Font
            Dim ComboBoxWidthInPixels As Integer
            Dim sGPVersion As String = GetSetting("ELRITRO+", "Connection Settings", "GPConnNetVer", "")
            If sGPVersion Is Nothing Then
                sGPVersion = ""
            End If
            sGPVersion = sGPVersion.Trim
            ' With no saved value, the combo follows the current UseX64. A saved "x64" selects
            ' x64, and any other saved text selects x32 and clears UseX64.
            If sGPVersion = "" Then
                If UseX64 Then
                    cmbGPVersion.SelectedItem = "x64"
                Else
                    cmbGPVersion.SelectedItem = "x32"
                End If
            Else
                If sGPVersion = "x64" Then
                    cmbGPVersion.SelectedItem = "x64"
                    UseX64 = True
                Else
                    cmbGPVersion.SelectedItem = "x32"
                    UseX64 = False
                End If
            End If
            If sGPVersion <> "x32" And sGPVersion <> "x64" Then
                sGPVersion = ":non"
            End If
            sGPVersion = sGPVersion.Trim

            ComboBoxWidthInPixels = 30

            ' UseX64 is finally taken from the combo's selection, so the combo's items decide it.
            If cmbGPVersion.SelectedItem = "x64" Then
                UseX64 = True
            Else
                UseX64 = False
            End If
            ' GetRegisteredUser runs first because the version text below formats
            ' TGP_GlobalUserDate as a two-digit day, short month name and two-digit year.
            Call GetRegisteredUser()
            tsVersion.Text = "ELRITRO+: " & Assembly.GetExecutingAssembly().GetName().Version.ToString & "  -  " & TGP_GlobalUserDate.ToString("dd MMM yy")

            Panel1.Location = New Point(125, Panel1.Location.Y)
            ' Panel2 waits 50 pixels past the right edge until ChangePanel slides it in.
            Panel2.Location = New Point(Me.Width + 50, Panel2.Location.Y)
            cmbAuthentication.SelectedIndex = 0

            ' The form must be at least 108 pixels taller than Panel1's bottom edge.
            If Me.Height < (Panel1.Height + Panel1.Top + 108) Then
                Me.Height = Panel1.Height + Panel1.Top + 108
            End If
            If CompanyChange = True Then
                GetCompaniesForLogin()
                ChangePanel("Step2")
            Else
                '------------------------------
                txtUserName.Text = GetSetting("ELRITRO+", "Connection Settings", "UserID", "")
                Dim sDSN As String = GetSetting("ELRITRO+", "Connection Settings", "DSN", "")
                Dim nIndex As Integer

                ' The saved DSN is added when missing, so it can be selected before the drop-down
                ' lists the registry. If no DSN was saved, "" is added and selected, the trim test
                ' below fails and focus goes to cmbServer.
                If cmbServer.Items.IndexOf(sDSN) = -1 Then
                    nIndex = cmbServer.Items.Add(sDSN)
                    cmbServer.SelectedIndex = nIndex
                Else
                    cmbServer.SelectedItem = sDSN
                End If

                ' Focus goes to the first empty field among server, user and password. Load never
                ' fills the password, so with a saved server and user, focus lands on the password
                ' box.
                If cmbServer.SelectedItem.ToString.Trim <> "" Then
                    If txtUserName.Text.Trim <> "" Then
                        If txtPassword.Text.Trim <> "" Then
                            btnOk.Select()
                        Else
                            txtPassword.Select()
                        End If
                    Else
                        txtUserName.Select()
                    End If
                Else
                    cmbServer.Select()
                End If
            End If
        Catch ex As Exception
            ' After a load error the bitness combo is shown so the user can still choose it.
            cmbGPVersion.Visible = True
            MessageBox.Show("Error : " & ex.Message, "ELRITRO+ Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Takes the last frame of the exception's stack trace, the one farthest from the throw point,
    ''' and returns its source line. GetFileLineNumber returns 0 when no debug symbols are
    ''' available.
    ''' </summary>
    Public Function PrintCurrentLine(ByVal ex As Exception) As Integer
        Dim st As New StackTrace(ex, True)
        Dim sf As StackFrame = st.GetFrame(st.FrameCount - 1)
        Return sf.GetFileLineNumber
    End Function
    ''' <summary>
    ''' Rebuilds the server list each time the drop-down opens. It scans the native "ODBC Data
    ''' Sources" key and then the WOW6432Node one, adding each DSN whose driver text contains "SQL
    ''' Server". A DSN registered in both views is listed twice. When either key is missing, the
    ''' combo becomes editable so a name can be typed. The saved DSN is then reselected if it is
    ''' listed.
    ''' </summary>
    Private Sub OnGetODBCConnectionNames(sender As Object, e As EventArgs) Handles cmbServer.DropDown
        Dim sRegKey As String = GetSetting("ELRITRO+", "Connection Settings", "RegKey", "")
        Dim sCurrentDSN As String

        Try
            cmbServer.Items.Clear()

            sRegKey = "SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources"
            Dim rkBase As RegistryKey = Registry.LocalMachine.OpenSubKey(sRegKey)
            If Not rkBase Is Nothing Then
                Dim sValue As String
                Dim arrValue As String()
                Dim valueCount As Integer
                Dim i As Integer

                arrValue = rkBase.GetValueNames
                valueCount = rkBase.ValueCount

                For i = 0 To valueCount - 1
                    ' Each value under this key is the driver name, and its value name is the DSN.
                    If rkBase.GetValue(arrValue(i)).ToString.Contains("SQL Server") Then
                        cmbServer.Items.Add(arrValue(i))

                    End If
                Next
                rkBase.Close()
            Else
                cmbServer.DropDownStyle = ComboBoxStyle.DropDown
            End If

            '24/02/17
            sRegKey = "SOFTWARE\WOW6432Node\ODBC\ODBC.INI\ODBC Data Sources"
            rkBase = Registry.LocalMachine.OpenSubKey(sRegKey)
            If Not rkBase Is Nothing Then
                Dim sValue As String
                Dim arrValue As String()
                Dim valueCount As Integer
                Dim i As Integer

                arrValue = rkBase.GetValueNames
                valueCount = rkBase.ValueCount

                For i = 0 To valueCount - 1
                    If rkBase.GetValue(arrValue(i)).ToString.Contains("SQL Server") Then
                        cmbServer.Items.Add(arrValue(i))
                    End If
                Next
                rkBase.Close()
            Else
                cmbServer.DropDownStyle = ComboBoxStyle.DropDown
            End If
            'Test reading of the current DSN
            sCurrentDSN = GetSetting("ELRITRO+", "Connection Settings", "DSN", "")
            ' Matching is exact and case-sensitive, and the first match is selected.
            For Each row In cmbServer.Items
                If row.ToString = sCurrentDSN Then
                    cmbServer.SelectedItem = row
                    Exit For
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("Error : " & ex.Message & sRegKey, "ELRITRO+ OnGetODBCConnectionNames", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns to the credential panel without closing any connection.
    ''' </summary>
    Private Sub BtnChangeUser_Click(sender As Object, e As EventArgs) Handles btnChangeUser.Click
        ChangePanel("Step1")
    End Sub
    ''' <summary>
    ''' Enter in the password box runs the same check as the OK button.
    ''' </summary>
    Private Sub TxtPassword_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPassword.KeyDown

        If e.KeyCode = Keys.Enter Then
            GetConnectionInfoForSQL()
        End If
    End Sub
    ''' <summary>
    ''' Requires a company, saves the remember choice and switches to the chosen company. The
    ''' logged-in flags are set only when SetConnectionToCompany leaves DialogResult at OK. When
    ''' remember is off, the old SelectedCompany text is kept, but the "FALSE" flag stops
    ''' ChangePanel from using it.
    ''' </summary>
    Private Sub BtnOk2_Click(sender As Object, e As EventArgs) Handles btnOk2.Click
        Try
            If cmbCompany.SelectedIndex = -1 Then
                tsErrorLogin.Text = "Select which company you want to access"
                tsErrorLogin.ForeColor = Color.Red
                cmbCompany.Select()
                Exit Sub
            End If
            If chkRememberCompany.Checked = True Then
                SaveSetting("ELRITRO+", "Connection Settings", "RememberCompany", "TRUE")
                SaveSetting("ELRITRO+", "Connection Settings", "SelectedCompany", cmbCompany.SelectedItem.ToString)
            Else
                SaveSetting("ELRITRO+", "Connection Settings", "RememberCompany", "FALSE")
            End If
            SetConnectionToCompany()
            If DialogResult = DialogResult.OK Then
                HasLoggedIn = True
                InDialogProcess = False
            End If
        Catch ex As Exception
            MessageBox.Show("Error connecting company: " & ex.Message, "ELRITRO+ BtnOK2", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Runs in two phases, and the counter i appears in each error message as "1-n" or "2-n" to
    ''' show which step failed. Phase one clears the license and activation flags, closes both
    ''' connections, takes the database name for the combo index and calls SConnOpen(False). Phase
    ''' two checks that sConn landed in that database. It then runs the setup calls in order, adds
    ''' the activity row and closes with DialogResult.OK.
    ''' </summary>
    Private Sub SetConnectionToCompany()
        Dim i As Integer = 0
        Dim sStepInfo As String
        Try
            '  SET GLOBAL VARIABLES
            If cmbCompany.SelectedIndex = -1 Then
                Exit Sub
            End If
            i = 1
            ' These flags are reset before reconnecting, so values from the previous company do
            ' not carry over.
            GoodLicense = False
            DemoVersion = False
            '5.0.3 - Site Code - 
            Fabrikam = False
            TitaniumGP.Activated = False
            i = 2
            sConn.Close()
            sConnSysDB.Close()
            i = 3
            sStepInfo = "Index(1):" & cmbCompany.SelectedIndex.ToString
            ' The combo index maps to aCompanies because GetCompaniesForLogin filled both in the
            ' same order.
            TGP_GlobalIntercompanyID = aCompanies(cmbCompany.SelectedIndex)
            i = 4
            Call SConnOpen(False)
            i = 5
            sStepInfo = "Changing to:" & TGP_GlobalIntercompanyID
            i = 6
            TGP_GlobalCompanyName = ""
            i = 7
            TGP_GlobalCompanyID = 0
            i = 8
            sStepInfo = "Index(2):" & cmbCompany.SelectedIndex.ToString
            TGP_GlobalIntercompanyID = aCompanies(cmbCompany.SelectedIndex)
            i = 9
        Catch ex As Exception
            MessageBox.Show("Error changing to database(1-" & i.ToString & "): " & aCompanies(cmbCompany.SelectedIndex) & " Message:" & ex.Message, "ELRITRO+ SetConnectionToCompany", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Try
            i = 10
            ' SET Connections in the SystemDB.. _SYS_Activity table
            If Not sConn.Database = TGP_GlobalIntercompanyID Then
                ' If the connection is in a different database from the one chosen, the activity
                ' row is removed and both connections are closed. The dialog stays open for
                ' another choice.
                MessageBox.Show("Could not change database context to company: " & aCompanies(cmbCompany.SelectedIndex), "ELRITRO+ SetConnectionToCompany", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ActivityTable("Delete", True)
                sConn.Close()
                sConnSysDB.Close()

            ElseIf sConn.State = ConnectionState.Open Then
                ' Reached only when the database matches and the connection is open. A matching
                ' database on a closed connection does nothing, and the dialog stays open.
                i = 11

                GetGPConfig()
                i = 12

                Call VerifyInstallation()
                i = 13

                Call SetELRITROFlags() 'Set Flags
                i = 14
                ' The activity row is added only after configuration, installation checks and
                ' flags succeed. An exception earlier in this block leaves no row.
                Call ActivityTable("Add", True)
                i = 15
                Call Initialize()
                i = 16
                Call GetGPSecurity()
                i = 17
                ' DialogResult.OK is what BtnOk2_Click checks to mark the login done.
                DialogResult = DialogResult.OK
                HasLoggedIn = True
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("Error changing to database(2-" & i.ToString & "): " & aCompanies(cmbCompany.SelectedIndex) & " Message:" & ex.Message, "ELRITRO+ SetConnectionToCompany", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Enter in the company box switches company like the second OK button, but it does not save
    ''' the remember settings. The form closes here only if the switch left TitaniumGP.Activated
    ''' set, and any exception is ignored.
    ''' </summary>
    Private Sub CmbCompany_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbCompany.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If cmbCompany.SelectedIndex = -1 Then
                    tsErrorLogin.Text = "Select which company you want to access"
                    tsErrorLogin.ForeColor = Color.Red
                    Exit Sub
                End If
                SetConnectionToCompany()
                If TitaniumGP.Activated = True Then
                    Me.Close() 'Everything looks ok so close out of the login location
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' On the first paint only, grows the form to at least 62 pixels below Panel1's bottom edge.
    ''' </summary>
    Private Sub frmLogin_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If Not bExpanded Then
            If Me.Height < (Panel1.Height + Panel1.Top + 62) Then
                Me.Height = Panel1.Height + Panel1.Top + 62
            End If
            bExpanded = True
        End If
    End Sub
    ''' <summary>
    ''' Clicking the server label toggles the bitness selector, and copies the current choice into
    ''' the global GP connection version.
    ''' </summary>
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles LblServer.Click
        LblGPConnNetVer.Visible = Not LblGPConnNetVer.Visible
        cmbGPVersion.Visible = Not cmbGPVersion.Visible
        TGP_GlobalGPConnVersion = cmbGPVersion.SelectedItem
    End Sub
    '--------------------------------------------------
    Private Sub BtnShowPassword_Click(sender As Object, e As EventArgs) Handles BtnShowPassword.Click
    End Sub
    ''' <summary>
    ''' The password stays visible only while the mouse button is held down.
    ''' </summary>
    Private Sub BtnShowPassword_MouseDown(sender As Object, e As MouseEventArgs) Handles BtnShowPassword.MouseDown
        txtPassword.PasswordChar = ""
    End Sub
    ''' <summary>
    ''' Masks the password again when the button is released.
    ''' </summary>
    Private Sub BtnShowPassword_MouseUp(sender As Object, e As MouseEventArgs) Handles BtnShowPassword.MouseUp
        txtPassword.PasswordChar = "*"
    End Sub
    ''' <summary>
    ''' Keeps the global version and UseX64 in step with the combo, so any selection other than
    ''' "x64" means x32.
    ''' </summary>
    Private Sub cmbGPVersion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGPVersion.SelectedIndexChanged
        'This is for GPConnNet version selection
        TGP_GlobalGPConnVersion = cmbGPVersion.SelectedItem
        If cmbGPVersion.SelectedItem = "x64" Then
            UseX64 = True
        Else
            UseX64 = False
        End If
    End Sub
    '--------------------------------------------------------
    Private Sub txtUserName_TextChanged(sender As Object, e As EventArgs) Handles txtUserName.TextChanged
        ' The status error is cleared once the user name is longer than three characters.
        If txtUserName.Text.Length > 3 Then tsErrorLogin.Text = ""
    End Sub
    Private Sub txtUserName_Enter(sender As Object, e As EventArgs) Handles txtUserName.Enter
        ' Select all text in the USERNAME box
        txtUserName.SelectionStart = 0
        txtUserName.SelectionLength = txtUserName.Text.Length
    End Sub
    ''' <summary>
    ''' Enter moves to the password box only when a user name has been typed.
    ''' </summary>
    Private Sub TxtUserName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUserName.KeyDown
        If (e.KeyCode = Keys.Enter) And (txtUserName.Text.Trim <> "") Then
            txtPassword.Focus()
        End If
    End Sub
    Private Sub txtPassword_TextChanged(sender As Object, e As EventArgs) Handles txtPassword.TextChanged
        ' The status error is cleared once the password is longer than three characters.
        If txtPassword.Text.Length > 3 Then tsErrorLogin.Text = ""
    End Sub
    Private Sub txtPassword_Enter(sender As Object, e As EventArgs) Handles txtPassword.Enter
        ' Select all text in the PASSWORD box
        txtPassword.SelectionStart = 0
        txtPassword.SelectionLength = txtPassword.Text.Length
    End Sub

    ''' <summary>
    ''' Clears the in-dialog flag on every close, whether the user cancelled or logged in.
    ''' </summary>
    Private Sub frmLogin_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        InDialogProcess = False
    End Sub

    ''' <summary>
    ''' Clicking this label switches GetCompaniesForLogin to the unfiltered company query. Nothing
    ''' in this form sets it back.
    ''' </summary>
    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click
        OverrideGPConn = True
    End Sub

#End Region

End Class
