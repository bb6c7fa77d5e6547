' Part of the mono-webkit stand-in engine (see WebKit.vb): the one live document of an engine,
' whose content each load replaces, so that Mono's cached HtmlDocument always shows the page.
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Mono.WebKit

    Public Class Document
        Inherits Node
        Implements IDocument
        Friend Root As Element
        Friend Marked As Node
        Private pageUrl As String = "about:blank"

        Public Sub New()
            MyBase.New(Nothing)
            Load("about:blank", "<html><head><title></title></head><body></body></html>")
        End Sub

        Private Shared ReadOnly VoidTags As New HashSet(Of String) From {"input", "br", "img", "meta", "link", "hr", "base", "col", "area", "param"}
        Private Shared ReadOnly RawTags As New HashSet(Of String) From {"script", "style", "textarea", "title"}
        ' An open element of these is closed by a new one of the same kind.
        Private Shared ReadOnly SelfClosing As New HashSet(Of String) From {"p", "li", "option", "tr", "td", "th"}
        Private Shared ReadOnly AttrPattern As New Regex("([^\s=/>]+)(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+)))?")

        ' Parses the page tolerantly into elements with attributes, children and text.
        Friend Sub Load(url As String, html As String)
            ' Unlike a browser's HTML parser, this one adds no implied head or body, drops html
            ' tags, closes only p, li, option, tr, td and th implicitly, and ignores an end tag
            ' that matches no open element.
            pageUrl = url
            Marked = Nothing
            Root = New Element(Me, "html") With {.Source = html}
            Dim current = Root
            Dim pos = 0
            While pos < html.Length
                Dim lt = html.IndexOf("<"c, pos)
                If lt < 0 Then lt = html.Length
                If lt > pos Then current.Add(New TextNode(Me, WebUtility.HtmlDecode(html.Substring(pos, lt - pos))))
                If lt >= html.Length Then Exit While
                If String.CompareOrdinal(html, lt, "<!--", 0, 4) = 0 Then
                    Dim e = html.IndexOf("-->", lt + 4, StringComparison.Ordinal)
                    pos = If(e < 0, html.Length, e + 3)
                    Continue While
                End If
                Dim gt = html.IndexOf(">"c, lt)
                If gt < 0 Then gt = html.Length - 1
                Dim inner = html.Substring(lt + 1, gt - lt - 1)
                pos = gt + 1
                If inner.StartsWith("!") OrElse inner.StartsWith("?") Then Continue While
                If inner.StartsWith("/") Then
                    Dim name = inner.Substring(1).Trim().ToLowerInvariant()
                    Dim e = current
                    While e IsNot Nothing AndAlso e.Tag <> name
                        e = e.ParentElement
                    End While
                    If e IsNot Nothing AndAlso e IsNot Root Then current = e.ParentElement
                    Continue While
                End If
                Dim m = Regex.Match(inner, "^([A-Za-z][A-Za-z0-9]*)")
                If Not m.Success Then
                    current.Add(New TextNode(Me, "<"))
                    pos = lt + 1
                    Continue While
                End If
                Dim tag = m.Value.ToLowerInvariant()
                If tag = "html" Then Continue While
                If SelfClosing.Contains(tag) AndAlso current.Tag = tag Then current = current.ParentElement
                Dim el As New Element(Me, tag)
                For Each a As Match In AttrPattern.Matches(inner.Substring(m.Length))
                    Dim value = a.Groups(2).Value & a.Groups(3).Value & a.Groups(4).Value
                    el.Attrs(a.Groups(1).Value.ToLowerInvariant()) = WebUtility.HtmlDecode(value)
                Next
                current.Add(el)
                If RawTags.Contains(tag) Then
                    Dim close = html.IndexOf("</" & tag, pos, StringComparison.OrdinalIgnoreCase)
                    If close < 0 Then close = html.Length
                    Dim raw = html.Substring(pos, close - pos)
                    el.Add(New TextNode(Me, If(tag = "script" OrElse tag = "style", raw, WebUtility.HtmlDecode(raw))))
                    Dim gt2 = html.IndexOf(">"c, close)
                    pos = If(gt2 < 0, html.Length, gt2 + 1)
                ElseIf Not VoidTags.Contains(tag) AndAlso Not inner.EndsWith("/") Then
                    current = el
                End If
            End While
        End Sub

        Friend Function AllElements() As IEnumerable(Of Element)
            Return Root.Descendants()
        End Function

        Public Overrides ReadOnly Property Type As NodeType = NodeType.Document
        Public Overrides ReadOnly Property LocalName As String = "#document"
        Friend Overrides Sub AppendText(sb As Text.StringBuilder)
            Root.AppendText(sb)
        End Sub

        Public Property Title As String Implements IDocument.Title
            Get
                Dim t = AllElements().FirstOrDefault(Function(e) e.Tag = "title")
                Return If(t Is Nothing, "", t.Text().Trim())
            End Get
            Set(value As String)
                ' Assigning the title throws in this stub, while a browser DOM lets the title be
                ' set.
                Throw New NotSupportedException()
            End Set
        End Property
        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Return pageUrl
            End Get
        End Property
        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Return Root
            End Get
        End Property
        Public ReadOnly Property Body As IElement Implements IDocument.Body
            Get
                ' A page without a body element gives the root here, while a browser's parser
                ' always creates a body.
                Return If(AllElements().FirstOrDefault(Function(e) e.Tag = "body"), Root)
            End Get
        End Property
        Public Function GetElementsByTagName(name As String) As IElementCollection Implements IDocument.GetElementsByTagName
            Return Root.GetElementsByTagName(name)
        End Function
        Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById
            Return AllElements().FirstOrDefault(Function(e) e.GetAttribute("id") = id)
        End Function
        Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
            Get
                Return Root.GetElementsByTagName("form")
            End Get
        End Property
        Public ReadOnly Property Links As IElementCollection Implements IDocument.Links
            Get
                Return New ElementList(AllElements().Where(Function(e) e.Tag = "a" AndAlso e.HasAttribute("href")))
            End Get
        End Property
        Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
            Get
                Return New ElementList(AllElements().Where(Function(e) e.Tag = "a" AndAlso e.HasAttribute("name")))
            End Get
        End Property
        Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
            Get
                Return Root.GetElementsByTagName("img")
            End Get
        End Property

        ' Mono's HtmlElement.InvokeMember("click"/"submit") sends "eval ('click()');" or
        ' "eval ('submit()');" for the element that read Owner just before.
        Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript
            Dim target = TryCast(Marked, Element)
            ' No script runs in this stub. A text holding click or submit only raises Invoked for
            ' the marked element, any other text does nothing, and the result is always an empty
            ' string.
            If target IsNot Nothing AndAlso (script.Contains("click") OrElse script.Contains("submit")) Then RaiseEvent Invoked(target)
            Return ""
        End Function
        Friend Event Invoked(target As Element)

        Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute
            ' Creating nodes, writing into the page and finding the element at a point all throw
            ' here, while a browser DOM supports them.
            Throw New NotSupportedException()
        End Function
        Public Function CreateElement(name As String) As IElement Implements IDocument.CreateElement
            Throw New NotSupportedException()
        End Function
        Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement
            Throw New NotSupportedException()
        End Function
        Public Sub Write(text As String) Implements IDocument.Write
            Throw New NotSupportedException()
        End Sub
        Public ReadOnly Property Active As IElement Implements IDocument.Active
        Public Property ActiveLinkColor As String Implements IDocument.ActiveLinkColor
        Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
            Get
                Return New ElementList({})
            End Get
        End Property
        Public Property Background As String Implements IDocument.Background
        Public Property BackColor As String Implements IDocument.BackColor
        Public Property Charset As String Implements IDocument.Charset
        ''' <summary>
        ''' Cookie is a plain stored value here. It is tied neither to the engine's cookie container
        ''' nor to the page, unlike a browser's document cookie.
        ''' </summary>
        Public Property Cookie As String Implements IDocument.Cookie
        Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
        Public ReadOnly Property Domain As String Implements IDocument.Domain
            Get
                Return New Uri(pageUrl).Host
            End Get
        End Property
        Public Property ForeColor As String Implements IDocument.ForeColor
        Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
        Public Property LinkColor As String Implements IDocument.LinkColor
        Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
        Public Property VisitedLinkColor As String Implements IDocument.VisitedLinkColor
        Public ReadOnly Property Window As IWindow Implements IDocument.Window
        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped
        Public Overrides Function GetHashCode() As Integer Implements IDocument.GetHashCode
            Return MyBase.GetHashCode()
        End Function
    End Class
End Namespace
