Option Infer On
Imports System.ComponentModel
Imports System.Text.RegularExpressions
''' <summary>
''' Downloads seven ranking pages from lz.book.sohu.com one after another on a BackgroundWorker and
''' appends each to DVList as a group: a header row followed by its hidden book rows. The Load
''' handler wires the worker, and startRunBGSearch starts a fetch. Each completion parses the HTML
''' through getList and getValue, adds the rows, increments mType and starts the next fetch, until
''' mType passes 7. mType, mIPage and mSearchUrl carry the chain from one list to the next. Header
''' rows keep their child count in cell 6, which the click handlers use to expand or collapse the
''' group; clicking a book title sends its name to mFrmStart's book search.
''' </summary>
Public Class Sohu
    ''' <summary>
    ''' One worker is reused for all seven lists, so only one page is ever being fetched at a time.
    ''' </summary>
    Private m_AsyncWorkerSearch As New BackgroundWorker
    ''' <summary>
    ''' Nothing in the class changes this from 1, so every request asks for the first page of 80
    ''' books.
    ''' </summary>
    Private mIPage As Integer = 1
    ''' <summary>
    ''' Runs from 1 to 7 and is incremented after every completion. Once it passes 7 no further
    ''' fetch is started, until the Refresh menu item resets it.
    ''' </summary>
    Public mType As Integer = 1
    ''' <summary>
    ''' DoWork reads this on the worker thread, so it must be rebuilt before each startRunBGSearch
    ''' call. Its ctp value is mType, the same number that picks the group title.
    ''' </summary>
    Public mSearchUrl As String = "http://lz.book.sohu.com/lz_top.php?ptp=0&stp=0&page=" & mIPage.ToString & "&pagesize=80&px=0&ctp=" & mType.ToString
    Private mSearchLink As String = ""
    Private mIRows As Integer = 0
    Private mRow As Integer = 0
    Private mTime As Integer = 0
    ''' <summary>
    ''' Must be assigned by the owner before a book title is clicked. Otherwise the search lines
    ''' throw, and the handler's Catch reports the error.
    ''' </summary>
    Public mFrmStart As frmStartNew = Nothing
    ''' <summary>
    ''' Must run exactly once. Calling it again would attach the handlers twice, so each page would
    ''' be parsed twice and the chain would advance two types per fetch.
    ''' </summary>
    Private Sub iniBackGroundSearch()
        Me.m_AsyncWorkerSearch.WorkerReportsProgress = True
        Me.m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler Me.m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler Me.m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub
    ''' <summary>
    ''' Only downloads; it never touches the grid, and the HTML reaches the completion handler
    ''' through e.Result. A download exception is caught and reported here rather than through
    ''' e.Error, so the completion handler receives no error and a Nothing result.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        '后台工作
        Try
            Dim obj2 As BackgroundWorker = TryCast(sender, BackgroundWorker)
            e.Result = modWeb.GetSourceHtml(mSearchUrl)
            If obj2.CancellationPending Then e.Cancel = True

        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub
    ''' <summary>
    ''' While a fetch is running, this only requests cancellation; the cancelled run then starts a
    ''' fetch of the current mSearchUrl.
    ''' </summary>
    Public Sub startRunBGSearch()
        Try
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
    ''' Widths are fractions of the grid width. For the 250-pixel design size, columns 1 to 3 get
    ''' 250/3.5 ≈ 71 each and columns 4 and 5 get 250/6 ≈ 42 each. The icon column is fixed at 30.
    ''' </summary>
    Private Sub setDVWidth()
        With DVList
            .Columns(0).Width = 30
            .Columns(1).Width = .Width / 3.5
            .Columns(2).Width = .Width / 3.5
            .Columns(3).Width = .Width / 3.5
            .Columns(4).Width = .Width / 6
            .Columns(5).Width = .Width / 6
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        End With
    End Sub
    ''' <summary>
    ''' Runs on the UI thread, so the grid can be changed here directly.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            ' Returning here leaves mType unchanged and starts nothing, so the chain stops at the
            ' failed list.
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
                Return
            End If
            PictureBox2.Visible = False
            If e.Cancelled Then
                Me.startRunBGSearch()
                Return
            Else
                Dim mTotalList As String = ""

                Dim mAll As String = ""
                ' An empty page adds no rows but still falls through to the code that advances to
                ' the next type.
                If e.Result IsNot Nothing AndAlso Not e.Result.ToString = "" Then

                    Try

                        mTotalList = getList(e.Result.ToString)
                        ' Every record ends with ▓, so the number of pieces minus one is the
                        ' record count. For example, "a|…|▓b|…|▓" splits into 3 pieces, giving 2.
                        mAll = mTotalList.Split("▓").Length - 1
                        ' Only the first page gets a header row. Its cell 6 stays empty until the
                        ' book count is written below.
                        If mIPage = 1 Then
                            Select Case mType
                                Case 1
                                    setDVWidth()
                                    DVList.Rows.Add(ImageList1.Images(0), "搜狐按点击量 ( Top80 )", "", "", "", "", "")
                                    DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                Case 2
                                    DVList.Rows.Add(ImageList1.Images(0), "推荐数 ( Top80  )", "", "", "", "", "")
                                    DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                Case 3
                                    DVList.Rows.Add(ImageList1.Images(0), "收藏数 ( Top80 )", "", "", "", "", "")
                                    DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                Case 4
                                    DVList.Rows.Add(ImageList1.Images(0), "评论数 ( Top80 )", "", "", "", "", "")
                                    DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                Case 5
                                    DVList.Rows.Add(ImageList1.Images(0), "作品字数 ( Top80 )", "", "", "", "", "")
                                    DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                Case 6
                                    DVList.Rows.Add(ImageList1.Images(0), "综合素质 ( Top80 )", "", "", "", "", "")
                                    DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                Case 7
                                    DVList.Rows.Add(ImageList1.Images(0), "更新时间 ( Top80 )", "", "", "", "", "")
                                    DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.FromArgb(236, 246, 255)
                                ' An unknown type returns without advancing, which also ends the
                                ' chain.
                                Case Else
                                    Return
                            End Select
                        End If
                        ' mAll holds the count as text, so a list with no parsed books leaves its
                        ' header hidden.
                        If mAll = "0" Then
                            DVList.Rows(DVList.RowCount - 1).Visible = False
                        End If
                        ' Taken after the header is added and before any book rows, so it indexes
                        ' the header that receives the count.
                        Dim mGridRowIndex As Integer = DVList.RowCount - 1
                        Dim i As Integer = 0


                        If mTotalList <> "" Then

                            ' For a normal record, getValue emits five fields and a trailing "|".
                            ' The order is title, author, recommendation count, category, latest
                            ' chapter, so mBName(5) is always empty.
                            Dim aData() As String = mTotalList.Split("▓")
                            Dim DbName As String
                            Dim mBName() As String

                            Dim mIntro As String

                            For Each DbName In aData
                                If DbName.Trim <> "" Then
                                    mBName = DbName.Split("|")
                                    mIntro = ""
                                    mIntro &= "作者:" & mBName(1) & vbNewLine
                                    mIntro &= "推荐数:" & mBName(2) & vbNewLine
                                    mIntro &= "小说类别:" & mBName(3) & vbNewLine
                                    mIntro &= "最新章节:" & mBName(4) & vbNewLine
                                    mIntro &= "更新时间:" & mBName(5) & vbNewLine
                                    ' Cell 1 holds the rank, two spaces and the title, e.g. "3
                                    ' abc". The title handlers rely on that first space to strip
                                    ' the rank. Book rows start hidden, so each group appears
                                    ' collapsed.
                                    DVList.Rows.Add(ImageList1.Images(2), (i + 1).ToString & "  " & mBName(0), mBName(2), mBName(4), mBName(3), mBName(1), "")
                                    DVList.Rows(DVList.RowCount - 1).Visible = False

                                    ' Titles found in MyCollect2 turn blue. The MyCollect1 check
                                    ' runs afterwards, so a title in both collections ends up red.
                                    ' Single quotes are doubled to keep the DataTable.Select
                                    ' filter valid.
                                    If G_Main.MyCollect2.mDS IsNot Nothing Then
                                        If G_Main.MyCollect2.mDS.Tables(0).Select("B_NAME='" & mBName(0).Replace("'", "''") & "'").Length > 0 Then
                                            DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.ForeColor = Color.Blue
                                        End If
                                    End If

                                    If G_Main.MyCollect1.mDS IsNot Nothing Then
                                        If G_Main.MyCollect1.mDS.Tables(0).Select("B_NAME='" & mBName(0).Replace("'", "''") & "'").Length > 0 Then
                                            DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.ForeColor = Color.Red
                                        End If
                                    End If

                                    ' Counts only non-blank records, so the ranks and the header
                                    ' count match the rows actually added.
                                    i += 1
                                End If
                            Next
                        End If

                        ' The click handlers treat a numeric cell 6 as a header. Book rows put ""
                        ' there, so they never qualify.
                        DVList.Rows(mGridRowIndex).Cells(6).Value = i

                    Catch ex As Exception
                    End Try
                End If

                ' Any parsing exception above is swallowed, so the chain still moves on to the
                ' next type.
                mType += 1
                If mType <= 7 Then
                    Me.mSearchUrl = "http://lz.book.sohu.com/lz_top.php?ptp=0&stp=0&page=" & mIPage.ToString & "&pagesize=80&px=0&ctp=" & mType.ToString
                    Me.startRunBGSearch()
                End If

            End If
        Catch ex As Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted QiDian")
        End Try

    End Sub
    ''' <summary>
    ''' Lowercasing and removing line breaks let ".*?" span a whole table row, because without
    ''' Singleline the dot does not match a newline. Titles therefore come back lowercased.
    ''' </summary>
    Public Function getList(ByVal Content As String) As String

        Dim mString As String = ""
        Content = Content.ToLower
        Content = Content.Replace(vbCr, "")
        Content = Content.Replace(vbLf, "")
        Try



            Dim aMC As MatchCollection = Nothing
            Dim mPattern As String = ""
            Dim i As Integer = 0
            Dim ii As Integer = 0
            Content = Content.ToLower
            If Content = "" Then
                Return ""
            End If
            ' The pattern contains literal tab characters between "</td>" and "</tr>", and the
            ' page's whitespace must match them exactly.
            mPattern = "<td align=""center"" width=""75"">.*?</td>		</tr>".ToLower
            aMC = New Regex(mPattern, RegexOptions.IgnoreCase).Matches(Content)
            i = 1
            ii = aMC.Count - 1
            ' Starts at index 1, so the first match is always skipped; 81 matches yield 80
            ' records. Rows that getValue rejects are dropped.
            Do While i <= ii
                Dim itemX As String = aMC(i).Value
                itemX = getValue(itemX)
                If itemX.Trim <> "" Then
                    mString &= itemX & "▓"

                End If
                i = i + 1
            Loop
        Catch ex As Exception
            ' On failure, the records built so far are still returned.
            MsgBox("getQiDianList" & ex.Message)
        End Try
        Return mString
    End Function
    ''' <summary>
    ''' "&gt;.*?&lt;" also matches empty text between adjacent tags, so blank segments count toward
    ''' the indexes. A row needs at least 23 segments; the text of segments 10, 19, 22, 5 and 15 is
    ''' taken in that order. Shorter rows give "".
    ''' </summary>
    Private Function getValue(ByVal Content As String)
        Dim mString As String = ""

        Try
            If Content.Trim <> "" Then

                Dim regexText As String = ">.*?<"
                Dim aTagPattern As New Regex(regexText, RegexOptions.IgnoreCase)
                Dim aDvs As MatchCollection = aTagPattern.Matches(Content)
                Dim i As Integer = 0
                Dim ii As Integer = aDvs.Count - 1


                If aDvs.Count > 22 Then
                    mString = aDvs(10).Value.Replace(">", "").Replace("<", "").Trim & "|" _
                              & aDvs(19).Value.Replace(">", "").Replace("<", "").Trim & "|" _
                              & aDvs(22).Value.Replace(">", "").Replace("<", "").Trim & "|" _
                              & aDvs(5).Value.Replace(">", "").Replace("<", "").Trim & "|" _
                              & aDvs(15).Value.Replace(">", "").Replace("<", "").Trim & "|"

                Else
                    mString = ""
                End If


            End If
        Catch ex As Exception

        End Try
        Return mString
    End Function

    ''' <summary>
    ''' Only wires the worker; nothing is fetched until startRunBGSearch is called.
    ''' </summary>
    Private Sub BookSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniBackGroundSearch()

    End Sub


    ''' <summary>
    ''' In columns 0 and 1, a header row toggles its group. Tag Nothing means collapsed and "" means
    ''' expanded. With a count of 80 at row 81, the loop covers rows 82 to 161. Column 0 does
    ''' nothing on a book row.
    ''' </summary>
    Private Sub DVList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick

        Try
            Select Case e.ColumnIndex
                Case 0
                    Dim mRowscount As String = DVList.Rows(e.RowIndex).Cells(6).Value.ToString
                    If IsNumeric(mRowscount) Then
                        If DVList.Rows(e.RowIndex).Cells(0).Tag Is Nothing Then
                            DVList.Rows(e.RowIndex).Cells(0).Tag = ""
                            DVList.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images(1)
                            For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(mRowscount)
                                DVList.Rows(i).Visible = True
                            Next
                        Else
                            DVList.Rows(e.RowIndex).Cells(0).Tag = Nothing
                            DVList.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images(0)
                            For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(mRowscount)
                                DVList.Rows(i).Visible = False
                            Next
                        End If
                        Return
                    End If

                Case 1
                    Dim mRowscount As String = DVList.Rows(e.RowIndex).Cells(6).Value.ToString
                    If IsNumeric(mRowscount) Then
                        If DVList.Rows(e.RowIndex).Cells(0).Tag Is Nothing Then

                            DVList.Rows(e.RowIndex).Cells(0).Tag = ""
                            DVList.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images(1)
                            For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(mRowscount)
                                DVList.Rows(i).Visible = True
                            Next
                        Else


                            DVList.Rows(e.RowIndex).Cells(0).Tag = Nothing
                            DVList.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images(0)
                            For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(mRowscount)
                                DVList.Rows(i).Visible = False
                            Next
                        End If

                    Else
                        ' Cuts at a full-width colon, then turns a full-width parenthesis into "("
                        ' and cuts there. Finally it keeps the text after the first space. For
                        ' example, "12  abc（x）" becomes "12  abc", then Right(7 − 2 − 1) = " abc",
                        ' which trims to "abc".
                        Dim mSearch As String = ""

                        mSearch = DVList.Rows(e.RowIndex).Cells(1).Value.ToString
                        If mSearch.IndexOf("：") > -1 Then
                            mSearch = Microsoft.VisualBasic.Left(mSearch, mSearch.IndexOf("：")).Trim
                        End If
                        mSearch = mSearch.Replace("（", "(")
                        If mSearch.IndexOf("(") > -1 Then
                            mSearch = Microsoft.VisualBasic.Left(mSearch, mSearch.IndexOf("(")).Trim
                        End If

                        mFrmStart.BookSearch1.TextBoxKey.Text = Microsoft.VisualBasic.Right(mSearch, mSearch.Length - mSearch.IndexOf(" ") - 1).Trim
                        ' Calls the search button's handler directly with Nothing for both
                        ' arguments, as if it were clicked.
                        mFrmStart.BookSearch1.Button1_Click(Nothing, Nothing)
                    End If

            End Select
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick QiDian")
        End Try
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        PictureBox2.Visible = False
    End Sub

    ''' <summary>
    ''' Clears the grid and resets the page, type and URL before starting, because DoWork reads
    ''' mSearchUrl. The chain then rebuilds all seven groups from type 1, and type 1 also re-applies
    ''' the column widths.
    ''' </summary>
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        DVList.Rows.Clear()
        mIPage = 1
        mType = 1
        Me.mSearchUrl = "http://lz.book.sohu.com/lz_top.php?ptp=0&stp=0&page=" & mIPage.ToString & "&pagesize=80&px=0&ctp=" & mType.ToString
        Me.startRunBGSearch()
    End Sub

    ''' <summary>
    ''' The group toggle here works from any column. A book row's search keeps the colon and
    ''' parenthesis text, dropping only the rank prefix.
    ''' </summary>
    Private Sub DVList_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DVList.CellMouseDoubleClick
        Try
            Dim mRowscount As String = DVList.Rows(e.RowIndex).Cells(6).Value.ToString
            If IsNumeric(mRowscount) Then
                If DVList.Rows(e.RowIndex).Cells(0).Tag Is Nothing Then
                    DVList.Rows(e.RowIndex).Cells(0).Tag = ""
                    DVList.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images(1)
                    For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(mRowscount)
                        DVList.Rows(i).Visible = True
                    Next
                Else
                    DVList.Rows(e.RowIndex).Cells(0).Tag = Nothing
                    DVList.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images(0)
                    For i As Integer = e.RowIndex + 1 To e.RowIndex + CInt(mRowscount)
                        DVList.Rows(i).Visible = False
                    Next
                End If
            Else
                Dim mSearch As String = ""

                mSearch = DVList.Rows(e.RowIndex).Cells(1).Value.ToString
                mFrmStart.BookSearch1.TextBoxKey.Text = Microsoft.VisualBasic.Right(mSearch, mSearch.Length - mSearch.IndexOf(" ") - 1).Trim
                mFrmStart.BookSearch1.Button1_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub

    Private Sub TestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        setDVWidth()
    End Sub
End Class
