Imports SelmeRix

''' <summary>Jobs 7 (admin login), 10 (web time card) and 11 (basic settings) from the top window.</summary>
Public Class AdminTests

    ''' <summary>
    ''' The file sits in the application folder; OpenFreshTop deletes it, and the setup test then
    ''' expects the defaults SelmeRix, 0, 65 and 35 to be shown.
    ''' </summary>
    Private ReadOnly prv_strIni As String = Path.Combine(AppPath, "setup.ini")

    ' The top window with a fresh setup.ini (shop id 0).
    Private Function OpenFreshTop() As top
        File.Delete(prv_strIni)
        Return OpenTop()
    End Function

    ' Login values as mstQR sends them.
    Private Function Login(ByVal strId As String, ByVal strPass As String) As String
        ' Builds the query that LoginRow on the Server module decrypts; the URL asserts compare
        ' whole strings, so they rely on EncryptString giving the same text for the same input
        ' each time.
        Return "?id=" & clsEncode.EncryptString(strId, clsEncode.MakeKeypt()) & "&pass=" & clsEncode.EncryptString(strPass, clsEncode.MakeKeypt())
    End Function

    <Fact>
    Public Sub AdminLoginOpensMasterAndSavesShopId()
        OnUi(Sub()
                 Dim frmTop As top = OpenFreshTop()
                 Dim blnKept As Boolean, strPage As String = Nothing, strIniAtLogin As String = Nothing
                 ' The folder is created first, so counting the files before the run cannot fail
                 ' on a missing folder.
                 Directory.CreateDirectory(PdfFolder)
                 Dim intPdfs As Integer = Directory.GetFiles(PdfFolder).Length
                 Dialogs("DialogForm") = Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                 ' Run from the dialog's own message loop, so the dialogs they open are answered.
                 Dialogs("mstQR") = Sub(f) f.BeginInvoke(New MethodInvoker(
                     Sub()
                         Dim q As mstQR = CType(f, mstQR)
                         ' This first click has both boxes empty, so it must leave the dialog open
                         ' and add the authorization-failure message that is checked below.
                         Click(q, "Button1")
                         blnKept = q.Visible
                         q.TextBox1.Text = "admin"
                         q.TextBox2.Text = "admin123"
                         Click(q, "Button1")
                     End Sub))
                 Dialogs("frmMaster") = Sub(f) f.BeginInvoke(New MethodInvoker(
                     Sub()
                         Dim m As frmMaster = CType(f, frmMaster)
                         strPage = m.AxWebBrowser1.LocationURL
                         ' This is read as soon as frmMaster opens, so MotoMise=5 here shows that
                         ' the shop id was saved at login, before any button of the admin page was
                         ' pressed.
                         strIniAtLogin = File.ReadAllText(prv_strIni)
                         ' Resetting the value to 0 lets the final check show that the buttons
                         ' pressed after opening msel.htm?5 wrote 5 again.
                         WritePrivateProfileString("General", "MotoMise", "0", prv_strIni)
                         m.AxWebBrowser1.Navigate("http://service.example/msel.htm?5")
                         Click(m, "Button3")
                         Click(m, "Button5")
                         Click(m, "Button2")
                         Click(m, "Button1")
                     End Sub))
                 ' The values the handlers record are checked right after this click, so every
                 ' handler must have run before it returns.
                 Click(frmTop, "Button1")
                 Assert.True(blnKept)
                 Assert.Contains(pbl_clsErr.MessageAuthorizationFailed, Messages)
                 Assert.Equal(mstHPAdress & Login("admin", "admin123"), strPage)
                 Assert.Contains("MotoMise=5", strIniAtLogin)
                 Assert.Contains("設定が完了しました", Messages)
                 Assert.Contains("MotoMise=5", File.ReadAllText(prv_strIni))
                 ' 画面印刷 on the admin page printed it.
                 WaitFor(Function() Directory.GetFiles(PdfFolder).Length > intPdfs)
                 Assert.True(Directory.GetFiles(PdfFolder).Length > intPdfs)
             End Sub)
    End Sub

    <Fact>
    Public Sub WebTimeCardAsksLoginOnlyOnce()
        OnUi(Sub()
                 Dim frmTop As top = OpenFreshTop()
                 ' With the login cleared, the first click has to ask for it through mstQR, and
                 ' the second click must reuse it.
                 mstLoginID = ""
                 Dialogs("mstQR") = Sub(f)
                                        CType(f, mstQR).TextBox1.Text = "admin"
                                        CType(f, mstQR).TextBox2.Text = "admin123"
                                        Click(f, "Button1")
                                    End Sub
                 Click(frmTop, "Button5")
                 Dim frmTc As frmWEBTC = Application.OpenForms.OfType(Of frmWEBTC)().Single()
                 Assert.Equal(HPTcSta & Login("admin", "admin123"), frmTc.AxWebBrowser1.LocationURL)
                 frmTc.Dispose()

                 ' Opened lists the forms shown from here on, so an entry for mstQR after the
                 ' second click would mean the login was asked for again.
                 Opened.Clear()
                 Click(frmTop, "Button5")
                 WaitFor(Function() Opened.Contains("frmWEBTC"))
                 Assert.Equal({"frmWEBTC"}, Opened)
             End Sub)
    End Sub

    <Fact>
    Public Sub SetupShowsSavesAndRefusesLetters()
        OnUi(Sub()
                 Dim frmTop As top = OpenFreshTop()
                 Dim strShown As String = Nothing, strIniAfterLetter As String = Nothing
                 Dialogs("frmSetup") = Sub(f) f.BeginInvoke(New MethodInvoker(
                     Sub()
                         Dim st As frmSetup = CType(f, frmSetup)
                         strShown = String.Join(",", st.TextBox1.Text, st.TextBox2.Text, st.TextBox3.Text, st.TextBox4.Text)
                         st.TextBox1.Text = "本店"
                         st.TextBox2.Text = "7"
                         ' The letter O in "1O" is not a digit, so this save must be refused and
                         ' leave setup.ini unchanged.
                         st.TextBox3.Text = "1O"
                         Click(st, "Button1")
                         strIniAfterLetter = File.ReadAllText(prv_strIni)
                         st.TextBox3.Text = "10"
                         Click(st, "Button1")
                     End Sub))
                 ' This is read before the click, so it would throw if OpenTop had not written a
                 ' new setup.ini after the delete.
                 Dim strIniBefore As String = File.ReadAllText(prv_strIni)
                 Click(frmTop, "Button6")
                 Assert.Equal("SelmeRix,0,65,35", strShown)
                 Assert.Equal(strIniBefore, strIniAfterLetter)
                 Assert.Contains("店舗ID・カード位置には整数を入力してください。", Messages)
                 LoadIniFile()
                 ' The S suffix makes the last two values Short, the type they need to equal
                 ' pbl_CardX and pbl_CardY in the tuple comparison; 35 is the value of TextBox4,
                 ' which was left unchanged.
                 Assert.Equal(("本店", 7, 10S, 35S), (pbl_strgnrSystemName, MotoMise, pbl_CardX, pbl_CardY))
             End Sub)
    End Sub

End Class
