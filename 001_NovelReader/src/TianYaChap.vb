Imports VIPSearch
Imports System.Text.RegularExpressions

''' <summary>
''' Lists forum threads by chaining background page fetches: each completed fetch parses its page
''' into grid rows and, if a next-page link exists, starts the next fetch. There are at most ten
''' pages per load.
''' </summary>
Public Class TianYaChap
    ''' <summary>
    ''' One worker is reused for every page. Its handlers are attached once in iniBackGroundSearch.
    ''' </summary>
    Private m_AsyncWorkerSearch As System.ComponentModel.BackgroundWorker = New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' The address of the page to fetch next. It is public so the owner can set the first address,
    ''' and each completed page replaces it with that page's next-page link.
    ''' </summary>
    Public mSearchUrl As String = ""
    Private mSearchLink As String = ""
    ''' <summary>
    ''' Pages completed in the current load. The chain stops once this passes 10.
    ''' </summary>
    Private mIPage As Integer = 1
    Private mIRows As Integer = 1
    Private mIntTab As Integer = 1
    ''' <summary>
    ''' Must run only once. Each call attaches another pair of handlers, so every page would be
    ''' processed again per extra call.
    ''' </summary>
    Private Sub iniBackGroundSearch()
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf Me.bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf Me.bwAsyncSearch_DoWork
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. It reads mSearchUrl when it starts and returns that page's HTML
    ''' as e.Result.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork( _
       ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As System.ComponentModel.BackgroundWorker
            worker = TryCast(sender, System.ComponentModel.BackgroundWorker)
            e.Result = GetSourceHtml(Me.mSearchUrl)
            If worker.CancellationPending Then e.Cancel = True
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub
    ''' <summary>
    ''' If a fetch is already running, this only requests cancellation; the cancelled run then
    ''' starts a fetch of the current mSearchUrl.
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
    ''' Clicking the picture hides the loading panel early.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.TableLayoutPanel1.Visible = False
    End Sub
    ''' <summary>
    ''' Columns 1 (title) and 6 (hidden address) get no fixed width here.
    ''' </summary>
    Private Sub setDVWidth()
        With Me.DVList
            .Columns(0).Width = 20
            .Columns(2).Width = 70
            .Columns(3).Width = 30
            .Columns(4).Width = 30
            .Columns(5).Width = 90
        End With
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. Leaving on error skips the page counter and the next fetch, which
    ''' ends the chain; a cancelled run fetches the current mSearchUrl again.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Dim strContent As String, strNextPage As String
        Try
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
                Exit Sub
            End If
            If e.Cancelled Then
                Me.startRunBGSearch()
                Exit Sub
            End If

            strContent = ""
            strNextPage = ""
            If Me.TableLayoutPanel1.Visible Then
                Me.TableLayoutPanel1.Visible = False
            End If
            If e.Result.ToString <> "" Then
                Dim objCnreader As New VIPSearch.BookGet
                ' Records come back separated by "▓" and fields by "|". From the Rows.Add below: 0
                ' type code, 1 title, 2 address, 3 author, 4 views, 5 replies, 6 date.
                strContent = objCnreader.getTianYaChap(e.Result.ToString)
                If strContent <> "" Then
                    strNextPage = getNextPage(e.Result.ToString())
                    Dim intRows As Integer = 1
                    For Each book As String In strContent.Split("▓"c)
                        If book.IndexOf("|") > -1 Then
                            Dim temp() As String = book.Split("|"c)
                            Dim v_image As Image = Nothing
                            ' Comparison ignores case. "L" picks image 2, "J" picks image 1, and
                            ' anything else picks image 0.
                            Select Case temp(0).ToUpper
                                Case "L"
                                    v_image = Me.ImageList1.Images.Item(2)
                                Case "J"
                                    v_image = Me.ImageList1.Images.Item(1)
                                Case Else
                                    v_image = Me.ImageList1.Images.Item(0)
                            End Select
                            ' The thread address goes into hidden column 6, where
                            ' DVList_CellContentClick reads it.
                            Me.DVList.Rows.Add(v_image, temp(1), temp(3), temp(4), temp(5), temp(6), temp(2))
                            mIRows = mIRows + 1
                        End If
                    Next
                    ' The icon column header shows the total rows loaded so far across all pages.
                    Me.DVList.Columns(0).HeaderText = Me.DVList.RowCount.ToString
                End If
            End If
            ' This counts a page even when it parsed empty. Starting from 1, page ten leaves 11
            ' here, so at most ten fetches run.
            mIPage = mIPage + 1
            If strNextPage <> "" AndAlso mIPage <= 10 Then
                Me.mSearchUrl = strNextPage
                ' IsBusy is already false inside this handler, so this call starts the next fetch
                ' instead of cancelling.
                Me.startRunBGSearch()
                Application.DoEvents()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted")
        End Try

    End Sub
    ''' <summary>
    ''' The lazy match runs from the first "&lt;a href=" on a line to the first "下一页". For "&lt;a
    ''' href=a&gt;1&lt;/a&gt; &lt;a href=b&gt;下一页" the match splits at " &lt;a href=", giving
    ''' "b&gt;下一页", and the result is "b".
    ''' </summary>
    Private Function getNextPage(ByVal strContent As String) As String
        Dim strReturn As String = ""
        If strContent.Trim <> "" Then
            Dim mc As MatchCollection
            Dim pattern = "<a href=.*?>下一页"
            Dim reg As New Regex(pattern, RegexOptions.IgnoreCase)
            mc = reg.Matches(strContent)
            If mc.Count > 0 Then
                strReturn = mc(0).Value.Replace(" <a href=", "|").Split("|"c)(1).Replace(">下一页", "")
            End If
        End If

        Return strReturn
    End Function

    Private Sub BookSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Only the title link column opens a tab. Each click creates a new tab, even for a thread that
    ''' is already open.
    ''' </summary>
    Private Sub DVList_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            Select Case e.ColumnIndex
                Case 1
                    Dim ic As New frmTianYaContent
                    ic.URL = Me.DVList.Rows.Item(e.RowIndex).Cells(6).Value.ToString
                    ic.TabText = DVList.Rows.Item(e.RowIndex).Cells(1).Value.ToString
                    ic.Text = ic.TabText
                    ic.Tag = ic.URL
                    ic.Show(G_MAIN.DockPanel)
            End Select
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub

    ''' <summary>
    ''' The timer disables itself first, so setup and the first fetch run once, one second after
    ''' creation.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        iniBackGroundSearch()
        setDVWidth()
        Me.startRunBGSearch()
        Application.DoEvents()
    End Sub

    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        Me.mIRows = 1
        Me.mIPage = 1
        Me.DVList.Rows.Clear()
        ' Refresh always restarts from page 1 of the fixed culture board query.
        Me.mSearchUrl = "http://www.tianya.cn/new/publicforum/articleslist.asp?pageNO=" + Me.mIPage.ToString + "&strItem=culture&Part=0&NextArticle=2009%2D7%2D7+19%3A35%3A47&strSubItem=&strSubItem2="
        Me.startRunBGSearch()
        Application.DoEvents()
    End Sub
End Class
