Imports System.Text
Imports System.Data
Imports System.IO
Imports System.ComponentModel
Imports DBBase


Public Class Download
    ''' <summary>
    ''' _IsPaused is checked at the top of stratDownFile, which returns unless it is True; it starts
    ''' True and is set True again when the queue is exhausted and after each completed download.
    ''' </summary>
    Dim _IsPaused As Boolean = True, [error] As ErrorProvider, mImage As String = ""
    ''' <summary>
    ''' mRow is the grid index where the next scan for a pending row starts. Once a download begins
    ''' it points one past the active row, so progress and completion handlers address the active
    ''' row as mRow - 1.
    ''' </summary>
    Public mRow As Integer = 0
    Dim m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' mCancel, once True, makes stratDownFile return at once and makes the next Timer2 tick switch
    ''' that timer off, which halts the download chain.
    ''' </summary>
    Dim mSearchUrl As String = "", mSearchLink As String = "", mIPage As Integer = 1, mIRows As Integer = 1, mIntTab As Integer = 0, mCancel As Boolean = False
    Private _smallImageList As New ImageList
    Private _largeImageList As New ImageList
    ''' <summary>
    ''' Maps each existing file's path to an icon index in _smallImageList, so grid rows can show
    ''' the icon of the file type.
    ''' </summary>
    Private _iconListManager As IconListManager
    Private Delegate Sub UpdateStatusInvoker(ByVal successfull As Boolean, ByVal aborted As Boolean)
    ''' <summary>
    ''' Matches the signature of UpdateProgress so progress events can be marshalled onto the
    ''' control's thread with Invoke.
    ''' </summary>
    Private Delegate Sub ParamMethodInvoker(ByVal fileSize As Long, ByVal progressValue As Long, ByVal message As String)
    Private Delegate Sub BooleanMethodInvoker(ByVal value As Boolean)
    ''' <summary>
    ''' Must run exactly once, which Timer1_Tick ensures by disabling itself first. A second call
    ''' would attach the handlers again and fire them twice per load.
    ''' </summary>
    Private Sub iniBackGroundSearch()
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf Me.bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf Me.bwAsyncSearch_DoWork
    End Sub
    ''' <summary>
    ''' Runs on a worker thread and only fetches data. The DataSet travels back through e.Result,
    ''' and the grid is filled on the UI thread in RunWorkerCompleted. Exceptions are caught here,
    ''' so e.Error stays empty and a failure arrives as a Nothing result.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As BackgroundWorker = TryCast(sender, BackgroundWorker)
            e.Result = Me.getBookList()
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub
    ''' <summary>
    ''' Reads every download record. It returns Nothing if the query throws, which the completion
    ''' handler treats as nothing to show.
    ''' </summary>
    Private Function getBookList() As DataSet
        Dim ds As DataSet = Nothing
        Try
            Dim sql As String = "SELECT D_ID, D_NAME, D_TYPE, D_FORMAT, D_LINK, D_SIZE, D_FILE, D_USER, D_DATE,D_STATUS FROM TDOWNLOAD"
            ds = AppDB.getDataSet(sysParams, sql)
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Acts as a toggle. A click while a load is running only requests cancellation, and since
    ''' DoWork never checks CancellationPending, that load still completes and fills the grid.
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
    ''' Column 0 holds the file icon and column 2 the size or percentage text, which is drawn green.
    ''' </summary>
    Private Sub setDVWidth()
        With Me.DVList
            .Columns(2).DefaultCellStyle.ForeColor = Color.Green
            .Columns(0).Width = 25
            .Columns(2).Width = 46
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the grid on the UI thread. The cell order is icon, D_NAME, D_SIZE, D_ID, D_LINK,
    ''' D_FILE and D_STATUS, matching indexes 0 to 6 that every other method relies on.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
                Return
            ElseIf e.Cancelled Then
            Else
                Dim ds As DataSet = CType(e.Result, DataSet)
                If ds IsNot Nothing Then
                    ' With zero records, the grid is not cleared and keeps its earlier rows.
                    If ds.Tables(0).Rows.Count > 0 Then
                        Me.DVList.Rows.Clear()
                        For Each row As DataRow In ds.Tables(0).Rows
                            ' Rows whose file is already on disk get that file type's icon; all
                            ' others get ImageListFlag image 3.
                            If File.Exists(row("D_FILE").ToString) Then
                                DVList.Rows.Add(_smallImageList.Images(_iconListManager.AddFileIcon(row("D_FILE").ToString)), row("D_NAME").ToString, row("D_SIZE").ToString, row("D_ID").ToString, row("D_LINK").ToString, row("D_FILE").ToString, row("D_STATUS").ToString)
                            Else
                                DVList.Rows.Add(Me.ImageListFlag.Images(3), row("D_NAME").ToString, row("D_SIZE").ToString, row("D_ID").ToString, row("D_LINK").ToString, row("D_FILE").ToString, row("D_STATUS").ToString)
                            End If
                        Next
                    End If
                End If
            End If
            Me.PictureBox2.Visible = False
        Catch ex As Exception
        End Try
        ' The download poll only starts after the first load finishes, even on error, so
        ' stratDownFile never scans an unfilled grid.
        Me.Timer2.Enabled = True
    End Sub
    Private Sub BookSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Standard-Icon-Liste initialisieren
        _smallImageList.ColorDepth = ColorDepth.Depth32Bit
        ' Colour depth and image size are set before the lists go to IconListManager, so icons
        ' added later are made at 16 and 32 pixels.
        _largeImageList.ColorDepth = ColorDepth.Depth32Bit
        _smallImageList.ImageSize = _
            New Size(16, 16)
        _largeImageList.ImageSize = _
            New Size(32, 32)
        ' ImageList zu der Icon Manager Klasse hinzufügen
        _iconListManager = New IconListManager( _
            _smallImageList, _largeImageList)


        ' The list is loaded by Timer1 after 1000 ms rather than directly in Load.
        Me.Timer1.Enabled = True
        Me.setDVWidth()

    End Sub
    ''' <summary>
    ''' Cell 5 holds the local file path. The only action here is an early return when it equals
    ''' "0".
    ''' </summary>
    Private Sub DVList_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            If e.ColumnIndex = 1 Then
                Dim mLoad_Flag As String = DVList.Rows(e.RowIndex).Cells(5).Value.ToString
                If mLoad_Flag = "0" Then
                    Return
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub
    ''' <summary>
    ''' PictureBox2 is shown while the list loads; clicking it reloads and hides it.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Me.startRunBGSearch()
        Me.PictureBox2.Visible = False
    End Sub
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        Me.startRunBGSearch()
    End Sub
    ''' <summary>
    ''' Removes the selected record by D_ID, doubling single quotes so the value stays inside the
    ''' SQL literal, then moves the selection to the previous row. Deleting row 0 leaves the
    ''' selection to the grid, and with no current cell the exception goes to ShowStandardError.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            Dim sql As String = ""
            Dim mCurrRow As Integer
            mCurrRow = DVList.CurrentCell.RowIndex
            sql = "delete from TDOWNLOAD where D_ID='" & DVList.Rows(DVList.CurrentCell.RowIndex).Cells(3).Value.ToString.Replace("'", "''") & "'"
            AppDB.ExecuteSql(sysParams, sql)
            DVList.Rows.RemoveAt(mCurrRow)
            If mCurrRow < mRow - 1 Then mRow = mRow - 1
            If mCurrRow > 0 Then
                DVList.CurrentCell = DVList.Rows(mCurrRow - 1).Cells(1)
            ElseIf mCurrRow = 0 Then
            Else
                DVList.CurrentCell = DVList.Rows(0).Cells(1)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "DeleteToolStripMenuItem_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Called by Timer2 every 2000 ms and again straight after each completion, so at most one
    ''' transfer runs at a time. It finds the next row whose status cell is "0", marks it "1" in
    ''' red, builds the save path, stores it in D_FILE and starts the transfer.
    ''' </summary>
    Public Sub stratDownFile()
        If Not _IsPaused Then Return
        If mCancel Then Return
        If Not downloader.IsRunning Then
            If mRow < 0 Then mRow = 0
            If mRow <= DVList.RowCount - 1 Then
                Dim mFileURL As String = "", sPath As String
                ' Skips rows that are not pending. If the last row is reached without finding one,
                ' it returns with mRow back at 0, so the next tick finds a row queued again above.
                Do While (DVList.Rows(mRow).Cells(6).Value.ToString <> "0")
                    If mRow >= DVList.RowCount - 1 Then mRow = 0 : Return
                    mRow = mRow + 1
                Loop
                mFileURL = DVList.Rows(mRow).Cells(4).Value.ToString
                DVList.Rows(mRow).DefaultCellStyle.ForeColor = Color.Red
                DVList.Rows(mRow).Cells(6).Value = "1"
                DVList.Rows(mRow).Cells(0).Value = Me.ImageListFlag.Images(1)
                Dim sPath_dir As String = (System.AppDomain.CurrentDomain.BaseDirectory & "Download\")
                If Not System.IO.Directory.Exists(sPath_dir) Then
                    Directory.CreateDirectory(sPath_dir)
                End If
                Dim stype As String
                ' Takes the text after the last dot of the link. A link ending in /novel.zip
                ' yields "zip"; a link with no dot yields the whole link because LastIndexOf
                ' returns -1.
                stype = Microsoft.VisualBasic.Right(mFileURL, mFileURL.Length - mFileURL.LastIndexOf(".") - 1)
                ' A suffix with query characters, longer than three characters or blank is not
                ' trusted as an extension, and the file is saved as <name>.txt instead.
                If stype.IndexOf("&") > -1 Or stype.IndexOf("?") > -1 Or stype.Length > 3 Or stype.Trim = "" Then
                    stype = sPath_dir & ToFileName(DVList.Rows(mRow).Cells(1).Value.ToString & ".txt")
                Else
                    stype = sPath_dir & ToFileName(DVList.Rows(mRow).Cells(1).Value.ToString & "." & stype)
                End If
                If mFileURL.ToLower.IndexOf("http://") > -1 Then
                    DVList.Rows(mRow).Cells(5).Value = stype
                    Database.update_DownloadTable("TDOWNLOAD", "D_ID", DVList.Rows(mRow).Cells(3).Value.ToString(), "D_FILE", stype)
                    downloader.FileURL = mFileURL
                    downloader.DownloadPath = stype
                    ' mRow advances before TryDownload, so handlers that fire during the transfer
                    ' find the active row at mRow - 1.
                    mRow = mRow + 1
                    downloader.TryDownload()
                End If
            Else
                ' Every row has been passed, so scanning restarts from the top on the next tick.
                _IsPaused = True
                mRow = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces each character that Windows forbids in file names with an underscore. For example,
    ''' a name with a colon or slash keeps its length but gets "_" in that place.
    ''' </summary>
    Private Shared Function ToFileName(ByVal name As String) As String
        Dim chars As Char() = name.ToCharArray()
        Dim invalid As Char() = Path.GetInvalidFileNameChars()
        For i As Integer = 0 To chars.Length - 1
            If Array.IndexOf(invalid, chars(i)) >= 0 Then chars(i) = "_"c
        Next
        Return New String(chars)
    End Function
    ''' <summary>
    ''' Writes the percentage into the size cell of the active row. For example, 512 of 2048 bytes
    ''' gives (512*100)/2048 = 25, shown as "25%". Both counts must be positive, so an unknown total
    ''' leaves the cell unchanged.
    ''' </summary>
    Private Sub UpdateProgress(ByVal bytesRead As Long, ByVal totalBytes As Long, ByVal message As String)
        If bytesRead > 0 And totalBytes > 0 Then
            ' Berechnet die Größe der Datei in Kilobytes 
            Dim downloadedKB As Integer = CType(CType(bytesRead, Integer) / 1024, Integer)
            Dim totalKB As Integer = CType(CType(totalBytes, Integer) / 1024, Integer)
            Dim downloadedPercent As Integer = CType((bytesRead * 100) / totalBytes, Integer)
            If downloadedPercent > 100 Then
                downloadedPercent = downloadedPercent - 100
            End If
            DVList.Rows(mRow - 1).Cells(2).Value = downloadedPercent.ToString & "%"
            ' Lets the grid repaint between progress updates.
            Application.DoEvents()
        End If
    End Sub
    ' Event wird gefeuert, sobald der Download komplett ist
    Private Sub downloader_DownloadCompleted(ByVal sender As Object, ByVal e As Downloader.Core.DownloadCompleteEventArgs) Handles downloader.DownloadCompleted
        ' The grid status becomes "2" whether or not the file exists. The database gets "2" for a
        ' file found on disk and "3" for a missing one, with a blue or gray row to match.
        Try
            _IsPaused = True
            If File.Exists(DVList.Rows(mRow - 1).Cells(5).Value.ToString) Then
                DVList.Rows(mRow - 1).DefaultCellStyle.ForeColor = Color.Blue
                DVList.Rows(mRow - 1).Cells(0).Value = Me.ImageListFlag.Images(2)
                DVList.Rows(mRow - 1).Cells(6).Value = "2"
                Database.update_DownloadTable("TDOWNLOAD", "D_ID", DVList.Rows(mRow - 1).Cells(3).Value.ToString(), "D_STATUS", "2")
            Else
                DVList.Rows(mRow - 1).DefaultCellStyle.ForeColor = Color.Gray
                DVList.Rows(mRow - 1).Cells(0).Value = Me.ImageListFlag.Images(3)
                DVList.Rows(mRow - 1).Cells(6).Value = "2"
                Database.update_DownloadTable("TDOWNLOAD", "D_ID", DVList.Rows(mRow - 1).Cells(3).Value.ToString(), "D_STATUS", "3")
            End If
            ' Chains straight to the next pending row instead of waiting for the next Timer2 tick.
            Me.stratDownFile()
        Catch ex As Exception
        End Try
    End Sub

    ' Event wird gefeuert, sobald ein Fehler auftritt
    Private Sub downloader_DownloadError(ByVal sender As Object, ByVal e As Downloader.Core.DownloadErrorEventArgs) Handles downloader.DownloadError
    End Sub
    Private Sub downloader_DownloadProgressChanged(ByVal sender As Object, ByVal e As Downloader.Core.DownloadProgressEventArgs) Handles downloader.DownloadProgressChanged
        Try
            ' Invoke runs UpdateProgress on the thread that owns DVList and blocks until it
            ' returns.
            Me.Invoke(New ParamMethodInvoker(AddressOf UpdateProgress), _
            e.BytesRead, e.TotalBytes, e.Message)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' One-shot: the timer disables itself before wiring and starting the first background load.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        Me.iniBackGroundSearch()
        Me.startRunBGSearch()
        Me.PictureBox2.Visible = True
        Application.DoEvents()
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' The colon joins two statements on the If line, so the return happens only when mCancel
        ' is set.
        If mCancel Then Me.Timer2.Enabled = False : Return
        stratDownFile()
    End Sub
    ''' <summary>
    ''' Cell 5 holds the saved file path. A .txt file can be split into chapters or read whole; any
    ''' other file opens through the shell in its associated program; a missing file can be queued
    ''' again.
    ''' </summary>
    Private Sub DVList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DVList.DoubleClick
        Try
            Dim mLoad_Flag As String = DVList.Rows(DVList.CurrentCell.RowIndex).Cells(5).Value.ToString
            If File.Exists(mLoad_Flag) Then
                If Microsoft.VisualBasic.Right(mLoad_Flag, 4).ToLower = ".txt" Then
                    Dim sPath As String = mLoad_Flag
                    Dim sMsgStyle As MsgBoxStyle
                    sMsgStyle = MsgBox("是否需要对文件内容进行章节拆分？如果不拆分将按 体验阅读 方式打开！", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "系统提示")
                    If sMsgStyle = MsgBoxResult.Yes Then
                        Dim vSplit As New frmBookSplit
                        vSplit.mFile = sPath
                        ' Takes the file name without its extension. For D\Bk.txt, the last
                        ' backslash is at index 1 and the dot at 4, so Mid starts at position 3
                        ' for 4-1-1 = 2 characters, giving "Bk".
                        vSplit.mTitle = Mid(sPath, sPath.LastIndexOf("\") + 2, sPath.LastIndexOf(".") - sPath.LastIndexOf("\") - 1)
                        vSplit.ShowDialog()
                        vSplit.Dispose()
                        Return
                    End If
                    Dim txtFilecontent As String
                    ' Encoding.Default is the system ANSI code page, so the text is decoded with
                    ' the machine's locale encoding.
                    txtFilecontent = My.Computer.FileSystem.ReadAllText(sPath, System.Text.Encoding.Default)
                    Dim vBookContent As New frmAllRead
                    vBookContent.mNovelContent = txtFilecontent
                    vBookContent.mNovelTitle = Mid(sPath, sPath.LastIndexOf("\") + 2, sPath.LastIndexOf(".") - sPath.LastIndexOf("\") - 1)
                    vBookContent.ShowDialog()
                    ' After the reader closes, the book is recorded in TBOOK and the B_ID of the
                    ' first returned row is taken.
                    Dim mBID As String = DataDowith_TBOOK(sysParams, "", vBookContent.mNovelTitle, "", "", "电子书", Now.ToString, "", "", "txt", "", sPath, "0", "0", "1", sysParams(1), Now.ToString, "").Tables(0).Rows(0).Item("B_ID").ToString
                    If mBID <> "" Then
                        ' Stores the reader's page in B_DOWITH, then refreshes the main window's
                        ' collection list.
                        update_Table("TBOOK", "B_ID", mBID, "B_DOWITH", vBookContent.mSavePage)
                        G_Main.MyCollect1.startRunBGSearch()
                    End If
                    vBookContent.Dispose()
                Else
                    Dim sinfo As New ProcessStartInfo
                    sinfo.FileName = mLoad_Flag
                    ' UseShellExecute lets Windows choose the program registered for the file's
                    ' extension.
                    sinfo.UseShellExecute = True
                    Dim sProcess As Process
                    sProcess = Process.Start(sinfo)
                End If
            Else
                Dim sMsgStyle As MsgBoxStyle
                sMsgStyle = MsgBox("下载的文件不存在，需要重新下载吗？需要 请按 Y 不需要 请按 N", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "系统提示")
                If sMsgStyle = MsgBoxResult.Yes Then
                    ' Setting status "0" in both the grid and the database makes the row eligible
                    ' for the pending scan in stratDownFile again.
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells(0).Value = Me.ImageListFlag.Images(1)
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells(6).Value = "0"
                    Database.update_DownloadTable("TDOWNLOAD", "D_ID", DVList.Rows(DVList.CurrentCell.RowIndex).Cells(3).Value.ToString(), "D_STATUS", "0")
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "DVList_DoubleClick")
        End Try
    End Sub


    Private Sub PathToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PathToolStripMenuItem.Click
        Try
            ' This is the same Download folder under the application base directory that
            ' stratDownFile creates and saves into.
            Process.Start("explorer.exe", System.AppDomain.CurrentDomain.BaseDirectory & "Download\")

        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            Clipboard.SetText(DVList.Rows(DVList.CurrentCell.RowIndex).Cells(4).Value.ToString)
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Empties TDOWNLOAD and the grid together, and resets mRow so the next scan starts at row 0.
    ''' </summary>
    Private Sub DeleteAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteAllToolStripMenuItem.Click
        Try
            Dim sql As String = ""
            sql = "delete from TDOWNLOAD "
            AppDB.ExecuteSql(sysParams, sql)
            DVList.Rows.Clear()
            mRow = 0
        Catch ex As Exception
            ShowStandardError(ex, "DeleteToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Shares the context-menu delete logic; the handler never reads its sender or e arguments,
        ' so passing Nothing is harmless.
        Me.DeleteToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub FoldersToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FoldersToolStripButton.Click
        Me.PathToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub ButtonRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRefresh.Click
        ' Like the menu refresh, this goes through the toggle in startRunBGSearch.
        Me.startRunBGSearch()

    End Sub
End Class
