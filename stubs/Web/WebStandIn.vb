' Stand-in for the internet as the add-in reaches it. The web addresses in the code stay as they are;
' a setting sends every request to this listener on 127.0.0.1: the web proxy (WebRequest.DefaultWebProxy
' or <system.net><defaultProxy>) for WebClient, SOAP and WCF, and https_proxy for HttpClient. It answers the CONNECT of an https address itself, with
' a certificate made here for the host names served and trusted in Mono's store for this user while it
' runs, and hands each request to the stand-in of that host (stubs/LicenseServer, stubs/Billing).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Public Class WebStandIn
    Implements IDisposable

    ''' <summary>A host's stand-in: (method, path, body) → the answer's content type and body.</summary>
    Public Delegate Function Answer(method As String, path As String, body As String) As Tuple(Of String, String)

    Private ReadOnly _hosts As New Dictionary(Of String, Answer)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _listener As New TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly _cert As X509Certificate2
    Private ReadOnly _root As Mono.Security.X509.X509Certificate
    Public ReadOnly Requests As New Concurrent.ConcurrentQueue(Of String)

    Public Sub New()
        LicenseServer.Serve(_hosts)
        Billing.Serve(_hosts)
        Dim rsa As New RSACryptoServiceProvider(2048)
        Dim cb As New Mono.Security.X509.X509CertificateBuilder(3)
        cb.SerialNumber = BitConverter.GetBytes(Now.Ticks)
        cb.IssuerName = "CN=MibeLor web stand-in " & Now.Ticks
        cb.SubjectName = cb.IssuerName
        cb.SubjectPublicKey = rsa
        cb.NotBefore = Now.AddDays(-1)
        cb.NotAfter = Now.AddDays(1)
        cb.Extensions.Add(New Mono.Security.X509.Extensions.SubjectAltNameExtension(Nothing, _hosts.Keys.ToArray, Nothing, Nothing))
        cb.Extensions.Add(New Mono.Security.X509.Extensions.BasicConstraintsExtension With {.CertificateAuthority = True})
        _root = New Mono.Security.X509.X509Certificate(cb.Sign(rsa))
        Dim p12 As New Mono.Security.X509.PKCS12 With {.Password = ""}
        p12.AddCertificate(_root)
        p12.AddPkcs8ShroudedKeyBag(rsa)
        _cert = New X509Certificate2(p12.GetBytes(), "")
        Mono.Security.X509.X509StoreManager.NewCurrentUser.TrustedRoot.Import(_root)
        Mono.Security.X509.X509StoreManager.CurrentUser.TrustedRoot.Import(_root)
        _listener.Start()
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>The proxy address to give the web setting.</summary>
    Public ReadOnly Property ProxyUri As String
        Get
            Return "http://127.0.0.1:" & CType(_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private Sub AcceptLoop()
        Try
            Do
                Dim c As TcpClient = _listener.AcceptTcpClient()
                Dim t As New Thread(Sub() Serve(c)) With {.IsBackground = True}
                t.Start()
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Serve(c As TcpClient)
        Using c
            Try
                c.ReceiveTimeout = 10000
                Dim s As Stream = c.GetStream()
                Dim head As List(Of String) = ReadHead(s)
                Dim parts() As String = head(0).Split(" "c)
                If parts(0) = "CONNECT" Then
                    Dim host As String = parts(1).Split(":"c)(0)
                    Write(s, "HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    Dim ssl As New Net.Security.SslStream(s)
                    ssl.AuthenticateAsServer(_cert, False, System.Security.Authentication.SslProtocols.Tls12, False)
                    Respond(ssl, host, ReadHead(ssl))
                Else
                    Respond(s, New Uri(parts(1)).Host, head)
                End If
            Catch ex As Exception
            End Try
        End Using
    End Sub

    ''' <summary>Answers one request (the connection closes after it).</summary>
    Private Sub Respond(s As Stream, host As String, head As List(Of String))
        Dim parts() As String = head(0).Split(" "c)
        Dim path As String = If(parts(1).StartsWith("/"), parts(1), New Uri(parts(1)).PathAndQuery)
        Dim length As Integer = 0
        For Each h As String In head
            If h.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then length = CInt(h.Substring(15).Trim)
            If h.StartsWith("Expect:", StringComparison.OrdinalIgnoreCase) Then Write(s, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
        Next
        Dim buf(length - 1) As Byte
        Dim read As Integer = 0
        While read < length
            Dim n As Integer = s.Read(buf, read, length - read)
            If n = 0 Then Exit While
            read += n
        End While
        Dim body As String = Encoding.UTF8.GetString(buf, 0, read)
        Requests.Enqueue(parts(0) & " https://" & host & path & " " & body)
        Dim a As Tuple(Of String, String) = Nothing
        If _hosts.ContainsKey(host) Then a = _hosts(host)(parts(0), path, body)
        Dim content() As Byte = Encoding.UTF8.GetBytes(If(a?.Item2, ""))
        Write(s, If(a Is Nothing, "HTTP/1.1 404 Not Found", "HTTP/1.1 200 OK") & vbCrLf & "Content-Type: " & If(a?.Item1, "text/plain") & vbCrLf &
              "Content-Length: " & content.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        s.Write(content, 0, content.Length)
        s.Flush()
    End Sub

    Private Shared Function ReadHead(s As Stream) As List(Of String)
        Dim lines As New List(Of String)
        Dim line As New StringBuilder
        Do
            Dim b As Integer = s.ReadByte()
            If b < 0 Then Exit Do
            If b = 10 Then
                If line.Length = 0 Then Exit Do
                lines.Add(line.ToString)
                line.Clear()
            ElseIf b <> 13 Then
                line.Append(ChrW(b))
            End If
        Loop
        Return lines
    End Function

    Private Shared Sub Write(s As Stream, text As String)
        Dim b() As Byte = Encoding.ASCII.GetBytes(text)
        s.Write(b, 0, b.Length)
        s.Flush()
    End Sub

    ''' <summary>Stops listening and takes the certificate out of the trusted store.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Stop()
        Mono.Security.X509.X509StoreManager.NewCurrentUser.TrustedRoot.Remove(_root)
        Mono.Security.X509.X509StoreManager.CurrentUser.TrustedRoot.Remove(_root)
    End Sub
End Class
