' Splits the scanned text in pbl_ReceivedData at "#" into pbl_MemberNo and pbl_MemberPassword. It
' returns 1 on success, or -1 after logging the exception message.
Option Strict Off
Option Explicit On

Public Class clsTimeCard

    Public pbl_ReceivedData As String
    Public pbl_MemberNo As String
    Public pbl_MemberPassword As String

    Private Const prv_LOG_FILE_NAME As String = "Member.log"

    Public Function AnalyseQrData() As Short

        Try
            Dim ReceivedData As String = pbl_ReceivedData
            Dim ReceivedDatas(2) As String

            If pbl_QRScan = False Then
                ' When pbl_QRScan is False the last character is removed first. An empty string
                ' then makes Remove throw, giving -1.
                ReceivedData = ReceivedData.Remove(ReceivedData.Length - 1, 1)

            End If

            ReceivedDatas = Split(ReceivedData, "#")

            pbl_MemberNo = ReceivedDatas(0)
            ' Text with no "#" splits into one element, so this index throws and the method
            ' returns -1. Any parts after a second "#" are ignored.
            pbl_MemberPassword = ReceivedDatas(1)


        Catch ex As Exception
            Dim clsLog As New clsLog(pbl_strLogOutputPath, prv_LOG_FILE_NAME)
            clsLog.Add(ex.Message)
            Return -1
        End Try

        ' 戻り値の設定
        AnalyseQrData = 1


    End Function

End Class
