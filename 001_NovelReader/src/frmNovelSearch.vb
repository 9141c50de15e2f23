''' <summary>
''' Search tab: startSearch sends one keyword to several site searchers. These are embedded search
''' components, a BookGet helper and three BackgroundWorkers, each fetching one results page. Every
''' source feeds rows back through addNew into DVListSearch, and a clicked row opens the book in a
''' frmNovelConetnt tab on the same DockPanel.
''' </summary>
Public Class frmNovelSearch
    ''' <summary>
    ''' Keyword for the next search. startSearch reads it and Load copies it into the toolbar box,
    ''' so it must be set through KeyWord before the form loads.
    ''' </summary>
    Private _KeyWord As String = ""
    ''' <summary>
    ''' Reset to 0 by startSearch and increased by whatever addNew returns after each site's results
    ''' arrive; public so callers can read it.
    ''' </summary>
    Public mCount As Integer = 0
    Public Property KeyWord() As String
        Set(ByVal value As String)
            _KeyWord = value
        End Set
        Get
            Return _KeyWord
        End Get
    End Property
    Private mSearchLink As String = ""

#Region "笔趣阁"

#Region "小说520"
    ''' <summary>
    ''' URL of the pending fetch for this site. startSearch fills it before starting the worker,
    ''' DoWork downloads it, and the completion handler passes it to getBookInfo and then clears it.
    ''' An empty value means no fetch is outstanding, which the "search finished" test relies on.
    ''' </summary>
    Dim mUrlXiaoshuo520 As String = ""

    ''' <summary>
    ''' Owned by the form; the matching ini routine attaches its handlers once, and it must run
    ''' before the start routine.
    ''' </summary>
    Private m_AWSearchXiaoshuo520 As New ComponentModel.BackgroundWorker
    Private Sub iniSearchXiaoshuo520()
        ' 设置要报告进度更新
        m_AWSearchXiaoshuo520.WorkerReportsProgress = True
        ' Needed for CancelAsync in the start routine; without it CancelAsync throws
        ' InvalidOperationException.
        m_AWSearchXiaoshuo520.WorkerSupportsCancellation = True
        ' 添加 Do work 事件处理程序.
        AddHandler m_AWSearchXiaoshuo520.RunWorkerCompleted, AddressOf bwAWSearchXiaoshuo520_RunWorkerCompleted
        AddHandler m_AWSearchXiaoshuo520.DoWork, AddressOf AWSearchXiaoshuo520_DoWork
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread and only downloads the HTML. Parsing and grid updates are left
    ''' to the completion handler, which runs back on the UI thread that started the worker.
    ''' </summary>
    Private Sub AWSearchXiaoshuo520_DoWork(ByVal sender As System.Object, _
           ByVal e As System.ComponentModel.DoWorkEventArgs)

        Try
            Dim w As ComponentModel.BackgroundWorker = _
                TryCast(sender, ComponentModel.BackgroundWorker)
            ' The result is the raw page text; the completion handler treats an empty string as no
            ' hits.
            e.Result = GetSourceHtml(mUrlXiaoshuo520)
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub


    ''' <summary>
    ''' RunWorkerAsync on a busy worker throws, so a repeat call while a fetch runs only requests
    ''' cancellation and starts nothing, although the URL field already holds the new value.
    ''' </summary>
    Sub startAWSearchXiaoshuo520()
        Try
            If m_AWSearchXiaoshuo520.IsBusy Then '如果工作线程已经开始，则取消开始过程
                m_AWSearchXiaoshuo520.CancelAsync()
            Else
                m_AWSearchXiaoshuo520.RunWorkerAsync() '否则，开始工作线程
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    'BackgroundWorker 完成
    Private Sub bwAWSearchXiaoshuo520_RunWorkerCompleted(ByVal sender As Object, _
                       ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' The empty Catch swallows any exception from parsing or adding rows, leaving the grid as
        ' it was without a message.
        Try
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
            Else
                ' Hides the centred waiting picture that startSearch shows, as soon as any worker
                ' site answers.
                If PictureBox1.Visible Then PictureBox1.Visible = False
                Dim mOut As String = ""
                Dim mOutValue As String = "0"
                If e.Result.ToString <> "" Then
                    Dim oB As New VIPSearch.BookGet
                    ' getBookInfo takes both the search URL and the page text. It returns records
                    ' joined by "▓" in the layout addNew expects, or an empty string when nothing
                    ' matched.
                    mOut = oB.getBookInfo(mUrlXiaoshuo520, e.Result.ToString)
                    If mOut <> "" Then
                        ' The site link given here becomes the prefix of each row's hidden book
                        ' URL.
                        mCount += addNew(mOut, "小说520", "http://www.xiaoshuo520.com")
                    End If
                End If
                ' Cleared before the test below so this worker counts as finished.
                mUrlXiaoshuo520 = ""
                ' Only the four worker URLs are checked, so the embedded searchers and BookGet
                ' never hold the status back. A site that was not started keeps an empty URL and
                ' never blocks completion. Example: with pashu and bingdi started, the label shows
                ' the row count once the second of them returns.
                If mUrlXiaoshuo520 = "" And mUrlPashu8 = "" And mUrlzuilu = "" And mUrl86zw = "" Then
                    ToolStripLabel1.Text = "搜索完成 ( " & DVListSearch.RowCount.ToString & " )"
                    ToolStripProgressBar1.Visible = False
                End If
                Me.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' DockableAreas includes Float, but dragging this tab out to float closes and disposes it
    ''' instead. Focus goes to the main window both before and after.
    ''' </summary>
    Private Sub me_DockStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DockStateChanged
        If Me.IsFloat Then
            modBas.G_Main.Focus()
            Me.Visible = False
            Me.Close()
            Me.Dispose()
            modBas.G_Main.Focus()
            Exit Sub
        End If
    End Sub
#End Region

#Region "爬书网"
    ''' <summary>
    ''' Same role as mUrlXiaoshuo520 for the pashu.org search; startSearch fills it when setting S01
    ''' is "1".
    ''' </summary>
    Dim mUrlPashu8 As String = ""
    ''' <summary>
    ''' Set up by iniSearchPashu8 during Load.
    ''' </summary>
    Private m_AWSearchPashu8 As New ComponentModel.BackgroundWorker
    Private Sub iniSearchPashu8()
        ' 设置要报告进度更新
        m_AWSearchPashu8.WorkerReportsProgress = True
        m_AWSearchPashu8.WorkerSupportsCancellation = True
        ' 添加 Do work 事件处理程序.
        AddHandler m_AWSearchPashu8.RunWorkerCompleted, AddressOf bwAWSearchPashu8_RunWorkerCompleted
        AddHandler m_AWSearchPashu8.DoWork, AddressOf AWSearchPashu8_DoWork
    End Sub

    Private Sub AWSearchPashu8_DoWork(ByVal sender As System.Object, _
           ByVal e As System.ComponentModel.DoWorkEventArgs)

        Try
            Dim w As ComponentModel.BackgroundWorker = _
                TryCast(sender, ComponentModel.BackgroundWorker)
            e.Result = GetSourceHtml(mUrlPashu8)
            If w.CancellationPending Then e.Cancel = True
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub

    Sub startAWSearchPashu8()
        Try
            If m_AWSearchPashu8.IsBusy Then '如果工作线程已经开始，则取消开始过程
                m_AWSearchPashu8.CancelAsync()
            Else
                m_AWSearchPashu8.RunWorkerAsync() '否则，开始工作线程
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    'BackgroundWorker 完成
    Private Sub bwAWSearchPashu8_RunWorkerCompleted(ByVal sender As Object, _
                       ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
                If mUrlPashu8 <> "" Then m_AWSearchPashu8.RunWorkerAsync()
            Else
                If PictureBox1.Visible Then PictureBox1.Visible = False
                Dim mOut As String = ""
                Dim mOutValue As String = "0"
                If e.Result IsNot Nothing AndAlso e.Result.ToString <> "" Then
                    Dim oB As New VIPSearch.BookGet
                    mOut = oB.getBookInfo(mUrlPashu8, e.Result.ToString)
                    If mOut <> "" Then
                        ' Because the link contains "pashu", addNew gives these rows the [推荐]
                        ' marker, image 1 and a red site name.
                        mCount += addNew(mOut, "爬书网", "http://www.pashu.org")
                    End If
                End If
                mUrlPashu8 = ""
                If mUrlXiaoshuo520 = "" And mUrlPashu8 = "" And mUrlzuilu = "" And mUrl86zw = "" Then
                    ToolStripLabel1.Text = "搜索完成 ( " & DVListSearch.RowCount.ToString & " )"
                    ToolStripProgressBar1.Visible = False
                End If
                Me.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "八路中文网"
    ''' <summary>
    ''' Pending URL for the 86zw.com search; startSearch fills it when S07 is "1".
    ''' </summary>
    Dim mUrl86zw As String = ""

    Private m_AWSearch86zw As New ComponentModel.BackgroundWorker
    Private Sub iniSearch86zw()
        ' 设置要报告进度更新
        m_AWSearch86zw.WorkerReportsProgress = True
        m_AWSearch86zw.WorkerSupportsCancellation = True
        ' 添加 Do work 事件处理程序.
        AddHandler m_AWSearch86zw.RunWorkerCompleted, AddressOf bwAWSearch86zw_RunWorkerCompleted
        AddHandler m_AWSearch86zw.DoWork, AddressOf AWSearch86zw_DoWork
    End Sub

    Private Sub AWSearch86zw_DoWork(ByVal sender As System.Object, _
           ByVal e As System.ComponentModel.DoWorkEventArgs)

        Try
            Dim w As ComponentModel.BackgroundWorker = _
                TryCast(sender, ComponentModel.BackgroundWorker)
            e.Result = GetSourceHtml(mUrl86zw)
            If w.CancellationPending Then e.Cancel = True
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub

    Sub startAWSearch86zw()
        Try
            If m_AWSearch86zw.IsBusy Then '如果工作线程已经开始，则取消开始过程
                m_AWSearch86zw.CancelAsync()
            Else
                m_AWSearch86zw.RunWorkerAsync() '否则，开始工作线程
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    'BackgroundWorker 完成
    Private Sub bwAWSearch86zw_RunWorkerCompleted(ByVal sender As Object, _
                       ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
                If mUrl86zw <> "" Then m_AWSearch86zw.RunWorkerAsync()
            Else
                If PictureBox1.Visible Then PictureBox1.Visible = False
                Dim mOut As String = ""
                Dim mOutValue As String = "0"
                If e.Result.ToString <> "" Then
                    Dim oB As New VIPSearch.BookGet
                    mOut = oB.getBookInfo(mUrl86zw, e.Result.ToString)
                    If mOut <> "" Then
                        ' "86zw" matches none of the domain tests in addNew, so these rows get
                        ' image 2 and no [推荐] marker.
                        mCount += addNew(mOut, "八路中文网", "http://www.86zw.com")
                    End If
                End If
                mUrl86zw = ""
                If mUrlXiaoshuo520 = "" And mUrlPashu8 = "" And mUrlzuilu = "" And mUrl86zw = "" Then
                    ToolStripLabel1.Text = "搜索完成 ( " & DVListSearch.RowCount.ToString & " )"
                    ToolStripProgressBar1.Visible = False
                End If
                Me.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "醉露学院"
    ''' <summary>
    ''' Pending URL for the bingdi.com search; startSearch fills it when S04 is "1".
    ''' </summary>
    Dim mUrlzuilu As String = ""

    Private m_AWSearchzuilu As New ComponentModel.BackgroundWorker
    Private Sub iniSearchzuilu()
        ' 设置要报告进度更新
        m_AWSearchzuilu.WorkerReportsProgress = True
        m_AWSearchzuilu.WorkerSupportsCancellation = True
        ' 添加 Do work 事件处理程序.
        AddHandler m_AWSearchzuilu.RunWorkerCompleted, AddressOf bwAWSearchzuilu_RunWorkerCompleted
        AddHandler m_AWSearchzuilu.DoWork, AddressOf AWSearchzuilu_DoWork
    End Sub

    Private Sub AWSearchzuilu_DoWork(ByVal sender As System.Object, _
           ByVal e As System.ComponentModel.DoWorkEventArgs)

        Try
            Dim w As ComponentModel.BackgroundWorker = _
                TryCast(sender, ComponentModel.BackgroundWorker)
            e.Result = GetSourceHtml(mUrlzuilu)
            If w.CancellationPending Then e.Cancel = True
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub

    Sub startAWSearchzuilu()
        Try
            If m_AWSearchzuilu.IsBusy Then '如果工作线程已经开始，则取消开始过程
                m_AWSearchzuilu.CancelAsync()
            Else
                m_AWSearchzuilu.RunWorkerAsync() '否则，开始工作线程
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    'BackgroundWorker 完成
    Private Sub bwAWSearchzuilu_RunWorkerCompleted(ByVal sender As Object, _
                       ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
                If mUrlzuilu <> "" Then m_AWSearchzuilu.RunWorkerAsync()
            Else
                If PictureBox1.Visible Then PictureBox1.Visible = False
                Dim mOut As String = ""
                Dim mOutValue As String = "0"
                If e.Result.ToString <> "" Then
                    Dim oB As New VIPSearch.BookGet
                    mOut = oB.getBookInfo(mUrlzuilu, e.Result.ToString)
                    If mOut <> "" Then
                        ' "bingdi" is one of the domains that addNew marks as recommended.
                        mCount += addNew(mOut, "醉露书院", "http://www.bingdi.com")
                    End If
                End If
                mUrlzuilu = ""
                If mUrlXiaoshuo520 = "" And mUrlPashu8 = "" And mUrlzuilu = "" And mUrl86zw = "" Then
                    ToolStripLabel1.Text = "搜索完成 ( " & DVListSearch.RowCount.ToString & " )"
                    ToolStripProgressBar1.Visible = False
                End If
                Me.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
#End Region


    ''' <summary>
    ''' Order matters here. The workers need their handlers before startSearch starts them, and
    ''' startSearch reads _KeyWord, so KeyWord must already be set.
    ''' </summary>
    Private Sub BookSearch_Load(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles MyBase.Load
        clsIme.SetIme(Me)
        iniSearchPashu8()
        iniSearch86zw()
        iniSearchzuilu()
        startSearch()
        ' Filled after the search starts, so the box shows the keyword the first search used.
        ToolStripTextBox1.Text = _KeyWord
        setDVWidth()
        ' Runs after startSearch, so the checkboxes do not affect the first search; startSearch
        ' reads the S0x settings directly.
        iniSearchWeb()
    End Sub

    ''' <summary>
    ''' Maps settings S01–S07 to CheckBox1–7, with an empty value counting as on. The designer
    ''' already checks every box, so these assignments raise no CheckedChanged, and a stored "0"
    ''' leaves the box checked as designed.
    ''' </summary>
    Private Sub iniSearchWeb()
        If My.Settings.S01 = "" Or My.Settings.S01 = "1" Then CheckBox1.Checked = True
        If My.Settings.S02 = "" Or My.Settings.S02 = "1" Then CheckBox2.Checked = True
        If My.Settings.S03 = "" Or My.Settings.S03 = "1" Then CheckBox3.Checked = True
        If My.Settings.S04 = "" Or My.Settings.S04 = "1" Then CheckBox4.Checked = True
        If My.Settings.S05 = "" Or My.Settings.S05 = "1" Then CheckBox5.Checked = True
        If My.Settings.S06 = "" Or My.Settings.S06 = "1" Then CheckBox6.Checked = True
        If My.Settings.S07 = "" Or My.Settings.S07 = "1" Then CheckBox7.Checked = True
    End Sub
    ''' <summary>
    ''' 开始搜索
    ''' </summary>
    Public Sub startSearch()
        ' The count restarts with each search; the grid rows are cleared by the toolbar button,
        ' not here.
        mCount = 0
        ' Each embedded searcher gets the keyword, a site URL, this form as owner and a search
        ' type, and then getNovelList runs.
        If My.Settings.S06 = "1" Then
            'shulouSearch1
            Soso999Search1.TextKey = _KeyWord
            ' searchtype=articlename makes this a title search whatever the title/author choice in
            ' ToolStripLabel2.
            Soso999Search1.URL = "http://www.shulou.com/modules/article/search.php?searchkey=" & getURLEncode(_KeyWord) & "&searchtype=articlename"
            Soso999Search1.mfrmNovelSearch = Me
            Soso999Search1.Type = "articlename"
            Soso999Search1.getNovelList()
        End If

        If My.Settings.S03 = "1" Then
            'Search_Niubb
            Search_Niubb1.TextKey = _KeyWord
            Search_Niubb1.URL = "http://www.niubb.net/modules/article/search.php?searchkey=" & getURLEncode(_KeyWord) & "&searchtype=articlename"
            Search_Niubb1.mfrmNovelSearch = Me
            Search_Niubb1.Type = "articlename"
            Search_Niubb1.getNovelList()
        End If

        If My.Settings.S02 = "1" Then
            SinaSearch1.TextKey = _KeyWord
            SinaSearch1.URL = "http://vip.book.sina.com.cn/pub/iframe.php?c=&t=&p=&r=80&s=list&o=h&k=" & getURLEncode(_KeyWord) & "&dpc=1"
            SinaSearch1.mfrmNovelSearch = Me
            SinaSearch1.Type = "t"
            SinaSearch1.getNovelList()
        End If

        If My.Settings.S01 = "1" Then
            ' SearchClass comes from ToolStripLabel2.Tag: "1" by default or after picking the
            ' title item, "0" after picking the author item.
            mUrlPashu8 = "http://www.pashu.org/Book/Search.aspx?SearchKey=" & getURLEncode(_KeyWord) & "&SearchClass=" & ToolStripLabel2.Tag.ToString
            startAWSearchPashu8()
        End If
        If My.Settings.S04 = "1" Then
            mUrlzuilu = "http://www.bingdi.com/Book/Search.aspx?SearchKey=" & getURLEncode(_KeyWord) & "&SearchClass=" & ToolStripLabel2.Tag.ToString
            startAWSearchzuilu()
        End If
        If My.Settings.S07 = "1" Then
            mUrl86zw = "http://www.86zw.com/Book/Search.aspx?SearchKey=" & getURLEncode(_KeyWord) & "&SearchClass=" & ToolStripLabel2.Tag.ToString
            startAWSearch86zw()
        End If
        ' A new BookGet is made for each search and reports back through mfrmNovelSearch, not
        ' through this form's workers.
        If My.Settings.S05 = "1" Then
            Dim mBookGet As New BookGet
            mBookGet.mUrl = "http://www.bookge.com/Book/ShowBookList.aspx?searchtext=" & getURLEncode(_KeyWord) & "&searchclass=" & ToolStripLabel2.Tag.ToString
            mBookGet.mfrmNovelSearch = Me
            mBookGet.startAWSearch()
        End If

        ' Shown after all sources have started. DoEvents lets the bar and picture paint, and may
        ' also run completion handlers that already hide them.
        ToolStripProgressBar1.Visible = True
        PictureBox1.Visible = True
        Application.DoEvents()
        QQsoso1.TextBox1.Text = _KeyWord
        QQsoso1.PictureBox2.Visible = G_AutoTXT
        ' G_AutoTXT decides whether the side panels search at all and also toggles their
        ' PictureBox2.
        If G_AutoTXT Then
            QQsoso1.DVList.Rows.Clear()
            ' With RadioButton1 checked, "+txt" is appended to the query.
            If QQsoso1.RadioButton1.Checked Then
                QQsoso1.mSearchUrl = "http://minix.soso.com/cgi-bin/rssearch?q=" & getURLEncode(_KeyWord.Trim) & "+txt&sort=&PX=&ContentClass=0&PG="
            Else
                QQsoso1.mSearchUrl = "http://minix.soso.com/cgi-bin/rssearch?q=" & getURLEncode(_KeyWord.Trim) & "&sort=&PX=&ContentClass=0&PG="
            End If
            QQsoso1.startRunBGSearch()
        End If

        DouBan1.PictureBox2.Visible = G_AutoTXT
        If G_AutoTXT Then
            DouBan1.DVList.Rows.Clear()
            ' The Douban query is encoded explicitly as UTF-8 through HttpUtility, unlike the
            ' getURLEncode calls above.
            DouBan1.mSearchUrl = "http://www.douban.com/subject_search?search_text=" & System.Web.HttpUtility.UrlEncode(_KeyWord.Trim, System.Text.Encoding.GetEncoding("UTF-8"))
            DouBan1.startRunBGSearch()
        End If
    End Sub

    ''' <summary>
    ''' 添加新的记录
    ''' </summary>
    ''' <param name="FromWeb">名称</param>
    ''' <param name="FromWebLink">网站地址</param>
    Public Function addNew(ByVal Value As String, ByVal FromWeb As String, ByVal FromWebLink As String) As Integer
        addNew = 0
        Try
            Dim ValueList() As String = Value.Split("▓")
            Dim Value1 As String
            Dim Item() As String
            Dim Item1() As String
            For Each Value1 In ValueList
                ' Empty pieces, such as the one after a trailing "▓", are skipped.
                If Value1 <> "" Then
                    Item1 = Value1.Split("◆")
                    ' A record with fewer than four pipe fields or three "◆" parts throws
                    ' IndexOutOfRangeException. The Catch below handles it, and the remaining
                    ' records are not added.
                    Item = Item1(0).Split("|")
                    '书名：Item(0) 作者：Item(3) 最新章节：Item(2)
                    If FromWebLink.IndexOf("bingdi") > -1 Or FromWebLink.IndexOf("pashu") > -1 Or FromWebLink.IndexOf("niubb") > -1 Or FromWebLink.IndexOf("sina") > -1 Or FromWebLink.IndexOf("shulou") > -1 Then
                        ' Cells follow the grid's column order: flag image, title link, latest
                        ' chapter, hidden detail, source site, hidden URL. Cells(4) is the source
                        ' site name, shown in red for the listed domains.
                        DVListSearch.Rows.Add(ImageListFlag.Images(1), Item(0) & Item(1) & "] [推荐]", "[" & Item(2).Replace("最新章节 >>>", "") & Item(3), "详细                         " & vbNewLine & Item1(2), FromWeb, FromWebLink & Item1(1))
                        DVListSearch.Rows(DVListSearch.RowCount - 1).Cells(4).Style.ForeColor = Color.Red
                    Else
                        DVListSearch.Rows.Add(ImageListFlag.Images(2), Item(0) & Item(1) & "]", "[" & Item(2).Replace("最新章节 >>>", "") & Item(3), "详细                         " & vbNewLine & Item1(2), FromWeb, FromWebLink & Item1(1))
                    End If
                End If
            Next
        Catch ex As Exception
            ShowStandardError(ex, "addNew")
        End Try
        Return addNew
    End Function
    ''' <summary>
    ''' Columns 0, 3 and 4 get fixed widths and column 1 a third of the grid's current width; column
    ''' 3 is hidden in the designer.
    ''' </summary>
    Private Sub setDVWidth()
        With DVListSearch
            .Columns(0).Width = 20
            .Columns(1).Width = .Width / 3
            .Columns(3).Width = 100
            .Columns(4).Width = 120
        End With

    End Sub
    Private Sub DVList_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVListSearch.CellContentClick
        Try
            ' Header clicks report row -1.
            If e.RowIndex = -1 Then Exit Sub
            Select Case e.ColumnIndex
                ' Only the title link (column 1) and the source site (column 4) open the book.
                Case 1, 4
                Case Else
                    Exit Sub
            End Select
            ' If boo_ShowFormTure returns True for this URL, no new tab is opened.
            If G_Main.boo_ShowFormTure(DVListSearch.Rows(e.RowIndex).Cells(5).Value.ToString, Nothing) Then Exit Sub
            ' The title cell is split on single spaces: element 0 is the title, and elements 3, 5
            ' and 6 are read as author, big type and type. A title cell with fewer than seven
            ' parts throws, and the Catch reports it.
            Dim mValue() As String = DVListSearch.Rows(e.RowIndex).Cells(1).Value.ToString.Split(" ")
            ' Other rows with the same title supply alternative source URLs for the reader tab.
            Dim mSameLink As String = getSameLink(mValue(0).Trim, e.RowIndex)
            Dim frmNovelcon As New frmNovelConetnt
            frmNovelcon.URL = DVListSearch.Rows(e.RowIndex).Cells(5).Value.ToString
            frmNovelcon.BOOKID = ""
            frmNovelcon.SameLink = mSameLink
            frmNovelcon.Title = mValue(0).Trim
            frmNovelcon.TabText = mValue(0).Trim
            frmNovelcon.Text = mValue(0).Trim
            ' Tag holds the book URL, the same value passed to boo_ShowFormTure above.
            frmNovelcon.Tag = frmNovelcon.URL()
            frmNovelcon.NewChap = DVListSearch.Rows(e.RowIndex).Cells(2).Value.ToString
            frmNovelcon.NewTime = ""

            frmNovelcon.Author = mValue(3).Trim

            frmNovelcon.Type = mValue(6).Trim
            frmNovelcon.BigType = mValue(5).Trim
            ' Opens on the same DockPanel as this search tab.
            frmNovelcon.Show(Me.DockPanel)
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick frmNovelSearch")
        End Try
    End Sub
    ''' <summary>
    ''' Collects the column-5 URLs of every other row whose first title token equals Name, each
    ''' followed by "▓". Example: if rows 0 and 2 both start with "X", clicking row 0 gives "url2▓";
    ''' with no match the result is "".
    ''' </summary>
    Private Function getSameLink(ByVal Name As String, ByVal iRow As Integer) As String
        getSameLink = ""
        For i As Integer = 0 To DVListSearch.RowCount - 1
            If iRow <> i Then
                Dim mName As String = DVListSearch.Rows(i).Cells(1).Value.ToString.Split(" ")(0)
                If mName.Trim = Name Then
                    getSameLink &= DVListSearch.Rows(i).Cells(5).Value.ToString & "▓"
                End If
            End If
        Next
    End Function
    Private Sub CloseallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseallToolStripMenuItem.Click
        G_Main.CloseAllForm()
    End Sub
    Private Sub CloseallotherToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseallotherToolStripMenuItem.Click
        ' Me.Tag identifies this tab to CloseOtherForm; ToString throws if Tag was never set.
        G_Main.CloseOtherForm(Me.Tag.ToString)
    End Sub
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' The trimmed text becomes the keyword. Rows are cleared here because startSearch does not
        ' clear the grid.
        _KeyWord = ToolStripTextBox1.Text.Trim
        DVListSearch.Rows.Clear()
        startSearch()
    End Sub

    Private Sub ToolStripTextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.Click
        Exit Sub
    End Sub

    Private Sub ToolStripTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter reuses the search button handler, which ignores its arguments.
                ToolStripButton1_Click(Nothing, Nothing)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBox1.KeyPress
        Exit Sub
    End Sub

    ''' <summary>
    ''' Unlike a content click, this uses the current cell, works from any column and sets no
    ''' SameLink.
    ''' </summary>
    Private Sub DVList_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DVListSearch.MouseDoubleClick
        Try
            If G_Main.boo_ShowFormTure(DVListSearch.Rows(DVListSearch.CurrentCell.RowIndex).Cells(5).Value.ToString, Nothing) Then Exit Sub
            Dim mValue() As String = DVListSearch.Rows(DVListSearch.CurrentCell.RowIndex).Cells(1).Value.ToString.Split(" ")
            Dim frmNovelcon As New frmNovelConetnt
            frmNovelcon.URL = DVListSearch.Rows(DVListSearch.CurrentCell.RowIndex).Cells(5).Value.ToString
            frmNovelcon.BOOKID = ""
            frmNovelcon.Title = mValue(0).Trim
            frmNovelcon.TabText = mValue(0).Trim
            frmNovelcon.Text = mValue(0).Trim
            frmNovelcon.Tag = frmNovelcon.URL()
            frmNovelcon.NewChap = DVListSearch.Rows(DVListSearch.CurrentCell.RowIndex).Cells(2).Value.ToString
            frmNovelcon.NewTime = ""
            frmNovelcon.Author = mValue(3).Trim
            frmNovelcon.Type = mValue(6).Trim
            frmNovelcon.BigType = mValue(5).Trim
            frmNovelcon.Show(Me.DockPanel)
        Catch ex As Exception
            ShowStandardError(ex, "DVList_MouseDoubleClick")
        End Try
    End Sub

    Private Sub ToolStripLabel2_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripLabel2.DropDownItemClicked
        Try
            ToolStripLabel2.Text = e.ClickedItem.Text
            ' startSearch sends the Tag, not the Text, as SearchClass.
            ToolStripLabel2.Tag = e.ClickedItem.Tag.ToString
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 搜索电子书: the keyword's file search goes to the search part of 小说下载 (BookGetDown1), shown first so
    ''' that it is loaded; a new search starts from its first row.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        G_Main.PropertiesWindow.Show(G_Main.DockPanel, WeifenLuo.WinFormsUI.DockState.DockRight)
        With G_Main.PropertiesWindow.BookGetDown1
            .mType = ""
            .mRow = 0
            .URL = "http://www.sogou.com/file?query=" & getURLEncode(_KeyWord)
            .startRunBGSearch()
        End With
    End Sub

    ''' <summary>
    ''' Each checkbox writes "1" or "0" into its setting, which the next startSearch reads.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            My.Settings.S01 = "1"
        Else
            My.Settings.S01 = "0"
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then
            My.Settings.S02 = "1"
        Else
            My.Settings.S02 = "0"
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then
            My.Settings.S03 = "1"
        Else
            My.Settings.S03 = "0"
        End If
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked Then
            My.Settings.S04 = "1"
        Else
            My.Settings.S04 = "0"
        End If
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked Then
            My.Settings.S05 = "1"
        Else
            My.Settings.S05 = "0"
        End If
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked Then
            My.Settings.S06 = "1"
        Else
            My.Settings.S06 = "0"
        End If
    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked Then
            My.Settings.S07 = "1"
        Else
            My.Settings.S07 = "0"
        End If
    End Sub
End Class
