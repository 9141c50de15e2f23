Imports System.ComponentModel
''' <summary>
''' Fills a grid with ranking lists, fetching one page at a time on a single BackgroundWorker, and
''' shows each list as a header row followed by its hidden book rows. The completion handler parses
''' the downloaded page and appends the rows. It then advances mIPage to the next list, sets
''' mSearchUrl and starts the worker again, so the lists arrive in a fixed chain until mIPage runs
''' past the known pages. The worker reads mSearchUrl, and the handler reads mType, mIPage and
''' mIRows, so these fields carry the state from one download to the next. Header rows keep their
''' child count in the hidden last cell and their open or closed state in the first cell's Tag, and
''' the click handlers use both to show or hide the block of rows right below.
''' </summary>
Public Class QiDianNew
    ''' <summary>
    ''' Single worker reused for every download, so only one request runs at a time. Each new
    ''' request is started from the completion handler of the last one.
    ''' </summary>
    Dim m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Number of the list being fetched, 1 to 20. It picks the header text when a page arrives and
    ''' the next URL after that page is processed.
    ''' </summary>
    Dim mIPage As Integer = 1
    ''' <summary>
    ''' Fields initialize in declaration order, so mIPage is already 1 here and the first request
    ''' asks for OrderId=1.
    ''' </summary>
    Public mSearchUrl As String = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"
    Dim mSearchLink As String = ""
    ''' <summary>
    ''' Used only by the image branch: the row whose cell 4 receives the next picture address found,
    ''' advanced by one after each image search.
    ''' </summary>
    Dim mIRows As Integer = 0
    Dim mRow As Integer = 0
    ''' <summary>
    ''' Chooses how the completion handler treats a result: empty means a ranking page and "image"
    ''' means an image search page. The ranking branch resets it to empty after each page.
    ''' </summary>
    Public mType As String = ""
    Dim mTime As Integer = 0
    ''' <summary>
    ''' Owning start form whose search box and button the click handlers drive. It stays Nothing
    ''' unless the owner sets it, so it must be assigned before a book row is clicked.
    ''' </summary>
    Public mFrmStart As frmStartNew = Nothing

#Region "后台异步操作-搜索网络书籍"
    ''' <summary>
    ''' Called once from Load. Until then the worker has no DoWork or completion handler, so
    ''' startRunBGSearch is only useful after the control has loaded.
    ''' </summary>
    Private Sub iniBackGroundSearch()
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub
    ''' <summary>
    ''' Runs on a pool thread and only downloads. The page text goes back through e.Result, and all
    ''' parsing and grid updates wait for the completion handler on the UI thread.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim bw As System.ComponentModel.BackgroundWorker
            bw = TryCast(sender, System.ComponentModel.BackgroundWorker)
            ' Reads the shared mSearchUrl at the moment the run starts. The completion handler
            ' sets it before calling startRunBGSearch, which is the order the chain depends on.
            e.Result = GetSourceHtml(mSearchUrl)
            If bw.CancellationPending Then e.Cancel = True
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub
    ''' <summary>
    ''' Starts a download of mSearchUrl. If one is still running, it only calls CancelAsync and
    ''' starts nothing; the cancelled run then starts a download of the current mSearchUrl. Inside
    ''' RunWorkerCompleted the worker no longer reports IsBusy, which is why the handler can chain
    ''' the next download through this method.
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
    ''' Gives the icon column a fixed 30 pixels and each of the next five columns the grid width
    ''' divided by 4.1, converted to a whole width. For a 250 pixel grid that is 250 / 4.1 ≈ 60.98,
    ''' stored as 61.
    ''' </summary>
    Private Sub setDVWidth()
        With DVListTree
            .Columns.Item(0).Width = 30
            .Columns.Item(1).Width = .Width / 4.1
            .Columns.Item(2).Width = .Width / 4.1
            .Columns.Item(3).Width = .Width / 4.1
            .Columns.Item(4).Width = .Width / 4.1
            .Columns.Item(5).Width = .Width / 4.1
        End With
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after each download. In the ranking branch it turns the page into one
    ''' header row plus its book rows, then moves mIPage on, picks the next URL and restarts the
    ''' worker, so every later list depends on this handler reaching that restart. In the image
    ''' branch it stores a checked picture address for one row and moves on to the next row.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
            Else
                ' The placeholder picture is hidden as soon as any result arrives, whether or not
                ' that result parses.
                PictureBox2.Visible = False
                If e.Cancelled = True Then
                    startRunBGSearch()
                    Exit Sub
                Else
                    Dim mHTML As String = ""
                    Select Case mType
                        Case ""
                            ' An empty page skips the parsing, but mIPage still advances below, so
                            ' that list gets no rows and the chain goes on.
                            If e.Result.ToString <> "" Then
                                ' Any exception raised while parsing or adding rows is caught by
                                ' the empty Catch, and the code after it still advances to the
                                ' next list.
                                Try
                                    Dim mBookGet = New VIPSearch.BookGet
                                    ' getQiDianList returns entries separated by ▓, each with
                                    ' fields separated by |. The code reads name, author,
                                    ' recommendation count, latest chapter, category and update
                                    ' time from indexes 0, 1, 2, 3, 5 and 6.
                                    mHTML = mBookGet.getQiDianList(e.Result.ToString)
                                    ' Counts ▓ separators: "a|..▓b|..▓" splits into three parts,
                                    ' giving "2", and an empty string splits into one part, giving
                                    ' "0". mHangCount below instead counts the non-blank entries
                                    ' actually added.
                                    Dim mCount As String = mHTML.Split("▓").Length - 1
                                    Dim mArr() As String
                                    Dim mstr As String
                                    Dim mToolTip As String
                                    ' Each list number gets a header row: closed-group icon, list
                                    ' title with the entry count, blank cells and a light blue
                                    ' background. Only list 1 resets the column widths, because
                                    ' its header is the first row added after the grid is cleared.
                                    Select Case mIPage
                                        Case 1
                                            setDVWidth()
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "起点总点击榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 2
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "起点月点击榜" + " ( Top" + mCount + " )", "", "", "","", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 3
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "总推荐榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 4
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "月推荐榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 5
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "总字数榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 6
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "入站时间" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 7
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "周点击榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 8
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "周推荐榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 9
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "总收藏榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 10
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "玄幻总榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 11
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "奇幻总榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 12
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "武侠总榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 13
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "仙侠总榜" + " ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 14
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "都市总榜) ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 15
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "历史总榜) ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 16
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "军事总榜) ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 17
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "游戏总榜) ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 18
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "竞技总榜) ( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 19
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "科幻总榜)" + "( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        Case 20
                                            DVListTree.Rows.Add(ImageList1.Images.Item(0), "灵异总榜)" + "( Top" + mCount + " )", "", "", "", "", "")
                                            DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                        ' A number beyond 20 adds no header and leaves before
                                        ' mIPage is increased and the worker restarted, and this
                                        ' ends the chain.
                                        Case Else
                                            Exit Sub
                                    End Select
                                    ' A list with no entries keeps its header row in the grid but
                                    ' hides it.
                                    If mCount = "0" Then DVListTree.Rows(DVListTree.RowCount - 1).Visible = False
                                    ' Index of the header just added. Its book rows are appended
                                    ' directly after it, which keeps them contiguous for the
                                    ' expand and collapse loops.
                                    Dim mHangIndex As Integer = DVListTree.RowCount - 1
                                    Dim mHangCount As Integer = 0
                                    If mHTML <> "" Then
                                        For Each mstr In mHTML.Split("▓")
                                            If mstr.Trim <> "" Then
                                                mArr = mstr.Split("|")
                                                mToolTip = ""
                                                mToolTip += "作者:" + mArr(1) + vbCrLf
                                                mToolTip += "推荐数:" + mArr(2) + vbCrLf
                                                mToolTip += "小说类别:" + mArr(5) + vbCrLf
                                                mToolTip += "最新章节:" + mArr(3) + vbCrLf
                                                mToolTip += "更新时间:" + mArr(6) + vbCrLf
                                                ' Book row: spacer image, rank and name joined by
                                                ' two spaces, then recommendation count, latest
                                                ' chapter, update time, author and an empty last
                                                ' cell. That empty cell marks the row as a book
                                                ' rather than a header.
                                                DVListTree.Rows.Add(ImageList1.Images.Item(2), (mHangCount + 1).ToString + "  " + mArr(0), mArr(2), mArr(3), mArr(6), mArr(1), "")
                                                ' Book rows start hidden, and clicking their header
                                                ' reveals them.
                                                DVListTree.Rows(DVListTree.RowCount - 1).Visible = False
                                                ' Exact name match against table 0 of each
                                                ' collection's DataSet. Single quotes are doubled so
                                                ' that a name containing ' still forms a valid
                                                ' filter expression. A match in MyCollect2 colours
                                                ' the row blue, and a match in MyCollect1, checked
                                                ' second, overrides it with red.
                                                If G_Main.MyCollect2.mDS IsNot Nothing AndAlso G_Main.MyCollect2.mDS.Tables(0).Select("B_NAME='" + mArr(0).Replace("'", "''") + "'").Length > 0 Then
                                                    DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.ForeColor = Color.Blue
                                                End If
                                                If G_Main.MyCollect1.mDS IsNot Nothing AndAlso G_Main.MyCollect1.mDS.Tables(0).Select("B_NAME='" + mArr(0).Replace("'", "''") + "'").Length > 0 Then
                                                    DVListTree.Rows(DVListTree.RowCount - 1).DefaultCellStyle.ForeColor = Color.Red
                                                End If

                                                ' Only non-blank entries are counted, so a trailing
                                                ' ▓ creates no empty row.
                                                mHangCount += 1
                                            End If
                                        Next
                                    End If
                                    ' The header's hidden last cell gets the real number of book
                                    ' rows. The click handlers read it to know how many rows below
                                    ' belong to that header.
                                    DVListTree.Rows(mHangIndex).Cells(6).Value = mHangCount
                                Catch ex As Exception

                                End Try
                            End If
                            ' Advances to the next list and chooses its URL. Lists up to 9 differ
                            ' only in OrderId, while 10 to 20 use per-channel URLs with their own
                            ' query parameters.
                            mIPage += 1
                            ' After list 20 the chain ends, whether or not its page came.
                            If mIPage > 20 Then Exit Sub
                            Select Case mIPage
                                Case 1
                                    mSearchUrl = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"
                                Case 2
                                    mSearchUrl = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"
                                Case 3
                                    mSearchUrl = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"
                                Case 4
                                    mSearchUrl = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"
                                Case 5
                                    mSearchUrl = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"
                                Case 6
                                    mSearchUrl = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"
                                Case 7
                                    mSearchUrl = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"
                                Case 8
                                    mSearchUrl = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"
                                Case 9
                                    mSearchUrl = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"


                                Case 10
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=21&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1"
                                Case 11
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=1&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1"
                                Case 12
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=2&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1"
                                Case 13
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=22&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1"
                                Case 14
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=4&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1"
                                Case 15
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=5&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1"
                                Case 16
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=6&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1"
                                Case 17
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=7&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1"
                                Case 18
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=8&SubCategoryId=-1&Tag=&Size=&Action=&OrderId=&P=&PageIndex=1&update="
                                Case 19
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=9&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1"
                                Case 20
                                    mSearchUrl = "http://all.qidian.com/book/bookStore.aspx?ChannelId=10&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1"
                            End Select
                            ' Keeps the next result in the ranking branch.
                            mType = ""

                            ' Restarting from inside this handler is what fetches the lists one
                            ' after another. IsBusy is already false here, so the call starts a
                            ' new run.
                            startRunBGSearch()
                        Case "image"
                            ' An empty image page writes nothing and does not restart the worker,
                            ' so the chain of image searches ends here.
                            If e.Result.ToString = "" Then
                            Else
                                Dim mBookGet = New VIPSearch.BookGet
                                ' getBookImage returns candidate picture addresses separated by ▓,
                                ' and they are tried in order until one checks out.
                                mHTML = mBookGet.getBookImage(e.Result.ToString)
                                If mHTML <> "" Then
                                    Dim mArr() As String = mHTML.Split("▓")
                                    Dim mOK As String = ""
                                    Dim mIndex As Integer = 0
                                    ' Each candidate is checked by its own UrlCheckTrue, and this
                                    ' loop polls that object's mOK while pumping messages with
                                    ' DoEvents and sleeping 10 ms. It gives up after 61 polls,
                                    ' about 0.6 seconds plus message handling. The loop ends at
                                    ' the first candidate that reports "1", after the seventh
                                    ' candidate, or when the list runs out.
                                    Do Until mOK = "1"
                                        Dim mTrue As New UrlCheckTrue
                                        mTrue.mOK = ""
                                        mTrue.mUrl = mArr(mIndex)
                                        mTrue.startRunBGSearch()
                                        Dim mTimeCount As Integer = 0
                                        While mTrue.mOK = ""
                                            Application.DoEvents()
                                            Threading.Thread.Sleep(10)
                                            mTimeCount += 1
                                            If mTimeCount > 60 Then Exit While
                                        End While
                                        mOK = mTrue.mOK
                                        mIndex += 1
                                        If mIndex > mArr.Length - 1 Or mIndex > 6 Then Exit Do
                                    Loop
                                    ' On success mIndex already points one past the working
                                    ' candidate, so mIndex - 1 is used. For example, if the first
                                    ' candidate fails and the second reports "1", mIndex is 2 and
                                    ' mArr(1) is kept. With no success the row gets an empty
                                    ' string.
                                    If mOK <> "1" Then mHTML = "" Else mHTML = mArr(mIndex - 1)
                                End If
                                ' Cell 4 of row mIRows receives the picture address or an empty
                                ' string. The next row, if there is one, then becomes the target
                                ' of a new image search.
                                DVListTree.Rows(mIRows).Cells(4).Value = mHTML
                                mIRows += 1
                                If mIRows <= DVListTree.RowCount - 1 Then
                                    Dim mSearchName As String = DVListTree.Rows(mIRows).Cells(0).Value.ToString
                                    ' Drops everything up to and including the first space, unless
                                    ' the space is the first character, so "3 name" searches for
                                    ' "name". The query adds the word 小说 and is URL-encoded
                                    ' through getURLEncode.
                                    If mSearchName.IndexOf(" ") > 0 Then mSearchName = Microsoft.VisualBasic.Right(mSearchName, mSearchName.Length - mSearchName.IndexOf(" ") - 1)
                                    mSearchUrl = "http://images.google.cn/images?gbv=2&hl=zh-CN&newwindow=1&sa=1&q=" + getURLEncode(mSearchName + " 小说") + "&aq=f&oq="
                                    startRunBGSearch()
                                End If
                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted QiDian")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Load only wires the worker and starts no download.
    ''' </summary>
    Private Sub BookSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        iniBackGroundSearch()
    End Sub


    ''' <summary>
    ''' A click on the icon column always toggles a group. A click on the name link toggles a group
    ''' on a header row and starts a book search on a book row. The two kinds of row are told apart
    ''' by the last cell, which holds a number on headers and is empty on books.
    ''' </summary>
    Private Sub DVList_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DVListTree.CellContentClick
        Try
            Select Case e.ColumnIndex
                Case 0
                    Dim str As String = DVListTree.Rows(e.RowIndex).Cells(6).Value.ToString
                    If IsNumeric(str) Then
                        ' The first cell's Tag is Nothing while the group is collapsed and an
                        ' empty string while it is open. The icon is switched between the closed
                        ' and open images to match.
                        If DVListTree.Rows(e.RowIndex).Cells(0).Tag Is Nothing Then
                            DVListTree.Rows(e.RowIndex).Cells(0).Tag = ""
                            DVListTree.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images.Item(1)
                            ' Shows exactly the number of rows stored in the header, which are the
                            ' rows appended right after it. With a count of 0 the loop does not
                            ' run.
                            For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(str)
                                DVListTree.Rows(i).Visible = True
                            Next
                        Else
                            DVListTree.Rows(e.RowIndex).Cells(0).Tag = Nothing
                            DVListTree.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images.Item(0)
                            ' Hides the same contiguous block that the expand branch showed.
                            For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(str)
                                DVListTree.Rows(i).Visible = False
                            Next
                        End If
                    End If
                Case 1
                    Dim str As String = DVListTree.Rows(e.RowIndex).Cells(6).Value.ToString
                    If IsNumeric(str) Then
                        If DVListTree.Rows(e.RowIndex).Cells(0).Tag Is Nothing Then
                            DVListTree.Rows(e.RowIndex).Cells(0).Tag = ""
                            DVListTree.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images.Item(1)
                            For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(str)
                                DVListTree.Rows(i).Visible = True
                            Next
                        Else
                            DVListTree.Rows(e.RowIndex).Cells(0).Tag = Nothing
                            DVListTree.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images.Item(0)
                            For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(str)
                                DVListTree.Rows(i).Visible = False
                            Next
                        End If
                    Else
                        Dim mStr As String = ""
                        mStr = DVListTree.Rows(e.RowIndex).Cells(1).Value.ToString
                        ' The name cell holds rank, two spaces and the title, and everything after
                        ' the first space is kept and trimmed. For "12  书名", IndexOf gives 2 and
                        ' Right keeps 6 - 2 - 1 = 3 characters, " 书名", which Trim turns into "书名".
                        mFrmStart.BookSearch1.TextBoxKey.Text = Microsoft.VisualBasic.Right(mStr, mStr.Length - mStr.IndexOf(" ") - 1).Trim
                        ' The owning form's button handler is called directly to run the search
                        ' with that text, so mFrmStart must already be set.
                        mFrmStart.BookSearch1.Button1_Click(Nothing, Nothing)
                    End If
            End Select

        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick QiDian")
        End Try
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        PictureBox2.Visible = False
    End Sub

    ''' <summary>
    ''' Refresh clears every row and restarts the chain from list 1. If a download is still running,
    ''' startRunBGSearch only calls CancelAsync, and the cancelled run then starts list 1.
    ''' </summary>
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        DVListTree.Rows.Clear()
        mIPage = 1
        mType = ""
        mSearchUrl = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=" & mIPage.ToString & "&P=All"
        startRunBGSearch()
    End Sub

    ''' <summary>
    ''' Double-clicking anywhere on a row does what a click on the name link does: it toggles a
    ''' header's group or searches for a book.
    ''' </summary>
    Private Sub DVList_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DVListTree.CellMouseDoubleClick
        Try
            Dim str As String = DVListTree.Rows(e.RowIndex).Cells(6).Value.ToString
            If IsNumeric(str) Then
                If DVListTree.Rows(e.RowIndex).Cells(0).Tag Is Nothing Then
                    DVListTree.Rows(e.RowIndex).Cells(0).Tag = ""
                    DVListTree.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images.Item(1)
                    For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(str)
                        DVListTree.Rows(i).Visible = True
                    Next
                Else
                    DVListTree.Rows(e.RowIndex).Cells(0).Tag = Nothing
                    DVListTree.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images.Item(0)
                    For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(str)
                        DVListTree.Rows(i).Visible = False
                    Next
                End If
            Else
                Dim mStr As String = ""
                mStr = DVListTree.Rows(e.RowIndex).Cells(1).Value.ToString
                ' Uses the same rule as the click handler: the text after the first space in the
                ' name cell, trimmed, becomes the search key.
                mFrmStart.BookSearch1.TextBoxKey.Text = Microsoft.VisualBasic.Right(mStr, mStr.Length - mStr.IndexOf(" ") - 1).Trim
                mFrmStart.BookSearch1.Button1_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub
End Class
