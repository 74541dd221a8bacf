Imports ADODB
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class top

    Public Sub New()
        MyBase.New()

        ' この呼び出しは Visual Basic フォーム コンポーネントで必要です。
        InitializeComponent()

        '初期化後の処理はこの後に追加します。

    End Sub

    Public WithEvents Explorer As SHDocVw.InternetExplorer

#Region "vriables"

    Private blnIsUpdateRequired As Boolean = False
    Private prv_frmInfo As frmInfo
    Private blnIsInformationExists As Boolean = False

    Private prv_intInfoLocationX As Integer
    Private prv_intInfoLocationY As Integer

    Private prv_clsRdf As clsRdf = New clsRdf

#End Region

#Region "sub & functions"

    ''' <summary>
    ''' Shifts the picture 4 pixels down and right so it looks pressed, but only once an update is
    ''' known; picUpdate_MouseUp moves it back by the same 4 pixels on both of its paths, so the
    ''' button returns to where it started.
    ''' </summary>
    Private Sub picUpdate_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picUpdate.MouseDown
        If blnIsUpdateRequired Then
            picUpdate.Location = New Point(picUpdate.Location.X + 4, picUpdate.Location.Y + 4)
        End If
    End Sub

    ''' <summary>
    ''' The hover colours only change after top_Load has set blnIsUpdateRequired; before that the
    ''' label keeps its designer colour.
    ''' </summary>
    Private Sub picUpdate_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picUpdate.MouseEnter
        If blnIsUpdateRequired Then
            lblUpdate.ForeColor = Color.DarkViolet
        End If
    End Sub

    Private Sub picUpdate_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picUpdate.MouseLeave
        If blnIsUpdateRequired Then
            lblUpdate.ForeColor = Color.Silver
        End If
    End Sub

    ''' <summary>
    ''' ScanOpen is checked before anything else, so while it is True no updater runs even when an
    ''' update is pending.
    ''' </summary>
    Private Sub picUpdate_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picUpdate.MouseUp
        If ScanOpen = True Then
            ' The offset is undone only under the same condition that applied it in
            ' picUpdate_MouseDown, which keeps the picture from drifting.
            If blnIsUpdateRequired Then picUpdate.Location = New Point(picUpdate.Location.X - 4, picUpdate.Location.Y - 4)
            MsgBox("イベントを起動中は操作できません。")
            Exit Sub
        End If

        If blnIsUpdateRequired Then
            picUpdate.Location = New Point(picUpdate.Location.X - 4, picUpdate.Location.Y - 4)
            ' The default button is No (Button2), so pressing Enter at this prompt cancels the
            ' download.
            If MessageBox.Show("更新されたファイルのダウンロードを開始します。" & vbCrLf & "この作業には少し時間がかかる場合があります。" & vbCrLf & vbCrLf & "続行してもよろしいですか？", "アップデート", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then Exit Sub

            ' Shell is called with Wait set to True, so this blocks until Update.exe exits; End
            ' then stops the whole process without running any form closing events.
            Shell(pbl_strAppPath & "\Update.exe", AppWinStyle.NormalFocus, True)
            End
        End If
    End Sub

    ''' <summary>
    ''' LoginPat is set to 0 here and to 1 in Button5_Click, so the same mstQR dialog is opened
    ''' under a different LoginPat value.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        LoginPat = 0
        Dim fmstQR As New mstQR
        fmstQR.ShowDialog(Me)
    End Sub

    Private Sub lblOffline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOffline.Click

    End Sub

    ''' <summary>
    ''' Runs the notice check first, then sets the title, then either shows the offline label or
    ''' sends unsent punch rows; the splash screen is hidden on every path that leaves this method.
    ''' </summary>
    Private Sub top_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The notice window is placed relative to the form, so a form at (100, 50) puts it at
        ' (195, 345).
        prv_intInfoLocationX = Me.Left + 95
        prv_intInfoLocationY = Me.Top + 295

        ' Only a positive result from GetInformation sets pbl_blnIsEnableTransfer; otherwise the
        ' flag keeps whatever value it already had.
        If prv_clsRdf.GetInformation() > 0 Then
            pbl_blnIsEnableTransfer = True
            ' An Information notice is shown only until its date plus pbl_shtDaysOfShowInfo days
            ' has passed; with 7 days, a notice dated 3 days ago shows and one dated 10 days ago
            ' does not.
            If prv_clsRdf.pbl_strInformationSubject = "Information" And prv_clsRdf.pbl_dttInformationDate.AddDays(pbl_shtDaysOfShowInfo).CompareTo(Now) > 0 Then
                ShowInfo(prv_clsRdf.pbl_strInformationSubject, prv_clsRdf.pbl_strInformationDescription, SHOW_INFO_LEVEL_INFORMATION)
                blnIsInformationExists = True
            ElseIf prv_clsRdf.pbl_strInformationSubject = "Update" And prv_clsRdf.pbl_dblNewestVersionNumber > pbl_dblVersion Then
                ShowInfo(prv_clsRdf.pbl_strInformationSubject, prv_clsRdf.pbl_strInformationDescription, SHOW_INFO_LEVEL_UPDATE)
                blnIsUpdateRequired = True

                ' Swaps the disabled picture for the active one, and Refresh repaints the form
                ' before the slower transfer below begins.
                picUpdateDisbled.Visible = False
                picUpdateDisbled.Enabled = False
                picUpdate.Visible = True
                picUpdate.Enabled = True

                Refresh()

                blnIsInformationExists = True
            ElseIf prv_clsRdf.pbl_strInformationSubject = "Alert" Then
                ShowInfo(prv_clsRdf.pbl_strInformationSubject, prv_clsRdf.pbl_strInformationDescription, SHOW_INFO_LEVEL_ALERT)
                blnIsInformationExists = True
            End If

        End If

        Me.Text = pbl_strgnrSystemName & " ver." & pbl_dblVersion

        'データベースにつながっていない状態で実行している場合
        If Not pbl_blnIsEnableTransfer Then
            lblOffline.Visible = True
        Else
            '画面起動前にデータベースからアップデートがされていないデータを
            '取得し送信を実行する
            ADMassage = prv_clsRdf.CMComment
            'アップデートがされていないかを対象とするためにはsqlserverであればuserid=1などの
            'アップデート実行者としての指定をしなければならない
            Dim cnt As ADODB.Connection = New ADODB.Connection
            ' Two connections are opened: cnt feeds the open recordset, and cmk carries the flag
            ' updates inside its own transaction.
            Dim cmk As ADODB.Connection = New ADODB.Connection
            Dim rst As ADODB.Recordset = New ADODB.Recordset
            Dim pst As ADODB.Command = New ADODB.Command

            ' Rows with flag 0 are the ones not yet sent; the loop below sets each one to 1.
            Dim strSQL As String = "SELECT * FROM 打刻 WHERE アップデートフラグ = 0"

            ' If either connection fails, the splash is hidden and the method returns, skipping
            ' the transfer; the title has already been set.
            Try
                cnt.Open(pbl_strConnectionString)
                cmk.Open(pbl_strConnectionString)
            Catch ex As Exception
                MessageBox.Show(pbl_clsErr.MessageCannotConnectServer, pbl_clsErr.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                pbl_frmSplash.Hide()
                Return
            End Try

            ' A static cursor is used so that RecordCount returns the real row count for the check
            ' below.
            rst.Open(Source:=strSQL, ActiveConnection:=cnt, CursorType:=CursorTypeEnum.adOpenStatic, LockType:=LockTypeEnum.adLockOptimistic)

            'レコードがひとつでもあるばあい対象のレコードを次々とカーソル
            'の場所を移動しながら WHEREでデータ操作をすることで処理する
            If rst.RecordCount > 0 Then
                pbl_frmSplash.lblInfo.Text = "未送信のデータをサーバーに転送します"
                pbl_frmSplash.Refresh()

                ' Each row adds one line in the form bsdt<>ID<>pass<>type<>time<> ended by CRLF.
                Dim strUpload As String = ""
                '一応トランザクションを
                cmk.BeginTrans()
                Do Until rst.EOF
                    strUpload &= "bsdt<>" & rst.Fields("打刻従業員ID").Value
                    strUpload &= "<>" & rst.Fields("打刻従業員pass").Value
                    strUpload &= "<>" & rst.Fields("打刻種別").Value
                    strUpload &= "<>" & rst.Fields("打刻時").Value
                    strUpload &= "<>" & vbCrLf
                    ' Each flag update runs on cmk inside the open transaction, so the flags are
                    ' kept only if CommitTrans is reached after the upload.
                    strSQL = "UPDATE 打刻 SET アップデートフラグ = 1 WHERE 打刻ID = " & Convert.ToString(rst.Fields("打刻ID").Value) & ";"

                    '送信した旨の処理実行
                    pst.ActiveConnection = cmk
                    pst.CommandText = strSQL
                    pst.Execute()

                    rst.MoveNext()
                Loop

                Try
                    ' The file is named after MotoMise in the application folder; for example, a
                    ' MotoMise of 12 gives 12.ini.
                    Dim sw As New System.IO.StreamWriter(pbl_strAppPath & "\" + MotoMise.ToString + ".ini")
                    sw.Write(strUpload)
                    sw.Close()

                    ' An exception while writing or uploading jumps to the Catch, which rolls back
                    ' every flag update, so the rows stay at 0 and are sent again on the next
                    ' launch.
                    Uploader.fileUploader("http://attendance-upload.example/webfileRecieve/selmerix/uke.aspx", pbl_strAppPath & "\" + MotoMise.ToString + ".ini")

                    'ローカルのテキストファイルは削除
                    If System.IO.File.Exists(pbl_strAppPath & "\" + MotoMise.ToString + ".ini") Then
                        System.IO.File.Delete(pbl_strAppPath & "\" + MotoMise.ToString + ".ini")
                    End If

                    cmk.CommitTrans()

                Catch ex As Exception
                    cmk.RollbackTrans()
                End Try

            End If

            rst.Close()
            cnt.Close()
            cmk.Close()
        End If 'データベースに接続している場合

        pbl_frmSplash.Hide()
    End Sub

    ''' <summary>
    ''' Creates a new frmInfo on each call, sets its position and text, and picks the description
    ''' colour from the level; a level that matches no case leaves frmInfo's own colour.
    ''' </summary>
    Private Sub ShowInfo(ByVal val_strShowTitle As String, ByVal val_strShowText As String, ByVal val_shtShowLevel As Short)
        prv_frmInfo = New frmInfo

        prv_frmInfo.iTop = prv_intInfoLocationY
        prv_frmInfo.iLeft = prv_intInfoLocationX
        prv_frmInfo.sTitle = val_strShowTitle
        prv_frmInfo.sDescription = val_strShowText
        Select Case val_shtShowLevel
            Case SHOW_INFO_LEVEL_INFORMATION
                prv_frmInfo.cDescriptionColor = Color.Black
            Case SHOW_INFO_LEVEL_UPDATE
                prv_frmInfo.cDescriptionColor = Color.DarkViolet
            Case SHOW_INFO_LEVEL_ALERT
                prv_frmInfo.cDescriptionColor = Color.Red
        End Select
        ' Show is not modal, so top_Load carries on while the notice window stays open.
        prv_frmInfo.Show()

    End Sub


    ''' <summary>
    ''' top is hidden only while frmMain is open modally, and it reappears when that form closes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim prvfrmMain As New frmMain
        Me.Hide()
        prvfrmMain.ShowDialog()
        Me.Show()
    End Sub

    ''' <summary>
    ''' A failed creation is retried once; if the second attempt throws, the exception leaves this
    ''' handler.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            Explorer = New SHDocVw.InternetExplorer
        Catch
            Explorer = Nothing
            Explorer = New SHDocVw.InternetExplorer
        End Try

        Explorer.Visible = True

        With Explorer
			.Navigate("http://attendance-portal.example/regist.aspx")
		End With
    End Sub

    ''' <summary>
    ''' End stops the process right after Close, whatever other forms are open.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' With no mstLoginID yet, mstQR is shown modally; otherwise frmWEBTC opens without blocking.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        LoginPat = 1
        If mstLoginID = "" Then
            Dim fmstQR As New mstQR
            fmstQR.ShowDialog(Me)
        Else
            Dim fWEBTC As New frmWEBTC
            fWEBTC.Show()
        End If


    End Sub

    ''' <summary>
    ''' This works the same way as Button3_Click, with one retry on creation, but opens a different
    ''' page.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Explorer = New SHDocVw.InternetExplorer
        Catch
            Explorer = Nothing
            Explorer = New SHDocVw.InternetExplorer
        End Try

        Explorer.Visible = True

        With Explorer
			.Navigate("http://attendance-portal.example/howto.htm")
		End With
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim prvfrmSetup As New frmSetup
        prvfrmSetup.ShowDialog()
    End Sub

#End Region

End Class
