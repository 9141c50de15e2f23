Partial Public Class frmNovelConetnt
    Inherits WeifenLuo.WinFormsUI.DockContent

    ''' <summary>
    ''' Parses the chapter list into the picker dialog. Rows are split on ▓ and fields on ◆, and
    ''' blank rows are skipped. For example, "A◆B◆C◆D▓" becomes the picker row ("1", "A", "B", "C",
    ''' "D"). A non-blank row with fewer than four fields throws, and the Catch below reports it.
    ''' </summary>
    Private Sub getList(ByVal Result As String)
        Dim fFont As New System.Drawing.Font(DVList.DefaultCellStyle.Font, System.Drawing.FontStyle.Bold)
        Dim strLine() As String
        Dim strRowArray() As String
        Dim iRow As Integer
        Dim fChap As frmChap
        Dim iCount As Integer = 0
        fChap = New frmChap
        Dim booA As Boolean
        booA = False
        Dim URL As String = ""
        Try
            strLine = Result.Split("▓"c)
            For Each strRow As String In strLine
                If strRow.Trim <> "" Then
                    strRowArray = strRow.Split("◆"c)
                    ' Rows whose first field is blank are skipped. When the book already has an
                    ' ID, no picker rows are added at all.
                    If strRowArray(0).Trim <> "" AndAlso _BOOK_ID = "" Then
                        fChap.DVList.Rows.Add((iCount + 1).ToString, strRowArray(0), strRowArray(1), strRowArray(2), strRowArray(3))

                        iCount += 1
                    End If
                End If
            Next


            iCount = 0

            If _BOOK_ID = "" Then
                ' The current cell is set to the last picker row. If no rows were parsed, Rows(-1)
                ' throws and the Catch reports the error before the dialog opens.
                fChap.Text = TabText & " 共 " & fChap.DVList.RowCount.ToString & " 章,请选择需要下载的章节！"
                fChap.DVList.CurrentCell = fChap.DVList.Rows(fChap.DVList.RowCount - 1).Cells(1)
                fChap.LinkLabel1_LinkClicked(Nothing, Nothing)
                fChap.ShowDialog()
                ' If the dialog returns without booOK set, this window closes and no book record
                ' is written.
                If fChap.booOK = False Then
                    fChap.Dispose()
                    Me.Close()

                    Return
                End If
                ' The book record must be created first, because mulAdd_TBOOK_CONTENT and the
                ' ChapDownload it starts both use the new _BOOK_ID.
                _BOOK_ID = DataDowith_TBOOK(sysParams, "", _Title, _Author, _BigType, _Type, _NewTime, "", _NewChap, _SameLink, "", _URL, "0", "0", "0", sysParams(1), Now.ToString, "").Tables(0).Rows(0).Item("B_ID").ToString
                ' Clears mBooDel on the main window's MyCollect2, then restarts its background
                ' run.
                G_Main.MyCollect2.mBooDel = False
                G_Main.MyCollect2.startRunBGSearch()
                ' fChap is disposed only after this call, because the call still reads the
                ' selected rows from fChap.DVList.
                mulAdd_TBOOK_CONTENT(sysParams, fChap, _BOOK_ID, _Type, _URL)
                fChap.Dispose()
                If pictureBox1.Visible = True Then
                    pictureBox1.Visible = False
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "getList")
        End Try
    End Sub

    ''' <summary>
    ''' Copies each selected picker row into DVList with empty content. The picker's cell 1 becomes
    ''' the title, cell 3 the date and cell 2 the link. Bold is set to "1" and flag to "0". The sort
    ''' key is the current time as yyyyMMddHHmmss followed by i as six digits, such as ...000000.
    ''' </summary>
    Private Function mulAdd_TBOOK_CONTENT(ByVal sysParams() As String, ByVal fChap As frmChap, ByVal BC_BOOK As String, _
                                           ByVal BC_TYPE As String, ByVal BC_WEB As String) As DataSet
        Dim CommandText As String
        Dim booAdd As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim fFont As System.Drawing.Font
        Dim URL As String
        Dim Result As String


        Try
            fFont = New System.Drawing.Font(DVList.DefaultCellStyle.Font, System.Drawing.FontStyle.Bold)
            booAdd = False
            i = 0
            Dim mChapDo As ChapDownload
            For j = 0 To fChap.DVList.RowCount - 1
                If fChap.DVList.Rows(j).Selected Then

                    DVList.Rows.Add(ImageListFlag.Images(2), fChap.DVList.Rows(j).Cells(1).Value.ToString.Trim, "", "0", _
                                    fChap.DVList.Rows(j).Cells(3).Value.ToString, "1", _
                                    Format(Now, "yyyyMMddHHmmss") & Format(i, "000000"), fChap.DVList.Rows(j).Cells(2).Value.ToString, _
                                    "0", "", "0", "")
                    ' New rows start bold. setSaveData clears the bold and stores BC_BOLD "0" the
                    ' first time a row is opened.
                    DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.Font = fFont
                    i += 1

                End If
            Next


            pictureBox1.Visible = True

            ' DoEvents lets the picture box and the message paint before the background download
            ' starts.
            System.Windows.Forms.Application.DoEvents()
            texteditorDetail.Text = "正在下载小说章节内容，请点击浏览已下载的章节..." & vbCrLf & vbCrLf & _
                    "如果数据保存不成功，请检查安装目录是否有写入的权限，如果是win7请将Users用户的权限开启为写入，同时把整个目录的只读属性去掉！"

            ' ChapDownload gets the grid, this form and the progress bar, and runs in the
            ' background. _BOOK_ID and _URL must already be set at this point.
            mChapDo = New ChapDownload
            mChapDo.BOOKID = _BOOK_ID
            mChapDo.DVList = DVList
            mChapDo.UpForm = Me
            mChapDo.PBar = ProgressBar1
            mChapDo.URL = _URL
            mChapDo.startRunBGSearch()




        Catch ex As Exception

            ' Errors here are written to the application log, not shown to the user.
            DBBase.ApplicationLog.WriteToFile(sysParams, ex, " mulAdd_TBOOK_CONTENT", Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Queues the chapter query for this book on a DatabaseBackDo background run, ordered by
    ''' BC_SORT. Single quotes in the ID are doubled, so a'b becomes a''b. getDVlistData reads these
    ''' same columns by name.
    ''' </summary>
    Public Sub getListDo()
        Dim mDataBack As DatabaseBackDo
        mDataBack = New DatabaseBackDo
        mDataBack.mSql = "SELECT BC_ID, BC_BOOK, BC_TITLE, BC_TYPE, BC_SIZE, BC_CONTENT, BC_LINK, BC_WEB, BC_SCROE, BC_DATE, BC_BOLD, BC_FLAG, BC_STATUS, BC_SORT, BC_CREATE_DATE, BC_UPDATE_DATE, BC_USER FROM TBOOK_CONTENT WHERE BC_BOOK = '" & Replace(_BOOK_ID, "'", "''") & "'ORDER BY BC_SORT"
        mDataBack.mType = "frmNovelConetnt_select"
        mDataBack.mForm = Me
        mDataBack.startRunBGSearch()
    End Sub

    ''' <summary>
    ''' Fills DVList from a chapter DataSet, opens a chapter, then starts a ChapDownload run and an
    ''' update check. A Nothing or empty DataSet returns early, after hiding the picture box and
    ''' before any of these steps.
    ''' </summary>
    Public Sub getDVlistData(ByVal ds As DataSet)
        Dim fFont As Font
        Dim dRow As DataRow
        Dim mChapDo As ChapDownload
        Dim mDs1 As DataSet
        mDS = ds
        Try
            If pictureBox1.Visible = True Then
                pictureBox1.Visible = False
            End If

            If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
                Return
            End If
            fFont = New Font(DVList.DefaultCellStyle.Font, System.Drawing.FontStyle.Bold)
            For Each dRow In ds.Tables(0).Rows
                ' When ToolStripButton1.Tag holds a DataSet, a row is added only if its BC_ID is
                ' not already in that DataSet's first table.
                If TypeOf ToolStripButton1.Tag Is DataSet Then
                    mDs1 = DirectCast(ToolStripButton1.Tag, DataSet)
                    If mDs1.Tables(0).Select("BC_ID='" & dRow("BC_ID").ToString & "'").Length = 0 Then


                        ' In this branch, a row with no content gets image 2. Any other row gets
                        ' the image whose index equals BC_FLAG.
                        If dRow("BC_CONTENT").ToString = "" Then
                            DVList.Rows.Add(ImageListFlag.Images(2), dRow("BC_TITLE").ToString, dRow("BC_SIZE").ToString, CInt(dRow("BC_SCROE").ToString), _
                                             dRow("BC_DATE").ToString, dRow("BC_BOLD").ToString, dRow("BC_SORT").ToString, _
                                             dRow("BC_LINK").ToString, dRow("BC_STATUS").ToString, dRow("BC_CONTENT").ToString, _
                                             dRow("BC_FLAG").ToString, dRow("BC_ID").ToString)
                        Else
                            DVList.Rows.Add(ImageListFlag.Images(CInt(dRow("BC_FLAG").ToString)), dRow("BC_TITLE").ToString, dRow("BC_SIZE").ToString, CInt(dRow("BC_SCROE").ToString), _
                                                        dRow("BC_DATE").ToString, dRow("BC_BOLD").ToString, dRow("BC_SORT").ToString, _
                                                        dRow("BC_LINK").ToString, dRow("BC_STATUS").ToString, dRow("BC_CONTENT").ToString, _
                                                        dRow("BC_FLAG").ToString, dRow("BC_ID").ToString)
                        End If

                        ' A BC_BOLD other than "0" makes the row bold. A BC_FLAG other than "0"
                        ' makes its text red. CInt on BC_SCROE or BC_FLAG throws for non-numeric
                        ' text, which stops the loop at that row.
                        If dRow("BC_BOLD").ToString <> "0" Then
                            DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.Font = fFont
                        End If
                        If dRow("BC_FLAG").ToString <> "0" Then
                            DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.ForeColor = Color.Red
                        End If
                    End If
                Else

                    ' Content holding the "images:▓" marker gets image 7 no matter what BC_FLAG
                    ' is. The row is still made bold or red from BC_BOLD and BC_FLAG.
                    If dRow("BC_CONTENT").ToString.IndexOf("images:▓") > -1 Then
                        DVList.Rows.Add(ImageListFlag.Images(7), dRow("BC_TITLE").ToString, dRow("BC_SIZE").ToString, CInt(dRow("BC_SCROE").ToString), _
                                                        dRow("BC_DATE").ToString, dRow("BC_BOLD").ToString, dRow("BC_SORT").ToString, _
                                                        dRow("BC_LINK").ToString, dRow("BC_STATUS").ToString, dRow("BC_CONTENT").ToString, _
                                                        dRow("BC_FLAG").ToString, dRow("BC_ID").ToString)
                    Else
                        DVList.Rows.Add(ImageListFlag.Images(CInt(dRow("BC_FLAG").ToString)), dRow("BC_TITLE").ToString, dRow("BC_SIZE").ToString, CInt(dRow("BC_SCROE").ToString), _
                                                      dRow("BC_DATE").ToString, dRow("BC_BOLD").ToString, dRow("BC_SORT").ToString, _
                                                      dRow("BC_LINK").ToString, dRow("BC_STATUS").ToString, dRow("BC_CONTENT").ToString, _
                                                      dRow("BC_FLAG").ToString, dRow("BC_ID").ToString)
                    End If


                    If dRow("BC_BOLD").ToString <> "0" Then
                        DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.Font = fFont
                    End If
                    If dRow("BC_FLAG").ToString <> "0" Then
                        DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If

            Next
            DVList.Columns(1).HeaderText = "章节列表 共 " & DVList.RowCount.ToString & " 章"
            ' Restores a saved row and caret position. Without one, the first row is opened
            ' whenever there are rows.
            If _DoWith <> "" Then
                setSaveData(CInt(_DoWith.Split("|"c)(0)))
                texteditorDetail.SelectionStart = CInt(_DoWith.Split("|"c)(1))
                texteditorDetail.SelectionLength = 1
            Else
                If DVList.RowCount > 0 Then setSaveData(0)
            End If
            ' The download run and the update check start only after the grid is filled, because
            ' both are handed DVList.
            mChapDo = New ChapDownload
            mChapDo.BOOKID = _BOOK_ID
            mChapDo.DVList = DVList
            mChapDo.UpForm = Me
            mChapDo.PBar = ProgressBar1
            mChapDo.URL = _URL
            mChapDo.startRunBGSearch()
            UpdateToolStripMenuItem_Click(Nothing, Nothing)
        Catch ex As Exception

            ShowStandardError(ex, "getDVlistData")
        End Try
    End Sub

    ''' <summary>
    ''' Sets only the image column's width, to 46 pixels.
    ''' </summary>
    Private Sub setDVWidth()
        With DVList
            .Columns(0).Width = 46
        End With
    End Sub

    ''' <summary>
    ''' 单元元事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub DVList_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DVList.CellClick
        ' The paging buttons call this handler with Nothing arguments, so apart from the header
        ' check it works from CurrentCell rather than from e. In order, it handles a header-row sort, toggles the flag
        ' on column 0, leaves edit mode, and then opens the current row.
        Try

            Try
                ' The sort branch runs only when the clicked cell's row index is -1. While
                ' ProgressBar1 is visible, sorting is refused.
                If e IsNot Nothing AndAlso e.RowIndex = -1 Then
                    If ProgressBar1.Visible = True Then
                        MsgBox("正在更新或下载内容，不能排序！", vbInformation, "系统提示")
                        Return
                    Else
                        If MsgBox("您确定要改变章节的排序吗？取消请按 No ", vbYesNo + vbInformation, "系统提示") = MsgBoxResult.Yes Then
                            Select Case e.ColumnIndex
                                Case 1
                                    ' Columns(6).Tag works as the sort toggle. Nothing means the
                                    ' next sort is descending and sets the Tag to "". The Tag set
                                    ' back to Nothing means the next sort is ascending. The sort
                                    ' compares column 6 as text, which matches time order only
                                    ' while every key has the same width.
                                    If DVList.Columns(6).Tag Is Nothing Then


                                        DVList.Columns(6).Tag = ""
                                        DVList.Sort(DVList.Columns(6), System.ComponentModel.ListSortDirection.Descending)
                                        DVList.Columns(1).HeaderText = "标题 ↓"
                                    Else


                                        DVList.Columns(6).Tag = Nothing
                                        DVList.Sort(DVList.Columns(6), System.ComponentModel.ListSortDirection.Ascending)
                                        DVList.Columns(1).HeaderText = "标题 ↑"
                                    End If
                            End Select
                            ' The handler returns after a sort, so no chapter is opened.
                            Return
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

            Try
                ' A click on column 0 flips cell 10 between "1" and "0" and sets red or black
                ' text. It then picks the image whose index is the new flag and stores BC_FLAG for
                ' the row's BC_ID in cell 11. Errors in this block are ignored.
                If DVList.CurrentCell.ColumnIndex = 0 Then
                    If DVList.Rows(DVList.CurrentCell.RowIndex).Cells(10).Value = "1" Then
                        DVList.Rows(DVList.CurrentCell.RowIndex).Cells(10).Value = "0"
                        DVList.Rows(DVList.CurrentCell.RowIndex).DefaultCellStyle.ForeColor = Color.Black
                    Else
                        DVList.Rows(DVList.CurrentCell.RowIndex).Cells(10).Value = "1"
                        DVList.Rows(DVList.CurrentCell.RowIndex).DefaultCellStyle.ForeColor = Color.Red
                    End If
                    DVList.CurrentCell.Value = ImageListFlag.Images(CInt(DVList.Rows(DVList.CurrentCell.RowIndex).Cells(10).Value))
                    update_BookTable("TBOOK_CONTENT", "BC_ID", DVList.Rows(DVList.CurrentCell.RowIndex).Cells(11).Value.ToString, "BC_FLAG", DVList.Rows(DVList.CurrentCell.RowIndex).Cells(10).Value.ToString, "")
                End If
            Catch ex As Exception

            End Try
            ' If ToolStripButton9 is visible, the reader leaves edit mode first. It becomes
            ' read-only again, its background returns to My.Settings.TextBack, and the button and
            ' separator are hidden.
            If ToolStripButton9.Visible = True Then
                texteditorDetail.ReadOnly = True
                texteditorDetail.BackColor = My.Settings.TextBack
                ToolStripButton9.Visible = False
                ToolStripSeparator12.Visible = False
            End If
            setSaveData(DVList.CurrentCell.RowIndex)
        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' Shows row iRow in the reader. A content cell holding "images:▓" is shown as an HTML page in
    ''' WebBrowser1. Any other non-empty content is shown as text in texteditorDetail. Empty content
    ''' shows a wait message. WebBrowser1.Tag records the mode as "1" for images and "0" otherwise.
    ''' </summary>
    Private Sub setSaveData(ByVal iRow As Integer)
        Dim fFont As Font
        Dim strLine As String = ""
        Dim strTMP() As String
        Dim mgetAllText As getAllTextChap
        Try
            ' Opening a row clears its bold flag in both the grid and the database. A row counts
            ' as bold only when cell 5 equals "1".
            If DVList.Rows(iRow).Cells(5).Value = "1" Then
                fFont = New Font(DVList.DefaultCellStyle.Font, System.Drawing.FontStyle.Regular)
                DVList.Rows(iRow).Cells(5).Value = "0"
                DVList.Rows(iRow).DefaultCellStyle.Font = fFont
                update_BookTable("TBOOK_CONTENT", "BC_ID", DVList.Rows(iRow).Cells(11).Value.ToString, "BC_BOLD", "0", "")
            End If

            _DVList.CurrentCell = _DVList.Rows(iRow).Cells(1)

            ' Removes CR and LF from the title and adds the position. For example, row index 4 of
            ' 20 shows "( 5 \ 20 )". The image page reuses this label as its title and alt text.
            ToolStripLabel1.Text = "  " & DVList.Rows(iRow).Cells(1).Value.ToString.Replace(CChar(vbCrLf), "").Replace(CChar(vbLf), "") & "  ( " & _
                                (iRow + 1).ToString & " \ " & DVList.RowCount.ToString & " ) "
            texteditorDetail.ZoomFactor = My.Settings.TextSize


            If DVList.Rows(iRow).Cells(9).Value.ToString.Trim = "" Then
                WebBrowser1.Tag = "0"
                texteditorDetail.BringToFront()
                texteditorDetail.Text = "请稍等...可能正在下载内容或等待下载！" & vbCrLf & vbCrLf & _
                "如果等待时间过长，请重新搜索下载或关闭本窗口重新打开等尝试！"
            ElseIf DVList.Rows(iRow).Cells(9).Value.ToString.IndexOf("images:▓") > -1 Then
                WebBrowser1.Tag = "1"
                WebBrowser1.BringToFront()
                strLine = ""
                strTMP = DVList.Rows(iRow).Cells(9).Value.ToString.Replace("images:", "").Split("▓"c)

                For Each strRow As String In strTMP
                    If strRow.ToLower.IndexOf("http://") > -1 Then
                        strLine &= "<p><img src='" & System.Net.WebUtility.HtmlEncode(strRow) & "' alt='" & System.Net.WebUtility.HtmlEncode(ToolStripLabel1.Text) & "' align='absmiddle' />"
                    End If
                Next

                WebBrowser1.DocumentText = getImageContent(ToolStripLabel1.Text, strLine, DVList.Rows(iRow).Cells(7).Value.ToString)
                texteditorDetail.Focus()
                ' Only when setting S11 is "1" and _SameLink contains ▓ is getAllTextChap given
                ' the current row, its title, _SameLink and this form. Errors from that call are
                ' shown under their own caption.
                If My.Settings.S11 = "1" Then


                    Try
                        If _SameLink.IndexOf("▓") > -1 Then
                            mgetAllText = New getAllTextChap
                            mgetAllText.Row = DVList.CurrentCell.RowIndex
                            mgetAllText.mName = DVList.Rows(DVList.CurrentCell.RowIndex).Cells(1).Value.ToString
                            mgetAllText.URL = _SameLink
                            mgetAllText.mfrmNovelConetnt = Me
                            mgetAllText.getChapList()

                        End If
                    Catch ex As Exception
                        ShowStandardError(ex, " 自动更新为Text文字版")
                    End Try
                End If

            Else
                WebBrowser1.Tag = "0"
                texteditorDetail.BringToFront()
                ' Text mode adds the Tag text of G_Main.ToolStripStatusLabel5 after the chapter.
                ' If that Tag is Nothing, ToString throws and the Catch reports it.
                texteditorDetail.Text = DVList.Rows(iRow).Cells(9).Value.ToString & vbCrLf & G_Main.ToolStripStatusLabel5.Tag.ToString & vbCrLf
            End If
            texteditorDetail.Focus()
            texteditorDetail.SelectionStart = 1
            ' If the search box has text, TextFind runs again on each opened chapter.
            If TextBox2.Text.Trim <> "" Then
                TextFind(TextBox2.Text.Trim)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "setSaveData sdsadewdqw12112dqw")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the image chapter page. Title and Link are HTML-encoded here. Img is inserted as it
    ''' is, because setSaveData already built it from encoded parts. The body is centred on a fixed
    ''' background colour.
    ''' </summary>
    Private Function getImageContent(ByVal Title As String, ByVal Img As String, _
                                     ByVal Link As String) As String
        Dim strTMP As String = ""
        strTMP = "<!DOCTYPE html PUBLIC '-//W3C//DTD XHTML 1.0 Transitional//EN' " & _
            "'http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd'>" & _
            "<html xmlns='http://www.w3.org/1999/xhtml'>" & _
            "<head>" & _
            "<meta http-equiv='Content-Type' content='text/html; charset=utf-8' />" & _
            " <title>" & System.Net.WebUtility.HtmlEncode(Title) & "</title>" & _
             "<style type='text/css'>" & _
             "<!-- " & _
             ".ad {" & _
             Chr(9) & "text-align: center;" & _
             "}" & _
             "body {" & _
             Chr(9) & "background-color: #E7F4FE;" & _
             "}" & _
             "--></style>" & _
             "</head>" & _
            "<body class='ad'>" & Img & "<p>系统将自动智能识别图片并转换为文字版</p>" & _
             "<p>来源地址：(慎重：该页面可能有广告弹出！)</p>" & _
               "<p><a href='" & System.Net.WebUtility.HtmlEncode(Link) & "' target='_blank'>" & System.Net.WebUtility.HtmlEncode(Link) & " </a></p>" & _
              "</body></html>"
        Return strTMP
    End Function

    Private Sub DVList_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DVList.SelectionChanged

    End Sub

    ''' <summary>
    ''' Toggles Panel1. A Tag of Nothing means the panel is showing, so the click hides it and sets
    ''' the Tag to "". The Enter key and a double-click in the reader also run this handler.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If ToolStripButton1.Tag Is Nothing Then
            ToolStripButton1.Tag = ""
            ToolStripButton1.Image = ImageListFlag.Images(5)
            Panel1.Visible = False
        Else
            ToolStripButton1.Tag = Nothing
            ToolStripButton1.Image = ImageListFlag.Images(4)
            Panel1.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Space pages down (AllRead.MovePage), Right and Left move to the next or previous chapter, and
    ''' Enter toggles the panel. e.Handled is never set, so the text box still processes each key
    ''' itself.
    ''' </summary>
    Private Sub texteditorDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles texteditorDetail.KeyDown
        Try
            If e.KeyCode = Keys.Space Then
                AllRead.MovePage(texteditorDetail, 1)
            ElseIf e.KeyCode = Keys.Right Then
                ToolStripButton4_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Left Then
                ToolStripButton5_Click(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Return Then
                ToolStripButton1_Click(Nothing, Nothing)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A black frmScreen is shown as a backdrop, and then frmScreenRead opens modally with the
    ''' reader's current text. The backdrop is closed and disposed only after the modal reader
    ''' returns.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Dim mForm As frmScreen
        mForm = New frmScreen
        mForm.BackColor = Color.Black
        mForm.Show()
        Dim mRead As New frmScreenRead
        mRead.mBackForm = mForm
        mRead.mContent = texteditorDetail.Text
        mRead.ShowDialog()
        mRead.Dispose()
        mForm.Close()
        mForm.Dispose()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub texteditorDetail_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles texteditorDetail.LinkClicked
        Dim frmWebBrowser As frmWeb
        If Strings.Left(e.LinkText.Trim, 7).ToLower = "http://" Then
            If Not G_Main.boo_ShowFormTure(e.LinkText, Nothing) Then
                frmWebBrowser = New frmWeb
                frmWebBrowser.mURL = e.LinkText
                frmWebBrowser.TabText = ToolStripLabel1.Text
                frmWebBrowser.Text = frmWebBrowser.TabText
                frmWebBrowser.Tag = e.LinkText
                frmWebBrowser.Show(G_Main.DockPanel)
            End If
        End If
    End Sub

    Private Sub texteditorDetail_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles texteditorDetail.MouseDoubleClick
        ToolStripButton1_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Does nothing on the first row. The target is the title cell, Cells(1), so the column-0 flag
    ''' toggle in DVList_CellClick does not fire.
    ''' </summary>
    Public Sub ToolStripButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Try
            If DVList.CurrentCell.RowIndex > 0 Then
                DVList.CurrentCell = DVList.Rows(DVList.CurrentCell.RowIndex - 1).Cells(1)
                DVList_CellClick(Nothing, Nothing)


                If ToolStripButton9.Visible = True Then
                    texteditorDetail.ReadOnly = True
                    ToolStripButton9.Visible = False
                    ToolStripSeparator12.Visible = False
                End If
            End If
        Catch ex As Exception

            ShowStandardError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing on the last row. Like the previous button, it targets the title cell so the
    ''' row's flag is left unchanged.
    ''' </summary>
    Public Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Try
            If DVList.CurrentCell.RowIndex < DVList.RowCount - 1 Then
                DVList.CurrentCell = DVList.Rows(DVList.CurrentCell.RowIndex + 1).Cells(1)
                DVList_CellClick(Nothing, Nothing)

                If ToolStripButton9.Visible = True Then
                    texteditorDetail.ReadOnly = True
                    ToolStripButton9.Visible = False
                    ToolStripSeparator12.Visible = False
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub
    Private Sub CloseallToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseallToolStripMenuItem.Click
        G_Main.CloseAllForm()
    End Sub
    Private Sub CloseallotherToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseallotherToolStripMenuItem.Click
        ' Passes this form's Tag as text. If the Tag is Nothing, ToString throws.
        G_Main.CloseOtherForm(Me.Tag.ToString)
    End Sub
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' A floating window is closed and disposed instead of being left floating, and focus returns
    ''' to the main window.
    ''' </summary>
    Private Sub me_DockStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DockStateChanged
        If Me.IsFloat Then
            G_Main.Focus()
            Me.Visible = False
            Me.Close()
            Me.Dispose()
            G_Main.Focus()
        End If

    End Sub
    ''' <summary>
    ''' The first pass marks rows whose column-0 cell is selected by setting that cell's Tag to "".
    ''' The second pass walks from the bottom up, so each removal leaves the rows not yet visited in
    ''' place. For example, if rows 3 and 5 are selected, 5 is deleted and then 3, i ends as 3, and
    ''' row 2 becomes current.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            If MsgBox("您确定要删除所选的数据吗？取消请按 No ", vbYesNo + vbInformation, "系统提示") = MsgBoxResult.Yes Then
                Dim i As Integer = DVList.CurrentCell.RowIndex
                Dim SqlStr As String = ""
                For j As Integer = DVList.Rows.Count - 1 To 0 Step -1
                    If DVList.Rows(j).Cells(0).Selected Then
                        DVList.Rows(j).Cells(0).Tag = ""
                    End If
                Next
                For j As Integer = DVList.Rows.Count - 1 To 0 Step -1
                    If Not DVList.Rows(j).Cells(0).Tag Is Nothing Then

                        SqlStr = "delete from TBOOK_CONTENT where " & _
                                       "BC_ID='" & DVList.Rows(j).Cells(11).Value.ToString.Replace("'", "''") & "'"

                        ' Each marked row is deleted from the database by its BC_ID in cell 11
                        ' before the row is removed from the grid.
                        DBBase.AppDB.ExecuteSql(sysParams, SqlStr)

                        DVList.Rows.RemoveAt(j)
                        i = j
                    End If

                Next
                If DVList.RowCount > 0 Then
                    DVList.CurrentCell = DVList.Rows(Math.Max(i - 1, 0)).Cells(1)
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "DeleteToolStripMenuItem_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Sets the tab text to show that an update check is running. It then starts a ChapUpdate
    ''' background run over this grid from row 0, using the book ID and _URL.
    ''' </summary>
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        Dim mChapUpdate As ChapUpdate
        TabText = Title & " 检查更新..."
        mChapUpdate = New ChapUpdate

        mChapUpdate.mRows = 0
        mChapUpdate.DVList = DVList
        mChapUpdate.BOOKID = _BOOK_ID
        mChapUpdate.mfrmNovelConetnt = Me
        mChapUpdate.mSearchUrl = _URL
        mChapUpdate.startRunBGSearch()
    End Sub

    Private Sub DVList_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
    End Sub
End Class
