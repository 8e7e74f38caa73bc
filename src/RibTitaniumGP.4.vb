Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class RibTitaniumGP
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Paste Excel Spreadsheet Journal Entry Detail into Dynamics GP
    ''' </summary>
    Private Sub btnUploadJE_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnJEFormUpdate.Click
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

            ' Each name containing "TGP_JEHdr." adds one string column, HdrCol1, HdrCol2 and so
            ' on, in the order Names returns them. Row 0 gets the header's name and row 1 gets its
            ' value. This needs at least two detail rows left after blank rows are removed.
            ' Otherwise Rows(1) throws and the catch below reports it.
            For Each nm As Excel.Name In ActiveWorkSheet.Names

                If nm.Name.Contains("TGP_JEHdr.") Then
                    JETable.Columns.Add("HdrCol" & HdrCount.ToString.Trim, Type.GetType("System.String"))
                    JEHdrRng = ActiveWorkSheet.Range(nm.RefersTo.ToString.Replace("""", ""))

                    ' Only the first cell of a header range is read. An empty header still gets
                    ' its column, but both rows stay blank for it.
                    If JEHdrRng(1).Value IsNot Nothing Then
                        JETable.Rows(0).SetField("HdrCol" & HdrCount.ToString.Trim, nm.Name.ToString.Replace(ActiveWorkSheet.Name.ToString.Trim & "!TGP.JEHdr.", ""))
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

                    If nm.Name.Contains("frmTGP_JEHdr_BatchNo") Then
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
    '''   Collapse all nodes on Smarter List view
    ''' </summary>
    Private Sub RbBtn_SL_Collapse_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles RbBtn_SL_Collapse.Click
        uTaskPaneSmarterList.TvSmarterList.CollapseAll()
    End Sub

    ''' <summary>
    '''  Delete Smartlist created TGP+ worksheets
    ''' </summary>
    Private Sub RbBtn_SL_DeleteSLWks_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles RbBtn_SL_DeleteSLWks.Click
        Dim ActiveWorkBook As Excel.Workbook
        Dim ActiveWorkSheet As Excel.Worksheet
        Dim ActiveWin As Excel.Window
        Dim SLWrkshts As String = vbCrLf & vbCrLf

        ActiveWorkBook = Globals.ThisAddIn.Application.ActiveWorkbook
        ActiveWorkSheet = Globals.ThisAddIn.Application.ActiveSheet
        ActiveWin = Globals.ThisAddIn.Application.ActiveWindow
        Dim j As Integer
        Dim nonSMart As String = ""
        Dim WrkShtsToDelete As New List(Of String)

        Try

            ' Worksheets are recognised only by a custom property named "TGPSL_Module".
            For Each wrksht As Excel.Worksheet In ActiveWorkBook.Worksheets
                If wrksht.CustomProperties.Count > 0 Then
                    For i As Integer = 1 To wrksht.CustomProperties.Count
                        If wrksht.CustomProperties.Item(i).Name.ToString.Trim = "TGPSL_Module" Then
                            WrkShtsToDelete.Add(wrksht.Name)
                            SLWrkshts = SLWrkshts & " • " & wrksht.Name & vbCr
                            nonSMart = wrksht.Name
                            Exit For
                        End If
                    Next
                End If
            Next


            If WrkShtsToDelete.Count > 0 Then
                ' The matching sheets are grouped as a selection because the deletion below
                ' removes the window's SelectedSheets.
                ActiveWorkBook.Worksheets(WrkShtsToDelete.ToArray).Select()
            End If

            If nonSMart.Trim <> "" Then
                ' Makes the last matched sheet the active one, so the active sheet is part of the
                ' selection.
                ActiveWorkBook.Worksheets(nonSMart).Activate()
            End If

            j = 0

            ' Alerts are switched off so Excel does not ask again before deleting. Finally turns
            ' them back on, even on error.
            Globals.ThisAddIn.Application.DisplayAlerts = False

            Select Case AdvInput("Do you want To delete all the worksheets generated from TGP Smarter?" & SLWrkshts, "Delete TGP Smarter worksheets", "", 3, 2, CStr(2), Nothing, "Normal", "", "", "")

                Case MsgBoxResult.Yes
                    ' The count is captured before the delete so the status bar can report it.
                    j = ActiveWin.SelectedSheets.Count

                    ' A workbook must keep at least one sheet, so a blank one is added before
                    ' every sheet is removed.
                    If ActiveWin.SelectedSheets.Count() = ActiveWorkBook.Worksheets.Count Then
                        ActiveWorkBook.Worksheets.Add()
                    End If

                    ActiveWin.SelectedSheets.Delete()

                Case MsgBoxResult.No

            End Select

            Globals.ThisAddIn.Application.StatusBar = "Worksheets removed: " & j.ToString
        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message, "btnDelSmls_Click")
        Finally
            Globals.ThisAddIn.Application.DisplayAlerts = True
        End Try

    End Sub

    ''' <summary>
    ''' Refresh smarterlist view
    ''' </summary>
    Private Sub RbBtn_SL_Refresh_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles RbBtn_SL_Refresh.Click
        RefreshSmartlist(False)
    End Sub

    ''' <summary>
    '''   Enable/Disable smarterlist node colors
    ''' </summary>
    Private Sub RbBtn_SL_Colors_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles RbBtn_SL_Colors.Click
        Try
            ShowColors = Not ShowColors
            uTaskPaneSmarterList.TvSmarterList_ColorNodes()
        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message, "chkSLColor_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Cancel the pulling of Smarter List table data
    ''' </summary>
    Private Sub RbBtn_SL_Cancel_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles RbBtn_SL_Cancel.Click
        SmarterCancelProcess = True
    End Sub

    ''' <summary>
    ''' Smarter List Include totals
    ''' </summary>
    Private Sub ChkIncludeTotals_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ChkIncludeTotals.Click
        TGPChkIncludeTotalsChecked = ChkIncludeTotals.Checked
    End Sub

    ''' <summary>
    '''  Smarter List Show all columns
    ''' </summary>
    Private Sub ChkAllFields_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ChkAllFields.Click
        TGPChkAllFieldsChecked = ChkAllFields.Checked
    End Sub

    ''' <summary>
    ''' Smarter List Show filter descriptions
    ''' </summary>
    Private Sub ChkShowFilters_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ChkShowFilters.Click
        TGPChkShowFiltersChecked = ChkShowFilters.Checked
    End Sub

    ''' <summary>
    ''' Smarter List Enable gridlines
    ''' </summary>
    Private Sub ChkShowGridLines_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ChkShowGridLines.Click
        TGPChkShowGridLinesChecked = ChkShowGridLines.Checked
    End Sub

    ''' <summary>
    ''' Smarter list Automatically refresh after pulling results
    ''' </summary>
    Private Sub ChkAutoRefresh_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ChkAutoRefresh.Click
        TGPChkAutoRefreshChecked = ChkAutoRefresh.Checked
    End Sub

    ''' <summary>
    ''' Periodically check the login state and the connection
    ''' </summary>
    Private Sub tmrLogin_Tick(sender As System.Object, e As System.EventArgs) Handles tmrLogin.Tick
        ' Any failing call inside this handler is skipped and the next step still runs.
        On Error Resume Next

        ' Checks are skipped while a list pull, a copy/paste or a dialog is running.
        If SmarterListInProcess Or TGPCopyPasteInProcess Or InDialogProcess Then Exit Sub

        GetUserDate()
        ' A year of 2000 or earlier, or a date past expiration, ends the session completely: the
        ' activity entry is removed, the connection is closed and the ribbon is disabled.
        If TGP_GlobalUserDate.Year <= 2000 Or TGP_GlobalUserDate > TGPExpirationDate Then
            Activated = False
            ActivityTable("Delete", True)
            sConn.Close()
            DeActivateRibbon()
        Else
            ' The normal polling interval is 30 seconds.
            tmrLogin.Interval = 30000

            If Activated = False Then
                DeActivateRibbon()
                ' Polls every second until activation, then returns without touching the
                ' connection.
                tmrLogin.Interval = 1000
                tmrLogin.Enabled = True
                Return
            End If

            If Activated And sConn.State = ConnectionState.Open Then
                ActivateRibbon()
                GetGPConfig()
            End If

            If DisabledTitaniumGP Then
                Activated = False
                DeActivateRibbon()
                Return
            End If


            ' Within five days of the expiration date, the interval is shortened to 10 seconds.
            If TGP_GlobalUserDate <= DateAndTime.DateAdd(DateInterval.Day, 5, TGPExpirationDate) Then
                Application.DoEvents()
                tmrLogin.Interval = 10000
            End If

            ' One reconnect attempt is made per tick.
            If sConn.State <> ConnectionState.Open Then
                SConnOpen(False)
            End If

            ' If the reconnect fails, the ribbon is disabled but the login button and the settings
            ' group stay usable so the user can log in again.
            If sConn.State <> ConnectionState.Open Then
                Activated = False
                DeActivateRibbon()
                rb_GP_btnLogin.Enabled = True
                RbGrp_Settings.Visible = True
            End If

            ' A failed activity check clears activation, and the next tick then takes the
            ' one-second path.
            If ActivityTable("Check", False) = False Then
                Activated = False
            End If

            Activated = Activated

            If HasLoggedIn = True Then
                rb_GP_btnLogin.Label = "Logged as: " & TGP_GlobalIntercompanyID & " (" & TGP_GlobalUserID & ")"
            End If

        End If

    End Sub

    Private Sub Button1_Click_1(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Dim frmProcessMessage As New frmProcessMessage
        frmProcessMessage.Show()
    End Sub


    ''' <summary>
    ''' Change Company
    ''' </summary>
    Private Sub rbBtn_LG_ChangeCompany_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles rbBtn_LG_ChangeCompany.Click
        ELRITROLogin(TGP_GlobalUserID, True)
        rb_GP_btnLogin.Label = "Logged as: " & TGP_GlobalIntercompanyID & " (" & TGP_GlobalUserID & ")"
    End Sub

    ''' <summary>
    ''' Close connection
    ''' </summary>
    Private Sub BtnCloseConnection_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles rbBtn_LG_CloseConnection.Click
        Try
            DisableMibeLorSecurity()
            ActivityTable("Delete", True)

            CloseAllPanes()

            TGP_GlobalIntercompanyID = ""
            sConn.Close()
            sConnSysDB.Close()

            Activated = False
            rb_GP_btnLogin.Label = "Login"

            DeActivateRibbon()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' WhereOrderPane display 
    ''' </summary>
    Private Sub RbBtn_SL_WhereOrder_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles RbBtn_SL_WhereOrder.Click
        SetupTaskPanes(Globals.ThisAddIn.Application.ActiveSheet, "TGPTASKPANE_WHEREORDER", "OPENCLOSE", "")
    End Sub

    ''' <summary>
    ''' Enabling the ribbon restarts the login timer.
    ''' </summary>
    Private Sub RibTitaniumGP_IsEnabled(sender As Object, e As EventArgs) Handles Me.IsEnabled
        tmrLogin.Enabled = True
    End Sub


    ''' <summary>
    '''   Toggle whether templates go to the clipboard or to a new worksheet
    ''' </summary>
    Private Sub tglBtnTemplate_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles tglBtnTemplate.Click
        ' Checked means templates go to the clipboard. Unchecked means they go to a new worksheet.
        If tglBtnTemplate.Checked Then
            tglBtnTemplate.Label = "To Clipboard"
            TemplateNewWorksheet = False
        Else
            tglBtnTemplate.Label = "To New Worksheet"
            TemplateNewWorksheet = True
        End If
    End Sub

    ''' <summary>
    ''' Recheck the user date
    ''' </summary>
    Private Sub tmrAdjustUserDate_Tick(sender As System.Object, e As System.EventArgs) Handles tmrAdjustUserDate.Tick
        GetUserDate()
    End Sub

End Class
