Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What every test starts from: the add-in loaded once into an Excel stand-in, as Excel would, and
''' the DSN entry that points the login at the SQL Server stand-in on this machine.
''' </summary>
Public Module Host
    Public ReadOnly Port As String = If(Environment.GetEnvironmentVariable("MIBELOR_SQL_PORT"), "14330")
    Public Const DSN As String = "MibeLorGP"
    Private _addIn As ThisAddIn

    Public Function AddIn() As ThisAddIn
        If _addIn Is Nothing Then
            Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\WOW6432Node\ODBC\ODBC.INI\" & DSN)
            key.SetValue("Server", "127.0.0.1," & Port)
            key.SetValue("Database", "DYNAMICS")
            Registry.LocalMachine.CreateSubKey("SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources").SetValue(DSN, "SQL Server")
            _addIn = New ThisAddIn(New Microsoft.Office.Tools.Excel.ApplicationFactory, New Microsoft.Office.Interop.Excel.Application)
        End If
        Return _addIn
    End Function

    ''' <summary>The login's globals pointed at the stand-in, with the company given.</summary>
    Public Sub PointAtStandIn(Optional company As String = "TWO")
        AddIn()
        TitaniumGP.TGP_GlobalSQLDataSourceName = DSN
        TitaniumGP.TGP_GlobalSQLServer = "127.0.0.1," & Port
        TitaniumGP.TGP_GlobalUserID = "sa"
        TitaniumGP.TGP_GlobalSQLPassword = "pass"
        TitaniumGP.TGPSystemDatabase = "DYNAMICS"
        TitaniumGP.TGP_GlobalIntercompanyID = company
    End Sub

    ''' <summary>
    ''' Opens the company connection as the login does. The ribbon's login timer is stopped first: past the
    ''' expiry date its next tick closes the connection, and the tests start behind that gate.
    ''' </summary>
    Public Sub Connect(Optional company As String = "TWO")
        PointAtStandIn(company)
        Globals.Ribbons.Ribbon1.tmrLogin.Enabled = False
        TitaniumGP.SConnOpen(True)
        TitaniumGP.SConnOpen(False)
    End Sub

    Public Function Scalar(conn As SqlConnection, sql As String) As Object
        Using cmd As New SqlCommand(sql, conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Module

''' <summary>Closes the dialogs that an action opens, as a user answering them would.</summary>
Public Module Dialogs
    ''' <summary>Runs the action; each modal dialog it opens is answered with the result given. Returns each dialog's caption and text.</summary>
    Public Function Answering(answer As DialogResult, action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If Not f.Modal Then Continue For
                                     Dim fText = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                     Dim sText As String = If(fText IsNot Nothing, CStr(fText.GetValue(f)), CStr(If(TryCast(f, frmInputMessage)?.Message, "")))
                                     seen.Add(f.Text & ": " & sText)
                                     f.DialogResult = answer
                                 Next
                             End Sub
        tmr.Start()
        Try
            action()
        Finally
            tmr.Stop()
        End Try
        Return seen
    End Function
End Module
