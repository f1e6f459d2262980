''' <summary>
''' Lists a seller's auction items by loading the site's own status pages in the embedded browser
''' and copying each auction link into ListView1, with keyword search and a delete action on top. A
''' load button resets the list and counters, sets mode and navigates to page 1. Each
''' DocumentCompleted then dispatches on mode to one of three readers, which append rows and then
''' either navigate to the next page or clear mode and close the loading window. mode, the page
''' counters and total_itemnum are shared across these calls, and the status label text records
''' which list is shown so Button4 can check it before deleting.
''' </summary>
Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = app_name

        listview_init()

        ' Script errors on the loaded pages would otherwise raise dialogs, which would interrupt
        ' paging.
        WebBrowser1.ScriptErrorsSuppressed = True

        ' This first load runs a reader only if mode already holds one of the three reader values.
        WebBrowser1.Navigate("http://user.auctions.yahoo.co.jp/jp/show/mystatus")

    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        Me.Text = app_name & " - " & WebBrowser1.Url.ToString

        ' pagehtml is used here only for the login test below.
        pagehtml = WebBrowser1.Document.Body.InnerHtml

        ' A login prompt on the page stops reading and closes the loading window, but mode keeps
        ' its value.
        If pagehtml.Contains("ログインしてください") Then

            loading.Close()
            MsgBox("ログインしてください。", MsgBoxStyle.Information, "メッセージ")
            Exit Sub

        End If

        ' DocumentCompleted also fires for frames, so only the completion whose URL matches the
        ' browser's own URL dispatches to a reader.
        If CType(sender, WebBrowser).Url = e.Url Then

            ' "itemdetail" and "del" match no case, so those navigations only display the page.
            Select Case mode
                Case "finitem_read"
                    Call finitemread()

                Case "finitem2_read"
                    Call finitemread2()

                Case "sellingitem_read"
                    Call sellingitemread()

                Case ""
            End Select

        End If

    End Sub

    '終了落札商品読み込み（内部処理）
    Private Sub finitemread()

        Dim i As Integer
        Dim href As String
        Dim text As String
        Dim itemnum As Integer = 0
        Dim itemid As String

        ' Only anchors whose href holds the auction path become rows. itemnum counts rows on this
        ' page alone and drives the paging test. total_itemnum runs across all pages and numbers
        ' the rows.
        For i = 0 To WebBrowser1.Document.GetElementsByTagName("a").Count - 1
            ' The anchor collection is fetched again on each access, so i indexes into the current
            ' page's anchors while the loop runs.
            text = WebBrowser1.Document.GetElementsByTagName("a").Item(i).InnerText
            href = WebBrowser1.Document.GetElementsByTagName("a").Item(i).GetAttribute("href")
            ' Anchors whose InnerText is Nothing are skipped and add no row.
            If Not text Is Nothing Then
                If href.Contains("auctions.yahoo.co.jp/jp/auction") Then
                    itemnum += 1
                    total_itemnum += 1
                    ' The regex strips the numbered-host prefix and the Replace strips the
                    ' unnumbered one, e.g. a href on host page3 ending in /jp/auction/abc123
                    ' leaves only abc123 as the ID.
                    Dim Rep As New System.Text.RegularExpressions.Regex("http://page[0-9]+\.auctions\.yahoo\.co\.jp/jp/auction/")
                    itemid = Rep.Replace(href, "")
                    itemid = itemid.Replace("http://page.auctions.yahoo.co.jp/jp/auction/", "")
                    'リスト生成
                    Dim newItem As New ListViewItem(total_itemnum)
                    newItem.SubItems.Add(itemid)
                    newItem.SubItems.Add(text)
                    newItem.SubItems.Add(href)
                    ' The last column records which result page the row came from.
                    newItem.SubItems.Add(finitem_pagenum)
                    'ListView1に新しい行を追加
                    ListView1.Items.Add(newItem)
                End If
            End If
        Next

        ToolStripStatusLabel2.Text = finitem_pagenum & "ページ目読み込み完了。" & total_itemnum & "件の終了商品（落札者なし）があります。"

        ' A page with 50 or more auction links is taken to have a successor. For example, 50 rows
        ' on page 1 sets finitem_pagenum to 2 and navigates, and mode stays set, so the next
        ' completion re-enters this reader; 12 rows on page 2 then ends with a total of 62.
        If itemnum >= 50 Then
            finitem_pagenum += 1
            ToolStripStatusLabel2.Text = finitem_pagenum & "ページ目読み込み中..."
            ' Any load still in progress is stopped before the next page is requested.
            WebBrowser1.Stop()
            WebBrowser1.Navigate("http://closeduser.auctions.yahoo.co.jp/jp/show/mystatus?alocale=0jp&select=closed&hasWinner=0&apg=" & finitem_pagenum)
        Else
            ' Clearing mode keeps later navigations from appending rows to this list.
            mode = ""
            loading.Close()
        End If

    End Sub

    '終了落札商品読み込み（内部処理）
    Private Sub finitemread2()

        Dim i As Integer
        Dim href As String
        Dim text As String
        Dim itemnum As Integer = 0
        Dim itemid As String

        ' Row extraction is the same as in finitemread; only the status text and the hasWinner=1
        ' query for the next page differ.
        For i = 0 To WebBrowser1.Document.GetElementsByTagName("a").Count - 1

            text = WebBrowser1.Document.GetElementsByTagName("a").Item(i).InnerText
            href = WebBrowser1.Document.GetElementsByTagName("a").Item(i).GetAttribute("href")

            If Not text Is Nothing Then

                If href.Contains("auctions.yahoo.co.jp/jp/auction") Then

                    itemnum += 1
                    total_itemnum += 1

                    Dim Rep As New System.Text.RegularExpressions.Regex("http://page[0-9]+\.auctions\.yahoo\.co\.jp/jp/auction/")
                    itemid = Rep.Replace(href, "")
                    itemid = itemid.Replace("http://page.auctions.yahoo.co.jp/jp/auction/", "")

                    'リスト生成
                    Dim newItem As New ListViewItem(total_itemnum)
                    newItem.SubItems.Add(itemid)
                    newItem.SubItems.Add(text)
                    newItem.SubItems.Add(href)
                    newItem.SubItems.Add(finitem_pagenum)

                    'ListView1に新しい行を追加
                    ListView1.Items.Add(newItem)

                End If

            End If

        Next

        ToolStripStatusLabel2.Text = finitem_pagenum & "ページ目読み込み完了。" & total_itemnum & "件の終了商品（落札者あり）があります。"

        ' Paging uses the same 50-link threshold and shares finitem_pagenum with the no-winner
        ' reader.
        If itemnum >= 50 Then
            finitem_pagenum += 1
            ToolStripStatusLabel2.Text = finitem_pagenum & "ページ目読み込み中..."
            WebBrowser1.Stop()
            WebBrowser1.Navigate("http://closeduser.auctions.yahoo.co.jp/jp/show/mystatus?alocale=0jp&select=closed&hasWinner=1&apg=" & finitem_pagenum)
        Else
            mode = ""
            loading.Close()
        End If

    End Sub

    '出品中商品読み込み（内部処理）
    Private Sub sellingitemread()

        Dim i As Integer
        Dim href As String
        Dim text As String
        Dim itemid As String
        Dim itemnum As Integer = 0

        For i = 0 To WebBrowser1.Document.GetElementsByTagName("a").Count - 1

            text = WebBrowser1.Document.GetElementsByTagName("a").Item(i).InnerText
            href = WebBrowser1.Document.GetElementsByTagName("a").Item(i).GetAttribute("href")

            If Not text Is Nothing Then

                If href.Contains("auctions.yahoo.co.jp/jp/auction") Then
                    itemnum += 1
                    total_itemnum += 1
                    Dim Rep As New System.Text.RegularExpressions.Regex("http://page[0-9]+\.auctions\.yahoo\.co\.jp/jp/auction/")
                    itemid = Rep.Replace(href, "")
                    itemid = itemid.Replace("http://page.auctions.yahoo.co.jp/jp/auction/", "")

                    'リスト生成
                    Dim newItem As New ListViewItem(total_itemnum)
                    newItem.SubItems.Add(itemid)
                    newItem.SubItems.Add(text)
                    newItem.SubItems.Add(href)
                    ' The page column uses sellingitem_pagenum, which has its own counter separate
                    ' from the closed-item readers.
                    newItem.SubItems.Add(sellingitem_pagenum)
                    'ListView1に新しい行を追加
                    ListView1.Items.Add(newItem)

                End If

            End If

        Next

        ToolStripStatusLabel2.Text = sellingitem_pagenum & "ページ目読み込み完了。" & total_itemnum & "件の出品中商品があります。"

        ' The same 50-link rule applies, with the next page requested from the selling list query.
        If itemnum >= 50 Then
            sellingitem_pagenum += 1
            ToolStripStatusLabel2.Text = sellingitem_pagenum & "ページ目読み込み中..."
            WebBrowser1.Stop()
            WebBrowser1.Navigate("http://openuser.auctions.yahoo.co.jp/jp/show/mystatus?alocale=0jp&select=selling&apg=" & sellingitem_pagenum)
        Else
            mode = ""
            loading.Close()
        End If

    End Sub

    '終了落札商品読み込み
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Call disp_loading()

        ' mode must be set before Navigate so that the completion dispatches to finitemread.
        mode = "finitem_read"

        ToolStripStatusLabel1.Text = "[終了商品（落札者なし）]"

        listview_init()

        ' The page counter restarts at 1 and row numbering restarts at 0 for each fresh load.
        finitem_pagenum = 1
        total_itemnum = 0

        ToolStripStatusLabel2.Text = finitem_pagenum & "ページ目読み込み中..."

        WebBrowser1.Navigate("http://closeduser.auctions.yahoo.co.jp/jp/show/mystatus?alocale=0jp&select=closed&hasWinner=0&apg=" & finitem_pagenum)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' mode is left unchanged, so what runs on completion depends on its current value; after a
        ' finished read it is empty and nothing is listed.
        WebBrowser1.Navigate("http://closeduser.auctions.yahoo.co.jp/jp/show/mystatus?select=closed&hasWinner=0")

    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        If ListView1.SelectedItems.Count > 0 Then
            mode = "itemdetail"
            ' SubItems(3) is the URL column. Only the first selected row is opened.
            WebBrowser1.Navigate(ListView1.Items(ListView1.SelectedIndices(0)).SubItems(3).Text)
        End If

    End Sub

    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Sizes follow the form, e.g. a height of 600 gives the split container 460 and puts the
        ' three group boxes at top 490.
        SplitContainer1.Width = Me.Width - 7
        SplitContainer1.Height = Me.Height - 140

        GroupBox1.Top = Me.Height - 110
        GroupBox2.Top = Me.Height - 110
        GroupBox3.Top = Me.Height - 110

    End Sub

    '一覧リストの初期化
    Sub listview_init()

        ' Clear removes columns as well as items, so the headers are added again below without
        ' duplicating.
        ListView1.Clear()

        '詳細表示にする
        ListView1.View = View.Details

        'ヘッダを設定
        ListView1.Columns.Add("No.", 35, HorizontalAlignment.Left)
        ListView1.Columns.Add("商品ID", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("商品名", 350, HorizontalAlignment.Left)
        ListView1.Columns.Add("URL", 300, HorizontalAlignment.Left)
        ListView1.Columns.Add("ページ", 50, HorizontalAlignment.Left)

    End Sub

    '終了
    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        End
    End Sub

    '終了出品商品削除
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' The status label text acts as the record of which list is loaded; deletion is allowed
        ' only for the no-winner closed list.
        If ToolStripStatusLabel1.Text <> "[終了商品（落札者なし）]" Then
            MsgBox("削除できません。" & vbCrLf & "終了商品（落札者なし）を読み込んでください。", MsgBoxStyle.Information, "メッセージ")
            Exit Sub
        End If

        If ListView1.SelectedItems.Count > 0 Then

            ' mode is set before the dialog, so even after Cancel the next completion runs no
            ' reader.
            mode = "del"

            If MsgBox("商品ID：" & ListView1.Items(ListView1.SelectedIndices(0)).SubItems(1).Text & vbCrLf & _
                      "商品名：" & ListView1.Items(ListView1.SelectedIndices(0)).SubItems(2).Text & vbCrLf & vbCrLf & _
                      "上記商品を本当に削除してもいいですか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "メッセージ") = MsgBoxResult.Ok Then

                ' The item ID from column 1 of the first selected row is passed as aidlist with
                ' hasWinner=0.
                WebBrowser1.Navigate("http://closeduser.auctions.yahoo.co.jp/jp/uconfig/removeclosed" & _
                                     "?action=delete" & _
                                     "&hasWinner=0" & _
                                     "&aidlist=" & ListView1.Items(ListView1.SelectedIndices(0)).SubItems(1).Text)

            End If

        Else

            MsgBox("削除する商品を選択してください。", MsgBoxStyle.Information, "メッセージ")

        End If

    End Sub

    '出品中読み込み
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Call disp_loading()

        mode = "sellingitem_read"

        ToolStripStatusLabel1.Text = "[出品中商品]"

        listview_init()

        sellingitem_pagenum = 1
        total_itemnum = 0

        ToolStripStatusLabel2.Text = sellingitem_pagenum & "ページ目読み込み中..."

        ' Stopping first prevents a completion from an earlier page from reaching the selling
        ' reader.
        WebBrowser1.Stop()

        WebBrowser1.Navigate("http://openuser.auctions.yahoo.co.jp/jp/show/mystatus?alocale=0jp&select=selling&apg=" & sellingitem_pagenum)

    End Sub

    '検索
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim i As Integer
        Dim icount As Integer = 0

        If TextBox1.Text = "" Then
            MsgBox("検索キーワードを入力してください。", MsgBoxStyle.Information, "メッセージ")
            Exit Sub
        End If

        ' Resetting search_index makes Button6 start again from the first row.
        search_index = 0

        ' Earlier highlights are cleared first, so only rows matching the current keyword stay
        ' blue.
        For i = 0 To ListView1.Items.Count - 1

            ListView1.Items(i).UseItemStyleForSubItems = True
            ListView1.Items(i).ForeColor = Color.Black
            ListView1.Items(i).BackColor = Color.White

        Next

        For i = 0 To ListView1.Items.Count - 1

            ' The match is a case-sensitive substring test on the item name column. A blue back
            ' color marks each match, and Button6 looks for that color.
            If ListView1.Items(i).SubItems(2).Text.Contains(TextBox1.Text) Then

                ListView1.Items(i).UseItemStyleForSubItems = True
                ListView1.Items(i).ForeColor = Color.White
                ListView1.Items(i).BackColor = Color.Blue
                ListView1.EnsureVisible(i)
                ' Focus moves to the list so the highlighted rows are shown with the list active.
                ListView1.Select()

                icount += 1

            End If

        Next

        If icount = 0 Then
            MsgBox("見つかりませんでした。", MsgBoxStyle.Information, "メッセージ")
        Else
            MsgBox(icount & "件見つかりました。", MsgBoxStyle.Information, "メッセージ")
        End If

    End Sub

    '検索（次候補）
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        Dim i As Integer

        ' The search steps through blue rows from search_index onward. For example, a match at
        ' index 4 shows No.5 and sets search_index to 5 for the next press.
        For i = search_index To ListView1.Items.Count - 1

            If ListView1.Items(i).BackColor = Color.Blue Then

                ListView1.Items(i).Selected = True
                ListView1.EnsureVisible(i)

                MsgBox("No." & i + 1 & vbCrLf & vbCrLf & "Enterで次の候補に移ります。", MsgBoxStyle.Information, "メッセージ")

                search_index = i + 1

                Exit Sub

            End If

        Next

        ' Reaching here means no further blue row was found, and the search wraps to the top
        ' below.
        If search_index >= ListView1.Items.Count - 1 Then
            search_index = 0
        End If

        MsgBox("最後まで検索しました。", MsgBoxStyle.Information, "メッセージ")

        search_index = 0

    End Sub

    'EnterキーOnの定義
    Private Sub TextBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Enter

        ' Enter in the keyword box triggers the search only while the box has focus; LostFocus
        ' removes the accept button again.
        Me.AcceptButton = Button1


    End Sub

    'EnterキーOffの定義
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus

        Me.AcceptButton = Nothing

    End Sub

    '終了ありの読み込み
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        Call disp_loading()

        mode = "finitem2_read"

        ToolStripStatusLabel1.Text = "[終了商品（落札者あり）]"

        listview_init()

        finitem_pagenum = 1
        total_itemnum = 0

        ToolStripStatusLabel2.Text = finitem_pagenum & "ページ目読み込み中..."

        ' This is the same query as the no-winner load, with hasWinner=1 so that completions run
        ' finitemread2.
        WebBrowser1.Navigate("http://closeduser.auctions.yahoo.co.jp/jp/show/mystatus?alocale=0jp&select=closed&hasWinner=1" & _
                             "&apg=" & finitem_pagenum)

    End Sub

    Private Sub 出品中商品ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 出品中商品ToolStripMenuItem.Click

        ' The menu items reuse the buttons' handlers through PerformClick, so both paths share the
        ' same reset and navigation.
        Button5.PerformClick()

    End Sub

    Private Sub 終了商品落札者なしToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了商品落札者なしToolStripMenuItem.Click

        Button2.PerformClick()

    End Sub

    Private Sub 終了商品落札者ありToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了商品落札者ありToolStripMenuItem.Click

        Button7.PerformClick()

    End Sub

    Private Sub バージョンVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョンVToolStripMenuItem.Click
        ' The about box is shown modally.
        AboutBox1.ShowDialog()
    End Sub


End Class
