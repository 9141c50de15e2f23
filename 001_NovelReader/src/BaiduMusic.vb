''' <summary>
''' 音乐推荐, the panel at the left of MusicList: when it starts it fetches Baidu's music top list and lists
''' every name that VIPSearch's getBaiduMusic reads from it (songs and singers); a click on a name searches it
''' in the frmMusicList it belongs to, as a click on a title, singer or album of the results does.
''' </summary>
Public Class BaiduMusic
    Inherits UserControl

    Friend WithEvents DVList As New DataGridView
    Private WithEvents m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    Private mSearchUrl As String = "http://list.mp3.baidu.com/top/top500.html"

    ''' <summary>The search tab this panel belongs to; frmMusicList sets it when it loads.</summary>
    Public Property MusicList As frmMusicList

    Public Sub New()
        With DVList
            .Dock = DockStyle.Fill
            .AllowUserToAddRows = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.None
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .Columns.Add(New DataGridViewLinkColumn)
        End With
        Me.Controls.Add(DVList)
    End Sub

    Private Sub BaiduMusic_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_AsyncWorkerSearch.RunWorkerAsync()
    End Sub

    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles m_AsyncWorkerSearch.DoWork
        e.Result = modWeb.GetSourceHtml(mSearchUrl)
    End Sub

    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_AsyncWorkerSearch.RunWorkerCompleted
        Try
            For Each mItem As String In New VIPSearch.BookGet().getBaiduMusic(e.Result.ToString).Split("▓"c)
                If mItem.Trim <> "" Then DVList.Rows.Add(mItem.Trim)
            Next
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_RunWorkerCompleted BaiduMusic")
        End Try
    End Sub

    Private Sub DVList_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            Dim mString As String = DVList.Rows(e.RowIndex).Cells(0).Value.ToString
            MusicList.ToolStripComboBox1.Text = mString
            MusicList.ToolStripComboBox1.Items.Add(mString)
            MusicList.ToolStripButton1_Click(Nothing, Nothing)
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick BaiduMusic")
        End Try
    End Sub
End Class
