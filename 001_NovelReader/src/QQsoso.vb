''' <summary>
''' The soso txt-search panel of the search tab: the search tab puts the keyword into TextBox1, sets
''' mSearchUrl (with "+txt" when RadioButton1 is checked) and calls startRunBGSearch; the page is
''' fetched on a worker and VIPSearch's getQQsosoList turns its rows into the DVList entries (file
''' name, size, date). PictureBox2 shows while searching.
''' </summary>
Public Class QQsoso
    Inherits UserControl

    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    Public mSearchUrl As String = ""
    Friend WithEvents TextBox1 As New TextBox
    Friend WithEvents PictureBox2 As New PictureBox
    Friend WithEvents RadioButton1 As New RadioButton
    Friend WithEvents RadioButton2 As New RadioButton
    Friend WithEvents DVList As New DataGridView

    Public Sub New()
        Dim top As New Panel With {.Dock = DockStyle.Top, .Height = 48}
        Dim lbl As New Label With {.Text = "搜搜TXT：", .AutoSize = True, .Location = New Point(2, 6)}
        TextBox1.SetBounds(64, 2, 180, 21)
        TextBox1.ReadOnly = True
        TextBox1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        RadioButton1.Text = "+txt"
        RadioButton1.Checked = True
        RadioButton1.SetBounds(64, 25, 60, 20)
        RadioButton2.Text = "全部"
        RadioButton2.SetBounds(130, 25, 60, 20)
        top.Controls.AddRange(New Control() {lbl, TextBox1, RadioButton1, RadioButton2})
        With DVList
            .Dock = DockStyle.Fill
            .AllowUserToAddRows = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = Color.White
            .ColumnCount = 3
            .Columns(0).HeaderText = "文件名"
            .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(1).HeaderText = "大小"
            .Columns(1).Width = 50
            .Columns(2).HeaderText = "日期"
            .Columns(2).Width = 70
        End With
        PictureBox2.SizeMode = PictureBoxSizeMode.CenterImage
        PictureBox2.Image = SystemIcons.Information.ToBitmap
        PictureBox2.Size = New Size(32, 32)
        PictureBox2.Anchor = AnchorStyles.None
        PictureBox2.Visible = False
        Me.Controls.Add(PictureBox2)
        Me.Controls.Add(DVList)
        Me.Controls.Add(top)
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub

    Private Sub QQsoso_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        PictureBox2.Location = New Point((Me.Width - PictureBox2.Width) \ 2, (Me.Height - PictureBox2.Height) \ 2)
        PictureBox2.BringToFront()
    End Sub

    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            e.Result = GetSourceHtml(mSearchUrl)
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork QQsoso")
        End Try
    End Sub

    ''' <summary>A call while a search runs starts nothing, as in the other search panels.</summary>
    Public Sub startRunBGSearch()
        Try
            If Not m_AsyncWorkerSearch.IsBusy Then m_AsyncWorkerSearch.RunWorkerAsync()
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    ''' <summary>Each record of getQQsosoList is "name◆size◆date◆link▓"; records without size and date are left out.</summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            PictureBox2.Visible = False
            If e.Error IsNot Nothing OrElse e.Result Is Nothing OrElse e.Result.ToString = "" Then Exit Sub
            For Each rec As String In New VIPSearch.BookGet().getQQsosoList(e.Result.ToString).Split("▓"c)
                Dim f() As String = rec.Split("◆"c)
                If f.Length >= 4 Then
                    DVList.Rows.Add(f(0).Trim, f(1).Trim, f(2).Trim)
                End If
            Next
            DVList.Columns(0).HeaderText = "文件名 ( " & DVList.RowCount.ToString & " )"
        Catch ex As Exception
            ShowStandardError(ex, "QQsoso")
        End Try
    End Sub
End Class
