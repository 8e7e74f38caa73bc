Imports System.Windows.Forms

''' <summary>The settings dialog's setup of the add-in's tables, its config codes and its security rows.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' Each drop is guarded by OBJECT_ID, so a table that is already gone is no error; the trailing
    ''' SELECT 1 gives Scalar a value to read back. Two of the add-in's tables live in the system
    ''' database and advLog lives in the company database.
    ''' </summary>
    Private Shared Sub DropAddInTables()
        Scalar(TitaniumGP.sConnSysDB, "IF OBJECT_ID('_SYS_Activity') IS NOT NULL DROP TABLE _SYS_Activity IF OBJECT_ID('TGPadvSecurity') IS NOT NULL DROP TABLE TGPadvSecurity SELECT 1")
        Scalar(TitaniumGP.sConn, "IF OBJECT_ID('advLog') IS NOT NULL DROP TABLE advLog SELECT 1")
    End Sub

    <Fact>
    Public Sub SetupCreatesTheTablesThatVerifyInstallationLooksFor()
        Connect()
        DropAddInTables()
        ' Running VerifyInstallation before setup, just after the drop, makes sure the later True
        ' can only come from CreateTables.
        TGPFunctions.VerifyInstallation()
        Assert.False(TitaniumGP.TablesCreated)

        Call New frmTGPSettingsDialog().CreateTables()
        Assert.True(TitaniumGP.TablesCreated)
        TitaniumGP.AdvLogging("Test", "Setup", "script", "done")
        ' AdvLogging writes to the company database's advLog, so one row with Process 'Test' shows
        ' the table was created where the logger writes; the count is exactly 1 because the table
        ' was just recreated empty.
        Assert.Equal(1, Scalar(TitaniumGP.sConn, "SELECT COUNT(*) FROM advLog WHERE Process = 'Test'"))
    End Sub

    <Fact>
    Public Sub ConfigAndSecuritySavedInTheDialogAreReadBackIntoTheFlags()
        Connect()
        Dim dlg As New frmTGPSettingsDialog
        dlg.CreateTables()
        dlg.SaveConfig("PASTE", "", "FALSE")
        ' SaveConfig updates the flag straight away, with no GetGPConfig call needed.
        Assert.False(TitaniumGP.EnabledCopyPaste)
        dlg.SaveConfig("PASTE", "", "TRUE")
        ' The flag is reset by hand first, so the True after GetGPConfig can only come from
        ' reading back the saved row.
        TitaniumGP.EnabledCopyPaste = False
        TGPFunctions.GetGPConfig()
        Assert.True(TitaniumGP.EnabledCopyPaste)

        ' The current user is set to the one being saved, so the flags read after SaveSecurity are
        ' that user's; roles not in the list, such as VendorMaintenance and ADMIN, come back
        ' False.
        TitaniumGP.TGP_GlobalUserID = "LESSONUSER1"
        dlg.SaveSecurity("LESSONUSER1", {"AccountMaintenance", "POWERUSER"})
        Assert.True(TitaniumGP.TGP_Global_GPForm_AccountMaintenance)
        Assert.False(TitaniumGP.TGP_Global_GPForm_VendorMaintenance)
        Assert.True(TitaniumGP.IsPowerUser)
        Assert.False(TitaniumGP.IsSysAdmin)
    End Sub

    <Fact>
    Public Sub TheDialogOpensWithTheSavedRolesOfItsUserChecked()
        Connect()
        Dim dlg As New frmTGPSettingsDialog
        dlg.CreateTables()
        dlg.SaveSecurity("LESSONUSER2", {"VendorMaintenance", "ADMIN"})
        ' The roles are saved first and the current user is set afterwards, so the dialog takes
        ' its checked roles from the stored rows on Show, compared here in list order.
        TitaniumGP.TGP_GlobalUserID = "LESSONUSER2"
        Using f As New frmTGPSettingsDialog With {.InitialTab = "SecurityRoles"}
            f.Show()
            Assert.Equal({"VendorMaintenance", "ADMIN"}, f.lstSecurity.CheckedItems.Cast(Of String))

            ' Save with the user box empty, right after a good one, is refused, writes nothing and clears "done".
            Dim page = f.Controls.OfType(Of TabControl).First.TabPages("SecurityRoles")
            page.Controls.OfType(Of Button).First.PerformClick()
            ' A save with the user box still filled sets lblDone, so the empty label after the
            ' refused save shows that the refusal cleared it.
            Assert.Equal("Save: done", page.Controls("lblDone").Text)
            page.Controls.OfType(Of TextBox).First.Text = ""
            f.lstSecurity.SetItemChecked(0, True)
            Assert.Equal({"ELRITRO+ Settings: Enter a user ID to save its security"}, Answering(DialogResult.OK, Sub() page.Controls.OfType(Of Button).First.PerformClick()))
            Assert.Equal("", page.Controls("lblDone").Text)
            Assert.Equal(0, Scalar(TitaniumGP.sConnSysDB, "SELECT COUNT(*) FROM TGPadvSecurity WHERE USERID = ''"))
        End Using
    End Sub

    <Fact>
    Public Sub SetupTablesIsRefusedToAUserWhoIsNeitherSysadminNorPowerUser()
        Connect()
        DropAddInTables()
        TitaniumGP.IsSysAdmin = False
        TitaniumGP.IsPowerUser = False
        ' The user is registered, so the missing sysadmin and power-user roles are left as the
        ' only reason for refusing setup.
        TitaniumGP.IsRegistered = True
        Dim rib As RibTitaniumGP = Globals.Ribbons.Ribbon1
        rib.RbBtn_SS_Tables.Visible = True
        Dim shown = Answering(DialogResult.OK, Sub() rib.RbBtn_SS_Tables.PerformClick())
        Assert.Contains(shown, Function(s) s.Contains("needs to be Setup by a System Administrator"))
        TGPFunctions.VerifyInstallation()
        ' VerifyInstallation still finds no tables, so the refused click created none.
        Assert.False(TitaniumGP.TablesCreated)
    End Sub

End Class
