Imports System.Windows.Forms
Imports VIPSearch

Public Class BaiduNews

    ''' <summary>
    ''' Fetches one page of HTML per run; each completed run queues the next page, so a single start
    ''' walks the whole chain.
    ''' </summary>
    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Attaches the DoWork and RunWorkerCompleted handlers. It runs from Load, so Load must happen
    ''' before the first startRunBGSearch call, or the worker has no handlers.
    ''' </summary>
    Private Sub iniBackGroundSearch()
        ' Set up the BackgroundWorker object by   
        ' attaching event handlers.   
        Me.m_AsyncWorkerSearch.WorkerReportsProgress = True
        Me.m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler Me.m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler Me.m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The fetched HTML for mSearchUrl becomes e.Result, which the
    ''' completed handler parses on the UI thread.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As System.ComponentModel.BackgroundWorker = _
           TryCast(sender, System.ComponentModel.BackgroundWorker)

            ' Assign the result of the computation  
            ' to the Result property of the DoWorkEventArgs  
            ' object. This is will be available to the  
            ' RunWorkerCompleted eventhandler.     
            e.Result = GetSourceHtml(mSearchUrl)
            If worker.CancellationPending Then e.Cancel = True

        Catch ex As Exception
            e.Result = ""
            ShowStandardError(ex, "bwAsyncSearch_DoWork BaiduBook")
        End Try
    End Sub 'bwAsyncSearch_DoWork  

    ''' <summary>
    ''' Only starts a fetch when the worker is idle. If a fetch is running, the call only requests
    ''' cancellation, and the cancelled run then starts a fetch of the current mSearchUrl.
    ''' </summary>
    Public Sub startRunBGSearch()
        Try
            If (Me.m_AsyncWorkerSearch.IsBusy) Then
                Me.m_AsyncWorkerSearch.CancelAsync()
            Else
                Me.m_AsyncWorkerSearch.RunWorkerAsync()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    Private Sub setDVWidth()

    End Sub

    ''' <summary>
    ''' Parses the fetched page into rows, updates the header count and then chains the next page
    ''' until thirty pages have been requested.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
                startRunBGSearch()
            Else
                Dim msg As String = ""

                If PictureBox2.Visible Then PictureBox2.Visible = False

                ' Every record is split on "▓"; pieces without "◆" are skipped, and the rest are
                ' split on "◆" into fields.
                If e.Result.ToString() <> "" Then
                    Dim getB As New VIPSearch.BookGet
                    msg = getB.GetBaiduNews(e.Result.ToString, mType)

                    If msg <> "" Then
                        Dim mk As Integer = 1
                        For Each s01 As String In msg.Split("▓"c)
                            If s01.IndexOf("◆") > -1 Then
                                Dim ss() As String = s01.Split("◆"c)
                                ' mType starts non-empty and nothing shown here changes it, so the
                                ' Else branch runs: the title goes in field 2 and the link in
                                ' field 0. Column 1 is hidden and holds the link that the click
                                ' handler reads.
                                If mType = "" Then
                                    DVList.Rows.Add(ss(1), ss(0), ss(2))
                                Else
                                    DVList.Rows.Add(ss(2), ss(0), "百度时事新闻")
                                End If
                                mIRows += 1
                            End If
                        Next
                    End If
                End If

                DVList.Columns(0).HeaderText = "百度时事新闻" & " ( " & DVList.RowCount.ToString & " )"
                ' mIPage starts at 1, so the first completion makes it 2 and requests
                ' "...pn=12.html". Pages 2 to 30 follow the default URL, which makes thirty
                ' fetches in all; the chain stops once mIPage reaches 31.
                mIPage = mIPage + 1
                If mIPage <= 30 Then
                    If mType = "" Then
                        mSearchUrl = "http://news.baidu.com/n?cmd=4&class=civilnews&pn=1" & mIPage.ToString & ".html"
                    Else
                        mSearchUrl = "http://news.baidu.com/n?cmd=4&class=civilnews&pn=1" & mIPage.ToString & ".html"
                    End If

                    ' BackgroundWorker clears IsBusy before raising RunWorkerCompleted, so this
                    ' call starts the next page instead of cancelling.
                    startRunBGSearch()
                    Application.DoEvents()
                End If
            End If

        Catch ex As Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted BaiduBook")
        End Try
    End Sub


    Private Sub BookSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniBackGroundSearch()
    End Sub

    Private Sub DVList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            ' Clicks on the header row have RowIndex -1 and are ignored.
            If e.RowIndex = -1 Then Exit Sub

            Select Case e.ColumnIndex
                Case 0
                    Dim ss As String = DVList.Rows(e.RowIndex).Cells(1).Value.ToString

                    ' Only the link column (index 0) reacts. When G_Main.boo_ShowFormTure returns
                    ' False for the link, a new frmWeb is docked in G_Main.DockPanel, with the
                    ' link as its URL and Tag and the headline as its caption.
                    If Not G_Main.boo_ShowFormTure(ss, Nothing) Then
                        Dim frmWB As New frmWeb
                        frmWB.mURL = ss
                        frmWB.TabText = DVList.Rows(e.RowIndex).Cells(0).Value.ToString
                        frmWB.Text = frmWB.TabText
                        frmWB.Tag = ss
                        frmWB.Show(G_Main.DockPanel)
                    End If

            End Select
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub

    ''' <summary>
    ''' The designer enables Timer1 with a 1000 ms interval. The tick turns the timer off first, so
    ''' setDVWidth runs once, about a second after creation.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        setDVWidth()
    End Sub


    ' 默认搜索地址
    Private mSearchUrl As String = "http://news.baidu.com/n?cmd=4&class=civilnews&pn=1"
    Private mSearchLink As String = ""
    Private mIPage As Integer = 1
    Private mIRows As Integer = 1

    ''' <summary>
    ''' Being non-empty selects the title-in-field-2 layout in the completed handler.
    ''' </summary>
    Private mType As String = "百度时事新闻"
    Public mFrmStart As frmStartNew = Nothing

    ''' <summary>
    ''' Clears the list and resets the page, row count and URL so that the chain restarts from the
    ''' first page.
    ''' </summary>
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        Me.DVList.Rows.Clear()
        mIRows = 1
        mIPage = 1

        mSearchUrl = "http://news.baidu.com/n?cmd=4&class=civilnews&pn=1"


        startRunBGSearch()
        Application.DoEvents()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        PictureBox2.Visible = False
    End Sub
End Class

''' <summary>
''' Fetches a single book page and adds its parsed details to a frmNovelSearch. mUrl and
''' mfrmNovelSearch must both be set before startAWSearch.
''' </summary>
Public Class BookGet

    Public mUrl As String = ""
    Public mfrmNovelSearch As frmNovelSearch = Nothing

    Private m_Search As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Wires the worker handlers at construction, so an instance can be started at once.
    ''' </summary>
    Public Sub New()
        iniSearch()
    End Sub

    Private Sub iniSearch()
        ' Set up the BackgroundWorker object by   
        ' attaching event handlers.   
        Me.m_Search.WorkerReportsProgress = True
        Me.m_Search.WorkerSupportsCancellation = True
        AddHandler Me.m_Search.RunWorkerCompleted, AddressOf bwAWSearch_RunWorkerCompleted
        AddHandler Me.m_Search.DoWork, AddressOf AWSearch_DoWork
    End Sub

    Private Sub AWSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As System.ComponentModel.BackgroundWorker = _
           TryCast(sender, System.ComponentModel.BackgroundWorker)

            ' Assign the result of the computation  
            ' to the Result property of the DoWorkEventArgs  
            ' object. This is will be available to the  
            ' RunWorkerCompleted eventhandler.     
            e.Result = GetSourceHtml(mUrl)

        Catch ex As Exception
            e.Result = ""
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub 'bwAsyncSearch_DoWork 

    ''' <summary>
    ''' As in BaiduNews, a call while busy only requests cancellation.
    ''' </summary>
    Public Sub startAWSearch()
        Try
            If (Me.m_Search.IsBusy) Then
                Me.m_Search.CancelAsync()
            Else
                Me.m_Search.RunWorkerAsync()
            End If

        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    Private Sub bwAWSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then

            Else
                Dim msg As String = ""
                Dim newBook As String = "0"
                If e.Result.ToString <> "" Then
                    ' Qualified with VIPSearch because this class shares the name BookGet.
                    Dim getB As New VIPSearch.BookGet
                    msg = getB.getBookInfo(mUrl, e.Result.ToString)

                    If msg <> "" Then
                        ' The return value of addNew is added to the form's mCount, along with the
                        ' fixed site name and base address.
                        mfrmNovelSearch.mCount += mfrmNovelSearch.addNew(msg, "啃书网", "http://www.bookge.com")
                    End If
                End If

                ' mUrl is cleared after every run that neither failed nor was cancelled, so it
                ' must be set again before the next start.
                mUrl = ""
            End If
        Catch ex As Exception
            ShowStandardError(ex, "BookGet bwAsync1_RunWorkerCompleted")
        End Try
    End Sub

End Class
