''' <summary>
''' Stand-in for the sound device that plays a track of 我的音乐: the program names no audio library and this
''' machine has no sound output. It takes the file that MusicPlay hands it and keeps it as the one playing;
''' no sound comes out.
''' </summary>
Public Class MusicPlayer
    ''' <summary>The file playing; "" before the first.</summary>
    Public Property FileName As String = ""

    Public Sub Play(ByVal file As String)
        FileName = file
    End Sub
End Class
