''' <summary>
''' The player of 我的音乐 above its download list MusciDownload1.
''' Placeholder of the music issue: startPlay does not play yet.
''' </summary>
Public Class MusicPlay
    Inherits UserControl

    Friend WithEvents MusciDownload1 As New MusciDownload

    Public Sub New()
        MusciDownload1.Dock = DockStyle.Fill
        MusciDownload1.MP = Me
        Me.Controls.Add(MusciDownload1)
    End Sub

    ''' <summary>Plays the downloaded file of the given row of MusciDownload1.DVList.</summary>
    Public Sub startPlay(ByVal rowIndex As Integer)
    End Sub
End Class
