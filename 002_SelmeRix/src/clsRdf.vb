' Reads two kinds of XML, each in one forward-only XmlTextReader pass. GetInformation loads notice
' text, its date, the newest version link and number, and up to ten link/local file pairs into
' public fields, reading from the path built in the constructor. mkDataforQR fills two sets of
' parallel private arrays from a source the caller names: one set of records and one of mail
' entries. The Get methods hand out those arrays and their counts; until mkDataforQR runs, the
' arrays are Nothing and the counts are 0. Both methods return -1 when any exception occurs during
' their scan.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports QR_Encode_Class


Public Class clsRdf
    ' アップデート情報
    Public pbl_strXmlResource As String '        RDF ファイルパス
    Public pbl_strInformationDescription As String  'お知らせ本文
    Public pbl_strInformationSubject As String
    Public pbl_dttInformationDate As Date       '案内有効期限
    Public pbl_strNewestVersionLink As String
    Public pbl_dblNewestVersionNumber As Double
    ''' <summary>
    ''' Both arrays have an upper bound of 9, so each holds ten entries. Index n-1 is filled from
    ''' the element whose name ends in n, for n from 1 to 10, and the two arrays pair up by index.
    ''' </summary>
    Public pbl_strAdditionalFilesLink(9) As String
    Public pbl_strAdditionalFilesLocal(9) As String
    Public CMComment As String

    ''' <summary>
    ''' Counts the complete records in QRName, QRID, QRPass and QRBaseID. Each of those arrays is
    ''' one slot longer than this count, because the last slot holds a record still being filled. It
    ''' is set to -1 when mkDataforQR fails.
    ''' </summary>
    Private QRSuu As Short
    Private QRName() As String
    Private QRID() As String
    Private QRPass() As String
    Private QRBaseID() As Integer
    Private QRMail() As String
    Private QRMID() As Integer
    Private QRMailSuu As Short

    Public Function GetQRSuu() As Short
        Return QRSuu
    End Function

    Public Function GetQRMailSuu() As Short
        Return QRMailSuu
    End Function

    ''' <summary>
    ''' Returns the field array itself, not a copy. A later mkDataforQR call replaces the field with
    ''' a new array, so an array taken earlier keeps the old data.
    ''' </summary>
    Public Function GetQRName() As String()
        Return QRName
    End Function
    Public Function GetQRID() As String()
        Return QRID
    End Function

    Public Function GetQRPass() As String()
        Return QRPass
    End Function

    Public Function GetQRMail() As String()
        Return QRMail
    End Function

    Public Function GetQRBaseID() As Integer()
        Return QRBaseID
    End Function

    Public Function GetQRMID() As Integer()
        Return QRMID
    End Function

    Public Sub New()
        MyBase.New()

        ' With host H and file name F the path becomes "H/F", which XmlTextReader can open as a
        ' local path or a URL.
        pbl_strXmlResource = pbl_strInfoHost & "/" & pbl_strInfoXmlFileName
    End Sub
    Public Function GetInformation() As Short
        ' Assigning to the function name sets the result of 1, which is returned only when the
        ' whole scan finishes without an exception.
        GetInformation = 1
        Dim fileReader As XmlTextReader = Nothing

        Try
            fileReader = New XmlTextReader(pbl_strXmlResource)
            ' With the resolver cleared, external references such as a DTD are not fetched while
            ' reading.
            fileReader.XmlResolver = Nothing

            Dim tmpName As String

            While fileReader.Read() = True

                If fileReader.NodeType = Xml.XmlNodeType.Element Then

                    tmpName = fileReader.Name
                    If tmpName = "description" Then
                        ' Each branch reads one more node to step past the start tag and stores
                        ' that node's Value. This is the element's text only when the text
                        ' directly follows the tag; otherwise the next node is read instead, such
                        ' as whitespace, or an element whose Value is "".
                        fileReader.Read()
                        pbl_strInformationDescription = fileReader.Value


                    ElseIf tmpName = "cm" Then
                        fileReader.Read()
                        CMComment = fileReader.Value
                    ElseIf tmpName = "subject" Then
                        fileReader.Read()
                        pbl_strInformationSubject = fileReader.Value

                    ElseIf tmpName = "date" Then
                        fileReader.Read()
                        ' An empty value skips conversion and keeps the date from any earlier
                        ' call. Text that Convert.ToDateTime cannot parse in the current culture
                        ' throws, and the method returns -1.
                        If fileReader.Value <> "" Then
                            pbl_dttInformationDate = Convert.ToDateTime(fileReader.Value)
                        End If

                    ElseIf tmpName = "newestversionlink" Then
                        fileReader.Read()
                        pbl_strNewestVersionLink = fileReader.Value

                    ElseIf tmpName = "newestversionnumber" Then
                        fileReader.Read()
                        If fileReader.Value <> "" Then
                            ' Parsing follows the current culture's decimal separator, so "1.5"
                            ' reads differently by locale. A failure ends the scan with -1, as for
                            ' the date.
                            pbl_dblNewestVersionNumber = Convert.ToDouble(fileReader.Value)
                        End If

                    ElseIf tmpName = "additionalfiles1" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLink(0) = fileReader.Value

                    ElseIf tmpName = "additionalfileslocal1" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLocal(0) = fileReader.Value

                    ElseIf tmpName = "additionalfiles2" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLink(1) = fileReader.Value

                    ElseIf tmpName = "additionalfileslocal2" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLocal(1) = fileReader.Value

                    ElseIf tmpName = "additionalfiles3" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLink(2) = fileReader.Value

                    ElseIf tmpName = "additionalfileslocal3" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLocal(2) = fileReader.Value

                    ElseIf tmpName = "additionalfiles4" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLink(3) = fileReader.Value

                    ElseIf tmpName = "additionalfileslocal4" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLocal(3) = fileReader.Value

                    ElseIf tmpName = "additionalfiles5" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLink(4) = fileReader.Value

                    ElseIf tmpName = "additionalfileslocal5" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLocal(4) = fileReader.Value

                    ElseIf tmpName = "additionalfiles6" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLink(5) = fileReader.Value

                    ElseIf tmpName = "additionalfileslocal6" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLocal(5) = fileReader.Value

                    ElseIf tmpName = "additionalfiles7" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLink(6) = fileReader.Value

                    ElseIf tmpName = "additionalfileslocal7" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLocal(6) = fileReader.Value

                    ElseIf tmpName = "additionalfiles8" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLink(7) = fileReader.Value

                    ElseIf tmpName = "additionalfileslocal8" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLocal(7) = fileReader.Value

                    ElseIf tmpName = "additionalfiles9" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLink(8) = fileReader.Value

                    ElseIf tmpName = "additionalfileslocal9" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLocal(8) = fileReader.Value

                    ElseIf tmpName = "additionalfiles10" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLink(9) = fileReader.Value

                    ElseIf tmpName = "additionalfileslocal10" Then
                        fileReader.Read()
                        pbl_strAdditionalFilesLocal(9) = fileReader.Value

                    End If
                End If
            End While
            fileReader.Close()
        Catch ex As Exception
            If Not fileReader Is Nothing Then fileReader.Close()
            ' The result of 1 is replaced by -1, but fields assigned before the exception keep
            ' their new values, so a -1 result can come with some fields already updated.
            Return -1
        End Try

    End Function
    Public Function mkDataforQR(ByVal xmlAd As String) As Short
        'XMLから会員データ取得
        Dim UMbnGet As XmlTextReader
        Dim tmpName As String
        QRSuu = 0
        QRMailSuu = 0
        ' Each call starts every array with one empty slot and resets both counts, which drops the
        ' results of any earlier call.
        ReDim QRName(0)
        ReDim QRID(0)
        ReDim QRPass(0)
        ReDim QRBaseID(0)
        ReDim QRMail(0)
        ReDim QRMID(0)
        Try

            UMbnGet = New XmlTextReader(xmlAd)
            UMbnGet.XmlResolver = Nothing
            While UMbnGet.Read() = True

                If UMbnGet.NodeType = Xml.XmlNodeType.Element Then
                    tmpName = UMbnGet.Name


                    If tmpName = "c" Then

                        UMbnGet.Read()

                        ' Elements c, d and e write into the slot at the current count, so a
                        ' repeat of one of them before the closing f overwrites the earlier value.
                        QRName(QRSuu) = UMbnGet.Value
                    ElseIf tmpName = "d" Then
                        UMbnGet.Read()
                        QRID(QRSuu) = UMbnGet.Value
                    ElseIf tmpName = "e" Then
                        UMbnGet.Read()

                        QRPass(QRSuu) = UMbnGet.Value
                    ElseIf tmpName = "f" Then
                        UMbnGet.Read()
                        ' An f element closes a record: it stores the base ID, raises the count
                        ' and grows the four record arrays by one, so the next c starts a new
                        ' slot. After two complete c-d-e-f groups the count is 2 and each array
                        ' has three slots, the last empty. A value CInt cannot convert throws, and
                        ' the method returns -1.
                        QRBaseID(QRSuu) = CInt(UMbnGet.Value)
                        QRSuu = QRSuu + 1
                        ReDim Preserve QRName(QRSuu)
                        ReDim Preserve QRID(QRSuu)
                        ReDim Preserve QRPass(QRSuu)
                        ReDim Preserve QRBaseID(QRSuu)

                    ElseIf tmpName = "g" Then
                        UMbnGet.Read()
                        ' Element g fills the open mail slot and h closes it, in the same way f
                        ' closes a record. A g with no following h stays in the trailing slot and
                        ' is not counted.
                        QRMID(QRMailSuu) = CInt(UMbnGet.Value)

                    ElseIf tmpName = "h" Then
                        UMbnGet.Read()
                        QRMail(QRMailSuu) = UMbnGet.Value
                        QRMailSuu = QRMailSuu + 1
                        ReDim Preserve QRMID(QRMailSuu)
                        ReDim Preserve QRMail(QRMailSuu)

                    End If
                End If
            End While
            UMbnGet.Close()

        Catch ex As Exception
            If Not UMbnGet Is Nothing Then UMbnGet.Close()
            ' Setting QRSuu to -1 makes both the return value and GetQRSuu report failure.
            ' QRMailSuu and the partly filled arrays keep what was read before the error.
            QRSuu = -1
        End Try
        Return QRSuu

    End Function

End Class
