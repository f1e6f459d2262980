' A small working stand-in for the auction site's seller pages, which can't be had here. getitem reaches
' it through http_proxy: each request names the site's host, and the answer is made from a data file,
' one item a line: ID, list (selling, nowinner or winner: closed without or with a winning bidder),
' title, separated by tabs. A deletion takes the item off the closed list that hasWinner names, and
' lasts while it runs. Sign-in is not rebuilt: with --signed-out every status and delete page is a
' sign-in page.
'
' Usage: mono site.exe DATAFILE [--signed-out]. It listens on a free port and prints it first.
Module Site

    Private Const PageSize As Integer = 50
    Private ReadOnly items As New List(Of String())
    Private signedOut As Boolean

    Sub Main(ByVal args As String())
        For Each line As String In IO.File.ReadAllLines(args(0))
            If line <> "" Then items.Add(line.Split(ControlChars.Tab))
        Next
        signedOut = args.Contains("--signed-out")

        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://+:" & port & "/")
        listener.Start()
        Console.WriteLine(port)

        Do
            Dim context As Net.HttpListenerContext = listener.GetContext()
            Dim status As Integer = 200
            Dim body As String = Answer(context.Request.Url, status)
            Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes("<html><head><meta charset=""utf-8""></head><body>" & body & "</body></html>")
            context.Response.StatusCode = status
            context.Response.ContentType = "text/html; charset=utf-8"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function Answer(ByVal url As Uri, ByRef status As Integer) As String
        Dim query As New Dictionary(Of String, String)
        For Each pair As String In url.Query.TrimStart("?"c).Split("&"c)
            Dim parts As String() = pair.Split("="c)
            query(parts(0)) = Uri.UnescapeDataString(If(parts.Length > 1, parts(1), ""))
        Next
        Dim path As String = url.AbsolutePath
        ' The closed list that hasWinner names, for the status and the delete page.
        Dim closed As String = If(query.ContainsKey("hasWinner") AndAlso query("hasWinner") = "1", "winner", "nowinner")

        If signedOut AndAlso (path = "/jp/show/mystatus" OrElse path = "/jp/uconfig/removeclosed") Then
            Return "<h1>ログイン</h1><p>ログインしてください。</p>"
        End If

        If path = "/jp/show/mystatus" Then
            If Not query.ContainsKey("select") Then Return "<h1>マイ・オークション</h1>" & Menu()
            Dim list As String = If(query("select") = "selling", "selling", closed)
            Return ListPage(list, If(query.ContainsKey("apg"), CInt(query("apg")), 1))
        End If

        If path = "/jp/uconfig/removeclosed" AndAlso query.ContainsKey("aidlist") Then
            Dim id As String = query("aidlist")
            If items.RemoveAll(Function(i) i(0) = id AndAlso i(1) = closed) > 0 Then
                Return "<p>商品ID " & Encode(id) & " を削除しました。</p>" & Menu()
            End If
            Return "<p>商品ID " & Encode(id) & " は" & Label(closed) & "にありません。削除しませんでした。</p>" & Menu()
        End If

        If path.StartsWith("/jp/auction/") Then
            Dim item As String() = items.Find(Function(i) i(0) = path.Substring(12))
            If item IsNot Nothing Then Return "<h1>" & Encode(item(2)) & "</h1><p>商品ID " & Encode(item(0)) & "（" & Label(item(1)) & "）</p>"
        End If

        status = 404
        Return "<h1>404</h1><p>ページが見つかりません。</p>"
    End Function

    ' Page N of a list: its items as links to their pages, 50 a page in file order, with the links
    ' to the other lists and to the next page beside them.
    Private Function ListPage(ByVal list As String, ByVal page As Integer) As String
        Dim onList As List(Of String()) = items.FindAll(Function(i) i(1) = list)
        Dim html As New Text.StringBuilder("<h1>" & Label(list) & "</h1>" & Menu() & "<ul>")
        For n As Integer = (page - 1) * PageSize To Math.Min(page * PageSize, onList.Count) - 1
            ' Item pages stand on the host page. and on numbered hosts such as page2.
            Dim host As String = If(n Mod 2 = 0, "page", "page" & (n Mod 9 + 1))
            html.Append("<li><a href=""http://" & host & ".auctions.yahoo.co.jp/jp/auction/" & Encode(onList(n)(0)) & """>" & Encode(onList(n)(2)) & "</a></li>")
        Next
        html.Append("</ul>")
        If onList.Count > page * PageSize Then html.Append("<a href=""" & ListUrl(list) & "&amp;apg=" & (page + 1) & """>次のページ</a>")
        Return html.ToString()
    End Function

    Private Function Menu() As String
        Return "<p>" & String.Join(" ", {"selling", "nowinner", "winner"}.Select(Function(list) "<a href=""" & ListUrl(list) & """>" & Label(list) & "</a>")) & "</p>"
    End Function

    Private Function ListUrl(ByVal list As String) As String
        If list = "selling" Then Return "http://openuser.auctions.yahoo.co.jp/jp/show/mystatus?select=selling"
        Return "http://closeduser.auctions.yahoo.co.jp/jp/show/mystatus?select=closed&amp;hasWinner=" & If(list = "winner", "1", "0")
    End Function

    Private Function Label(ByVal list As String) As String
        Return If(list = "selling", "出品中", If(list = "winner", "終了（落札者あり）", "終了（落札者なし）"))
    End Function

    Private Function Encode(ByVal text As String) As String
        Return Net.WebUtility.HtmlEncode(text)
    End Function

End Module
