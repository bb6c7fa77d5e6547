' Part of the mono-webkit stand-in engine (see WebKit.vb): a small tolerant HTML parser and the
' DOM that Mono's HtmlDocument and HtmlElement wrap. Only what the program reads is real; the
' other interface members are empty or throw NotSupportedException.
Imports System.Net
Imports System.Text

Namespace Mono.WebKit

    ' Elements and text nodes of a page.
    Public MustInherit Class Node
        Implements INode
        Friend ParentElement As Element
        Friend ReadOnly Doc As Document

        Protected Sub New(doc As Document)
            Me.Doc = doc
        End Sub

        ' Mono's HtmlElement.InvokeMember reaches the document through Owner and then calls
        ' InvokeScript, so reading Owner marks this node as the one a script acts on.
        Public ReadOnly Property Owner As IDocument Implements INode.Owner
            Get
                If Doc IsNot Nothing Then Doc.Marked = Me
                Return Doc
            End Get
        End Property
        Public ReadOnly Property Parent As INode Implements INode.Parent
            Get
                Return ParentElement
            End Get
        End Property
        Public MustOverride ReadOnly Property Type As NodeType Implements INode.Type
        Public MustOverride ReadOnly Property LocalName As String Implements INode.LocalName
        Public Overridable Property Value As String Implements INode.Value
        Friend MustOverride Sub AppendText(sb As StringBuilder)

        Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode
            Return MyBase.GetHashCode()
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean Implements INode.Equals
            Return ReferenceEquals(Me, obj)
        End Function

        ''' <summary>
        ''' Changing the tree through these methods throws in this stub, whereas a browser DOM
        ''' performs the change.
        ''' </summary>
        Public Function InsertBefore(a As INode, b As INode) As INode Implements INode.InsertBefore
            Throw New NotSupportedException()
        End Function
        Public Function ReplaceChild(a As INode, b As INode) As INode Implements INode.ReplaceChild
            Throw New NotSupportedException()
        End Function
        Public Function RemoveChild(a As INode) As INode Implements INode.RemoveChild
            Throw New NotSupportedException()
        End Function
        Public Function AppendChild(a As INode) As INode Implements INode.AppendChild
            Throw New NotSupportedException()
        End Function
        ''' <summary>
        ''' FireEvent and the attach and detach methods do nothing, and no event declared in this
        ''' class is ever raised, so attached handlers never run as they would in a browser.
        ''' </summary>
        Public Sub FireEvent(name As String) Implements INode.FireEvent
        End Sub
        Public Sub AttachEventHandler(name As String, h As EventHandler) Implements INode.AttachEventHandler
        End Sub
        Public Sub DetachEventHandler(name As String, h As EventHandler) Implements INode.DetachEventHandler
        End Sub
        Public Sub AttachEventHandler(name As String, h As [Delegate]) Implements INode.AttachEventHandler
        End Sub
        Public Sub DetachEventHandler(name As String, h As [Delegate]) Implements INode.DetachEventHandler
        End Sub
        Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
            Get
                ' Attributes and the tree-walking properties below throw here, while a browser DOM
                ' returns them.
                Throw New NotSupportedException()
            End Get
        End Property
        Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Public ReadOnly Property LastChild As INode Implements INode.LastChild
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Public ReadOnly Property [Next] As INode Implements INode.Next
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Public ReadOnly Property Previous As INode Implements INode.Previous
            Get
                Throw New NotSupportedException()
            End Get
        End Property
        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
        Public Event Click As NodeEventHandler Implements INode.Click
        Public Event DoubleClick As NodeEventHandler Implements INode.DoubleClick
        Public Event KeyDown As NodeEventHandler Implements INode.KeyDown
        Public Event KeyPress As NodeEventHandler Implements INode.KeyPress
        Public Event KeyUp As NodeEventHandler Implements INode.KeyUp
        Public Event MouseDown As NodeEventHandler Implements INode.MouseDown
        Public Event MouseEnter As NodeEventHandler Implements INode.MouseEnter
        Public Event MouseLeave As NodeEventHandler Implements INode.MouseLeave
        Public Event MouseMove As NodeEventHandler Implements INode.MouseMove
        Public Event MouseOver As NodeEventHandler Implements INode.MouseOver
        Public Event MouseUp As NodeEventHandler Implements INode.MouseUp
        Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
        Public Event OnBlur As NodeEventHandler Implements INode.OnBlur
    End Class

    Public Class TextNode
        Inherits Node
        Public Sub New(doc As Document, text As String)
            MyBase.New(doc)
            Value = text
        End Sub
        Public Overrides ReadOnly Property Type As NodeType = NodeType.Text
        Public Overrides ReadOnly Property LocalName As String = "#text"
        Friend Overrides Sub AppendText(sb As StringBuilder)
            sb.Append(Value)
        End Sub
    End Class

    Public Class Element
        Inherits Node
        Implements IElement
        Friend ReadOnly Tag As String
        Friend ReadOnly Attrs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend ReadOnly Nodes As New List(Of Node)
        Friend Source As String            ' the page as received, for the root element

        Public Sub New(doc As Document, tag As String)
            MyBase.New(doc)
            Me.Tag = tag.ToLowerInvariant()
        End Sub

        Public Overrides ReadOnly Property Type As NodeType = NodeType.Element
        Public Overrides ReadOnly Property LocalName As String
            Get
                Return Tag
            End Get
        End Property
        Public ReadOnly Property TagName As String Implements IElement.TagName
            Get
                Return Tag.ToUpperInvariant()
            End Get
        End Property

        Friend Sub Add(n As Node)
            n.ParentElement = Me
            Nodes.Add(n)
        End Sub

        Friend Iterator Function Descendants() As IEnumerable(Of Element)
            For Each n In Nodes
                Dim e = TryCast(n, Element)
                If e Is Nothing Then Continue For
                Yield e
                For Each d In e.Descendants()
                    Yield d
                Next
            Next
        End Function

        Friend Function Ancestor(tag As String) As Element
            Dim e = ParentElement
            While e IsNot Nothing AndAlso e.Tag <> tag
                e = e.ParentElement
            End While
            Return e
        End Function

        Friend Overrides Sub AppendText(sb As StringBuilder)
            If Tag = "script" OrElse Tag = "style" Then Return
            For Each n In Nodes
                n.AppendText(sb)
            Next
        End Sub

        Friend Function Text() As String
            Dim sb As New StringBuilder()
            AppendText(sb)
            Return sb.ToString()
        End Function

        Friend Function Options() As List(Of Element)
            Return Descendants().Where(Function(o) o.Tag = "option").ToList()
        End Function

        ' The value of an input, the text of a textarea, the chosen option of a select.
        Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
            If name.Equals("value", StringComparison.OrdinalIgnoreCase) Then
                If Tag = "textarea" Then Return Text()
                If Tag = "select" Then
                    Dim opts = Options()
                    Dim chosen = If(opts.FirstOrDefault(Function(o) o.Attrs.ContainsKey("selected")), opts.FirstOrDefault())
                    Return If(chosen Is Nothing, "", chosen.GetAttribute("value"))
                End If
                If Tag = "option" AndAlso Not Attrs.ContainsKey("value") Then Return Text().Trim()
            End If
            Dim v As String = Nothing
            Return If(Attrs.TryGetValue(name, v), v, "")
        End Function

        Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute
            If name.Equals("value", StringComparison.OrdinalIgnoreCase) Then
                If Tag = "textarea" Then
                    Nodes.Clear()
                    Add(New TextNode(Doc, value))
                    Return
                End If
                If Tag = "select" Then
                    Dim opts = Options()
                    Dim chosen = opts.FirstOrDefault(Function(o) o.GetAttribute("value") = value)
                    If chosen Is Nothing Then Return
                    For Each o In opts
                        o.Attrs.Remove("selected")
                    Next
                    chosen.Attrs("selected") = "selected"
                    Return
                End If
            End If
            Attrs(name) = value
        End Sub

        Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute
            Return Attrs.ContainsKey(name)
        End Function

        Public ReadOnly Property All As IElementCollection Implements IElement.All
            Get
                Return New ElementList(Descendants())
            End Get
        End Property
        Public ReadOnly Property Children As IElementCollection Implements IElement.Children
            Get
                Return New ElementList(Nodes.OfType(Of Element)())
            End Get
        End Property
        Public Function GetElementsByTagName(name As String) As IElementCollection Implements IElement.GetElementsByTagName
            Return New ElementList(Descendants().Where(Function(e) e.Tag = name.ToLowerInvariant()))
        End Function

        Public Property InnerText As String Implements IElement.InnerText
            Get
                Return Text()
            End Get
            Set(value As String)
                ' Setting the text throws here, while a browser replaces the element's content.
                Throw New NotSupportedException()
            End Set
        End Property

        ' The root element gives the page source as received (Mono's DocumentText).
        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                If Source IsNot Nothing Then Return Source
                Dim sb As New StringBuilder("<" & Tag)
                For Each a In Attrs
                    sb.Append(" " & a.Key & "=""" & WebUtility.HtmlEncode(a.Value) & """")
                Next
                ' Other elements give only their own tag, attributes and encoded text, so child
                ' markup is lost, unlike a browser's outerHTML.
                Return sb.Append(">" & WebUtility.HtmlEncode(Text()) & "</" & Tag & ">").ToString()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Overrides Function GetHashCode() As Integer Implements IElement.GetHashCode
            Return MyBase.GetHashCode()
        End Function
        Public Overloads Function AppendChild(e As IElement) As IElement Implements IElement.AppendChild
            Throw New NotSupportedException()
        End Function
        ''' <summary>
        ''' Blur, Focus and ScrollIntoView do nothing here, as nothing is laid out. Of the measures
        ''' below, the read-only sizes and offsets stay zero and the scroll positions only keep what
        ''' is assigned.
        ''' </summary>
        Public Sub Blur() Implements IElement.Blur
        End Sub
        Public Sub Focus() Implements IElement.Focus
        End Sub
        Public Sub ScrollIntoView(top As Boolean) Implements IElement.ScrollIntoView
        End Sub
        Public ReadOnly Property ClientWidth As Integer Implements IElement.ClientWidth
        Public ReadOnly Property ClientHeight As Integer Implements IElement.ClientHeight
        Public ReadOnly Property ScrollHeight As Integer Implements IElement.ScrollHeight
        Public ReadOnly Property ScrollWidth As Integer Implements IElement.ScrollWidth
        Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
        Public Property ScrollTop As Integer Implements IElement.ScrollTop
        Public ReadOnly Property OffsetHeight As Integer Implements IElement.OffsetHeight
        Public ReadOnly Property OffsetWidth As Integer Implements IElement.OffsetWidth
        Public ReadOnly Property OffsetLeft As Integer Implements IElement.OffsetLeft
        Public ReadOnly Property OffsetTop As Integer Implements IElement.OffsetTop
        Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
        Public Property InnerHTML As String Implements IElement.InnerHTML
            Get
                ' The inner markup can be neither read nor set here. Both directions throw, unlike
                ' in a browser.
                Throw New NotSupportedException()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property
        Public Property OuterText As String Implements IElement.OuterText
            Get
                Return Text()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property
        ''' <summary>
        ''' Style, TabIndex and Disabled are stored values not tied to the attributes. Setting
        ''' Disabled does not change HasAttribute("disabled"), which form submission reads, while a
        ''' browser reflects the attribute.
        ''' </summary>
        Public Property Style As String Implements IElement.Style
        Public Property TabIndex As Integer Implements IElement.TabIndex
        Public Property Disabled As Boolean Implements IElement.Disabled
        Public ReadOnly Property ContentStream As IO.Stream Implements IElement.ContentStream
            Get
                ' The content stream throws in this stub.
                Throw New NotSupportedException()
            End Get
        End Property
    End Class

    ' Element collections: Mono's HtmlElementCollection only enumerates them.
    Public Class ElementList
        Inherits ArrayList
        Implements IElementCollection

        Public Sub New(items As IEnumerable(Of Element))
            ' The items are copied when the list is made, so the list does not follow later
            ' changes to the page, unlike a browser's live collections.
            MyBase.New(items.ToList())
        End Sub
        Public Property ItemAt(i As Integer) As IElement Implements IElementCollection.Item
            Get
                Return DirectCast(MyBase.Item(i), IElement)
            End Get
            Set(value As IElement)
                Throw New NotSupportedException()
            End Set
        End Property
        Public Property NodeAt(i As Integer) As INode Implements INodeList.Item
            Get
                Return DirectCast(MyBase.Item(i), INode)
            End Get
            Set(value As INode)
                Throw New NotSupportedException()
            End Set
        End Property
        Public Overrides Function GetHashCode() As Integer Implements IElementCollection.GetHashCode, INodeList.GetHashCode
            Return MyBase.GetHashCode()
        End Function
    End Class
End Namespace
