' Stand-in for the Windows DLL functions (kernel32, user32, satmail.dll) that Mono cannot bind.
Public Module WinApi

#Region " kernel32: INI files "

    ' The lines of an INI file ("\" read as "/"); none when the file is missing.
    Private Function IniLines(ByVal lpFileName As String) As List(Of String)
        If Not System.IO.File.Exists(lpFileName.Replace("\", "/")) Then Return New List(Of String)
        Return New List(Of String)(System.IO.File.ReadAllLines(lpFileName.Replace("\", "/")))
    End Function

    ' Returns the line of the key in the first matching section, or -1. intSectionEnd gets the line
    ' after the section's last non-empty line, or -1 when the section is missing.
    Private Function FindKey(ByVal lines As List(Of String), ByVal lpApplicationName As String, ByVal lpKeyName As String, ByRef intSectionEnd As Integer) As Integer
        Dim blnInSection As Boolean = False
        intSectionEnd = -1
        For i As Integer = 0 To lines.Count - 1
            Dim strLine As String = lines(i).Trim()
            If strLine.StartsWith("[") Then
                If blnInSection Then Exit For
                blnInSection = String.Equals(strLine.Substring(1).Split("]"c)(0).Trim(), lpApplicationName, StringComparison.OrdinalIgnoreCase)
                If blnInSection Then intSectionEnd = i + 1
            ElseIf blnInSection AndAlso strLine <> "" Then
                If strLine.Contains("=") AndAlso String.Equals(strLine.Split("="c)(0).Trim(), lpKeyName, StringComparison.OrdinalIgnoreCase) Then Return i
                intSectionEnd = i + 1
            End If
        Next
        Return -1
    End Function

    Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As UInt32, ByVal lpFileName As String) As UInt32
        Dim lines As List(Of String) = IniLines(lpFileName)
        Dim intSectionEnd As Integer
        ' A Nothing lpKeyName matches no key here, so the default comes back; the Windows function
        ' instead returns all key names of the section.
        Dim intLine As Integer = FindKey(lines, lpApplicationName, lpKeyName, intSectionEnd)
        Dim strValue As String = If(lpDefault, "")
        If intLine >= 0 Then
            ' The value is kept as written, quotes included, whereas the Windows function strips
            ' one pair of enclosing quotes.
            strValue = lines(intLine).Substring(lines(intLine).IndexOf("="c) + 1).Trim()
        End If
        If strValue.Length > CInt(nSize) - 1 Then strValue = strValue.Substring(0, CInt(nSize) - 1)
        lpReturnedString.Length = 0
        lpReturnedString.Append(strValue)
        Return CUInt(strValue.Length)
    End Function

    ' Creates the file, section or key, or replaces the value; a Nothing lpString removes the key.
    Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As UInt32
        Dim lines As List(Of String) = IniLines(lpFileName)
        Dim intSectionEnd As Integer
        ' A Nothing lpKeyName deletes the whole section in the Windows function; here it matches
        ' no key, so the call writes a line starting with "=" or, when lpString is also Nothing,
        ' changes nothing.
        Dim intLine As Integer = FindKey(lines, lpApplicationName, lpKeyName, intSectionEnd)
        If intLine >= 0 AndAlso lpString Is Nothing Then
            lines.RemoveAt(intLine)
        ElseIf intLine >= 0 Then
            lines(intLine) = lines(intLine).Split("="c)(0).Trim() & "=" & lpString
        ElseIf lpString Is Nothing Then
            Return 1
        Else
            If intSectionEnd < 0 Then
                lines.Add("[" & lpApplicationName & "]")
                intSectionEnd = lines.Count
            End If
            lines.Insert(intSectionEnd, lpKeyName & "=" & lpString)
        End If
        System.IO.File.WriteAllLines(lpFileName.Replace("\", "/"), lines)
        ' The Windows function returns zero when the write fails; here a failing write throws
        ' instead, so zero never comes back.
        Return 1
    End Function

#End Region

#Region " user32: windows "

    ' There is no taskbar here.
    Public Function FindWindowEx(ByVal hwndParent As Int32, ByVal hwndChildAfter As Int32, ByVal lpszClass As String, ByVal lpszWindow As String) As Int32
        Return 0
    End Function

    ' Generic because the RECT structure is declared in the program; the rectangle is left alone.
    Public Function GetWindowRect(Of T)(ByVal hwnd As Int32, ByRef lpRect As T) As Int32
        ' Zero is the Windows failure result, so callers always see this call fail.
        Return 0
    End Function

#End Region

#Region " satmail.dll: POP before SMTP "

    Private prv_objPop As System.Net.Sockets.TcpClient
    Private prv_objPopReader As System.IO.StreamReader
    Private prv_objPopWriter As System.IO.StreamWriter
    Private prv_strSmtpHost As String
    Private prv_intSmtpPort As Integer

    ' SATMAIL_SMTP / SATMAIL_POP ("host:port") point the connections at this machine.
    Private Sub ServerOf(ByVal strVariable As String, ByRef strHost As String, ByRef intPort As Integer)
        Dim strValue As String = Environment.GetEnvironmentVariable(strVariable)
        If strValue = "" Then Return
        strHost = strValue.Split(":"c)(0)
        intPort = CInt(strValue.Split(":"c)(1))
    End Sub

    Private Function PopCommand(ByVal strCommand As String) As Boolean
        prv_objPopWriter.WriteLine(strCommand)
        Return prv_objPopReader.ReadLine().StartsWith("+OK")
    End Function

    ' Logs in with USER and PASS; 0 when either is refused or the connection fails.
    Public Function ConnectPopServer(ByVal tel As Integer, ByVal pop_server As String, ByVal pop_user As String, ByVal pop_pass As String) As Integer
        Dim strHost As String = pop_server
        Dim intPort As Integer = 110
        ServerOf("SATMAIL_POP", strHost, intPort)
        Try
            prv_objPop = New System.Net.Sockets.TcpClient(strHost, intPort)
            prv_objPopReader = New System.IO.StreamReader(prv_objPop.GetStream())
            prv_objPopWriter = New System.IO.StreamWriter(prv_objPop.GetStream()) With {.NewLine = vbCrLf, .AutoFlush = True}
            If prv_objPopReader.ReadLine().StartsWith("+OK") AndAlso PopCommand("USER " & pop_user) AndAlso PopCommand("PASS " & pop_pass) Then Return 1
        Catch ex As Exception
        End Try
        Return 0
    End Function

    Public Sub DisConnectPopServer()
        If prv_objPop Is Nothing Then Return
        Try
            PopCommand("QUIT")
        Catch ex As Exception
        End Try
        prv_objPop.Close()
        prv_objPop = Nothing
    End Sub

    ' Remembers the server; 0 when it cannot be reached.
    Public Function ConnectSmtpServer(ByVal tel As Integer, ByVal smtp_server As String) As Integer
        prv_strSmtpHost = smtp_server
        prv_intSmtpPort = 25
        ServerOf("SATMAIL_SMTP", prv_strSmtpHost, prv_intSmtpPort)
        Try
            Using objSmtp As New System.Net.Sockets.TcpClient(prv_strSmtpHost, prv_intSmtpPort)
                Dim objReader As New System.IO.StreamReader(objSmtp.GetStream())
                objReader.ReadLine()
                Dim objWriter As New System.IO.StreamWriter(objSmtp.GetStream()) With {.NewLine = vbCrLf, .AutoFlush = True}
                objWriter.WriteLine("QUIT")
                objReader.ReadLine()
            End Using
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Sub DisConnectSmtpServer()
        prv_strSmtpHost = Nothing
    End Sub

    ' Sends one mail (UTF-8 subject and body) with tenpu_fn attached when it is not empty.
    Public Function SendSmtpMail(ByVal mail_from As String, ByVal mail_to As String, ByVal subject As String, ByVal body As String, ByVal tenpu_fn As String) As Integer
        Try
            Using objMail As New System.Net.Mail.MailMessage(mail_from, mail_to, subject, body)
                objMail.SubjectEncoding = New System.Text.UTF8Encoding(False)
                objMail.BodyEncoding = objMail.SubjectEncoding
                If tenpu_fn <> "" Then objMail.Attachments.Add(New System.Net.Mail.Attachment(tenpu_fn.Replace("\", "/")))
                Using objSmtp As New System.Net.Mail.SmtpClient(prv_strSmtpHost, prv_intSmtpPort)
                    objSmtp.Send(objMail)
                End Using
            End Using
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region

End Module
