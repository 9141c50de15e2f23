Imports NovelCrypt
Imports System.ComponentModel
''' <summary>
''' Holds the search bar logic: keyword search, search history kept both in ListBox1 and in
''' My.Settings.SearchHistory as one "|"-separated string, the popular-downloads ranking toggle, ad
''' loading, and four BackgroundWorkers that each fetch one page of book details. The four workers
''' share one lifecycle: set the URL field, call the start method, and the completion handler parses
''' the HTML, empties that URL field and hides PictureBox2 once all four URL fields are empty.
''' </summary>
Public Class BookSearch


    Dim mCount As Integer = 0

#Region "NovelSearch\search.aspx字段"
    Private mSearchLink As String = ""
#End Region

#Region "多线程搜索XiaoShuo520"
    ''' <summary>
    ''' Read by the worker thread when DoWork runs, so it must hold the target URL before
    ''' startAWSearchXiaoshuo520 is called; the completion handler resets it to "" and the four URL
    ''' fields together act as the "still fetching" flag for PictureBox2.
    ''' </summary>
    Private mUrlXiaoshuo520 As String = "" '获取的地址
    Private m_AWSearchXiaoshuo520 As New ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Wires the worker's handlers; BookSearch_Load calls it once, and calling it again would
    ''' attach the handlers a second time so every completion would be handled twice.
    ''' </summary>
    Private Sub iniSearchXiaoshuo520()
        m_AWSearchXiaoshuo520.WorkerReportsProgress = True
        m_AWSearchXiaoshuo520.WorkerSupportsCancellation = True
        AddHandler m_AWSearchXiaoshuo520.RunWorkerCompleted, AddressOf bwAWSearchXiaoshuo520_RunWorkerCompleted
        AddHandler m_AWSearchXiaoshuo520.DoWork, AddressOf AWSearchXiaoshuo520_DoWork
    End Sub
    ''' <summary>
    ''' Target grid owner for getZuiAiBang; it must be assigned through NewfrmStartNew before Label1
    ''' is clicked, because getZuiAiBang dereferences it whenever the ranking data has rows.
    ''' </summary>
    Private _frmStartNew As frmStartNew
    Property NewfrmStartNew() As frmStartNew
        Set(ByVal Value As frmStartNew)
            _frmStartNew = Value
        End Set
        Get
            Return _frmStartNew
        End Get
    End Property
    ''' <summary>
    ''' Runs on a thread-pool thread and only downloads: e.Result becomes the raw HTML. If
    ''' GetSourceHtml throws, the exception is reported here, e.Error stays Nothing and e.Result
    ''' becomes "", so the completion handler skips parsing and still clears mUrlXiaoshuo520.
    ''' </summary>
    Private Sub AWSearchXiaoshuo520_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim bw As BackgroundWorker = TryCast(sender, BackgroundWorker)

            e.Result = GetSourceHtml(mUrlXiaoshuo520)

        Catch ex As Exception
            e.Result = ""
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub

    ''' <summary>
    ''' Calling this while a fetch is running does not start a second fetch; it only calls
    ''' CancelAsync, so the caller must call again after completion to fetch a new URL.
    ''' </summary>
    Public Sub startAWSearchXiaoshuo520()
        Try
            If m_AWSearchXiaoshuo520.IsBusy Then

                m_AWSearchXiaoshuo520.CancelAsync()
            Else
                m_AWSearchXiaoshuo520.RunWorkerAsync()

            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the thread that started the worker, so touching PictureBox2 here is allowed. Parsing
    ''' is handed to VIPSearch.BookGet.getBookInfo with the URL and HTML; an empty HTML result skips
    ''' parsing but still clears the URL field.
    ''' </summary>
    Private Sub bwAWSearchXiaoshuo520_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
            Else

                Dim links As String
                Dim linkchapter As String = ""
                links = "0"
                If e.Result.ToString <> "" Then

                    Dim query As New VIPSearch.BookGet
                    linkchapter = query.getBookInfo(mUrlXiaoshuo520, e.Result.ToString)
                    If linkchapter <> "" Then

                    End If
                End If

                ' Clearing this field before the check below is what lets the last finishing
                ' worker hide PictureBox2. Example: if Pashu8 and zuilu both run and Pashu8
                ' finishes first, mUrlzuilu is still non-empty, so PictureBox2 stays visible until
                ' zuilu's handler clears its own field.
                mUrlXiaoshuo520 = ""
                If mUrlXiaoshuo520 = "" And mUrlPashu8 = "" And mUrlzuilu = "" And mUrl86zw = "" Then

                    PictureBox2.Visible = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "多线程搜索pashu8"
    ''' <summary>
    ''' Same contract as mUrlXiaoshuo520: set before startAWSearchPashu8, cleared by
    ''' bwAWSearchPashu8_RunWorkerCompleted.
    ''' </summary>
    Private mUrlPashu8 As String = "" '获取的地址
    Private m_AWSearchPashu8 As New ComponentModel.BackgroundWorker
    Private Sub iniSearchPashu8()
        m_AWSearchPashu8.WorkerReportsProgress = True
        m_AWSearchPashu8.WorkerSupportsCancellation = True
        AddHandler m_AWSearchPashu8.RunWorkerCompleted, AddressOf bwAWSearchPashu8_RunWorkerCompleted
        AddHandler m_AWSearchPashu8.DoWork, AddressOf AWSearchPashu8_DoWork
    End Sub
    Private Sub AWSearchPashu8_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim bw As BackgroundWorker = TryCast(sender, BackgroundWorker)

            e.Result = GetSourceHtml(mUrlPashu8)

        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub

    Public Sub startAWSearchPashu8()
        Try
            If m_AWSearchPashu8.IsBusy Then

                m_AWSearchPashu8.CancelAsync()
            Else
                m_AWSearchPashu8.RunWorkerAsync()

            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the Xiaoshuo520 handler, but clears mUrlPashu8 before the shared four-field
    ''' check.
    ''' </summary>
    Private Sub bwAWSearchPashu8_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
            Else

                Dim links As String
                Dim linkchapter As String = ""
                links = "0"
                If e.Result.ToString <> "" Then

                    Dim query As New VIPSearch.BookGet
                    linkchapter = query.getBookInfo(mUrlPashu8, e.Result.ToString)
                    If linkchapter <> "" Then

                    End If
                End If

                mUrlPashu8 = ""


                If mUrlXiaoshuo520 = "" And mUrlPashu8 = "" And mUrlzuilu = "" And mUrl86zw = "" Then

                    PictureBox2.Visible = False
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region


#Region "多线程搜索86zw"
    ''' <summary>
    ''' Same contract as mUrlXiaoshuo520: set before startAWSearch86zw, cleared by
    ''' bwAWSearch86zw_RunWorkerCompleted.
    ''' </summary>
    Private mUrl86zw As String = "" '获取的地址
    Private m_AWSearch86zw As New ComponentModel.BackgroundWorker
    Private Sub iniSearch86zw()
        m_AWSearch86zw.WorkerReportsProgress = True
        m_AWSearch86zw.WorkerSupportsCancellation = True
        AddHandler m_AWSearch86zw.RunWorkerCompleted, AddressOf bwAWSearch86zw_RunWorkerCompleted
        AddHandler m_AWSearch86zw.DoWork, AddressOf AWSearch86zw_DoWork
    End Sub
    Private Sub AWSearch86zw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim bw As BackgroundWorker = TryCast(sender, BackgroundWorker)

            e.Result = GetSourceHtml(mUrl86zw)

        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub

    Public Sub startAWSearch86zw()
        Try
            If m_AWSearch86zw.IsBusy Then

                m_AWSearch86zw.CancelAsync()
            Else
                m_AWSearch86zw.RunWorkerAsync()

            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the Xiaoshuo520 handler, but clears mUrl86zw before the shared four-field
    ''' check.
    ''' </summary>
    Private Sub bwAWSearch86zw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
            Else

                Dim links As String
                Dim linkchapter As String = ""
                links = "0"
                If e.Result.ToString <> "" Then

                    Dim query As New VIPSearch.BookGet
                    linkchapter = query.getBookInfo(mUrl86zw, e.Result.ToString)
                    If linkchapter <> "" Then

                    End If
                End If

                mUrl86zw = ""
                If mUrlXiaoshuo520 = "" And mUrlPashu8 = "" And mUrlzuilu = "" And mUrl86zw = "" Then

                    PictureBox2.Visible = False
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "多线程搜索zuilu"
    ''' <summary>
    ''' Same contract as mUrlXiaoshuo520: set before startAWSearchzuilu, cleared by
    ''' bwAWSearchzuilu_RunWorkerCompleted.
    ''' </summary>
    Private mUrlzuilu As String = "" '获取的地址
    Private m_AWSearchzuilu As New ComponentModel.BackgroundWorker
    Private Sub iniSearchzuilu()
        m_AWSearchzuilu.WorkerReportsProgress = True
        m_AWSearchzuilu.WorkerSupportsCancellation = True
        AddHandler m_AWSearchzuilu.RunWorkerCompleted, AddressOf bwAWSearchzuilu_RunWorkerCompleted
        AddHandler m_AWSearchzuilu.DoWork, AddressOf AWSearchzuilu_DoWork
    End Sub
    Private Sub AWSearchzuilu_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim bw As BackgroundWorker = TryCast(sender, BackgroundWorker)

            e.Result = GetSourceHtml(mUrlzuilu)

        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub

    Public Sub startAWSearchzuilu()
        Try
            If m_AWSearchzuilu.IsBusy Then

                m_AWSearchzuilu.CancelAsync()
            Else
                m_AWSearchzuilu.RunWorkerAsync()

            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the Xiaoshuo520 handler, but clears mUrlzuilu before the shared four-field
    ''' check.
    ''' </summary>
    Private Sub bwAWSearchzuilu_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
            Else

                Dim links As String
                Dim linkchapter As String = ""
                links = "0"
                If e.Result.ToString <> "" Then

                    Dim query As New VIPSearch.BookGet
                    linkchapter = query.getBookInfo(mUrlzuilu, e.Result.ToString)
                    If linkchapter <> "" Then

                    End If
                End If

                mUrlzuilu = ""
                If mUrlXiaoshuo520 = "" And mUrlPashu8 = "" And mUrlzuilu = "" And mUrl86zw = "" Then

                    PictureBox2.Visible = False
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Sets up the IME, wires the four workers exactly once, then rebuilds the history list from
    ''' the saved string.
    ''' </summary>
    Private Sub BookSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsIme.SetIme(Me)
        iniSearchXiaoshuo520()
        iniSearchPashu8()
        iniSearch86zw()
        iniSearchzuilu()

        Dim mRecent As String = My.Settings.SearchHistory
        ' Blank pieces are skipped because setSearchHistory always prefixes "|". Example:
        ' "|A|清空所有" splits into "", "A" and "清空所有", so the list gets A and the clear-all entry.
        For Each item As String In mRecent.Split("|"c)
            If item.Trim <> "" Then

                ListBox1.Items.Add(item.Trim)
            End If
        Next

    End Sub
#Region "搜索按钮"
    ''' <summary>
    ''' Also called with Nothing arguments from the Enter key and from picking a history entry.
    ''' Everything from the first "(" on is dropped, so "Book (Author)" searches for "Book".
    ''' </summary>
    Public Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim mKeyWord As String = TextBoxKey.Text.Trim
        If mKeyWord.IndexOf("(") > -1 Then
            mKeyWord = Strings.Left(mKeyWord, mKeyWord.IndexOf("(")).Trim
        End If
        With G_Main
            Dim f As Form = Nothing
            ' When boo_ShowFormTure returns True for this tab title, the method returns early, so
            ' neither the history nor a new search tab is touched.
            If .boo_ShowFormTure("搜索：" & mKeyWord, f) Then
                Return
            End If

        End With
        ' An empty keyword is not saved to history, but a search tab is still opened for it.
        setSearchHistory(mKeyWord)

        Dim frm As New frmNovelSearch
        frm.KeyWord = mKeyWord
        frm.TabText = "搜索：" & mKeyWord
        frm.Text = frm.TabText
        frm.Tag = frm.TabText
        frm.Show(G_Main.DockPanel)

    End Sub
    ''' <summary>
    ''' Adds a name only if ListBox1 has no exact match, appending it both to the list and to the
    ''' saved string. The "清空所有" entry is appended once when absent, so later names land after it.
    ''' Example: from empty, "A" gives "|A|清空所有", then "B" gives "|A|清空所有|B".
    ''' </summary>
    Private Sub setSearchHistory(ByVal Name As String)

        If Name.Trim = "" Then
            Exit Sub
        End If
        If ListBox1.Items.IndexOf(Name) = -1 Then
            ListBox1.Items.Add(Name)
            My.Settings.SearchHistory += "|" & Name
        End If
        If ListBox1.Items.IndexOf("清空所有") = -1 Then
            ListBox1.Items.Add("清空所有")
            My.Settings.SearchHistory += "|清空所有"
        End If
    End Sub
#End Region
    Private Sub TextBoxKey_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxKey.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Button1_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens a single music-search tab tagged "music", seeded with the current keyword. The keyword
    ''' is URL-encoded into the search address before the list's background search starts, and the
    ''' radio selection is reset to search by title.
    ''' </summary>
    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With G_Main
            Dim frmtext As String = "music"
            Dim frm As frmMusicList
            Dim f As Form = Nothing
            If Not .boo_ShowFormTure(frmtext, f) Then
                frm = New frmMusicList
                frm.TabText = "音乐搜索"
                frm.Text = frm.TabText
                frm.Tag = "music"
                frm.ToolStripComboBox1.Items.Add(TextBoxKey.Text.Trim)

                frm.ToolStripComboBox1.Text = TextBoxKey.Text.Trim

                frm.Show(G_Main.DockPanel)

                RadioButton1.Checked = True
                frm.MusicList1.mSearchUrl = "http://mp3.sogou.com/coo/sogoumbox/2008/0124.so?sl=0&filterId=sogouMboxFilter&sorterId=sogouMboxMetaSorter&page=1&query=" & getURLEncode(TextBoxKey.Text)
                frm.MusicList1.startRunBGSearch()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the drive manager tab only when boo_ShowFormTure returns False for "mySkyDrive".
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        With G_Main
            Dim frmtext As String = "mySkyDrive"
            Dim frm As SkyDriveManager.mainGUI
            Dim f As Form = Nothing
            If Not .boo_ShowFormTure(frmtext, f) Then
                frm = New SkyDriveManager.mainGUI
                frm.Tag = "mySkyDrive"
                frm.Show(G_Main.DockPanel)
            End If
        End With
    End Sub
#Region "最爱榜单"

    ''' <summary>
    ''' Disabling the label and pumping messages first lets the disabled state paint before the
    ''' ranking is built on the UI thread; the label is re-enabled afterwards.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Label1.Enabled = False
        Application.DoEvents()
        getZuiAiBang()
        Label1.Enabled = True
    End Sub
    ''' <summary>
    ''' Does nothing when the ranking data is Nothing or has no rows. The grid is filled only while
    ''' empty, so later calls just toggle its visibility.
    ''' </summary>
    Private Sub getZuiAiBang()
        If G_Main.mZuiAiBang IsNot Nothing AndAlso G_Main.mZuiAiBang.Tables(0).Rows.Count > 0 Then
            If _frmStartNew.DVList.Rows.Count = 0 Then
                Dim mName As String = ""
                For Each row As DataRow In G_Main.mZuiAiBang.Tables(0).Rows

                    ' Only adjacent duplicates are skipped, so rows sharing a USER_REMARK must be
                    ' consecutive. Each new name gets its total row count from Select. Example:
                    ' rows A, A, B add (2, A) and (1, B).
                    If mName <> row("USER_REMARK").ToString Then
                        mName = row("USER_REMARK").ToString
                        ' Single quotes are doubled for the filter expression, so O'Neil becomes
                        ' 'O''Neil' and does not break Select.
                        _frmStartNew.DVList.Rows.Add(G_Main.mZuiAiBang.Tables(0).Select("USER_REMARK = '" & row("USER_REMARK").ToString.Replace("'", "''") & "'").Length, row("USER_REMARK").ToString.Trim)
                    End If

                Next
                ' Column 0 holds the counts, so the most-downloaded names come first.
                _frmStartNew.DVList.Sort(_frmStartNew.DVList.Columns.Item(0), ListSortDirection.Descending)
            End If


            _frmStartNew.DVList.Visible = Not _frmStartNew.DVList.Visible
            If _frmStartNew.DVList.Visible Then
                _frmStartNew.DVList.Focus()
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Closes the history dropdown as soon as focus moves elsewhere.
    ''' </summary>
    Private Sub ListBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.LostFocus
        ListBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Focusing the list after showing it is what lets the LostFocus handler close it later.
    ''' </summary>
    Private Sub Off_button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Off_button1.Click
        If Not ListBox1.Visible Then
            ListBox1.Visible = True
            ListBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The clear-all entry empties both the list and the saved string; any other entry becomes the
    ''' keyword and runs a search immediately.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.Text = "清空所有" Then
            ListBox1.Items.Clear()
            My.Settings.SearchHistory = ""
            ListBox1.Visible = False
        ElseIf ListBox1.SelectedIndex > -1 Then
            TextBoxKey.Text = ListBox1.Text
            Button1_Click(Nothing, Nothing)
        End If
    End Sub

#Region "取广告"
    ''' <summary>
    ''' The timer is enabled at design time with a 6000 ms interval and turns itself off first, so
    ''' ads are requested once, about six seconds after the control starts, and only when ads are
    ''' open and the user is not VIP.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False

        If G_AD_Open AndAlso Not G_VIP Then
            ' Each ad control gets a back-reference to this search bar before its fetch starts.
            AdText1.mBookSearch = Me
            AdText1.getADText()
            AdPicture1.mBookSearch = Me
            AdPicture1.getAD()
        End If

    End Sub

    ''' <summary>
    ''' Opens the site in a web tab keyed by its URL, so a second click re-uses the existing tab;
    ''' any exception is swallowed.
    ''' </summary>
    Private Sub AdPicture1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdPicture1.Click
        Try
            Dim mURL As String = "http://www.pocketread.example/"
            With G_Main
                Dim f As Form = Nothing
                If Not .boo_ShowFormTure(mURL, f) Then
                    Dim frm As New frmWeb
                    frm.mURL = mURL
                    frm.TabText = "掌上阅读网"
                    frm.Text = frm.TabText
                    frm.Tag = mURL
                    frm.Show(G_Main.DockPanel)

                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
#End Region
End Class
