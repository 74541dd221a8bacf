Imports System.Collections.Concurrent
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared set-up of the tests: one UI thread for every form, the stand-in server in this process,
''' a fresh database beside SelmeRix.exe, and an answerer for the windows the code under test opens.
''' </summary>
Public Module TestEnv

    Public ReadOnly AppPath As String = Path.GetDirectoryName(GetType(SelmeRix.top).Assembly.Location)
    Public ReadOnly Www As String = Path.Combine(AppPath, "www")
    ''' <summary>Where the CUPS PDF printer writes what is printed.</summary>
    Public ReadOnly PdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    ''' <summary>Texts of the message boxes shown, and type names of the forms opened, in order.</summary>
    Public Messages As New List(Of String)
    Public Opened As New List(Of String)
    ''' <summary>What to do with a form of the given type name once it shows; other modal forms are closed.</summary>
    Public Dialogs As New Dictionary(Of String, Action(Of Form))

    Private ReadOnly prv_queue As New BlockingCollection(Of Action)
    Private prv_seen As New HashSet(Of Form)
    Private prv_started As Boolean

    ''' <summary>Runs the body on the UI thread with a fresh database and answerer, and waits for it, failing when it doesn't come back.</summary>
    Public Sub OnUi(ByVal body As Action)
        If Not prv_started Then
            prv_started = True
            StubServer.Server.Start(Www, 18080, 12525, 12110)
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:18080")
            Environment.SetEnvironmentVariable("SATMAIL_SMTP", "127.0.0.1:12525")
            Environment.SetEnvironmentVariable("SATMAIL_POP", "127.0.0.1:12110")
            Dim ui As New Thread(AddressOf UiLoop)
            ui.IsBackground = True
            ui.SetApartmentState(ApartmentState.STA)
            ui.Start()
        End If
        File.Delete(Path.Combine(AppPath, "selmerix.mdb"))
        Sqlite(".read " & Path.Combine(AppPath, "selmerix.sql"))
        Directory.CreateDirectory(Path.Combine(AppPath, "qrimg"))
        Messages.Clear()
        Opened.Clear()
        prv_seen.Clear()
        Dialogs.Clear()
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        prv_queue.Add(Sub()
                          Try
                              body()
                          Catch ex As Exception
                              failure = ex
                          End Try
                          For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                              If TypeOf f Is SelmeRix.frmSplash Then f.Hide() Else f.Dispose()
                          Next
                          done.Set()
                      End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(1)) Then Throw New TimeoutException("The UI thread did not come back within a minute.")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Sub UiLoop()
        Dim answerer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler answerer.Tick, AddressOf Answer
        answerer.Start()
        AddHandler Application.ThreadException, Sub(sender, e) Messages.Add(e.Exception.ToString())
        For Each job As Action In prv_queue.GetConsumingEnumerable()
            job()
        Next
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse prv_seen.Contains(f) Then Continue For
            prv_seen.Add(f)
            Opened.Add(f.GetType().Name)
            If Dialogs.ContainsKey(f.GetType().Name) Then
                Dialogs(f.GetType().Name)(f)
            ElseIf f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.Close()
            ElseIf f.Modal Then
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>Lets the UI thread handle its events until the condition holds, for at most thirty seconds.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(30)
        While Not condition() AndAlso Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Opens the top window as the start does, after setup.ini and UpInfo.ini are read.</summary>
    Public Function OpenTop() As SelmeRix.top
        SelmeRix.mdlStd.LoadIniFile()
        SelmeRix.mdlStd.LoadInfoIniFile()
        Dim frmTop As New SelmeRix.top
        frmTop.Show()
        Return frmTop
    End Function

    ''' <summary>Clicks the named button of a form.</summary>
    Public Sub Click(ByVal f As Form, ByVal name As String)
        CType(f.Controls.Find(name, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>Runs SQL on the local database with the sqlite3 program and returns its output.</summary>
    Public Function Sqlite(ByVal sql As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", """" & Path.Combine(AppPath, "selmerix.mdb") & """ """ & sql & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim result As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return result.Trim()
    End Function

End Module
