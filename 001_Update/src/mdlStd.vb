' Shared state for the updater: path, name and download address fields, plus helpers that find the
' running assembly's folder and read the ini settings. Module fields initialize in declaration
' order, so pbl_strAppPath is set before pbl_strInfoIniFilePath uses it, and dldFolder before
' LzhAddr. LoadInfoIniFile fills the host and XML file name fields from the General section, and
' mdlMain builds the executable and log paths afterwards.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Text
Imports System.IO
Imports System.Reflection

Module mdlStd
    Public pbl_strAppPath As String = mdlStd.GetAppPath         'アップデート自信のパス
    Public pbl_strAppNameDefault As String = "SelmeRix"             'アプリケーション名称（デフォルト）
    Public pbl_strQrEventAppPath As String                      'QREvent.exeのあるパス
    Public pbl_strQrEventFilePath As String                     'QREvent.exe
    Public pbl_strQrEventFileName As String = "SelmeRix.exe"        'QREvent.exe
    Public pbl_strInfoIniFilePath As String = pbl_strAppPath & "\upInfo.ini"

    Public pbl_clsErr As clsError = New clsError

    Public pbl_strInfoHost As String
    Public pbl_strInfoXmlFileName As String
    Public pbl_strLogOutputPath As String
    Public dldFolder As String = "http://download.example/selmerix/"
    Public LzhAddr As String = dldFolder & "selmerix.lzh"

    Public pbl_strLogFileName As String = "Update.log"

    '現在実行中の実行ファイルのパスを返す
    Public Function GetAppPath() As String
        Try
            ' The executing assembly is the updater itself. DirectoryName has no trailing
            ' backslash, which is why callers append one.
            Dim fi As FileInfo = New FileInfo(Assembly.GetExecutingAssembly().Location)
            Return fi.DirectoryName
        Catch ex As Exception
            MessageBox.Show(ex.Message, pbl_clsErr.MessageError, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    '初期化ファイルを読み込む
    Public Function LoadInfoIniFile() As Short

        Dim shtRet As Short = -1
        Try
            ' The same 512-character buffer is reused for both keys. Its capacity is passed as the
            ' size limit, so longer values are cut off.
            Dim myString As StringBuilder = New StringBuilder(512)

            '初期化ファイルがあるかさがす
            If Not System.IO.File.Exists(pbl_strInfoIniFilePath) Then
                ' A missing ini file gives -1, which mdlMain treats as an incorrect init file.
                Return shtRet
            End If

            '初期化ファイルからデータを読み込む

            GetPrivateProfileString("General", "InformationHost", "", myString, Convert.ToUInt32(myString.Capacity), pbl_strInfoIniFilePath)
            pbl_strInfoHost = myString.ToString()


            GetPrivateProfileString("General", "InformationXmlFileName", "", myString, Convert.ToUInt32(myString.Capacity), pbl_strInfoIniFilePath)
            pbl_strInfoXmlFileName = myString.ToString()

            ' 1 is returned only after both keys were read without an exception.
            shtRet = 1

        Catch ex As Exception
            shtRet = -1 '例外が発生した場合エラー
        End Try
        Return shtRet
    End Function
End Module
