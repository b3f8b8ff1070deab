' Test-side stand-ins for the outside servers the program talks to, on 127.0.0.1 at a free port: the SMS gateways
' (reached as an HTTP proxy, so the program's own gateway URLs stay as they are) and the SMTP mail server (with STARTTLS).
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

''' <summary>
''' Base for the loopback servers. The listener is bound to port 0 so the system picks a free port.
''' A background thread accepts clients and hands each one to the thread pool. Each subclass's Serve
''' holds one whole conversation on that connection. Dispose stops the listener, which ends the
''' accept loop.
''' </summary>
Friend MustInherit Class LocalServer
    Implements IDisposable
    Private ReadOnly Listener As New TcpListener(IPAddress.Loopback, 0)
    Public ReadOnly Port As Integer

    Protected Sub New()
        Listener.Start()
        ' Read after Start, because only the bound listener's endpoint carries the port the system
        ' chose, not the 0 it was asked for.
        Port = CType(Listener.LocalEndpoint, IPEndPoint).Port
        ' A background thread, so a server left undisposed does not keep the test process alive.
        Dim T As New Thread(AddressOf AcceptAll) With {.IsBackground = True}
        T.Start()
    End Sub

    Private Sub AcceptAll()
        ' Stop in Dispose makes the blocking AcceptTcpClient throw one of the two caught
        ' exceptions, so the loop ends quietly.
        Try
            Do
                ' Each client goes to the thread pool so that a slow conversation does not hold up
                ' accepting the next connection.
                ThreadPool.QueueUserWorkItem(AddressOf Talk, Listener.AcceptTcpClient())
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Talk(ByVal Client As Object)
        ' Leaving the Using closes the stream and the client, so a conversation ends the moment
        ' Serve returns or throws.
        Using C As TcpClient = DirectCast(Client, TcpClient), S As NetworkStream = C.GetStream()
            Try
                ' AutoFlush sends each reply before the next line is read, which the request-reply
                ' protocols here rely on. CRLF is the line ending that HTTP and SMTP use.
                ' UTF8Encoding(False) writes no byte-order mark ahead of the first reply. A client
                ' that drops the connection or fails the TLS handshake ends only its own
                ' conversation.
                Serve(New StreamReader(S, Encoding.UTF8), New StreamWriter(S, New UTF8Encoding(False)) With {.NewLine = vbCrLf, .AutoFlush = True})
            Catch ex As IOException
            Catch ex As System.Security.Authentication.AuthenticationException
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Gets a reader and a writer on the same network stream and runs one conversation on them.
    ''' </summary>
    Protected MustOverride Sub Serve(ByVal R As StreamReader, ByVal W As StreamWriter)

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Stop()
    End Sub
End Class

' An SMS gateway behind an HTTP proxy: point WebRequest.DefaultWebProxy (or http_proxy) at ProxyUrl. Each request's
' full URL is kept in Requests and answered 200 with Reply(url).
Friend Class SmsGateway
    Inherits LocalServer
    ''' <summary>
    ''' Filled from thread-pool threads, so additions take the list's lock.
    ''' </summary>
    Public ReadOnly Requests As New List(Of String)
    ''' <summary>
    ''' Serve adds the URL before calling Reply, so the first request gets the reply ending "Id_1".
    ''' </summary>
    Public Reply As Func(Of String, String) = Function(Url) "The messages has been sent. Message Id_" & Requests.Count

    Public ReadOnly Property ProxyUrl As String
        Get
            Return "http://127.0.0.1:" & Port & "/"
        End Get
    End Property

    Protected Overrides Sub Serve(ByVal R As StreamReader, ByVal W As StreamWriter)
        ' The two appended spaces make Split always yield an element at index 1, so an empty
        ' request line gives an empty target instead of an error. The header loop stops at the
        ' blank line. In VB, Nothing compares equal to "", so it also stops at the end of the
        ' stream.
        Dim Target As String = Split(R.ReadLine() & "  ")(1), Host As String = "", L As String = R.ReadLine()
        Do While L <> ""
            ' Mid from 6 skips the five characters of "Host:", and Trim removes the space. For
            ' example, "Host: a.b:80" gives "a.b:80".
            If L.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then Host = Trim(Mid(L, 6))
            L = R.ReadLine()
        Loop
        If Target.StartsWith("/") Then Target = "http://" & Host & Target
        SyncLock Requests
            Requests.Add(Target)
        End SyncLock
        Dim Body As String = Reply(Target)
        ' Content-Length counts UTF-8 bytes, not characters, so a non-ASCII body is framed
        ' correctly. Connection: close matches the single request served per connection.
        W.Write("HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/html; charset=utf-8" & vbCrLf & "Content-Length: " & Encoding.UTF8.GetByteCount(Body) & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & Body)
    End Sub
End Class

' A mail server: takes each mail (HELO/EHLO, STARTTLS, MAIL, RCPT, DATA, RSET, QUIT) and keeps it in Mails. Offers no
' AUTH. STARTTLS uses a self-signed localhost certificate made by openssl: a client must trust it through
' ServicePointManager.ServerCertificateValidationCallback.
Friend Class SmtpServer
    Inherits LocalServer
    ''' <summary>
    ''' One message envelope, with the recipients in the order their RCPT lines came.
    ''' </summary>
    Friend Class Mail
        Public From As String, [To] As New List(Of String), Data As String
    End Class
    ''' <summary>
    ''' Added to from thread-pool threads, so additions take the list's lock.
    ''' </summary>
    Public ReadOnly Mails As New List(Of Mail)

    ''' <summary>
    ''' M is the message being built. It starts afresh on MAIL, on RSET and after each DATA.
    ''' </summary>
    Protected Overrides Sub Serve(ByVal R As StreamReader, ByVal W As StreamWriter)
        Dim M As New Mail
        W.WriteLine("220 localhost ESMTP")
        Do
            Dim L As String = R.ReadLine()
            If L Is Nothing Then Exit Do
            Select Case UCase(Split(L & " ")(0))
                ' STARTTLS is offered only while the reader still sits on the plain network
                ' stream. After the upgrade its base stream is the SslStream, so EHLO gets a bare
                ' 250.
                Case "EHLO", "HELO" : W.WriteLine(If(TypeOf R.BaseStream Is SslStream, "250 localhost", "250-localhost" & vbCrLf & "250 STARTTLS"))
                Case "STARTTLS"
                    W.WriteLine("220 Ready to start TLS")
                    Dim T As New SslStream(R.BaseStream)
                    T.AuthenticateAsServer(Cert.Value)
                    ' The reader and writer are replaced, so every later line is read and written
                    ' through TLS.
                    R = New StreamReader(T, Encoding.UTF8) : W = New StreamWriter(T, New UTF8Encoding(False)) With {.NewLine = vbCrLf, .AutoFlush = True}
                ' A new MAIL discards the recipients of any message not yet sent with DATA.
                Case "MAIL" : M = New Mail With {.From = Addr(L)} : W.WriteLine("250 OK")
                Case "RCPT" : M.To.Add(Addr(L)) : W.WriteLine("250 OK")
                Case "RSET" : M = New Mail : W.WriteLine("250 OK")
                Case "DATA"
                    W.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                    Dim Data As New StringBuilder, D As String = R.ReadLine()
                    ' Reads up to a lone "." or the end of the stream. A dot-stuffed line such as
                    ' "..x" is stored as ".x", and each line gets its CRLF back.
                    Do Until D Is Nothing OrElse D = "."
                        Data.Append(If(D.StartsWith(".."), Mid(D, 2), D)).Append(vbCrLf)
                        D = R.ReadLine()
                    Loop
                    M.Data = Data.ToString()
                    SyncLock Mails
                        Mails.Add(M)
                    End SyncLock
                    M = New Mail
                    W.WriteLine("250 OK queued")
                Case "QUIT" : W.WriteLine("221 Bye") : Exit Do
                ' Any other command, AUTH included, gets 502.
                Case Else : W.WriteLine("502 Command not implemented")
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Built once, on the first STARTTLS, and shared by all connections afterwards. Lazy's default
    ''' mode also makes concurrent first uses wait for a single build.
    ''' </summary>
    Private Shared ReadOnly Cert As New Lazy(Of X509Certificate2)(
        Function()
            Dim D As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
            Directory.CreateDirectory(D)
            ' The first run makes an unencrypted key and a self-signed certificate for
            ' CN=localhost, valid for one day. The second packs both into a PKCS#12 file with the
            ' password "x".
            For Each A In {"req -x509 -newkey rsa:2048 -nodes -subj /CN=localhost -days 1 -keyout key.pem -out cert.pem",
                           "pkcs12 -export -passout pass:x -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 -inkey key.pem -in cert.pem -out cert.pfx"}
                Using P As Process = Process.Start(New ProcessStartInfo("openssl", A) With {.WorkingDirectory = D, .UseShellExecute = False, .RedirectStandardError = True})
                    ' Standard error is read to the end before waiting, so a full pipe cannot
                    ' stall openssl while this thread waits.
                    P.StandardError.ReadToEnd() : P.WaitForExit()
                End Using
            Next
            ' The password matches -passout. Once the certificate is loaded into memory, the
            ' temporary folder and its key files are deleted.
            Dim C As New X509Certificate2(Path.Combine(D, "cert.pfx"), "x", X509KeyStorageFlags.Exportable)
            Directory.Delete(D, True)
            Return C
        End Function)

    Private Shared Function Addr(ByVal Line As String) As String
        ' "MAIL FROM:<a@b>" gives "a@b". Without angle brackets, the text after the first colon is
        ' trimmed, so "RCPT TO: x@y" gives "x@y".
        Return If(InStr(Line, "<") > 0, Split(Split(Line, "<", 2)(1), ">")(0), Trim(Mid(Line, InStr(Line, ":") + 1)))
    End Function
End Class
