' Stand-in for the file server the program names: ftp://ftp.support.example/SupportFiles/Support/
' (SupportRaise.vb: a ticket's image) and ftp://<fixed IP>/Tutorial/PDF/ and /Tutorial/Video/
' (TutorialUpload.vb uploads, TutorialViewAll.vb downloads); their base URLs are settings pointing
' at 127.0.0.1. It serves a root folder over FTP (passive mode) to Mono's FtpWebRequest with the
' commands it sends for what the code does: USER, PASS, OPTS, PWD, CWD, TYPE, PASV, NLST, MKD,
' STOR, RETR, QUIT, accepting the logins the code sends. A missing folder or file is answered with
' 550, as a real server does (the code makes a ticket's or tutorial's folder when listing it gives
' 550).
'
' Start: dotnet FtpServer.dll --root DIR [--port 21]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module FtpServer
    ' The logins the program's code sends: the support upload and the tutorial downloads use the
    ' first, the tutorial uploads the second.
    ReadOnly Logins As String()() = {({"<ftp-user>", "<ftp-password>"}), ({"<FTP_USER>", "<FTP_PASSWORD>"})}
    ' The folders the real server already holds; the program makes only the per-ticket and
    ' per-tutorial folders below them.
    ReadOnly BaseFolders As String() = {"SupportFiles/Support", "Tutorial/PDF", "Tutorial/Video"}
    ReadOnly Utf8 As New UTF8Encoding(False)
    Dim Root As String

    Function Main(args As String()) As Integer
        Dim port = 21
        For i = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--root" : Root = Path.GetFullPath(args(i + 1))
                Case "--port" : port = Integer.Parse(args(i + 1))
            End Select
        Next
        If Root = "" Then
            Console.Error.WriteLine("usage: FtpServer --root DIR [--port 21]")
            Return 2
        End If
        For Each f In BaseFolders
            Directory.CreateDirectory(Path.Combine(Root, f))
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("FTP server stand-in on 127.0.0.1:" & port & ", root " & Root)
        Do
            Dim c = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub(s) Serve(c))
        Loop
    End Function

    Private Sub Serve(client As TcpClient)
        Dim user As String = Nothing, loggedIn = False, cwd = "/"
        Dim pasv As TcpListener = Nothing
        Using client
            Dim stream = client.GetStream()
            Dim reader As New StreamReader(stream, Utf8)
            Dim send = Sub(line As String)
                           Dim b = Utf8.GetBytes(line & vbCrLf)
                           stream.Write(b, 0, b.Length)
                       End Sub
            ' Opens the passive data connection the client asked for, runs the transfer, closes it.
            Dim transfer = Sub(work As Action(Of NetworkStream))
                               If pasv Is Nothing Then send("425 Use PASV first") : Return
                               send("150 Opening data connection")
                               Using data = pasv.AcceptTcpClient()
                                   work(data.GetStream())
                               End Using
                               pasv.Stop() : pasv = Nothing
                               send("226 Transfer complete")
                           End Sub
            Try
                send("220 FTP server stand-in ready")
                Do
                    Dim line = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    Dim verb = line.Split(" "c)(0).ToUpperInvariant()
                    Dim arg = If(line.Length > verb.Length, line.Substring(verb.Length + 1), "")
                    Console.WriteLine("< " & If(verb = "PASS", "PASS ***", line))
                    If Not loggedIn AndAlso Array.IndexOf({"USER", "PASS", "OPTS", "QUIT"}, verb) < 0 Then
                        send("530 Not logged in") : Continue Do
                    End If
                    Dim vpath = Resolve(cwd, arg)
                    Dim local = LocalPath(vpath)
                    Select Case verb
                        Case "USER"
                            user = arg : loggedIn = False
                            send("331 Password required for " & user)
                        Case "PASS"
                            loggedIn = Logins.Any(Function(l) l(0) = user AndAlso l(1) = arg)
                            send(If(loggedIn, "230 User logged in", "530 Login incorrect"))
                        Case "OPTS" : send("200 OK")
                        ' Any TYPE argument gets 200 here, but no conversion follows: transfers
                        ' copy bytes unchanged, whereas an FTP server in ASCII type converts line
                        ' endings.
                        Case "TYPE" : send("200 Type set to " & arg)
                        Case "PWD" : send("257 """ & cwd & """ is the current directory")
                        Case "CWD"
                            If Directory.Exists(local) Then
                                cwd = vpath : send("250 Directory changed to " & cwd)
                            Else
                                send("550 " & vpath & ": No such directory")
                            End If
                        Case "PASV"
                            If pasv IsNot Nothing Then pasv.Stop()
                            pasv = New TcpListener(IPAddress.Loopback, 0)
                            pasv.Start()
                            Dim p = CType(pasv.LocalEndpoint, IPEndPoint).Port
                            send("227 Entering Passive Mode (127,0,0,1," & (p \ 256) & "," & (p Mod 256) & ")")
                        Case "NLST"
                            Dim entries As String()
                            If Directory.Exists(local) Then
                                entries = Directory.GetFileSystemEntries(local).OrderBy(Function(e) e, StringComparer.Ordinal).ToArray()
                            ElseIf File.Exists(local) Then
                                entries = {local}
                            Else
                                send("550 " & vpath & ": No such file or directory") : Continue Do
                            End If
                            Dim text As New StringBuilder()
                            For Each e In entries
                                text.Append(Path.GetFileName(e)).Append(vbCrLf)
                            Next
                            transfer(Sub(d) d.Write(Utf8.GetBytes(text.ToString())))
                        Case "MKD"
                            If Directory.Exists(local) OrElse File.Exists(local) Then
                                send("550 " & vpath & ": File exists")
                            ElseIf Not Directory.Exists(Path.GetDirectoryName(local)) Then
                                send("550 " & vpath & ": No such file or directory")
                            Else
                                Directory.CreateDirectory(local)
                                send("257 """ & vpath & """ created")
                            End If
                        Case "STOR"
                            If vpath = "/" OrElse Directory.Exists(local) OrElse Not Directory.Exists(Path.GetDirectoryName(local)) Then
                                send("550 " & vpath & ": Cannot store there") : Continue Do
                            End If
                            transfer(Sub(d)
                                         Using f = File.Create(local)
                                             d.CopyTo(f)
                                         End Using
                                     End Sub)
                            Console.WriteLine("  stored " & local)
                        Case "RETR"
                            If Not File.Exists(local) Then send("550 " & vpath & ": No such file") : Continue Do
                            transfer(Sub(d)
                                         Using f = File.OpenRead(local)
                                             f.CopyTo(d)
                                         End Using
                                     End Sub)
                        Case "QUIT"
                            send("221 Goodbye")
                            Exit Do
                        Case Else
                            send("502 Command not implemented")
                    End Select
                Loop
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is SocketException
                Console.WriteLine("  connection ended: " & ex.Message)
            Finally
                If pasv IsNot Nothing Then pasv.Stop()
            End Try
        End Using
    End Sub

    ' The absolute path on the server for a command's argument, "." and ".." applied (never above /).
    Private Function Resolve(cwd As String, arg As String) As String
        Dim parts As New List(Of String)
        Dim full = If(arg.StartsWith("/"), arg, cwd & "/" & arg)
        For Each p In full.Split("/"c)
            If p = "" OrElse p = "." Then Continue For
            If p = ".." Then
                If parts.Count > 0 Then parts.RemoveAt(parts.Count - 1)
            Else
                parts.Add(p)
            End If
        Next
        Return "/" & String.Join("/", parts)
    End Function

    Private Function LocalPath(vpath As String) As String
        Return Path.Combine(Root, vpath.TrimStart("/"c))
    End Function
End Module
