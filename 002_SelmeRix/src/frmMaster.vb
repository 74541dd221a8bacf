' A full-screen form hosts a web browser on a page whose address carries the login ID and
' password, and prints or mails QR code cards for records that clsRdf loads. After each finished
' download, the browser's URL decides the form's state: a msel.htm page sets MotoMise and shows
' Button3, a HakkouOK page sets DlFile and shows Button4, and a master.aspx page hides both and
' may read the shop ID from the page HTML. Button4 relies on DlFile from an earlier HakkouOK page.
' It copies the loaded arrays into shared variables and then either prints two-column card pages
' through pd_PrintPage or queues mail rows and sends them. PriSttNo and iCount carry the print
' position from one PrintPage call to the next.
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports ADODB

Partial Public Class frmMaster
    ''' <summary>
    ''' Built once when the form is created, so mstHPAdress, mstLoginID and mstLoginPass must
    ''' already be set, and later changes to them are not picked up.
    ''' </summary>
    Public strPageAddr As String = mstHPAdress & "?id=" & mstLoginID & "&pass=" & mstLoginPass
    ''' <summary>
    ''' Read only by Button2. True shows the print dialog, False prints straight away.
    ''' </summary>
    Public flgPrtDrv As Boolean = True      'True:親設定一致型
    '                                       'False:親設定同一型
    Public prv_clsRdf As New clsRdf
    ''' <summary>
    ''' Set only when a HakkouOK page finishes loading, and read by Button4.
    ''' </summary>
    Dim DlFile As String
    ''' <summary>
    ''' Index of the first card for the next PrintPage call. Button4 sets it to 0 before each job.
    ''' </summary>
    Dim PriSttNo As Short
    ''' <summary>
    ''' Set by QRMakeUp as a side effect of choosing the image file extension.
    ''' </summary>
    Dim PictType As String
    Dim QR As New QR_Encode_Class.QR_Encode
    ''' <summary>
    ''' False prints every card. True prints only cards whose QRSuru flag is set.
    ''' </summary>
    Dim PAorO As Boolean
    ''' <summary>
    ''' Slot on the current page, from 0 to 9. An even value is the left column, an odd value the
    ''' right, and iCount \ 2 is the row.
    ''' </summary>
    Dim iCount As Short = 0

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加してください。

    End Sub

    Private Sub frmMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the screen width and leaves 50 pixels at the bottom, then places the close button
        ' and the browser relative to that size.
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Height = Screen.PrimaryScreen.Bounds.Height - 50
        Me.Top = 0
        Button1.Left = Me.Width - 136
        AxWebBrowser1.Height = Me.Height - 96
        AxWebBrowser1.Width = Me.Width - 22

        AxWebBrowser1.Navigate(strPageAddr)
    End Sub

    Private Sub frmMaster_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If flgPrtDrv Then
            AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_PRINT, SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_PROMPTUSER)
        Else
            AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_PRINT, SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER)
        End If
    End Sub

    Private Sub AxWebBrowser1_DownloadComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxWebBrowser1.DownloadComplete
        Dim surl As String = AxWebBrowser1.LocationURL()
        Dim iPos As Integer

        ' The search starts at index 1, so a match at the very start of the URL is not counted.
        ' The same start index is used for each page check below.
        iPos = surl.IndexOf("msel.htm", 1)
        If iPos > 0 Then
            Button3.Visible = True
            Dim wstr() As String = Split(surl, "?")
            ' The shop number is whatever follows the last "?" in the URL. It is kept as it was
            ' when that text is not a number.
            If IsNumeric(wstr(UBound(wstr))) Then MotoMise = Convert.ToInt32(wstr(UBound(wstr)))
        End If

        iPos = surl.IndexOf("HakkouOK", 1)
        If iPos > 0 Then
            Button4.Visible = True
            ' For example, "...aspx?fnm=abc" gives DataMoto & "abcxxx.xml". Without the marker,
            ' Split returns the whole URL and that is used instead.
            Dim wstr() As String = Split(surl, "aspx?fnm=")
            DlFile = DataMoto & wstr(UBound(wstr)) & "xxx.xml"
        End If

        iPos = surl.IndexOf("master.aspx", 1)
        If iPos > 0 Then
            Button3.Visible = False
            Button4.Visible = False
            If MotoMise = 0 Or MotoMise = 1 Then
                ' The shop ID is taken from the page HTML: the text after the button marker, up to
                ' the next ">". Without the marker nothing is taken or saved. Val gives 0 for
                ' non-numeric text.
                Dim wstr() As String = Split(sender.document.body.innerHTML, "value=従業員QRコード作成 name=")
                If UBound(wstr) > 0 Then
                    ' For example, "123>..." gives Mid(text, 1, 3) = "123", so MotoMise becomes
                    ' 123.
                    MotoMise = Val(Mid(wstr(1), 1, wstr(1).IndexOf(">")))
                    SaveIniFile()
                End If
            End If
        End If
    End Sub
    '★★★★★★ここから 処理追加

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' A negative result from SaveIniFile means failure: the error is shown and the page is not
        ' reloaded.
        If SaveIniFile() < 0 Then
            MessageBox.Show(pbl_clsErr.MessageInitFileIncorrect, pbl_clsErr.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        MsgBox("設定が完了しました")
        AxWebBrowser1.Navigate(strPageAddr)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim Rtn As Short
        Rtn = prv_clsRdf.mkDataforQR(DlFile)
        ' Only a positive result from mkDataforQR continues. Otherwise Button4 is hidden and
        ' nothing is printed or mailed.
        If Rtn > 0 Then
            MsgBox("ダウンロードが完了しました。続いて「印刷」ボタンをクリックして印刷を行ってください。")

            ' These shared arrays feed both the print path and the mail path below, and also
            ' pd_PrintPage.
            QRSuu = prv_clsRdf.GetQRSuu()
            QRName = prv_clsRdf.GetQRName()
            QRID = prv_clsRdf.GetQRID()
            QRPass = prv_clsRdf.GetQRPass()
            QRBaseID = prv_clsRdf.GetQRBaseID()
            QRMail = prv_clsRdf.GetQRMail()
            QRMID = prv_clsRdf.GetQRMID()
            QRMailSuu = prv_clsRdf.GetQRMailSuu()
        Else
            MsgBox("データがないかまたはダウンロードに失敗しました。")
            Button4.Visible = False
            Exit Sub
        End If

        Dim priSelForm As New priSelect

        priSelForm.ShowDialog(Me)

        ' PriProc is read after the dialog closes, and -1 cancels: the button resets and the start
        ' page reloads.
        If PriProc = -1 Then
            Button4.Text = "ダウンロード"
            AxWebBrowser1.Navigate(strPageAddr)
            Button4.Visible = False
            Exit Sub
        End If
        PriSttNo = 0

        ' Mode 0 prints every card, mode 1 prints only flagged cards, and mode 2 mails the flagged
        ' cards instead of printing.
        Select Case PriProc
            Case 0
                Dim PrPlcForm As New frmPriPlace
                PrPlcForm.ShowDialog(Me)
                ' Replaces QRSuru with QRSuu + 1 False entries. With PAorO False, pd_PrintPage
                ' does not read them.
                ReDim QRSuru(QRSuu)
                Dim pd As New PrintDocument
                PAorO = False
                AddHandler pd.PrintPage, New PrintPageEventHandler(AddressOf pd_PrintPage)
                Dim dialog1 As New PrintDialog
                dialog1.Document = pd
                If dialog1.ShowDialog() = DialogResult.OK Then
                    ' The first card goes into slot PrintPlace. For example, 3 is odd and 3 \ 2 =
                    ' 1, so the card lands in the right column of the second row.
                    iCount = PrintPlace
                    pd.Print()
                End If
            Case 1
                Dim PrPlcForm As New frmPriPlace
                PrPlcForm.ShowDialog(Me)
                Dim pd As New PrintDocument
                Dim priSelForm2 As New priSelect2
                priSelForm2.ShowDialog(Me)
                If PriProc = -1 Then
                    Button4.Text = "ダウンロード"
                    AxWebBrowser1.Navigate(strPageAddr)
                    Button4.Visible = False
                    Exit Sub
                End If
                ' QRSuru is not cleared in this mode, so the flags already set decide which cards
                ' print.
                PAorO = True
                AddHandler pd.PrintPage, New PrintPageEventHandler(AddressOf pd_PrintPage)
                Dim dialog1 As New PrintDialog
                dialog1.Document = pd
                If dialog1.ShowDialog() = DialogResult.OK Then
                    iCount = PrintPlace
                    pd.Print()
                End If
            Case 2
                Dim priSelForm2 As New priSelect2
                priSelForm2.ShowDialog(Me)
                If PriProc = -1 Then
                    AxWebBrowser1.Navigate(strPageAddr)
                    Exit Sub
                End If

                Dim i As Short = 0              'QRアドレス帳のカウンター
                Dim j As Short = 0              'QR数ぶんカウンター
                Dim cnn As New ADODB.Connection
                Dim cmd As New ADODB.Command
                Dim rs As New ADODB.Recordset
                Dim sSql As String

                Try
                    cnn.Open(pbl_strConnectionString)
                Catch ex As Exception
                    MessageBox.Show(pbl_clsErr.MessageCannotConnectServer, pbl_clsErr.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End Try

                'メール内容から該当QRのメールIDを取得
                sSql = "SELECT ID FROM メール内容 WHERE flg = 10;"
                ' Takes the first matching row's ID. If no row has flg = 10, myID stays 0 and is
                ' still written into each queued row.
                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                Dim myID As Integer     '添付ファイルについては他と考え方が違う
                If Not rs.EOF Then
                    myID = rs.Fields("ID").Value
                End If
                rs.Close()
                Dim flgMailOK As Boolean = False
                Dim PicFileName As String

                ' Each flagged card j gets one row for every address entry i whose QRMID equals
                ' QRBaseID(j), so several matches give several rows.
                For j = 0 To QRSuu - 1
                    If QRSuru(j) Then
                        ' 「する」なら
                        For i = 0 To QRMailSuu - 1
                            If QRBaseID(j) = QRMID(i) Then
                                '送信メールワークに書き込み

                                PicFileName = pbl_strAppPath & "\qrimg\qr" & clsEncode.DecryptString(QRID(j), "DECRYPTION_KEY_PLACEHOLDER") & ".jpg"
                                ' QRMakeUp with PorM 0 writes qrimg\qr<ID>.jpg, the same path as
                                ' PicFileName, so an existing file is reused. The Bitmap only
                                ' opens the written file and is disposed at once.
                                If System.IO.File.Exists(PicFileName) = False Then
                                    Dim bmp As New Bitmap(QRMakeUp(clsEncode.DecryptString(QRID(j), "DECRYPTION_KEY_PLACEHOLDER"), _
                                                           clsEncode.DecryptString(QRPass(j), "DECRYPTION_KEY_PLACEHOLDER"), 0))
                                    bmp.Dispose()
                                End If

                                Dim sMail As String = clsEncode.DecryptString(QRMail(i), "DECRYPTION_KEY_PLACEHOLDER")
                                sSql = "INSERT INTO メール送信(メルアド,メール内容ID,添付) VALUES (?,?,?);"
                                cmd = New ADODB.Command
                                cmd.CommandText = sSql       'パラメータ クエリを定義します。
                                cmd.ActiveConnection = cnn   '既定の実行先を接続に設定します。
                                ' Math.Max keeps the declared size at least 1, so an empty address
                                ' still gives a valid variable-length parameter.
                                cmd.Parameters.Append(cmd.CreateParameter("メルアド", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(sMail)), sMail))
                                cmd.Parameters.Append(cmd.CreateParameter("メール内容ID", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, myID))
                                cmd.Parameters.Append(cmd.CreateParameter("添付", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(PicFileName)), PicFileName))
                                cmd.Execute()                          '追加クエリを実行します。
                                flgMailOK = True
                            End If
                        Next
                    End If
                Next
                cnn.Close()
                ' Sending starts once, after all rows are queued, and only if at least one row was
                ' inserted.
                If flgMailOK Then
                    satMailSend(0, "", "", "", "")

                End If

        End Select
        ' 印刷終了
        AxWebBrowser1.Navigate(strPageAddr)
        ' Every mode that reaches here reloads the start page and hides Button4.
        Button4.Visible = False
    End Sub

    ''' <summary>
    ''' Runs once per printed page. It resumes at PriSttNo, places cards by iCount, and sets
    ''' HasMorePages when slots run out before the cards do.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim img As Bitmap
        Dim X1 As Short
        Dim Y1 As Short
        Dim PageHei As Short
        Dim PageWid As Short
        Dim sgX As Short            'X移動数
        Dim sgY As Short            'Y移動数
        Dim i As Short
        Dim prtFnt As Font

        PageHei = e.PageBounds.Height
        PageWid = e.PageBounds.Width
        sgX = pbl_CardX     '事前にIniファイルをオープンしておく必要あり
        sgY = pbl_CardY
        prtFnt = New Font(CardFont, CardNameSize)
        For i = PriSttNo To QRSuu - 1
            ' In flagged mode an unflagged card jumps to NextCard without using a slot, so the
            ' next printed card fills the gap.
            If PAorO = False Then GoTo PrintCard
            If QRSuru(i) = False Then GoTo NextCard
PrintCard:  img = New Bitmap(QRMakeUp(clsEncode.DecryptString(QRID(i), "DECRYPTION_KEY_PLACEHOLDER"), _
                                        clsEncode.DecryptString(QRPass(i), "DECRYPTION_KEY_PLACEHOLDER"), 1))
            ' Positions are in millimetres on a 210 × 297 grid scaled to the page bounds, with 55
            ' mm per row. For example, width 827 and iCount 3 give 827 / 210 × 105 ≈ 414, and
            ' height 1169 gives 1169 / 297 × 66 ≈ 260.
            If Int(iCount / 2) * 2 = iCount Then
                X1 = PageWid / 210 * (14 + sgX)
            Else
                X1 = PageWid / 210 * (105 + sgX)
            End If
            Y1 = PageHei / 297 * (11 + 55 * Int(iCount / 2) + sgY)
            e.Graphics.DrawImage(img, X1, Y1)

            If Int(iCount / 2) * 2 = iCount Then
                ' The name uses the same cell as the image but is offset by CardNameX and
                ' CardNameY instead of pbl_CardX and pbl_CardY.
                X1 = PageWid / 210 * (14 + CardNameX)
            Else
                X1 = PageWid / 210 * (105 + CardNameX)
            End If
            Y1 = PageHei / 297 * (11 + 55 * Int(iCount / 2) + CardNameY)
            ' Mono draws printer text 100/72 too large and too far out, so the name is scaled back.
            e.Graphics.ScaleTransform(0.72F, 0.72F)
            e.Graphics.DrawString(clsEncode.DecryptString(QRName(i), "DECRYPTION_KEY_PLACEHOLDER"), prtFnt, _
                                    CardColor, X1, Y1)
            ' Without this reset, the next card's image would also be drawn at 0.72 scale.
            e.Graphics.ResetTransform()

            img.Dispose()
            iCount = iCount + 1
            ' Ten slots (five rows by two columns) fill a page. PriSttNo records where the next
            ' PrintPage call resumes, and iCount restarts at the top-left slot. After the last
            ' card no page follows.
            If iCount = 10 And i < QRSuu - 1 Then
                e.HasMorePages = True
                iCount = 0
                PriSttNo = i + 1
                Exit Sub
            End If
NextCard: Next
        ' Reached only once the loop has passed the last card, so this page is the last one.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Encodes "ID#Pass" as a QR image and returns its path, qrimg\qr&lt;ID&gt; plus the extension.
    ''' For example, ID "A1" with pass "p" and PorM 1 encodes "A1#p" into qrimg\qrA1.bmp.
    ''' </summary>
    Private Function QRMakeUp(ByVal motoID As String, ByVal motoPass As String, _
                              ByVal PorM As Short) As String
        Dim PrtStr As String = ""

        PrtStr = motoID & "#" & motoPass
        If PorM = 0 Then
            'pdfイメージはjpg
            PictType = ".jpg"
        Else
            'PC表示用はbmp
            PictType = ".bmp"
        End If
        QR.BackColor = Color.White
        QR.ForeColor = Color.Black
        Dim fPath As String = System.IO.Path.Combine(pbl_strAppPath, "qrimg", "qr" & motoID & PictType)
        ' Overwrites the same file name for the same ID, so the image on disk always matches the
        ' last encoding.
        QR.EncodeData(1, 0, False, -1, 3, PrtStr, fPath, False, 255, 255)
        QRMakeUp = fPath
    End Function

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Returns the browser to the start page without changing any button state.
        AxWebBrowser1.Navigate(strPageAddr)
    End Sub

    Private Sub AxWebBrowser1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxWebBrowser1.Enter

    End Sub

    Private Sub AxWebBrowser1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxWebBrowser1.GotFocus

    End Sub
End Class
