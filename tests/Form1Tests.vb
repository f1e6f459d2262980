' One test a job of Form1, run as the program runs: the browser engine's stand-in (stubs/webkit) and the
' auction site's stand-in (stubs/site), started here on the data below.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The site process that Start launches; Dispose kills it, so each test runs against its own
    ''' data and port.
    ''' </summary>
    Private site As Process
    Private form As Form1

    ' Starts the site on 51 items on sale (titles 本 N, and 時計 N for every tenth), three closed without
    ' a winner and two with one; then Form1 as the program starts it, and waits for its start page.
    Private Sub Start(Optional ByVal signedOut As Boolean = False)
        ' Items s10, s20 … s50 get the title 時計 N and the other 46 get 本 N, so a search for 時計
        ' finds exactly five. The 51 items fill one 50-item site page and put one item on a second
        ' page.
        Dim data As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(data, Enumerable.Range(1, 51).Select(Function(i) "s" & i & vbTab & "selling" & vbTab & If(i Mod 10 = 0, "時計 ", "本 ") & i).
            Concat({"n1", "n2", "n3"}.Select(Function(id) id & vbTab & "nowinner" & vbTab & "カメラ " & id)).
            Concat({"w1", "w2"}.Select(Function(id) id & vbTab & "winner" & vbTab & "レコード " & id)))
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "site.exe")
        ' Both paths are quoted because either may contain spaces. Standard output is redirected
        ' so that the port the site prints first can be read.
        site = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & data & """" & If(signedOut, " --signed-out", "")) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & site.StandardOutput.ReadLine() & "/")
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
        ' mode is a shared module field that outlives a test within one process, so it is reset to
        ' "" (no read under way), the state that Read waits for.
        mode = ""
        form = New Form1
        form.Show()
        ' The title contains the status page URL once the start page has loaded.
        WaitFor(Function() form.Text.Contains("mystatus"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Both calls are null-conditional because a test may end before Start has set either
        ' field.
        form?.Dispose()
        site?.Kill()
    End Sub

    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        ' There is a ten-second limit. Each pass pumps the message queue, so the form's handlers,
        ' the browser's BeginInvoke callbacks and timers run on this thread.
        Dim deadline As Date = Now.AddSeconds(10)
        Do Until condition()
            Assert.True(Now < deadline, "timed out")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' Reads a list as the menu item does, and waits until the read has ended.
    Private Sub Read(ByVal item As ToolStripMenuItem)
        item.PerformClick()
        ' A read has ended when the shared mode is back to "", and only then are the list and
        ' status checked.
        WaitFor(Function() mode = "")
    End Sub

    ' Runs an action that opens a modal form, which close answers from a timer.
    Private Shared Sub WithModal(ByVal action As Action, ByVal close As Func(Of Form, Boolean))
        Dim closed As Boolean
        ' The timer keeps ticking inside a modal form's own message loop while action is blocked.
        ' closed latches once any open form satisfies close, and WaitFor also covers a modal form
        ' that opens only after action returns.
        Using timer As New Timer With {.Interval = 50}
            ' OpenForms is copied first because close may close a form, which changes the
            ' collection during the check.
            AddHandler timer.Tick, Sub() closed = closed OrElse Application.OpenForms.Cast(Of Form).ToList().Any(close)
            timer.Start()
            action()
            WaitFor(Function() closed)
        End Using
    End Sub

    ' The text of the MsgBox that the action brings, answered with OK or the given result.
    Private Shared Function MessageOf(ByVal action As Action, Optional ByVal answer As DialogResult = DialogResult.OK) As String
        Dim text As String = Nothing
        WithModal(action, Function(box)
                              ' Other open forms, such as Form1 or loading, are passed over. The
                              ' MsgBox text is read by reflection from the message form's private
                              ' field.
                              If box.GetType().Name <> "MessageBoxForm" Then Return False
                              text = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                              ' Setting DialogResult on a modal form closes it, which ends the
                              ' MsgBox call with that answer.
                              box.DialogResult = answer
                              Return True
                          End Function)
        Return text
    End Function

    Private Function Column(ByVal index As Integer) As String()
        ' Gives the text of one column for every row, top to bottom; index 0 is No. and index 1 is
        ' 商品ID.
        Return form.ListView1.Items.Cast(Of ListViewItem).Select(Function(row) row.SubItems(index).Text).ToArray()
    End Function

    Private Shared Function LoadingIsOpen() As Boolean
        Return Application.OpenForms.OfType(Of loading).Any()
    End Function

    <Fact>
    Public Sub Start_LoadsTheStatusPage()
        Start()
        Assert.Equal(app_name & " - http://user.auctions.yahoo.co.jp/jp/show/mystatus", form.Text)
        Assert.Equal({"No.", "商品ID", "商品名", "URL", "ページ"}, form.ListView1.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
    End Sub

    <Fact>
    Public Sub SignIn_SignedOutSiteStopsEveryRead()
        ' On the signed-out site the start page already brings the sign-in message, so Start
        ' itself runs inside MessageOf.
        Assert.Equal("ログインしてください。", MessageOf(Sub() Start(signedOut:=True)))
        Assert.Equal("ログインしてください。", MessageOf(Sub() form.Button5.PerformClick()))
        Assert.False(LoadingIsOpen())
        Assert.Empty(form.ListView1.Items)
    End Sub

    <Fact>
    Public Sub SellingItems_ReadsEveryPage()
        Start()
        Read(form.出品中商品ToolStripMenuItem)
        ' There are 51 rows numbered 1 to 51 in site order; the page column shows 1 for the first
        ' 50 rows and 2 for s51.
        Assert.Equal(Enumerable.Range(1, 51).Select(Function(i) CStr(i)), Column(0))
        Assert.Equal(Enumerable.Range(1, 51).Select(Function(i) "s" & i), Column(1))
        Assert.Equal(Enumerable.Repeat("1", 50).Concat({"2"}), Column(4))
        Assert.Equal("2ページ目読み込み完了。51件の出品中商品があります。", form.ToolStripStatusLabel2.Text)
        Assert.False(LoadingIsOpen())
    End Sub

    <Fact>
    Public Sub ClosedWithoutWinner_ReadsOnlyThatList()
        Start()
        Read(form.終了商品落札者なしToolStripMenuItem)
        Assert.Equal({"n1", "n2", "n3"}, Column(1))
        Assert.Equal("[終了商品（落札者なし）]", form.ToolStripStatusLabel1.Text)
        Assert.Equal("1ページ目読み込み完了。3件の終了商品（落札者なし）があります。", form.ToolStripStatusLabel2.Text)
    End Sub

    <Fact>
    Public Sub ClosedWithWinner_ReadsOnlyThatList()
        Start()
        Read(form.終了商品落札者ありToolStripMenuItem)
        Assert.Equal({"w1", "w2"}, Column(1))
        Assert.Equal("[終了商品（落札者あり）]", form.ToolStripStatusLabel1.Text)
        Assert.Equal("1ページ目読み込み完了。2件の終了商品（落札者あり）があります。", form.ToolStripStatusLabel2.Text)
    End Sub

    <Fact>
    Public Sub Search_MarksMatchingTitlesOrTellsWhyNot()
        Start()
        Read(form.出品中商品ToolStripMenuItem)
        form.TextBox1.Select()
        Assert.Same(form.Button1, form.AcceptButton)
        form.TextBox1.Text = "時計"
        ' Enter in TextBox1 presses the AcceptButton, Button1. Titles s10 … s50 hold 時計, which
        ' gives five hits.
        Assert.Equal("5件見つかりました。", MessageOf(Sub() form.AcceptButton.PerformClick()))
        ' marked is a lazy query, so the Assert.Empty below evaluates it again after the failed
        ' search.
        Dim marked = form.ListView1.Items.Cast(Of ListViewItem).Where(Function(row) row.BackColor = Color.Blue AndAlso row.ForeColor = Color.White)
        Assert.Equal({"10", "20", "30", "40", "50"}, marked.Select(Function(row) row.Text))
        form.TextBox1.Text = "該当なし"
        Assert.Equal("見つかりませんでした。", MessageOf(Sub() form.Button1.PerformClick()))
        Assert.Empty(marked)
        form.TextBox1.Text = ""
        Assert.Equal("検索キーワードを入力してください。", MessageOf(Sub() form.Button1.PerformClick()))
    End Sub

    <Fact>
    Public Sub NextMatch_SelectsEachMarkedRowThenStartsAgain()
        Start()
        Read(form.出品中商品ToolStripMenuItem)
        form.TextBox1.Text = "時計"
        MessageOf(Sub() form.Button1.PerformClick())
        For Each number As Integer In {10, 20, 30, 40, 50}
            ' Each press of Button6 selects the next marked row, from No.10 to No.50. Items is
            ' zero-based, so row No.N is Items(N - 1).
            Assert.StartsWith("No." & number & vbCrLf, MessageOf(Sub() form.Button6.PerformClick()))
            Assert.True(form.ListView1.Items(number - 1).Selected)
        Next
        ' After the last match it reports the end, and the next press starts over at No.10.
        Assert.Equal("最後まで検索しました。", MessageOf(Sub() form.Button6.PerformClick()))
        Assert.StartsWith("No.10" & vbCrLf, MessageOf(Sub() form.Button6.PerformClick()))
    End Sub

    <Fact>
    Public Sub DoubleClick_OpensTheItemPage()
        Start()
        Read(form.出品中商品ToolStripMenuItem)
        form.ListView1.Items(1).Selected = True
        ' Row 1 holds item s2. OnDoubleClick is protected, so it is invoked by reflection to raise
        ' DoubleClick as a mouse would.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.ListView1, {EventArgs.Empty})
        ' The title ends with the item page URL once the browser has loaded that page.
        WaitFor(Function() form.Text.EndsWith("/jp/auction/s2"))
        Assert.Contains("本 2", form.WebBrowser1.Document.Body.InnerText)
    End Sub

    <Fact>
    Public Sub Delete_RemovesOnlyASelectedClosedItemWithoutWinner()
        Start()
        Read(form.出品中商品ToolStripMenuItem)
        form.ListView1.Items(0).Selected = True
        ' Deleting is refused while the selling list is shown, even with a row selected.
        Assert.Equal("削除できません。" & vbCrLf & "終了商品（落札者なし）を読み込んでください。", MessageOf(Sub() form.Button4.PerformClick()))
        Read(form.終了商品落札者なしToolStripMenuItem)
        Assert.Equal("削除する商品を選択してください。", MessageOf(Sub() form.Button4.PerformClick()))
        form.ListView1.Items(1).Selected = True
        ' The confirmation names n2 and its title. MessageOf answers OK, and the browser then goes
        ' to the delete page.
        Assert.StartsWith("商品ID：n2" & vbCrLf & "商品名：カメラ n2", MessageOf(Sub() form.Button4.PerformClick()))
        WaitFor(Function() form.Text.Contains("removeclosed"))
        ' The site has dropped n2 from its list of items closed without a winner, so a fresh read
        ' gives only n1 and n3.
        Read(form.終了商品落札者なしToolStripMenuItem)
        Assert.Equal({"n1", "n3"}, Column(1))
    End Sub

    <Fact>
    Public Sub VersionDialog_OpensAndClosesWithOK()
        Start()
        Dim dialog As AboutBox1 = Nothing
        ' The timer closes the dialog with its own OK button, whose handler calls Close.
        WithModal(Sub() form.バージョンVToolStripMenuItem.PerformClick(), Function(opened)
                                                                            dialog = TryCast(opened, AboutBox1)
                                                                            dialog?.OKButton.PerformClick()
                                                                            Return dialog IsNot Nothing
                                                                        End Function)
        Assert.Contains("バージョン", dialog.Label1.Text)
        ' Once OK has closed the dialog, it is no longer visible.
        Assert.False(dialog.Visible)
    End Sub

    <Fact>
    Public Sub Resize_LaysOutTheSplitAndGroupBoxes()
        Start()
        ' At 900 by 650, the split area is expected to be 893 by 510, and the three group boxes to
        ' line up at top 540.
        form.Size = New Size(900, 650)
        Assert.Equal(New Size(893, 510), form.SplitContainer1.Size)
        Assert.Equal({540, 540, 540}, {form.GroupBox1.Top, form.GroupBox2.Top, form.GroupBox3.Top})
    End Sub

End Class
