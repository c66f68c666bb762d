' Stand-in for the mail relay the program names (SMTP.sendgrid.net in login.vb and SupportRaise.vb;
' the host is a setting pointing at this machine). It speaks the SMTP that Mono's
' System.Net.Mail.SmtpClient sends: EHLO/HELO, STARTTLS (certificate for "localhost"), AUTH LOGIN
' and PLAIN with the code's "apikey" login (offered only once STARTTLS is done, so a login never
' travels in clear), MAIL, RCPT, DATA, RSET, NOOP, QUIT. Every message it accepts is written as one
' file (envelope lines, then the raw message) into the outbox folder.
'
' Start: dotnet SmtpRelay.dll --outbox DIR --cert localhost.crt --key localhost.key [--ports 587,25]
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Module SmtpRelay
    ' The login the program's code sends: user "apikey" with the key of its SMTPApiKey setting.
    Const ApiKey As String = "<sendgrid-api-key>"
    ' ISO-8859-1 keeps every byte of the message as it came.
    ReadOnly Latin1 As Encoding = Encoding.Latin1
    Dim Outbox As String
    Dim Certificate As X509Certificate2

    <Runtime.InteropServices.DllImport("libc.so.6")>
    Private Function setenv(name As String, value As String, overwrite As Integer) As Integer
    End Function

    Function Main(args As String()) As Integer
        ' Before anything loads OpenSSL: allow the TLS 1.0 handshake that Mono's SmtpClient asks for.
        setenv("OPENSSL_CONF", Path.Combine(AppContext.BaseDirectory, "openssl.cnf"), 1)
        Dim ports = "587,25", certFile = "", keyFile = ""
        For i = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--outbox" : Outbox = args(i + 1)
                Case "--cert" : certFile = args(i + 1)
                Case "--key" : keyFile = args(i + 1)
                Case "--ports" : ports = args(i + 1)
            End Select
        Next
        If Outbox = "" OrElse certFile = "" OrElse keyFile = "" Then
            Console.Error.WriteLine("usage: SmtpRelay --outbox DIR --cert CRT --key KEY [--ports 587,25]")
            Return 2
        End If
        Directory.CreateDirectory(Outbox)
        Certificate = X509Certificate2.CreateFromPemFile(certFile, keyFile)
        For Each p In ports.Split(","c)
            ' The listener takes connections on the loopback address only, so unlike a relay on
            ' the network it can be reached from this machine alone.
            Dim l As New TcpListener(IPAddress.Loopback, Integer.Parse(p))
            l.Start()
            Console.WriteLine("SMTP relay stand-in on 127.0.0.1:" & p & ", outbox " & Path.GetFullPath(Outbox))
            Dim t As New Thread(Sub()
                                   Do
                                       Dim c = l.AcceptTcpClient()
                                       ThreadPool.QueueUserWorkItem(Sub(s) Serve(c))
                                   Loop
                               End Sub)
            t.Start()
        Next
        Thread.Sleep(Timeout.Infinite)
        Return 0
    End Function

    Private Sub Serve(client As TcpClient)
        Using client
            Dim stream As Stream = client.GetStream()
            Dim reader As New StreamReader(stream, Latin1)
            Dim tls = False, authed = False, from As String = Nothing
            Dim rcpts As New List(Of String)
            Dim send = Sub(line As String)
                           Dim b = Latin1.GetBytes(line & vbCrLf)
                           stream.Write(b, 0, b.Length)
                           stream.Flush()
                       End Sub
            Try
                send("220 localhost ESMTP relay stand-in")
                Do
                    Dim line = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    Dim verb = line.Split(" "c)(0).ToUpperInvariant()
                    Dim arg = If(line.Length > verb.Length, line.Substring(verb.Length + 1).Trim(), "")
                    Console.WriteLine("< " & If(verb = "AUTH", "AUTH " & arg.Split(" "c)(0), line))
                    Select Case verb
                        Case "EHLO"
                            from = Nothing : rcpts.Clear()
                            send("250-localhost")
                            send(If(tls, "250 AUTH LOGIN PLAIN", "250 STARTTLS"))
                        Case "HELO"
                            from = Nothing : rcpts.Clear()
                            send("250 localhost")
                        Case "STARTTLS"
                            If tls Then send("503 5.5.1 TLS already active") : Continue Do
                            send("220 2.0.0 Ready to start TLS")
                            Dim ssl As New SslStream(stream, False)
                            ssl.AuthenticateAsServer(Certificate)
                            stream = ssl
                            reader = New StreamReader(stream, Latin1)
                            tls = True : authed = False : from = Nothing : rcpts.Clear()
                        Case "AUTH"
                            authed = Authenticate(arg, reader, send)
                        Case "MAIL"
                            If Not authed Then send("530 5.7.0 Authentication required") : Continue Do
                            from = Address(arg)
                            rcpts.Clear()
                            send("250 2.1.0 Ok")
                        Case "RCPT"
                            If from Is Nothing Then send("503 5.5.1 MAIL first") : Continue Do
                            rcpts.Add(Address(arg))
                            send("250 2.1.5 Ok")
                        Case "DATA"
                            If rcpts.Count = 0 Then send("503 5.5.1 RCPT first") : Continue Do
                            send("354 End data with <CR><LF>.<CR><LF>")
                            Dim body As New StringBuilder()
                            Do
                                Dim l = reader.ReadLine()
                                If l Is Nothing Then Return
                                If l = "." Then Exit Do
                                If l.StartsWith(".") Then l = l.Substring(1)
                                body.Append(l).Append(vbCrLf)
                            Loop
                            ' The message is only written to the outbox and never passed on to its
                            ' recipients, unlike a real relay, and the 250 reply names the outbox
                            ' file in place of a queue id.
                            Dim name = Save(from, rcpts, body.ToString())
                            Console.WriteLine("  saved " & name)
                            send("250 2.0.0 Ok: queued as " & name)
                            from = Nothing : rcpts.Clear()
                        Case "RSET"
                            from = Nothing : rcpts.Clear()
                            send("250 2.0.0 Ok")
                        Case "NOOP"
                            send("250 2.0.0 Ok")
                        Case "QUIT"
                            send("221 2.0.0 Bye")
                            Exit Do
                        Case Else
                            send("502 5.5.2 Command not recognized")
                    End Select
                Loop
            Catch ex As Exception
                Console.WriteLine("  connection ended: " & If(ex.InnerException, ex).Message)
            End Try
        End Using
    End Sub

    ' AUTH PLAIN [initial] or AUTH LOGIN [user]; True when the login is one the code sends.
    Private Function Authenticate(arg As String, reader As StreamReader, send As Action(Of String)) As Boolean
        Dim parts = arg.Split(" "c)
        Dim mech = parts(0).ToUpperInvariant()
        Dim user As String, pass As String
        Dim decode = Function(s As String) Encoding.UTF8.GetString(Convert.FromBase64String(s.Trim()))
        Try
            If mech = "PLAIN" Then
                Dim data = If(parts.Length > 1, parts(1), Nothing)
                If data Is Nothing Then send("334 ") : data = reader.ReadLine()
                Dim f = decode(data).Split(ChrW(0))
                user = f(1) : pass = f(2)
            ElseIf mech = "LOGIN" Then
                If parts.Length > 1 Then
                    user = decode(parts(1))
                Else
                    send("334 VXNlcm5hbWU6") : user = decode(reader.ReadLine())
                End If
                send("334 UGFzc3dvcmQ6") : pass = decode(reader.ReadLine())
            Else
                send("504 5.5.4 Unrecognized authentication type")
                Return False
            End If
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is IndexOutOfRangeException
            send("501 5.5.2 Cannot decode response")
            Return False
        End Try
        ' Only the one fixed user and key are accepted here, and any other login gets 535.
        If user = "apikey" AndAlso pass = ApiKey Then
            send("235 2.7.0 Authentication successful")
            Return True
        End If
        send("535 5.7.8 Authentication credentials invalid")
        Return False
    End Function

    ' "FROM:<a@b> SIZE=1" -> "a@b"
    Private Function Address(arg As String) As String
        Dim s = arg.Substring(arg.IndexOf(":"c) + 1).Trim()
        Dim e = s.IndexOf(">"c)
        If s.StartsWith("<") AndAlso e > 0 Then Return s.Substring(1, e - 1)
        Return s.Split(" "c)(0)
    End Function

    ' One file per message: Envelope-From / Envelope-To lines, then the message as received.
    Private Function Save(from As String, rcpts As List(Of String), message As String) As String
        Dim name = "smtp-" & DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".eml"
        Dim text As New StringBuilder()
        text.Append("Envelope-From: ").Append(from).Append(vbCrLf)
        For Each r In rcpts
            text.Append("Envelope-To: ").Append(r).Append(vbCrLf)
        Next
        text.Append(message)
        ' Written under a temporary name and then renamed, so a reader never sees half a message.
        Dim tmp = Path.Combine(Outbox, name & ".part")
        File.WriteAllBytes(tmp, Latin1.GetBytes(text.ToString()))
        File.Move(tmp, Path.Combine(Outbox, name))
        Return name
    End Function
End Module
