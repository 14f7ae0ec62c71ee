' Stand-in for the servers the program calls, reached through http_proxy: www.geocaching.com
' (sign-in, cookie check page, OAuth token, icons), api.groundspeak.com (geocaches with their
' images, the user and the quota), the image host img.spoilers.example and the update server's
' currentversion.dat. It answers plain proxy requests and CONNECT tunnels (TLS with the stand-in
' certificate), from the data folder: caches.txt (code;image file;caption), user.txt
' (name;full calls remaining;their seconds to live), images/ and currentversion.dat.
' Usage: Server.exe port dataFolder certificate.pfx
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

''' <summary>
''' Gives each accepted connection its own background thread, reads only the request head and never
''' a body even when Content-Length is sent, then answers once and closes, unlike an HTTP server,
''' which reads the body and may keep the connection open for further requests.
''' </summary>
Module Server
    Private Const ImageHost As String = "img.spoilers.example"
    Private dataDir As String
    Private certificate As X509Certificate2
    Private ReadOnly issued As New List(Of String)   ' cookies and tokens handed out
    Private userName As String
    Private callsRemaining As Integer
    Private secondsToLive As Integer

    Sub Main(ByVal args() As String)
        dataDir = args(1)
        certificate = New X509Certificate2(args(2), "")
        Dim user() As String = File.ReadAllText(Path.Combine(dataDir, "user.txt")).Trim().Split(";"c)
        userName = user(0)
        callsRemaining = CInt(user(1))
        secondsToLive = CInt(user(2))
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("stand-in server on 127.0.0.1:" & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim stream As Stream = client.GetStream()
                Dim request As Dictionary(Of String, String) = ReadRequest(stream)
                Dim url As String = request("target")
                If request("method") = "CONNECT" Then
                    Dim host As String = url.Split(":"c)(0)
                    Dim ok As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    stream.Write(ok, 0, ok.Length)
                    Dim tls As New SslStream(stream)
                    ' Every tunnelled host gets this same certificate, and no client certificate
                    ' is asked for, whereas each real host presents its own certificate.
                    tls.AuthenticateAsServer(certificate, False, SslProtocols.Tls12, False)
                    stream = tls
                    request = ReadRequest(stream)
                    url = "https://" & host & request("target")
                End If
                Answer(stream, New Uri(url), request)
                stream.Flush()
            End Using
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>Reads the request line and headers; the keys are "method", "target" and the lowercased header names.</summary>
    Private Function ReadRequest(ByVal stream As Stream) As Dictionary(Of String, String)
        Dim head As New StringBuilder
        Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Throw New IOException("connection closed")
            head.Append(ChrW(b))
        Loop
        Dim lines() As String = head.ToString().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim request As New Dictionary(Of String, String)
        request("method") = lines(0).Split(" "c)(0)
        request("target") = lines(0).Split(" "c)(1)
        For Each line As String In lines.Skip(1)
            Dim colon As Integer = line.IndexOf(":"c)
            request(line.Substring(0, colon).Trim().ToLowerInvariant()) = line.Substring(colon + 1).Trim()
        Next
        Return request
    End Function

    Private Function Header(ByVal request As Dictionary(Of String, String), ByVal name As String) As String
        Return If(request.ContainsKey(name), request(name), "")
    End Function

    Private Function IsIssued(ByVal text As String) As Boolean
        SyncLock issued
            Return issued.Any(Function(value) text.Contains(value))
        End SyncLock
    End Function

    Private Function Issue(ByVal prefix As String) As String
        Dim value As String = prefix & Guid.NewGuid().ToString("N")
        SyncLock issued
            issued.Add(value)
        End SyncLock
        Return value
    End Function

    Private Sub Answer(ByVal stream As Stream, ByVal uri As Uri, ByVal request As Dictionary(Of String, String))
        Dim cookie As String = Header(request, "cookie")
        Dim bearer As String = Header(request, "authorization").Replace("Bearer ", "")
        Dim query As Specialized.NameValueCollection = Web.HttpUtility.ParseQueryString(uri.Query)
        Select Case uri.Host & uri.AbsolutePath
            Case "www.geocaching.com/account/login"
                Send(stream, 200, "text/html", Encoding.UTF8.GetBytes("<html><body>Signed in</body></html>"), "Set-Cookie: " & Issue("gspkauth=") & "; path=/")
            Case "www.geocaching.com/play/search"
                Dim page As String = If(cookie <> "" AndAlso IsIssued(cookie), "<span class=""user-name"">" & userName & "</span>", "<a href=""/account/login"">Sign in</a>")
                Send(stream, 200, "text/html", Encoding.UTF8.GetBytes("<html><body>" & page & "</body></html>"))
            Case "www.geocaching.com/account/oauth/token"
                If cookie = "" OrElse Not IsIssued(cookie) Then
                    Send(stream, 401, "text/plain", Encoding.UTF8.GetBytes("not signed in"))
                Else
                    Send(stream, 200, "application/json", Encoding.UTF8.GetBytes("{""access_token"":""" & Issue("token") & """,""token_type"":""bearer"",""expires_in"":3600}"))
                End If
            Case "api.groundspeak.com/v1/geocaches", "api.groundspeak.com/v1/users/me"
                ' Tokens stay accepted for the whole run, as nothing removes them from issued,
                ' although the token reply gives expires_in as 3600 seconds, after which an OAuth
                ' access token has lapsed.
                If bearer = "" OrElse Not IsIssued(bearer) Then
                    Send(stream, 401, "text/plain", Encoding.UTF8.GetBytes("invalid token"))
                ElseIf uri.AbsolutePath = "/v1/users/me" Then
                    Send(stream, 200, "application/json", Encoding.UTF8.GetBytes("{""username"":" & Json(userName) & ",""avatarUrl"":" & Json("http://" & ImageHost & "/avatar.jpg") & ",""geocacheLimits"":{""fullCallsRemaining"":" & callsRemaining & ",""fullCallsSecondsToLive"":" & secondsToLive & "}}"))
                Else
                    Interlocked.Decrement(callsRemaining)
                    Send(stream, 200, "application/json", Encoding.UTF8.GetBytes(Geocaches(query("referenceCodes").Split(","c))))
                End If
            Case "www.example-updates.example/spoilertool/currentversion.dat"
                Send(stream, 200, "text/plain", File.ReadAllBytes(Path.Combine(dataDir, "currentversion.dat")))
            Case Else
                Dim file As String = Path.Combine(dataDir, "images", Path.GetFileName(uri.AbsolutePath))
                If uri.Host = ImageHost AndAlso IO.File.Exists(file) Then
                    Send(stream, 200, "image/jpeg", IO.File.ReadAllBytes(file))
                ElseIf uri.Host = "www.geocaching.com" AndAlso uri.AbsolutePath.StartsWith("/images/") Then
                    Send(stream, 200, "image/" & Path.GetExtension(uri.AbsolutePath).TrimStart("."c), Placeholder(uri.AbsolutePath))
                Else
                    Send(stream, 404, "text/plain", Encoding.UTF8.GetBytes("not found"))
                End If
        End Select
    End Sub

    ''' <summary>One entry a requested code that caches.txt knows, with its images in file order.</summary>
    Private Function Geocaches(ByVal codes() As String) As String
        Dim lines() As String = File.ReadAllLines(Path.Combine(dataDir, "caches.txt"), Encoding.UTF8)
        Dim entries As New List(Of String)
        For Each code As String In codes
            Dim images = From line In lines Let part = line.Split({";"c}, 3) Where part.Length = 3 AndAlso part(0) = code
                         Select "{""url"":" & Json("http://" & ImageHost & "/" & part(1)) & ",""description"":" & Json(part(2)) & "}"
            If images.Any() Then entries.Add("{""referenceCode"":" & Json(code) & ",""images"":[" & String.Join(",", images) & "]}")
        Next
        Return "[" & String.Join(",", entries) & "]"
    End Function

    Private Function Json(ByVal text As String) As String
        Return """" & text.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

    ''' <summary>A small blank picture, its colour taken from the path, in the format the extension names.</summary>
    Private Function Placeholder(ByVal path As String) As Byte()
        Using picture As New Bitmap(16, 16), buffer As New MemoryStream
            Graphics.FromImage(picture).Clear(Color.FromArgb(255, Color.FromArgb(path.GetHashCode())))
            picture.Save(buffer, If(path.EndsWith(".png"), ImageFormat.Png, ImageFormat.Gif))
            Return buffer.ToArray()
        End Using
    End Function

    Private Sub Send(ByVal stream As Stream, ByVal status As Integer, ByVal type As String, ByVal body() As Byte, Optional ByVal extra As String = "")
        Dim head As String = "HTTP/1.1 " & status & If(status = 200, " OK", " Error") & vbCrLf &
            "Content-Type: " & type & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf &
            If(extra <> "", extra & vbCrLf, "") & vbCrLf
        Dim bytes() As Byte = Encoding.ASCII.GetBytes(head)
        stream.Write(bytes, 0, bytes.Length)
        stream.Write(body, 0, body.Length)
    End Sub
End Module
