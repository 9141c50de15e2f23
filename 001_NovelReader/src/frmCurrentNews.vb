''' <summary>
''' The news tab (时事新闻, Tag "NEWS"): the Baidu headline list at the left and the picture slideshow frmSwf of
''' the picture set mDaQiPageID beside it. The home tab holds a BaiduNews list of its own; each list fetches its
''' pages by itself. Both fetches start when the tab is first shown.
''' </summary>
Public Class frmCurrentNews
    Inherits WeifenLuo.WinFormsUI.DockContent

    ''' <summary>The picture set (ent.daqi.com huandeng page id) the slideshow downloads into swf\&lt;id&gt;\.</summary>
    Public mDaQiPageID As String = "1"
    Friend WithEvents BaiduNews1 As New BaiduNews
    Friend WithEvents Swf1 As New frmSwf

    Public Sub New()
        Me.Text = "时事新闻"
        Me.Tag = "NEWS"
        ' Wider than the list, so the slideshow window is never laid out with no width (Mono overflows its stack then).
        Me.ClientSize = New Size(1000, 600)
        ' The slideshow is a window of its own placed inside this tab; its Tag is the tab's, so its 关闭其他所有 keeps this tab.
        Swf1.TopLevel = False
        Swf1.FormBorderStyle = FormBorderStyle.None
        Swf1.Dock = DockStyle.Fill
        Swf1.Tag = Me.Tag
        BaiduNews1.Dock = DockStyle.Left
        BaiduNews1.Width = 320
        Me.Controls.Add(Swf1)
        Me.Controls.Add(BaiduNews1)
    End Sub

    Private Sub frmCurrentNews_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Swf1.mDaQiPageID = mDaQiPageID
        Swf1.Show()
        BaiduNews1.startRunBGSearch()
        Swf1.getBaiduNewss()
    End Sub
End Class
