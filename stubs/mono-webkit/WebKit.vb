' Stand-in browser engine for Mono's System.Windows.Forms.WebBrowser, which on Windows is Internet
' Explorer; a renderer is not rebuilt here. Mono loads it when MONO_BROWSER_ENGINE=webkit
' (Assembly.LoadWithPartialName("mono-webkit"), type Mono.WebKit.WebBrowser, Proxy.vb). It fetches every page,
' https:// included, as plain HTTP through the proxy that the setting WEBBROWSER_PROXY names (the
' RMS stand-in in stubs/rms), parses it into a small DOM (Dom.vb, Document.vb), shows its text and
' links, submits forms, keeps the history, and raises the events that Mono's WebBrowser turns into
' Navigating, DocumentCompleted, StatusTextChanged and NewWindow.
Imports System.Drawing
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Windows.Forms

Namespace Mono.WebKit

    ' The engine behind each WebBrowser control; Mono reaches it through Proxy.vb.
    Public Class Engine
        Implements INavigation

        Private Class Request
            Public Url As Uri
            Public Method As String = "GET"
            Public Body As String
        End Class

        Private host As System.Windows.Forms.WebBrowser
        Private view As FlowLayoutPanel
        Private ReadOnly doc As New Document()
        ' Shared by every browser window of the program, as IE shares its cookies.
        Private Shared ReadOnly cookies As New CookieContainer()
        Private ReadOnly history As New List(Of Request)
        Private index As Integer = -1
        Private serial As Integer
        Private navigating As WebBrowserNavigatingEventArgs
        Private couldGoBack, couldGoForward As Boolean
        Private ReadOnly fields As New List(Of KeyValuePair(Of Control, Element))

        Public Sub New()
            AddHandler doc.Invoked, AddressOf OnInvoked
        End Sub

        Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
            host = DirectCast(Control.FromHandle(handle), System.Windows.Forms.WebBrowser)
            view = New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown,
                                             .WrapContents = False, .BackColor = Color.White}
            host.Controls.Add(view)
            ' Mono's WebBrowser: DocumentTitle is "" unless Document was read after the load. This
            ' handler, added inside the control's constructor, runs before the program's.
            AddHandler host.DocumentCompleted, Sub() ReadDocument()
            ' Mono's WebBrowser clears the document before Navigating and drops the Cancel that a
            ' handler sets, though IE raises Navigating while the old page still stands: here the page
            ' being left is made readable again, and Begin fetches nothing when a handler cancelled.
            AddHandler host.Navigating, Sub(s, e)
                                           navigating = e
                                           SetDocumentReady(True)
                                       End Sub
            Return True
        End Function

        Private Sub ReadDocument()
            Dim unused = host.Document
        End Sub

        Private Sub SetDocumentReady(ready As Boolean)
            GetType(WebBrowserBase).GetField("documentReady", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(host, ready)
            If ready Then ReadDocument()
        End Sub

        ' Navigate returns at once; the events are raised on the UI thread.
        Private Sub Start(req As Request, addHistory As Boolean)
            Dim seq = Interlocked.Increment(serial)
            Post(Sub() Begin(req, addHistory, seq))
        End Sub

        Private Sub Post(action As MethodInvoker)
            Try
                If Not host.IsDisposed Then host.BeginInvoke(action)
            Catch ex As InvalidOperationException
            End Try
        End Sub

        Private Sub Begin(req As Request, addHistory As Boolean, seq As Integer)
            If seq <> serial Then Return
            navigating = Nothing
            Dim e As New LoadStartedEventArgs(req.Url.AbsoluteUri, "")
            RaiseEvent LoadStarted(Me, e)
            If e.Cancel OrElse (navigating IsNot Nothing AndAlso navigating.Cancel) Then Return
            SetDocumentReady(False)
            ThreadPool.QueueUserWorkItem(Sub()
                                             Dim final = req
                                             Dim html As String
                                             Try
                                                 html = Fetch(final)
                                             Catch ex As System.Exception
                                                 html = "<html><head><title>ページを表示できません</title></head><body><p>" &
                                                        WebUtility.HtmlEncode(req.Url.AbsoluteUri) & "</p><p>" & WebUtility.HtmlEncode(ex.Message) & "</p></body></html>"
                                             End Try
                                             Post(Sub() Commit(final, html, addHistory, seq))
                                         End Sub)
        End Sub

        Private Sub Commit(req As Request, html As String, addHistory As Boolean, seq As Integer)
            If seq <> serial Then Return
            doc.Load(req.Url.AbsoluteUri, html)
            If addHistory Then
                history.RemoveRange(index + 1, history.Count - index - 1)
                history.Add(req)
                index = history.Count - 1
            Else
                history(index) = req
            End If
            RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(req.Url.AbsoluteUri))
            Render()
            RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(req.Url.AbsoluteUri))
            ' The fields show what the program filled in when the page completed.
            For Each f In fields
                If f.Key.IsDisposed Then Continue For
                If TypeOf f.Key Is ComboBox Then DirectCast(f.Key, ComboBox).SelectedItem = f.Value.GetAttribute("value") Else f.Key.Text = f.Value.GetAttribute("value")
            Next
            ' Mono's WebBrowser never raises CanGoBackChanged/CanGoForwardChanged itself.
            If CanGoBack <> couldGoBack Then
                couldGoBack = CanGoBack
                RaiseHostEvent("OnCanGoBackChanged")
            End If
            If CanGoForward <> couldGoForward Then
                couldGoForward = CanGoForward
                RaiseHostEvent("OnCanGoForwardChanged")
            End If
            ' The Japanese IE that the program was written against reports 完了 when a page is done.
            RaiseEvent StatusChanged(Me, New StatusChangedEventArgs("完了", 0))
        End Sub

        Private Sub RaiseHostEvent(name As String)
            If host.IsDisposed Then Return
            GetType(System.Windows.Forms.WebBrowser).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(host, {EventArgs.Empty})
        End Sub

        ' Every request goes as plain HTTP to the proxy, with the absolute URL in the request line.
        Private Function Fetch(ByRef req As Request) As String
            Dim proxy = Environment.GetEnvironmentVariable("WEBBROWSER_PROXY")
            If String.IsNullOrEmpty(proxy) Then Throw New InvalidOperationException("WEBBROWSER_PROXY is not set.")
            Dim p As New Uri(proxy)
            For hop = 1 To 10
                Dim body = If(req.Body Is Nothing, New Byte() {}, Encoding.UTF8.GetBytes(req.Body))
                ' Only Host, Cookie, the POST content headers and Connection are sent, while a
                ' browser also sends headers such as User-Agent, Accept and Referer.
                Dim head As New StringBuilder(req.Method & " " & req.Url.AbsoluteUri & " HTTP/1.0" & vbCrLf & "Host: " & req.Url.Authority & vbCrLf)
                Dim cookie = cookies.GetCookieHeader(req.Url)
                If cookie <> "" Then head.Append("Cookie: " & cookie & vbCrLf)
                If req.Method = "POST" Then head.Append("Content-Type: application/x-www-form-urlencoded" & vbCrLf & "Content-Length: " & body.Length & vbCrLf)
                head.Append("Connection: close" & vbCrLf & vbCrLf)
                Dim raw As Byte()
                Using tcp As New TcpClient(p.Host, p.Port), s = tcp.GetStream(), ms As New IO.MemoryStream()
                    Dim h = Encoding.ASCII.GetBytes(head.ToString())
                    s.Write(h, 0, h.Length)
                    s.Write(body, 0, body.Length)
                    s.CopyTo(ms)
                    raw = ms.ToArray()
                End Using
                Dim text = Encoding.GetEncoding(28591).GetString(raw)
                Dim split = text.IndexOf(vbCrLf & vbCrLf, StringComparison.Ordinal)
                If split < 0 Then Throw New WebException("Bad response")
                Dim lines = text.Substring(0, split).Split({vbCrLf}, StringSplitOptions.None)
                Dim status = CInt(lines(0).Split(" "c)(1))
                Dim location = "", contentType = ""
                For Each line In lines.Skip(1)
                    Dim c = line.IndexOf(":"c)
                    If c < 0 Then Continue For
                    Dim name = line.Substring(0, c).Trim().ToLowerInvariant(), value = line.Substring(c + 1).Trim()
                    If name = "set-cookie" Then cookies.SetCookies(req.Url, value)
                    If name = "location" Then location = value
                    If name = "content-type" Then contentType = value
                Next
                ' Every followed redirect becomes a GET without a body, including 307, for which a
                ' browser keeps the method and body. A 308 or any other status is not followed,
                ' and its body is shown as the page.
                If {301, 302, 303, 307}.Contains(status) AndAlso location <> "" Then
                    req = New Request With {.Url = New Uri(req.Url, location)}
                    Continue For
                End If
                Dim m = Regex.Match(contentType, "charset=([\w-]+)", RegexOptions.IgnoreCase)
                ' The charset comes only from the Content-Type header and defaults to UTF-8, while
                ' a browser also honours a meta charset in the page.
                Dim enc = If(m.Success, Encoding.GetEncoding(m.Groups(1).Value), Encoding.UTF8)
                Return enc.GetString(raw, split + 4, raw.Length - split - 4)
            Next
            Throw New WebException("Too many redirects")
        End Function

        ' A click or submit that Mono's HtmlElement.InvokeMember asked for.
        Private Sub OnInvoked(target As Element)
            If target.Tag = "a" Then
                FollowLink(target)
                Return
            End If
            Dim form = If(target.Tag = "form", target, target.Ancestor("form"))
            If form IsNot Nothing Then Submit(form, If(target Is form, Nothing, target))
        End Sub

        Private Sub Submit(form As Element, button As Element)
            Dim pairs As New List(Of String)
            For Each e In form.Descendants()
                Dim name = e.GetAttribute("name"), type = e.GetAttribute("type").ToLowerInvariant()
                If name = "" OrElse e.HasAttribute("disabled") Then Continue For
                If e.Tag = "input" AndAlso {"submit", "button", "image", "reset"}.Contains(type) OrElse e.Tag = "button" Then
                    If e IsNot button Then Continue For
                ElseIf e.Tag = "input" AndAlso (type = "checkbox" OrElse type = "radio") Then
                    If Not e.HasAttribute("checked") Then Continue For
                ElseIf e.Tag <> "input" AndAlso e.Tag <> "select" AndAlso e.Tag <> "textarea" Then
                    Continue For
                End If
                ' Values come from GetAttribute. A checkbox or radio without a value attribute
                ' sends an empty string where a browser sends on, and a select sends one option
                ' even when several are selected.
                pairs.Add(WebUtility.UrlEncode(name) & "=" & WebUtility.UrlEncode(e.GetAttribute("value")))
            Next
            ' Names and values are always URL-encoded as UTF-8, whereas a browser encodes a form
            ' in the page's charset.
            Dim data = String.Join("&", pairs)
            Dim action As New Uri(New Uri(doc.Url), form.GetAttribute("action"))
            If form.GetAttribute("method").Equals("post", StringComparison.OrdinalIgnoreCase) Then
                Start(New Request With {.Url = action, .Method = "POST", .Body = data}, True)
            Else
                Start(New Request With {.Url = New Uri(action.GetLeftPart(UriPartial.Path) & "?" & data)}, True)
            End If
        End Sub

        Private Sub FollowLink(a As Element)
            Dim href = a.GetAttribute("href")
            Dim script = href.StartsWith("javascript:", StringComparison.OrdinalIgnoreCase)
            If Not script Then href = New Uri(New Uri(doc.Url), href).AbsoluteUri
            ' IE shows a link's target as the status text, and the program reads it there.
            RaiseEvent StatusChanged(Me, New StatusChangedEventArgs(href, 0))
            ' Only a target of _blank is looked at. When no handler cancels, the link opens in
            ' this same window, where a browser would open a new one.
            If a.GetAttribute("target") = "_blank" AndAlso newWindow IsNot Nothing Then
                If newWindow(Me, New CreateNewWindowEventArgs(False)) Then Return
            End If
            If Not script Then Start(New Request With {.Url = New Uri(href)}, True)
        End Sub

        ' A plain rendering: the page's title, its text, and its links as LinkLabels.
        Private Sub Render()
            view.SuspendLayout()
            For Each c In view.Controls.Cast(Of Control)().ToList()
                c.Dispose()
            Next
            fields.Clear()
            view.Controls.Add(New Label With {.Text = doc.Title, .AutoSize = True, .Font = New Font(view.Font, FontStyle.Bold)})
            Dim sb As New StringBuilder()
            RenderNode(DirectCast(doc.Body, Element), sb)
            Flush(sb)
            view.ResumeLayout()
        End Sub

        Private Sub RenderNode(n As Node, sb As StringBuilder)
            Dim e = TryCast(n, Element)
            If e Is Nothing Then
                sb.Append(n.Value)
                Return
            End If
            Select Case e.Tag
                Case "script", "style", "title", "head"
                    Return
                Case "input", "textarea", "select"
                    If e.GetAttribute("type") <> "hidden" Then
                        Flush(sb)
                        view.Controls.Add(Field(e))
                    End If
                    Return
                Case "a"
                    If e.HasAttribute("href") Then
                        Flush(sb)
                        Dim link As New LinkLabel With {.Text = e.Text().Trim(), .AutoSize = True}
                        If link.Text = "" Then link.Text = e.GetAttribute("href")
                        AddHandler link.LinkClicked, Sub() FollowLink(e)
                        view.Controls.Add(link)
                        Return
                    End If
            End Select
            Dim block = {"p", "div", "br", "tr", "li", "h1", "h2", "h3", "form", "table"}.Contains(e.Tag)
            If block Then Flush(sb)
            For Each c In e.Nodes
                RenderNode(c, sb)
            Next
            If block Then Flush(sb)
        End Sub

        ' A form field that the user can fill in, bound to its element; a submit is a button.
        Private Function Field(e As Element) As Control
            Dim type = e.GetAttribute("type").ToLowerInvariant()
            ' Only submit and button inputs become buttons. Checkboxes, radios, reset and file
            ' inputs are all shown as text boxes editing the value.
            If type = "submit" OrElse type = "button" Then
                Dim button As New Button With {.Text = e.GetAttribute("value"), .AutoSize = True}
                AddHandler button.Click, Sub() OnInvoked(e)
                Return button
            End If
            Dim shown As Control
            If e.Tag = "select" Then
                Dim box As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 80}
                ' The drop-down lists option values, not the option texts that a browser shows.
                box.Items.AddRange(e.Options().Select(Function(o) o.GetAttribute("value")).ToArray())
                AddHandler box.SelectedIndexChanged, Sub() e.SetAttribute("value", CStr(box.SelectedItem))
                shown = box
            Else
                ' A textarea becomes a single-line TextBox here, as Multiline is not set.
                Dim text As New TextBox With {.Width = If(e.Tag = "textarea", 480, 240), .PasswordChar = If(type = "password", "*"c, ChrW(0))}
                AddHandler text.TextChanged, Sub() e.SetAttribute("value", text.Text)
                shown = text
            End If
            fields.Add(New KeyValuePair(Of Control, Element)(shown, e))
            Return shown
        End Function

        Private Sub Flush(sb As StringBuilder)
            Dim text = Regex.Replace(sb.ToString(), "\s+", " ").Trim()
            sb.Clear()
            If text <> "" Then view.Controls.Add(New Label With {.Text = text, .AutoSize = True, .MaximumSize = New Size(Math.Max(view.Width - 30, 200), 0)})
        End Sub

        ' INavigation
        Public Sub Go(url As String) Implements INavigation.Go
            If url.StartsWith("javascript:", StringComparison.OrdinalIgnoreCase) Then Return
            Start(New Request With {.Url = New Uri(New Uri(doc.Url), url)}, True)
        End Sub
        Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go
            Go(url)
        End Sub
        Public Function Back() As Boolean Implements INavigation.Back
            If Not CanGoBack Then Return False
            index -= 1
            Start(history(index), False)
            Return True
        End Function
        Public Function Forward() As Boolean Implements INavigation.Forward
            If Not CanGoForward Then Return False
            index += 1
            Start(history(index), False)
            Return True
        End Function
        Public Sub Reload() Implements INavigation.Reload
            If index >= 0 Then Start(history(index), False)
        End Sub
        Public Sub Reload(opt As ReloadOption) Implements INavigation.Reload
            ' Mono's Control.OnEnabledChanged calls Refresh(), which WebBrowser overrides to reload:
            ' every modal dialog (it disables the other windows) would reload, and post again, each
            ' page. Only a Refresh that the program asks for reloads; the page that Refresh cleared
            ' is made readable again.
            If New Diagnostics.StackTrace().GetFrames().Any(Function(f) f.GetMethod().Name = "OnEnabledChanged") Then
                SetDocumentReady(True)
                Return
            End If
            Reload()
        End Sub
        Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
            Get
                Return index > 0
            End Get
        End Property
        Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
            Get
                Return index < history.Count - 1
            End Get
        End Property
        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
            Get
                Return history.Count
            End Get
        End Property
        ''' <summary>
        ''' Stopping only makes a pending result be dropped. The request already running keeps going
        ''' on its thread, where a browser aborts it.
        ''' </summary>
        Public Sub [Stop]() Implements INavigation.Stop
            Interlocked.Increment(serial)
        End Sub
        ''' <summary>
        ''' Going home and moving through the history by an offset throw here, while a browser
        ''' supports both.
        ''' </summary>
        Public Sub Home() Implements INavigation.Home
            Throw New NotSupportedException()
        End Sub
        Public Sub Go(offset As Integer) Implements INavigation.Go
            Throw New NotSupportedException()
        End Sub
        Public Sub Go(offset As Integer, relative As Boolean) Implements INavigation.Go
            Throw New NotSupportedException()
        End Sub

        ' IWebBrowser
        Public ReadOnly Property Document As IDocument
            Get
                Return doc
            End Get
        End Property
        Public ReadOnly Property Navigation As INavigation
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Initialized As Boolean
            Get
                Return host IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property Window As IWindow
        ''' <summary>
        ''' Offline is stored but never read, so pages are fetched regardless.
        ''' </summary>
        Public Property Offline As Boolean
        Public Sub Shutdown()
            Interlocked.Increment(serial)
        End Sub
        Public Sub FocusIn(opt As FocusOption)
        End Sub
        Public Sub FocusOut()
        End Sub
        Public Sub Activate()
        End Sub
        Public Sub Deactivate()
        End Sub
        ''' <summary>
        ''' Resize is ignored; the page view docks to fill the host instead.
        ''' </summary>
        Public Sub Resize(width As Integer, height As Integer)
        End Sub
        ''' <summary>
        ''' Showing given content without a fetch throws in this stub, unlike a browser engine,
        ''' which displays it.
        ''' </summary>
        Public Sub Render(data As Byte())
            Throw New NotSupportedException()
        End Sub
        Public Sub Render(html As String)
            Throw New NotSupportedException()
        End Sub
        Public Sub Render(html As String, uri As String, contentType As String)
            Throw New NotSupportedException()
        End Sub
        ''' <summary>
        ''' No script is ever run: ExecuteScript ignores its text.
        ''' </summary>
        Public Sub ExecuteScript(script As String)
        End Sub

        ''' <summary>
        ''' Of this class's events, only LoadStarted, LoadCommited, LoadFinished and StatusChanged
        ''' are ever raised. The others, Alert and ProgressChanged included, never fire.
        ''' </summary>
        Public Event KeyDown As NodeEventHandler
        Public Event KeyPress As NodeEventHandler
        Public Event KeyUp As NodeEventHandler
        Public Event MouseClick As NodeEventHandler
        Public Event MouseDoubleClick As NodeEventHandler
        Public Event MouseDown As NodeEventHandler
        Public Event MouseEnter As NodeEventHandler
        Public Event MouseLeave As NodeEventHandler
        Public Event MouseMove As NodeEventHandler
        Public Event MouseUp As NodeEventHandler
        Public Event Focus As EventHandler
        ' IWebBrowser.CreateNewWindow's handlers return the Cancel; Visual Basic cannot declare
        ' such an event, so Proxy.vb routes its add and remove here.
        Private newWindow As CreateNewWindowEventHandler
        Public Sub add_CreateNewWindow(value As CreateNewWindowEventHandler)
            newWindow = CType([Delegate].Combine(newWindow, value), CreateNewWindowEventHandler)
        End Sub
        Public Sub remove_CreateNewWindow(value As CreateNewWindowEventHandler)
            newWindow = CType([Delegate].Remove(newWindow, value), CreateNewWindowEventHandler)
        End Sub
        Public Event Alert As AlertEventHandler
        Public Event LoadStarted As LoadStartedEventHandler
        Public Event LoadCommited As LoadCommitedEventHandler
        Public Event ProgressChanged As ProgressChangedEventHandler
        Public Event LoadFinished As LoadFinishedEventHandler
        Public Event StatusChanged As StatusChangedEventHandler
        Public Event SecurityChanged As SecurityChangedEventHandler
        Public Event ContextMenuShown As ContextMenuEventHandler
        Public Event NavigationRequested As NavigationRequestedEventHandler
    End Class
End Namespace
