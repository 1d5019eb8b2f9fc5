' Stand-in for the servers apkOrganize reaches over HTTPS: the update / message server
' (https://updates.example and https://downloads.example: Message.xml, Message_Day.xml,
' Update.xml and the pictures they name) and the store's app detail pages
' (https://play.google.com/store/apps/details?id=<package>), whose category comes from a data file.
' Listens on 127.0.0.1:443 with TLS; every host name gets the same answers.
' Usage: server.exe [www-folder] [certificate.pfx] [pfx-password] [categories-file]
' or env STUB_SERVER_WWW, STUB_SERVER_PFX, STUB_SERVER_PFX_PASSWORD, STUB_SERVER_CATEGORIES, STUB_SERVER_PORT.
' Defaults: www and categories.txt in stubs/server.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Module Server
    Private Www As String
    Private Categories As String
    Private Cert As X509Certificate2

    Function Setting(args As String(), index As Integer, name As String, fallback As String) As String
        If args.Length > index AndAlso args(index) <> "" Then Return args(index)
        Dim v As String = Environment.GetEnvironmentVariable(name)
        If Not String.IsNullOrEmpty(v) Then Return v
        Return fallback
    End Function

    Function Main(args As String()) As Integer
        Dim home As String = FindHome()
        Www = Path.GetFullPath(Setting(args, 0, "STUB_SERVER_WWW", Path.Combine(home, "www")))
        Dim pfx As String = Setting(args, 1, "STUB_SERVER_PFX", "")
        Dim password As String = Setting(args, 2, "STUB_SERVER_PFX_PASSWORD", "")
        Categories = Path.GetFullPath(Setting(args, 3, "STUB_SERVER_CATEGORIES", Path.Combine(home, "categories.txt")))
        Dim port As Integer = CInt(Setting(New String() {}, 0, "STUB_SERVER_PORT", "443"))
        If pfx = "" Then
            Console.Error.WriteLine("server: no certificate (argument 2 or STUB_SERVER_PFX)")
            Return 2
        End If
        Cert = New X509Certificate2(pfx, password, X509KeyStorageFlags.Exportable)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("server: https://127.0.0.1:" & port & " serving " & Www)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client))
            t.IsBackground = True
            t.Start()
        Loop
    End Function

    ' The folder holding www and categories.txt (stubs/server): found from the program's folder upwards.
    Function FindHome() As String
        Dim d As String = Path.GetDirectoryName(GetType(Server).Assembly.Location)
        Do While d IsNot Nothing
            For Each home As String In {d, Path.Combine(d, "server")}
                If Directory.Exists(Path.Combine(home, "www")) AndAlso File.Exists(Path.Combine(home, "categories.txt")) Then Return home
            Next
            d = Path.GetDirectoryName(d)
        Loop
        Return Directory.GetCurrentDirectory()
    End Function

    Sub Serve(client As TcpClient)
        Try
            Using client
                Using ssl As New SslStream(client.GetStream(), False)
                    ' Only TLS 1.0 to 1.2 are offered here, while the store's servers also accept
                    ' TLS 1.3, so a client that demands 1.3 fails the handshake.
                    ssl.AuthenticateAsServer(Cert, False, SslProtocols.Tls12 Or SslProtocols.Tls11 Or SslProtocols.Tls, False)
                    Dim head As String = ReadHead(ssl)
                    Dim firstLine As String = head.Split(New String() {vbCrLf}, StringSplitOptions.None)(0)
                    Dim parts As String() = firstLine.Split(" "c)
                    Dim status As String = "200 OK"
                    Dim type As String = "text/html; charset=utf-8"
                    Dim body As Byte()
                    If parts.Length < 2 OrElse (parts(0) <> "GET" AndAlso parts(0) <> "HEAD") Then
                        status = "405 Method Not Allowed"
                        body = Encoding.UTF8.GetBytes("method not allowed")
                    Else
                        Dim target As String = parts(1)
                        Dim query As String = ""
                        If target.Contains("?") Then
                            query = target.Substring(target.IndexOf("?"c) + 1)
                            target = target.Substring(0, target.IndexOf("?"c))
                        End If
                        target = Uri.UnescapeDataString(target)
                        If target = "/store/apps/details" Then
                            ' Any id, even an empty or unknown one, gets a 200 page here, whereas
                            ' the store answers an unknown app id with 404.
                            body = Encoding.UTF8.GetBytes(StorePage(QueryValue(query, "id")))
                        Else
                            Dim file As String = Path.GetFullPath(Path.Combine(Www, target.TrimStart("/"c)))
                            If file.StartsWith(Www.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar) AndAlso IO.File.Exists(file) Then
                                body = IO.File.ReadAllBytes(file)
                                type = ContentType(file)
                            Else
                                status = "404 Not Found"
                                body = Encoding.UTF8.GetBytes("not found")
                            End If
                        End If
                    End If
                    Console.WriteLine("server: " & firstLine & " -> " & status)
                    Dim header As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf &
                        "Content-Type: " & type & vbCrLf &
                        "Content-Length: " & body.Length & vbCrLf &
                        "Connection: close" & vbCrLf & vbCrLf)
                    ssl.Write(header, 0, header.Length)
                    If parts(0) <> "HEAD" Then ssl.Write(body, 0, body.Length)
                    ssl.Flush()
                End Using
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("server: " & ex.Message)
        End Try
    End Sub

    Function ReadHead(s As Stream) As String
        Dim sb As New StringBuilder()
        Dim b As Integer
        Do
            b = s.ReadByte()
            If b < 0 Then Exit Do
            sb.Append(ChrW(b))
            If sb.Length >= 4 AndAlso sb.ToString(sb.Length - 4, 4) = vbCrLf & vbCrLf Then Exit Do
        Loop While sb.Length < 65536
        Return sb.ToString()
    End Function

    Function QueryValue(query As String, name As String) As String
        For Each pair As String In query.Split("&"c)
            Dim i As Integer = pair.IndexOf("="c)
            If i > 0 AndAlso pair.Substring(0, i) = name Then Return Uri.UnescapeDataString(pair.Substring(i + 1))
        Next
        Return ""
    End Function

    ' A detail page: the category link only when categories.txt lists the package (package=CODE).
    Function StorePage(package As String) As String
        Dim code As String = ""
        If File.Exists(Categories) Then
            For Each line As String In File.ReadAllLines(Categories)
                Dim i As Integer = line.IndexOf("="c)
                If i > 0 AndAlso line.Substring(0, i).Trim() = package Then code = line.Substring(i + 1).Trim()
            Next
        End If
        Dim name As String = WebUtility.HtmlEncode(package)
        Dim page As New StringBuilder()
        page.Append("<!DOCTYPE html><html><head><title>" & name & "</title></head><body><div class=""details"">")
        page.Append("<h1 class=""document-title"">" & name & "</h1>")
        ' The page carries only a title, a heading and the category link, a small part of the
        ' markup of the store's real detail page.
        If code <> "" Then
            page.Append("<a class=""document-subtitle category"" href=""/store/apps/category/" & WebUtility.HtmlEncode(code) & """><span itemprop=""genre"">" & WebUtility.HtmlEncode(code) & "</span></a>")
        End If
        page.Append("</div></body></html>")
        Return page.ToString()
    End Function

    Function ContentType(file As String) As String
        Select Case Path.GetExtension(file).ToLowerInvariant()
            Case ".xml" : Return "text/xml; charset=utf-8"
            Case ".jpg", ".jpeg" : Return "image/jpeg"
            Case ".png" : Return "image/png"
            Case ".gif" : Return "image/gif"
            Case Else : Return "application/octet-stream"
        End Select
    End Function
End Module
