Imports System.Text.RegularExpressions
Imports System.ComponentModel
Public Class Sina
    ''' <summary>
    ''' Header rows for a category are added only while this is 1; this class only ever sets it to
    ''' 1, here and in the refresh handler.
    ''' </summary>
    Private mIPage As Integer = 1
    ''' <summary>
    ''' Read by bwAsyncSearch_DoWork on the worker thread. It is only reassigned between runs (in
    ''' the completion handler and the refresh handler), so a running fetch never sees it change.
    ''' The starting value fetches category 1, the list without a lib parameter.
    ''' </summary>
    Public mSearchUrl As String = "http://vip.book.sina.com.cn/book_lib.php?pub=1&s=list&order=rc&dpc=1"
    Private mSearchLink As String = ""
    Private mIRows As Integer = 0
    ''' <summary>
    ''' Running count of titles already placed in the grid, used as the base for each cell's number.
    ''' It carries across categories, so if category 1 shows 10 titles, the first title of category
    ''' 2 is numbered 11.
    ''' </summary>
    Private mRow As Integer = 0
    ''' <summary>
    ''' Current category, 1 to 13. It picks the header text for the page just fetched, and is then
    ''' advanced to pick the next URL, so the two Select blocks in the completion handler must stay
    ''' in step.
    ''' </summary>
    Public mType As Integer = 1
    Private mTime As Integer = 0
    ''' <summary>
    ''' Only one fetch runs at a time; the thirteen categories are fetched one after another by
    ''' restarting this worker from its completion handler.
    ''' </summary>
    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Must be assigned by the host before a title is clicked; the click handlers write into its
    ''' BookSearch1 and start that search.
    ''' </summary>
    Public mFrmStart As frmStartNew = Nothing
#Region "异步搜索"
    ''' <summary>
    ''' Must run before startRunBGSearch, otherwise nothing handles a finished fetch. It is called
    ''' once from Load.
    ''' </summary>
    Private Sub iniBackGroundSearch()
        '异步第一次获取小说列表文本                       
        Me.m_AsyncWorkerSearch.WorkerReportsProgress = True
        Me.m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler Me.m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler Me.m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As BackgroundWorker = TryCast(sender, BackgroundWorker)
            ' The page source becomes e.Result and is read back in
            ' bwAsyncSearch_RunWorkerCompleted. A cancelled run is marked so.
            e.Result = modWeb.GetSourceHtml(mSearchUrl)
            If worker.CancellationPending Then e.Cancel = True
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub
    Public Sub startRunBGSearch()
        '网页源码
        Try
            ' A call made while a fetch is running does not start another one; it only requests
            ' cancellation, and the cancelled run then fetches the current mSearchUrl.
            If Me.m_AsyncWorkerSearch.IsBusy Then
                Me.m_AsyncWorkerSearch.CancelAsync()
            Else
                Me.m_AsyncWorkerSearch.RunWorkerAsync()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub
    ''' <summary>
    ''' BackgroundWorker raises this on the thread that started it, which is why the grid can be
    ''' changed here directly. Each call parses one category, appends its rows, advances mType and
    ''' starts the next fetch.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If e.Error IsNot Nothing Then
                ' Returning here ends the chain, so the remaining categories are not fetched.
                MessageBox.Show(e.Error.Message)
                Return
            Else
                Me.PictureBox2.Visible = False
                If Not e.Cancelled Then
                    Dim str As String = ""
                    '先采用生成网页的解析方式
                    If e.Result.ToString() <> "" Then
                        ' Any failure while parsing one category is swallowed by the empty Catch,
                        ' and the chain still moves on to the next category.
                        Try
                            str = Me.getList(e.Result.ToString())
                            ' getList puts a ▓ after every title, so splitting gives one more
                            ' piece than there are titles. For example, "A▓B▓" splits into A, B
                            ' and an empty piece, giving a count of 2.
                            Dim IPageCount As Integer = str.Split("▓").Length - 1
                            Dim iTypeCount As String = IPageCount.ToString
                            If mIPage = 1 Then
                                ' Adds the category's header row, tinted with the same colour as
                                ' the grid's header style. An unknown mType exits here without
                                ' advancing, which stops the chain.
                                Select Case mType
                                    Case 1
                                        Me.DVList.Rows.Add("新浪书库大全热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 2
                                        Me.DVList.Rows.Add("都市情感热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 3
                                        Me.DVList.Rows.Add("官场商战热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 4
                                        Me.DVList.Rows.Add("军事历史热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 5
                                        Me.DVList.Rows.Add("悬疑奇幻热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 6
                                        Me.DVList.Rows.Add("纯爱言情热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 7
                                        Me.DVList.Rows.Add("菁菁校园热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 8
                                        Me.DVList.Rows.Add("人物热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 9
                                        Me.DVList.Rows.Add("历史热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 10
                                        Me.DVList.Rows.Add("金融投资热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 11
                                        Me.DVList.Rows.Add("时尚热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 12
                                        Me.DVList.Rows.Add("经济管理热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case 13
                                        Me.DVList.Rows.Add("励志成功热门排行", "", "", "")
                                        Me.DVList.Rows(Me.DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                    Case Else
                                        Exit Sub
                                End Select
                            End If
                            ' RowCount - 1 is the header row just added. It is hidden when its
                            ' category returned no titles.
                            If iTypeCount = "0" Then Me.DVList.Rows(Me.DVList.RowCount - 1).Visible = False
                            ' Remembers the header row before the title rows are appended beneath
                            ' it.
                            Dim iCountRows As Integer = Me.DVList.RowCount - 1
                            Dim iRows As Integer = 0
                            If str <> "" Then
                                ' Two extra separators make three empty pieces, so a final group
                                ' of one to three titles is padded up to four cells. With five
                                ' titles, A–D fill one row and E plus three empties fill the next.
                                ' With exactly four titles, the empties never reach a fourth
                                ' piece, so no blank row is added.
                                str &= "▓▓"
                                Dim i As Integer = 1
                                Dim sTmp As String = ""
                                For Each value As String In str.Split("▓")
                                    ' i counts the pieces collected for the current row. The
                                    ' fourth piece completes the row.
                                    If Not i < 4 Then
                                        sTmp &= value & "▓"
                                        i += 1
                                        '满一行了，添加到DVList中
                                        Dim a As String = ""
                                        Dim b As String = ""
                                        Dim c As String = ""
                                        Dim d As String = ""
                                        ' Each non-empty cell gets its running number and two
                                        ' spaces, for example "5  E". The click handlers rely on
                                        ' that first space to cut off the number again.
                                        If sTmp.Split("▓")(0) <> "" Then a = (mRow + 1).ToString() & "  " & (sTmp.Split("▓"))(0)
                                        If sTmp.Split("▓")(1) <> "" Then b = (mRow + 2).ToString() & "  " & (sTmp.Split("▓"))(1)
                                        If sTmp.Split("▓")(2) <> "" Then c = (mRow + 3).ToString() & "  " & (sTmp.Split("▓"))(2)
                                        If sTmp.Split("▓")(3) <> "" Then d = (mRow + 4).ToString() & "  " & (sTmp.Split("▓"))(3)
                                        Me.DVList.Rows.Add(a, b, c, d)
                                        mIRows += 2
                                        sTmp = ""
                                        i = 1
                                        ' getList never yields blank titles, so cells fill left to
                                        ' right without gaps. This chain therefore adds exactly
                                        ' the number of non-empty cells to mRow.
                                        If a <> "" And b <> "" And c <> "" And d <> "" Then
                                            mRow += 4
                                        ElseIf a <> "" And b <> "" And c <> "" Then
                                            mRow += 3
                                        ElseIf a <> "" And b <> "" Then
                                            mRow += 2
                                        ElseIf a <> "" Then
                                            mRow += 1
                                        End If
                                        '最后一个▓没用
                                        iRows += 1
                                    Else
                                        sTmp &= value & "▓"
                                        i += 1
                                    End If
                                Next
                            End If
                            Me.DVList.Rows(iCountRows).Cells(6).Value = iRows
                        Catch ex As Exception

                        End Try
                    End If
                    ' Advances to the next category after the current page has been handled,
                    ' whether or not it parsed.
                    mType += 1
                    ' After category 13 the chain ends and no further fetch is started.
                    If mType > 13 Then Exit Sub
                    ' The URLs differ only in the lib query parameter; category 1 uses none.
                    Select Case mType
                        Case 1
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&s=list&order=rc&dpc=1"
                        Case 2
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=004003&s=list&order=rc&dpc=1"
                        Case 3
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=004001&s=list&order=rc&dpc=1"
                        Case 4
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=004002&s=list&order=rc&dpc=1"
                        Case 5
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=004004&s=list&order=rc&dpc=1"
                        Case 6
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=002001&s=list&order=rc&dpc=1"
                        Case 7
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=002002&s=list&order=rc&dpc=1"
                        Case 8
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=006002&s=list&order=rc&dpc=1"
                        Case 9
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=006001&s=list&order=rc&dpc=1"
                        Case 10
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=005004&s=list&order=rc&dpc=1"
                        Case 11
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=003002&s=list&order=rc&dpc=1"
                        Case 12
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=005001&s=list&order=rc&dpc=1"
                        Case 13
                            Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=005002&s=list&order=rc&dpc=1"
                        Case Else
                            Exit Sub
                    End Select
                    ' The worker has finished by the time this handler runs, so IsBusy is false
                    ' and this call starts the next fetch.
                    startRunBGSearch()
                Else
                    startRunBGSearch()
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted QiDian")
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Returns every non-blank alt text as "title▓", in page order, or "" if the content is empty
    ''' or nothing matches. Callers split on ▓, so that marker must not occur inside a title.
    ''' </summary>
    Public Function getList(ByVal Content As String) As String
        getList = ""
        ' Lower-casing means Latin letters in the returned titles come out in lower case.
        Content = Content.ToLower
        Try
            Dim sTmp As String = ""
            Dim matches As MatchCollection = Nothing
            Dim iLeft As Integer = 0
            Dim iRight As Integer = 0
            Content = Content.ToLower
            If Content <> "" Then
                ' The lazy .*? stops each match at the first "> after alt=", so one match covers
                ' exactly one anchor's alt attribute.
                sTmp = ("target=""_blank"" alt="".*?"">").ToLower
                matches = (New Regex(sTmp, RegexOptions.IgnoreCase)).Matches(Content)
                iLeft = 0
                iRight = matches.Count - 1
                While iLeft <= iRight
                    Dim a As String = matches(iLeft).Value
                    ' Passes the match, with the alt=" and "> markers, to
                    ' modFunction.getMidString. Results that are blank after trimming are dropped.
                    a = modFunction.getMidString(a, "alt=""", """>")
                    If a.Trim <> "" Then
                        getList &= a & "▓"
                    End If
                    iLeft += 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getQiDianList" & ex.Message)
        End Try
    End Function
    'http://book.sina.com.cn/readbook/ 这是小说阅读地址
    Private Function getValue(ByVal Content As String)
        Dim str As String = ""
        Try
            ' Content made only of whitespace returns "".
            If Content.Trim <> "" Then
                Dim sTmp As String = ">.*?<"
                Dim mymatches As MatchCollection = (New Regex(sTmp, RegexOptions.IgnoreCase)).Matches(Content)
                Dim iLeft As Integer = 0
                Dim ilen As Integer = mymatches.Count - 1
                ' Only pages yielding more than 22 >…< segments are read. Segments 10, 19, 22, 5
                ' and 15 are taken in that order, with their angle brackets stripped and trimmed,
                ' and each is followed by "|". Fewer segments give "".
                If mymatches.Count > 22 Then
                    str = mymatches(10).Value.Replace(">", "").Replace("<", "").Trim & "|" & _
                        mymatches(19).Value.Replace(">", "").Replace("<", "").Trim & "|" & _
                        mymatches(22).Value.Replace(">", "").Replace("<", "").Trim & "|" & _
                        mymatches(5).Value.Replace(">", "").Replace("<", "").Trim & "|" & _
                        mymatches(15).Value.Replace(">", "").Replace("<", "").Trim & "|"
                Else
                    str = ""
                End If
            End If
        Catch ex As Exception

        End Try
        Return str
    End Function
    ''' <summary>
    ''' Only wires up the worker; no fetch starts on load. The first fetch needs startRunBGSearch,
    ''' which the refresh menu item calls.
    ''' </summary>
    Private Sub BookSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        iniBackGroundSearch()
    End Sub
    Private Sub DVList_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            ' Header rows and empty cells contain no space, so clicking them does nothing. Only
            ' numbered titles such as "12  书名" go on.
            If Me.DVList.CurrentCell.Value.ToString.IndexOf(" ") = -1 Then
                Exit Sub
            End If
            Dim sTmp As String = ""
            sTmp = Me.DVList.CurrentCell.Value.ToString()
            ' Keeps only the text after a full-width colon, so "12  系列：书名" becomes "书名".
            If sTmp.IndexOf("：") > -1 Then
                sTmp = (Strings.Right(sTmp, sTmp.Length - sTmp.IndexOf("：") - 1)).Trim
            End If
            ' Full-width parentheses are normalised so that one check drops any bracketed suffix.
            sTmp = sTmp.Replace("（", "(")
            If sTmp.IndexOf("(") > -1 Then
                sTmp = (Strings.Left(sTmp, sTmp.IndexOf("("))).Trim
            End If
            ' Takes the text after the first space. For "12  书名", IndexOf returns 2, Right keeps
            ' the last Length-3 characters and Trim leaves "书名". If the colon step already removed
            ' the number, IndexOf is -1 and the whole string is kept.
            mFrmStart.BookSearch1.TextBoxKey.Text = (Strings.Right(sTmp, sTmp.Length - sTmp.IndexOf(" ") - 1)).Trim
            mFrmStart.BookSearch1.Button1_Click(Nothing, Nothing)
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub


    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Me.PictureBox2.Visible = False
    End Sub

    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        ' Restarts from category 1 with an empty grid. If a fetch is still running,
        ' startRunBGSearch does not start a new one.
        Me.DVList.Rows.Clear()
        Me.mRow = 0
        Me.mIPage = 1
        Me.mType = 1
        Me.mSearchUrl = "http://vip.book.sina.com.cn/book_lib.php?pub=1&s=list&order=rc&dpc=1"
        Me.startRunBGSearch()
    End Sub

    ''' <summary>
    ''' Unlike the single-click handler, this does no space check and no colon or bracket stripping.
    ''' A header cell with no space has IndexOf -1, so its whole text is used as the search key.
    ''' </summary>
    Private Sub DVList_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DVList.CellMouseDoubleClick
        Try
            Dim sTmp As String = ""
            sTmp = Me.DVList.CurrentCell.Value.ToString()
            mFrmStart.BookSearch1.TextBoxKey.Text = (Strings.Right(sTmp, sTmp.Length - sTmp.IndexOf(" ") - 1)).Trim
            mFrmStart.BookSearch1.Button1_Click(Nothing, Nothing)
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub
End Class
