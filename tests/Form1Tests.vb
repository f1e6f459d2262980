Public Class Form1Tests

    ' Creates and shows Form1 as the program's start does, and pumps its messages.
    Private Function StartForm() As Form1
        mode = ""
        Dim form As New Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    <Fact>
    Public Sub Start_ShowsAppNameAndListHeaders()
        Using form = StartForm()
            Assert.StartsWith(app_name, form.Text)
            Dim headers = form.ListView1.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text)
            Assert.Equal({"No.", "商品ID", "商品名", "URL", "ページ"}, headers)
        End Using
    End Sub

End Class
