''' <summary>
''' 我的音乐, docked at the right of the main window: the player and the music download list.
''' </summary>
Public Class frmMusic
    Inherits WeifenLuo.WinFormsUI.DockContent

    Friend WithEvents MusicPlay1 As New MusicPlay

    Public Sub New()
        Me.Text = "我的音乐"
        MusicPlay1.Dock = DockStyle.Fill
        Me.Controls.Add(MusicPlay1)
        G_Music = Me
    End Sub
End Class
