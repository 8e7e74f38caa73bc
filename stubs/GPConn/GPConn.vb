' Stand-in for the GP connector (TGPConn2018_x64 / TGPConn2018_x86), which can't be had here.
' GPOpen keeps the database and the other settings of the connection string it is given, adds the
' server and the credentials, opens the connection and returns a status text; a failure comes back
' as text.
Imports System.Data
Imports System.Data.SqlClient

Namespace TGPConn2018_x64
    Public Class TGPFunctions
        Public Function GPOpen(conn As SqlConnection, server As String, user As String, password As String) As String
            Return GPConnOpen.Open(conn, server, user, password, "x64")
        End Function
    End Class
End Namespace

Namespace TGPConn2018_x86
    Public Class TGPFunctions
        Public Function GPOpen(conn As SqlConnection, server As String, user As String, password As String) As String
            Return GPConnOpen.Open(conn, server, user, password, "x86")
        End Function
    End Class
End Namespace

Friend Module GPConnOpen
    Friend Function Open(conn As SqlConnection, server As String, user As String, password As String, build As String) As String
        Try
            Dim cs As New SqlConnectionStringBuilder(conn.ConnectionString)
            cs.DataSource = server
            cs.UserID = user
            cs.Password = password
            If conn.State = ConnectionState.Open Then conn.Close()
            conn.ConnectionString = cs.ConnectionString
            conn.Open()
            Return "GP2018 " & build & " " & conn.DataSource & "/" & conn.Database
        Catch ex As Exception
            Return "GPOpen failed: " & ex.Message
        End Try
    End Function
End Module
