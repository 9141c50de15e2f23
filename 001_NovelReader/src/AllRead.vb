''' <summary>
''' 体验阅读's two-page view inside frmAllRead: RichTextBox0 holds the whole text, RichTextBox1 and 2
''' the two pages on Panel1 and 2, Label3 the page number. Placeholder of the search-and-reading issue.
''' </summary>
Public Class AllRead
    Inherits UserControl

    Public mfrmAllRead As frmAllRead
    Friend WithEvents RichTextBox0 As New RichTextBox
    Friend WithEvents RichTextBox1 As New RichTextBox
    Friend WithEvents RichTextBox2 As New RichTextBox
    Friend WithEvents Panel1 As New Panel
    Friend WithEvents Panel2 As New Panel
    Friend WithEvents Label3 As New Label
End Class
