''' <summary>
''' Shared state for the forms: the last page's HTML, which list is being read, item count, page
''' numbers and search start, plus disp_loading, which shows and repaints the loading form.
''' </summary>
Module Module1

    'アプリケーション名（タイトルバーに表示）
    Public app_name As String = "getitem"

    '読み込んだページのHTML
    Public pagehtml As String

    '読み込み中の一覧（"" は読み込みなし）
    Public mode As String = ""

    '読み込んだ商品の件数（全ページ通算）
    Public total_itemnum As Integer

    '終了商品の読み込み中のページ番号
    Public finitem_pagenum As Integer

    '出品中商品の読み込み中のページ番号
    Public sellingitem_pagenum As Integer

    '次候補検索の開始位置
    Public search_index As Integer

    '読み込み中画面の表示
    Sub disp_loading()

        loading.Show()
        loading.Refresh()

    End Sub

End Module
