' Stand-in server for the sites the program calls and cannot reach here: www.reg.meltaria.ac.th
' (http and https), wikimapia.org, bit.ly and updates.example. It listens on 127.0.0.1 as an HTTP
' proxy (the start command points http_proxy/https_proxy at it): absolute-URI requests are answered
' by host and path, CONNECT host:443 is answered 200 and then served over TLS with a certificate made
' here for those names. Pages come from Pages.vb, computed from the data file on every request.
' Usage: mono StandInServer.exe [port] [data file]   (or STANDIN_PORT, STANDIN_DATA; default 8118 and
' data.xml beside the program). Before listening it makes a self-signed certificate for those names,
' standin.crt/standin.pfx beside the program (or in STANDIN_CERT_DIR), when the pfx there is missing or
' loads without its private key (as Mono does for some keys it writes); the start command trusts it
' for the user with: cert-sync --user standin.crt
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading
Imports Mono.Security.X509.Extensions

Public Class Request
    Public Method, Scheme, Host, Path, SessionId As String
    Public Params As New Dictionary(Of String, String)
End Class

Public Class Response
    Public Status As String = "200 OK"
    Public Body As String = ""
    Public Headers As New List(Of String)
End Class

Module Proxy
    Public ReadOnly Hosts As String() = {"www.reg.meltaria.ac.th", "wikimapia.org", "bit.ly", "updates.example"}
    Public DataFile As String
    Private cert As X509Certificate2

    Sub Main(args As String())
        Dim port As Integer = CInt(If(args.Length > 0, args(0), If(Environment.GetEnvironmentVariable("STANDIN_PORT"), "8118")))
        DataFile = Path.GetFullPath(If(args.Length > 1, args(1), If(Environment.GetEnvironmentVariable("STANDIN_DATA"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.xml"))))
        cert = LoadCert(If(Environment.GetEnvironmentVariable("STANDIN_CERT_DIR"), AppDomain.CurrentDomain.BaseDirectory))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("StandInServer: proxy on 127.0.0.1:{0}, data {1}", port, DataFile)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub() Serve(client))
        Loop
    End Sub

    ''' <summary>Loads the server certificate, making a self-signed one for Hosts again while the pfx is missing or loads without its private key.</summary>
    Private Function LoadCert(dir As String) As X509Certificate2
        Dim pfx As String = Path.Combine(dir, "standin.pfx")
        Do While Not File.Exists(pfx) OrElse Not New X509Certificate2(pfx, "standin").HasPrivateKey
            Dim key As New RSACryptoServiceProvider(2048)
            Dim b As New Mono.Security.X509.X509CertificateBuilder(3)
            Dim serial As Byte() = Guid.NewGuid().ToByteArray()
            serial(0) = serial(0) And &H7F
            b.SerialNumber = serial
            ' A subject of its own per certificate, so the user store (named by subject hash) keeps each one apart.
            b.SubjectName = "CN=www.reg.meltaria.ac.th, O=Class Schedule stand-in server, OU=" & Date.UtcNow.ToString("yyyyMMddHHmmss")
            b.IssuerName = b.SubjectName
            b.NotBefore = Date.UtcNow.AddDays(-1)
            b.NotAfter = Date.UtcNow.AddYears(10)
            b.SubjectPublicKey = key
            b.Hash = "SHA256"
            b.Extensions.Add(New BasicConstraintsExtension() With {.CertificateAuthority = True})
            b.Extensions.Add(New SubjectAltNameExtension(New String() {}, Hosts, New String() {}, New String() {}))
            Dim der As Byte() = b.Sign(key)
            Dim p12 As New Mono.Security.X509.PKCS12() With {.Password = "standin"}
            p12.AddCertificate(New Mono.Security.X509.X509Certificate(der))
            p12.AddPkcs8ShroudedKeyBag(key)
            File.WriteAllBytes(pfx, p12.GetBytes())
            File.WriteAllText(Path.Combine(dir, "standin.crt"), "-----BEGIN CERTIFICATE-----" & vbLf &
                Convert.ToBase64String(der, Base64FormattingOptions.InsertLineBreaks) & vbLf & "-----END CERTIFICATE-----" & vbLf)
        Loop
        Return New X509Certificate2(pfx, "standin")
    End Function

    Private Sub Serve(client As TcpClient)
        Try
            Using client
                Dim s As Stream = client.GetStream()
                Dim head As String() = ReadHead(s)
                If head Is Nothing Then Return
                Dim tunnelHost As String = Nothing
                If head(0).StartsWith("CONNECT ") Then
                    tunnelHost = head(0).Split(" "c)(1).Split(":"c)(0).ToLowerInvariant()
                    WriteAscii(s, "HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    Dim ssl As New SslStream(s, False)
                    ssl.AuthenticateAsServer(cert, False, SslProtocols.Tls12 Or SslProtocols.Tls11 Or SslProtocols.Tls, False)
                    s = ssl
                    head = ReadHead(s)
                    If head Is Nothing Then Return
                End If
                Handle(s, head, tunnelHost)
                s.Flush()
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("StandInServer: " & ex.Message)
        End Try
    End Sub

    ''' <summary>Reads the request line and headers, up to the blank line.</summary>
    Private Function ReadHead(s As Stream) As String()
        Dim buf As New MemoryStream()
        Do
            Dim c As Integer = s.ReadByte()
            If c < 0 Then Return Nothing
            buf.WriteByte(CByte(c))
            Dim n As Long = buf.Length
            If n >= 4 AndAlso buf.GetBuffer()(n - 1) = 10 AndAlso buf.GetBuffer()(n - 3) = 10 Then Exit Do
        Loop
        Return Encoding.UTF8.GetString(buf.ToArray()).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Sub Handle(s As Stream, head As String(), tunnelHost As String)
        Dim line As String() = head(0).Split(" "c)
        Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each h As String In head.Skip(1)
            Dim i As Integer = h.IndexOf(":"c)
            If i > 0 Then headers(h.Substring(0, i).Trim()) = h.Substring(i + 1).Trim()
        Next
        Dim url As Uri
        If line(1).StartsWith("/") Then
            url = New Uri(If(tunnelHost Is Nothing, "http", "https") & "://" & If(tunnelHost, headers("Host")) & line(1))
        Else
            url = New Uri(line(1))
        End If
        Dim req As New Request With {.Method = line(0).ToUpperInvariant(), .Scheme = url.Scheme, .Host = url.Host.ToLowerInvariant(), .Path = url.AbsolutePath}
        AddParams(req.Params, url.Query.TrimStart("?"c))
        If headers.ContainsKey("Content-Length") Then
            If headers.ContainsKey("Expect") Then WriteAscii(s, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            Dim body(CInt(headers("Content-Length")) - 1) As Byte
            Dim got As Integer = 0
            While got < body.Length
                Dim n As Integer = s.Read(body, got, body.Length - got)
                If n <= 0 Then Exit While
                got += n
            End While
            AddParams(req.Params, Encoding.UTF8.GetString(body, 0, got))
        End If
        If headers.ContainsKey("Cookie") Then
            For Each c As String In headers("Cookie").Split(";"c)
                If c.Trim().StartsWith("JSESSIONID=") Then req.SessionId = c.Trim().Substring(11)
            Next
        End If
        Dim resp As Response
        Try
            resp = Pages.Answer(req)
        Catch ex As Exception
            resp = New Response With {.Status = "500 Internal Server Error", .Body = WebUtility.HtmlEncode(ex.ToString())}
        End Try
        Console.WriteLine("{0} {1} -> {2}", req.Method, url, resp.Status)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(resp.Body)
        Dim sb As New StringBuilder("HTTP/1.1 " & resp.Status & vbCrLf)
        sb.Append("Content-Type: text/html; charset=utf-8" & vbCrLf & "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf)
        For Each h As String In resp.Headers
            sb.Append(h & vbCrLf)
        Next
        WriteAscii(s, sb.Append(vbCrLf).ToString())
        If req.Method <> "HEAD" Then s.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>Adds the pairs of a query string or a url-encoded form body.</summary>
    Private Sub AddParams(params As Dictionary(Of String, String), text As String)
        For Each pair As String In text.Split("&"c)
            If pair = "" Then Continue For
            Dim kv As String() = pair.Split(New Char() {"="c}, 2)
            params(Uri.UnescapeDataString(kv(0).Replace("+", " "))) = If(kv.Length > 1, Uri.UnescapeDataString(kv(1).Replace("+", " ")), "")
        Next
    End Sub

    Private Sub WriteAscii(s As Stream, text As String)
        Dim b As Byte() = Encoding.UTF8.GetBytes(text)
        s.Write(b, 0, b.Length)
    End Sub
End Module
