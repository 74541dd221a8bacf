' Reads time-card QR scans that arrive as text in TextBox1, parses them with clsTimeCard, and
' records a punch in one of two ways. Online, it sends the encrypted member number and password to
' the web page in HPAdress. After a navigation error it switches to local mode, asks for the punch
' type in frmDakSelect and inserts a row through ADODB. DocumentComplete reads each loaded URL to
' set Timer1, and each tick brings the browser back to the HPTaiki idle page. flgAcc holds the
' online or local choice, and HokaPg records whether a result page is showing rather than the idle
' page.
Imports mshtml
Imports ADODB


Public Class frmMain

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Friend WithEvents Document As mshtml.HTMLDocument

    ''' <summary>
    ''' Holds the parsed fields of the latest scan, and is reused for every scan.
    ''' </summary>
    Dim prv_clsTC As New clsTimeCard
    Public pbl_clsErr As New clsError

    ''' <summary>
    ''' True while a result page (sumi, dame or tcdame) is showing; the taiki.aspx idle page sets it
    ''' back to False.
    ''' </summary>
    Dim HokaPg As Boolean = False
    ''' <summary>
    ''' Set True only by NavigateError and never reset here, so once a load fails, every later scan
    ''' is stored in the local database.
    ''' </summary>
    Dim flgAcc As Boolean = False

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each moved control's position changes from form coordinates to PictureBox2 coordinates,
        ' so it keeps its place on screen. For example, Label1.Top 120 with PictureBox2.Top 100
        ' becomes 20.
        PictureBox2.Controls.Add(Label1)
        Label1.Top = Label1.Top - PictureBox2.Top
        Label1.Left = Label1.Left - PictureBox2.Left
        PictureBox2.Controls.Add(Label3)
        Label3.Top = Label3.Top - PictureBox2.Top
        Label3.Left = Label3.Left - PictureBox2.Left
        PictureBox2.Controls.Add(PictureBox1)
        PictureBox1.Top = PictureBox1.Top - PictureBox2.Top
        PictureBox1.Left = PictureBox1.Left - PictureBox2.Left


        Dim objProcessList() As System.Diagnostics.Process
        Dim objProcess As System.Diagnostics.Process

        '指定されたプロセスのオブジェクトを作成
        objProcessList = System.Diagnostics.Process.GetProcessesByName("ITBCDATA")
        Dim flgJunien As Boolean = False

        ' GetProcessesByName already filters by name, so any entry in the list means the QR reader
        ' is running.
        For Each objProcess In objProcessList
            If objProcess.ProcessName = "ITBCDATA" Then
                flgJunien = True
            End If
        Next

        If flgJunien = False Then
            MsgBox("Webカメラが接続されていない場合はWebカメラを接続してください")
            Try
                ' Shell throws if the program cannot be started, for example if the file is
                ' missing, and the Catch shows a message instead.
                Call Shell("C:\Program Files\BarCatch Data\AP\ITBCDATA.exe", AppWinStyle.MinimizedNoFocus)
            Catch ex As Exception
                MsgBox("カメラが接続されていないか何かが原因でQRコード読み取りソフトを起動できませんでした。カメラを使用しない場合はWEBタイムカードをご利用ください。")

            End Try
        End If

        AxWebBrowser1.Navigate(HPTaiki)
        TextBox1.Text = ""
        TextBox1.Focus()
        ' Label2 scrolls ADMassage only when transfer is enabled.
        If pbl_blnIsEnableTransfer = False Then
            Label2.Caption = ""
        Else
            Label2.Caption = ADMassage
            Label2.EnableMarquee = True
        End If
    End Sub

    Private Sub AxWebBrowser1_NavigateError(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateErrorEvent) Handles AxWebBrowser1.NavigateError
        MsgBox("インターネットの接続ができないか、もしくはサーバーに問題が発生しています。パソコン側にデータを保存します。")
        ' The local taiki.htm URL does not contain taiki.aspx, so DocumentComplete does not start
        ' the 60-second idle timer for it.
        AxWebBrowser1.Navigate(pbl_strAppPath & "\taiki.htm")
        flgAcc = True

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Clearing the box later in this method raises TextChanged again, and this early exit
        ' stops that second pass.
        If TextBox1.Text = "" Then Exit Sub

        ' Stops idle reloads while a scan is handled. Online, the result page's DocumentComplete
        ' restarts the timer; on the local path it stays off after a successful insert.
        Timer1.Enabled = False

        Dim intResult As Short
        Dim strURL As String
        Dim DakSele As frmDakSelect

        Try


            Label1.Text = "QRコードを解析しています"
            Label1.Refresh()

            prv_clsTC.pbl_ReceivedData = TextBox1.Text

            ' Only a result of 1 counts as valid data; any other value goes to the Catch below
            ' with the invalid-QR message.
            intResult = prv_clsTC.AnalyseQrData()

            Select Case intResult
                Case 1
                    '////QRコードが正常かを確認します/////
                Case Else
                    Throw New Exception(pbl_clsErr.MessageInvalidQrData)
            End Select

            'HPの場合
            If flgAcc = False Then
                LoginID = clsEncode.EncryptString(Trim(prv_clsTC.pbl_MemberNo), clsEncode.MakeKeypt())
                LoginPass = clsEncode.EncryptString(Trim(prv_clsTC.pbl_MemberPassword), clsEncode.MakeKeypt())

                ' The result page loaded from this URL (sumi, dame or tcdame) is what arms the
                ' 3-second return timer.
                strURL = HPAdress & "?id=" & LoginID & "&pass=" & LoginPass & "&moto=" & MotoMise

                AxWebBrowser1.Refresh2(3) 'キャッシュクリア
                AxWebBrowser1.Navigate(strURL)

            Else
                'ローカルの場合
                LoginID = clsEncode.EncryptString(Trim(prv_clsTC.pbl_MemberNo), "YOUR_LOCAL_KEY")
                LoginPass = clsEncode.EncryptString(Trim(prv_clsTC.pbl_MemberPassword), "YOUR_LOCAL_KEY")
                ' 99 marks "no choice": unless the dialog changes Daksel, nothing is written.
                Daksel = 99
                DakSele = New frmDakSelect
                DakSele.ShowDialog()
                DakSele.Dispose()
                If Daksel <> 99 Then
                    Dim objConnection As New ADODB.Connection
                    Dim objCommand As New ADODB.Command
                    Dim strSQL As String
                    Try
                        ' If the connection fails, the method clears the box and returns without
                        ' re-enabling Timer1.
                        objConnection.Open(pbl_strConnectionString)
                    Catch ex As Exception
                        MessageBox.Show(pbl_clsErr.MessageCannotConnectServer, _
                                        pbl_clsErr.MessageError, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Exclamation)
                        TextBox1.Text = ""
                        Exit Sub
                    End Try


                    'SQL文の記述
                    strSQL = "INSERT INTO 打刻 (打刻従業員ID,打刻従業員pass,打刻種別,打刻時) VALUES (?,?,?,?);"

                    'コマンドオブジェクトの値設定
                    objCommand.ActiveConnection = objConnection
                    objCommand.CommandText = strSQL
                    ' The parameter size is the string length but at least 1; a 24-character ID
                    ' gets size 24. Parameters bind in the same order as the four ? marks.
                    objCommand.Parameters.Append(objCommand.CreateParameter("打刻従業員ID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(LoginID)), LoginID))
                    objCommand.Parameters.Append(objCommand.CreateParameter("打刻従業員pass", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(LoginPass)), LoginPass))
                    objCommand.Parameters.Append(objCommand.CreateParameter("打刻種別", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, Daksel))
                    objCommand.Parameters.Append(objCommand.CreateParameter("打刻時", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, Now))

                    'コマンドの実行
                    Try
                        ' Finally closes the connection even when Execute throws. The error then
                        ' reaches the outer Catch, which shows its message.
                        objCommand.Execute()
                    Finally
                        objConnection.Close()
                    End Try
                End If


            End If

            TextBox1.Text = ""

        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                            pbl_clsErr.MessageError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
            ' The next scan starts from an empty box, and online the idle reload runs again.
            TextBox1.Text = ""
            Timer1.Enabled = Not flgAcc
        End Try

    End Sub

    Private Sub AxWebBrowser1_NavigateComplete2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event) Handles AxWebBrowser1.NavigateComplete2
        ' Keeps the current page's document in the WithEvents field, replacing it on each
        ' navigation.
        Document = AxWebBrowser1.Document
    End Sub

    Private Function Document_oncontextmenu() As Boolean
        Return False
    End Function

    Private Function Document_onclick() As Boolean
        Return True
    End Function

    Private Sub AxWebBrowser1_DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles AxWebBrowser1.DocumentComplete
        Dim KeyFound As Integer
        Dim pstr As String = AxWebBrowser1.LocationURL
        ' Hidden on every load; only a timeforlocal.aspx page with a positive staff ID shows it
        ' again.
        Button1.Visible = False

        ' The search starts at index 1 and needs a match position above 0, so a URL that begins
        ' with the key does not count. A URL containing tcdame.htm also matches the dame.htm
        ' check, with the same effect.
        KeyFound = pstr.IndexOf("sumi.htm", 1)
        If KeyFound > 0 Then
            Timer1.Interval = 3000
            Timer1.Enabled = True
            HokaPg = True
        End If
        KeyFound = pstr.IndexOf("tcdame.htm", 1)
        If KeyFound > 0 Then
            Timer1.Interval = 3000
            Timer1.Enabled = True
            HokaPg = True
        End If
        KeyFound = pstr.IndexOf("dame.htm", 1)
        If KeyFound > 0 Then
            Timer1.Interval = 3000
            Timer1.Enabled = True
            HokaPg = True
        End If
        KeyFound = pstr.IndexOf("taiki.aspx", 1)
        ' The idle page turns a short interval back to 60 seconds and clears HokaPg.
        If KeyFound > 0 Then Timer1.Interval = 60000 : Timer1.Enabled = True : HokaPg = False
        KeyFound = pstr.IndexOf("timeforlocal.aspx", 1)
        If KeyFound > 0 Then
            Dim arrHtml() As String
            ' For example, the markup "value=出勤 name=123>" gives 123. Val returns 0 for
            ' non-numeric text. If the markup is absent, the button stays hidden.
            arrHtml = Split(sender.document.body.innerHTML, "value=出勤 name=")
            If UBound(arrHtml) > 0 Then
                TcStfID = Val(Mid(arrHtml(1), 1, arrHtml(1).IndexOf(">"c)))
                If TcStfID > 0 Then Button1.Visible = True
            End If
        End If


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopped while the interval is changed, then restarted below.
        Timer1.Enabled = False
        TextBox1.Text = ""
        TextBox1.Focus()
        'メッセージを元に戻す
        Label1.Text = "QRコードをかざしてください"

        AxWebBrowser1.Navigate(HPTaiki)
        AxWebBrowser1.Refresh2(3) 'キャッシュクリア

        ' The interval is chosen before the idle page loads. After a result page it is 1 second,
        ' so if taiki.aspx never completes, the tick keeps retrying each second; once it
        ' completes, DocumentComplete sets 60 seconds again.
        If HokaPg = True Then
            Timer1.Interval = 1000
        Else
            Timer1.Interval = 60000
        End If
        Timer1.Enabled = True
        AxWebBrowser1.Navigate(HPTaiki)

    End Sub

    Private Sub AxWebBrowser1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxWebBrowser1.Enter
        ' Any focus landing on the browser is sent back to TextBox1, so scanner input is not lost
        ' in the page.
        TextBox1.Text = ""
        TextBox1.Focus()


        'テキストボックスにカーソルの設定    
    End Sub

    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        'テキストボックスにカーソルの設定
        TextBox1.Focus()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Moves the image 4 pixels down and right while the mouse is pressed, as a pressed-button
        ' look; MouseUp moves it back before closing the form.
        PictureBox1.Location = New Point(PictureBox1.Location.X + 4, PictureBox1.Location.Y + 4)
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        PictureBox1.Location = New Point(PictureBox1.Location.X - 4, PictureBox1.Location.Y - 4)

        Me.Close()
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Stopping Timer1 keeps a tick from navigating or touching controls while the form closes.
        Label2.Dispose()
        Timer1.Enabled = False

    End Sub

    Private Sub PictureBox2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Button1 is only visible when DocumentComplete found a staff ID, so this dialog opens
        ' with TcStfID already set.
        Dim PTC As New frmPerTimeCard
        PTC.ShowDialog()
        PTC.Dispose()
    End Sub
End Class
