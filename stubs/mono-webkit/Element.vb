' Stands in for the nodes of the page's DOM that the browser engine gives Mono's HtmlDocument and
' HtmlElement (Mono.WebBrowser.DOM.INode, IElement and IElementCollection), over the nodes of the page
' that HtmlAgilityPack parsed: markup, text, attributes and style are read and changed in the parsed
' page; scroll positions are plain numbers (nothing is laid out). No DOM event ever fires (no input,
' no script). Members that nothing calls throw NotSupportedException.

Imports System.Collections
Imports HtmlAgilityPack

Public MustInherit Class Node
    Implements INode

    Friend ReadOnly html As HtmlNode

    Protected Sub New(html As HtmlNode)
        Me.html = html
    End Sub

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

    ' The page's own events never fire
    Public Sub AttachEventHandler(eventName As String, handler As EventHandler) Implements INode.AttachEventHandler
    End Sub

    Public Sub DetachEventHandler(eventName As String, handler As EventHandler) Implements INode.DetachEventHandler
    End Sub

    ' The same node of the page, whichever wrapper asks
    Public Overrides Function Equals(obj As Object) As Boolean Implements INode.Equals
        Return TypeOf obj Is Node AndAlso CType(obj, Node).html Is html
    End Function

    Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode
        Return html.GetHashCode()
    End Function

#Region "Not called"

    Public Function InsertBefore(newChild As INode, refChild As INode) As INode Implements INode.InsertBefore
        Throw New NotSupportedException()
    End Function

    Public Function ReplaceChild(newChild As INode, oldChild As INode) As INode Implements INode.ReplaceChild
        Throw New NotSupportedException()
    End Function

    Public Function RemoveChild(child As INode) As INode Implements INode.RemoveChild
        Throw New NotSupportedException()
    End Function

    Public Function AppendChild(child As INode) As INode Implements INode.AppendChild
        Throw New NotSupportedException()
    End Function

    Public Sub FireEvent(eventName As String) Implements INode.FireEvent
        Throw New NotSupportedException()
    End Sub

    Public Sub AttachEventHandler(eventName As String, handler As [Delegate]) Implements INode.AttachEventHandler
        Throw New NotSupportedException()
    End Sub

    Public Sub DetachEventHandler(eventName As String, handler As [Delegate]) Implements INode.DetachEventHandler
        Throw New NotSupportedException()
    End Sub

    Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
        Get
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

    Public ReadOnly Property LocalName As String Implements INode.LocalName
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property [Next] As INode Implements INode.Next
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Owner As IDocument Implements INode.Owner
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Parent As INode Implements INode.Parent
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Previous As INode Implements INode.Previous
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Type As NodeType Implements INode.Type
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public Property Value As String Implements INode.Value
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
        Get
            Throw New NotSupportedException()
        End Get
    End Property

#End Region

End Class

Public Class Element
    Inherits Node
    Implements IElement

    Private scrollX, scrollY As Integer

    Friend Sub New(html As HtmlNode)
        MyBase.New(html)
    End Sub

    Public Overrides Function GetHashCode() As Integer Implements IElement.GetHashCode
        Return MyBase.GetHashCode()
    End Function

    Public ReadOnly Property TagName As String Implements IElement.TagName
        Get
            Return html.Name.ToUpperInvariant()
        End Get
    End Property

    Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
        Return HtmlEntity.DeEntitize(html.GetAttributeValue(name, ""))
    End Function

    Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute
        html.SetAttributeValue(name, value)
    End Sub

    Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute
        Return html.Attributes.Contains(name)
    End Function

    Public Property Style As String Implements IElement.Style
        Get
            Return GetAttribute("style")
        End Get
        Set(value As String)
            SetAttribute("style", value)
        End Set
    End Property

    Public Property InnerHTML As String Implements IElement.InnerHTML
        Get
            Return html.InnerHtml
        End Get
        Set(value As String)
            html.InnerHtml = value
        End Set
    End Property

    Public Property InnerText As String Implements IElement.InnerText
        Get
            Return HtmlEntity.DeEntitize(html.InnerText)
        End Get
        Set(value As String)
            html.InnerHtml = HtmlDocument.HtmlEncode(value)
        End Set
    End Property

    Public Property OuterHTML As String Implements IElement.OuterHTML
        Get
            Return html.OuterHtml
        End Get
        Set(value As String)
            ' The element gives way to what the markup holds
            Dim holder As HtmlNode = html.OwnerDocument.CreateElement("div")
            holder.InnerHtml = value
            For Each n As HtmlNode In holder.ChildNodes.ToList()
                html.ParentNode.InsertBefore(n, html)
            Next
            html.Remove()
        End Set
    End Property

    Public Overloads Function AppendChild(child As IElement) As IElement Implements IElement.AppendChild
        html.AppendChild(CType(child, Element).html)
        Return child
    End Function

    Public Function GetElementsByTagName(name As String) As IElementCollection Implements IElement.GetElementsByTagName
        Return New ElementCollection(html.Descendants(name.ToLowerInvariant()))
    End Function

    Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
        Get
            Return scrollX
        End Get
        Set(value As Integer)
            scrollX = value
        End Set
    End Property

    Public Property ScrollTop As Integer Implements IElement.ScrollTop
        Get
            Return scrollY
        End Get
        Set(value As Integer)
            scrollY = value
        End Set
    End Property

#Region "Not called"

    Public Sub Blur() Implements IElement.Blur
        Throw New NotSupportedException()
    End Sub

    Public Sub Focus() Implements IElement.Focus
        Throw New NotSupportedException()
    End Sub

    Public Sub ScrollIntoView(alignWithTop As Boolean) Implements IElement.ScrollIntoView
        Throw New NotSupportedException()
    End Sub

    Public ReadOnly Property All As IElementCollection Implements IElement.All
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Children As IElementCollection Implements IElement.Children
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property ClientWidth As Integer Implements IElement.ClientWidth
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property ClientHeight As Integer Implements IElement.ClientHeight
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property ScrollHeight As Integer Implements IElement.ScrollHeight
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property ScrollWidth As Integer Implements IElement.ScrollWidth
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property OffsetHeight As Integer Implements IElement.OffsetHeight
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property OffsetWidth As Integer Implements IElement.OffsetWidth
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property OffsetLeft As Integer Implements IElement.OffsetLeft
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property OffsetTop As Integer Implements IElement.OffsetTop
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public Property OuterText As String Implements IElement.OuterText
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Property TabIndex As Integer Implements IElement.TabIndex
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As Integer)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Property Disabled As Boolean Implements IElement.Disabled
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As Boolean)
            Throw New NotSupportedException()
        End Set
    End Property

    Public ReadOnly Property ContentStream As IO.Stream Implements IElement.ContentStream
        Get
            Throw New NotSupportedException()
        End Get
    End Property

#End Region

End Class

' Elements in the page's order; Mono's HtmlElementCollection only walks through them
Public Class ElementCollection
    Inherits ArrayList
    Implements IElementCollection

    Friend Sub New(nodes As IEnumerable(Of HtmlNode))
        For Each n As HtmlNode In nodes
            Add(New Element(n))
        Next
    End Sub

    Public Overrides Function GetHashCode() As Integer Implements IElementCollection.GetHashCode, INodeList.GetHashCode
        Return MyBase.GetHashCode()
    End Function

    Private Property element(index As Integer) As IElement Implements IElementCollection.Item
        Get
            Return CType(Me(index), IElement)
        End Get
        Set(value As IElement)
            Throw New NotSupportedException()
        End Set
    End Property

    Private Property nodeAt(index As Integer) As INode Implements INodeList.Item
        Get
            Return CType(Me(index), INode)
        End Get
        Set(value As INode)
            Throw New NotSupportedException()
        End Set
    End Property

End Class
