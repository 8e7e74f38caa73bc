Imports System.Windows.Forms

''' <summary>The start and the login job, from the ribbon's Login button through frmLogin's two steps.</summary>
Public Class LoginTests

    ''' <summary>The ribbon as Excel loads it, then Login clicked, with the DSN, version and credentials typed.</summary>
    Friend Shared Function StartLogin(Optional user As String = "sa") As frmLogin
        ' The add-in is loaded once. OnLoad is then called by hand, as Excel would on startup,
        ' before the Login button is clicked.
        AddIn()
        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1
        rib.OnLoad()
        rib.rb_GP_btnLogin.PerformClick()
        ' The click leaves the login form in TitaniumGP.fLogin, which the test then fills in and
        ' drives.
        Dim f As frmLogin = TitaniumGP.fLogin
        ' The DSN is added to the server list before it is selected, because SelectedItem only
        ' takes an item the list already holds.
        f.cmbServer.Items.Add(DSN)
        f.cmbServer.SelectedItem = DSN
        f.cmbGPVersion.SelectedItem = "x64"
        f.txtUserName.Text = user
        f.txtPassword.Text = "pass"
        Return f
    End Function

    ''' <summary>
    ''' Returns the company names as the list shows them. An empty list means step 1 never reached
    ''' the companies.
    ''' </summary>
    Friend Shared Function CompanyNames(f As frmLogin) As List(Of String)
        Return f.cmbCompany.Items.Cast(Of Object).Select(Function(o) o.ToString).ToList
    End Function

    <Fact>
    Public Sub Step1ListsTheSeededCompanies()
        Dim f = StartLogin()
        f.chkRememberUIDandPWD.Checked = True
        Answering(DialogResult.OK, Sub() f.btnOk.PerformClick())
        Assert.Equal({"Fabrikam, Inc."}, CompanyNames(f))
        Assert.Equal("DYNAMICS", TitaniumGP.TGPSystemDatabase)
        ' The remembered password is kept protected for this user, not as typed.
        Dim saved = Convert.FromBase64String(GetSetting("ELRITRO+", "Connection Settings", "Password", ""))
        ' Unprotect with CurrentUser scope works only for the user who protected the data. The
        ' bytes then decode as UTF-16 back to the typed password.
        Assert.Equal("pass", Text.Encoding.Unicode.GetString(Security.Cryptography.ProtectedData.Unprotect(saved, Nothing, Security.Cryptography.DataProtectionScope.CurrentUser)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Step2ConnectsToTheCompanyAndTheExpiredRibbonDeactivates()
        Dim f = StartLogin()
        Answering(DialogResult.OK, Sub() f.btnOk.PerformClick())
        f.cmbCompany.SelectedItem = "Fabrikam, Inc."
        f.btnOk2.PerformClick()
        Assert.True(TitaniumGP.HasLoggedIn)
        ' Step 2 switches the open connection to the chosen company's database, TWO.
        Assert.Equal("TWO", TitaniumGP.sConn.Database)
        Assert.Equal("Fabrikam, Inc.", TitaniumGP.TGP_GlobalCompanyName)
        Assert.Equal("18.6.2105", TitaniumGP.DynamicsGPVersion)

        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1
        ' ActivateRibbon checks the licence. Here it is expected to mark the login label expired,
        ' hide the SmarterLists group and clear GoodLicense.
        rib.ActivateRibbon()
        Assert.Contains("expired", rib.rb_GP_btnLogin.Label)
        Assert.False(rib.RbGrp_SmarterLists.Visible)
        Assert.False(TitaniumGP.GoodLicense)
    End Sub

    <Fact>
    Public Sub Step1AsksBeforeClosingAnotherSessionOfTheUser()
        Connect()
        Dim dlg As New frmTGPSettingsDialog
        dlg.CreateTables()
        ' The activity row added for the same user stands for another open session of that user.
        Assert.True(TGPFunctions.ActivityTable("Add", True))

        Dim f = StartLogin()
        ' Cancel keeps the other session. Step 1 stops before listing the companies, and the
        ' activity row stays.
        Dim shown = Answering(DialogResult.Cancel, Sub() f.btnOk.PerformClick())
        Assert.Contains(shown, Function(s) s.Contains("already logged in"))
        Assert.Empty(CompanyNames(f))
        Assert.True(TGPFunctions.ActivityTable("Check", True))

        ' OK closes the other session. Step 1 then goes on to list the companies, and the activity
        ' row is gone.
        Answering(DialogResult.OK, Sub() f.btnOk.PerformClick())
        Assert.NotEmpty(CompanyNames(f))
        Assert.False(TGPFunctions.ActivityTable("Check", True))
        f.Close()
    End Sub

    <Fact>
    Public Sub EmptyInputStopsStep1AndSConnOpen()
        Dim f = StartLogin(user:="")
        ' With no user ID, step 1 reports in the status strip and opens no dialog. That is why
        ' this click runs without Answering.
        f.btnOk.PerformClick()
        Assert.Equal("Enter a user ID to connect", f.tsErrorLogin.Text)
        f.Close()

        PointAtStandIn()
        TitaniumGP.sConn.Close()
        TitaniumGP.TGP_GlobalSQLDataSourceName = ""
        ' With the DSN name blank, SConnOpen shows one message and leaves the closed connection
        ' closed.
        Dim shown = Answering(DialogResult.OK, Sub() TitaniumGP.SConnOpen(True))
        Assert.Equal({"Connection: Connection cannot be empty"}, shown)
        Assert.NotEqual(ConnectionState.Open, TitaniumGP.sConn.State)
    End Sub

End Class
