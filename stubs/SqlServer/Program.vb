' Stands in for: Microsoft SQL Server (the GP system database DYNAMICS, the company TWO and master),
' as the add-in reaches it through System.Data.SqlClient. Each database is a SQLite file
' <dataFolder>/<DB>.sqlite, made at first start from seed/<DB>.sql (T-SQL, run through this program).
'
' Usage: mono SqlServer.exe <port> <dataFolder> [seedFolder]
'   Listens on 127.0.0.1:<port>. The seed folder defaults to the first "seed" folder found at or above
'   the program's own folder (stubs/SqlServer/seed for bin/Debug/net48/SqlServer.exe). Stop it with kill
'   (or Ctrl+C): every statement is already committed to its SQLite file.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Public Module Server
    Private DataDir As String

    Public Function FileOf(db As String) As String
        Return Path.Combine(DataDir, Canon(db) & ".sqlite")
    End Function

    ''' <summary>The databases: master first, then each SQLite file in the data folder.</summary>
    Public Function Names() As List(Of String)
        Dim others = Directory.GetFiles(DataDir, "*.sqlite").Select(Function(f) Path.GetFileNameWithoutExtension(f)).
            Where(Function(n) Not n.Equals("master", StringComparison.OrdinalIgnoreCase)).OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase)
        Return {"master"}.Concat(others).ToList()
    End Function

    Public Function Exists(db As String) As Boolean
        Return Names().Contains(db, StringComparer.OrdinalIgnoreCase)
    End Function

    Public Function Canon(db As String) As String
        Return If(Names().FirstOrDefault(Function(n) n.Equals(db, StringComparison.OrdinalIgnoreCase)), db)
    End Function

    Private Function FindSeed() As String
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While d IsNot Nothing
            If Directory.Exists(Path.Combine(d.FullName, "seed")) Then Return Path.Combine(d.FullName, "seed")
            d = d.Parent
        End While
        Return Nothing
    End Function

    Public Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: mono SqlServer.exe <port> <dataFolder> [seedFolder]")
            Return 2
        End If
        DataDir = Path.GetFullPath(args(1))
        Directory.CreateDirectory(DataDir)
        Fn.RegisterAll()
        Dim seeds = If(args.Length > 2, args(2), FindSeed())
        Dim fresh As New List(Of String)
        If Not File.Exists(FileOf("master")) Then fresh.Add("master")
        If seeds IsNot Nothing Then
            For Each f In Directory.GetFiles(seeds, "*.sql")
                If Not File.Exists(FileOf(Path.GetFileNameWithoutExtension(f))) Then fresh.Add(Path.GetFileNameWithoutExtension(f))
            Next
        End If
        For Each db In fresh ' all files exist before any seed runs, so seeds may name each other
            Mono.Data.Sqlite.SqliteConnection.CreateFile(Path.Combine(DataDir, db & ".sqlite"))
        Next
        For Each db In fresh
            Dim seed = If(seeds Is Nothing, Nothing, Path.Combine(seeds, db & ".sql"))
            If seed Is Nothing OrElse Not File.Exists(seed) Then Continue For
            Dim s As New Session("sa", db, 0)
            Try
                s.Run(File.ReadAllText(seed))
                Console.WriteLine("seeded " & db & " from " & seed)
            Catch e As SqlError
                Console.Error.WriteLine("seed " & seed & " line " & e.LineNo & ": " & e.Message)
                s.Close()
                For Each f In fresh
                    File.Delete(FileOf(f))
                Next
                Return 1
            Finally
                s.Close()
            End Try
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0) & ", data in " & DataDir)
        Do
            Dim c = listener.AcceptTcpClient()
            c.NoDelay = True
            Dim conn As New TdsConnection(c)
            Dim t As New Threading.Thread(AddressOf conn.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function
End Module
