' Declares native satmail.dll entry points that send a file over SMTP and count, read and delete
' POP mail; string arguments are passed as ANSI, the default for Declare.
Imports Microsoft.VisualBasic
Imports System.Text
Imports System.Web.HttpUtility
Module mdlSatMail

    Declare Function SendSMTPMailFile Lib "satmail.dll" (ByVal tel As Integer, _
    ByVal smtp_server As String, ByVal mail_from As String, ByVal mail_to As String, _
    ByVal pop_server As String, ByVal pop_user As String, ByVal pop_pass As String, _
    ByVal subject As String, ByVal tenpu_fn As String) As Integer

    Declare Function RecvPopCount Lib "satmail.dll" () As Integer
    ''' <summary>
    ''' Returns a raw pointer, so callers must convert the native text themselves.
    ''' </summary>
    Declare Function RecvPopSubject Lib "satmail.dll" (ByVal no As Integer) As IntPtr
    Declare Function RecvPopMailFile Lib "satmail.dll" (ByVal no As Integer) As IntPtr
    Declare Function DelPopMail Lib "satmail.dll" (ByVal no As Integer) As Integer

    Declare Function RecvPopMail Lib "satmail.dll" (ByVal no As Integer) As IntPtr
End Module
