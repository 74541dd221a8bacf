' Stand-in server for the hosts the programs reach: the mail servers (mail.vendor.example SMTP, pop.vendor.example POP3).

Module Mail

    ' Each message received is stored raw as <folder>/mail/<time stamp-number>.eml.
    Sub ServeSmtp(s As NetworkStream)
        Dim r As New StreamReader(s, Latin1)
        Dim w As New StreamWriter(s, Latin1) With {.AutoFlush = True, .NewLine = vbCrLf}
        w.WriteLine("220 stubserver ESMTP")
        Do
            Dim l As String = r.ReadLine()
            Select Case UCase(Left(l, 4))
                Case "EHLO", "HELO"
                    w.WriteLine("250 stubserver")
                Case "MAIL", "RCPT", "RSET", "NOOP"
                    w.WriteLine("250 OK")
                Case "DATA"
                    w.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                    Dim m As New StringBuilder
                    l = r.ReadLine()
                    Do Until l = "."
                        If l.StartsWith(".") Then l = l.Substring(1)
                        m.Append(l & vbCrLf)
                        l = r.ReadLine()
                    Loop
                    IO.Directory.CreateDirectory(IO.Path.Combine(Root, "mail"))
                    ' A real SMTP server would pass the message on to its recipients; here it is
                    ' only written to disk, whatever MAIL and RCPT named.
                    IO.File.WriteAllBytes(IO.Path.Combine(Root, "mail", NewName() & ".eml"), Latin1.GetBytes(m.ToString))
                    w.WriteLine("250 OK")
                Case "QUIT"
                    w.WriteLine("221 Bye")
                    Exit Sub
                Case Else
                    ' Commands such as AUTH or STARTTLS land here, so a client that needs them
                    ' fails.
                    w.WriteLine("502 Command not implemented")
            End Select
        Loop
    End Sub

    ' USER and PASS must match a line "user,password" of <folder>/mailaccount.txt; the mailbox is empty.
    Sub ServePop(s As NetworkStream)
        Dim r As New StreamReader(s, Latin1)
        Dim w As New StreamWriter(s, Latin1) With {.AutoFlush = True, .NewLine = vbCrLf}
        Dim user As String = ""
        w.WriteLine("+OK stubserver POP3")
        Do
            Dim l As String = r.ReadLine()
            Select Case UCase(Left(l, 4))
                Case "USER"
                    user = Mid(l, 6)
                    w.WriteLine("+OK")
                Case "PASS"
                    Dim ok As Boolean = False
                    For Each a As String() In Rows("mailaccount.txt")
                        If a(0) = user And a(1) = Mid(l, 6) Then ok = True
                    Next
                    w.WriteLine(If(ok, "+OK", "-ERR invalid user or password"))
                Case "STAT"
                    w.WriteLine("+OK 0 0")
                Case "QUIT"
                    w.WriteLine("+OK")
                    Exit Sub
                Case Else
                    w.WriteLine("-ERR")
            End Select
        Loop
    End Sub

End Module
