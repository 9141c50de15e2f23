''' <summary>
''' The player of 我的音乐, above its download list MusciDownload1: it loads the list when it starts, and
''' startPlay hands a downloaded track to the player and shows the track's name and lyric.
''' </summary>
Public Class MusicPlay
    Inherits UserControl

    Friend WithEvents MusciDownload1 As New MusciDownload
    Friend LabelPlay As New Label With {.Dock = DockStyle.Top, .Height = 22, .TextAlign = ContentAlignment.MiddleLeft}
    Friend TextBoxLrc As New TextBox With {.Dock = DockStyle.Top, .Height = 120, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
    Friend Player As New MusicPlayer

    Public Sub New()
        MusciDownload1.Dock = DockStyle.Fill
        MusciDownload1.MP = Me
        Me.Controls.Add(MusciDownload1)
        Me.Controls.Add(TextBoxLrc)
        Me.Controls.Add(LabelPlay)
    End Sub

    ''' <summary>Loads TMUSIC into the list; its download loop starts once that load is done.</summary>
    Private Sub MusicPlay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MusciDownload1.startRunBGSearch()
    End Sub

    ''' <summary>
    ''' Plays the downloaded file (cell 5) of the given row of MusciDownload1.DVList; a track whose file is
    ''' not there yet is only named as not downloaded.
    ''' </summary>
    Public Sub startPlay(ByVal rowIndex As Integer)
        With MusciDownload1.DVList.Rows(rowIndex)
            If Not IO.File.Exists(.Cells(5).Value.ToString) Then
                LabelPlay.Text = "尚未下载：" & .Cells(8).Value.ToString
                Exit Sub
            End If
            Player.Play(.Cells(5).Value.ToString)
            LabelPlay.Text = "正在播放：" & .Cells(8).Value.ToString
            TextBoxLrc.Text = .Cells(3).Value.ToString
        End With
    End Sub
End Class
