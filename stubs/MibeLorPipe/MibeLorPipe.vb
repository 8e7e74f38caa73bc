' Stand-in for the MibeLor helper at the other end of the connection feed: the server of the named
' pipe "MibeLorParams". It reads what the add-in writes there, one line per connection change, and
' keeps each line (the program prints them). Run: mono MibeLorPipe.exe
Imports System.Collections.Concurrent
Imports System.IO
Imports System.IO.Pipes

Public Class MibeLorPipe
    Implements IDisposable

    Public ReadOnly Lines As New BlockingCollection(Of String)
    Private ReadOnly _pipe As New NamedPipeServerStream("MibeLorParams", PipeDirection.In)

    Public Sub New()
        Dim t As New Threading.Thread(AddressOf Read) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Read()
        Try
            _pipe.WaitForConnection()
            Using r As New StreamReader(_pipe)
                Do
                    Dim line As String = r.ReadLine()
                    If line Is Nothing Then Exit Do
                    Lines.Add(line)
                Loop
            End Using
        Catch ex As Exception
        End Try
        Lines.CompleteAdding()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _pipe.Dispose()
    End Sub

    Public Shared Sub Main()
        Using p As New MibeLorPipe
            For Each line As String In p.Lines.GetConsumingEnumerable()
                Console.WriteLine(line)
            Next
        End Using
    End Sub
End Class
