' A plain stand-in for the browser engine, not a browser: the engine can't be had here. Mono's
' System.Windows.Forms.WebBrowser loads this assembly (mono-webkit) when MONO_BROWSER_ENGINE=webkit and
' uses a new Mono.WebKit.WebBrowser as its engine. It runs no scripts and draws no page: it fetches each
' page with HttpWebRequest (so http_proxy applies), parses it with HtmlAgilityPack into the DOM that
' System.Windows.Forms reads (Node.vb), and shows the page's text in a read-only box.
'
' Visual Basic can't declare the event IWebBrowser.CreateNewWindow (its delegate returns a value), so no
' class here implements IWebBrowser: creating a WebBrowser yields a proxy (Engine) that answers its calls.
<Engine>
Public Class WebBrowser
    Inherits ContextBoundObject
End Class

Public Class EngineAttribute
    Inherits ProxyAttribute

    Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
        Return CType(New Engine().GetTransparentProxy(), MarshalByRefObject)
    End Function

End Class

' Answers the calls to IWebBrowser: Load, Document, Navigation and the events' handlers; every other
' member does nothing and returns its type's default value.
Public Class Engine
    Inherits RealProxy
    Implements IRemotingTypeInfo, INavigation

    Private ReadOnly handlers As New Dictionary(Of String, [Delegate])
    Private host As Windows.Forms.Control
    Private view As Windows.Forms.TextBox
    Private page As Node
    Private loadNumber As Integer

    Public Sub New()
        MyBase.New(GetType(WebBrowser))
    End Sub

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

    Public Function CanCastTo(ByVal toType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return toType Is GetType(IWebBrowser)
    End Function

    Public Overrides Function Invoke(ByVal message As IMessage) As IMessage
        If TypeOf message Is IConstructionCallMessage Then
            Return EnterpriseServicesHelper.CreateConstructionReturnMessage(CType(message, IConstructionCallMessage), CType(GetTransparentProxy(), MarshalByRefObject))
        End If
        Dim c As IMethodCallMessage = CType(message, IMethodCallMessage)
        Dim returnType As Type = CType(c.MethodBase, Reflection.MethodInfo).ReturnType
        Dim result As Object = If(returnType.IsValueType AndAlso returnType IsNot GetType(Void), Activator.CreateInstance(returnType), Nothing)
        Dim name As String = c.MethodName
        If name = "Load" Then
            result = Load(CType(c.Args(0), IntPtr))
        ElseIf name = "get_Document" Then
            result = page
        ElseIf name = "get_Navigation" Then
            result = Me
        ElseIf name.StartsWith("add_") OrElse name.StartsWith("remove_") Then
            Dim key As String = name.Substring(name.IndexOf("_"c) + 1)
            Dim current As [Delegate] = Nothing
            handlers.TryGetValue(key, current)
            handlers(key) = If(name.StartsWith("add_"), [Delegate].Combine(current, CType(c.Args(0), [Delegate])), [Delegate].Remove(current, CType(c.Args(0), [Delegate])))
        End If
        Return New ReturnMessage(result, Nothing, 0, c.LogicalCallContext, c)
    End Function

    Private Function Load(ByVal handle As IntPtr) As Boolean
        host = Windows.Forms.Control.FromHandle(handle)
        view = New Windows.Forms.TextBox With {.Multiline = True, .ReadOnly = True, .Dock = Windows.Forms.DockStyle.Fill, .ScrollBars = Windows.Forms.ScrollBars.Vertical}
        host.Controls.Add(view)
        Return True
    End Function

    Private Sub Raise(ByVal name As String, ByVal e As EventArgs)
        Dim handler As [Delegate] = Nothing
        If handlers.TryGetValue(name, handler) AndAlso handler IsNot Nothing Then handler.DynamicInvoke(GetTransparentProxy(), e)
    End Sub

    ' The page is fetched away from the UI thread; a later Go or Stop drops it.
    Public Sub Go(ByVal url As String) Implements INavigation.Go
        loadNumber += 1
        Dim number As Integer = loadNumber
        Threading.ThreadPool.QueueUserWorkItem(Sub() Fetch(url, number))
    End Sub

    Public Sub Go(ByVal url As String, ByVal flags As LoadFlags) Implements INavigation.Go
        Go(url)
    End Sub

    Public Sub [Stop]() Implements INavigation.Stop
        loadNumber += 1
    End Sub

    Private Sub Fetch(ByVal url As String, ByVal number As Integer)
        Dim html As String
        Try
            Using response = Net.WebRequest.Create(url).GetResponse(), reader As New IO.StreamReader(response.GetResponseStream())
                html = reader.ReadToEnd()
            End Using
        Catch ex As Net.WebException When ex.Response IsNot Nothing
            Using reader As New IO.StreamReader(ex.Response.GetResponseStream())
                html = reader.ReadToEnd()
            End Using
        Catch ex As System.Exception
            html = "<html><body>" & Net.WebUtility.HtmlEncode(ex.Message) & "</body></html>"
        End Try
        Try
            host.BeginInvoke(New Action(Sub() Show(url, html, number)))
        Catch ex As InvalidOperationException
            ' The browser was closed while the page was loading.
        End Try
    End Sub

    Private Sub Show(ByVal url As String, ByVal html As String, ByVal number As Integer)
        If number <> loadNumber Then Return
        Raise("LoadStarted", New LoadStartedEventArgs(url, ""))
        Dim document As New HtmlDocument
        document.LoadHtml(html)
        page = New Node(document.DocumentNode, url)
        view.Text = url & vbCrLf & vbCrLf & page.InnerText
        Raise("LoadCommited", New LoadCommitedEventArgs(url))
        Raise("LoadFinished", New LoadFinishedEventArgs(url))
    End Sub

    ' What follows does nothing here.
    Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
    Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
    Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
    Public Function Back() As Boolean Implements INavigation.Back : End Function
    Public Function Forward() As Boolean Implements INavigation.Forward : End Function
    Public Sub Home() Implements INavigation.Home : End Sub
    Public Sub Reload() Implements INavigation.Reload : End Sub
    Public Sub Reload(ByVal options As ReloadOption) Implements INavigation.Reload : End Sub
    Public Sub Go(ByVal index As Integer) Implements INavigation.Go : End Sub
    Public Sub Go(ByVal index As Integer, ByVal relative As Boolean) Implements INavigation.Go : End Sub

End Class
