Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection
Imports SelmeRix

''' <summary>Jobs 8 (member download and QR card printing) and 9 (QR mailing) from frmMaster's ダウンロード, and the rules they rest on.</summary>
Public Class PrintTests

    Private Const KEY As String = "DECRYPTION_KEY_PLACEHOLDER"
    Private ReadOnly prv_strQrImg As String = Path.Combine(AppPath, "qrimg")

    ' Logs in as the admin, goes to the QR data page and clicks ダウンロード (from strFile instead, when given).
    Private Function Download(Optional ByVal strFile As String = Nothing) As frmMaster
        For Each strOld As String In Directory.GetFiles(prv_strQrImg)
            File.Delete(strOld)
        Next
        pbl_CardX = 65
        pbl_CardY = 35
        mstLoginID = clsEncode.EncryptString("admin", clsEncode.MakeKeypt())
        mstLoginPass = clsEncode.EncryptString("admin123", clsEncode.MakeKeypt())
        Dim frm As New frmMaster
        frm.Show()
        frm.AxWebBrowser1.Navigate("http://service.example/HakkouOK.aspx?fnm=5")
        If strFile IsNot Nothing Then Field(frm, "DlFile").SetValue(frm, strFile)
        Click(frm, "Button4")
        Return frm
    End Function

    Private Function Field(ByVal frm As frmMaster, ByVal strName As String) As FieldInfo
        Return GetType(frmMaster).GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    ' Answers priSelect with the button of the choice, frmPriPlace with a slot's button, priSelect2 by checking
    ' the given members, and the print dialog with OK.
    Private Sub Answers(ByVal strChoice As String, ByVal strSlot As String, ParamArray ByVal intChecked() As Integer)
        Dialogs("priSelect") = Sub(f) Click(f, strChoice)
        Dialogs("frmPriPlace") = Sub(f) Click(f, strSlot)
        Dialogs("priSelect2") = Sub(f)
                                    For Each i As Integer In intChecked
                                        CType(f, priSelect2).CheckedListBox1.SetItemChecked(i, True)
                                    Next
                                    Click(f, "Button1")
                                End Sub
        Dialogs("DialogForm") = Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    ' The slots (0 to 9: two columns by five rows on A4) with ink in the box w x h mm at dx, dy mm from the slot's corner.
    Private Function Slots(ByVal bmp As Bitmap, ByVal dx As Integer, ByVal dy As Integer, ByVal w As Integer, ByVal h As Integer) As String
        Dim lstUsed As New List(Of Integer)
        For intSlot As Integer = 0 To 9
            Dim intX As Integer = If(intSlot Mod 2 = 0, 14, 105) + dx
            Dim intY As Integer = 11 + 55 * (intSlot \ 2) + dy
            For x As Integer = CInt(bmp.Width * intX / 210) To CInt(bmp.Width * (intX + w) / 210)
                For y As Integer = CInt(bmp.Height * intY / 297) To CInt(bmp.Height * (intY + h) / 297)
                    If bmp.GetPixel(x, y).R < 200 AndAlso Not lstUsed.Contains(intSlot) Then lstUsed.Add(intSlot)
                Next
            Next
        Next
        Return String.Join(",", lstUsed)
    End Function

    ' The slots holding a QR code, and those holding a name where the card's name goes.
    Private Function Cards(ByVal bmp As Bitmap) As (String, String)
        Return (Slots(bmp, pbl_CardX + 2, pbl_CardY + 2, 6, 6), Slots(bmp, CardNameX, CardNameY + 1, 15, 2))
    End Function

    ' The first page of the PDF the printer wrote since strOld was listed: its QR and name slots, and its names in order.
    Private Function Printed(ByVal strOld() As String) As (String, String, String)
        Dim strPdf As String = Nothing
        Dim strPng As String = Path.Combine(Path.GetTempPath(), "printtests")
        WaitFor(Function()
                    strPdf = Directory.GetFiles(PdfFolder).Except(strOld).FirstOrDefault()
                    Return strPdf IsNot Nothing AndAlso Run("pdftoppm", "-r 50 -png -singlefile """ & strPdf & """ " & strPng) IsNot Nothing
                End Function)
        Using bmp As New Bitmap(strPng & ".png")
            Dim strNames() As String = Run("pdftotext", """" & strPdf & """ -").Split({vbLf, vbFormFeed}, StringSplitOptions.RemoveEmptyEntries)
            Return (Cards(bmp).Item1, Cards(bmp).Item2, String.Join(" ", strNames))
        End Using
    End Function

    ' The output of a program, or Nothing when it fails.
    Private Function Run(ByVal strProgram As String, ByVal strArgs As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo(strProgram, strArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim strOut As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return If(p.ExitCode = 0, strOut, Nothing)
    End Function

    <Fact>
    Public Sub DownloadPrintsEveryCardFromTheChosenSlot()
        Directory.CreateDirectory(PdfFolder)
        Dim strOld() As String = Directory.GetFiles(PdfFolder)
        OnUi(Sub()
                 Answers("Button1", "Button4")
                 Dim frm As frmMaster = Download()
                 Assert.Equal(DataMoto & "5xxx.xml", Field(frm, "DlFile").GetValue(frm))
                 Assert.Equal({"frmMaster", "MessageBoxForm", "priSelect", "frmPriPlace", "DialogForm"}, Opened)
                 Assert.Equal(("3,4,5", "3,4,5", "山田太郎 佐藤花子 鈴木一郎"), Printed(strOld))
             End Sub)
    End Sub

    <Fact>
    Public Sub DownloadPrintsOnlyTheCheckedCards()
        Directory.CreateDirectory(PdfFolder)
        Dim strOld() As String = Directory.GetFiles(PdfFolder)
        OnUi(Sub()
                 Answers("Button2", "Button1", 0, 2)
                 Download()
                 Assert.Equal(("0,1", "0,1", "山田太郎 鈴木一郎"), Printed(strOld))
             End Sub)
    End Sub

    <Fact>
    Public Sub MailQueuesAndSendsTheCheckedMembersQr()
        Dim strMail As String = Path.Combine(Www, "mail")
        Directory.CreateDirectory(strMail)
        Dim strOld() As String = Directory.GetFiles(strMail)
        OnUi(Sub()
                 ' 101 has a mail address, 102 is not checked, 103 has none.
                 Answers("Button3", "", 0, 2)
                 Download()
                 Dim strJpg As String = pbl_strAppPath & "\qrimg\qr101.jpg"
                 Assert.Equal("yamada@shop.test|1|" & strJpg & "|1", Sqlite("SELECT メルアド, メール内容ID, 添付, フラグ FROM メール送信;"))
                 Assert.True(File.Exists(strJpg))
                 Dim strSent As String = File.ReadAllText(Directory.GetFiles(strMail).Except(strOld).Single())
                 Assert.Contains("To: yamada@shop.test", strSent)
                 Assert.Contains("attachment; filename=qr101.jpg", strSent)

                 ' A row whose send fails stays unsent.
                 Sqlite("INSERT INTO メール送信 (メルアド,メール内容ID,添付) VALUES ('yamada',1,'');")
                 Assert.Equal(-1S, CShort(satMailSend(0, "", "", "", "")))
                 Assert.Equal("1" & vbLf & "0", Sqlite("SELECT フラグ FROM メール送信 ORDER BY ID;"))
             End Sub)
    End Sub

    <Fact>
    Public Sub MemberDataCountsRecordsAtTheirFAndQueuesARowPerMailEntry()
        Dim strXml As String = Path.Combine(AppPath, "members.xml")
        Dim e = Function(s As String) clsEncode.EncryptString(s, KEY)
        Try
            OnUi(Sub()
                     ' 11 has two mail entries, 12 none; the last record has no f and is not counted.
                     File.WriteAllText(strXml, "<m><r><c>" & e("甲") & "</c><d>" & e("11") & "</d><e>" & e("p") & "</e><f>11</f></r>" &
                                       "<a><g>11</g><h>" & e("a@x.test") & "</h></a><r><c>" & e("乙") & "</c><d>" & e("12") & "</d><e>" & e("q") & "</e><f>12</f></r>" &
                                       "<a><g>11</g><h>" & e("b@x.test") & "</h></a><r><c>" & e("丙") & "</c></r></m>")
                     Dim rdf As New clsRdf
                     Assert.Equal(2S, rdf.mkDataforQR(strXml))
                     Assert.Equal({11, 12, 0}, rdf.GetQRBaseID())
                     Assert.Equal((2S, 11, 11), (rdf.GetQRMailSuu(), rdf.GetQRMID()(0), rdf.GetQRMID()(1)))

                     Answers("Button3", "", 0, 1)
                     Download(strXml)
                     Assert.Equal("a@x.test" & vbLf & "b@x.test", Sqlite("SELECT メルアド FROM メール送信 ORDER BY ID;"))

                     ' A bad f, or no file, fails the read.
                     File.WriteAllText(strXml & ".bad", "<m><r><c>x</c><f>x</f></r></m>")
                     Assert.Equal(-1S, rdf.mkDataforQR(strXml & ".bad"))
                     Assert.Equal(-1S, rdf.mkDataforQR(strXml & ".none"))
                 End Sub)
        Finally
            File.Delete(strXml)
            File.Delete(strXml & ".bad")
        End Try
    End Sub

    <Fact>
    Public Sub PrintPageFillsTenSlotsAPageAndSkipsUncheckedMembers()
        OnUi(Sub()
                 pbl_CardX = 65
                 pbl_CardY = 35
                 QRSuu = 11
                 QRName = Enumerable.Range(0, 12).Select(Function(i) clsEncode.EncryptString("名" & i, KEY)).ToArray()
                 QRID = Enumerable.Range(0, 12).Select(Function(i) clsEncode.EncryptString(CStr(200 + i), KEY)).ToArray()
                 QRPass = QRName
                 Dim frm As New frmMaster
                 Dim page = Function(shtStart As Short, blnChosen As Boolean)
                                Field(frm, "iCount").SetValue(frm, shtStart)
                                Field(frm, "PAorO").SetValue(frm, blnChosen)
                                Using bmp As New Bitmap(827, 1169), g As Graphics = Graphics.FromImage(bmp)
                                    g.Clear(Color.White)
                                    Dim e As New PrintPageEventArgs(g, New Rectangle(0, 0, 827, 1169), New Rectangle(0, 0, 827, 1169), Nothing)
                                    GetType(frmMaster).GetMethod("pd_PrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, e})
                                    Return (Cards(bmp).Item1, e.HasMorePages, Field(frm, "PriSttNo").GetValue(frm))
                                End Using
                            End Function

                 ' Eleven cards from slot 8: two on the first page, the next page resumes at the third card.
                 Assert.Equal(("8,9", True, CObj(2S)), page(8, False))
                 Assert.Equal(("0,1,2,3,4,5,6,7,8", False, CObj(2S)), page(0, False))

                 ' Chosen cards only: unchecked members take no slot.
                 Field(frm, "PriSttNo").SetValue(frm, 0S)
                 QRSuru = {False, True, False, True, False, False, False, False, False, False, False, False}
                 Assert.Equal(("0,1", False, CObj(0S)), page(0, True))
             End Sub)
    End Sub

End Class
