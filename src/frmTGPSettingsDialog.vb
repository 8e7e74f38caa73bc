Imports System.Data.SqlClient

''' <summary>
''' The settings dialog. "Setup" creates the add-in's tables and config rows; "SecurityRoles" saves
''' which GP forms a user may paste to, and who is power user or admin; "Forms" and "CopyPaste"
''' save the config codes that switch those ribbon groups. InitialTab names the tab it opens on.
''' </summary>
Public Class frmTGPSettingsDialog
    Inherits Form

    ''' <summary>
    ''' Load matches this against the TabPage Name; an unknown name leaves the first page, Setup,
    ''' selected.
    ''' </summary>
    Public InitialTab As String = "Setup"
    Private ReadOnly tabs As New TabControl With {.Dock = DockStyle.Fill}
    Private ReadOnly txtSecurityUser As New TextBox With {.Dock = DockStyle.Top}
    ''' <summary>
    ''' Item texts are upper-cased when compared with the saved rows in ShowSecurity, but checked
    ''' texts are saved as they stand.
    ''' </summary>
    Friend ReadOnly lstSecurity As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
    Private ReadOnly chkForms As New CheckBox With {.Text = "Forms and Reports enabled", .Dock = DockStyle.Top}
    Private ReadOnly chkCopyPaste As New CheckBox With {.Text = "Add / Update GP (paste) enabled", .Dock = DockStyle.Top}

    Public Sub New()
        Text = "ELRITRO+ Settings"
        Size = New Size(480, 420)
        StartPosition = FormStartPosition.CenterScreen
        AddTab("Setup", NewButton("Create tables", Sub() CreateTables()))
        ' The lambdas read the user box and checked items at click time, not when the dialog is
        ' built.
        AddTab("SecurityRoles", lstSecurity, txtSecurityUser, NewButton("Save", Sub() SaveSecurity(txtSecurityUser.Text.Trim, lstSecurity.CheckedItems.Cast(Of String))))
        AddTab("Forms", chkForms, NewButton("Save", Sub() SaveConfig("FORMS", "", If(chkForms.Checked, "TRUE", "FALSE"))))
        AddTab("CopyPaste", chkCopyPaste, NewButton("Save", Sub() SaveConfig("PASTE", "", If(chkCopyPaste.Checked, "TRUE", "FALSE"))))
        Controls.Add(tabs)
        ' Every static field of TitaniumGP whose name begins with the 18-character prefix
        ' "TGP_Global_GPForm_" is listed without that prefix; for example,
        ' "TGP_Global_GPForm_Customer" becomes "Customer". Reflection does not guarantee field
        ' order.
        For Each f As Reflection.FieldInfo In GetType(TitaniumGP).GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            If f.Name.StartsWith("TGP_Global_GPForm_") Then lstSecurity.Items.Add(f.Name.Substring(18))
        Next
        ' The three role entries always follow the form entries.
        lstSecurity.Items.AddRange({"POWERUSER", "ADMIN", "DISABLED"})
        ' The default user is set before the TextChanged handler is attached, so this does not
        ' load security; Load does that.
        txtSecurityUser.Text = TGP_GlobalUserID
        ' After this, every keystroke in the user box reloads that user's saved roles from the
        ' database.
        AddHandler txtSecurityUser.TextChanged, Sub() ShowSecurity()
    End Sub

    Private Sub AddTab(sName As String, ParamArray aControls() As Control)
        ' The page Name is set so that ContainsKey(InitialTab) in Load can find it.
        Dim page As New TabPage(sName) With {.Name = sName}
        page.Controls.AddRange(aControls)
        ' Every page gets a label named lblDone, which NewButton reaches through btn.Parent.
        page.Controls.Add(New Label With {.Name = "lblDone", .Dock = DockStyle.Bottom})
        tabs.TabPages.Add(page)
    End Sub

    Private Function NewButton(sText As String, onClick As Action) As Button
        Dim btn As New Button With {.Text = sText, .Dock = DockStyle.Bottom}
        ' The label is cleared, the action runs, and "done" is shown only if no exception
        ' occurred. On an error, a message box appears and the label stays blank.
        AddHandler btn.Click, Sub()
                                  Try
                                      btn.Parent.Controls("lblDone").Text = ""
                                      onClick()
                                      btn.Parent.Controls("lblDone").Text = sText & ": done"
                                  Catch ex As Exception
                                      MessageBox.Show(ex.Message, "ELRITRO+ Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                  End Try
                              End Sub
        Return btn
    End Function

    Private Sub frmTGPSettingsDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        If tabs.TabPages.ContainsKey(InitialTab) Then tabs.SelectedTab = tabs.TabPages(InitialTab)
        chkForms.Checked = EnabledForms
        chkCopyPaste.Checked = EnabledCopyPaste
        ShowSecurity()
    End Sub

    ''' <summary>Checks the roles saved for the user in the user box.</summary>
    Private Sub ShowSecurity()
        Try
            Dim aSaved As List(Of String) = GetUserSecurity(txtSecurityUser.Text.Trim)
            For i As Integer = 0 To lstSecurity.Items.Count - 1
                ' List.Contains is case-sensitive, so an item is checked only if the saved list
                ' holds its upper-case form.
                lstSecurity.SetItemChecked(i, aSaved.Contains(lstSecurity.Items(i).ToString.ToUpper))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ELRITRO+ Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the session, config and security tables in the system database and advLog in the
    ''' company database, adds a row for each config code, then checks the installation again.
    ''' </summary>
    Friend Sub CreateTables()
        ' The OBJECT_ID guards let this run repeatedly; an existing table is left as it is, even
        ' if its columns differ.
        Execute(sConnSysDB, "IF OBJECT_ID('_SYS_Activity') IS NULL CREATE TABLE _SYS_Activity (USERID char(15) NOT NULL, INTERID char(5) NOT NULL, MACHINE varchar(100) NOT NULL, LOGINDAT datetime NOT NULL) " &
            "IF OBJECT_ID('TGPadvSystemConfig') IS NULL CREATE TABLE TGPadvSystemConfig (CODE varchar(50) NOT NULL, USERID char(15) NOT NULL, VALUE varchar(255) NOT NULL) " &
            "IF OBJECT_ID('TGPadvSecurity') IS NULL CREATE TABLE TGPadvSecurity (USERID char(15) NOT NULL, SECURITYID varchar(60) NOT NULL)")
        Execute(sConn, "IF OBJECT_ID('advLog') IS NULL CREATE TABLE advLog (DEX_ROW_ID int IDENTITY(1,1) NOT NULL, Process varchar(65) NOT NULL, Program varchar(65) NOT NULL, " &
            "UserID varchar(30) NOT NULL, Script varchar(1500) NOT NULL, Results varchar(1600) NOT NULL, LogDate datetime NOT NULL DEFAULT GETDATE())")
        ' Codes come from both pipe-separated strings plus FORMS. They are trimmed, blanks are
        ' dropped and each code is used once: "A| B||A" yields A and B.
        For Each sCode As String In (TGPadvSystemConfigCodes & "|" & TGPadvSystemConfigWindows & "|FORMS").Split("|"c).Select(Function(c) c.Trim).Where(Function(c) c <> "").Distinct
            ' Only a missing all-users row (USERID '') is inserted, so saved values survive.
            ' TGPENABLED, PASTE and FORMS start as TRUE, and every other code starts blank.
            Execute(sConnSysDB, "IF NOT EXISTS (SELECT 1 FROM TGPadvSystemConfig WHERE CODE = @Code AND USERID = '') INSERT INTO TGPadvSystemConfig (CODE, USERID, VALUE) VALUES (@Code, '', @Value)",
                "@Code", sCode, "@Value", If({"TGPENABLED", "PASTE", "FORMS"}.Contains(sCode), "TRUE", ""))
        Next
        ' The installation and config are reread only after the tables and rows exist.
        VerifyInstallation()
        GetGPConfig()
    End Sub

    ''' <summary>Saves a config code's value, for every user ("") or for one user.</summary>
    Friend Sub SaveConfig(sCode As String, sUserID As String, sValue As String)
        elritroSaveConfig(sCode, "Settings", sUserID, sValue, True)
        ' Rereading the config makes the enabled flags follow the value just saved.
        GetGPConfig()
    End Sub

    ''' <summary>Replaces a user's security rows: the GP forms (TGP_Global_GPForm_ names), POWERUSER, ADMIN or DISABLED. A blank user ID is refused.</summary>
    Friend Sub SaveSecurity(sUserID As String, aSecurityIDs As IEnumerable(Of String))
        If sUserID = "" Then Throw New Exception("Enter a user ID to save its security")
        ' The delete and inserts do not run in one transaction, so if an insert fails, only the
        ' rows inserted before it remain for the user.
        Execute(sConnSysDB, "DELETE FROM TGPadvSecurity WHERE USERID = @UserID", "@UserID", sUserID)
        For Each sID As String In aSecurityIDs
            ' Each checked item becomes one row; with nothing checked, the user is left with no
            ' rows.
            Execute(sConnSysDB, "INSERT INTO TGPadvSecurity (USERID, SECURITYID) VALUES (@UserID, @ID)", "@UserID", sUserID, "@ID", sID)
        Next
        GetGPSecurity()
    End Sub

    Private Shared Sub Execute(conn As SqlConnection, sSQL As String, ParamArray aParameters() As String)
        Using cmd As New SqlCommand(sSQL, conn)
            ' Parameters come in name/value pairs read at indexes 0, 2, 4 and so on. A trailing
            ' name without a value is skipped.
            For i As Integer = 0 To aParameters.Length - 2 Step 2
                cmd.Parameters.AddWithValue(aParameters(i), aParameters(i + 1))
            Next
            ' The connection must already be open, or ExecuteNonQuery throws, and NewButton
            ' reports the error.
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
