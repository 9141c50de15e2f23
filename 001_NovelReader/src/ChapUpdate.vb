Imports System.Data.SqlClient
Public Class ChapDownload
    ''' <summary>
    ''' One worker serves every row in turn. A new run can start only after the previous one has
    ''' completed, so the next run is started from the completed handler.
    ''' </summary>
    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    Private mSearchUrl As String = ""
    ''' <summary>
    ''' Index of the grid row being worked on. It is read and advanced by DoWork, by the completed
    ''' handler and by getList, and nothing in this class resets it to zero.
    ''' </summary>
    Public mRows As Integer = 0
    ''' <summary>
    ''' Count of list entries found after the latest stored chapter. getList adds to it and nothing
    ''' here resets it, so it keeps growing across calls.
    ''' </summary>
    Public mUpdate As Integer = 0
    ''' <summary>
    ''' Filled on first use from UpForm inside DoWork; the completed handler reads its image list
    ''' and tab text.
    ''' </summary>
    Private frmNC As frmNovelConetnt = Nothing
    Private _DVList As DataGridView
    Private _BOOK_ID As String = ""
    Private _URL As String = ""
    ''' <summary>
    ''' This must hold a frmNovelConetnt, because DoWork converts it with CType and a different form
    ''' type throws there.
    ''' </summary>
    Private _UpForm As Form
    Private _PBar As BSE.Windows.Forms.ToolStripProgressBar

    Public Property DVList() As DataGridView
        Get
            Return _DVList
        End Get
        Set(ByVal value As DataGridView)
            _DVList = value
        End Set
    End Property

    Public Property BOOKID() As String
        Get
            Return _BOOK_ID
        End Get
        Set(ByVal value As String)
            _BOOK_ID = value
        End Set
    End Property

    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property

    Public Property UpForm() As Form
        Get
            Return _UpForm
        End Get
        Set(ByVal value As Form)
            _UpForm = value
        End Set
    End Property

    Public Property PBar() As BSE.Windows.Forms.ToolStripProgressBar
        Get
            Return _PBar
        End Get
        Set(ByVal value As BSE.Windows.Forms.ToolStripProgressBar)
            _PBar = value
        End Set
    End Property
    ''' <summary>
    ''' The handlers are attached once per instance, so each run raises exactly one DoWork and one
    ''' completed call.
    ''' </summary>
    Public Sub New()
        iniBackGroundSearch()
    End Sub

    Private Sub iniBackGroundSearch()
        'support async progress bar updates:
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        ' Cancellation is enabled because startRunBGSearch calls CancelAsync. No ProgressChanged
        ' handler is attached, so progress is shown from the completed handler instead.
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True

        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub

    ''' <summary>
    ''' Scans forward from mRows to the first row with an empty content cell, marks that row and
    ''' fetches its link. The fetched page goes into e.Result for the completed handler.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As System.ComponentModel.BackgroundWorker = TryCast(sender, System.ComponentModel.BackgroundWorker)

            ' An empty grid ends the run without setting a result.
            If _DVList.RowCount = 0 Then
                Exit Sub
            End If
            If IsNothing(frmNC) Then frmNC = CType(_UpForm, frmNovelConetnt)
            ' Skips rows that already have content. Example: rows 0 and 1 filled, row 2 empty,
            ' mRows 0 gives mRows 2. If every remaining row is filled, the sub exits with no
            ' result.
            Do While True

                If _DVList.Rows(mRows).Cells("content").Value.ToString.Trim() <> "" Then
                    mRows += 1
                    If mRows > DVList.RowCount - 1 Then Exit Sub
                Else
                    Exit Do
                End If
            Loop

            mSearchUrl = _DVList.Rows(mRows).Cells("link").Value.ToString
            ' Sets the first cell to image index 6 while the row is fetched; the completed handler
            ' later sets it to index 0.
            _DVList.Invoke(New MethodInvoker(AddressOf setDownloadingFlag))

            ' The fetcher is picked by a substring test on the URL, checked in order: "douban"
            ' uses GetSourceUtf8, "shulou" uses GetHtml, and any other URL uses GetSourceHtml.
            If mSearchUrl.IndexOf("douban") > -1 Then
                e.Result = GetSourceUtf8(mSearchUrl)
            ElseIf mSearchUrl.IndexOf("shulou") > -1 Then
                e.Result = GetHtml(mSearchUrl)
            Else
                e.Result = GetSourceHtml(mSearchUrl)

            End If

        Catch ex As Exception
            ' The exception is caught here, so e.Error reaches the completed handler as Nothing.
            ShowStandardError(ex, "bwAsyncSearch_DoWork ChapDownload")


        End Try

    End Sub

    Private Sub setDownloadingFlag()
        _DVList.Rows(mRows).Cells(0).Value = frmNC.ImageListFlag.Images(6)
    End Sub

    ''' <summary>
    ''' Starts the download chain. If a run is busy it only requests cancellation and returns.
    ''' DoWork never checks CancellationPending or sets e.Cancel, so the current fetch finishes and
    ''' its completed handler still runs.
    ''' </summary>
    Public Sub startRunBGSearch()
        Try
            If m_AsyncWorkerSearch.IsBusy Then
                m_AsyncWorkerSearch.CancelAsync()
                Return
            End If
            m_AsyncWorkerSearch.RunWorkerAsync()
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch ChapDownload")


        End Try

    End Sub


    ''' <summary>
    ''' Extracts the chapter text from the fetched page, writes it into row mRows and shows
    ''' progress. It then inserts a new record or updates the stored one, moves to the next row and
    ''' restarts the worker.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            ' An error or a cancellation ends the chain; no further rows are fetched until
            ' startRunBGSearch is called again.
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
                Return
            ElseIf e.Cancelled Then

                Return
            End If
            If e.Result Is Nothing Then
                If _PBar.Visible AndAlso mRows > _DVList.RowCount - 1 Then frmNC.TabText = frmNC.Title + " 完成"
                _PBar.Visible = False
                Return
            End If
            Dim Content As String = ""

            Dim G As New VIPSearch.BookGet

            ' Mode "content" asks BookGet for the chapter body, with _URL passed as the site.
            Content = G.getBookChap(_URL, e.Result.ToString, "content")
            _DVList.Rows(mRows).Cells("content").Value = Content
            ' The size column gets the character count of the text.
            _DVList.Rows(mRows).Cells("字数").Value = Content.Length.ToString
            _DVList.Rows(mRows).Cells(0).Value = frmNC.ImageListFlag.Images(0)
            ' Download flag "1" and black text mark the row as done.
            _DVList.Rows(mRows).Cells("download").Value = "1"
            _DVList.Rows(mRows).DefaultCellStyle.ForeColor = Color.Black

            If _PBar.Visible = False Then
                _PBar.Visible = True
            End If
            ' Shows the row index over the total, e.g. mRows 4 of 20 rows gives "4\20". Maximum is
            ' the row count, so Value never reaches it, since the last index is RowCount - 1.
            _PBar.Text = "下载中..." + mRows.ToString + "\" + _DVList.RowCount.ToString
            _PBar.Maximum = _DVList.RowCount
            _PBar.Value = mRows
            frmNC.TabText = frmNC.Title + " " + mRows.ToString + "\" + _DVList.RowCount.ToString
            ' An empty id means the chapter has no stored record yet, so a full record is
            ' inserted. Otherwise only BC_CONTENT of the record with that BC_ID is replaced.
            If _DVList.Rows(mRows).Cells("id").Value.ToString() = "" Then
                Dim cmd(,) As String = Nothing
                Dim i As Integer = 0
                Dim i2 As Integer = 0
                ' cmd is a 16 x 1 array: the first index is the field and the second the record.
                ' Each entry joins a column name and its value with 〓.
                ReDim Preserve cmd(15, i)
                cmd(0, i) = "BC_BOOK〓" + _BOOK_ID
                ' Cells are read by fixed index (1 title, 4 size, 7 link, 3 date), so reordering
                ' the grid columns changes what is stored.
                cmd(1, i) = "BC_TITLE〓" + _DVList.Rows(mRows).Cells(1).Value.ToString
                cmd(2, i) = "BC_TYPE〓"
                cmd(3, i) = "BC_SIZE〓" + _DVList.Rows(mRows).Cells(4).Value.ToString
                cmd(4, i) = "BC_CONTENT〓" + Content
                cmd(5, i) = "BC_LINK〓" + _DVList.Rows(mRows).Cells(7).Value.ToString
                cmd(6, i) = "BC_WEB〓" + _URL
                cmd(7, i) = "BC_SCROE〓0"
                cmd(8, i) = "BC_DATE〓" + _DVList.Rows(mRows).Cells(3).Value.ToString
                cmd(9, i) = "BC_BOLD〓1"
                cmd(10, i) = "BC_FLAG〓0"
                cmd(11, i) = "BC_STATUS〓0"
                ' A 14-digit timestamp followed by the shared counter padded to six digits, e.g.
                ' counter 42 adds "000042". Incrementing after each insert keeps chapters saved in
                ' the same second in insert order. ChapUpdate reads the latest chapter by BC_SORT
                ' DESC.
                cmd(12, i) = "BC_SORT〓" + Format(Now, "yyyyMMddHHmmss") + Format((G_SORT_COUNT), "000000")
                ' "HH" is the 24-hour clock, so these stored times need no AM/PM marker.
                cmd(13, i) = "BC_CREATE_DATE〓" + Format(Now, "yyyy-MM-dd HH:mm:ss")
                cmd(14, i) = "BC_UPDATE_DATE〓" + Format(Now, "yyyy-MM-dd HH:mm:ss")
                cmd(15, i) = "BC_USER〓" + sysParams(1)
                G_SORT_COUNT += 1
                Dim mrg As New DatabaseBackDo
                mrg.mType = "add"
                mrg.mDVlist = _DVList
                mrg.mRow = mRows
                mrg.mTable = "TBOOK_CONTENT"
                mrg.mKey = "BC_ID"
                mrg.mValue = cmd

                mrg.startRunBGSearch()


            Else

                Dim mrg As New DatabaseBackDo
                mrg.mType = "ChapDownload_update"
                mrg.mTable = "TBOOK_CONTENT"
                mrg.mKey = "BC_ID"
                ' The update is keyed on the row's id cell and touches only BC_CONTENT.
                mrg.mKeyValue = _DVList.Rows(mRows).Cells("id").Value.ToString
                mrg.mUpdatefield = "BC_CONTENT"
                mrg.mUpdateValue = Content
                mrg.startRunBGSearch()
            End If


            ' Advances past the finished row. After the last row it hides the bar and marks the
            ' tab as finished; otherwise it restarts the worker. BackgroundWorker clears IsBusy
            ' before raising RunWorkerCompleted, so this restart is accepted rather than turned
            ' into a cancel.
            mRows += 1
            If mRows > DVList.RowCount - 1 Then
                _PBar.Visible = False
                frmNC.TabText = frmNC.Title + " 完成"
                Exit Sub
            End If
            startRunBGSearch()
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_RunWorkerCompleted ChapDownload")
        End Try

    End Sub


    ''' <summary>
    ''' Returns BC_TITLE from the first row of the first table, or "" when that table is empty.
    ''' </summary>
    Private Function getNewChap(ByVal ds As DataSet) As String
        Dim NewChap As String = ""
        Try
            If ds.Tables(0).Rows.Count > 0 Then
                NewChap = ds.Tables(0).Rows(0).Item("BC_TITLE").ToString
            End If
        Catch ex As Exception
            ShowStandardError(ex, "getNewChap")

        End Try
        Return NewChap
    End Function


    ''' <summary>
    ''' Splits the chapter list held in the grid Tag into lines on ▓ and each line into fields on ◆,
    ''' with the title first. It counts the entries after the one whose title equals the latest
    ''' stored title. Example: list A,B,C,D with B stored gives mUpdate 2. If no title matches,
    ''' nothing is counted.
    ''' </summary>
    Public Sub getList(ByVal ds As DataSet)
        Dim i As Integer = 0
        Dim bolFind As Boolean = False
        Dim NewChap As String = ""
        Try

            Dim contentList() As String = _DVList.Tag.ToString.Split("▓"c)
            For Each line In contentList
                If line.Trim <> "" Then
                    Dim list() As String = line.Split("◆"c)
                    If list(0).Trim <> "" Then

                        ' The count is taken before the match test, so the matching entry itself
                        ' is not counted.
                        If bolFind Then mUpdate += 1

                        If bolFind = False Then

                            ' Queried once per call; when the dataset has no rows, NewChap stays
                            ' "" and the lookup repeats for every line.
                            If NewChap = "" Then
                                NewChap = getNewChap(ds)
                            End If

                            If NewChap = list(0) Then
                                bolFind = True
                            End If
                        End If
                        i += 1
                    End If
                End If
            Next

            If mUpdate > 0 Then

                _DVList.Rows(mRows).Cells(2).Value = "有" + mUpdate.ToString + "章更新"
                _DVList.Rows(mRows).Cells(2).Style.ForeColor = Color.Red
            Else

                _DVList.Rows(mRows).Cells(2).Value = "无更新"
            End If
            i = 0
            mRows += 1
            ' Moves on to the next row only while rows remain.
            If mRows <= _DVList.RowCount - 1 Then startRunBGSearch()
        Catch ex As Exception
            ShowStandardError(ex, "getList")
        End Try
    End Sub


End Class

''' <summary>
''' Checks for new chapters in one of two modes. With BOOKID empty it walks the grid: column 4 holds
''' the URL, column 3 the book id, and the status goes to column 2. With BOOKID set it checks the
''' single book at mSearchUrl, reports on the form's tab and saves new entries. The completed
''' handler stores the parsed list in the grid Tag and queries the latest stored chapter through
''' DatabaseBackDo, and getList compares the two.
''' </summary>
Public Class ChapUpdate
    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' DoWork fills this only in grid mode; in single-book mode the caller must set it before
    ''' starting.
    ''' </summary>
    Public mSearchUrl As String = ""
    Public mRows As Integer = 0
    Public mUpdate As Integer = 0
    ''' <summary>
    ''' Holds "title▓type▓web" of the latest stored chapter. mulAdd_TBOOK_CONTENT splits out the
    ''' type and web parts, so getNewChap must have found a row first.
    ''' </summary>
    Private mBookContent As String = ""
    ''' <summary>
    ''' Required in single-book mode for the tab text and the insert.
    ''' </summary>
    Public mfrmNovelConetnt As frmNovelConetnt = Nothing
    Private _DVList As DataGridView
    Private _BOOK_ID As String = ""

    Public Property DVList() As DataGridView
        Get
            Return _DVList
        End Get
        Set(ByVal value As DataGridView)
            _DVList = value
        End Set
    End Property

    Public Property BOOKID() As String
        Get
            Return _BOOK_ID
        End Get
        Set(ByVal value As String)
            _BOOK_ID = value
        End Set
    End Property

    Public Sub New()
        iniBackGroundSearch()
    End Sub

    Private Sub iniBackGroundSearch()
        'support async progress bar updates:
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True

        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub

    ''' <summary>
    ''' In grid mode, skips rows whose column-7 tag is not "0". Example: mRows 0 with tags "1","0"
    ''' ends at mRows 1. Reaching the row count ends the run with no result.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As System.ComponentModel.BackgroundWorker = TryCast(sender, System.ComponentModel.BackgroundWorker)

            If _BOOK_ID = "" Then
                While DVList.Rows(mRows).Cells(7).Tag.ToString <> "0"
                    mRows += 1
                    If mRows = DVList.RowCount Then Exit Sub
                End While
                mSearchUrl = _DVList.Rows(mRows).Cells(4).Value.ToString

                _DVList.Invoke(New MethodInvoker(AddressOf setCheckingStatus))
            End If
            ' In single-book mode no row is touched and the preset mSearchUrl is fetched.
            e.Result = GetSourceHtml(mSearchUrl)
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork ChapUpdate")


        End Try

    End Sub

    Private Sub setCheckingStatus()
        _DVList.Rows(mRows).Cells(2).Value = "检查更新..."
    End Sub

    ''' <summary>
    ''' Same busy handling as ChapDownload: a call during a run only requests cancellation.
    ''' </summary>
    Public Sub startRunBGSearch()
        Try
            If m_AsyncWorkerSearch.IsBusy Then
                m_AsyncWorkerSearch.CancelAsync()
                Return
            End If
            m_AsyncWorkerSearch.RunWorkerAsync()

        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")


        End Try

    End Sub


    ''' <summary>
    ''' Mode "list" turns the page into chapter lines that getList later splits. The lines are kept
    ''' in the grid Tag, and the query takes the newest record by BC_SORT.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
                Return
            ElseIf e.Cancelled Then

                Return
            End If

            Dim G As New VIPSearch.BookGet


            _DVList.Tag = G.getBookChap(mSearchUrl, e.Result.ToString, "list")

            Dim Form As New DatabaseBackDo

            Form.myChapUpdate = Me

            Form.mType = "ChapUpdate_select"
            If _BOOK_ID = "" Then
                ' Apostrophes are doubled so a book id containing one stays inside the SQL string
                ' literal.
                Form.mSql = "SELECT BC_TITLE,BC_TYPE,BC_WEB FROM TBOOK_CONTENT WHERE (BC_BOOK = '" + _DVList.Rows(mRows).Cells(3).Value.ToString.Replace("'", "''") + "') ORDER BY BC_SORT DESC LIMIT 1"

            Else
                Form.mSql = "SELECT BC_TITLE,BC_TYPE,BC_WEB FROM TBOOK_CONTENT WHERE (BC_BOOK = '" + _BOOK_ID.Replace("'", "''") + "') ORDER BY BC_SORT DESC LIMIT 1"
            End If
            Form.startRunBGSearch()

        Catch ex As Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted ChapUpdate")

        End Try

    End Sub


    ''' <summary>
    ''' Joins title, type and web with ▓, caches the result in mBookContent and returns it; returns
    ''' "" when no row exists.
    ''' </summary>
    Private Function getNewChap(ByVal ds As DataSet) As String
        Dim NewChap As String = ""
        Try
            If ds.Tables(0).Rows.Count > 0 Then
                NewChap = ds.Tables(0).Rows(0).Item("BC_TITLE").ToString + "▓" + ds.Tables(0).Rows(0).Item("BC_TYPE").ToString + "▓" + ds.Tables(0).Rows(0).Item("BC_WEB").ToString
                mBookContent = NewChap
            End If
        Catch ex As Exception
            ShowStandardError(ex, "getNewChap")

        End Try
        Return NewChap
    End Function


    ''' <summary>
    ''' Counts like ChapDownload.getList. In single-book mode it also collects each counted line,
    ''' joined by ▓ in the Tag format, and saves them. Example: list A,B,C with A stored collects
    ''' "B▓C▓" and mUpdate is 2.
    ''' </summary>
    Public Sub getList(ByVal ds As DataSet)
        Dim i As Integer = 0
        Dim bolFind As Boolean = False
        Dim NewChap As String = ""
        Dim NewBookContent As String = ""

        Try
            Dim contentList() As String = _DVList.Tag.ToString.Split("▓"c)
            For Each line In contentList

                If line.Trim <> "" Then
                    Dim list() As String = line.Split("◆"c)
                    If list(0).Trim <> "" Then

                        If bolFind Then
                            mUpdate += 1
                            If _BOOK_ID <> "" Then
                                NewBookContent += line + "▓"
                            End If
                        End If


                        If bolFind = False Then

                            If NewChap = "" Then
                                ' Only the title part of the cached string is compared.
                                NewChap = getNewChap(ds).Split("▓"c)(0)
                            End If
                            If NewChap = list(0) Then
                                bolFind = True
                            End If
                        End If
                        i += 1
                    End If
                End If
            Next
            If mUpdate > 0 Then
                If _BOOK_ID <> "" Then
                    mfrmNovelConetnt.TabText = mfrmNovelConetnt.Title + " 有" + mUpdate.ToString + "章更新"
                    mulAdd_TBOOK_CONTENT(sysParams, NewBookContent, "", "", "", "")
                    ' Single-book mode stops here, without advancing mRows or restarting.
                    Return
                Else
                    _DVList.Rows(mRows).Cells(2).Value = "有" + mUpdate.ToString + "章更新"
                    _DVList.Rows(mRows).Cells(2).Style.ForeColor = Color.Red
                End If
            Else
                If _BOOK_ID <> "" Then
                    mfrmNovelConetnt.TabText = mfrmNovelConetnt.Title + " 无更新"
                    Return
                Else
                    _DVList.Rows(mRows).Cells(2).Value = "无更新"
                End If

            End If
            i = 0
            mRows += 1
            ' Grid mode continues with the next book row.
            If mRows <= _DVList.RowCount - 1 Then startRunBGSearch()
        Catch ex As Exception
            ShowStandardError(ex, "ChapUpdate")

        End Try
    End Sub


    ''' <summary>
    ''' Builds one 16-field record for each line whose title is not already in grid column 1. Fields
    ''' come from the line by position: 1 link, 2 date, 3 size. Type and web come from mBookContent,
    ''' and BC_CONTENT is left empty. A line with fewer than four ◆ fields throws and is logged, and
    ''' nothing is saved.
    ''' </summary>
    Private Function mulAdd_TBOOK_CONTENT(ByVal sysParams() As String, ByVal Content As String, ByVal BC_TITLE As String, ByVal BC_SIZE As String, ByVal BC_LINK As String, ByVal BC_DATE As String) As DataSet
        Dim Mydataset As DataSet = Nothing
        Try
            Dim cmd(,) As String = Nothing
            Dim i As Integer = 0
            For Each line In Content.Split("▓"c)
                If line.Trim <> "" Then
                    Dim list() As String = line.Split("◆"c)
                    If list(0).Trim <> "" Then
                        If Not booCheckNewChap(list(0).Trim) Then
                            ' ReDim Preserve can only grow the last dimension, which is why
                            ' records sit in the second index. If no line is new, cmd stays
                            ' Nothing and is still handed on.
                            ReDim Preserve cmd(15, i)
                            cmd(0, i) = "BC_BOOK〓" + _BOOK_ID
                            cmd(1, i) = "BC_TITLE〓" + list(0).Trim
                            cmd(2, i) = "BC_TYPE〓" + mBookContent.Split("▓"c)(1)
                            cmd(3, i) = "BC_SIZE〓" + list(3).Trim
                            cmd(4, i) = "BC_CONTENT〓"
                            cmd(5, i) = "BC_LINK〓" + list(1).Trim
                            cmd(6, i) = "BC_WEB〓" + mBookContent.Split("▓"c)(2)
                            cmd(7, i) = "BC_SCROE〓0"
                            cmd(8, i) = "BC_DATE〓" + list(2).Trim
                            cmd(9, i) = "BC_BOLD〓1"
                            cmd(10, i) = "BC_FLAG〓0"
                            cmd(11, i) = "BC_STATUS〓0"
                            ' The sort suffix is the record's index in this batch, e.g. the third
                            ' record gets 000002, so a batch keeps its list order.
                            cmd(12, i) = "BC_SORT〓" + Format(Now, "yyyyMMddHHmmss") + Format((i), "000000")
                            cmd(13, i) = "BC_CREATE_DATE〓" + Format(Now, "yyyy-MM-dd HH:mm:ss")
                            cmd(14, i) = "BC_UPDATE_DATE〓" + Format(Now, "yyyy-MM-dd HH:mm:ss")
                            cmd(15, i) = "BC_USER〓" + sysParams(1)
                            i += 1
                        End If

                    End If
                End If
            Next
            Dim Form As New DatabaseBackDo
            Form.mType = "ChapUpdate_add"
            Form.mForm = mfrmNovelConetnt
            Form.mTable = "TBOOK_CONTENT"
            Form.mKey = "BC_ID"
            Form.mValue = cmd

            Form.startRunBGSearch()
        Catch ex As Exception
            ' Failures are written to the log file rather than shown.
            DBBase.ApplicationLog.WriteToFile(sysParams, ex, " mulAdd_TBOOK_CONTENT", Nothing)
        End Try
        Return Mydataset
    End Function


    ''' <summary>
    ''' Returns True when the title already appears in grid column 1, scanning every row; the caller
    ''' inserts only on False.
    ''' </summary>
    Private Function booCheckNewChap(ByVal Title As String) As Boolean
        Dim bolIsNewChap As Boolean = False
        For i As Integer = 0 To _DVList.Rows.Count - 1
            If Title = _DVList.Rows(i).Cells(1).Value.ToString Then
                bolIsNewChap = True
                Exit For
            End If
        Next

        Return bolIsNewChap
    End Function
End Class
