' Uploads a local file to a URL through a WebClient, disposes the client even when the upload
' throws, then prints the reply bytes decoded as ASCII to the console.
#Region " Option Statements "
Option Strict On
Option Explicit On 
#End Region

Imports System
Imports System.Text
Imports System.Net
Imports System.Windows.Forms
Public Class Uploader

   Public Sub New()

   End Sub

   Public Shared Sub fileUploader(ByVal UkeURL As String, ByVal motoFile As String)

      Dim myWebClient As System.Net.WebClient
      Dim resword As Byte()
      Dim response As String

      myWebClient = New System.Net.WebClient()
      Try
         resword = myWebClient.UploadFile(UkeURL, motoFile)
      Finally
         myWebClient.Dispose()
      End Try
      response = System.Text.Encoding.ASCII.GetString(resword)
      Console.WriteLine(response)

   End Sub

End Class
