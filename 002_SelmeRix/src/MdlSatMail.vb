Imports Microsoft.VisualBasic
Imports System.Text
Imports System.Web.HttpUtility
Module mdlSatMail

    ''' <summary>
    ''' Declare without a charset modifier marshals strings as ANSI, so text the system code page
    ''' cannot hold is lost.
    ''' </summary>
    Declare Function SendSMTPMailFile Lib "satmail.dll" (ByVal tel As Integer, _
    ByVal smtp_server As String, ByVal mail_from As String, ByVal mail_to As String, _
    ByVal pop_server As String, ByVal pop_user As String, ByVal pop_pass As String, _
    ByVal subject As String, ByVal tenpu_fn As String) As Integer

    ''' <summary>
    ''' Later POP calls take no connection handle, so the library keeps this session; connect first
    ''' and call DisConnectPopServer afterwards.
    ''' </summary>
    Declare Function ConnectPopServer Lib "satmail.dll" (ByVal tel As Integer, ByVal pop_server As String, _
        ByVal pop_user As String, ByVal pop_pass As String) As Integer

    Declare Sub DisConnectPopServer Lib "satmail.dll" ()
    Declare Function RecvPopCount Lib "satmail.dll" () As Integer
    Declare Function RecvPopSubject Lib "satmail.dll" (ByVal no As Integer) As StringBuilder
    Declare Function RecvPopMailFile Lib "satmail.dll" (ByVal no As Integer) As StringBuilder
    Declare Function DelPopMail Lib "satmail.dll" (ByVal no As Integer) As Integer

    ''' <summary>
    ''' SendSmtpMail likewise relies on this session, which DisConnectSmtpServer ends.
    ''' </summary>
    Declare Function ConnectSmtpServer Lib "satmail.dll" (ByVal tel As Integer, ByVal smtp_server As String) As Integer
    Declare Sub DisConnectSmtpServer Lib "satmail.dll" ()
    Declare Function SendSmtpMail Lib "satmail.dll" (ByVal mail_from As String, ByVal mail_to As String, ByVal subject As String, ByVal body As String, ByVal tenpu_fn As String) As Integer

    Declare Function RecvPopMail Lib "satmail.dll" (ByVal no As Integer) As StringBuilder
End Module
