''' <summary>
''' The 音乐推荐 panel of MusicList. Placeholder of the music issue: it keeps the search tab it
''' belongs to and lists nothing yet.
''' </summary>
Public Class BaiduMusic
    Inherits UserControl

    Public Property MusicList As frmMusicList
End Class
