''' <summary>
''' 小说下载, docked at the right of the main window (frmMain.PropertiesWindow, opened by the 小说下载 button):
''' the file search results BookGetDown1 (小说下载搜索, filled by 搜索电子书 of a search tab; a double-click queues
''' a file) above the download list Download1, which downloads the queued files one at a time.
''' </summary>
Public Class frmTxtDownload
    Inherits WeifenLuo.WinFormsUI.DockContent

    Friend WithEvents BookGetDown1 As New BookGetDown
    Friend WithEvents Splitter1 As New Splitter
    Friend WithEvents Download1 As New Download

    Public Sub New()
        Me.Text = "小说下载"
        BookGetDown1.Dock = DockStyle.Top
        BookGetDown1.Height = 220
        Splitter1.Dock = DockStyle.Top
        Download1.Dock = DockStyle.Fill
        Me.Controls.Add(Download1)
        Me.Controls.Add(Splitter1)
        Me.Controls.Add(BookGetDown1)
    End Sub
End Class
