Imports System.ComponentModel
Imports NovelSearch
Imports novel
Imports NovelCmn


''' <summary>
''' Loads a chapter list from a web page in the background and fills the grid with it. A one-shot
''' timer wires the worker's handlers, sets column widths and starts the first fetch. The worker
''' downloads the page text, and the completion handler, back on the UI thread, parses it into rows
''' and starts the next fetch until five have run. mSearchUrl and mIPage are shared by these steps,
''' and the refresh item resets them to start the chain again.
''' </summary>
Public Class TianYaContent
    Dim m_AsyncWorkerSearch As BackgroundWorker = New BackgroundWorker()
    Dim mSearchUrl As String = ""
    Dim mSearchLink As String = ""
    Dim mIPage As Integer = 1
    Dim mIRows As Integer = 1
    ''' <summary>
    ''' Must run only once: a second AddHandler would make each completion fire twice and add every
    ''' row twice.
    ''' </summary>
    Private Sub iniBackGroundSearch()
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so it touches no controls; the downloaded text goes to the
    ''' completion handler through e.Result.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As BackgroundWorker = TryCast(sender, BackgroundWorker)
            e.Result = modWeb.GetSourceHtml(mSearchUrl)
        Catch ex As Exception
            e.Result = ""
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub

    ''' <summary>
    ''' While a fetch is running this only requests cancellation; a cancelled run adds no rows and
    ''' does not start the next page.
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
    ''' Column 1 keeps its designer width; the grid needs at least six columns.
    ''' </summary>
    Private Sub setDVWidth()
        With DVList
            '设置列宽度
            .Columns(0).Width = 20
            .Columns(2).Width = 70
            .Columns(3).Width = 30
            .Columns(4).Width = 30
            .Columns(5).Width = 90
        End With
    End Sub
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If (e.Error IsNot Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf (e.Cancelled) Then
            Else
                Dim strResult As String = ""
                Dim strNext As String = ""

                If e.Result.ToString() <> "" Then
                    Dim strHtml As String = ""
                    Dim objBook As New VIPSearch.BookGet
                    strResult = objBook.TianYaContent(mSearchUrl, e.Result.ToString, strHtml)

                    If strResult <> "" Then
                        ' The fourth field of the first record is the thread's next page, as
                        ' DataMain reads it.
                        strNext = strResult.Split("▓")(3)
                        Dim iRows As Integer = 1
                        ' Entries are split on "▓" and fields on "|"; entries without "|" are
                        ' skipped. Field 0 picks the icon: "L" gives image 2, "J" image 1,
                        ' anything else image 0.
                        For Each strBook As String In strResult.Split("▓")
                            If strBook.IndexOf("|") > -1 Then
                                Dim ss() As String = strBook.Split("|")
                                Dim imgBook As Image = Nothing
                                Select Case ss(0).ToUpper
                                    Case "L"
                                        imgBook = ImageList1.Images(2)
                                    Case "J"
                                        imgBook = ImageList1.Images(1)
                                    Case Else
                                        imgBook = ImageList1.Images(0)
                                End Select

                                ' Field 2 goes to the last column, so each entry needs seven
                                ' fields; "j|a|b|c|d|e|f" shows the "J" icon with a, c, d, e, f,
                                ' b.
                                DVList.Rows.Add(imgBook, ss(1), ss(3), ss(4), ss(5), ss(6), ss(2))
                                mIRows += 1
                            End If
                        Next
                    End If

                End If

                ' Counted even when a page gave no rows, so fetches run for pages 1 to 5 and the
                ' sixth completion stops; a page with no next page stops too.
                mIPage += 1

                ''读取5页，目录只有这些
                If mIPage <= 5 AndAlso strNext <> "" Then
                    mSearchUrl = strNext
                    ' The worker is not busy inside its own completion handler, so this starts a
                    ' new run rather than cancelling.
                    startRunBGSearch()
                    Application.DoEvents()
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted")
        End Try
    End Sub
    Private Sub BookSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Private Sub DVList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        Try
            Select Case e.ColumnIndex
                Case 1
                Case Else


            End Select


        Catch ex As Exception

            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub
    
    ''' <summary>
    ''' Disabling the timer first makes this startup run only once.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False

        '前台异步搜索
        iniBackGroundSearch()

        setDVWidth()

        mSearchUrl = "http://www.tianya.cn/publicforum/content/culture/1/302366.shtml"
        startRunBGSearch()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Existing rows are not cleared, so a refresh adds the list again below them.
    ''' </summary>
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        mIRows = 1
        mIPage = 1
        mSearchUrl = "http://www.tianya.cn/publicforum/content/culture/1/302366.shtml"
        startRunBGSearch()
        Application.DoEvents()
    End Sub
End Class
