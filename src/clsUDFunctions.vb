' A COM-visible class exposes GetGP, which looks up one value in a company database and returns it
' as trimmed text. GetGP first rejects unsafe characters and then builds a query from a table
' alias. It runs the query inside a transaction on the shared connection and always rolls that
' transaction back. Failures come back as a "<<...>>" string instead of an exception. The shared
' register and unregister routines write and remove the class's COM registry keys under its CLSID.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32
Imports System.Text
Imports System.Runtime.InteropServices

''' <summary>
''' This Guid becomes the CLSID that GetSubKeyName places in the registry paths. AutoDual exposes
''' the public members to COM clients through a dual interface.
''' </summary>
<Guid("3A6383B9-DFDE-4ED8-A66A-FD96D31F651B"), ClassInterface(ClassInterfaceType.AutoDual), ComVisible(True)> _
Public Class clsUDFunctions

    ''' <summary>
    ''' The add-in's company connection, which must be open before GetGP is called, because a
    ''' transaction is begun on it directly.
    ''' </summary>
    Public ReadOnly Property sConn As SqlClient.SqlConnection
        Get
            Return TitaniumGP.sConn
        End Get
    End Property


    Public Function GetColumnValue() As Double
        Return 2
    End Function

    Public Function GetGreeting() As String
        Return "Hello"
    End Function


    Public Function GetGP(ByVal SearchValue As String, Optional ByVal WhichGPTable As String = "", Optional ByVal FieldToRetrieve As String = "", Optional ByVal KeyFieldToSearch As String = "", Optional ByVal CompanyDB As String = "") As String
        Dim sSQL As String
        Dim sWk As String
        Dim trnGPCalc As SqlClient.SqlTransaction

        Dim Cmd2 As SqlClient.SqlCommand
        Dim sn2 As SqlClient.SqlDataReader

        ' Any runtime error below jumps to Trap, which cleans up and turns the error into a
        ' returned string.
        On Error GoTo Trap

        ' A period is refused only in the table name, so callers cannot reach a table in another
        ' schema or database. InStr on a Nothing argument yields 0, so omitted values pass this
        ' check.
        If InStr(SearchValue, ";") > 0 Or InStr(SearchValue, "--") > 0 Or InStr(SearchValue, "'") > 0 Or _
           InStr(WhichGPTable, ";") > 0 Or InStr(WhichGPTable, "--") > 0 Or InStr(WhichGPTable, "'") > 0 Or _
           InStr(FieldToRetrieve, ";") > 0 Or InStr(FieldToRetrieve, "--") > 0 Or InStr(FieldToRetrieve, "'") > 0 Or _
           InStr(KeyFieldToSearch, ";") > 0 Or InStr(KeyFieldToSearch, "--") > 0 Or InStr(KeyFieldToSearch, "'") > 0 Or _
           InStr(WhichGPTable, ".") > 0 Then
            Return "<<Parameters of this function must not contain ' (single quote) ; (semicolon) or -- (two continuos dashes)>>"
        End If

        ' Only trailing spaces are trimmed before matching, so "V  " selects the vendor case but "
        ' V" falls to Case Else.
        Select Case RTrim(WhichGPTable)
            ' UNION removes duplicate descriptions. If an ID exists in several master tables,
            ' which row is read first depends on the server, because the query has no ORDER BY.
            Case Is = "" 'No table was specified.  Using account number, customer ID, item number, vendor ID or asset number to find the description on the corresponding table
                sSQL = "SELECT G1.ACTDESCR Description FROM GL00100 G1 WITH (NOLOCK) JOIN GL00105 G2 ON G1.ACTINDX = G2.ACTINDX WHERE ACTNUMST = @SearchValue UNION " _
                       & "   SELECT VENDNAME FROM PM00200 WITH (NOLOCK) WHERE VENDORID = @SearchValue UNION " _
                       & "   SELECT CUSTNAME FROM RM00101 WITH (NOLOCK) WHERE CUSTNMBR = @SearchValue UNION " _
                       & "   SELECT ITEMDESC FROM IV00101 WITH (NOLOCK) WHERE ITEMNMBR = @SearchValue UNION " _
                       & "   SELECT ASSETDESC FROM FA00100 WITH (NOLOCK) WHERE ASSETID = @SearchValue"
            Case Is = "ACCOUNT", Is = "A", Is = "ACC" ' ("Account")
                ' The G1 prefix is needed because the column is taken from GL00100 and not from
                ' the joined GL00105.
                sSQL = "SELECT G1." & QuoteIdentifier(FieldToRetrieve) & " FROM GL00100 G1 WITH (NOLOCK) JOIN GL00105 G2 ON G1.ACTINDX = G2.ACTINDX WHERE ACTNUMST = @SearchValue"
            Case Is = "VENDOR", Is = "V", Is = "VEN" 'Look in the Vendor master PM00200
                sSQL = "SELECT " & QuoteIdentifier(FieldToRetrieve) & " FROM PM00200 WITH (NOLOCK) WHERE VENDORID = @SearchValue"
            Case Is = "ITEM", Is = "I", Is = "ITM" 'Lookup in the Item Master IV00101 table
                sSQL = "SELECT " & QuoteIdentifier(FieldToRetrieve) & " FROM IV00101 WITH (NOLOCK) WHERE ITEMNMBR = @SearchValue"
            Case Is = "CUSTOMER", Is = "C", Is = "CUS" 'Look in the Customer Master RM00101 table
                sSQL = "SELECT " & QuoteIdentifier(FieldToRetrieve) & " FROM RM00101 WITH (NOLOCK) WHERE CUSTNMBR = @SearchValue"
            ' This case ignores FieldToRetrieve and always returns the description.
            Case Is = "ASSET" ' Look in the Fixed Assets Masters
                sSQL = "SELECT ASSETDESC FROM FA00100 WITH (NOLOCK) WHERE ASSETID = @SearchValue"
            Case Else
                ' The table, the field and the key column are all caller-supplied here, and each
                ' is bracket-quoted.
                sSQL = "SELECT " & QuoteIdentifier(FieldToRetrieve) & " FROM " & QuoteIdentifier(WhichGPTable) & " WITH (NOLOCK) WHERE " & QuoteIdentifier(KeyFieldToSearch) & " = @SearchValue"
        End Select

        ' The connection must already be open. Nothing is ever committed, because both exit paths
        ' roll back.
        trnGPCalc = sConn.BeginTransaction
        ' A nonzero sWk tells Trap that a transaction is open and must be rolled back.
        sWk = 1

        Cmd2 = New SqlClient.SqlCommand
        Cmd2.Connection = sConn
        Cmd2.Transaction = trnGPCalc
        Cmd2.CommandText = sSQL
        ' The search value goes in as a parameter rather than as SQL text, and Nothing is sent as
        ' an empty string.
        Cmd2.Parameters.AddWithValue("@SearchValue", If(SearchValue, ""))
        sn2 = Cmd2.ExecuteReader

        If sn2.Read Then
            If RTrim(FieldToRetrieve) = "" Then
                GetGP = RTrim(sn2(0))
            Else
                GetGP = RTrim(sn2(0))
            End If
        End If

        sn2.Close()

        trnGPCalc.Rollback()

        sWk = 0

        Return GetGP


Trap:
        ' The reader is closed before any rollback, as on the success path.
        If Not sn2 Is Nothing Then
            sn2.Close()
        End If
        If sWk > 0 Then
            trnGPCalc.Rollback()
        End If
        ' A caller can tell an error apart from data by the "<<Error:" prefix.
        Return "<<Error:" & Err.Description & ">>"

    End Function
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal type As Type)
        ' The Programmable key marks the class as an automation component.
        Registry.ClassesRoot.CreateSubKey(GetSubKeyName(type, "Programmable")).Close()
        Dim key As RegistryKey = Registry.ClassesRoot.OpenSubKey(GetSubKeyName(type, "InprocServer32"), True)
        ' This sets the default value of InprocServer32 to the runtime shim in the system
        ' directory.
        key.SetValue("", Environment.SystemDirectory & "\mscoree.dll", RegistryValueKind.String)
        key.Close()
    End Sub

    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal type As Type)
        ' Passing False means no exception is raised if the key is already gone.
        Registry.ClassesRoot.DeleteSubKey(GetSubKeyName(type, "Programmable"), False)
    End Sub

    Private Shared Function QuoteIdentifier(ByVal name As String) As String
        ' Trim removes spaces at both ends, and doubling "]" keeps the name inside one bracket
        ' pair, so " VEND]NAME " becomes "[VEND]]NAME]".
        Return "[" & Trim(name).Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' For example, "Programmable" produces
    ''' "CLSID\{3A6383B9-DFDE-4ED8-A66A-FD96D31F651B}\Programmable", with the GUID in upper case.
    ''' </summary>
    Private Shared Function GetSubKeyName(ByVal type As Type, ByVal subKeyName As String) As String
        Dim s As New StringBuilder
        s.Append("CLSID\{")
        s.Append(type.GUID.ToString.ToUpper)
        s.Append("}\")
        s.Append(subKeyName)
        Return s.ToString
    End Function
End Class
