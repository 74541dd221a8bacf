' Stand-in for the Internet Explorer control and objects (AxSHDocVw, SHDocVw, mshtml): fetches a page and shows its text and links.
Namespace AxSHDocVw

    Public Class DWebBrowserEvents2_NavigateErrorEvent
        Public uRL As Object

        Public Sub New(ByVal uRL As Object)
            Me.uRL = uRL
        End Sub
    End Class

    Public Class DWebBrowserEvents2_NavigateComplete2Event
        Public uRL As Object

        Public Sub New(ByVal uRL As Object)
            Me.uRL = uRL
        End Sub
    End Class

    Public Class DWebBrowserEvents2_DocumentCompleteEvent
        Public uRL As Object

        Public Sub New(ByVal uRL As Object)
            Me.uRL = uRL
        End Sub
    End Class

    ''' <summary>
    ''' Shows a page as its text, with each link as a LinkLabel. Navigation runs synchronously and raises
    ''' NavigateComplete2, DownloadComplete and DocumentComplete, or NavigateError when the fetch fails.
    ''' </summary>
    Public Class AxWebBrowser
        Inherits FlowLayoutPanel
        Implements System.ComponentModel.ISupportInitialize

        Public Event NavigateError(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NavigateErrorEvent)
        Public Event NavigateComplete2(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NavigateComplete2Event)
        Public Event DocumentComplete(ByVal sender As Object, ByVal e As DWebBrowserEvents2_DocumentCompleteEvent)
        Public Event DownloadComplete(ByVal sender As Object, ByVal e As EventArgs)

        Private strLocation As String
        Private objDocument As mshtml.HTMLDocument
        Private strText As String = ""      '表示中のページの文字列(印刷用)
        Private strPrintRest As String = ""

        Public Sub New()
            AutoScroll = True
            FlowDirection = FlowDirection.TopDown
            WrapContents = False
            BackColor = Color.White
        End Sub

        Public Property OcxState As AxHost.State

        Public ReadOnly Property LocationURL As String
            Get
                Return strLocation
            End Get
        End Property

        Public ReadOnly Property Document As Object
            Get
                Return objDocument
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub Navigate(ByVal URL As String)
            If Not Fetch(URL) Then Exit Sub
            RaiseEvent NavigateComplete2(Me, New DWebBrowserEvents2_NavigateComplete2Event(strLocation))
            RaiseEvent DownloadComplete(Me, EventArgs.Empty)
            RaiseEvent DocumentComplete(Me, New DWebBrowserEvents2_DocumentCompleteEvent(strLocation))
        End Sub

        ''' <summary>Fetches the current address again; like IE, only DownloadComplete follows.</summary>
        Public Sub Refresh2(ByVal Level As Object)
            ' Level is ignored here; in IE it sets how fully the cache is bypassed.
            If Fetch(strLocation) Then RaiseEvent DownloadComplete(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Prints the shown page text (OLECMDID_PRINT), through a PrintDialog for OLECMDEXECOPT_PROMPTUSER.</summary>
        Public Sub ExecWB(ByVal cmdID As SHDocVw.OLECMDID, ByVal cmdexecopt As SHDocVw.OLECMDEXECOPT)
            ' cmdID is not checked, so every command prints, while IE carries out the command it
            ' names.
            Using pd As New Printing.PrintDocument
                AddHandler pd.PrintPage, AddressOf PrintPage
                strPrintRest = strText
                If cmdexecopt = SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_PROMPTUSER Then
                    Using dlg As New PrintDialog
                        dlg.Document = pd
                        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                    End Using
                End If
                pd.Print()
            End Using
        End Sub

        ''' <summary>Prints whole lines of strPrintRest until the page is full.</summary>
        Private Sub PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)
            ' Drawn in points (MarginBounds is in 1/100 inch): Mono draws text 100/72 too large in the default unit.
            e.Graphics.PageUnit = GraphicsUnit.Point
            Dim rectArea As New RectangleF(e.MarginBounds.X * 0.72!, e.MarginBounds.Y * 0.72!, e.MarginBounds.Width * 0.72!, e.MarginBounds.Height * 0.72!)
            Dim sngY As Single = rectArea.Top
            Do While strPrintRest <> ""
                Dim strLine As String = strPrintRest.Substring(0, strPrintRest.IndexOf(vbLf))
                Dim sngHeight As Single = e.Graphics.MeasureString(strLine, Font, CInt(rectArea.Width)).Height
                ' A line that does not fit goes to the next page, unless the page is still empty.
                If sngY + sngHeight > rectArea.Bottom AndAlso sngY > rectArea.Top Then Exit Do
                e.Graphics.DrawString(strLine, Font, Brushes.Black, New RectangleF(rectArea.Left, sngY, rectArea.Width, sngHeight))
                sngY += sngHeight
                strPrintRest = strPrintRest.Substring(strLine.Length + 1)
            Loop
            e.HasMorePages = strPrintRest <> ""
        End Sub

        ''' <summary>
        ''' Reads an http address (redirects followed) or a file path ("\" read as "/") and shows it.
        ''' A failure raises NavigateError and returns False.
        ''' </summary>
        Private Function Fetch(ByVal URL As String) As Boolean
            Dim bytBody() As Byte
            Dim strType As String = ""
            Try
                If URL.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then
                    Using res As Net.WebResponse = Net.WebRequest.Create(URL).GetResponse(), ms As New IO.MemoryStream
                        res.GetResponseStream().CopyTo(ms)
                        bytBody = ms.ToArray()
                        strType = res.ContentType
                        URL = res.ResponseUri.AbsoluteUri
                    End Using
                Else
                    bytBody = IO.File.ReadAllBytes(URL.Replace("\", "/"))
                End If
            Catch ex As Exception
                RaiseEvent NavigateError(Me, New DWebBrowserEvents2_NavigateErrorEvent(URL))
                Return False
            End Try

            ' The charset comes from the Content-Type header, else from the page's meta tag, else UTF-8.
            Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(
                strType & " " & System.Text.Encoding.ASCII.GetString(bytBody), "charset=[""']?([\w-]+)",
                System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim strHtml As String = If(m.Success, System.Text.Encoding.GetEncoding(m.Groups(1).Value),
                                       System.Text.Encoding.UTF8).GetString(bytBody)

            strLocation = URL
            ' Unlike IE, body.innerHTML holds the whole fetched page, including the head and the
            ' tags around the body, and the document offers nothing else.
            objDocument = New mshtml.HTMLDocument With {.body = New mshtml.HTMLBodyElement With {.innerHTML = strHtml}}
            ShowPage(strHtml)
            Return True
        End Function

        ''' <summary>Replaces the shown page: a Label for each run of text, a LinkLabel for each link.</summary>
        Private Sub ShowPage(ByVal strHtml As String)
            Do While Controls.Count > 0
                Controls(0).Dispose()
            Loop
            strText = ""
            Dim opt As System.Text.RegularExpressions.RegexOptions = System.Text.RegularExpressions.RegexOptions.IgnoreCase
            ' Scripts and styles are dropped, so no page script runs and no styling shows, unlike
            ' IE.
            strHtml = System.Text.RegularExpressions.Regex.Replace(strHtml, "<(script|style|title)\b[\s\S]*?</\1\s*>|<!--[\s\S]*?-->", "", opt)
            For Each strPart As String In System.Text.RegularExpressions.Regex.Split(strHtml, "(<a\s[^>]*>[\s\S]*?</a\s*>)", opt)
                Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(
                    strPart, "^<a\s[^>]*?href\s*=\s*[""']?([^""'\s>]*)[^>]*>([\s\S]*)</a", opt)
                ' All other tags are stripped, images and form fields included, so a form on the
                ' page cannot be filled in or sent as it can in IE.
                Dim strShown As String = ToText(If(m.Success, m.Groups(2).Value, strPart))
                If strShown = "" Then Continue For
                Dim lbl As Label
                If m.Success Then
                    Dim strHref As String = Net.WebUtility.HtmlDecode(m.Groups(1).Value)
                    Dim lnk As New LinkLabel
                    ' Navigation is posted, so this LinkLabel is not disposed inside its own click.
                    AddHandler lnk.LinkClicked, Sub() BeginInvoke(New Action(Of String)(AddressOf OpenLink), strHref)
                    lbl = lnk
                Else
                    lbl = New Label
                End If
                lbl.UseMnemonic = False
                lbl.AutoSize = True
                lbl.MaximumSize = New Size(ClientSize.Width - 30, 0)
                lbl.Text = strShown
                Controls.Add(lbl)
                strText &= strShown & vbLf
            Next
        End Sub

        Private Shared Function ToText(ByVal strHtml As String) As String
            Dim opt As System.Text.RegularExpressions.RegexOptions = System.Text.RegularExpressions.RegexOptions.IgnoreCase
            Dim s As String = System.Text.RegularExpressions.Regex.Replace(strHtml, "\s+", " ")
            s = System.Text.RegularExpressions.Regex.Replace(s, "<br[^>]*>|</(p|div|tr|h\d|li|table)\s*>", vbLf, opt)
            s = Net.WebUtility.HtmlDecode(System.Text.RegularExpressions.Regex.Replace(s, "<[^>]*>", ""))
            Return System.Text.RegularExpressions.Regex.Replace(s, " *\n[ \n]*", vbLf).Trim()
        End Function

        ''' <summary>Navigates to a link resolved against LocationURL.</summary>
        Private Sub OpenLink(ByVal strHref As String)
            Dim uriBase As Uri
            If strLocation.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then
                uriBase = New Uri(strLocation)
            Else
                uriBase = New Uri("file://" & IO.Path.GetFullPath(strLocation.Replace("\", "/")))
            End If
            Dim uriTarget As New Uri(uriBase, strHref)
            Navigate(If(uriTarget.IsFile, uriTarget.LocalPath, uriTarget.AbsoluteUri))
        End Sub

    End Class

End Namespace

Namespace SHDocVw

    Public Enum OLECMDID
        OLECMDID_PRINT = 6
    End Enum

    Public Enum OLECMDEXECOPT
        OLECMDEXECOPT_PROMPTUSER = 1
        OLECMDEXECOPT_DONTPROMPTUSER = 2
    End Enum

    ''' <summary>A browser window: a plain Form holding an AxWebBrowser.</summary>
    Public Class InternetExplorer
        Private ReadOnly frmWindow As New Form
        Private ReadOnly axBrowser As New AxSHDocVw.AxWebBrowser

        Public Sub New()
            frmWindow.Size = New Size(1024, 768)
            axBrowser.Dock = DockStyle.Fill
            frmWindow.Controls.Add(axBrowser)
        End Sub

        Public Property Visible As Boolean
            Get
                Return frmWindow.Visible
            End Get
            Set(ByVal value As Boolean)
                frmWindow.Visible = value
            End Set
        End Property

        Public Sub Navigate(ByVal URL As String)
            axBrowser.Navigate(URL)
        End Sub
    End Class

End Namespace

Namespace mshtml

    Public Class HTMLDocument
        Public Property body As HTMLBodyElement
    End Class

    Public Class HTMLBodyElement
        Public Property innerHTML As String
    End Class

End Namespace
