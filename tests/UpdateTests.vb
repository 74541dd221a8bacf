''' <summary>Job 4's second half: Update's own window downloads and extracts the archive, logs, and starts SelmeRix again.</summary>
Public Class UpdateTests

    ''' <summary>
    ''' Extraction is expected to replace this page with one naming ver.1.03.
    ''' </summary>
    Private ReadOnly prv_strTaiki As String = Path.Combine(AppPath, "taiki.htm")
    Private ReadOnly prv_strLog As String = Path.Combine(AppPath, "Log", "Update.log")
    Private ReadOnly prv_strMarker As String = Path.Combine(Path.GetTempPath(), "selmerix-restarted")

    ' Runs Update's window as mdlMain.main does, with a restart command that leaves a marker file.
    Private Sub RunUpdate()
        File.Delete(prv_strLog)
        File.Delete(prv_strMarker)
        ' The restart command is replaced by a touch of the marker file, so the restart can be
        ' seen without starting SelmeRix.
        Update.mdlStd.pbl_strQrEventFilePath = "touch " & prv_strMarker
        Update.mdlStd.pbl_strLogOutputPath = Update.mdlStd.GetAppPath & "\Log"
        Dim frm As New Update.frmMain
        frm.Show()
        ' WaitFor stops after thirty seconds without failing, so the assertion below is what fails
        ' the test when no restart happened. Requiring the form to be disposed also checks that
        ' Update closed its own window.
        WaitFor(Function() File.Exists(prv_strMarker) AndAlso frm.IsDisposed)
        Assert.True(File.Exists(prv_strMarker))
    End Sub

    <Fact>
    Public Sub UpdateExtractsArchiveLogsAndRestarts()
        Try
            OnUi(Sub()
                     RunUpdate()
                     Assert.Contains("ver.1.03", File.ReadAllText(prv_strTaiki))
                     Dim strLog As String = File.ReadAllText(prv_strLog)
                     Assert.Contains("展開しています。", strLog)
                     Assert.Contains("アップデートが完了しました。", strLog)
                     Assert.Contains("SelmeRix を起動しています。", strLog)
                     Assert.Empty(Messages)
                 End Sub)
        Finally
            ' The page is copied back from the source tree and the downloaded archive is deleted,
            ' so later runs start from the old files.
            File.Copy(Path.Combine(AppPath, "..", "..", "..", "..", "002_SelmeRix", "src", "taiki.htm"), prv_strTaiki, True)
            File.Delete(Path.Combine(AppPath, "selmerix.lzh"))
        End Try
    End Sub

    <Fact>
    Public Sub FailedDownloadKeepsOldFilesAndStillRestarts()
        Dim strKeep As String = Update.mdlStd.LzhAddr
        ' A name that the server does not have makes the download fail.
        Update.mdlStd.LzhAddr = Update.mdlStd.dldFolder & "missing.lzh"
        Try
            OnUi(Sub()
                     Dim strOld As String = File.ReadAllText(prv_strTaiki)
                     RunUpdate()
                     Assert.Equal(strOld, File.ReadAllText(prv_strTaiki))
                     Assert.Contains("アップデートに失敗しました。", File.ReadAllText(prv_strLog))
                     ' Exactly one message box is expected, and its text must be the
                     ' cannot-get-data message.
                     Assert.Equal({Update.mdlStd.pbl_clsErr.MessageCannotGetData}, Messages)
                 End Sub)
        Finally
            Update.mdlStd.LzhAddr = strKeep
        End Try
    End Sub

End Class
