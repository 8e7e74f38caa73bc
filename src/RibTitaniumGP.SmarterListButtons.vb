' Ribbon event handlers for the Smarter List and login groups, mostly copying a control's state
' into shared flags such as ShowColors, SmarterCancelProcess, the TGPChk… options and
' TemplateNewWorksheet, or forwarding to helpers. The delete handler finds worksheets tagged with
' a "TGPSL_Module" custom property, selects them, asks for confirmation and deletes them with
' Excel alerts suppressed. The tmrLogin handler re-checks the user date against TGPExpirationDate,
' the connection state and the activity table on each tick, activating or deactivating the ribbon.
' It also changes its own interval between 1, 10 and 30 seconds depending on the outcome.
Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class RibTitaniumGP
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Paste Excel Spreadsheet Journal Entry Detail into Dynamics GP
    ''' </summary>
    Private Sub btnUploadJE_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnJEFormUpdate.Click
        UploadJE()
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
        ' Starting with two line breaks places the bulleted sheet list below the question in the
        ' confirmation prompt.
        Dim SLWrkshts As String = vbCrLf & vbCrLf

        ActiveWorkBook = Globals.ThisAddIn.Application.ActiveWorkbook
        ActiveWorkSheet = Globals.ThisAddIn.Application.ActiveSheet
        ActiveWin = Globals.ThisAddIn.Application.ActiveWindow
        Dim j As Integer
        Dim nonSMart As String = ""
        Dim WrkShtsToDelete As New List(Of String)

        Try

            For Each wrksht As Excel.Worksheet In ActiveWorkBook.Worksheets
                If wrksht.CustomProperties.Count > 0 Then
                    For i As Integer = 1 To wrksht.CustomProperties.Count
                        ' Only the property name is compared, after trimming, and its value is
                        ' ignored; Exit For adds a sheet once even if several properties match.
                        If wrksht.CustomProperties.Item(i).Name.ToString.Trim = "TGPSL_Module" Then
                            WrkShtsToDelete.Add(wrksht.Name)
                            SLWrkshts = SLWrkshts & " • " & wrksht.Name & vbCr
                            ' After the loop this holds the last tagged sheet in workbook order,
                            ' which is then activated inside the grouped selection.
                            nonSMart = wrksht.Name
                            Exit For
                        End If
                    Next
                End If
            Next


            If WrkShtsToDelete.Count > 0 Then
                ' The matching sheets are grouped as a selection, so the user sees them while asked.
                ActiveWorkBook.Worksheets(WrkShtsToDelete.ToArray).Select()
            End If

            If nonSMart.Trim <> "" Then
                ActiveWorkBook.Worksheets(nonSMart).Activate()
            End If

            ' j stays 0 unless the user answers Yes, so any other answer reports "Worksheets
            ' removed: 0".
            j = 0

            ' Suppresses Excel's own delete confirmation; the Finally block restores it even when
            ' an error occurs.
            Globals.ThisAddIn.Application.DisplayAlerts = False

            Select Case AdvInput("Do you want To delete all the worksheets generated from TGP Smarter?" & SLWrkshts, "Delete TGP Smarter worksheets", "", 3, 2, CStr(2), Nothing, "Normal", "", "", "")

                Case MsgBoxResult.Yes
                    j = WrkShtsToDelete.Count

                    ' Excel cannot delete every sheet of a workbook, so a blank sheet is added
                    ' first; for example, with 3 sheets all tagged, a fourth is added and the 3
                    ' are deleted.
                    If WrkShtsToDelete.Count = ActiveWorkBook.Worksheets.Count Then
                        ActiveWorkBook.Worksheets.Add()
                    End If

                    ActiveWorkBook.Worksheets(WrkShtsToDelete.ToArray).Delete()

                Case MsgBoxResult.No

            End Select

            ' If Delete throws, control jumps to the Catch block and the status bar is not
            ' updated.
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
            ' The flag is flipped before the tree view recolouring call, and an exception from
            ' either step is shown in a message box.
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
        ' Only raises the shared flag; nothing in this handler stops the pull directly.
        SmarterCancelProcess = True
    End Sub

    ''' <summary>
    ''' Smarter List Include totals
    ''' </summary>
    Private Sub ChkIncludeTotals_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ChkIncludeTotals.Click
        ' Each option checkbox handler below only mirrors its Checked state into a shared flag.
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
        ' Any failing statement is skipped and the tick continues, so for example a failed
        ' sConn.Close does not prevent DeActivateRibbon.
        On Error Resume Next

        ' The tick does nothing while a Smarter List pull, a copy/paste or a dialog is running, so
        ' neither the ribbon nor the connection is changed during them.
        If SmarterListInProcess Or TGPCopyPasteInProcess Or InDialogProcess Then Exit Sub

        GetUserDate()
        ' A user date in year 2000 or earlier, or one past the expiration date, ends the session:
        ' the activity record is deleted, the connection closed and the ribbon deactivated.
        If TGP_GlobalUserDate.Year <= 2000 Or TGP_GlobalUserDate > TGPExpirationDate Then
            Activated = False
            ActivityTable("Delete", True)
            sConn.Close()
            DeActivateRibbon()
        Else
            ' Thirty seconds is the default interval for a valid session; later steps may shorten
            ' it.
            tmrLogin.Interval = 30000

            ' An inactive session polls every second and returns before any connection or activity
            ' checks run.
            If Activated = False Then
                DeActivateRibbon()
                tmrLogin.Interval = 1000
                tmrLogin.Enabled = True
                Return
            End If

            ' With an open connection, the ribbon is reactivated and the GP configuration reloaded
            ' on every tick.
            If Activated And sConn.State = ConnectionState.Open Then
                ActivateRibbon()
                GetGPConfig()
            End If

            If DisabledTitaniumGP Then
                Activated = False
                DeActivateRibbon()
                Return
            End If


            If TGP_GlobalUserDate <= DateAndTime.DateAdd(DateInterval.Day, 5, TGPExpirationDate) Then
                Application.DoEvents()
                tmrLogin.Interval = 10000
            End If

            ' One reconnect attempt is made per tick; if the connection is still closed
            ' afterwards, the ribbon is deactivated but the login button and Settings group are
            ' exposed so the user can log in again.
            If sConn.State <> ConnectionState.Open Then
                SConnOpen(False)
            End If

            If sConn.State <> ConnectionState.Open Then
                Activated = False
                DeActivateRibbon()
                rb_GP_btnLogin.Enabled = True
                RbGrp_Settings.Visible = True
            End If

            ' A failed activity check only clears Activated; the next tick then takes the inactive
            ' path and deactivates the ribbon.
            If ActivityTable("Check", False) = False Then
                Activated = False
            End If

            Activated = Activated

            ' The label shows the intercompany ID and user ID of the current login.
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
        ' After the login call, the label is rebuilt so it reflects the intercompany ID that is
        ' now in effect.
        ELRITROLogin(TGP_GlobalUserID, True)
        rb_GP_btnLogin.Label = "Logged as: " & TGP_GlobalIntercompanyID & " (" & TGP_GlobalUserID & ")"
    End Sub

    ''' <summary>
    ''' Close connection
    ''' </summary>
    Private Sub BtnCloseConnection_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles rbBtn_LG_CloseConnection.Click
        ' The activity record is deleted and the panes closed before both connections are closed;
        ' an exception skips the remaining steps without any message.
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

    Private Sub RibTitaniumGP_IsEnabled(sender As Object, e As EventArgs) Handles Me.IsEnabled
        ' Each IsEnabled event re-enables tmrLogin, so login polling resumes.
        tmrLogin.Enabled = True
    End Sub


    ''' <summary>
    '''   Toggle whether templates go to the clipboard or to a new worksheet
    ''' </summary>
    Private Sub tglBtnTemplate_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles tglBtnTemplate.Click
        ' Checked means clipboard output, so TemplateNewWorksheet is always the inverse of
        ' Checked, and the label names the current destination.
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
        ' This timer only refreshes the user date; tmrLogin also calls GetUserDate itself on each
        ' tick that is not skipped.
        GetUserDate()
    End Sub

End Class
