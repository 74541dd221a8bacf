' Entry point of the updater. It refuses to run as a second copy of itself and refuses to run
' unless the launching host program is running. It then reads the ini settings and builds the
' executable and log paths, kills the host process and shows frmMain on an STA thread. A duplicate
' run or an ini failure throws an empty exception so that the catch shows a generic cannot-start
' message and ends the process.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Diagnostics

Module mdlMain
	<STAThread()> _
	Public Sub main()
        Try

            '2重起動を許可すると，まずい事になると思う
            If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
                ' GetProcessesByName includes this process, so an upper bound above 0 means at
                ' least two copies are running.
                System.Windows.Forms.MessageBox.Show(mdlStd.pbl_clsErr.MessageCannotDuplicatePg, "アップデート", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop, Windows.Forms.MessageBoxDefaultButton.Button1)
                Throw New Exception
            End If

            'アップデートを起動するプログラムが起動中であることを確認する
            If UBound(Process.GetProcessesByName(mdlStd.pbl_strAppNameDefault)) < 0 Then
                ' An upper bound of -1 means an empty array, so no host is running. This path ends
                ' at once, without the catch's message.
                System.Windows.Forms.MessageBox.Show("このプログラムを直接起動することはできません。", "アップデート", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop, Windows.Forms.MessageBoxDefaultButton.Button1)
                End
            End If

            '初期化ファイルを読み込む（旧読み込みルーチン）
            If mdlStd.LoadInfoIniFile < 0 Then
                System.Windows.Forms.MessageBox.Show(mdlStd.pbl_clsErr.MessageInitFileIncorrect, "アップデート", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop, Windows.Forms.MessageBoxDefaultButton.Button1)
                Throw New Exception
            End If

            'QREventのパスを探る
            mdlStd.pbl_strQrEventFilePath = mdlStd.GetAppPath & "\" & mdlStd.pbl_strQrEventFileName

            'ログファイル名を探る
            mdlStd.pbl_strLogOutputPath = mdlStd.GetAppPath & "\Log"

            'アップデートを起動するプログラムを終了させる
            Dim myProc As Process() = Process.GetProcessesByName(mdlStd.pbl_strAppNameDefault)
            ' Only the first process matching the host name is killed.
            myProc(0).Kill()

            ' Run blocks until the form closes.
            System.Windows.Forms.Application.Run(New Update.frmMain())
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(mdlStd.pbl_clsErr.MessageCannotStartPg, mdlStd.pbl_clsErr.MessageError, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
            End
        End Try

    End Sub
End Module
