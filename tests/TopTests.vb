Imports SelmeRix

''' <summary>Jobs 2 (information feed), 3 (upload of unsent punches) and 12 (portal pages) on the top window.</summary>
Public Class TopTests

    ''' <summary>
    ''' The feed file that StubServer serves from the www folder; each case overwrites it, and the
    ''' saved text is written back afterwards.
    ''' </summary>
    Private ReadOnly prv_strFeed As String = Path.Combine(Www, "service.example", "info", "info.xml")

    ' The balloon the top window opened, or Nothing.
    Private Function Balloon() As frmInfo
        ' Takes the last balloon opened; each case disposes the balloon it finds, so none carries
        ' over to the next case.
        Return Application.OpenForms.OfType(Of frmInfo)().LastOrDefault()
    End Function

    <Fact>
    Public Sub FeedShowsInformationUpdateAlertOrOffline()
        Dim strKeep As String = File.ReadAllText(prv_strFeed)
        Try
            OnUi(Sub()
                     ' Each case is subject, date, newest version and expected description colour,
                     ' where an empty colour means no balloon. Information dated 2099/12/31 shows
                     ' in Black, Information dated 2000/01/01 shows none, Update naming 1.03 shows
                     ' in DarkViolet, Update naming 1.02 shows none, and Alert shows in Red.
                     For Each c In {("Information", "2099/12/31", "1.02", "Black"), ("Information", "2000/01/01", "1.02", ""),
                                    ("Update", "", "1.03", "DarkViolet"), ("Update", "", "1.02", ""), ("Alert", "", "1.02", "Red")}
                         File.WriteAllText(prv_strFeed, "<rdf><item><subject>" & c.Item1 & "</subject><description>お知らせ本文</description><date>" & c.Item2 &
                                           "</date><newestversionnumber>" & c.Item3 & "</newestversionnumber><cm>本日も</cm></item></rdf>")
                         Dim frmTop As top = OpenTop()
                         Assert.False(frmTop.lblOffline.Visible)
                         ' The update icon must show only when the feed names 1.03, which is newer
                         ' than the 1.02 in the top window's title.
                         Assert.Equal(c.Item3 = "1.03", frmTop.picUpdate.Visible)
                         If c.Item4 = "" Then
                             Assert.Null(Balloon())
                         Else
                             Assert.Equal((c.Item1, "お知らせ本文", c.Item4), (Balloon().lblTitle.Text, Balloon().lblDescription.Text, Balloon().lblDescription.ForeColor.Name))
                             Balloon().Dispose()
                         End If
                         frmTop.Dispose()
                     Next
                     ' With the feed deleted and transfer turned off, the top window must show its
                     ' offline label.
                     File.Delete(prv_strFeed)
                     pbl_blnIsEnableTransfer = False
                     Assert.True(OpenTop().lblOffline.Visible)
                 End Sub)
        Finally
            File.WriteAllText(prv_strFeed, strKeep)
        End Try
    End Sub

    <Fact>
    Public Sub UnsentPunchesAreFlaggedAndPosted()
        OnUi(Sub()
                 MotoMise = 5
                 SaveIniFile()
                 ' Punch a1 has flag 0 and punch a2 has flag 1, so only a1 should be posted and
                 ' then get flag 1.
                 Sqlite("INSERT INTO 打刻 (打刻従業員ID,打刻従業員pass,打刻種別,打刻時,アップデートフラグ) VALUES ('a1','p1',0,'2026-12-01 09:00:00',0),('a2','p2',1,'2026-12-01 18:00:00',1);")
                 OpenTop()
                 Assert.Equal("1|1", Sqlite("SELECT 打刻ID, アップデートフラグ FROM 打刻 WHERE 打刻従業員ID = 'a1';"))
                 ' The posted file's name, 5.ini, matches the MotoMise of 5 saved above.
                 Dim strPosted As String = File.ReadAllText(Path.Combine(Www, "upload", "5.ini"))
                 Assert.StartsWith("bsdt<>a1<>p1<>0<>", strPosted)
                 Assert.DoesNotContain("a2", strPosted)
             End Sub)
    End Sub

    <Fact>
    Public Sub FailedPostRollsBack()
        Dim strUpload As String = Path.Combine(Www, "upload")
        ' A plain file in place of the upload folder leaves the server nowhere to store the post,
        ' so the punch must keep flag 0.
        If Directory.Exists(strUpload) Then Directory.Delete(strUpload, True)
        File.WriteAllText(strUpload, "")
        Try
            OnUi(Sub()
                     Sqlite("INSERT INTO 打刻 (打刻従業員ID,打刻従業員pass,打刻種別,打刻時) VALUES ('a1','p1',0,'2026-12-01 09:00:00');")
                     OpenTop()
                     Assert.Equal("0", Sqlite("SELECT アップデートフラグ FROM 打刻;"))
                 End Sub)
        Finally
            ' Removing the file lets later tests create the upload folder again.
            File.Delete(strUpload)
        End Try
    End Sub

    <Fact>
    Public Sub RegistrationOpensThePortalPage()
        OnUi(Sub()
                 Click(OpenTop(), "Button3")
                 ' Single fails unless exactly one web browser control is open across all forms
                 ' after Button3 is clicked.
                 Dim axPortal As AxSHDocVw.AxWebBrowser = Application.OpenForms.Cast(Of Form)().SelectMany(Function(f) f.Controls.OfType(Of AxSHDocVw.AxWebBrowser)()).Single()
                 Assert.True(axPortal.Visible)
                 Assert.Equal("http://attendance-portal.example/regist.aspx", axPortal.LocationURL)
             End Sub)
    End Sub

End Class
