' Stand-in server for the hosts the programs reach (service.example, attendance-upload.example, attendance-portal.example, download.example and the mail servers): HTTP, SMTP and POP3 on 127.0.0.1.
Public Module Server

    Friend Root As String
    Friend Latin1 As Encoding = Encoding.GetEncoding(28591)
    Dim Counter As Integer

    Public Sub Start(folder As String, httpPort As Integer, smtpPort As Integer, popPort As Integer)
        Root = folder
        Listen(httpPort, AddressOf ServeHttp)
        Listen(smtpPort, AddressOf ServeSmtp)
        Listen(popPort, AddressOf ServePop)
    End Sub

    Sub Main(args As String())
        Start(args(0), CInt(args(1)), CInt(args(2)), CInt(args(3)))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ' Each accepted connection is served on a pool thread and closed afterwards.
    Sub Listen(port As Integer, serve As Action(Of NetworkStream))
        ' Only the loopback address is bound, so these hosts can be reached from this machine
        ' alone; a port already in use makes Start throw.
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        Dim t As New Thread(Sub()
                                Do
                                    Dim c As TcpClient = l.AcceptTcpClient()
                                    ThreadPool.QueueUserWorkItem(Sub()
                                                                     Using c
                                                                         Try
                                                                             serve(c.GetStream())
                                                                         Catch ex As Exception
                                                                         End Try
                                                                     End Using
                                                                 End Sub)
                                Loop
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    ' A name for a stored file: time stamp and a running number.
    Friend Function NewName() As String
        Return Now.ToString("yyyyMMddHHmmss") & "-" & Interlocked.Increment(Counter)
    End Function

    Sub ServeHttp(s As NetworkStream)
        ' Header bytes up to the blank line.
        Dim head As New StringBuilder
        Do Until head.ToString.EndsWith(vbCrLf & vbCrLf)
            head.Append(ChrW(s.ReadByte()))
        Loop
        Dim lines As String() = Split(head.ToString, vbCrLf)
        Dim parts As String() = Split(lines(0), " ")
        Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each h As String In lines
            Dim i As Integer = h.IndexOf(":")
            If i > 0 Then headers(h.Substring(0, i)) = h.Substring(i + 1).Trim
        Next
        If headers.ContainsKey("Expect") Then Send(s, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
        ' Only a Content-Length body is read, and a chunked request body, which HTTP/1.1 allows,
        ' is not; with no length the array is empty.
        Dim body(If(headers.ContainsKey("Content-Length"), CInt(headers("Content-Length")), 0) - 1) As Byte
        Dim n As Integer = 0
        Do While n < body.Length
            n += s.Read(body, n, body.Length - n)
        Loop

        ' Proxy form "http://host/path?query", or origin form "/path?query" with the Host header.
        Dim target As String = parts(1)
        Dim host As String
        If target.StartsWith("http://") Then
            target = target.Substring(7)
            host = target.Substring(0, target.IndexOf("/"))
            target = target.Substring(host.Length)
        Else
            host = headers("Host")
        End If
        host = Split(host, ":")(0)
        Dim path As String = Split(target, "?")(0)
        Dim query As String = Mid(target, path.Length + 2)

        ' Every POST is saved as an upload and answered OK, whatever its host and path.
        If parts(0) = "POST" Then
            SaveUpload(headers("Content-Type"), body)
            Answer(s, "200 OK", "text/html; charset=utf-8", "OK")
        ElseIf host = "service.example" And path = "/timeforlocal.aspx" Then
            TimeForLocal(s, query)
        ElseIf host = "service.example" And path = "/master.aspx" Then
            Master(s, query)
        ElseIf host = "service.example" And path.StartsWith("/set/") And path.EndsWith("xxx.xml") Then
            Answer(s, "200 OK", "text/xml; charset=utf-8", MemberXml())
        Else
            Dim file As String = IO.Path.Combine(Root, host, path.TrimStart("/"c))
            If Not IO.File.Exists(file) Then
                Answer(s, "404 Not Found", "text/html; charset=utf-8", "Not Found")
            ElseIf file.EndsWith(".xml") Then
                Answer(s, "200 OK", "text/xml", IO.File.ReadAllBytes(file))
            ElseIf file.EndsWith(".htm") Or file.EndsWith(".aspx") Then
                Answer(s, "200 OK", "text/html; charset=utf-8", IO.File.ReadAllBytes(file))
            Else
                Answer(s, "200 OK", "application/octet-stream", IO.File.ReadAllBytes(file))
            End If
        End If
    End Sub

    ' The file part of a multipart/form-data body goes to <folder>/upload/<its filename>.
    Sub SaveUpload(contentType As String, body As Byte())
        ' Only the first part that carries a filename is stored; other form fields and any later
        ' files in the body are dropped.
        Dim boundary As String = "--" & contentType.Substring(contentType.IndexOf("boundary=") + 9).Trim(""""c)
        Dim text As String = Latin1.GetString(body)
        Dim i As Integer = text.IndexOf("filename=""") + 10
        Dim name As String = Encoding.UTF8.GetString(Latin1.GetBytes(text.Substring(i, text.IndexOf("""", i) - i)))
        Dim start As Integer = text.IndexOf(vbCrLf & vbCrLf, i) + 4
        Dim data As String = text.Substring(start, text.IndexOf(vbCrLf & boundary, start) - start)
        IO.Directory.CreateDirectory(IO.Path.Combine(Root, "upload"))
        IO.File.WriteAllBytes(IO.Path.Combine(Root, "upload", IO.Path.GetFileName(name)), Latin1.GetBytes(data))
    End Sub

    ' A raw query value: no URL decoding, so a base64 "+" stays as it is.
    Function Arg(query As String, name As String) As String
        For Each p As String In Split(query, "&")
            If p.StartsWith(name & "=") Then Return p.Substring(name.Length + 1)
        Next
        Return ""
    End Function

    ' Decrypted the way frmMain and mstQR encrypt; "" when it can't be decrypted.
    Function Decrypt(v As String) As String
        Try
            Return clsEncode.DecryptString(v, clsEncode.MakeKeypt())
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ' The lines of a comma-separated data file at the folder root.
    Friend Function Rows(name As String) As List(Of String())
        Dim r As New List(Of String())
        For Each l As String In IO.File.ReadAllLines(IO.Path.Combine(Root, name))
            If l <> "" Then r.Add(Split(l, ","))
        Next
        Return r
    End Function

    ' The row of the data file whose first two columns are the decrypted id and pass of the query, or Nothing.
    Function LoginRow(file As String, query As String) As String()
        Dim id As String = Decrypt(Arg(query, "id"))
        Dim pass As String = Decrypt(Arg(query, "pass"))
        For Each r As String() In Rows(file)
            If r(0) = id And r(1) = pass Then Return r
        Next
        Return Nothing
    End Function

    Sub Redirect(s As NetworkStream, location As String)
        Send(s, "HTTP/1.1 302 Found" & vbCrLf & "Location: " & location & vbCrLf & "Content-Length: 0" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
    End Sub

    Sub TimeForLocal(s As NetworkStream, query As String)
        Dim r As String() = LoginRow("staff.txt", query)
        If r Is Nothing Then
            Redirect(s, "http://service.example/dame.htm")
        Else
            Answer(s, "200 OK", "text/html; charset=utf-8", "<html><head><meta charset=""utf-8""></head><body>" & r(2) & "さん<br>" & _
                   "<input type=submit value=出勤 name=" & r(0) & "><br><a href=""sumi.htm"">打刻する</a></body></html>")
        End If
    End Sub

    Sub Master(s As NetworkStream, query As String)
        Dim r As String() = LoginRow("admin.txt", query)
        If r Is Nothing Then
            Redirect(s, "http://service.example/frmlogin.htm")
        Else
            Answer(s, "200 OK", "text/html; charset=utf-8", "<html><head><meta charset=""utf-8""></head><body>管理者画面<br>" & _
                   "<input type=button value=従業員QRコード作成 name=" & r(2) & "><br><a href=""msel.htm?" & r(2) & """>店舗ID登録</a><br>" & _
                   "<a href=""HakkouOK.aspx?fnm=" & r(2) & """>従業員QRコード作成</a></body></html>")
        End If
    End Sub

    ' Member data as clsRdf.mkDataforQR reads it, with values encrypted as frmMaster decrypts them.
    Function MemberXml() As String
        Dim key As String = "DECRYPTION_KEY_PLACEHOLDER"
        Dim x As New StringBuilder("<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<members>" & vbCrLf)
        Dim staff As List(Of String()) = Rows("staff.txt")
        For Each r As String() In staff
            x.Append("<member><c>" & clsEncode.EncryptString(r(2), key) & "</c><d>" & clsEncode.EncryptString(r(0), key) & "</d><e>" & _
                     clsEncode.EncryptString(r(1), key) & "</e><f>" & r(0) & "</f></member>" & vbCrLf)
        Next
        For Each r As String() In staff
            If r(3) <> "" Then x.Append("<mail><g>" & r(0) & "</g><h>" & clsEncode.EncryptString(r(3), key) & "</h></mail>" & vbCrLf)
        Next
        Return x.Append("</members>" & vbCrLf).ToString
    End Function

    Sub Answer(s As NetworkStream, status As String, contentType As String, body As String)
        Answer(s, status, contentType, Encoding.UTF8.GetBytes(body))
    End Sub

    Sub Answer(s As NetworkStream, status As String, contentType As String, body As Byte())
        ' Connection: close is sent, and the socket is closed once serve returns, so each
        ' connection carries one request, unlike HTTP/1.1 servers that keep connections open.
        Send(s, "HTTP/1.1 " & status & vbCrLf & "Content-Type: " & contentType & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        s.Write(body, 0, body.Length)
    End Sub

    Sub Send(s As NetworkStream, text As String)
        Dim b As Byte() = Latin1.GetBytes(text)
        s.Write(b, 0, b.Length)
    End Sub

End Module
