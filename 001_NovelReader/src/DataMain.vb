Imports System
Imports System.IO
Imports System.Drawing
Imports System.Data
Imports DBBase

''' <summary>
''' Shows one book's chapters in a grid and the selected chapter as text or as downloaded pictures,
''' fetching and storing them along the way. A single BackgroundWorker is restarted from its own
''' completed handler to form a chain. With mDo set it loads stored chapters from TBOOK_CONTENT.
''' Otherwise it fetches _URL, first as a chapter list (mType "list", parsed by getList) and then
''' one chapter per run (mType "content", row mRows). The fields mDo, mType, mRows, _URL and mImage
''' carry that state between runs. Timer1 drains image URLs one file at a time through downloader,
''' and Timer2 reruns the list check when auto-update is ticked.
''' </summary>
Public Class DataMain
    ''' <summary>
    ''' Gate for stratDownFile, which returns at once while this is False; the download-completed
    ''' handler and the end of the image list both set it back to True.
    ''' </summary>
    Dim _IsPaused As Boolean = True
    Dim [error] As ErrorProvider
    ''' <summary>
    ''' Image URLs collected from picture chapters, joined by ▓. stratDownFile splits it on ▓ and
    ''' reads the entry at iImage, so entries are only appended while downloads run, never removed.
    ''' </summary>
    Private mImage As String = ""
    ''' <summary>
    ''' Index into the ▓-split mImage of the next image to handle. It is advanced before a download
    ''' starts, so UpdateProgress shows the 1-based number of the file in flight.
    ''' </summary>
    Private iImage As Integer = 0
    ''' <summary>
    ''' Count of new chapters that getList appended to a stored book. When above zero the chapters
    ''' are saved and the tab caption reports the count.
    ''' </summary>
    Private mUpdate As Integer = 0
    Private m_currentToolStripRenderer As System.Windows.Forms.ToolStripRenderer
    Private m_currentProfessionalColorTable As BSE.Windows.Forms.ProfessionalColorTable
    ''' <summary>
    ''' Parsing mode handed to BookGet.getBookChap: "list" turns the fetched page into a chapter
    ''' list, "content" into the text of the chapter at row mRows. getList switches it to "content"
    ''' and Timer2 resets it to "list".
    ''' </summary>
    Private mType As String = "list"
    ''' <summary>
    ''' Grid row whose chapter is being fetched; it doubles as ProgressBar1.Value, whose Maximum is
    ''' RowCount - 1.
    ''' </summary>
    Private mRows As Integer = 0
    ''' <summary>
    ''' Checked before each next chapter fetch and on every Timer1 tick; setting it True ends both
    ''' the content chain and the image downloads.
    ''' </summary>
    Public mCancel As Boolean = False
    ''' <summary>
    ''' Selects the worker's job. An empty string fetches _URL. Any other value loads the stored
    ''' chapters of BOOKID and is replaced by "getds", so the completed handler knows the result is
    ''' a DataSet.
    ''' </summary>
    Dim mDo As String = ""
    Public mRead As Boolean = False
    ''' <summary>
    ''' Timer2 tick counter. At the designer's 1000 ms interval the list check reruns after 201
    ''' ticks, a little over three minutes.
    ''' </summary>
    Dim mITime As Integer = 0
    ''' <summary>
    ''' Copy of the starting URL, needed because _URL is overwritten with each chapter link and each
    ''' next thread page; Timer2 restores _URL from it.
    ''' </summary>
    Private url_source As String = ""

    ''' <summary>
    ''' Page the next worker run fetches; it starts as the book's list page and moves to one chapter
    ''' link per run.
    ''' </summary>
    Private _URL As String = ""
    ''' <summary>
    ''' "tianya" switches the completed handler to thread parsing. It also decides column 5's name
    ''' in ini_TreeGridView ("更新时间" when empty, "作者" otherwise), so it must be set before Load.
    ''' </summary>
    Private _TYPE As String = ""
    ''' <summary>
    ''' Empty while the book has not been saved. ToolStripButton2_Click fills it with the new B_ID,
    ''' after which later saves add only rows without an id.
    ''' </summary>
    Private _BOOK_ID As String = ""
    Private _Title As String = ""
    ''' <summary>
    ''' Tab whose caption shows download progress and update counts. The content loop writes to it
    ''' on every chapter, so it must be set before a URL is loaded.
    ''' </summary>
    Private _TabItem As TabPage
    ''' <summary>
    ''' Read by DataList_Load, which copies it into url_source and starts fetching only when it is
    ''' not empty.
    ''' </summary>
    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property

    Public Property TYPE() As String
        Get
            Return _TYPE
        End Get
        Set(ByVal value As String)
            _TYPE = value
        End Set
    End Property

    ''' <summary>
    ''' A non-empty value at load time makes the control open the stored book first and then check
    ''' the site for new chapters.
    ''' </summary>
    Public Property BOOKID() As String
        Get
            Return _BOOK_ID
        End Get
        Set(ByVal value As String)
            _BOOK_ID = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property
    Public Property TabItem() As TabPage
        Get
            Return _TabItem
        End Get
        Set(ByVal value As TabPage)
            _TabItem = value
        End Set
    End Property



    ''' <summary>
    ''' Builds the grid columns, restores the text view's zoom and font from settings, and starts
    ''' the worker when a URL is set; with an empty URL the control stays idle.
    ''' </summary>
    Private Sub DataList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ini_TreeGridView(DVList)
        clsIme.SetIme(Me)
        texteditorDetail.ZoomFactor = My.Settings.TextSize
        texteditorDetail.Font = My.Settings.DefaultFont
        ' Copying BOOKID here is what sends the first worker run to the database instead of the
        ' web.
        mDo = _BOOK_ID

        If mDo = "" Then
            ProgressBar1.Text = "下载中..."
        Else
            ProgressBar1.Text = "打开中..."
        End If
        Me.url_source = _URL
        If _URL <> "" Then
            ' The worker's handlers are attached only here, so a run started before Load has seen
            ' a URL would raise no completed handler of this control.
            iniBackGroundSearch()
            startRunBGSearch()
            ProgressBar1.Visible = True
        End If
        texteditorDetail.Focus()
        Application.DoEvents()
    End Sub

#Region "Background Search"

    ''' <summary>
    ''' One worker serves every step of the chain; its DoWork and RunWorkerCompleted handlers are
    ''' attached once by iniBackGroundSearch.
    ''' </summary>
    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    Dim mSearchUrl As String = ""
    Dim mSearchLink As String = ""
    Private Sub iniBackGroundSearch()
        Me.m_AsyncWorkerSearch.WorkerReportsProgress = True
        Me.m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler Me.m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler Me.m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub
    ''' <summary>
    ''' Runs off the UI thread and does only the slow part: the raw HTML of _URL when mDo is empty,
    ''' else the stored chapter DataSet. All grid changes wait for the completed handler.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As System.ComponentModel.BackgroundWorker
            worker = TryCast(sender, System.ComponentModel.BackgroundWorker)

            If mDo = "" Then
                e.Result = GetSourceHtml(_URL)
            Else
                ' The completed handler tests for "getds" to treat e.Result as a DataSet. Any
                ' later run while mDo is non-empty reloads from the database again.
                mDo = "getds"

                e.Result = getBookChap()
            End If

        Catch ex As Exception
            ' The exception stops here, so the completed handler receives no Error and a Nothing
            ' Result.
            ShowStandardError(ex, "bwAsyncSearch_DoWork Datamain")
        End Try

    End Sub

    ''' <summary>
    ''' Returns every stored chapter of BOOKID, with single quotes in the id doubled. They come
    ''' oldest first by BC_SORT, or newest first when My.Settings.Sort is on. On failure it reports
    ''' the error and returns Nothing.
    ''' </summary>
    Private Function getBookChap() As DataSet
        getBookChap = Nothing
        Try
            Dim strSQL As String = ""
            If My.Settings.Sort = False Then
                strSQL = "SELECT BC_ID, BC_BOOK, BC_TITLE, BC_TYPE, BC_SIZE, BC_CONTENT, BC_LINK, BC_WEB, BC_SCROE, BC_DATE, BC_BOLD, BC_FLAG, BC_STATUS, BC_SORT, BC_CREATE_DATE, BC_UPDATE_DATE, BC_USER FROM TBOOK_CONTENT WHERE BC_BOOK = '" & Replace(BOOKID, "'", "''") & "'" & "ORDER BY BC_SORT"
            Else
                strSQL = "SELECT BC_ID, BC_BOOK, BC_TITLE, BC_TYPE, BC_SIZE, BC_CONTENT, BC_LINK, BC_WEB, BC_SCROE, BC_DATE, BC_BOLD, BC_FLAG, BC_STATUS, BC_SORT, BC_CREATE_DATE, BC_UPDATE_DATE, BC_USER FROM TBOOK_CONTENT WHERE BC_BOOK = '" & Replace(BOOKID, "'", "''") & "' ORDER BY BC_SORT desc"
            End If

            getBookChap = AppDB.getDataSet(sysParams, strSQL)

        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Function
    ''' <summary>
    ''' Starts the next run of the chain. A call while the worker is busy starts nothing and only
    ''' raises its cancellation request, which DoWork never reads. Calls from the completed handler
    ''' do start a run, since the worker is no longer busy when that event is raised.
    ''' </summary>
    Public Sub startRunBGSearch()
        Try
            If Me.m_AsyncWorkerSearch.IsBusy Then
                Me.m_AsyncWorkerSearch.CancelAsync()
                Return
            End If
            Me.m_AsyncWorkerSearch.RunWorkerAsync()

        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after each worker run and decides the next step, mostly by restarting
    ''' the worker. Thread pages chain through strNext, and "getds" chains into a list check. List
    ''' and content results chain through getList and the mRows loop.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            Dim fontBold As New Font(Me.DVList.DefaultCellStyle.Font, FontStyle.Bold)
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
            Else
                ' The centre picture is a loading banner; the first result of any kind hides it.
                If TableLayoutPanel1.Visible Then TableLayoutPanel1.Visible = False
                If e.Cancelled Then
                    Return
                Else
                    ' Rebuilds the fixed 14 columns if they were cleared; every Rows.Add below
                    ' depends on their order.
                    If DVList.ColumnCount < 1 Then
                        DVList.Columns.Clear()
                        ini_TreeGridView(DVList)
                        setDVTaskWidth(DVList)
                    End If
                    Select Case Me._TYPE
                        Case "tianya"
                            Me.Panel1.Text = "只看楼主 - 当前显示默认为 楼主 帖子的合集"
                            If Me.ToolStripDropDownButton2.Visible = False Then
                                Me.ToolStripDropDownButton2.Visible = True
                            End If
                            ' TianYaContent returns records separated by ◆, with fields separated
                            ' by ▓. Fields 1, 3, 4, 5 and 6 are read below as link, next page,
                            ' title, text and a "1" marking a thread-starter post.
                            If e.Result.ToString <> "" Then
                                Dim strContent As String = ""
                                Dim bg As New VIPSearch.BookGet
                                strContent = bg.TianYaContent(_URL, e.Result.ToString, "")
                                Dim arrContent() As String = strContent.Split("◆")
                                Dim li As Integer = 0

                                Dim strNext As String = ""
                                Try
                                    For Each content As String In arrContent
                                        ' Records without ▓ are skipped, so text before or after
                                        ' the ◆ separators adds no row.
                                        If content.IndexOf("▓") > -1 Then
                                            Dim arrP() As String = content.Split("▓")
                                            ' Only the first record's field 3 is taken as the next
                                            ' page address.
                                            If strNext = "" Then
                                                strNext = arrP(3)
                                            End If
                                            If arrP(6) = "1" Then
                                                ' Values follow the 14-column order set in
                                                ' ini_TreeGridView. The sort key is the current time
                                                ' as yyyyMMddHHmmss plus li as six digits, so the
                                                ' thirteenth record ends in 000012 and posts keep
                                                ' page order. Starter posts are also appended to the
                                                ' text view.
                                                Me.DVList.Rows.Add(ImageListFlag.Images(0), arrP(4).Trim, ImageListFlag.Images(3), arrP(5).Length, 0, "楼主", ImageListFlag.Images(9), "1", Format(Now, "yyyyMMddHHmmss") & Format(li, "000000"), arrP(1), "0", arrP(5), "0", "")
                                                Me.DVList.Rows(Me.DVList.RowCount - 1).Cells(5).Style.ForeColor = Color.Red
                                                Me.DVList.Rows(Me.DVList.RowCount - 1).Cells(3).Style.ForeColor = Color.Red
                                                texteditorDetail.AppendText(arrP(4) & vbNewLine & arrP(5) & vbNewLine)
                                            Else
                                                Me.DVList.Rows.Add(ImageListFlag.Images(0), arrP(4).Trim, ImageListFlag.Images(3), arrP(5).Length, 0, "回复", ImageListFlag.Images(9), "1", Format(Now, "yyyyMMddHHmmss") & Format(li, "000000"), arrP(1), "0", arrP(5), "0", "")
                                            End If
                                            Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.Font = fontBold
                                            li += 1
                                        End If
                                    Next
                                Catch ex As Exception
                                    ShowStandardError(ex, "tianya dowith")
                                End Try
                                ' Each page with a next address fetches that page, so a whole
                                ' thread loads page by page; the progress bar is hidden only when
                                ' a page yields no next address.
                                If strNext <> "" Then
                                    _URL = strNext
                                    startRunBGSearch()
                                Else
                                    Me.ProgressBar1.Visible = False
                                End If

                            End If

                        Case Else
                            Select Case mDo
                                Case ""
                                    Dim strRead As String = ""
                                    Dim bg As New VIPSearch.BookGet
                                    ' The unparsed HTML goes to BookGet.getBookChap with mType,
                                    ' which returns either the ▓/◆ chapter list or one chapter's
                                    ' text.
                                    strRead = bg.getBookChap(_URL, e.Result.ToString, mType)

                                    Select Case mType
                                        Case "list"
                                            getList(strRead)
                                        Case "content"
                                            ' A result starting with "images:" is a picture
                                            ' chapter. The full string is kept as its content for
                                            ' show_ImageControl. With the "images:▓" prefix
                                            ' removed it joins mImage, e.g. "images:▓u1▓u2" adds
                                            ' "u1▓u2", and Timer1 starts draining it.
                                            If Strings.Left(strRead, 7) = "images:" Then
                                                Me.DVList.Rows(mRows).Cells(" ").Value = ImageListFlag.Images(14)
                                                Me.DVList.Rows(mRows).Cells("content").Value = strRead
                                                mImage &= strRead.Replace("images:▓", "")
                                                Me.Timer1.Enabled = True

                                            Else
                                                Me.DVList.Rows(mRows).Cells("content").Value = strRead
                                                Me.DVList.Rows(mRows).Cells("字数").Value = strRead.Length.ToString

                                            End If
                                            ' The row counts as downloaded: status image 9 and
                                            ' download "1", the same pair a stored row with
                                            ' BC_STATUS 1 gets in the "getds" branch.
                                            Me.DVList.Rows(mRows).Cells("状态").Value = ImageListFlag.Images(9)
                                            Me.DVList.Rows(mRows).Cells("download").Value = "1"

                                            ' Advance; once mRows passes the last index every row
                                            ' has been fetched.
                                            mRows += 1
                                            If _BOOK_ID <> "" Then
                                                While mRows <= Me.DVList.RowCount - 1 AndAlso Me.DVList.Rows(mRows).Cells("content").Value.ToString.Trim <> ""
                                                    mRows += 1
                                                End While
                                            End If

                                            If mRows > Me.DVList.RowCount - 1 Then

                                                ' Timer2 starts counting toward the next automatic
                                                ' list check, which it runs only while the
                                                ' auto-update menu item is checked.
                                                Me.Timer2.Enabled = True

                                                Me.Panel1.Text = "内容下载完成"
                                                If mImage <> "" Then
                                                    ' The picture count is the number of ▓-separated
                                                    ' entries in mImage.
                                                    Me.Panel1.Text &= " 图片：" & mImage.Split("▓").Length.ToString
                                                End If
                                                Me.ProgressBar1.Visible = False
                                                ' A new book is saved as soon as its chapters are
                                                ' in. A successful save assigns _BOOK_ID, so the
                                                ' following block also runs in the same pass.
                                                ' mUpdate is still 0 for a new book, so that block
                                                ' only rewrites the status text.
                                                If _BOOK_ID = "" Then
                                                    Me.ToolStripButton2.Visible = True
                                                    Me.ToolStripSeparator7.Visible = True
                                                    Me.ToolStripButton2_Click(Nothing, Nothing)
                                                End If

                                                If _BOOK_ID <> "" Then
                                                    Me.ProgressBar1.Visible = False
                                                    Me.Panel1.Text = "检查及更新完成 ,有 " & mUpdate.ToString & " 节更新,请点击标题排序切换到最新章节!"
                                                    Me.Timer2.Enabled = True
                                                    ' For a stored book only the appended chapters are
                                                    ' saved, since mulAdd_TBOOK_CONTENT adds only rows
                                                    ' that have no id yet.
                                                    If mUpdate > 0 Then
                                                        Me.ToolStripButton2_Click(Nothing, Nothing)
                                                        _TabItem.Text = _Title & "(更新" & mUpdate.ToString & "章)"
                                                        _TabItem.Refresh()

                                                    End If
                                                End If
                                            Else
                                                ' A cancel request ends the chain here, before the
                                                ' next chapter is requested.
                                                If mCancel Then Exit Sub
                                                Me.ProgressBar1.Value = mRows
                                                ' Both numbers are shown 1-based: with 10 rows
                                                ' Maximum is 9, and mRows 4 shows "5 / 10".
                                                Me.ProgressBar1.Text = (ProgressBar1.Value + 1).ToString & " / " & (ProgressBar1.Maximum + 1).ToString
                                                _TabItem.Text = _Title & "(" & (ProgressBar1.Value + 1).ToString & "/" & (ProgressBar1.Maximum + 1).ToString & ")"
                                                If _BOOK_ID <> "" Then


                                                    ' Stored books skip rows that already have content,
                                                    ' so only chapters added by getList are fetched.
                                                    While Me.DVList.Rows(mRows).Cells("content").Value.ToString.Trim <> ""
                                                        mRows += 1

                                                    End While

                                                    _URL = Me.DVList.Rows(mRows).Cells("link").Value.ToString

                                                Else
                                                    _URL = Me.DVList.Rows(mRows).Cells("link").Value.ToString
                                                End If

                                                ' Status image 7 marks the row whose chapter is now
                                                ' being fetched.
                                                Me.DVList.Rows(mRows).Cells("状态").Value = ImageListFlag.Images(7)
                                                ' Fetches the chapter at _URL; the result comes back
                                                ' here with mType still "content".
                                                startRunBGSearch()

                                            End If
                                    End Select
                                Case "getds"
                                    ' The worker returned getBookChap's DataSet. A failed query
                                    ' gives Nothing and an empty book gives no rows; both leave
                                    ' the grid as it was.
                                    Dim ds As DataSet = CType(e.Result, DataSet)
                                    If Not ds Is Nothing Then
                                        If ds.Tables(0).Rows.Count > 0 Then
                                            Me.DVList.Rows.Clear()
                                            For Each dr As DataRow In ds.Tables(0).Rows
                                                ' Stored codes pick images by offset. BC_FLAG 0 or 1
                                                ' picks image 0 or 1, BC_BOLD adds 2 and BC_STATUS
                                                ' adds 8. A downloaded row (status 1) therefore
                                                ' shows image 9, the same as a freshly fetched one.
                                                Me.DVList.Rows.Add(ImageListFlag.Images(CInt(dr("BC_FLAG").ToString)), dr("BC_TITLE").ToString, ImageListFlag.Images(CInt(dr("BC_BOLD").ToString) + 2), dr("BC_SIZE").ToString, CInt(dr("BC_SCROE").ToString), dr("BC_DATE").ToString, ImageListFlag.Images(CInt(dr("BC_STATUS").ToString) + 8), dr("BC_BOLD").ToString, dr("BC_SORT").ToString, dr("BC_LINK").ToString, dr("BC_STATUS").ToString, dr("BC_CONTENT").ToString, dr("BC_FLAG").ToString, dr("BC_ID").ToString)
                                                If dr("BC_BOLD").ToString <> "0" Then Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.Font = fontBold
                                                If dr("BC_FLAG").ToString <> "0" Then Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.ForeColor = Color.Red

                                            Next
                                        End If
                                    End If
                                    ' With mDo cleared and mType still "list" from initialisation,
                                    ' the next run fetches the book's list page so getList can
                                    ' append chapters newer than the stored ones.
                                    mDo = ""
                                    startRunBGSearch()
                                    Me.ProgressBar1.Text = "检查更新中..."

                            End Select
                    End Select

                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch1_RunWorkerCompleted")
        End Try

    End Sub


    ''' <summary>
    ''' Parses a chapter list: entries are separated by ▓, fields by ◆ (title, link, the column-5
    ''' value, size). A new book fills a frmChap picker and adds the ticked chapters. A stored book
    ''' appends only entries after its newest stored title. Either way it then switches to content
    ''' mode and fetches the first row without content.
    ''' </summary>
    Private Sub getList(ByVal Result As String)
        Dim fontBold As New Font(Me.DVList.DefaultCellStyle.Font, FontStyle.Bold)
        Dim iAdd As Integer = 0
        Dim efrmChap As New frmChap
        Dim booFull As Boolean = False
        Dim strNext As String = ""
        Try
            Dim arrList() As String = Result.Split("▓")
            For Each list As String In arrList
                ' Blank entries and entries with an empty title are skipped and do not advance
                ' iAdd.
                If list.Trim <> "" Then
                    Dim arrList1() As String = list.Split("◆")
                    If arrList1(0).Trim <> "" Then
                        If _BOOK_ID = "" Then
                            efrmChap.DVList.Rows.Add(True, arrList1(0), arrList1(1), arrList1(2), arrList1(3))
                        Else
                            ' The append test runs before the match test, so the entry equal to
                            ' the newest stored title is not added again; only entries after it
                            ' are.
                            If booFull = True Then
                                Me.DVList.Rows.Add(ImageListFlag.Images(0), arrList1(0), ImageListFlag.Images(3), arrList1(3), 0, arrList1(2), ImageListFlag.Images(8), "1", Format(Now, "yyyyMMddHHmmss") & Format(iAdd, "000000"), arrList1(1), "0", "", "0", "")
                                Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.Font = fontBold
                                Me.DVList.Rows(Me.DVList.RowCount - 1).Cells(5).Style.ForeColor = Color.Red
                                mUpdate = mUpdate + 1
                            End If
                            If booFull = False Then
                                If strNext = "" Then
                                    ' The newest stored chapter is whichever of the first and last
                                    ' rows has the larger sort key, so this works in either grid
                                    ' order; its title is looked up only once.
                                    If CDec(Me.DVList.Rows(0).Cells(8).Value.ToString) > CDec(Me.DVList.Rows(Me.DVList.RowCount - 1).Cells(8).Value.ToString) Then
                                        strNext = Me.DVList.Rows(0).Cells(1).Value.ToString
                                    Else
                                        strNext = Me.DVList.Rows(Me.DVList.RowCount - 1).Cells(1).Value.ToString
                                    End If
                                End If

                                ' If no site entry matches that title, booFull stays False and
                                ' nothing is appended.
                                If strNext = arrList1(0) Then booFull = True
                            End If

                        End If
                        ' Counts every kept entry, so an appended row's sort key suffix is its
                        ' position in the site list, which keeps the new keys in site order.
                        iAdd += 1
                    End If
                End If
            Next
            ' Restarts the suffix counter for the rows taken from the picker.
            iAdd = 0
            If _BOOK_ID = "" Then

                efrmChap.Text = _Title & " 共 " & efrmChap.DVList.RowCount.ToString & " 章,请选择需要下载的章节！"
                efrmChap.DVList.CurrentCell = efrmChap.DVList.Rows(efrmChap.DVList.RowCount - 1).Cells(1)
                efrmChap.ShowDialog()
                ' A cancelled picker returns here with the grid empty and mType still "list", so
                ' no content fetch starts.
                If efrmChap.booOK = False Then Exit Sub

                For i As Integer = 0 To efrmChap.DVList.RowCount - 1
                    If efrmChap.DVList.Rows(i).Cells(0).Value = True Then
                        ' Picker cells 1 to 4 hold title, link, column-5 value and size; they are
                        ' remapped here into the grid's column order.
                        Me.DVList.Rows.Add(ImageListFlag.Images(0), efrmChap.DVList.Rows(i).Cells(1).Value.ToString, ImageListFlag.Images(3), efrmChap.DVList.Rows(i).Cells(4).Value.ToString, 0, efrmChap.DVList.Rows(i).Cells(3).Value.ToString, ImageListFlag.Images(8), "1", Format(Now, "yyyyMMddHHmmss") & Format(iAdd, "000000"), efrmChap.DVList.Rows(i).Cells(2).Value.ToString, "0", "", "0", "")
                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.Font = fontBold
                        iAdd += 1
                    End If
                Next
                ' The picker's check box asks for newest first. Tag is set to "" so the next title
                ' header click in DVList_CellClick sorts ascending.
                If efrmChap.CheckBox1.Checked = True Then
                    Me.DVList.Columns(8).Tag = ""
                    Me.DVList.Sort(Me.DVList.Columns(8), System.ComponentModel.ListSortDirection.Descending)
                    Me.DVList.Columns(1).HeaderText = "标题 ↓"
                End If
            Else
                ' Stored books follow the saved sort preference instead of the picker.
                If My.Settings.Sort Then
                    Me.DVList.Columns(8).Tag = ""
                    Me.DVList.Sort(Me.DVList.Columns(8), System.ComponentModel.ListSortDirection.Descending)
                    Me.DVList.Columns(1).HeaderText = "标题 ↓"
                End If
            End If
            Call efrmChap.Dispose()
            ' The row count is appended after a space. stratDownFile and show_ImageControl cut
            ' panelTitle.Text at its first space, so the count does not reach the image folder
            ' name.
            panelTitle.Text &= " ( " & Me.DVList.RowCount.ToString & " )"
            If Me.DVList.RowCount > 0 Then
                Me.Panel1.Text = "正在下载文章内容..."
                Me.ProgressBar1.Visible = True
                Try
                    ' Maximum is RowCount - 1 so that ProgressBar1.Value can equal mRows directly.
                    Me.ProgressBar1.Maximum = Me.DVList.RowCount - 1
                    Me.ProgressBar1.Value = mRows
                    Me.ProgressBar1.Text = ProgressBar1.Value.ToString & " / " & (ProgressBar1.Maximum + 1).ToString
                Catch ex As Exception

                End Try
                mType = "content"
                If _BOOK_ID <> "" Then
                    ' For a stored book, finds the first row still lacking content. If every row
                    ' has content there is nothing to fetch, and the check ends here with the
                    ' status and Timer2 set as after a full download.
                    While Me.DVList.Rows(mRows).Cells("content").Value.ToString.Trim <> ""
                        mRows += 1
                        If mRows > Me.DVList.RowCount - 1 Then
                            Me.ProgressBar1.Visible = False
                            Me.Panel1.Text = "检查及更新完成"
                            Me.Timer2.Enabled = True
                            If mUpdate > 0 Then
                                _TabItem.Text = _Title & "(New" & mUpdate.ToString & "章)"
                            End If
                            Exit Sub
                        End If
                    End While
                    _URL = Me.DVList.Rows(mRows).Cells("link").Value.ToString
                Else
                    _URL = Me.DVList.Rows(mRows).Cells("link").Value.ToString
                End If


                ' Marks the row being fetched, lets the grid repaint, and starts the first chapter
                ' run.
                Me.DVList.Rows(mRows).Cells("状态").Value = ImageListFlag.Images(7)
                Application.DoEvents()
                startRunBGSearch()

            End If
        Catch ex As Exception
            ShowStandardError(ex, "getList")
        End Try


    End Sub

    ''' <summary>
    ''' Linear search of the title column for an exact match. It returns True on the first hit, and
    ''' False when the title is absent or a row read fails.
    ''' </summary>
    Private Function booChapTrue(ByVal Chap As String) As Boolean
        booChapTrue = False
        Try
            For i As Integer = 0 To Me.DVList.RowCount - 1
                If Chap = Me.DVList.Rows(i).Cells(1).Value.ToString Then
                    booChapTrue = True
                    Exit Function
                End If
            Next
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Sets the grid style and the fixed 14 columns, and returns at once if columns already exist.
    ''' Code elsewhere addresses columns both by index (1 title, 8 sort, 13 id) and by name, so
    ''' order and names must stay in step.
    ''' </summary>
    Private Sub ini_TreeGridView(ByVal myDVData As DataGridView)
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
            .ReadOnly = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(234, 246, 250)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(98, 148, 204)
            .DefaultCellStyle.SelectionForeColor = Color.White
            With myDVData
                .AllowUserToAddRows = False

                ' Column 4 is a RatingColumn from CustomDataGridViewColumn; the rest are plain
                ' image or text columns.
                .Columns.AddRange(New DataGridViewColumn() {New DataGridViewImageColumn(), New DataGridViewTextBoxColumn(), New DataGridViewImageColumn(), New DataGridViewTextBoxColumn, New CustomDataGridViewColumn.RatingColumn, New DataGridViewTextBoxColumn(), New DataGridViewImageColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn()})
                ' The two image columns are named with one and two spaces: " " for the flag icon
                ' and "  " for the bookmark icon. Both are addressed by those names.
                .Columns(0).Name = " "
                .Columns(1).Name = "标题"
                .Columns(2).Name = "  "
                .Columns(3).Name = "字数"
                .Columns(4).Name = "评分"
                If Me._TYPE = "" Then
                    .Columns(5).Name = "更新时间"
                Else
                    .Columns(5).Name = "作者"
                End If

                .Columns(6).Name = "状态"
                .Columns(7).Name = "bold"
                ' Hidden columns hold per-row data: bold, the sort key, the chapter link, the
                ' download mark, the full chapter text, the flag, and the database id (empty until
                ' saved).
                .Columns(8).Name = "sort"
                .Columns(9).Name = "link"
                .Columns(10).Name = "download"
                .Columns(11).Name = "content"
                .Columns(12).Name = "flag"
                .Columns(13).Name = "id"
                .Columns(7).Visible = False
                .Columns(8).Visible = False
                .Columns(9).Visible = False
                .Columns(10).Visible = False
                .Columns(11).Visible = False
                .Columns(12).Visible = False
                .Columns(13).Visible = False

                .Columns(0).SortMode = DataGridViewColumnSortMode.Automatic
                ' The title header is not auto-sortable because DVList_CellClick sorts on the
                ' hidden sort column when it is clicked.
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(5).DefaultCellStyle.ForeColor = Color.FromArgb(76, 97, 143)
                .Columns(1).DefaultCellStyle.ForeColor = Color.FromArgb(76, 97, 143)
                .Columns(3).DefaultCellStyle.ForeColor = Color.FromArgb(76, 97, 143)
                .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With


        End With

        setDVTaskWidth(myDVData)
    End Sub

    ''' <summary>
    ''' Fixed widths except title and size, which scale with the grid: at 935 pixels, 935/2.8 gives
    ''' 334 and 935/8 gives 117 after conversion to Integer.
    ''' </summary>
    Private Sub setDVTaskWidth(ByVal myDVData As DataGridView)
        With myDVData
            .Columns(0).Width = 20
            .Columns(1).Width = .Width / 2.8
            .Columns(2).Width = 25
            .Columns(3).Width = .Width / 8
            .Columns(4).Width = 50
            .Columns(5).Width = 130
            .Columns(6).Width = 50
        End With
    End Sub

    ''' <summary>
    ''' Handles header clicks and row selection. DVList_SelectionChanged also calls it with e as
    ''' Nothing. Reading e.RowIndex then throws, the empty Catch swallows it, and execution goes on
    ''' to show the current row.
    ''' </summary>
    Private Sub DVList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellClick
        Try
            If e.RowIndex = -1 Then
                Select Case e.ColumnIndex
                    Case 1 '标题 排序
                        ' Tag is the sort-direction flag. Nothing means the next click sorts
                        ' newest first and sets Tag to "". "" means the next click sorts oldest
                        ' first and clears it.
                        If Me.DVList.Columns(8).Tag IsNot Nothing Then
                            Me.DVList.Columns(8).Tag = Nothing
                            Me.DVList.Sort(Me.DVList.Columns(8), System.ComponentModel.ListSortDirection.Ascending)
                            Me.DVList.Columns(1).HeaderText = "标题 ↑"
                        Else
                            Me.DVList.Columns(8).Tag = ""
                            Me.DVList.Sort(Me.DVList.Columns(8), System.ComponentModel.ListSortDirection.Descending)
                            Me.DVList.Columns(1).HeaderText = "标题 ↓"
                        End If
                End Select
                Exit Sub
            End If
        Catch ex As Exception

        End Try

        Try
            Dim fontRegue As Font
            ' A click on the bookmark column toggles the bold mark and stores BC_BOLD. A click
            ' elsewhere only clears the mark, so opening a chapter marks it read.
            If Me.DVList.CurrentCell.ColumnIndex = 2 Then
                '书签
                If Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "1" Then
                    fontRegue = New Font(Me.DVList.DefaultCellStyle.Font, FontStyle.Regular)
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "0"
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).DefaultCellStyle.Font = fontRegue
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("  ").Value = ImageListFlag.Images(2)
                    update_BookTable("TBOOK_CONTENT", "BC_ID", Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("ID").Value.ToString, "BC_BOLD", "0", "")
                Else
                    Dim fontBold As New Font(Me.DVList.DefaultCellStyle.Font, FontStyle.Bold)
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "1"
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).DefaultCellStyle.Font = fontBold
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("  ").Value = ImageListFlag.Images(3)
                    update_BookTable("TBOOK_CONTENT", "BC_ID", Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("ID").Value.ToString, "BC_BOLD", "1", "")
                End If
            Else

                If Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "1" Then
                    fontRegue = New Font(Me.DVList.DefaultCellStyle.Font, FontStyle.Regular)
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "0"
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).DefaultCellStyle.Font = fontRegue
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("  ").Value = ImageListFlag.Images(2)
                    update_BookTable("TBOOK_CONTENT", "BC_ID", Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("ID").Value.ToString, "BC_BOLD", "0", "")
                End If
            End If
            texteditorDetail.ZoomFactor = My.Settings.TextSize
            If Panel3.Visible = False Then Panel3.Visible = True
            ' Picture chapters store "images:▓" followed by their URLs, so they go to the image
            ' viewer and the text view is hidden.
            If Strings.Left(Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString, 8) = "images:▓" Then
                Me.texteditorDetail.Visible = False
                show_ImageControl(Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString)
            Else
                Me.texteditorDetail.Visible = True
                Me.texteditorDetail.Text = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString
                texteditorDetail.Focus()
                Me.texteditorDetail.SelectionStart = 1
            End If
            DVList.Focus()
            ' Panel1.Tag keeps the plain title, which the full-screen reader in
            ' ToolStripButton3_Click uses as its title.
            Me.Panel1.Text = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("标题").Value.ToString & " （ 字数：" & Me.texteditorDetail.Text.Length.ToString & " )"
            Me.Panel1.Tag = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("标题").Value.ToString
            ' Once chapter fetching has begun, a chapter with no content asks for another fetch
            ' run; startRunBGSearch does nothing while a run is in progress.
            If Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString.Trim = "" AndAlso mType = "content" Then
                mDo = ""
                startRunBGSearch()
            End If
            Select Case Me.DVList.Columns(Me.DVList.CurrentCell.ColumnIndex).Name
                Case "bold"

            End Select
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' A click on the flag icon toggles flag between "0" and "1" and colours the row black or red.
    ''' It shows image 0 or 1 and stores BC_FLAG for the row's id.
    ''' </summary>
    Private Sub DVList_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            Select Case e.ColumnIndex
                Case 0
                    If Me.DVList.Rows(e.RowIndex).Cells("flag").Value = "1" Then
                        Me.DVList.Rows(e.RowIndex).Cells("flag").Value = "0"
                        Me.DVList.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Black
                    Else
                        Me.DVList.Rows(e.RowIndex).Cells("flag").Value = "1"
                        Me.DVList.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Red
                    End If
                    Me.DVList.CurrentCell.Value = ImageListFlag.Images(CInt(Me.DVList.Rows(e.RowIndex).Cells("flag").Value))
                    update_BookTable("TBOOK_CONTENT", "BC_ID", Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("ID").Value.ToString, "BC_FLAG", Me.DVList.Rows(e.RowIndex).Cells("flag").Value.ToString, "")
            End Select
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Reading keys: Space pages down (AllRead.MovePage), and the arrow keys move to the next or
    ''' previous chapter. Enter shows or hides the chapter list.
    ''' </summary>
    Private Sub texteditorDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
                    texteditorDetail.KeyDown
        Try
            If e.KeyCode = Keys.Space Then
                AllRead.MovePage(texteditorDetail, 1)
            ElseIf e.KeyCode = Keys.Right Then
                Me.ToolStripButton4_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Left Then
                Me.ToolStripButton5_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Return Then
                Me.ToolStripButton1_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub texteditorDetail_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub texteditorDetail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Shows or hides the list area and its splitter together, so the text view takes the space.
    ''' Image 11 is shown while the list is visible and 12 while it is hidden.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            Me.Panel2.Visible = Not Me.Panel2.Visible
            Me.splitterPanel5.Visible = Me.Panel2.Visible
            If Me.Panel2.Visible Then
                Me.ToolStripButton1.Image = Me.ImageListFlag.Images(11)
            Else
                Me.ToolStripButton1.Image = Me.ImageListFlag.Images(12)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Changes the text view's background for this control only; nothing is written to settings
    ''' here.
    ''' </summary>
    Private Sub BackcolorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackcolorToolStripMenuItem.Click
        Try
            Using dlg As New ColorDialog()
                dlg.Color = texteditorDetail.BackColor
                If dlg.ShowDialog() = DialogResult.OK Then
                    Me.texteditorDetail.BackColor = dlg.Color
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the previous row unless already on the first. Assigning CurrentCell raises
    ''' SelectionChanged, which runs DVList_CellClick for the new row first, so the display steps
    ''' below repeat for the same row.
    ''' </summary>
    Public Sub ToolStripButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Try

            If Me.DVList.CurrentCell.RowIndex > 0 Then
                Me.DVList.CurrentCell = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex - 1).Cells(0)
                If Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "1" Then
                    Dim fontBold As New Font(Me.DVList.DefaultCellStyle.Font, FontStyle.Regular)
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "0"
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).DefaultCellStyle.Font = fontBold
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("  ").Value = ImageListFlag.Images(2)
                End If
                ' Here Panel3 is shown for pictures and hidden for text, while the text view's own
                ' visibility is left as it is.
                If Strings.Left(Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString, 8) = "images:▓" Then
                    Panel3.Visible = True
                    show_ImageControl(Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString)
                Else
                    Panel3.Visible = False
                    Me.texteditorDetail.Text = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString
                    Me.texteditorDetail.SelectionStart = 1
                End If

                Me.Panel1.Text = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("标题").Value.ToString & " （ 字数：" & Me.texteditorDetail.Text.Length.ToString & " )"
                Me.Panel1.Tag = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("标题").Value.ToString

            End If
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the next row unless already on the last; the same SelectionChanged path as in
    ''' ToolStripButton5_Click applies.
    ''' </summary>
    Public Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Try

            If Me.DVList.CurrentCell.RowIndex < Me.DVList.RowCount - 1 Then
                Me.DVList.CurrentCell = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex + 1).Cells(0)
                If Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "1" Then
                    Dim fontBold As New Font(Me.DVList.DefaultCellStyle.Font, FontStyle.Regular)
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "0"
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).DefaultCellStyle.Font = fontBold
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("  ").Value = ImageListFlag.Images(2)

                End If
                If Strings.Left(Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString, 8) = "images:▓" Then
                    Panel3.Visible = True
                    show_ImageControl(Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString)
                Else
                    Panel3.Visible = False
                    Me.texteditorDetail.Text = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString
                    Me.texteditorDetail.SelectionStart = 1
                End If
                Me.Panel1.Text = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("标题").Value.ToString & " （ 字数：" & Me.texteditorDetail.Text.Length.ToString & " )"
                Me.Panel1.Tag = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("标题").Value.ToString
            End If
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The close icon sits in the search bar but hides the whole list area, Panel2.
    ''' </summary>
    Private Sub pbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbClose.Click
        Me.Panel2.Visible = False
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Me.ToolStripButton6.Checked = Not Me.ToolStripButton6.Checked
        Me.Panel2.Visible = Me.ToolStripButton6.Checked
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

#Region "下载图片"

    Private Delegate Sub ParamMethodInvoker(ByVal fileSize As Long, ByVal progressValue As Long, ByVal message As String)
    Private Delegate Sub UpdateStatusInvoker(ByVal successfull As Boolean, ByVal aborted As Boolean)
    Private Delegate Sub BooleanMethodInvoker(ByVal value As Boolean)
    ''' <summary>
    ''' Starts at most one image download per call. The file goes to bookImages under the
    ''' application folder, in a sub-folder named by panelTitle.Text up to its first space. It is
    ''' saved under the name after the URL's last "/", e.g. ".../img/p12.jpg" becomes "p12.jpg".
    ''' Existing files and paths outside those folders are skipped by recursing to the next entry.
    ''' </summary>
    Private Sub stratDownFile()
        If _IsPaused = False Then Exit Sub

        If mCancel Then Exit Sub

        ' While a download runs the call does nothing; the completed event calls back in to
        ' continue.
        If Not downloader.IsRunning Then
            If iImage < mImage.Split("▓").Length Then
                Dim strLink As String = ""
                strLink = mImage.Split("▓")(iImage)
                Dim Path1 As String = panelTitle.Text
                Dim iPath As String
                ' IndexOf(" ") > 0 keeps the whole title when it has no space or starts with one.
                If panelTitle.Text.IndexOf(" ") > 0 Then Path1 = Strings.Left(Path1, Path1.IndexOf(" "))
                Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory & "bookImages\"
                Dim Path2 As String = baseDir & Path1 & "\"
                iPath = Path2 & Strings.Right(strLink, strLink.Length - strLink.LastIndexOf("/") - 1)
                ' Both the folder and the file must resolve inside their parent. A title or file
                ' name with ".." segments that climbs out of bookImages is passed over.
                If Not (IsInsideFolder(Path2, baseDir) AndAlso IsInsideFolder(iPath, Path2)) Then
                    iImage += 1
                    stratDownFile()
                    Exit Sub
                End If
                If Not System.IO.Directory.Exists(Path2) Then
                    System.IO.Directory.CreateDirectory(Path2)
                End If
                If Not System.IO.File.Exists(iPath) Then

                    If strLink.ToLower.IndexOf("http://") > -1 Then
                        downloader.FileURL = strLink

                        downloader.DownloadPath = iPath
                        iImage += 1
                        downloader.TryDownload()
                    Else
                        iImage += 1
                    End If
                Else
                    iImage += 1
                    stratDownFile()
                End If
            Else
                ' Past the last entry, Timer1 stops only once the chapter progress bar is hidden.
                ' While chapters are still arriving it keeps ticking to pick up URLs added to
                ' mImage.
                _IsPaused = True
                If Not Me.ProgressBar1.Visible Then Me.Timer1.Enabled = False '图片下载完成
            End If
        End If

    End Sub
    ''' <summary>
    ''' Resolves both paths and adds a trailing separator to the base first, so "bookImages2" is not
    ''' taken as inside "bookImages"; the comparison ignores case.
    ''' </summary>
    Private Function IsInsideFolder(ByVal fullPath As String, ByVal baseFolder As String) As Boolean
        Dim baseFull As String = System.IO.Path.GetFullPath(baseFolder)
        If Not baseFull.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString) Then baseFull &= System.IO.Path.DirectorySeparatorChar
        Return System.IO.Path.GetFullPath(fullPath).StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Runs on the UI thread through Invoke. The percentage is bytesRead * 100 / totalBytes, e.g.
    ''' 51200 of 204800 bytes gives 25; an unknown or zero size resets the bar to 0.
    ''' </summary>
    Private Sub UpdateProgress(ByVal bytesRead As Long, ByVal totalBytes As Long, ByVal message As String)
        If bytesRead > 0 AndAlso totalBytes > 0 Then
            Dim tr As Integer = Convert.ToInt32(bytesRead) / 1024
            Dim tt As Integer = Convert.ToInt32(totalBytes) / 1024
            Dim pr As Integer = Convert.ToInt32((bytesRead * 100) / totalBytes)
            If ToolStripProgressBar1.Visible = False Then ToolStripProgressBar1.Visible = True
            ToolStripProgressBar1.Value = pr
            ToolStripProgressBar1.Text = iImage.ToString & "图片" & pr.ToString & "%"
            Application.DoEvents()
        Else
            ToolStripProgressBar1.Value = 0
        End If


    End Sub

    ''' <summary>
    ''' Continues with the next image at once instead of waiting for the next Timer1 tick.
    ''' </summary>
    Private Sub downloader_DownloadCompleted(ByVal sender As Object, ByVal e As Downloader.Core.DownloadCompleteEventArgs) Handles downloader.DownloadCompleted
        _IsPaused = True
        stratDownFile()
    End Sub
    Private Sub downloader_DownloadError(ByVal sender As Object, ByVal e As Downloader.Core.DownloadErrorEventArgs) Handles downloader.DownloadError
    End Sub

    Private Sub downloader_DownloadProgressChanged(ByVal sender As Object, ByVal e As Downloader.Core.DownloadProgressEventArgs) Handles downloader.DownloadProgressChanged
        Try
            ' Invoke runs UpdateProgress on the control's thread; failures, such as a control
            ' already disposed, are ignored.
            Invoke(New ParamMethodInvoker(AddressOf UpdateProgress), e.BytesRead, e.TotalBytes, e.Message)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every 500 ms, as set in the designer, tries to start the next image; a cancel turns the
    ''' timer off.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If mCancel = True Then
            Me.Timer1.Enabled = False
            Exit Sub
        End If
        stratDownFile()
    End Sub

#End Region

    ''' <summary>
    ''' Lists the already-downloaded pictures of one chapter as numbered thumbnails, using the same
    ''' folder and file naming as stratDownFile. Entries whose file does not exist yet are left out.
    ''' Each item's Tag holds the file path, and the first picture opens at zoom 1 at origin 0,0.
    ''' </summary>
    Private Sub show_ImageControl(ByVal strFiles As String)
        Try
            Dim tType As String = panelTitle.Text
            If panelTitle.Text.IndexOf(" ") > 0 Then tType = Strings.Left(tType, tType.IndexOf(" "))
            Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory & "bookImages\"
            Dim Path1 As String = baseDir & tType & "\"

            Me.ListView.Items.Clear()
            Me.ImageList.Images.Clear()
            Dim iImage As Integer = 1
            For Each fImage As String In strFiles.Split("▓")
                If fImage.IndexOf("http://") > -1 Then
                    Dim Path2 As String = Path1 & Strings.Right(fImage, fImage.Length - fImage.LastIndexOf("/") - 1)
                    If IsInsideFolder(Path1, baseDir) AndAlso IsInsideFolder(Path2, Path1) AndAlso System.IO.File.Exists(Path2) Then
                        Dim fi As Image
                        fi = System.Drawing.Image.FromFile(Path2)
                        Me.ImageList.Images.Add(fi)
                        fi.Dispose()
                        Me.ListView.Items.Add(iImage.ToString, Me.ImageList.Images.Count - 1)
                        Me.ListView.Items(Me.ListView.Items.Count - 1).Tag = Path2
                        iImage += 1
                        Application.DoEvents()
                    End If
                End If
            Next
            If Me.ListView.Items.Count > 0 Then
                ImageControl1.Image = System.Drawing.Image.FromFile(Me.ListView.Items(0).Tag.ToString)
                ImageControl1.Origin = New Point(0, 0) '<- Set the viewport origin
                ImageControl1.ZoomFactor = 1.0
            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Shows the clicked thumbnail's file; a click with nothing selected throws on SelectedItems(0)
    ''' and is reported.
    ''' </summary>
    Private Sub ListView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView.MouseClick
        Try
            ImageControl1.Image = System.Drawing.Image.FromFile(Me.ListView.Items(Me.ListView.SelectedItems(0).Index).Tag.ToString)
            ImageControl1.Origin = New Point(0, 0) '<- Set the viewport origin
            ImageControl1.ZoomFactor = 1.0
        Catch ex As Exception
            ShowStandardError(ex, "ListView_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Enlarges text by 0.1 per click and keeps the value in My.Settings.TextSize. RichTextBox
    ''' accepts zoom only between 1/64 and 64, so an out-of-range value falls back to 1 in the Catch
    ''' while the setting keeps its value.
    ''' </summary>
    Private Sub ZoombigToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoombigToolStripMenuItem.Click
        Try
            My.Settings.TextSize += 0.1
            texteditorDetail.ZoomFactor = My.Settings.TextSize
        Catch ex As Exception
            texteditorDetail.ZoomFactor = 1
        End Try

    End Sub

    ''' <summary>
    ''' Ten clicks from 1.0 bring the value to about 0, below the RichTextBox range, so the view
    ''' resets to 1.
    ''' </summary>
    Private Sub ZoomsmallToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomsmallToolStripMenuItem.Click
        Try
            My.Settings.TextSize -= 0.1
            texteditorDetail.ZoomFactor = My.Settings.TextSize
        Catch ex As Exception
            My.Settings.TextSize += 0.1
            texteditorDetail.ZoomFactor = 1
        End Try
    End Sub

    ''' <summary>
    ''' Saves the book. panelTitle.Tag is split on ▓, and its first part on spaces, to feed
    ''' DataDowith_TBOOK. A new book takes its B_ID from the first returned row and then adds all
    ''' rows; a stored book adds only rows without an id. On an exception the button keeps its
    ''' saving text and stays disabled.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Me.ToolStripButton2.Visible = True
        Application.DoEvents()
        Try
            Dim arr() As String = panelTitle.Tag.ToString.Split("▓")
            Dim arr1() As String = arr(0).Split(" ")
            ToolStripButton2.Text = "正在保存..."
            ToolStripButton2.Enabled = False
            Application.DoEvents()
            If _BOOK_ID = "" Then
                Dim rVal As String = DataDowith_TBOOK(sysParams, "", arr1(0), arr1(3), arr1(5), arr1(6), "", "", arr(2), arr(1), arr(3), arr(5), "0", "0", "0", sysParams(1), Now.ToString, "").Tables(0).Rows(0)("B_ID").ToString
                _BOOK_ID = rVal
                mulAdd_TBOOK_CONTENT(sysParams, rVal, arr1(6), _URL)
            Else
                mulAdd_TBOOK_CONTENT(sysParams, _BOOK_ID, arr(1), _URL)
            End If

            Me.ToolStripButton2.Visible = False
            Me.ToolStripSeparator7.Visible = False
        Catch ex As Exception
            ShowStandardError(ex, "ToolStripButton2_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Turns grid rows into a 16 by n array of "FIELD〓value" strings, one column per chapter in
    ''' chronological order, and hands it to a DatabaseBackDo add run on TBOOK_CONTENT. Only the
    ''' last dimension can change under ReDim Preserve, which is why chapters are the second index.
    ''' </summary>
    Private Function mulAdd_TBOOK_CONTENT(ByVal sysParams() As String, ByVal BC_BOOK As String, ByVal BC_TYPE As String, ByVal BC_WEB As String) As DataSet
        mulAdd_TBOOK_CONTENT = Nothing
        Try
            Dim mValue(,) As String = Nothing
            If _BOOK_ID = "" Then
                ' Sort keys are fixed-width digit strings, so string comparison orders them like
                ' numbers. If the first key is less than the last, the grid is oldest first and
                ' rows are copied as they stand; otherwise they are copied from the bottom up.
                If Me.DVList.Rows(0).Cells("sort").Value.ToString < Me.DVList.Rows(Me.DVList.RowCount - 1).Cells("sort").Value.ToString Then
                    For i As Integer = 0 To Me.DVList.RowCount - 1
                        ReDim Preserve mValue(15, i)
                        mValue(0, i) = "BC_BOOK〓" & BC_BOOK
                        mValue(1, i) = "BC_TITLE〓" & Me.DVList.Rows(i).Cells("标题").Value.ToString
                        mValue(2, i) = "BC_TYPE〓" & BC_TYPE
                        mValue(3, i) = "BC_SIZE〓" & Me.DVList.Rows(i).Cells("字数").Value.ToString
                        mValue(4, i) = "BC_CONTENT〓" & Me.DVList.Rows(i).Cells("content").Value.ToString
                        mValue(5, i) = "BC_LINK〓" & Me.DVList.Rows(i).Cells("link").Value.ToString
                        mValue(6, i) = "BC_WEB〓" & BC_WEB
                        mValue(7, i) = "BC_SCROE〓" & Me.DVList.Rows(i).Cells("评分").Value.ToString
                        mValue(8, i) = "BC_DATE〓" & Me.DVList.Rows(i).Cells("更新时间").Value.ToString
                        mValue(9, i) = "BC_BOLD〓" & Me.DVList.Rows(i).Cells("bold").Value.ToString
                        mValue(10, i) = "BC_FLAG〓" & Me.DVList.Rows(i).Cells("flag").Value.ToString
                        mValue(11, i) = "BC_STATUS〓" & Me.DVList.Rows(i).Cells("download").Value.ToString
                        mValue(12, i) = "BC_SORT〓" & Me.DVList.Rows(i).Cells("sort").Value.ToString
                        mValue(13, i) = "BC_CREATE_DATE〓" & Format(Now, "yyyy-MM-dd HH:mm:ss")
                        mValue(14, i) = "BC_UPDATE_DATE〓" & Format(Now, "yyyy-MM-dd HH:mm:ss")
                        mValue(15, i) = "BC_USER〓" & sysParams(1)
                        Application.DoEvents()
                    Next

                Else
                    For i As Integer = Me.DVList.RowCount - 1 To 0 Step -1
                        ' Column RowCount - i - 1 reverses the order: with 5 rows, row 4 goes to
                        ' column 0 and row 0 to column 4.
                        ReDim Preserve mValue(15, Me.DVList.RowCount - i - 1)
                        mValue(0, Me.DVList.RowCount - i - 1) = "BC_BOOK〓" & BC_BOOK
                        mValue(1, Me.DVList.RowCount - i - 1) = "BC_TITLE〓" & Me.DVList.Rows(i).Cells("标题").Value.ToString
                        mValue(2, Me.DVList.RowCount - i - 1) = "BC_TYPE〓" & BC_TYPE
                        mValue(3, Me.DVList.RowCount - i - 1) = "BC_SIZE〓" & Me.DVList.Rows(i).Cells("字数").Value.ToString
                        mValue(4, Me.DVList.RowCount - i - 1) = "BC_CONTENT〓" & Me.DVList.Rows(i).Cells("content").Value.ToString
                        mValue(5, Me.DVList.RowCount - i - 1) = "BC_LINK〓" & Me.DVList.Rows(i).Cells("link").Value.ToString
                        mValue(6, Me.DVList.RowCount - i - 1) = "BC_WEB〓" & BC_WEB
                        mValue(7, Me.DVList.RowCount - i - 1) = "BC_SCROE〓" & Me.DVList.Rows(i).Cells("评分").Value.ToString
                        mValue(8, Me.DVList.RowCount - i - 1) = "BC_DATE〓" & Me.DVList.Rows(i).Cells("更新时间").Value.ToString
                        mValue(9, Me.DVList.RowCount - i - 1) = "BC_BOLD〓" & Me.DVList.Rows(i).Cells("bold").Value.ToString
                        mValue(10, Me.DVList.RowCount - i - 1) = "BC_FLAG〓" & Me.DVList.Rows(i).Cells("flag").Value.ToString
                        mValue(11, Me.DVList.RowCount - i - 1) = "BC_STATUS〓" & Me.DVList.Rows(i).Cells("download").Value.ToString
                        mValue(12, Me.DVList.RowCount - i - 1) = "BC_SORT〓" & Me.DVList.Rows(i).Cells("sort").Value.ToString
                        mValue(13, Me.DVList.RowCount - i - 1) = "BC_CREATE_DATE〓" & Format(Now, "yyyy-MM-dd HH:mm:ss")
                        mValue(14, Me.DVList.RowCount - i - 1) = "BC_UPDATE_DATE〓" & Format(Now, "yyyy-MM-dd HH:mm:ss")
                        mValue(15, Me.DVList.RowCount - i - 1) = "BC_USER〓" & sysParams(1)
                        Application.DoEvents()
                    Next
                End If
            Else
                If Me.DVList.Rows(0).Cells("sort").Value.ToString < Me.DVList.Rows(Me.DVList.RowCount - 1).Cells("sort").Value.ToString Then
                    For i As Integer = 0 To Me.DVList.RowCount - 1
                        ' Stored books add only rows whose id is empty, that is rows appended by
                        ' getList and not yet saved. The array column still follows the grid
                        ' position, so skipped rows leave Nothing columns before the new ones.
                        If Me.DVList.Rows(i).Cells("id").Value.ToString = "" Then
                            ReDim Preserve mValue(15, i)
                            mValue(0, i) = "BC_BOOK〓" & BC_BOOK
                            mValue(1, i) = "BC_TITLE〓" & Me.DVList.Rows(i).Cells("标题").Value.ToString
                            mValue(2, i) = "BC_TYPE〓" & BC_TYPE
                            mValue(3, i) = "BC_SIZE〓" & Me.DVList.Rows(i).Cells("字数").Value.ToString
                            mValue(4, i) = "BC_CONTENT〓" & Me.DVList.Rows(i).Cells("content").Value.ToString
                            mValue(5, i) = "BC_LINK〓" & Me.DVList.Rows(i).Cells("link").Value.ToString
                            mValue(6, i) = "BC_WEB〓" & BC_WEB
                            mValue(7, i) = "BC_SCROE〓" & Me.DVList.Rows(i).Cells("评分").Value.ToString
                            mValue(8, i) = "BC_DATE〓" & Me.DVList.Rows(i).Cells("更新时间").Value.ToString
                            mValue(9, i) = "BC_BOLD〓" & Me.DVList.Rows(i).Cells("bold").Value.ToString
                            mValue(10, i) = "BC_FLAG〓" & Me.DVList.Rows(i).Cells("flag").Value.ToString
                            mValue(11, i) = "BC_STATUS〓" & Me.DVList.Rows(i).Cells("download").Value.ToString
                            mValue(12, i) = "BC_SORT〓" & Me.DVList.Rows(i).Cells("sort").Value.ToString
                            mValue(13, i) = "BC_CREATE_DATE〓" & Format(Now, "yyyy-MM-dd HH:mm:ss")
                            mValue(14, i) = "BC_UPDATE_DATE〓" & Format(Now, "yyyy-MM-dd HH:mm:ss")
                            mValue(15, i) = "BC_USER〓" & sysParams(1)

                        End If
                        Application.DoEvents()
                    Next

                Else
                    For i As Integer = Me.DVList.RowCount - 1 To 0 Step -1
                        If Me.DVList.Rows(i).Cells("id").Value.ToString = "" Then
                            ReDim Preserve mValue(15, Me.DVList.RowCount - i - 1)
                            mValue(0, Me.DVList.RowCount - i - 1) = "BC_BOOK〓" & BC_BOOK
                            mValue(1, Me.DVList.RowCount - i - 1) = "BC_TITLE〓" & Me.DVList.Rows(i).Cells("标题").Value.ToString
                            mValue(2, Me.DVList.RowCount - i - 1) = "BC_TYPE〓" & BC_TYPE
                            mValue(3, Me.DVList.RowCount - i - 1) = "BC_SIZE〓" & Me.DVList.Rows(i).Cells("字数").Value.ToString
                            mValue(4, Me.DVList.RowCount - i - 1) = "BC_CONTENT〓" & Me.DVList.Rows(i).Cells("content").Value.ToString
                            mValue(5, Me.DVList.RowCount - i - 1) = "BC_LINK〓" & Me.DVList.Rows(i).Cells("link").Value.ToString
                            mValue(6, Me.DVList.RowCount - i - 1) = "BC_WEB〓" & BC_WEB
                            mValue(7, Me.DVList.RowCount - i - 1) = "BC_SCROE〓" & Me.DVList.Rows(i).Cells("评分").Value.ToString
                            mValue(8, Me.DVList.RowCount - i - 1) = "BC_DATE〓" & Me.DVList.Rows(i).Cells("更新时间").Value.ToString
                            mValue(9, Me.DVList.RowCount - i - 1) = "BC_BOLD〓" & Me.DVList.Rows(i).Cells("bold").Value.ToString
                            mValue(10, Me.DVList.RowCount - i - 1) = "BC_FLAG〓" & Me.DVList.Rows(i).Cells("flag").Value.ToString
                            mValue(11, Me.DVList.RowCount - i - 1) = "BC_STATUS〓" & Me.DVList.Rows(i).Cells("download").Value.ToString
                            mValue(12, Me.DVList.RowCount - i - 1) = "BC_SORT〓" & Me.DVList.Rows(i).Cells("sort").Value.ToString
                            mValue(13, Me.DVList.RowCount - i - 1) = "BC_CREATE_DATE〓" & Format(Now, "yyyy-MM-dd HH:mm:ss")
                            mValue(14, Me.DVList.RowCount - i - 1) = "BC_UPDATE_DATE〓" & Format(Now, "yyyy-MM-dd HH:mm:ss")
                            mValue(15, Me.DVList.RowCount - i - 1) = "BC_USER〓" & sysParams(1)
                        End If
                        Application.DoEvents()
                    Next
                End If
            End If

            ' The insert runs through DatabaseBackDo's own startRunBGSearch; failures before that
            ' point are written to ApplicationLog rather than shown.
            Dim aDBBack As New DatabaseBackDo
            aDBBack.mType = "DataMain_add"
            aDBBack.mDVlist = Me.DVList

            aDBBack.mTable = "TBOOK_CONTENT"
            aDBBack.mKey = "BC_ID"
            aDBBack.mValue = mValue
            aDBBack.startRunBGSearch()
        Catch ex As Exception
            ApplicationLog.WriteToFile(sysParams, ex, " mulAdd_TBOOK_CONTENT", Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Builds a plain-text book in chronological order, using the same first-versus-last sort key
    ''' test as mulAdd_TBOOK_CONTENT. Each chapter is written as a title line with its size, its
    ''' text, a separator and a fixed footer line. The file is written in the system's default ANSI
    ''' encoding, and the menu item is disabled meanwhile and re-enabled even after an error.
    ''' </summary>
    Private Sub TxtBookToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBookToolStripMenuItem.Click
        Try
            Me.TxtBookToolStripMenuItem.Enabled = False
            Application.DoEvents()
            Dim txtBook As String = ""
            If Me.DVList.RowCount > 0 Then
                Dim i As Integer
                If Me.DVList.Rows(0).Cells("sort").Value.ToString < Me.DVList.Rows(Me.DVList.RowCount - 1).Cells("sort").Value.ToString Then
                    For i = 0 To Me.DVList.RowCount - 1
                        txtBook &= Me.DVList.Rows(i).Cells("标题").Value.ToString & " ( " & Me.DVList.Rows(i).Cells("字数").Value.ToString & " )" & vbNewLine
                        txtBook &= Me.DVList.Rows(i).Cells("content").Value.ToString & vbNewLine & vbNewLine
                        txtBook &= "----------------------------------------------------------------------------------------------------------------" & vbNewLine
                        txtBook &= "本电子书由 txt电子书免费下载 软件生成，感谢您的使用，阅读愉快！ 建议及下载请访问 http://www.novel-download.example" & vbNewLine & vbNewLine
                    Next
                Else
                    For i = Me.DVList.RowCount - 1 To 0 Step -1
                        txtBook &= Me.DVList.Rows(i).Cells("标题").Value.ToString & " ( " & Me.DVList.Rows(i).Cells("字数").Value.ToString & " )" & vbNewLine
                        txtBook &= Me.DVList.Rows(i).Cells("content").Value.ToString & vbNewLine & vbNewLine
                        txtBook &= "----------------------------------------------------------------------------------------------------------------" & vbNewLine
                        txtBook &= "本电子书由 txt电子书免费下载 软件生成，感谢您的使用，阅读愉快！ 建议及下载请访问 http://www.novel-download.example" & vbNewLine & vbNewLine
                    Next
                End If

            End If
            ' An empty grid yields no text, so no dialog appears.
            If txtBook <> "" Then
                Dim openFileDialog1 As New System.Windows.Forms.SaveFileDialog()

                openFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                openFileDialog1.Filter = "文本文件(*.txt)|*.txt"
                ' The suggested name is the full panelTitle text, including any chapter count
                ' appended by getList.
                openFileDialog1.FileName = panelTitle.Text & ".txt"

                If openFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    Dim FullPath As String
                    FullPath = openFileDialog1.FileName
                    My.Computer.FileSystem.WriteAllText(FullPath, txtBook, False, System.Text.Encoding.Default)
                End If
            End If

        Catch ex As Exception
            ShowStandardError(ex, "TxtBookToolStripMenuItem_Click")
        End Try
        Me.TxtBookToolStripMenuItem.Enabled = True
    End Sub


    ''' <summary>
    ''' Opens the current chapter in frmReadBook with the reading background colour from settings.
    ''' When nothing has been shown yet (Panel1.Tag is Nothing), it first displays the first row so
    ''' there is text and a title to pass.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Try
            If Me.DVList.Rows.Count < 1 Then Exit Sub
            If Panel1.Tag Is Nothing Then
                Me.DVList.CurrentCell = Me.DVList.Rows(0).Cells(0)
                If Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "1" Then
                    Dim fontBold As New Font(Me.DVList.DefaultCellStyle.Font, FontStyle.Regular)
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "0"
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).DefaultCellStyle.Font = fontBold
                    Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("  ").Value = ImageListFlag.Images(2)
                End If
                If Strings.Left(Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString, 8) = "images:▓" Then
                    Panel3.Visible = True
                    show_ImageControl(Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString)
                Else
                    Panel3.Visible = False
                    Me.texteditorDetail.Text = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("content").Value.ToString
                    Me.texteditorDetail.SelectionStart = 1
                End If

                Me.Panel1.Text = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("标题").Value.ToString & " （ 字数：" & Me.texteditorDetail.Text.Length.ToString & " )"
                Me.Panel1.Tag = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("标题").Value.ToString
            End If
            Dim objFormReadBook As New frmReadBook
            objFormReadBook.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            objFormReadBook.ReadBook1.BackColor = My.Settings.ReadBackColor
            objFormReadBook.booOK = True
            objFormReadBook.ReadBook1.ReadList1.Content = Me.texteditorDetail.Text
            objFormReadBook.ReadBook1.ReadList1.Title = Me.Panel1.Tag.ToString
            objFormReadBook.ReadBook1.ReadList1.FormReadBook = objFormReadBook

            objFormReadBook.ShowDialog()
            objFormReadBook.Dispose()
        Catch ex As Exception
            ShowStandardError(ex, "ToolStripButton3_Click")
        End Try

    End Sub

    Private Sub texteditorDetail_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles texteditorDetail.MouseDoubleClick '双击全屏显示
        ToolStripButton1_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Auto-read: a black frmScreen is shown behind a modal frmScreenRead, which gets this control
    ''' and the current text. The backdrop is closed when the reader returns.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Dim ef As New frmScreen
        ef.BackColor = Color.Black
        ef.Show()
        Dim fsr As New frmScreenRead
        fsr.mBackForm = ef
        fsr.mMainForm = Me
        fsr.mContent = Me.texteditorDetail.Text
        fsr.ShowDialog()
        ef.Close()
        fsr.Dispose()
    End Sub

    Private Sub DVList_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellDoubleClick
        '定位到阅读详情
        ToolStripButton1_Click(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Deletes the current chapter from TBOOK_CONTENT by its id (column 13, quotes doubled), then
    ''' removes it from the grid and moves to the row above. After deleting the first row it leaves
    ''' the selection to the grid.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            Dim strSql As String = ""
            Dim rowIndex As Integer
            rowIndex = Me.DVList.CurrentCell.RowIndex
            strSql = "delete from TBOOK_CONTENT where BC_ID='" & Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells(13).Value.ToString.Replace("'", "''") & "'"
            AppDB.ExecuteSql(sysParams, strSql)
            Me.DVList.Rows.RemoveAt(rowIndex)
            If rowIndex > 0 Then
                Me.DVList.CurrentCell = Me.DVList.Rows(rowIndex - 1).Cells(1)
            ElseIf rowIndex = 0 Then
                Exit Sub
            Else
                Me.DVList.CurrentCell = Me.DVList.Rows(0).Cells(1)

            End If
            Exit Sub
        Catch ex As Exception
            ShowStandardError(ex, "DeleteToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Only flips the check mark; Timer2_Tick reads it to decide whether to count toward an
    ''' automatic update check.
    ''' </summary>
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        Me.UpdateToolStripMenuItem.Checked = Not Me.UpdateToolStripMenuItem.Checked

    End Sub

    ''' <summary>
    ''' While auto-update is on, each tick counts up. After more than 200 ticks the chain is reset
    ''' to a fresh list check from url_source, starting again at row 0.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick


        If Me.UpdateToolStripMenuItem.Checked Then
            mITime = mITime + 1
            If mITime > 200 Then

                mITime = 0
                mUpdate = 0
                mDo = ""
                mType = "list"
                mRows = 0
                _URL = url_source
                startRunBGSearch()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The chosen font is applied now and stored in My.Settings.DefaultFont, which DataList_Load
    ''' applies next time.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        fd.ShowColor = False

        If fd.ShowDialog(Me) = DialogResult.OK Then
            texteditorDetail.Font = fd.Font
            My.Settings.DefaultFont = fd.Font
        End If
    End Sub

    Private Sub texteditorDetail_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles texteditorDetail.TextChanged

    End Sub

    ''' <summary>
    ''' Double-clicking a picture toggles the list area, the same as double-clicking the text.
    ''' </summary>
    Private Sub ImageControl1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImageControl1.MouseDoubleClick
        ToolStripButton1_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Lets the user dismiss the loading banner before the first result arrives.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.TableLayoutPanel1.Visible = False
    End Sub


    ''' <summary>
    ''' Keeps the reading view in step with the selected row, including keyboard and programmatic
    ''' moves; see DVList_CellClick for how the Nothing argument is handled.
    ''' </summary>
    Private Sub DVList_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DVList.SelectionChanged

        DVList_CellClick(sender, Nothing)
    End Sub
End Class
