' Stand-in browser engine for Mono's WebBrowser (loaded as mono-webkit when MONO_BROWSER_ENGINE=webkit):
' fetches pages through HttpWebRequest (the http_proxy/https_proxy setting, redirects, one cookie jar),
' hands the HTML to AngleSharp, loads frames, runs no script and shows each page as plain text with
' clickable links and submit buttons.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports AngleSharp
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM
Imports A = AngleSharp.Dom
Imports AH = AngleSharp.Html.Dom
Imports WF = System.Windows.Forms

Namespace Mono.WebKit
    ''' <summary>The engine behind the WebBrowser proxy: Mono's calls on IWebBrowser arrive at the members of the same name.</summary>
    Public Class Engine
        Implements INavigation

        Private Shared ReadOnly Jar As New CookieContainer
        Private host As WF.Control, view As WF.FlowLayoutPanel
        Private gen As Integer, pos As Integer = -1, loading As Boolean, enabled As Boolean = True, rerender As Boolean
        Private ReadOnly hist As New List(Of String())   ' frame name, url, post, post type, and the same before
        Friend ReadOnly Top As New Win(Me, Nothing, "")

        Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
            host = WF.Control.FromHandle(handle)
            enabled = host.Enabled
            view = New WF.FlowLayoutPanel With {.Dock = WF.DockStyle.Fill, .AutoScroll = True, .FlowDirection = WF.FlowDirection.TopDown, .WrapContents = False, .BackColor = Drawing.Color.White}
            host.Controls.Add(view)
            Return True
        End Function

        Public Sub Resize(width As Integer, height As Integer)
            If view IsNot Nothing Then
                For Each l As WF.Control In view.Controls : l.MaximumSize = New Drawing.Size(Math.Max(100, width - 25), 0) : Next
            End If
        End Sub

        ''' <summary>The browser is shown. Mono's WebBrowserBase gives Load its handle before the browser has a parent,
        ''' so the window waits aside, and a form shown puts in place only its visible children (Control.WmShowWindow):
        ''' a browser hidden then is put in its parent here, as Mono does there.</summary>
        Public Sub Activate()
            Dim x As Type = GetType(WF.Control).Assembly.GetType("System.Windows.Forms.XplatUI")
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic
            If host.Parent IsNot Nothing AndAlso Not host.Parent.Handle.Equals(x.GetMethod("GetParent", flags).Invoke(Nothing, {host.Handle, False})) Then
                x.GetMethod("SetParent", flags).Invoke(Nothing, {host.Handle, host.Parent.Handle})
            End If
        End Sub

        ''' <summary>Starts loading url (GET, or POST with a body) into window w; events follow on the UI thread.</summary>
        Friend Sub Open(w As Win, url As String, Optional post As String = Nothing, Optional type As String = Nothing, Optional record As Boolean = True)
            Dim u As Uri = Nothing
            If w Is Nothing OrElse Not Uri.TryCreate(url, UriKind.Absolute, u) Then Return
            If record Then
                hist.RemoveRange(pos + 1, hist.Count - pos - 1)
                hist.Add({w.Name, u.AbsoluteUri, post, type, w.Url, w.Post, w.PostType})
                pos = hist.Count - 1
            End If
            gen += 1
            loading = True
            Dim g As Integer = gen
            RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(u.AbsoluteUri, w.Name))
            ThreadPool.QueueUserWorkItem(
                Sub()
                    Try
                        Dim loaded As Win = Fetch(w.Name, u.AbsoluteUri, post, type, 0)
                        host.BeginInvoke(New Action(Sub() If g = gen Then Done(w, loaded, g)))
                    Catch ' the control is gone
                    End Try
                End Sub)
        End Sub

        ''' <summary>Fetches one document and, depth first, the documents of its frames (worker thread).</summary>
        Private Function Fetch(name As String, url As String, post As String, type As String, depth As Integer) As Win
            Dim w As New Win(Me, Nothing, name) With {.Url = url, .Post = post, .PostType = type}
            Dim body As Byte(), contentType As String
            Try
                Dim req As HttpWebRequest = WebRequest.Create(url)
                req.CookieContainer = Jar
                req.AllowAutoRedirect = True
                req.Timeout = 30000
                ' Every request goes to the one proxy, which .NET allows two connections by default: frames,
                ' several browsers and the program's own checks need more, and none is kept open afterwards.
                req.ServicePoint.ConnectionLimit = 16
                req.KeepAlive = False
                If post IsNot Nothing Then
                    req.Method = "POST"
                    req.ContentType = type
                    Dim data As Byte() = Encoding.UTF8.GetBytes(post)
                    Using s As Stream = req.GetRequestStream() : s.Write(data, 0, data.Length) : End Using
                End If
                Dim resp As HttpWebResponse
                Try
                    resp = req.GetResponse()
                Catch ex As WebException When ex.Response IsNot Nothing
                    resp = ex.Response
                End Try
                Using resp
                    Dim ms As New MemoryStream
                    resp.GetResponseStream().CopyTo(ms)
                    body = ms.ToArray()
                    contentType = resp.ContentType
                    w.Url = resp.ResponseUri.AbsoluteUri
                End Using
            Catch ex As Exception
                body = Encoding.UTF8.GetBytes("<html><body>" & WebUtility.HtmlEncode(url & ": " & ex.Message) & "</body></html>")
                contentType = "text/html; charset=utf-8"
            End Try
            w.Doc = New Doc(w, BrowsingContext.[New](Configuration.Default).OpenAsync(
                Sub(r) r.Content(New MemoryStream(body), True).Address(w.Url).Header("Content-Type", If(contentType, "text/html"))).Result)
            If depth < 8 Then
                For Each f As A.IElement In w.Doc.D.QuerySelectorAll("frame[src], iframe[src]")
                    Dim src As Uri = Nothing
                    If Not Uri.TryCreate(New Uri(w.Url), f.GetAttribute("src"), src) Then Continue For
                    Dim kid As Win = Fetch(If(f.GetAttribute("name"), If(f.Id, "")), src.AbsoluteUri, Nothing, Nothing, depth + 1)
                    kid.Up = w
                    w.Kids.Add(kid)
                Next
            End If
            Return w
        End Function

        ''' <summary>Puts the loaded window in place, shows it and raises the load events: each frame, then w.</summary>
        Private Sub Done(w As Win, loaded As Win, g As Integer)
            w.Url = loaded.Url : w.Post = loaded.Post : w.PostType = loaded.PostType
            w.Doc = loaded.Doc : w.Doc.Win = w
            w.Kids.Clear()
            For Each k As Win In loaded.Kids : k.Up = w : w.Kids.Add(k) : Next
            Render()
            RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(w.Url))
            If Frames(w, g) Then
                loading = False
                RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(w.Url))
            End If
        End Sub

        Private Function Frames(w As Win, g As Integer) As Boolean
            For Each k As Win In w.Kids.ToArray()
                If g <> gen Then Return False
                RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(k.Url, k.Name))
                RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(k.Url))
                If Not Frames(k, g) Then Return False
                RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(k.Url))
            Next
            Return g = gen
        End Function

        Friend Function FindWin(name As String) As Win
            Return If(If(String.IsNullOrEmpty(name), Nothing, Top.Find(Function(k) k.Name = name)), Top)
        End Function

        ''' <summary>A click: a link is followed, a submit button submits its form, into their target frame.</summary>
        Friend Sub Click(e As A.IElement, w As Win)
            Dim link As A.IElement = e.Closest("a[href]")
            If link IsNot Nothing Then
                Dim href As String = CType(link, AH.IHtmlAnchorElement).Href
                If Not href.StartsWith("javascript:", StringComparison.OrdinalIgnoreCase) Then Open(Target(w, link.GetAttribute("target")), href)
                Return
            End If
            Dim type As String = If(e.GetAttribute("type"), If(e.LocalName = "button", "submit", "")).ToLowerInvariant()
            Dim form As AH.IHtmlFormElement = If(TryCast(e, AH.IHtmlInputElement)?.Form, TryCast(e, AH.IHtmlButtonElement)?.Form)
            If form Is Nothing OrElse (type <> "submit" AndAlso type <> "image") Then Return
            Dim req As AngleSharp.Io.DocumentRequest = form.GetSubmission(CType(e, AH.IHtmlElement))
            Dim body As String = Nothing
            If req.Method = AngleSharp.Io.HttpMethod.Post Then body = New StreamReader(req.Body).ReadToEnd()
            Open(Target(w, form.GetAttribute("target")), req.Target.Href, body, If(body Is Nothing, Nothing, req.MimeType))
        End Sub

        Private Function Target(w As Win, name As String) As Win
            Select Case If(name, "").ToLowerInvariant()
                Case "", "_self" : Return w
                Case "_parent" : Return If(w.Up, Top)
                Case "_top", "_blank" : Return Top
            End Select
            Return FindWin(name)
        End Function

#Region "Showing a page"
        Private Sub Render()
            view.SuspendLayout()
            For Each c As WF.Control In view.Controls.Cast(Of WF.Control).ToArray() : c.Dispose() : Next
            Show(Top)
            view.ResumeLayout()
        End Sub

        ''' <summary>Shows the page again, once the program's current work is done, after it set a field.</summary>
        Friend Sub Changed()
            If rerender OrElse host Is Nothing OrElse Not host.IsHandleCreated Then Return
            rerender = True
            host.BeginInvoke(New Action(Sub()
                                            rerender = False
                                            Render()
                                        End Sub))
        End Sub

        Private Sub Show(w As Win)
            Dim bodyEl As A.IElement = w.Doc?.D.Body
            If bodyEl IsNot Nothing AndAlso bodyEl.LocalName <> "frameset" Then
                Dim sb As New StringBuilder, links As New List(Of Object())
                Walk(bodyEl, sb, links)
                Dim l As New WF.LinkLabel With {.AutoSize = True, .MaximumSize = New Drawing.Size(Math.Max(100, host.Width - 25), 0), .Text = sb.ToString(), .LinkArea = New WF.LinkArea(0, 0), .UseMnemonic = False}
                For Each k As Object() In links : l.Links.Add(k(0), k(1), k(2)) : Next
                AddHandler l.LinkClicked, Sub(s, e) Click(e.Link.LinkData, w)
                view.Controls.Add(l)
            End If
            For Each k As Win In w.Kids : Show(k) : Next
        End Sub

        ''' <summary>The text of the page, one line per block, fields as [value]; lines start and end without
        ''' spaces (Mono's LinkLabel places its links as if they were not there).</summary>
        Private Shared Sub Walk(n As A.INode, sb As StringBuilder, links As List(Of Object()))
            For Each c As A.INode In n.ChildNodes
                Dim e As A.IElement = TryCast(c, A.IElement)
                If e Is Nothing Then
                    Dim t As String = If(c.NodeType = A.NodeType.Text, System.Text.RegularExpressions.Regex.Replace(c.TextContent, "\s+", " "), "")
                    sb.Append(If(sb.Length = 0 OrElse sb(sb.Length - 1) = vbLf, t.TrimStart(), t))
                    Continue For
                End If
                Dim start As Integer = sb.Length, type As String = If(e.GetAttribute("type"), "").ToLowerInvariant()
                Select Case e.LocalName
                    Case "script", "style", "head", "title", "frame", "iframe", "noscript"
                    Case "input", "button"
                        If type = "hidden" Then Continue For
                        sb.Append("[" & If(e.LocalName = "button", e.TextContent.Trim(), CType(e, AH.IHtmlInputElement).Value) & "]")
                        If type = "submit" OrElse type = "image" OrElse (e.LocalName = "button" AndAlso type = "") Then links.Add({start, sb.Length - start, e})
                    Case "select" : sb.Append("[" & CType(e, AH.IHtmlSelectElement).SelectedOptions.FirstOrDefault()?.Text & "]")
                    Case "textarea" : sb.Append("[" & CType(e, AH.IHtmlTextAreaElement).Value & "]")
                    Case "td", "th"
                        If sb.Length > 0 AndAlso sb(sb.Length - 1) <> vbLf Then sb.Append("   ")
                        Walk(e, sb, links)
                    Case "a"
                        Walk(e, sb, links)
                        Dim length As Integer = sb.ToString(start, sb.Length - start).TrimEnd().Length
                        If e.HasAttribute("href") AndAlso length > 0 Then links.Add({start, length, e})
                    Case "br", "p", "div", "tr", "table", "li", "ul", "ol", "h1", "h2", "h3", "h4", "h5", "h6", "form", "hr", "center", "pre", "blockquote", "dt", "dd"
                        NewLine(sb) : Walk(e, sb, links) : NewLine(sb)
                    Case Else : Walk(e, sb, links)
                End Select
            Next
        End Sub

        Private Shared Sub NewLine(sb As StringBuilder)
            While sb.Length > 0 AndAlso sb(sb.Length - 1) = " "c : sb.Length -= 1 : End While
            If sb.Length > 0 AndAlso sb(sb.Length - 1) <> vbLf Then sb.Append(vbLf)
        End Sub
#End Region

#Region "Navigation"
        Public ReadOnly Property Navigation As INavigation
            Get
                Return Me
            End Get
        End Property

        ''' <summary>A URL that a frame shows reloads that frame (Mono's HtmlWindow.Navigate comes here); any other loads the page.</summary>
        Public Sub Go(url As String) Implements INavigation.Go
            Dim w As Win = Top.Find(Function(k) k IsNot Top AndAlso k.Url = url)
            If w IsNot Nothing Then Open(w, url, Nothing, Nothing, False) Else Open(Top, url)
        End Sub

        Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go
            Go(url)
        End Sub

        ''' <summary>Reloads the page. Mono's Control.OnEnabledChanged repaints through Refresh, which its WebBrowser
        ''' makes a reload after marking the document not ready: a Refresh that comes with a change of Enabled (a
        ''' modal window opening or closing) keeps the page and its readiness, as a page does on Windows.</summary>
        Public Sub Reload() Implements INavigation.Reload
            If host.Enabled <> enabled Then
                enabled = host.Enabled
                GetType(WF.WebBrowserBase).GetField("documentReady", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(host, Not loading)
                Return
            End If
            Open(Top, Top.Url, Top.Post, Top.PostType, False)
        End Sub

        Public Sub Reload(opt As ReloadOption) Implements INavigation.Reload
            Reload()
        End Sub

        Public Sub [Stop]() Implements INavigation.Stop
            gen += 1
        End Sub

        Public Sub Shutdown()
            [Stop]()
        End Sub

        Public Function Back() As Boolean Implements INavigation.Back
            If Not CanGoBack Then Return False
            Dim h As String() = hist(pos)
            pos -= 1
            Open(FindWin(h(0)), h(4), h(5), h(6), False)
            Return True
        End Function

        Public Function Forward() As Boolean Implements INavigation.Forward
            If Not CanGoForward Then Return False
            pos += 1
            Dim h As String() = hist(pos)
            Open(FindWin(h(0)), h(1), h(2), h(3), False)
            Return True
        End Function

        Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
            Get
                Return pos > 0
            End Get
        End Property

        Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
            Get
                Return pos < hist.Count - 1
            End Get
        End Property

        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
            Get
                Return hist.Count
            End Get
        End Property
#End Region

        Public ReadOnly Property Window As IWindow
            Get
                Return Top
            End Get
        End Property

        Public ReadOnly Property Document As IDocument
            Get
                Return Top.Doc
            End Get
        End Property

        Public ReadOnly Property Initialized As Boolean
            Get
                Return host IsNot Nothing
            End Get
        End Property

        ' Not used by Windows Forms' calls from the program: empty.
        Private Sub NoOp() Implements INavigation.Home
        End Sub
        Private Sub NoOp(index As Integer) Implements INavigation.Go
        End Sub
        Private Sub NoOp(index As Integer, relative As Boolean) Implements INavigation.Go
        End Sub

        Public Event LoadStarted As LoadStartedEventHandler
        Public Event LoadCommited As LoadCommitedEventHandler
        Public Event LoadFinished As LoadFinishedEventHandler
    End Class
End Namespace
