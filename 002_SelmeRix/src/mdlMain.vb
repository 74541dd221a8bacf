' Starts the application. Main stops a second running copy, reads the registered shop values, runs
' StartUpPg with the splash form, then runs the top form. StartUpPg shows its own message when a
' settings load fails and then throws, so Main's catch shows a second message and ends the
' process. satMailSend sends mail through the POP and SMTP helpers, either from a database queue
' or from its arguments.
Option Strict Off
Option Explicit On

Imports ADODB

Module mdlMain

    'Main処理
    Public Sub Main()

        Try
            ' 2重起動がかかっていたら強制終了
            If UBound(System.Diagnostics.Process.GetProcessesByName _
              (System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 Then

                ' GetProcessesByName includes this process, so an upper bound above 0 means at
                ' least two processes share its name, and End stops this one.
                MessageBox.Show(pbl_clsErr.MessageCannotDuplicatePg, _
                                pbl_clsErr.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)


                End

            End If

            'LOAD

            If GetRegistInfo(pbl_intregShopNo, pbl_strregShopPass, _
                pbl_datregStartDateLocal, pbl_datregEndDateLocal) < 0 Then
                ' A negative result from GetRegistInfo leads to SetRegistInfo, called with the
                ' shop number and password fields as they stand after the read.
                SetRegistInfo(pbl_intregShopNo, pbl_strregShopPass)
            End If

            '起動処理
            Call StartUpPg()

            ' Runs the message loop on the top form and returns only when that form closes.
            Application.Run(New top())

        Catch ex As Exception

            MessageBox.Show(ex.ToString & pbl_clsErr.MessageCannotStartPg, _
                            pbl_clsErr.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)


            End

        End Try

    End Sub

    Public Sub StartUpPg()

        pbl_frmSplash.Show()
        pbl_frmSplash.BringToFront()
        pbl_frmSplash.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ShowInfo("設定ファイルを読み込んでいます...")

        If LoadIniFile() < 0 Then
            MessageBox.Show(pbl_clsErr.MessageInitFileIncorrect, _
                            pbl_clsErr.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Main catches this bare exception, shows its start-up message and ends the program,
            ' so a failed settings load is not retried.
            Throw New Exception
        End If

        If LoadInfoIniFile() < 0 Then
            MessageBox.Show(pbl_clsErr.MessageInitFileIncorrect, _
                            "アップデート", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw New Exception
        End If


        ShowInfo("メイン画面を起動します...")
        pbl_frmSplash.Cursor = System.Windows.Forms.Cursors.Arrow

    End Sub

    Public Sub ShowInfo(ByVal txtInformation As String)

        pbl_frmSplash.lblInfo.Text = txtInformation

        ' Refresh repaints the splash at once, because no message loop is running yet while
        ' StartUpPg executes.
        pbl_frmSplash.Refresh()

    End Sub

    ''' <summary>
    ''' MailHouhou 0 sends every queued row with フラグ = 0, and 1 sends one message from the
    ''' arguments. Returns 1, or -1 when a send returns 0.
    ''' </summary>
    Public Function satMailSend(ByVal MailHouhou As Short, ByVal Haisaki As String, ByVal MailSub As String, ByVal MailBun As String, ByVal Tenpu_fn As String)

        Dim lngLastCommand As Long
        Dim SendedComFlg As Boolean
        Dim kekka As Short
        kekka = 1

        SendedComFlg = False

        ' The POP session is opened and closed before any SMTP work, and its result gates the
        ' rest. A result of 0 skips all sending and still returns 1.
        lngLastCommand = ConnectPopServer(pbl_ModemT, _
                                                        pbl_POPName, _
                                                        pbl_MAcount, _
                                                        pbl_MPass)
        DisConnectPopServer()

        If lngLastCommand <> 0 Then
            If ConnectSmtpServer(pbl_ModemT, pbl_SMTPName) = 0 Then
                ' When the SMTP connect returns 0, the jump skips all sending but still calls
                ' DisConnectSmtpServer, and the result stays 1.
                GoTo DCmr1
            End If


            Select Case MailHouhou
                Case 0

                    Dim mrws As Recordset = New Recordset()
                    Dim KRcmd As Command = New Command() 'コマンドオブジェクトを生成
                    Dim MRcn As Connection = New Connection()
                    Dim RcAlt As Connection = New Connection()
                    Dim strSQL As String
                    strSQL = "SELECT * FROM Q_メール送信一覧 WHERE フラグ = 0"


                    Try

                        MRcn.Open(pbl_strConnectionString)

                        ' Rows are read through mrws on MRcn, while the flag updates run through
                        ' the separate connection RcAlt.
                        RcAlt.Open(pbl_strConnectionString)
                    Catch ex As Exception
                        MessageBox.Show(pbl_clsErr.MessageCannotConnectServer, pbl_clsErr.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Function
                    End Try

                    ' レコードセットを開く
                    mrws.Open(
                        strSQL, MRcn,
                        CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

                    Do Until mrws.EOF


                        If SendSmtpMail(pbl_fromAddr, mrws.Fields.Item("メルアド").Value, mrws.Fields.Item("subject").Value, mrws.Fields.Item("body").Value, mrws.Fields.Item("添付").Value) = 0 Then
                            ' A row whose send failed stays at 0, to be sent again.
                            kekka = -1
                            GoTo NextRow
                        End If

                        strSQL = "UPDATE メール送信 SET フラグ = 1 WHERE ID = ?;"


                        KRcmd.ActiveConnection = RcAlt
                        KRcmd.CommandText = strSQL
                        If KRcmd.Parameters.Count > 0 Then
                            ' The same command is reused for every row, so the previous row's
                            ' parameter is deleted first. From the second row on, Count is 1 and
                            ' index 0 is removed, leaving exactly one value bound to the ?
                            ' placeholder.
                            KRcmd.Parameters.Delete(0)
                        End If
                        KRcmd.Parameters.Append(KRcmd.CreateParameter("ID", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, mrws.Fields.Item("ID").Value))
                        ' The flag is written per row right after its own send, so rows sent
                        ' earlier in the loop stay marked even if a later send fails.
                        KRcmd.Execute()

NextRow:
                        mrws.MoveNext()

                    Loop

                    mrws.Close()
                    MRcn.Close()
                    RcAlt.Close()

                Case 1

                    If SendSmtpMail(pbl_fromAddr, Haisaki, MailSub, MailBun, Tenpu_fn) <> 0 Then
                        SendedComFlg = True
                    Else
                        kekka = -1
                    End If

                ' Any other MailHouhou value sends nothing, and the result stays 1.
                Case Else
            End Select


DCmr1:
            DisConnectSmtpServer()

        End If

        ' kekka starts at 1, and on the paths that reach here only a failed SendSmtpMail lowers it
        ' to -1.
        satMailSend = kekka
    End Function

End Module
