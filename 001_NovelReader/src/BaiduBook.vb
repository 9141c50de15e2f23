Imports VIPSearch
Imports NovelReader.FunAnonymous
''' <summary>
''' 百度起点热搜小说
''' </summary>
Public Class BaiduBook

    ''' <summary>
    ''' One worker fetches every ranking page; its completed handler requests the next page, so
    ''' pages arrive one after another and never in parallel.
    ''' </summary>
    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker '定义搜索书名
    ''' <summary>
    ''' The last query value, pn, is replaced with the page counter when later pages are requested;
    ''' this starting value ends in 0, while a refresh starts with 1.
    ''' </summary>
    Private mSearchUrl As String = "http://tieba.baidu.com/f?ct=536870912&sn=%CE%C4%D1%A7%D2%D5%CA%F5&bs=%CD%F8%C2%E7%D0%A1%CB%B5&rn=200&cm=1101&tn=simpleCategory&pn=0"
    Private mSearchLink As String = ""

    ''' <summary>
    ''' Current page number; fetching stops once it passes 10.
    ''' </summary>
    Private mIPage As Integer = 1
    ''' <summary>
    ''' Grows by 2 for each grid row added and goes back to 1 on refresh.
    ''' </summary>
    Private mIRows As Integer = 1

    ''' <summary>
    ''' Number of titles already placed in the grid; each row holds four, so ranks carry on across
    ''' rows and pages, e.g. the second row starts at rank 5.
    ''' </summary>
    Dim mRow As Integer = 0
    ''' <summary>
    ''' Main window assigned by the owner; a click on a title writes into its BookSearch1 search
    ''' box, so it must be set before any click.
    ''' </summary>
    Public mFrmStart As frmStartNew = Nothing '主窗体

    '-------------------------------------back worker----------------------------------------------------------------

    Private Sub iniBackGroundSearch()
        ' Cancellation support is needed because startRunBGSearch calls CancelAsync when a fetch
        ' is still running.
        Me.m_AsyncWorkerSearch.WorkerReportsProgress = True
        Me.m_AsyncWorkerSearch.WorkerSupportsCancellation = True

        ' Attached once from the Load event; calling this again would attach the handlers twice
        ' and each page would be processed twice.
        AddHandler Me.m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler Me.m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and only downloads raw HTML; parsing and grid updates happen in
    ''' the completed handler on the UI thread. Errors are reported here, so they do not reach
    ''' e.Error.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim work As System.ComponentModel.BackgroundWorker = TryCast(sender, System.ComponentModel.BackgroundWorker)

            e.Result = modWeb.GetSourceHtml(mSearchUrl)
            If work.CancellationPending Then e.Cancel = True

        Catch ex As System.Exception
            e.Result = ""
            ShowStandardError(ex, "bwAsyncSearch_DoWork BaiduBook")
        End Try
    End Sub
    ''' <summary>
    ''' Starts a fetch of the current mSearchUrl. If a fetch is already running it only requests
    ''' cancellation and returns; the cancelled run then lands in the Cancelled branch, which starts
    ''' a fetch of the current mSearchUrl again.
    ''' </summary>
    Public Sub startRunBGSearch()
        Try

            If m_AsyncWorkerSearch.IsBusy Then
                m_AsyncWorkerSearch.CancelAsync()
                Exit Sub
            Else
                m_AsyncWorkerSearch.RunWorkerAsync()
            End If

        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    ''' <summary>
    ''' 设置列表宽度
    ''' </summary>
    Private Sub setDVWidth()

    End Sub

    ''' <summary>
    ''' Runs on the UI thread: splits the page into titles, adds them four per grid row, then
    ''' requests the next page until page 10.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If (Not (e.Error) Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
                startRunBGSearch()
            Else
                Dim imageCount As Integer

                Dim imgArray As String

                imgArray = ""

                ' The loading picture is hidden once the first result comes back.
                If Me.PictureBox2.Visible Then
                    Me.PictureBox2.Visible = False
                End If

                If (e.Result.ToString() <> "") Then
                    Dim imgSearch As New VIPSearch.BookGet
                    ' Titles come back joined by ▓; an empty result adds no rows, but the page
                    ' counter still advances.
                    imgArray = imgSearch.getBaiduList(e.Result.ToString())

                    If imgArray <> "" Then
                        imageCount = 1
                        Dim aitem As String = ""
                        ' Titles are gathered four at a time and a row is added on every fourth
                        ' one. With 10 titles, two rows are added (ranks 1 to 8) and the last two
                        ' go into a shorter row after the loop. An empty piece after a trailing ▓
                        ' also counts as an item.
                        For Each mItem As String In imgArray.Split("▓"c)
                            If imageCount < 4 Then
                                aitem = aitem & mItem & "▓"
                                imageCount = imageCount + 1
                            Else
                                aitem = aitem & mItem & "▓"
                                imageCount = imageCount + 1

                                With DVList.Rows
                                    ' Each cell is its rank, two spaces, then the title; the click
                                    ' handler relies on the first space to strip the rank.
                                    .Add(mRow + 1 & "  " & aitem.Split("▓"c)(0), mRow + 2 & "  " & aitem.Split("▓"c)(1), mRow + 3 & "  " & aitem.Split("▓"c)(2), mRow + 4 & "  " & aitem.Split("▓"c)(3))
                                End With
                                mIRows = mIRows + 2
                                aitem = ""
                                imageCount = 1
                                mRow = mRow + 4
                            End If

                        Next
                        ' Titles left after the last full row go into one shorter row.
                        Dim mLeft() As String = aitem.Split(New Char() {"▓"c}, System.StringSplitOptions.RemoveEmptyEntries)
                        If mLeft.Length > 0 Then
                            DVList.Rows.Add(mRow + 1 & "  " & mLeft(0), If(mLeft.Length > 1, mRow + 2 & "  " & mLeft(1), ""), If(mLeft.Length > 2, mRow + 3 & "  " & mLeft(2), ""), "")
                            mIRows = mIRows + 2
                            mRow = mRow + mLeft.Length
                        End If
                    End If
                End If

                ' The header shows the number of rows, not the number of titles.
                DVList.Columns(0).HeaderText = "百度贴吧排名 ( " & DVList.RowCount.ToString & " )"

                mIPage = mIPage + 1
                If mIPage <= 10 Then '取10页

                    mSearchUrl = "http://tieba.baidu.com/f?ct=536870912&sn=%CE%C4%D1%A7%D2%D5%CA%F5&bs=%CD%F8%C2%E7%D0%A1%CB%B5&rn=200&cm=1101&tn=simpleCategory&pn=" & mIPage.ToString()

                    ' Restarting here works because the worker is no longer busy once
                    ' RunWorkerCompleted is raised.
                    startRunBGSearch()

                    Application.DoEvents()
                End If
            End If
        Catch ex As System.Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted BaiduBook")
        End Try

    End Sub
    ''' <summary>
    ''' Only wires up the worker; a fetch begins when startRunBGSearch is called, from the refresh
    ''' menu or from outside, since it is public.
    ''' </summary>
    Private Sub BookSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniBackGroundSearch()
    End Sub

    Private Sub DVList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            Dim mString As String = ""
            ' Cell text such as "5  ABC" has length 6 and its first space at index 1. Right takes
            ' 6-1-1=4 characters, " ABC", and Trim leaves "ABC".
            mString = DVList.CurrentCell.Value.ToString()

            mFrmStart.BookSearch1.TextBoxKey.Text = Strings.Right(mString, mString.Length - mString.IndexOf(" ") - 1).Trim()
            ' Runs the main window's book search as if its button had been clicked.
            mFrmStart.BookSearch1.Button1_Click(Nothing, Nothing)
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub

    ''' <summary>
    ''' Fires only once: on the first tick, one second after the control starts, it disables itself
    ''' and calls setDVWidth.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        setDVWidth()
    End Sub

    ''' <summary>
    ''' Clears the grid and all counters so ranks restart at 1, then fetches again from page 1.
    ''' </summary>
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        DVList.Rows.Clear()
        mRow = 0 '清空行号
        mIRows = 1

        mIPage = 1

        mSearchUrl = "http://tieba.baidu.com/f?ct=536870912&sn=%CE%C4%D1%A7%D2%D5%CA%F5&bs=%CD%F8%C2%E7%D0%A1%CB%B5&rn=200&cm=1101&tn=simpleCategory&pn=" & mIPage.ToString()

        startRunBGSearch()

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The loading picture can also be hidden by clicking it.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Me.PictureBox2.Visible = False
    End Sub
End Class
