Option Strict On
Option Explicit On

''' <summary>
''' Downloads LzhAddr into the program's folder, extracts it over the old files with lhasa, logs
''' each step to Log\Update.log, then starts SelmeRix again and closes. On a failure the old files
''' stay and SelmeRix is started all the same.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ' Runs once the window is on screen, so it paints before the work starts.
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim objLog As New clsLog(mdlStd.pbl_strLogOutputPath, mdlStd.pbl_strLogFileName)
        Dim strLzhFileName As String = "selmerix.lzh"

        Try
            ShowStep(objLog, "ダウンロードしています。" & mdlStd.LzhAddr)
            Dim objWc As New System.Net.WebClient
            objWc.DownloadFile(mdlStd.LzhAddr, mdlStd.pbl_strAppPath & "\" & strLzhFileName)

            ' Tested first, so a damaged archive leaves the old files untouched.
            ShowStep(objLog, "アーカイブを検査しています。")
            If RunLhasa("t " & strLzhFileName).IndexOf("Tested") < 0 Then
                Throw New Exception("アーカイブにファイルがありません。")
            End If

            ShowStep(objLog, "展開しています。")
            RunLhasa("xf " & strLzhFileName)
            objLog.Add("アップデートが完了しました。")

        Catch ex As Exception
            objLog.Add("アップデートに失敗しました。" & ex.Message)
            MessageBox.Show(mdlStd.pbl_clsErr.MessageCannotGetData, mdlStd.pbl_clsErr.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ShowStep(objLog, "SelmeRix を起動しています。")
        Shell(mdlStd.pbl_strQrEventFilePath, AppWinStyle.NormalFocus)
        Me.Close()
    End Sub

    ' Shows the step in the label, lets the window paint it, and writes it to the log.
    Private Sub ShowStep(ByVal val_objLog As clsLog, ByVal val_strStep As String)
        Label1.Text = val_strStep
        Application.DoEvents()
        val_objLog.Add(val_strStep)
    End Sub

    ' Runs lhasa in the program's folder and returns what it printed. lhasa exits non-zero on a
    ' CRC error, but prints nothing and exits 0 for a file that is no archive.
    Private Function RunLhasa(ByVal val_strArgs As String) As String
        Dim objPsi As New ProcessStartInfo("lhasa", val_strArgs)
        objPsi.WorkingDirectory = mdlStd.pbl_strAppPath
        objPsi.UseShellExecute = False
        objPsi.RedirectStandardOutput = True
        Dim objProc As Process = Process.Start(objPsi)
        Dim strOut As String = objProc.StandardOutput.ReadToEnd()
        objProc.WaitForExit()
        If objProc.ExitCode <> 0 Then
            Throw New Exception("lhasa " & val_strArgs & " : " & objProc.ExitCode.ToString)
        End If
        Return strOut
    End Function
End Class
