Imports NovelDownloader
Imports System.ComponentModel
Imports NovelDBBase
''' <summary>
''' Fetches a search-results page in the background, fills the grid with one row per book, then
''' resolves each row's download address in turn by fetching that row's page. One BackgroundWorker
''' serves both steps. The field mType picks how each completed page is parsed, and mRow tracks
''' which row is being resolved, so the completion handler restarts the worker once per row until
''' the grid is exhausted. Clicking a resolved row writes a download record to the database and adds
''' the book to the downloader's grid.
''' </summary>
Public Class BookGetDown
    ''' <summary>
    ''' The single worker is reused for the list page and every row's page, so only one fetch runs
    ''' at a time.
    ''' </summary>
    Private m_AsyncWorkerSearch As New BackgroundWorker
    Private mSearchUrl As String = ""
    Private mSearchLink As String = ""
    ''' <summary>
    ''' An empty value parses the next result as a result list and rebuilds the grid; any other
    ''' value treats it as the page of row mRow-1. The chain leaves it at "download", so a new list
    ''' search needs it set back to "" first.
    ''' </summary>
    Public mType As String = ""
    ''' <summary>
    ''' This is the index of the next row to resolve. It is incremented before each row fetch, so
    ''' the completion handler finds the fetched row at mRow-1; rows above its starting value are
    ''' never resolved.
    ''' </summary>
    Public mRow As Integer = 0
    Private _URL As String = ""

    ''' <summary>
    ''' This is the address fetched by the next run. During the chain it is overwritten with each
    ''' row's page link.
    ''' </summary>
    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property

    ''' <summary>
    ''' Builds nine columns: 0 is a hidden image, 1 is the name link, 2 is the download link, 3–6
    ''' are size, format, popularity and update time, 7 is the status image, and 8 is the hidden
    ''' "link" column. Column 8's value holds the row's page address, and its Tag later receives the
    ''' resolved download address.
    ''' </summary>
    Private Sub ini_TreeGridView(ByVal myDVData As DataGridView)
        Dim i As Integer, J As Integer, K As Integer
        ' The designer defines no columns, so the first call builds them; later calls return
        ' without touching existing rows.
        If myDVData.Columns.Count > 0 Then Exit Sub
        With myDVData
            .AllowUserToAddRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .EditMode = DataGridViewEditMode.EditOnF2
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BorderStyle = BorderStyle.None
            .GridColor = SystemColors.ActiveBorder
            .RowHeadersVisible = False
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .BackgroundColor = Color.White
            ' The grid is left editable, but columns 1–7 are set read-only below, so only the
            ' hidden columns 0 and 8 accept edits.
            .ReadOnly = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(234, 246, 250)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(196, 238, 146)
            .DefaultCellStyle.SelectionForeColor = Color.FromArgb(44, 90, 154)
            With myDVData
                .AllowUserToAddRows = False
                With .Columns
                    .AddRange(New DataGridViewColumn() {New DataGridViewImageColumn(), New DataGridViewLinkColumn(), New DataGridViewLinkColumn(), New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewImageColumn, New DataGridViewTextBoxColumn()})
                End With
                .Columns.Item(0).Name = " "
                .Columns.Item(1).Name = "名称"
                .Columns.Item(2).Name = "下载"
                .Columns.Item(3).Name = "大小"
                .Columns.Item(4).Name = "格式"
                .Columns.Item(5).Name = "人气"
                .Columns.Item(6).Name = "更新时间"
                .Columns.Item(7).Name = "状态"
                .Columns.Item(8).Name = "link"
                .Columns(8).Visible = False
                .Columns(0).Visible = False
                For i = 2 To 7
                    .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Next
                For J = 2 To 7
                    .Columns(J).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                For K = 1 To 7
                    .Columns(K).ReadOnly = True
                Next
                .Columns(4).DefaultCellStyle.ForeColor = Color.Red
                .Columns(2).DefaultCellStyle.ForeColor = Color.Red
            End With
        End With
        setDVTaskWidth(myDVData)
    End Sub

    Private Sub setDVTaskWidth(ByVal myDVData As DataGridView)
        With myDVData
            .Columns(2).Width = 50
            .Columns(3).Width = 50
            .Columns(4).Width = 50
            .Columns(5).Width = 50
            .Columns(6).Width = 80
            .Columns(7).Width = 50
        End With
    End Sub

    Private Sub BookGetDown_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The columns must exist before setDVTaskWidth indexes them by position. The worker
        ' handlers are attached here, once per Load.
        ini_TreeGridView(Me.DVList)
        setDVTaskWidth(Me.DVList)
        iniBackGroundSearch()
    End Sub
    '/****************************************************************
    ' *  Function:        iniBackGroundSearch
    ' *  Description:    定向线程的一个初始化
    ' *  CalledBy:
    ' *  Create:                2005-07-01
    ' *  Modify:                2010-04-06
    ' ****************************************************************/
    Private Sub iniBackGroundSearch()
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        ' Without this, the CancelAsync call in startRunBGSearch would throw
        ' InvalidOperationException.
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        '定义  RunWorkerCompleted 完成的事件
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub

    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As BackgroundWorker = TryCast(sender, BackgroundWorker)
            ' Runs on a thread-pool thread and hands the page text to the completion handler as
            ' Result, reading the _URL that was set before the run started.
            e.Result = GetSourceHtml(_URL)
            If worker.CancellationPending Then e.Cancel = True
        Catch ex As Exception
            ' Errors are handled here instead of being rethrown, so the completion handler sees a
            ' null e.Error even when the fetch failed.
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub

    ''' <summary>
    ''' When the worker is busy, this only requests cancellation and returns; the cancelled run
    ''' then starts a fetch of the _URL that the caller has set.
    ''' </summary>
    Public Sub startRunBGSearch()
        Try
            If m_AsyncWorkerSearch.IsBusy = True Then
                m_AsyncWorkerSearch.CancelAsync()
                Exit Sub
            End If
            'RunWorkerAsync 开始运行
            m_AsyncWorkerSearch.RunWorkerAsync()
        Catch ex As Exception

            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. IsBusy is already false at this point, so calling startRunBGSearch
    ''' from here starts the next fetch of the chain.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        Try
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
                startRunBGSearch()
            Else
                Dim STRTemp As String = ""
                ' An empty page of the list updates nothing; an empty row page marks its row
                ' with image 10 and goes on with the next row.
                If Not e.Result.ToString = "" Then

                    Select Case mType
                        Case ""
                            Me.DVList.Rows.Clear() '清空
                            Dim m As New VIPSearch.BookGet
                            STRTemp = m.getSouGouList(e.Result.ToString)
                            If STRTemp <> "" Then
                                Dim MySingleBook() As String, MyBooks() As String, SingleBook As String
                                Try
                                    ' getSouGouList returns records separated by "▓", each holding
                                    ' fields separated by "|".
                                    MySingleBook = STRTemp.Split("▓"c)
                                    For Each SingleBook In MySingleBook
                                        ' The fields map as 0 link, 1 name, 2 size, 3 format, 4
                                        ' update time and 5 popularity; a popularity of "0" is
                                        ' shown blank. A record with fewer than six fields throws,
                                        ' which ends the loop while keeping the rows already
                                        ' added.
                                        MyBooks = SingleBook.Split("|"c)
                                        If MyBooks(5).Trim = "0" Then MyBooks(5) = ""
                                        With Me.DVList.Rows
                                            .Add(ImageListFlag.Images(11), MyBooks(1), "下载", MyBooks(2).ToUpper, MyBooks(3).ToUpper, MyBooks(5), MyBooks(4), ImageListFlag.Images(7), MyBooks(0))
                                        End With
                                    Next
                                Catch ex As Exception

                                End Try
                                ' This starts the chain at row mRow. With three rows and mRow 0,
                                ' row 0 gets image 8, mRow becomes 1, and row 0's page is fetched.
                                If mRow <= Me.DVList.RowCount - 1 Then
                                    mType = "download"
                                    _URL = Me.DVList.Rows(mRow).Cells("link").Value.ToString
                                    Me.DVList.Rows(mRow).Cells("状态").Value = ImageListFlag.Images(8)
                                    mRow = mRow + 1
                                    startRunBGSearch()
                                End If
                            End If
                        Case Else
                            Dim m As New VIPSearch.BookGet
                            STRTemp = m.getSouGouLink(e.Result.ToString)
                            If STRTemp <> "" Then
                                ' The resolved address goes into the Tag, which the click handler
                                ' requires. Image 9 marks success and image 10 marks an empty
                                ' result.
                                Me.DVList.Rows(mRow - 1).Cells("link").Tag = STRTemp
                                Me.DVList.Rows(mRow - 1).Cells("状态").Value = ImageListFlag.Images(9)
                            Else

                                Me.DVList.Rows(mRow - 1).Cells("状态").Value = ImageListFlag.Images(10)

                            End If
                            ' Continuing the example, after row 2 completes mRow is 3, which
                            ' exceeds RowCount-1 (2), so the chain stops.
                            resolveNextRow()
                    End Select
                ElseIf mType <> "" AndAlso mRow > 0 Then
                    Me.DVList.Rows(mRow - 1).Cells("状态").Value = ImageListFlag.Images(10)
                    resolveNextRow()
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_RunWorkerCompleted")
        End Try
    End Sub

    Private Sub resolveNextRow()
        If mRow <= Me.DVList.RowCount - 1 Then
            mType = "download"
            _URL = Me.DVList.Rows(mRow).Cells("link").Value.ToString
            mRow = mRow + 1
            Me.DVList.Rows(mRow - 1).Cells("状态").Value = ImageListFlag.Images(8)
            '重新启动一个同样进程搜索下载
            startRunBGSearch()
        End If
    End Sub
    ''' <summary>
    ''' Only the name and download columns react, and a row index of -1 skips header clicks. Passing
    ''' Nothing is harmless because DVList_DoubleClick reads only CurrentCell.
    ''' </summary>
    Private Sub DVList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            If e.RowIndex = -1 Then Exit Sub
            If e.ColumnIndex = 1 Or e.ColumnIndex = 2 Then
                Call DVList_DoubleClick(Nothing, Nothing)
            End If
        Catch ex As System.Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub
    Private Sub DVList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DVList.DoubleClick
        Try
            If Me.DVList.CurrentCell.RowIndex = -1 Then Exit Sub
            ' Only a successful link resolution sets the Tag, so rows that are still pending or
            ' whose resolution failed stop here with a prompt.
            If Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("link").Tag Is Nothing Then
                MsgBox("链接分析尚未完成或链接出错，请重新搜索或使用别的下载链接！", MsgBoxStyle.Information, "系统提示")
                Exit Sub
            End If
            If Not G_Main.PropertiesWindow.Visible Then
                G_Main.PropertiesWindow.Show(G_Main.DockPanel, WeifenLuo.WinFormsUI.DockState.DockRight)
            End If

            ' The record's site id and file type are empty, fields 7 and 8 are the constants "0"
            ' and "", field 9 comes from sysParams(1), and field 10 is the current time in the
            ' current culture's format.
            Dim dId As String = "" '站内id
            Dim dName As String = DVList.Rows(DVList.CurrentCell.RowIndex).Cells("名称").Value.ToString '文件名
            Dim dType As String = "" ''文件类型
            Dim dFormat As String = DVList.Rows(DVList.CurrentCell.RowIndex).Cells("格式").Value.ToString '文件格式
            Dim dLink As String = DVList.Rows(DVList.CurrentCell.RowIndex).Cells("link").Tag.ToString '下载地址
            Dim dSize As String = DVList.Rows(DVList.CurrentCell.RowIndex).Cells("大小").Value.ToString '文件大小
            Dim dStatus As String = "0"
            Dim dFile As String = ""
            Dim dUser As String = sysParams(1)
            Dim dDate As String = Now.ToString
            Dim DS = Database.DataDowith_TDOWNLOAD(sysParams, dId, dName, dType, dFormat, dLink, dSize, dStatus, dFile, dUser, dDate)
            ' The first row of the returned DataSet carries D_ID, the new record's id, which the
            ' downloader row stores.
            Dim R_ID As String = DS.Tables(0).Rows(0).Item("D_ID").ToString
            ' This points the downloader at its last existing row before the new row is added:
            ' with three rows mRow becomes 2, and with an empty grid it becomes -1.
            ' Not while a download runs: its handlers find the active row at mRow - 1.
            If Not G_Main.PropertiesWindow.Download1.downloader.IsRunning Then G_Main.PropertiesWindow.Download1.mRow = G_Main.PropertiesWindow.Download1.DVList.RowCount - 1
            G_Main.PropertiesWindow.Download1.stratDownFile()
            With G_Main.PropertiesWindow.Download1.DVList.Rows
                ' The downloader row holds image 0, name, format, record id, download address, an
                ' empty cell and "0".
                .Add(G_Main.PropertiesWindow.Download1.ImageListFlag.Images(0), DVList.Rows(DVList.CurrentCell.RowIndex).Cells("名称").Value.ToString, DVList.Rows(DVList.CurrentCell.RowIndex).Cells("格式").Value.ToString, R_ID, DVList.Rows(DVList.CurrentCell.RowIndex).Cells("link").Tag.ToString, "", "0")
            End With
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub
End Class
