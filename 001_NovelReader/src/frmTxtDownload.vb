''' <summary>
''' The download manager (小说下载), docked at the right of the main window around Download1.
''' Placeholder of the download-manager issue, holding only what its callers use now.
''' </summary>
Public Class frmTxtDownload
    Inherits WeifenLuo.WinFormsUI.DockContent

    Friend WithEvents Download1 As New Download

    Public Sub New()
        Me.Text = "小说下载"
        Download1.Dock = DockStyle.Fill
        Me.Controls.Add(Download1)
    End Sub
End Class
