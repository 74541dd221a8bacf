Imports SelmeRix

''' <summary>Jobs 5 and 6 (QR time card online and offline) and the QR text rule they rest on.</summary>
Public Class KioskTests

    Private ReadOnly prv_strLog As String = Path.Combine(AppPath, "Log", "Member.log")

    ' Lines of the failed-scan log.
    Private Function LogLines() As String()
        ' A missing log counts as no lines, so the before-and-after counts still work before the
        ' first failure creates the file.
        Return If(File.Exists(prv_strLog), File.ReadAllLines(prv_strLog), {})
    End Function

    <Fact>
    Public Sub OnlineScanShowsTimeCard()
        OnUi(Sub()
                 Dim strCard As String = Nothing
                 Dialogs("frmPerTimeCard") = Sub(f)
                                                 strCard = CType(f, frmPerTimeCard).AxWebBrowser1.LocationURL
                                                 f.Close()
                                             End Sub
                 OpenTop()
                 Dim frm As New frmMain
                 frm.Show()
                 Assert.Equal(HPTaiki, frm.AxWebBrowser1.LocationURL)
                 Assert.Equal("SelmeRix をご利用いただきありがとうございます", frm.Label2.Caption)

                 frm.TextBox1.Text = "101#pw101"
                 ' StartsWith is used because a moto value follows, which this test does not
                 ' check; id and pass go out encrypted, in the form that LoginRow on the Server
                 ' module decrypts.
                 Assert.StartsWith(HPAdress & "?id=" & clsEncode.EncryptString("101", clsEncode.MakeKeypt()) & "&pass=" &
                                   clsEncode.EncryptString("pw101", clsEncode.MakeKeypt()) & "&moto=", frm.AxWebBrowser1.LocationURL)
                 Assert.True(frm.Button1.Visible)
                 Click(frm, "Button1")
                 ' The time card page gets the member number in plain text, unlike the login URL.
                 Assert.Equal(tcHPAdress & "?id=101", strCard)

                 frm.TextBox1.Text = "101#pw999"
                 ' A wrong password makes the Server module redirect to dame.htm, and Button1 is
                 ' hidden again.
                 Assert.Equal("http://service.example/dame.htm", frm.AxWebBrowser1.LocationURL)
                 Assert.False(frm.Button1.Visible)

                 ' After a bad scan the idle reload runs again and the next scan is read alone.
                 frm.TextBox1.Text = "101pw101"
                 Assert.True(frm.Timer1.Enabled)
                 ' Appending gives a clean scan only if the box was emptied after the bad text;
                 ' otherwise it would read "101pw101101#pw101".
                 frm.TextBox1.AppendText("101#pw101")
                 Assert.True(frm.Button1.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub OfflineScanSavesChosenPunch()
        OnUi(Sub()
                 Dim prxKeep As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
                 ' Port 1 on the loopback address takes no connection, so requests through the
                 ' default proxy fail while the form opens, and the test expects the local
                 ' taiki.htm; Finally puts the proxy back for the other tests.
                 Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:1")
                 Dim frm As New frmMain
                 Try
                     frm.Show()
                 Finally
                     Net.WebRequest.DefaultWebProxy = prxKeep
                 End Try
                 Assert.EndsWith("taiki.htm", frm.AxWebBrowser1.LocationURL)

                 Dialogs("frmDakSelect") = Sub(f) Click(f, "Button2")
                 frm.TextBox1.Text = "101#pw101"
                 ' The second scan is answered with Button5 and must add no row, since the count
                 ' below stays 1; Button2 gave member 101 the punch kind 1.
                 Dialogs("frmDakSelect") = Sub(f) Click(f, "Button5")
                 frm.TextBox1.Text = "102#pw102"
                 Assert.Equal("1", Sqlite("SELECT COUNT(*) FROM 打刻;"))
                 Dim strRow() As String = Sqlite("SELECT 打刻従業員ID, 打刻種別, アップデートフラグ FROM 打刻;").Split("|"c)
                 ' The member id is stored encrypted and the update flag starts at 0; Sqlite
                 ' returns the columns of a row joined by "|".
                 Assert.Equal({"101", "1", "0"}, {clsEncode.DecryptString(strRow(0), "YOUR_LOCAL_KEY"), strRow(1), strRow(2)})

                 Dim intLines As Integer = LogLines().Length
                 ' Text without "#" is refused, which gives one message, one more log line and no
                 ' new punch.
                 frm.TextBox1.Text = "101pw101"
                 Assert.Contains(pbl_clsErr.MessageInvalidQrData, Messages)
                 Assert.Equal(intLines + 1, LogLines().Length)
                 Assert.Equal("1", Sqlite("SELECT COUNT(*) FROM 打刻;"))
             End Sub)
    End Sub

    <Fact>
    Public Sub EncodeByDESIsUndoneByDecodeByDES()
        Assert.Equal("山田太郎#pw101", clsEncode.DecodeByDES(clsEncode.EncodeByDES("山田太郎#pw101")))
    End Sub

    <Fact>
    Public Sub QrTextSplitsOnHashDropsTrailingCharAndLogsBadText()
        OnUi(Sub()
                 Dim tc As New clsTimeCard
                 Dim Analyse = Function(s As String)
                                   tc.pbl_ReceivedData = s
                                   Return (tc.AnalyseQrData(), tc.pbl_MemberNo, tc.pbl_MemberPassword)
                               End Function
                 Dim intLines As Integer = LogLines().Length
                 Try
                     ' The text splits on "#", and a third part such as "x" is ignored.
                     Assert.Equal((1S, "101", "pw"), Analyse("101#pw#x"))
                     Assert.Equal(-1S, Analyse("101pw").Item1)
                     pbl_QRScan = False
                     ' With pbl_QRScan False, the trailing carriage return does not reach the
                     ' password; Finally sets the flag back to True for the other tests.
                     Assert.Equal((1S, "101", "pw101"), Analyse("101#pw101" & vbCr))
                     ' Both "101pw" and "" fail, which gives the two dated log lines counted
                     ' below.
                     Assert.Equal(-1S, Analyse("").Item1)
                 Finally
                     pbl_QRScan = True
                 End Try
                 ' One dated line per failure (a message may run on to more lines).
                 Assert.Equal(2, LogLines().Skip(intLines).Count(Function(l) Text.RegularExpressions.Regex.IsMatch(l, "^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d \S")))
             End Sub)
    End Sub

End Class
