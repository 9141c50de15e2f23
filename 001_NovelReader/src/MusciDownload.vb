''' <summary>
''' Loads every saved track from the TMUSIC table on a background worker, fills DVList, and then
''' downloads missing files one row at a time. Each grid row holds nine cells in this order: 0
''' numbered title, 1 size (replaced by the percentage during a download), 2 M_ID, 3 M_Lrc, 4 M_Url,
''' 5 M_Local, 6 M_Remote, 7 M_Format, 8 M_Name. Once the grid is loaded, Timer2 calls stratDownFile
''' every two seconds, and DownloadCompleted calls it again as soon as a file finishes. The methods
''' share mRow, which points one past the row being downloaded, so the progress and completion
''' handlers work on row mRow - 1. iniBackGroundSearch must run, which Load does, before
''' startRunBGSearch can fill the grid.
''' </summary>
Public Class MusciDownload

    ''' <summary>
    ''' Gate for stratDownFile: a new download starts only while this is True, and it is set True
    ''' again when a download completes or the end of the list is reached.
    ''' </summary>
    Private _IsPaused As Boolean = True
    Dim [error] As ErrorProvider
    Dim mImage As String = ""
    '设置成公共 getDVcontent可以调用
    Public mRow As Integer = 0
    Dim m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    Dim mSearchUrl As String = ""
    Dim mSearchLink As String = ""
    Dim mIPage As Integer = 1
    Dim mIRows As Integer = 1
    Dim mIntTab As Integer = 0
    '是否取消下载
    Dim mCancel As Boolean = False
    ''' <summary>
    ''' Player that double-clicked rows are passed to; if it is unset, the double-click throws and
    ''' the error is shown.
    ''' </summary>
    Private _MP As MusicPlay

#Region "Property"
    Public Property MP() As MusicPlay
        Get
            Return _MP
        End Get
        Set(ByVal Value As MusicPlay)
            _MP = Value
        End Set
    End Property


#End Region

#Region "多线程 "
    ''' <summary>
    ''' Wires the worker's handlers; it must run only once, because each call adds the handlers
    ''' again and a second call would fill the grid twice.
    ''' </summary>
    Private Sub iniBackGroundSearch()
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub
    ''' <summary>
    ''' Runs on the worker thread and only queries the table; the grid is filled later in
    ''' RunWorkerCompleted on the UI thread.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try

            Dim bw As System.ComponentModel.BackgroundWorker = TryCast(sender, System.ComponentModel.BackgroundWorker)
            e.Result = getBookList()
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub
    ''' <summary>
    ''' Returns Nothing when the query throws, and RunWorkerCompleted then leaves the grid
    ''' unchanged.
    ''' </summary>
    Private Function getBookList() As DataSet
        Dim rDs As DataSet = Nothing
        Try
            Dim strCmd As String

            strCmd = "SELECT M_ID, M_Name, M_Singer, M_Format, M_Lrc, M_Url, M_Album, M_Size," & _
                "M_Category, M_Local, M_Remote, M_Status, M_Flag FROM TMUSIC"
            rDs = DBBase.AppDB.getDataSet(sysParams, strCmd)

        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
        Return rDs
    End Function
    ''' <summary>
    ''' Toggles the worker: while a load is running, a call only requests cancellation and does not
    ''' start a second run.
    ''' </summary>
    Public Sub startRunBGSearch()
        Try

            If m_AsyncWorkerSearch.IsBusy Then
                m_AsyncWorkerSearch.CancelAsync()
            Else
                m_AsyncWorkerSearch.RunWorkerAsync()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub
    ''' <summary>
    ''' With the default 268-pixel width, column 0 gets 134 pixels and column 1 gets 64 (268 / 4.2 =
    ''' 63.8, rounded).
    ''' </summary>
    Private Sub setDVWidth()
        With DVList
            .Columns(2).DefaultCellStyle.ForeColor = Color.Green
            .Columns(0).Width = CInt(.Width / 2)
            .Columns(1).Width = CInt(.Width / 4.2)

        End With
    End Sub
    ''' <summary>
    ''' Fills the grid on the UI thread. The grid is cleared only when the query returned rows, so
    ''' an empty table leaves the old rows in place. An error shows a message and returns before
    ''' Timer2 is enabled.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try


            If (e.Error IsNot Nothing) Then

                MessageBox.Show(e.Error.Message)
                Exit Sub
            ElseIf e.Cancelled Then
            Else
                Dim ds As DataSet = CType(e.Result, DataSet)
                Dim iNum As Integer = 1
                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        DVList.Rows.Clear()
                        For Each drr As DataRow In ds.Tables(0).Rows
                            ' Row 1 for name "Song" and singer "Anna" shows "1.Song - Anna"; the
                            ' other eight values fill cells 1 to 8 in the order the overview
                            ' lists.
                            DVList.Rows.Add(iNum.ToString + "." + drr("M_Name").ToString.Trim + " - " + drr("M_Singer").ToString, drr("M_Size").ToString, drr("M_ID").ToString, _
                            drr("M_Lrc").ToString, drr("M_Url").ToString, _
                            drr("M_Local").ToString, drr("M_Remote").ToString(), drr("M_Format").ToString(), drr("M_Name").ToString.Trim)


                            iNum += 1
                        Next
                    End If
                End If

            End If

            PictureBox2.Visible = False


        Catch ex As Exception

        End Try
        ' Starts the two-second download loop, also after a cancelled or empty load.
        Timer2.Enabled = True
    End Sub

    Private Sub BookSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniBackGroundSearch()
        setDVWidth()
    End Sub
    Private Sub DVList_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try


        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Loads the list and hides the button; RunWorkerCompleted hides it as well.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        startRunBGSearch()
        PictureBox2.Visible = False

    End Sub

    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        startRunBGSearch()
    End Sub

    ''' <summary>
    ''' Deletes the selected track by its M_ID in cell 2, doubling any single quotes so they fit
    ''' inside the SQL literal. It then selects the row above; when the first row was deleted,
    ''' nothing is selected.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            Dim strSql As String = ""
            Dim iRow As Integer
            iRow = DVList.CurrentCell.RowIndex
            strSql = "delete from TMUSIC where M_ID='" & DVList.Rows(DVList.CurrentCell.RowIndex).Cells(2).Value.ToString.Replace("'", "''") & "'"
            DBBase.AppDB.ExecuteSql(sysParams, strSql)
            DVList.Rows.RemoveAt(iRow)
            If iRow < mRow - 1 Then
                mRow = mRow - 1
            End If
            If iRow > 0 Then
                DVList.CurrentCell = DVList.Rows(iRow - 1).Cells(1)
            ElseIf iRow = 0 Then

            Else
                DVList.CurrentCell = DVList.Rows(0).Cells(1)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "DeleteToolStripMenuItem_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Starts at most one download. It returns early when not paused, when cancelled, while the
    ''' downloader runs, or when mRow is past the last row, in which case mRow goes back to 0.
    ''' </summary>
    Public Sub stratDownFile()
        If _IsPaused = False Then Exit Sub
        If mCancel = True Then Exit Sub
        If downloader.IsRunning Then
            Exit Sub
        End If
        If mRow > DVList.RowCount - 1 Then
            _IsPaused = True
            mRow = 0
            Exit Sub
        End If

        If mRow < 0 Then
            mRow = 0
        End If
        Dim mstrFile As String
        Dim url As String = ""
        ' Skips rows that already have a local path in cell 5; if every remaining row has one, it
        ' returns without resetting mRow.
        Do While DVList.Rows(mRow).Cells(5).Value.ToString <> ""
            If mRow < DVList.RowCount - 1 Then
                mRow = mRow + 1
            Else
                Exit Sub

            End If
        Loop
        url = DVList.Rows(mRow).Cells(6).Value.ToString
        DVList.Rows(mRow).Cells(1).Style.ForeColor = Color.Red
        Dim strPath As String = AppDomain.CurrentDomain.BaseDirectory & "Download\Music\"
        If Not IO.Directory.Exists(strPath) Then
            IO.Directory.CreateDirectory(strPath)
        End If
        mstrFile = Strings.Right(url, url.Length - url.LastIndexOf(".") - 1)

        If mstrFile.IndexOf("&") > -1 Or mstrFile.IndexOf("?") > -1 Or mstrFile.Length > 3 Or mstrFile.Trim = "" Then
            mstrFile = strPath & ToFileNamePart(DVList.Rows(mRow).Cells(8).Value.ToString.Trim) & "." & ToFileNamePart(DVList.Rows(mRow).Cells(7).Value.ToString)
        Else
            mstrFile = strPath & ToFileNamePart(DVList.Rows(mRow).Cells(8).Value.ToString.Trim) & "." & ToFileNamePart(mstrFile)
        End If

        If url.ToLower.IndexOf("http://") > -1 Then
            DVList.Rows(mRow).Cells(5).Value = mstrFile

            downloader.FileURL = url
            downloader.DownloadPath = mstrFile

            ' Advanced before TryDownload, so the row in progress is mRow - 1 in the event
            ' handlers.
            mRow = mRow + 1

            downloader.TryDownload()
        Else
            mRow = mRow + 1
        End If

    End Sub
    ''' <summary>
    ''' Replaces each invalid file-name character with an underscore, so "A/B" becomes "A_B".
    ''' </summary>
    Private Function ToFileNamePart(ByVal value As String) As String
        For Each c As Char In IO.Path.GetInvalidFileNameChars()
            value = value.Replace(c, "_"c)
        Next
        Return value
    End Function
    Private Delegate Sub UpdateStatusInvoker(ByVal successfull As Boolean, ByVal aborted As Boolean)
    ''' <summary>
    ''' Runs on the UI thread through Invoke. Rounds the percentage: 512000 of 2048000 bytes gives
    ''' 25, so cell 1 shows "25%".
    ''' </summary>
    Private Sub UpdateProgress(ByVal bytesRead As Long, ByVal totalBytes As Long, ByVal message As String)
        If bytesRead > 0 And totalBytes > 0 Then

            Dim currKB As Int32 = CInt(Convert.ToInt32(bytesRead) / 1024)
            Dim totalKB As Int32 = CInt(Convert.ToInt32(totalBytes) / 1024)
            Dim progress As Integer = Convert.ToInt32((bytesRead * 100) / totalBytes)
            If progress > 100 Then progress = progress - 100
            DVList.Rows(mRow - 1).Cells(1).Value = progress.ToString + "%"

            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Handles the row at mRow - 1. If the file exists, the row gets the normal text color and its
    ''' path is saved to M_Local. Otherwise the row turns gray, the failed link (cell 6) followed by "▓" is
    ''' removed from cell 4, cell 5 is cleared and cell 6 is set to the next link. It then chains to
    ''' the next download.
    ''' </summary>
    Private Sub downloader_DownloadCompleted(ByVal sender As Object, ByVal e As Downloader.Core.DownloadCompleteEventArgs) Handles downloader.DownloadCompleted
        Try

            _IsPaused = True
            If System.IO.File.Exists(DVList.Rows(mRow - 1).Cells(5).Value.ToString) Then
                DVList.Rows(mRow - 1).DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(76, 97, 143)
                update_Table("TMUSIC", "M_ID", DVList.Rows(mRow - 1).Cells(2).Value.ToString, "M_Local", DVList.Rows(mRow - 1).Cells(5).Value.ToString)
            Else
                DVList.Rows(mRow - 1).DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
                Dim str As String = DVList.Rows(mRow - 1).Cells(4).Value.ToString
                str = str.Replace(DVList.Rows(mRow - 1).Cells(6).Value.ToString + "▓", "")
                DVList.Rows(mRow - 1).Cells(4).Value = str
                Try
                    str = str.Split("▓"c)(0)
                    DVList.Rows(mRow - 1).Cells(5).Value = ""
                    DVList.Rows(mRow - 1).Cells(6).Value = str
                Catch ex As Exception

                End Try

            End If
            stratDownFile()
        Catch ex As Exception
            ShowStandardError(ex, "downloader_DownloadCompleted")
        End Try
    End Sub
    Private Delegate Sub BooleanMethodInvoker(ByVal value As Boolean)
    Private Sub downloader_DownloadError(ByVal sender As Object, ByVal e As Downloader.Core.DownloadErrorEventArgs) Handles downloader.DownloadError

    End Sub
    Private Delegate Sub ParamMethodInvoker(ByVal fileSize As Long, ByVal progressValue As Long, ByVal message As String)
    Private Sub downloader_DownloadProgressChanged(ByVal sender As Object, ByVal e As Downloader.Core.DownloadProgressEventArgs) Handles downloader.DownloadProgressChanged
        Try
            ' Invoke is needed since this event handler runs in a thread other than the main UI thread
            Me.Invoke(New ParamMethodInvoker(AddressOf UpdateProgress), e.BytesRead, e.TotalBytes, e.Message)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Extra ticks are harmless, because stratDownFile returns while a download is running or not
    ''' paused.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If mCancel = True Then
            Timer2.Enabled = False
            Exit Sub
        End If

        stratDownFile()
    End Sub

    Private Sub DVList_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DVList.CellMouseClick

    End Sub

    ''' <summary>
    ''' Passes the grid row index, so the player's list must follow the same row order.
    ''' </summary>
    Private Sub DVList_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DVList.CellMouseDoubleClick
        Try


            _MP.startPlay(DVList.CurrentCell.RowIndex)
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same folder stratDownFile saves into.
    ''' </summary>
    Private Sub PathToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PathToolStripMenuItem.Click
        Try
            System.Diagnostics.Process.Start("explorer.exe", AppDomain.CurrentDomain.BaseDirectory + ("Download\Music\"))
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Copies cell 4 (M_Url); the menu item is hidden by the designer.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            Clipboard.SetText(DVList.Rows(DVList.CurrentCell.RowIndex).Cells(4).Value.ToString)
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes every TMUSIC row without asking and empties the grid.
    ''' </summary>
    Private Sub DeleteAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAllToolStripMenuItem.Click
        Try
            Dim strSql As String = ""
            strSql = "delete from TMUSIC "
            DBBase.AppDB.ExecuteSql(sysParams, strSql)
            DVList.Rows.Clear()

        Catch ex As Exception
            ShowStandardError(ex, "DeleteToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Searches again for the selected row's trimmed name in cell 8, reusing the open "music"
    ''' search form if there is one, and otherwise creating and docking a new one. The search itself
    ''' runs by calling the form's button handler.
    ''' </summary>
    Private Sub ResearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResearchToolStripMenuItem.Click
        '搜索显示
        Try

            Dim frm As Form = Nothing
            If Not G_Main.boo_ShowFormTure("music", frm) Then
                Dim frmmusic As New frmMusicList
                frmmusic.TabText = "音乐搜索"
                frmmusic.Text = frmmusic.TabText
                frmmusic.Tag = "music"
                frmmusic.Show(G_Main.DockPanel)
                frmmusic.ToolStripComboBox1.Text = DVList.Rows(DVList.CurrentCell.RowIndex).Cells(8).Value.ToString
                frmmusic.ToolStripComboBox1.Items.Add(DVList.Rows(DVList.CurrentCell.RowIndex).Cells(8).Value.ToString)
                frmmusic.ToolStripButton1_Click(Nothing, Nothing)
            Else
                Dim tfrm As frmMusicList
                tfrm = CType(frm, frmMusicList)
                tfrm.ToolStripComboBox1.Text = DVList.Rows(DVList.CurrentCell.RowIndex).Cells(8).Value.ToString
                tfrm.ToolStripComboBox1.Items.Add(DVList.Rows(DVList.CurrentCell.RowIndex).Cells(8).Value.ToString)
                tfrm.ToolStripButton1_Click(Nothing, Nothing)
            End If


        Catch ex As Exception
            ShowStandardError(ex, "    Private Sub ResearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResearchToolStripMenuItem.Click")
        End Try
    End Sub
End Class
