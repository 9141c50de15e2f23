''' <summary>
''' 全屏欣赏: the slideshow on the whole screen. A borderless window over the whole screen whose Flash player plays mImagePath,
''' the picture set's monoslideshow.swf with the monoslideshow.xml frmSwf wrote beside it. Esc closes it.
''' </summary>
Public Class frmSwfAll
    Inherits Form

    Public mImagePath As String = ""

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.Manual
        Me.Bounds = Screen.PrimaryScreen.Bounds
        Me.BackColor = Color.Black
        Me.KeyPreview = True
        Me.ShowInTaskbar = False
    End Sub

    Private Sub frmSwfAll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim swf As New AxShockwaveFlashObjects.AxShockwaveFlash
        swf.Dock = DockStyle.Fill
        Me.Controls.Add(swf)
        swf.Movie = mImagePath
    End Sub

    Private Sub frmSwfAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
