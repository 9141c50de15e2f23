''' <summary>
''' Page-fetch check: 获取 reads the address in TextBox1 the way the page parsers do (modWeb.GetHtml,
''' charset from the page) and shows the source.
''' </summary>
Public Class WebGetTest
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Me.Cursor = Cursors.WaitCursor
        RichTextBox1.Text = GetHtml(TextBox1.Text.Trim)
        Me.Cursor = Cursors.Default
    End Sub
End Class
