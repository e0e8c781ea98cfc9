' A plain stand-in for the WebKit engine that Mono's WebBrowser control loads when
' MONO_BROWSER_ENGINE=webkit. It draws nothing; it downloads the page it is sent to (http, https or
' file), parses it with HtmlAgilityPack and hands Mono the document, its elements and their
' attributes. Members that the program never reaches do nothing.
Imports System.Net
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Runtime.Remoting.Services
Imports HtmlAgilityPack
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    ''' <summary>
    ''' The class that Mono creates by name. Its attribute makes that creation hand Mono an Engine, which
    ''' answers as IWebBrowser: Visual Basic cannot declare that interface's CreateNewWindow event,
    ''' whose delegate returns a value, so the engine takes the interface's calls as messages.
    ''' </summary>
    <EngineProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class EngineProxyAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(serverType As Type) As MarshalByRefObject
            Return New Engine(serverType).GetTransparentProxy()
        End Function
    End Class

    Public Class Engine
        Inherits RealProxy
        Implements IRemotingTypeInfo, INavigation

        Private Document As IDocument
        Private LoadFinished As LoadFinishedEventHandler

        Public Sub New(serverType As Type)
            MyBase.New(serverType)
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        Public Function CanCastTo(fromType As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return fromType Is GetType(IWebBrowser)
        End Function

        ''' <summary>
        ''' IWebBrowser's calls: Load and Initialized answer True, Navigation is this engine, Document the
        ''' page last loaded; of the events only LoadFinished is kept; everything else does nothing.
        ''' </summary>
        Public Overrides Function Invoke(message As IMessage) As IMessage
            If TypeOf message Is IConstructionCallMessage Then
                Return EnterpriseServicesHelper.CreateConstructionReturnMessage(message, GetTransparentProxy())
            End If
            Dim [call] As IMethodCallMessage = message
            Dim method As MethodInfo = [call].MethodBase
            Dim result As Object = Nothing
            Select Case method.Name
                Case "Load", "get_Initialized"
                    result = True
                Case "get_Navigation"
                    result = Me
                Case "get_Document"
                    result = Document
                Case "add_LoadFinished"
                    LoadFinished = [call].Args(0)
                Case Else
                    If method.ReturnType.IsValueType AndAlso method.ReturnType IsNot GetType(Void) Then result = Activator.CreateInstance(method.ReturnType)
            End Select
            Return New ReturnMessage(result, Nothing, 0, Nothing, [call])
        End Function

        ''' <summary>
        ''' Loads the page; a failed download throws to the caller of Navigate.
        ''' </summary>
        Public Sub Go(url As String) Implements INavigation.Go
            Dim page As New HtmlDocument
            ' Only the page's HTML text is fetched and parsed. Unlike a real WebKit engine, no
            ' script runs, no image, stylesheet or frame is fetched and nothing is rendered, so
            ' the document holds only what the source text contains.
            page.LoadHtml(New WebClient With {.Encoding = Text.Encoding.UTF8}.DownloadString(url))
            Document = New Node(page.DocumentNode, New Uri(url))
            LoadFinished?.Invoke(GetTransparentProxy(), New LoadFinishedEventArgs(url))
        End Sub

        Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go
            Go(url)
        End Sub

        ''' <summary>
        ''' Mono's WebBrowser.Refresh drops its document and asks for it again through Reload.
        ''' </summary>
        Public Sub Reload() Implements INavigation.Reload
            If Document IsNot Nothing Then Go(Document.Url)
        End Sub

        Public Sub Reload(option_ As ReloadOption) Implements INavigation.Reload
            Reload()
        End Sub

        ''' <summary>
        ''' Back and Forward always return False, and CanGoBack, CanGoForward and HistoryCount stay
        ''' False and 0. No history is kept, whereas a real engine steps through the pages it has
        ''' visited.
        ''' </summary>
        Public Function Back() As Boolean Implements INavigation.Back : End Function
        Public Function Forward() As Boolean Implements INavigation.Forward : End Function
        Public Sub Go(index As Integer) Implements INavigation.Go : End Sub
        Public Sub Go(index As Integer, relative As Boolean) Implements INavigation.Go : End Sub
        Public Sub Home() Implements INavigation.Home : End Sub
        ''' <summary>
        ''' Stop does nothing. Here a load finishes on the calling thread before Go returns, while a
        ''' real engine loads in the background and can be stopped.
        ''' </summary>
        Public Sub [Stop]() Implements INavigation.Stop : End Sub
        Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
        Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
    End Class

    ''' <summary>
    ''' A parsed node of the page: the document itself (whose DocumentElement it is too, so that its
    ''' OuterHTML is the page's source) or one of its elements.
    ''' </summary>
    Public Class Node
        Implements IDocument, IElement

        Private ReadOnly Html As HtmlNode
        Private ReadOnly Page As Uri

        Public Sub New(html As HtmlNode, page As Uri)
            Me.Html = html
            Me.Page = page
        End Sub

        Private Function Elements(nodes As IEnumerable(Of HtmlNode)) As IElementCollection
            Dim list As New ElementCollection
            For Each item In nodes
                If item.NodeType = HtmlNodeType.Element Then list.Add(New Node(item, Page))
            Next
            Return list
        End Function

        ''' <summary>
        ''' The attribute's value, "" where absent; src is resolved against the page's address.
        ''' </summary>
        Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
            Dim value As String = HtmlEntity.DeEntitize(Html.GetAttributeValue(name, ""))
            If name.ToLower() = "src" AndAlso value <> "" Then value = New Uri(Page, value).AbsoluteUri
            Return value
        End Function

        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
            Get
                Return Elements(Html.Descendants("img"))
            End Get
        End Property

        Public ReadOnly Property All As IElementCollection Implements IElement.All
            Get
                Return Elements(Html.Descendants())
            End Get
        End Property

        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Return Page.AbsoluteUri
            End Get
        End Property

        Public ReadOnly Property TagName As String Implements IElement.TagName
            Get
                Return Html.Name.ToUpper()
            End Get
        End Property

        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                Return Html.OuterHtml
            End Get
            Set(value As String)
            End Set
        End Property

        Public Overrides Function Equals(obj As Object) As Boolean Implements INode.Equals
            Return TypeOf obj Is Node AndAlso CType(obj, Node).Html Is Html
        End Function

        Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode, IElement.GetHashCode, IDocument.GetHashCode
            Return Html.GetHashCode()
        End Function

        Public Function AppendChild(child As INode) As INode Implements INode.AppendChild : End Function
        Public Function InsertBefore(newChild As INode, refChild As INode) As INode Implements INode.InsertBefore : End Function
        Public Function RemoveChild(child As INode) As INode Implements INode.RemoveChild : End Function
        Public Function ReplaceChild(newChild As INode, oldChild As INode) As INode Implements INode.ReplaceChild : End Function
        Public Sub AttachEventHandler(eventName As String, handler As [Delegate]) Implements INode.AttachEventHandler : End Sub
        Public Sub AttachEventHandler(eventName As String, handler As EventHandler) Implements INode.AttachEventHandler : End Sub
        Public Sub DetachEventHandler(eventName As String, handler As [Delegate]) Implements INode.DetachEventHandler : End Sub
        Public Sub DetachEventHandler(eventName As String, handler As EventHandler) Implements INode.DetachEventHandler : End Sub
        Public Sub FireEvent(eventName As String) Implements INode.FireEvent : End Sub
        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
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
        Public Event OnBlur As NodeEventHandler Implements INode.OnBlur
        Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
        Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute : End Function
        Public Function CreateElement(tagName As String) As IElement Implements IDocument.CreateElement : End Function
        Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement : End Function
        ''' <summary>
        ''' GetElementById, GetElementsByTagName and InvokeScript all give Nothing here, and so do
        ''' Body, Title, Forms and Links. A browser engine's DOM would search or describe the loaded
        ''' page, and InvokeScript would run the script.
        ''' </summary>
        Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById : End Function
        Public Function GetElementsByTagName(id As String) As IElementCollection Implements IDocument.GetElementsByTagName, IElement.GetElementsByTagName : End Function
        Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript : End Function
        Public Sub Write(text As String) Implements IDocument.Write : End Sub
        Public ReadOnly Property Active As IElement Implements IDocument.Active
        Public Property ActiveLinkColor As String Implements IDocument.ActiveLinkColor
        Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
        Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
        Public Property BackColor As String Implements IDocument.BackColor
        Public Property Background As String Implements IDocument.Background
        Public ReadOnly Property Body As IElement Implements IDocument.Body
        Public Property Charset As String Implements IDocument.Charset
        Public Property Cookie As String Implements IDocument.Cookie
        Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
        Public ReadOnly Property Domain As String Implements IDocument.Domain
        Public Property ForeColor As String Implements IDocument.ForeColor
        Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
        Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
        Public Property LinkColor As String Implements IDocument.LinkColor
        Public ReadOnly Property Links As IElementCollection Implements IDocument.Links
        Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
        Public Property Title As String Implements IDocument.Title
        Public Property VisitedLinkColor As String Implements IDocument.VisitedLinkColor
        Public ReadOnly Property Window As IWindow Implements IDocument.Window
        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped
        Public Function AppendChild(child As IElement) As IElement Implements IElement.AppendChild : End Function
        Public Sub Blur() Implements IElement.Blur : End Sub
        Public Sub Focus() Implements IElement.Focus : End Sub
        Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute : End Function
        Public Sub ScrollIntoView(alignWithTop As Boolean) Implements IElement.ScrollIntoView : End Sub
        ''' <summary>
        ''' SetAttribute and the OuterHTML setter change nothing, so edits made to the page through
        ''' Mono are lost, unlike in a live DOM.
        ''' </summary>
        Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute : End Sub
        Public ReadOnly Property Children As IElementCollection Implements IElement.Children
        Public ReadOnly Property ClientHeight As Integer Implements IElement.ClientHeight
        Public ReadOnly Property ClientWidth As Integer Implements IElement.ClientWidth
        Public ReadOnly Property ContentStream As IO.Stream Implements IElement.ContentStream
        Public Property Disabled As Boolean Implements IElement.Disabled
        Public Property InnerHTML As String Implements IElement.InnerHTML
        Public Property InnerText As String Implements IElement.InnerText
        Public ReadOnly Property OffsetHeight As Integer Implements IElement.OffsetHeight
        Public ReadOnly Property OffsetLeft As Integer Implements IElement.OffsetLeft
        Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
        Public ReadOnly Property OffsetTop As Integer Implements IElement.OffsetTop
        Public ReadOnly Property OffsetWidth As Integer Implements IElement.OffsetWidth
        Public Property OuterText As String Implements IElement.OuterText
        Public ReadOnly Property ScrollHeight As Integer Implements IElement.ScrollHeight
        Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
        Public Property ScrollTop As Integer Implements IElement.ScrollTop
        Public ReadOnly Property ScrollWidth As Integer Implements IElement.ScrollWidth
        Public Property Style As String Implements IElement.Style
        Public Property TabIndex As Integer Implements IElement.TabIndex
    End Class

    Public Class ElementCollection
        Inherits ArrayList
        Implements IElementCollection

        Default Public Shadows Property Item(index As Integer) As IElement Implements IElementCollection.Item
            Get
                Return MyBase.Item(index)
            End Get
            Set(value As IElement)
                MyBase.Item(index) = value
            End Set
        End Property

        Private Property NodeItem(index As Integer) As INode Implements INodeList.Item
            Get
                Return MyBase.Item(index)
            End Get
            Set(value As INode)
                MyBase.Item(index) = value
            End Set
        End Property

        Public Overrides Function GetHashCode() As Integer Implements IElementCollection.GetHashCode, INodeList.GetHashCode
            Return MyBase.GetHashCode()
        End Function
    End Class
End Namespace
