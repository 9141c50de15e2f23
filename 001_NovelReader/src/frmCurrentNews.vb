''' <summary>
''' The news tab (时事新闻, Tag "NEWS"): headlines and picture slideshow. Placeholder of the news issue.
''' </summary>
Public Class frmCurrentNews
    Inherits WeifenLuo.WinFormsUI.DockContent

    Public Sub New()
        Me.Text = "时事新闻"
        Me.Tag = "NEWS"
    End Sub
End Class
