Imports SelmeRix

''' <summary>Job 1 (start) and the setup.ini rules it rests on.</summary>
Public Class StartTests

    ''' <summary>
    ''' The setup.ini next to the built program; tests here delete it first so that only the code
    ''' under test can have written what they read back.
    ''' </summary>
    Private ReadOnly prv_strIni As String = Path.Combine(AppPath, "setup.ini")

    <Fact>
    Public Sub StartMakesSetupIniAndOpensTopWindow()
        OnUi(Sub()
                 File.Delete(prv_strIni)
                 ' With setup.ini gone, StartUpPg has to write a new one, so the SystemName line
                 ' checked next can only come from the start itself.
                 mdlMain.StartUpPg()
                 Assert.Contains("SystemName=SelmeRix", File.ReadAllText(prv_strIni))
                 Assert.Equal("メイン画面を起動します...", pbl_frmSplash.lblInfo.Text)
                 Dim frmTop As New top
                 frmTop.Show()
                 Assert.Equal("SelmeRix ver.1.02", frmTop.Text)
                 ' The splash is expected to be hidden, not closed, once the top window shows;
                 ' OnUi also only hides a frmSplash between tests.
                 Assert.False(pbl_frmSplash.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub StartStopsWithoutUpInfoIni()
        Dim strUpInfo As String = Path.Combine(AppPath, "UpInfo.ini")
        ' UpInfo.ini is moved aside rather than deleted so that the Finally block can put it back
        ' for later tests, even when an assertion fails.
        File.Move(strUpInfo, strUpInfo & ".bak")
        Try
            OnUi(Sub()
                     Assert.ThrowsAny(Of Exception)(Sub() mdlMain.StartUpPg())
                     ' Exactly one message box is expected, and its text must be the init-file
                     ' message; the answerer in TestEnv records it and closes the box.
                     Assert.Equal({pbl_clsErr.MessageInitFileIncorrect}, Messages)
                 End Sub)
        Finally
            File.Move(strUpInfo & ".bak", strUpInfo)
        End Try
    End Sub

    <Fact>
    Public Sub SetupIniRoundTripsAndFallsBack()
        OnUi(Sub()
                 File.Delete(prv_strIni)
                 CreateIniFile()
                 pbl_strgnrSystemName = "本店"
                 MotoMise = 7
                 pbl_CardX = 12
                 pbl_CardY = -3
                 SaveIniFile()
                 ' Clearing the name before loading proves the value asserted next comes back from
                 ' the file, not from memory.
                 pbl_strgnrSystemName = ""
                 LoadIniFile()
                 Assert.Equal(("本店", 7, 12S, -3S), (pbl_strgnrSystemName, MotoMise, pbl_CardX, pbl_CardY))

                 ' A bad CardY resets CardX too; a bad MotoMise becomes 0.
                 WritePrivateProfileString("General", "MotoMise", "x1", prv_strIni)
                 WritePrivateProfileString("QR", "CardY", "abc", prv_strIni)
                 ' A return of 1 is expected here, where values had to fall back.
                 Assert.Equal(1S, LoadIniFile())
                 Assert.Equal((0, 65S, 35S), (MotoMise, pbl_CardX, pbl_CardY))
             End Sub)
    End Sub

End Class
