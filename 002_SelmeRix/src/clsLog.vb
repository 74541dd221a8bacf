Option Strict Off
Option Explicit On

''' <summary>
''' Appends one line per Add, "yyyy/MM/dd HH:mm:ss message", to folder\fileName. The folder is made
''' when it is missing.
''' </summary>
Public Class clsLog

    Private prv_strFolder As String
    Private prv_strFilePath As String

    Public Sub New(ByVal val_strFolder As String, ByVal val_strFileName As String)
        prv_strFolder = val_strFolder
        prv_strFilePath = val_strFolder & "\" & val_strFileName
    End Sub

    Public Sub Add(ByVal val_strMessage As String)
        ' Does nothing when the folder already exists.
        System.IO.Directory.CreateDirectory(prv_strFolder)

        Dim sw As New System.IO.StreamWriter(prv_strFilePath, True)
        sw.WriteLine(Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & val_strMessage)
        sw.Close()
    End Sub

End Class
