Imports System.Text.RegularExpressions
Public Class DouBan

    ''' <summary>
    ''' One worker serves every search, and its handlers are attached only once in
    ''' iniBackGroundSearch, so it must not be wired again for each search.
    ''' </summary>
    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' DoWork fetches this address on the worker thread, so callers set it before calling
    ''' startRunBGSearch.
    ''' </summary>
    Public mSearchUrl As String = ""
    Dim mSearchLink As String = ""
    Dim mIPage As Integer = 1
    Dim mIRows As Integer = 1
    Dim mRow As Integer = 0

    ''' <summary>
    ''' Called from the Load handler. Before Load the worker has no DoWork or completion handler, so
    ''' startRunBGSearch must not run earlier.
    ''' </summary>
    Private Sub iniBackGroundSearch()
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork

    End Sub
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As System.ComponentModel.BackgroundWorker
            worker = TryCast(sender, System.ComponentModel.BackgroundWorker)
            ' The downloaded page text becomes e.Result, which bwAsyncSearch_RunWorkerCompleted
            ' parses back on the UI thread.
            e.Result = modWeb.GetSourceUtf8(mSearchUrl)
            If worker IsNot Nothing AndAlso worker.CancellationPending Then e.Cancel = True
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork BaiduBook")
        End Try
    End Sub
    Public Sub startRunBGSearch()
        Try
            ' While a fetch is running, a call only requests cancellation; the cancelled run then
            ' starts a fetch of the current mSearchUrl.
            If m_AsyncWorkerSearch.IsBusy Then
                m_AsyncWorkerSearch.CancelAsync()
            Else
                m_AsyncWorkerSearch.RunWorkerAsync()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub
    Private Sub setDVWidth()
        With DVList
            ' Centres the header of column 1, the rating column.
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
    End Sub
    '扩展显示
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            ' First, handle the case where an exception was thrown.
            If (Not e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
                Return
            ElseIf e.Cancelled Then
                ' Next, handle the case where the user canceled the operation.
                startRunBGSearch()
            Else

                Dim MoGuList As String = ""

                ' The picture is hidden as soon as any finished search arrives, whether or not it
                ' yields rows.
                If PictureBox2.Visible Then PictureBox2.Visible = False

                If e.Result.ToString <> "" Then '分析豆瓣
                    ' getList returns records joined by "▓", with fields separated by "◆" in this
                    ' order: title, a text field, the score, another text field, then the link.
                    MoGuList = getList(e.Result.ToString)
                    If MoGuList <> "" Then
                        Dim mCount As Integer = 1
                        Dim str_TempLink As String = ""

                        Try
                            ' The list ends with "▓", so Split gives an empty last item. Its split
                            ' on "◆" has one element, so strinfo(2) throws and the inner Catch
                            ' skips it; any malformed record is dropped the same way.
                            For Each a As String In MoGuList.Split("▓"c)
                                Try
                                    Dim strinfo() As String = a.Split("◆"c)
                                    Dim mint_Rank As Integer = 0
                                    If IsNumeric(strinfo(2)) Then
                                        ' Converts a score out of ten to the rating column's
                                        ' scale: "8.7" rounds to 9, 9 / 2 = 4.5, and CInt rounds
                                        ' half to even, giving 4. "7.3" gives 7, then 3.5, then 4.
                                        mint_Rank = CInt(Math.Round(CSng(strinfo(2)), 0) / 2)
                                    Else
                                        mint_Rank = 0
                                    End If
                                    ' Rows are added to whatever the grid already holds, and
                                    ' nothing in this class clears it. Column 3 gets the link,
                                    ' which the double-click handler turns into the review
                                    ' address.
                                    DVList.Rows.Add(strinfo(0).Trim, mint_Rank, "", strinfo(4))
                                    DVList.Rows(DVList.RowCount - 1).Cells(3).Tag = strinfo(3)
                                    ' The rating cell's tooltip shows field 3, then a line break,
                                    ' then an indented field 1.
                                    DVList.Rows(DVList.RowCount - 1).Cells(1).ToolTipText = strinfo(3) & vbCrLf & "          " & strinfo(1)
                                Catch ex As Exception

                                End Try

                            Next
                        Catch ex As Exception

                        End Try

                    End If
                End If


                ' The number shown is the grid's total row count, which includes rows from earlier
                ' searches.
                DVList.Columns(0).HeaderText = "资源名 ( " & DVList.RowCount.ToString & " )"
            End If
        Catch ex As Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted BaiduBook")
        End Try
    End Sub
    Function getList(ByVal Content As String) As String
        Dim str_return As String = ""

        ' Removing CR and LF lets the lazy ".*?" in the patterns match a cell whose markup spans
        ' several source lines, since "." does not cross line breaks here.
        Content = Content.Replace(vbCr, "")
        Content = Content.Replace(Chr(10), "")
        Try
            Dim pattern As String = ""
            Dim matchs As System.Text.RegularExpressions.MatchCollection = Nothing

            Dim i As Integer = 0
            Dim itemCount As Integer = 0
            If Content <> "" Then

                ' Each match runs from a top-aligned td opening tag to the first closing td after
                ' it, giving one candidate entry per match.
                pattern = "<td valign=""top"">.*?</td>"
                Dim regexp As New System.Text.RegularExpressions.Regex(pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                matchs = regexp.Matches(Content)
                i = 0
                itemCount = matchs.Count - 1

                For i = 0 To itemCount
                    Dim str As String = matchs(i).Value
                    Dim infostr As String = getResult(str)
                    If infostr.Trim <> "" Then
                        ' A record is kept only when getResult produced text. The last field is
                        ' whatever getMidString returns for the href and onclick markers.
                        str_return = str_return & infostr & getMidString(str, "href=""", """ onclick=") & "▓"
                    End If

                Next

            End If

        Catch ex As Exception
            MsgBox("getBaiduList" & ex.Message)
        End Try
        Return str_return
    End Function
    Function getResult(ByVal Content As String) As String
        Dim str_return As String = ""
        Try
            Dim pattern As String = ""
            Dim matchs As System.Text.RegularExpressions.MatchCollection = Nothing

            Dim i As Integer = 0
            Dim itemCount As Integer = 0

            If Content <> "" Then

                ' Each match runs from a ">" to the next "</", which captures the text content of
                ' successive elements. ToLower leaves this pattern unchanged.
                pattern = ">.*?</".ToLower
                Dim regexp As New System.Text.RegularExpressions.Regex(pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                matchs = regexp.Matches(Content)

                ' The match count decides which items hold the fields: with ten, items 4, 6 and 7
                ' are used; with nine or any other count, items 3, 5 and 6. Items 0 and 1 are
                ' always joined to form the title.
                If matchs.Count = 10 Then
                    str_return = getNoHtmlText(matchs(0).Value).Replace("</", "").Replace(">", "") & _
                                 getNoHtmlText(matchs(1).Value).Replace("</", "").Replace(">", "") & _
                                 "◆" & _
                                 getNoHtmlText(matchs(4).Value).Replace("</", "").Replace(">", "") & _
                                 "◆" & _
                                 getNoHtmlText(matchs(6).Value).Replace("</", "").Replace(">", "") & _
                                 "◆" & _
                                 getNoHtmlText(matchs(7).Value).Replace("</", "").Replace(">", "") & _
                                 "◆"
                ElseIf matchs.Count = 9 Then
                    str_return = getNoHtmlText(matchs(0).Value).Replace("</", "").Replace(">", "") & _
                                 getNoHtmlText(matchs(1).Value).Replace("</", "").Replace(">", "") & _
                                 "◆" & _
                                 getNoHtmlText(matchs(3).Value).Replace("</", "").Replace(">", "") & _
                                 "◆" & _
                                 getNoHtmlText(matchs(5).Value).Replace("</", "").Replace(">", "") & _
                                 "◆" & _
                                 getNoHtmlText(matchs(6).Value).Replace("</", "").Replace(">", "") & _
                                 "◆"
                Else
                    ' With fewer than seven matches the indexing throws. The Catch reports it, and
                    ' the empty result makes getList skip that cell.
                    str_return = getNoHtmlText(matchs(0).Value).Replace("</", "").Replace(">", "") & _
                                 getNoHtmlText(matchs(1).Value).Replace("</", "").Replace(">", "") & _
                                 "◆" & _
                                 getNoHtmlText(matchs(3).Value).Replace("</", "").Replace(">", "") & _
                                 "◆" & _
                                 getNoHtmlText(matchs(5).Value).Replace("</", "").Replace(">", "") & _
                                 "◆" & _
                                 getNoHtmlText(matchs(6).Value).Replace("</", "").Replace(">", "") & _
                                 "◆"
                End If


            End If

        Catch ex As Exception
            ShowStandardError(ex, "getSOSOResult" & ex.Message)
        End Try
        Return str_return
    End Function

    Private Sub BookSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniBackGroundSearch()
        setDVWidth()
    End Sub
 
    Private Sub DVList_CellContentClick1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            If e.ColumnIndex = 0 Then
                ' Only the title column opens reviews. It reuses the double-click handler, which
                ' finds the row from CurrentCell, not from these event arguments.
                DVList_DoubleClick(Nothing, Nothing)
            End If
        Catch ex As Exception

        End Try
        
    End Sub

    Private Sub DVList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DVList.DoubleClick
        Try
            Dim mstrBookName As String = DVList.Rows(DVList.CurrentCell.RowIndex).Cells(0).Value.ToString
            ' A new review tab is created only when G_Main.boo_ShowFormTure returns False for this
            ' title plus the review suffix.
            If Not G_Main.boo_ShowFormTure(mstrBookName & " 书评", Nothing) Then
                Dim frmNP As New frmNovelConetnt
                ' "reviews" is joined straight onto the link stored in column 3, with no separator
                ' added.
                frmNP.URL = DVList.Rows(DVList.CurrentCell.RowIndex).Cells(3).Value.ToString & "reviews"
                frmNP.BOOKID = ""
                frmNP.Title = mstrBookName & " 书评"
                frmNP.TabText = mstrBookName & " 书评"
                frmNP.Text = mstrBookName & " 书评"
                ' Tag holds the same address as URL.
                frmNP.Tag = frmNP.URL
                ' Column 2 holds the value Rows.Add gave it when the row was filled.
                frmNP.NewChap = DVList.Rows(DVList.CurrentCell.RowIndex).Cells(2).Value.ToString
                frmNP.NewTime = ""
                frmNP.Author = ""
                frmNP.Type = "书评"
                frmNP.BigType = "书评"
                ' Shows the review page as content of the main window's DockPanel.
                frmNP.Show(G_Main.DockPanel)
            End If

        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick frmNovelSearch")
        End Try

    End Sub

    ''' <summary>
    ''' 关闭提示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' Hides the picture when it is clicked. It is also hidden when the first search results
        ' arrive.
        PictureBox2.Visible = False
    End Sub
End Class
