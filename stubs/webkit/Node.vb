' Part of the browser engine's stand-in (see WebBrowser.vb): the loaded page, or one of its elements,
' over an HtmlAgilityPack node.
Public Class Node
    Implements IDocument, IElement

    Private ReadOnly html As HtmlNode
    Private ReadOnly address As String

    Public Sub New(ByVal html As HtmlNode, Optional ByVal address As String = Nothing)
        Me.html = html
        Me.address = address
    End Sub

    Public ReadOnly Property Url As String Implements IDocument.Url
        Get
            Return address
        End Get
    End Property

    ' A page without a body element is read as if all of it stood in one.
    Public ReadOnly Property Body As IElement Implements IDocument.Body
        Get
            Return New Node(If(html.Descendants("body").FirstOrDefault(), html))
        End Get
    End Property

    Public Function GetElementsByTagName(ByVal name As String) As IElementCollection Implements IDocument.GetElementsByTagName, IElement.GetElementsByTagName
        Return New Elements(html.Descendants(name.ToLowerInvariant()).Select(Function(n) New Node(n)))
    End Function

    ''' <summary>
    ''' The setter ignores its value in this stub, unlike a DOM element, where setting innerText
    ''' replaces the element's content.
    ''' </summary>
    Public Property InnerText As String Implements IElement.InnerText
        Get
            Return HtmlEntity.DeEntitize(html.InnerText)
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' This setter also ignores its value, whereas setting innerHTML on a DOM element replaces the
    ''' element's children.
    ''' </summary>
    Public Property InnerHTML As String Implements IElement.InnerHTML
        Get
            Return html.InnerHtml
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Function GetAttribute(ByVal name As String) As String Implements IElement.GetAttribute
        Return HtmlEntity.DeEntitize(html.GetAttributeValue(name, ""))
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean Implements INode.Equals
        Return MyBase.Equals(obj)
    End Function

    Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode, IDocument.GetHashCode, IElement.GetHashCode
        Return MyBase.GetHashCode()
    End Function

    ' What follows is not read by the program.
    Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
    Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
    Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
    Public ReadOnly Property LastChild As INode Implements INode.LastChild
    Public ReadOnly Property LocalName As String Implements INode.LocalName
    Public ReadOnly Property [Next] As INode Implements INode.Next
    Public ReadOnly Property Owner As IDocument Implements INode.Owner
    Public ReadOnly Property Parent As INode Implements INode.Parent
    Public ReadOnly Property Previous As INode Implements INode.Previous
    Public ReadOnly Property Type As NodeType Implements INode.Type
    Public Property Value As String Implements INode.Value
    Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
    Public Function InsertBefore(ByVal newChild As INode, ByVal refChild As INode) As INode Implements INode.InsertBefore : End Function
    Public Function ReplaceChild(ByVal newChild As INode, ByVal oldChild As INode) As INode Implements INode.ReplaceChild : End Function
    Public Function RemoveChild(ByVal child As INode) As INode Implements INode.RemoveChild : End Function
    Public Function AppendNode(ByVal child As INode) As INode Implements INode.AppendChild : End Function
    Public Sub FireEvent(ByVal eventName As String) Implements INode.FireEvent : End Sub
    Public Sub AttachEventHandler(ByVal eventName As String, ByVal handler As EventHandler) Implements INode.AttachEventHandler : End Sub
    Public Sub DetachEventHandler(ByVal eventName As String, ByVal handler As EventHandler) Implements INode.DetachEventHandler : End Sub
    Public Sub AttachEventHandler(ByVal eventName As String, ByVal handler As [Delegate]) Implements INode.AttachEventHandler : End Sub
    Public Sub DetachEventHandler(ByVal eventName As String, ByVal handler As [Delegate]) Implements INode.DetachEventHandler : End Sub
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

    Public ReadOnly Property Active As IElement Implements IDocument.Active
    Public Property ActiveLinkColor As String Implements IDocument.ActiveLinkColor
    Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
    Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
    Public Property Background As String Implements IDocument.Background
    Public Property BackColor As String Implements IDocument.BackColor
    Public Property Charset As String Implements IDocument.Charset
    Public Property Cookie As String Implements IDocument.Cookie
    Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
    Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
    Public ReadOnly Property Domain As String Implements IDocument.Domain
    Public Property ForeColor As String Implements IDocument.ForeColor
    Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
    Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
    Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
    Public Property LinkColor As String Implements IDocument.LinkColor
    Public ReadOnly Property Links As IElementCollection Implements IDocument.Links
    Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
    Public Property Title As String Implements IDocument.Title
    Public Property VisitedLinkColor As String Implements IDocument.VisitedLinkColor
    Public ReadOnly Property Window As IWindow Implements IDocument.Window
    Public Function CreateAttribute(ByVal name As String) As IAttribute Implements IDocument.CreateAttribute : End Function
    Public Function CreateElement(ByVal tagName As String) As IElement Implements IDocument.CreateElement : End Function
    ''' <summary>
    ''' GetElementById always gives Nothing in this stub, while a DOM document returns the element
    ''' that carries that id.
    ''' </summary>
    Public Function GetElementById(ByVal id As String) As IElement Implements IDocument.GetElementById : End Function
    Public Function GetElement(ByVal x As Integer, ByVal y As Integer) As IElement Implements IDocument.GetElement : End Function
    Public Sub Write(ByVal text As String) Implements IDocument.Write : End Sub
    Public Function InvokeScript(ByVal script As String) As String Implements IDocument.InvokeScript : End Function
    Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped

    Public ReadOnly Property All As IElementCollection Implements IElement.All
    Public ReadOnly Property Children As IElementCollection Implements IElement.Children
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
    Public Property OuterText As String Implements IElement.OuterText
    Public Property OuterHTML As String Implements IElement.OuterHTML
    Public Property Style As String Implements IElement.Style
    Public Property TabIndex As Integer Implements IElement.TabIndex
    Public ReadOnly Property TagName As String Implements IElement.TagName
    Public Property Disabled As Boolean Implements IElement.Disabled
    Public ReadOnly Property ContentStream As IO.Stream Implements IElement.ContentStream
    Public Function AppendElement(ByVal child As IElement) As IElement Implements IElement.AppendChild : End Function
    Public Sub Blur() Implements IElement.Blur : End Sub
    Public Sub Focus() Implements IElement.Focus : End Sub
    ''' <summary>
    ''' HasAttribute always gives False in this stub, and SetAttribute below ignores its arguments,
    ''' unlike a DOM element, which reports and sets the attribute.
    ''' </summary>
    Public Function HasAttribute(ByVal name As String) As Boolean Implements IElement.HasAttribute : End Function
    Public Sub ScrollIntoView(ByVal alignWithTop As Boolean) Implements IElement.ScrollIntoView : End Sub
    Public Sub SetAttribute(ByVal name As String, ByVal value As String) Implements IElement.SetAttribute : End Sub

End Class

' The elements that GetElementsByTagName returns, in page order.
Public Class Elements
    Inherits ArrayList
    Implements IElementCollection

    Public Sub New(ByVal elements As IEnumerable(Of Node))
        MyBase.New(elements.ToList())
    End Sub

    Private Property NodeItem(ByVal index As Integer) As INode Implements INodeList.Item
        Get
            Return CType(Item(index), INode)
        End Get
        Set(ByVal value As INode)
        End Set
    End Property

    Private Property ElementItem(ByVal index As Integer) As IElement Implements IElementCollection.Item
        Get
            Return CType(Item(index), IElement)
        End Get
        Set(ByVal value As IElement)
        End Set
    End Property

    Public Overrides Function GetHashCode() As Integer Implements INodeList.GetHashCode, IElementCollection.GetHashCode
        Return MyBase.GetHashCode()
    End Function

End Class
