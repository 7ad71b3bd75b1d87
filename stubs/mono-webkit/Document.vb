' Stands in for the page and its window that the browser engine gives Mono's HtmlDocument and
' HtmlWindow (Mono.WebBrowser.DOM.IDocument and IWindow): the page as HtmlAgilityPack parsed it, with
' its address, title, body and elements. No script runs: InvokeScript does nothing and returns
' Nothing. Members that nothing calls throw NotSupportedException.

Imports HtmlAgilityPack

Public Class Document
    Inherits Node
    Implements IDocument

    Friend ReadOnly address As String

    Friend Sub New(address As String, text As String)
        MyBase.New(parse(text))
        Me.address = address
    End Sub

    Private Shared Function parse(text As String) As HtmlNode
        Dim doc As New HtmlDocument()
        doc.LoadHtml(text)
        Return doc.DocumentNode
    End Function

    Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped

    Public Overrides Function GetHashCode() As Integer Implements IDocument.GetHashCode
        Return MyBase.GetHashCode()
    End Function

    Public ReadOnly Property Url As String Implements IDocument.Url
        Get
            Return address
        End Get
    End Property

    Public Property Title As String Implements IDocument.Title
        Get
            Dim t As HtmlNode = html.Descendants("title").FirstOrDefault()
            Return If(t Is Nothing, "", HtmlEntity.DeEntitize(t.InnerText))
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
        Get
            Return wrap(If(html.Descendants("html").FirstOrDefault(), html.ChildNodes.FirstOrDefault(Function(n) n.NodeType = HtmlNodeType.Element)))
        End Get
    End Property

    Public ReadOnly Property Body As IElement Implements IDocument.Body
        Get
            Return wrap(html.Descendants("body").FirstOrDefault())
        End Get
    End Property

    Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById
        Return wrap(html.Descendants().FirstOrDefault(Function(n) n.Id = id))
    End Function

    Public Function GetElementsByTagName(name As String) As IElementCollection Implements IDocument.GetElementsByTagName
        Return New ElementCollection(html.Descendants(name.ToLowerInvariant()))
    End Function

    Public Function CreateElement(tagName As String) As IElement Implements IDocument.CreateElement
        Return New Element(html.OwnerDocument.CreateElement(tagName.ToLowerInvariant()))
    End Function

    ' No script runs
    Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript
        Return Nothing
    End Function

    Private Shared Function wrap(n As HtmlNode) As IElement
        Return If(n Is Nothing, Nothing, New Element(n))
    End Function

#Region "Not called"

    Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute
        Throw New NotSupportedException()
    End Function

    Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement
        Throw New NotSupportedException()
    End Function

    Public Sub Write(text As String) Implements IDocument.Write
        Throw New NotSupportedException()
    End Sub

    Public ReadOnly Property Active As IElement Implements IDocument.Active
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public Property ActiveLinkColor As String Implements IDocument.ActiveLinkColor
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public Property Background As String Implements IDocument.Background
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Property BackColor As String Implements IDocument.BackColor
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Property Charset As String Implements IDocument.Charset
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Property Cookie As String Implements IDocument.Cookie
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Domain As String Implements IDocument.Domain
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public Property ForeColor As String Implements IDocument.ForeColor
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public Property LinkColor As String Implements IDocument.LinkColor
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public ReadOnly Property Links As IElementCollection Implements IDocument.Links
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public Property VisitedLinkColor As String Implements IDocument.VisitedLinkColor
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public ReadOnly Property Window As IWindow Implements IDocument.Window
        Get
            Throw New NotSupportedException()
        End Get
    End Property

#End Region

End Class

' The page's window: Mono's HtmlWindow takes its document and listens to its load events (which never
' fire: no script runs)
Public Class Window
    Implements IWindow

    Private ReadOnly browser As WebBrowser

    Friend Sub New(browser As WebBrowser)
        Me.browser = browser
    End Sub

    Public Event Load As EventHandler Implements IWindow.Load
    Public Event Unload As EventHandler Implements IWindow.Unload
    Public Event OnFocus As EventHandler Implements IWindow.OnFocus
    Public Event OnBlur As EventHandler Implements IWindow.OnBlur
    Public Event [Error] As EventHandler Implements IWindow.Error
    Public Event Scroll As EventHandler Implements IWindow.Scroll

    Public ReadOnly Property Document As IDocument Implements IWindow.Document
        Get
            Return browser.Document
        End Get
    End Property

    Public Overrides Function Equals(obj As Object) As Boolean Implements IWindow.Equals
        Return obj Is Me
    End Function

    Public Overrides Function GetHashCode() As Integer Implements IWindow.GetHashCode
        Return MyBase.GetHashCode()
    End Function

#Region "Not called"

    Public Sub AttachEventHandler(eventName As String, handler As EventHandler) Implements IWindow.AttachEventHandler
        Throw New NotSupportedException()
    End Sub

    Public Sub DetachEventHandler(eventName As String, handler As EventHandler) Implements IWindow.DetachEventHandler
        Throw New NotSupportedException()
    End Sub

    Public Sub Focus() Implements IWindow.Focus
        Throw New NotSupportedException()
    End Sub

    Public Sub Open(url As String) Implements IWindow.Open
        Throw New NotSupportedException()
    End Sub

    Public Sub ScrollTo(x As Integer, y As Integer) Implements IWindow.ScrollTo
        Throw New NotSupportedException()
    End Sub

    Public ReadOnly Property Frames As IWindowCollection Implements IWindow.Frames
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public Property Name As String Implements IWindow.Name
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public ReadOnly Property Parent As IWindow Implements IWindow.Parent
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property StatusText As String Implements IWindow.StatusText
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property Top As IWindow Implements IWindow.Top
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property History As IHistory Implements IWindow.History
        Get
            Throw New NotSupportedException()
        End Get
    End Property

#End Region

End Class
