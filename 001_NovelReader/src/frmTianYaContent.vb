''' <summary>
''' A tab reading one TianYa thread: it hosts DataMain in its "tianya" mode on URL, which fetches the
''' thread page by page (each page's 下一页 link) and lists its posts, the thread starter's in red and
''' in the text view. The tab's caller sets URL, TabText and Tag before showing it.
''' </summary>
Public Class frmTianYaContent
    Inherits WeifenLuo.WinFormsUI.DockContent

    Public URL As String = ""
    Friend WithEvents DataMain1 As New DataMain

    Public Sub New()
        Me.DockableAreas = WeifenLuo.WinFormsUI.DockAreas.Document
        DataMain1.Dock = DockStyle.Fill
    End Sub

    ''' <summary>DataMain starts fetching in its own Load, so its URL and type are set before it is added.</summary>
    Private Sub frmTianYaContent_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DataMain1.TYPE = "tianya"
        DataMain1.URL = URL
        DataMain1.Title = Me.TabText
        Me.Controls.Add(DataMain1)
    End Sub
End Class
