Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Shows the saved books from the TBOOK table in a read-only grid and handles the user's actions on
''' them. Loading runs on a BackgroundWorker: startRunBGSearch runs getBookList off the UI thread,
''' the completion handler keeps the DataSet in mDS, and getColletcList turns mDS into grid rows.
''' For that to work, iniBackGroundSearch (called from Load) must wire the handlers before any load
''' starts. Hidden grid columns carry each book's ID, link, status, saved position and remark, and
''' cell Tags carry per-row flags that the click handlers read back. Clicks write single fields to
''' the database and then reload. mBooDel lets a delete keep the grid as already edited, and a timer
''' starts a single chapter-update check after a load.
''' </summary>
Public Class myCollect
    Dim m_AsyncWorkerSearch As New BackgroundWorker
    Dim mSearchUrl As String = ""
    Dim mSearchLink As String = ""

    ''' <summary>
    ''' Sets the worker to report progress and accept cancellation, and attaches the DoWork and
    ''' completion handlers. It must run only once, since each AddHandler call adds another
    ''' subscription and a second call would run the completion handler twice per load.
    ''' </summary>
    Private Sub iniBackGroundSearch()
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub
    ''' <summary>
    ''' Runs on a worker thread, and the DataSet from getBookList becomes e.Result. Exceptions are
    ''' caught here and in getBookList, so a failed load reaches the completion handler with e.Error
    ''' still Nothing and a Nothing result.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As BackgroundWorker = TryCast(sender, BackgroundWorker)
            e.Result = getBookList()
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork myCollect")
        End Try
    End Sub
    Private Function getBookList() As DataSet
        Dim ds As DataSet = Nothing
        Try
            ' Only books whose B_STATUS equals _Query are read, newest B_CREATE_DATE first. This
            ' ordering is what lets the column-0 click move a book to the top by setting its
            ' B_CREATE_DATE to the current time.
            Dim strSQL As String = "SELECT B_ID, B_NAME, B_AUTHOR, B_TYPE, B_REMARK, B_NEW_CHAP, B_SIZE,B_UPDATE_DATE, B_BIGTYPE, B_WEB, B_LINK,B_STATUS,B_DOWITH,B_FLAG FROM TBOOK  where b_status=" & _Query & " ORDER BY B_CREATE_DATE DESC"
            ds = DBBase.AppDB.getDataSet(sysParams, strSQL)
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
        ' Returns Nothing when the query throws, which getColletcList treats as nothing to show.
        Return ds
    End Function

    Public Sub startRunBGSearch()
        Try
            ' While a load is running, a call only requests cancellation and starts nothing, so a
            ' reload asked for during a running load needs a later call.
            If m_AsyncWorkerSearch.IsBusy Then
                m_AsyncWorkerSearch.CancelAsync()
            Else
                m_AsyncWorkerSearch.RunWorkerAsync()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch myCollect")
        End Try
    End Sub
    ''' <summary>
    ''' Gives fixed widths to the two image columns (0 and 7) and the type column (2).
    ''' </summary>
    Private Sub setDVWidth()
        With DVList
            .Columns(0).Width = 25
            .Columns(2).Width = 72
            .Columns(7).Width = 25
        End With
    End Sub
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Retrieve the result if the operation completed successfully.
        Try

            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
                Return
            ElseIf e.Cancelled Then
            Else
                ' mDS is replaced on every completed run, even when the result is Nothing.
                Dim ds As DataSet = e.Result
                mDS = ds
                ' After a delete, mDS is refreshed but the grid, which the delete handler has
                ' already edited, is not rebuilt. This early Return also leaves PictureBox2
                ' visible and the timer off. The flag stays set until Refresh or Check update
                ' clears it, so any load started in between also skips the redraw.
                If mBooDel Then Return
                ' An empty filter makes DataTable.Select return every row, so the whole loaded set
                ' is shown. The timer then waits its 5000 ms interval before Timer1_Tick runs.
                getColletcList("")
                Timer1.Enabled = True
            End If
            PictureBox2.Visible = False
        Catch ex As Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted myCollect")
        End Try
    End Sub
    ''' <summary>
    ''' Holds the last DataSet from the worker. getColletcList only reads it, so filtering again by
    ''' type needs no database round trip.
    ''' </summary>
    Public mDS As DataSet = Nothing
    ''' <summary>
    ''' Set once the first automatic update check has started. Nothing in this class resets it, so
    ''' the timer triggers that check once per control.
    ''' </summary>
    Dim mBooCheck As Boolean = False
    ''' <summary>
    ''' True after a delete until Refresh or Check update clears it. While it is set, completed
    ''' loads update mDS without redrawing the grid.
    ''' </summary>
    Public mBooDel As Boolean = False
    ''' <summary>
    ''' strQuery is a DataTable.Select filter over mDS, and the grid rows are rebuilt from scratch.
    ''' The column layout written here is read elsewhere by index: 0 status image (Tag B_BIGTYPE), 1
    ''' name link, 2 type (Tag B_TYPE), 3 B_ID, 4 link, 5 B_STATUS, 6 B_DOWITH, 7 update-flag image,
    ''' 8 B_REMARK.
    ''' </summary>
    Public Sub getColletcList(ByVal strQuery As String)
        Dim ds As DataSet = mDS
        ' The 所有收藏 type or an empty type means no filter, and "1=1" selects every row.
        If strQuery = "B_TYPE='所有收藏'" Or strQuery = "B_TYPE=''" Then
            strQuery = "1=1"
        End If
        If Not ds Is Nothing Then
            ' When the table has no rows, the grid keeps whatever rows it already had.
            If ds.Tables(0).Rows.Count > 0 Then
                DVList.Rows.Clear()
                Dim blnAdd As Integer = 0
                For Each MyDataRow As DataRow In ds.Tables(0).Select(strQuery)
                    ' A web link is lowercased and two host names in it are rewritten before it is
                    ' stored in the hidden link cell; a local file's path keeps its case.
                    Dim mLink As String = MyDataRow("B_LINK").ToString
                    If mLink.ToLower.IndexOf("http://") > -1 Then mLink = mLink.ToLower.Replace("pashu8.com", "pashu.org")
                    mLink = mLink.Replace("zuilu.com", "bingdi.com")
                    ' B_STATUS "0" rows get image 1 in column 0 with a move-to-bookmarks tooltip,
                    ' and other statuses get image 0 with a move-to-top tooltip. The column-0
                    ' click itself acts on _Query, not on this status.
                    If MyDataRow("B_STATUS").ToString = "0" Then
                        ' 电子书 books get image 9 and Tag "-1" in column 7 with no tooltip. The
                        ' column-7 click toggles only on "0" or "1", so these rows cannot switch
                        ' updates.
                        If MyDataRow("B_TYPE").ToString = "电子书" Then
                            Me.DVList.Rows.Add(New Object() {ImageListFlag.Images(1), MyDataRow("B_NAME").ToString, MyDataRow("B_TYPE").ToString, MyDataRow("B_ID").ToString, mLink, MyDataRow("B_STATUS").ToString, MyDataRow("B_DOWITH").ToString, ImageListFlag.Images(9), MyDataRow("B_REMARK").ToString})
                            DVList.Rows(DVList.RowCount - 1).Cells(0).ToolTipText = "转移到我的书签"
                            DVList.Rows(DVList.RowCount - 1).Cells(7).Tag = "-1"
                            DVList.Rows(DVList.RowCount - 1).Cells(2).Tag = MyDataRow("B_TYPE").ToString
                        Else
                            ' B_FLAG "0" maps to Tag "0" and image 7, and any other value,
                            ' including an empty one, maps to Tag "1" and image 8. The column-7
                            ' click keeps the same pairing.
                            If MyDataRow("B_FLAG").ToString = "0" Then
                                Me.DVList.Rows.Add(New Object() {ImageListFlag.Images(1), MyDataRow("B_NAME").ToString, MyDataRow("B_TYPE").ToString, MyDataRow("B_ID").ToString, mLink, MyDataRow("B_STATUS").ToString, MyDataRow("B_DOWITH").ToString, ImageListFlag.Images(7), MyDataRow("B_REMARK").ToString})
                                DVList.Rows(DVList.RowCount - 1).Cells(0).ToolTipText = "转移到我的书签"
                                DVList.Rows(DVList.RowCount - 1).Cells(7).ToolTipText = "点击停止自动更新"
                                DVList.Rows(DVList.RowCount - 1).Cells(7).Tag = "0"
                                DVList.Rows(DVList.RowCount - 1).Cells(2).Tag = MyDataRow("B_TYPE").ToString
                            Else
                                Me.DVList.Rows.Add(New Object() {ImageListFlag.Images(1), MyDataRow("B_NAME").ToString, MyDataRow("B_TYPE").ToString, MyDataRow("B_ID").ToString, mLink, MyDataRow("B_STATUS").ToString, MyDataRow("B_DOWITH").ToString, ImageListFlag.Images(8), MyDataRow("B_REMARK").ToString})
                                DVList.Rows(DVList.RowCount - 1).Cells(0).ToolTipText = "转移到我的书签"
                                DVList.Rows(DVList.RowCount - 1).Cells(7).ToolTipText = "点击启动自动更新"
                                DVList.Rows(DVList.RowCount - 1).Cells(7).Tag = "1"
                                DVList.Rows(DVList.RowCount - 1).Cells(2).Tag = MyDataRow("B_TYPE").ToString
                            End If
                        End If
                    Else
                        If MyDataRow("B_TYPE").ToString = "电子书" Then
                            Me.DVList.Rows.Add(New Object() {ImageListFlag.Images(0), MyDataRow("B_NAME").ToString, MyDataRow("B_TYPE").ToString, MyDataRow("B_ID").ToString, mLink, MyDataRow("B_STATUS").ToString, MyDataRow("B_DOWITH").ToString, ImageListFlag.Images(9), MyDataRow("B_REMARK").ToString})
                            DVList.Rows(DVList.RowCount - 1).Cells(0).ToolTipText = "移动到顶部"
                            DVList.Rows(DVList.RowCount - 1).Cells(7).Tag = "-1"
                            DVList.Rows(DVList.RowCount - 1).Cells(2).Tag = MyDataRow("B_TYPE").ToString
                        Else
                            If MyDataRow("B_FLAG").ToString = "0" Then
                                Me.DVList.Rows.Add(New Object() {ImageListFlag.Images(0), MyDataRow("B_NAME").ToString, MyDataRow("B_TYPE").ToString, MyDataRow("B_ID").ToString, mLink, MyDataRow("B_STATUS").ToString, MyDataRow("B_DOWITH").ToString, ImageListFlag.Images(7), MyDataRow("B_REMARK").ToString})
                                DVList.Rows(DVList.RowCount - 1).Cells(0).ToolTipText = "移动到顶部"
                                DVList.Rows(DVList.RowCount - 1).Cells(7).ToolTipText = "点击停止自动更新"
                                DVList.Rows(DVList.RowCount - 1).Cells(7).Tag = "0"
                                DVList.Rows(DVList.RowCount - 1).Cells(2).Tag = MyDataRow("B_TYPE").ToString
                            Else
                                Me.DVList.Rows.Add(New Object() {ImageListFlag.Images(0), MyDataRow("B_NAME").ToString, MyDataRow("B_TYPE").ToString, MyDataRow("B_ID").ToString, mLink, MyDataRow("B_STATUS").ToString, MyDataRow("B_DOWITH").ToString, ImageListFlag.Images(8), MyDataRow("B_REMARK").ToString})
                                DVList.Rows(DVList.RowCount - 1).Cells(0).ToolTipText = "移动到顶部"
                                DVList.Rows(DVList.RowCount - 1).Cells(7).ToolTipText = "点击启动自动更新"
                                DVList.Rows(DVList.RowCount - 1).Cells(7).Tag = "1"
                                DVList.Rows(DVList.RowCount - 1).Cells(2).Tag = MyDataRow("B_TYPE").ToString
                            End If
                        End If

                    End If
                    ' Set for every row after the branches. The delete handlers overwrite this Tag
                    ' with "del" to mark rows, and CellContentClick compares it with "opentxt".
                    DVList.Rows(DVList.RowCount - 1).Cells(0).Tag = MyDataRow("B_BIGTYPE").ToString
                Next
                ' A filter that matches no row leaves the grid empty and no current cell.
                If DVList.RowCount > 0 Then Me.DVList.CurrentCell = DVList.Rows(0).Cells(1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wires the worker before any load can start. Nothing here starts a load, so the list stays
    ''' empty until startRunBGSearch is called.
    ''' </summary>
    Private Sub BookSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniBackGroundSearch()
        setDVWidth()
    End Sub
    Dim mIPage As Integer = 1
    Dim mIRows As Integer = 0
    Private mIntTab As Integer = 0
    Private Sub DVList_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellClick
        Try
            If e.ColumnIndex = 0 Then
                mIRows = Me.DVList.CurrentCell.RowIndex
                If mIRows > 0 Then mIRows = mIRows - 1
                ' With _Query "1", the click sets B_CREATE_DATE to now, so the reload (sorted
                ' newest first) puts the book at the top. Otherwise it sets B_STATUS to "1", which
                ' takes the book out of this list, and removes the row at once. The reload goes
                ' through G_Main.MyCollect1, not necessarily Me.
                If _Query.Trim = "1" Then
                    Database.update_Table("TBOOK", "B_ID", Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells(3).Value.ToString, "B_CREATE_DATE", Now.ToString)
                    G_Main.MyCollect1.startRunBGSearch()
                Else
                    Database.update_Table("TBOOK", "B_ID", Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells(3).Value.ToString, "B_STATUS", "1")
                    Me.DVList.Rows.RemoveAt(Me.DVList.CurrentCell.RowIndex)
                    G_Main.MyCollect1.startRunBGSearch()
                End If
            ElseIf e.ColumnIndex = 7 Then
                ' Tag "0" flips to "1" and back, writing the new value to B_FLAG and swapping
                ' image 7/8 and the tooltip together so grid and database stay in step. For
                ' example, Tag "0" becomes B_FLAG "1" with image 8. Tag "-1" falls through
                ' unchanged.
                Dim mStatus As String = DVList.Rows(DVList.CurrentCell.RowIndex).Cells(7).Tag.ToString
                If mStatus = "0" Then
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells(7).Tag = "1"
                    Database.update_Table("TBOOK", "B_ID", Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells(3).Value.ToString, "B_FLAG", "1")
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells(7).Value = ImageListFlag.Images(8)
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells(7).ToolTipText = "点击启动自动更新"
                ElseIf mStatus = "1" Then
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells(7).Tag = "0"
                    Database.update_Table("TBOOK", "B_ID", Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells(3).Value.ToString, "B_FLAG", "0")
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells(7).Value = ImageListFlag.Images(7)
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells(7).ToolTipText = "点击停止自动更新"
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub DVList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            If e.ColumnIndex = 1 Then
                If Me.DVList.Rows(e.RowIndex).Cells(4).Value.ToString.ToLower.IndexOf("http://") > -1 Or Me.DVList.Rows(e.RowIndex).Cells(0).Tag.ToString = "opentxt" Then
                    newBook(Me.DVList.Rows(e.RowIndex).Cells(1).Value.ToString, Me.DVList.Rows(e.RowIndex).Cells(4).Value.ToString, Me.DVList.Rows(e.RowIndex).Cells(3).Value.ToString, Me.DVList.Rows(e.RowIndex).Cells(6).Value.ToString, Me.DVList.Rows(e.RowIndex).Cells(8).Value.ToString)
                Else
                    Dim fl_name As String = Me.DVList.Rows(e.RowIndex).Cells(4).Value.ToString
                    ' Reads the whole file using the system's default ANSI code page.
                    Dim content As String = My.Computer.FileSystem.ReadAllText(fl_name, System.Text.Encoding.Default)
                    Dim mRS As frmAllRead = New frmAllRead
                    mRS.mNovelContent = content
                    ' B_DOWITH holds the saved page, and a non-numeric value leaves mSavePage at
                    ' the form's default.
                    If IsNumeric(Me.DVList.Rows(e.RowIndex).Cells(6).Value.ToString) Then
                        mRS.mSavePage = CLng(Me.DVList.Rows(e.RowIndex).Cells(6).Value.ToString)
                    End If
                    ' The title is the file name without folder or extension: "C:\books\abc.txt" gives "abc".
                    mRS.mNovelTitle = IO.Path.GetFileNameWithoutExtension(fl_name)
                    ' ShowDialog blocks until the reader closes, so the mSavePage read below is
                    ' the page the user ended on.
                    mRS.ShowDialog()
                    Dim mblogID As String = Me.DVList.Rows(e.RowIndex).Cells(3).Value.ToString
                    ' Books without an ID can be read, but their position is not stored.
                    If mblogID <> "" Then
                        Database.update_Table("TBOOK", "B_ID", mblogID, "B_DOWITH", mRS.mSavePage)
                        G_Main.MyCollect1.startRunBGSearch()
                        Me.DVList.Rows(e.RowIndex).Cells(6).Value = mRS.mSavePage
                    End If
                    mRS.Dispose()
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "myCollect")
        End Try

    End Sub
    Private Sub newBook(ByVal name As String, ByVal url As String, ByVal ID As String, ByVal dowith As String, ByVal Remark As String)
        Dim mFrm As frmNovelConetnt = Nothing
        Dim mTitle As String = ""
        Try
            ' A new reader form is created only when G_Main.boo_ShowFormTure(url) returns False.
            If Not G_Main.boo_ShowFormTure(url) Then
                mTitle = ""
                ' The title is the name up to the first space, so "Foo Bar" gives "Foo". A name
                ' starting with a space (index 0), or with no space, is used whole.
                If name.IndexOf(" ") > 0 Then
                    mTitle = Microsoft.VisualBasic.Left(name, name.IndexOf(" "))
                Else
                    mTitle = name
                End If
                mFrm = New frmNovelConetnt
                mFrm.URL = url
                mFrm.BOOKID = ID
                mFrm.Title = mTitle
                mFrm.Text = mTitle
                mFrm.TabText = mTitle
                mFrm.Tag = url
                mFrm.DoWith = dowith
                mFrm.NewChap = ""
                mFrm.NewTime = ""
                mFrm.SameLink = Remark
                mFrm.Type = ""
                mFrm.BigType = ""
                mFrm.Show(G_Main.DockPanel)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "myCollect_newBook121ds11212")
        End Try
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Me.PictureBox2.Visible = False
    End Sub

    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        ' Clears the delete flag so the next completed load redraws the grid. It then starts a
        ' ChapUpdate pass from row 0, handing over the grid object itself rather than a copy of
        ' its rows.
        If mBooDel = True Then
            mBooDel = False
        End If
        If Me.DVList.RowCount > 0 Then
            Dim fUpdate As ChapUpdate = New ChapUpdate
            fUpdate.mRows = 0
            fUpdate.DVList = Me.DVList
            fUpdate.startRunBGSearch()

        End If

    End Sub
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Try

            If MsgBox("您确定要删除所选的书籍吗？如果删除将连同下载的章节内容一同删除，取消请按 No ", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "系统提示") = MsgBoxResult.Yes Then
                Dim mR As Integer = Me.DVList.CurrentCell.RowIndex
                Dim mSQL As String = ""
                ' Works in two passes: the first marks each selected row by setting its column-0
                ' Tag to "del", and the second deletes the marked rows. Both run from the last row
                ' down, so RemoveAt never shifts the index of a row still to be visited.
                For c As Integer = Me.DVList.Rows.Count - 1 To 0 Step -1
                    If Me.DVList.Rows(c).Cells(0).Selected = True Then
                        Me.DVList.Rows(c).Cells(0).Tag = "del"
                    End If
                Next
                For c As Integer = Me.DVList.Rows.Count - 1 To 0 Step -1
                    If Me.DVList.Rows(c).Cells(0).Tag.ToString = "del" Then
                        ' The book's chapters in TBOOK_CONTENT are removed first, then its TBOOK
                        ' row. Quotes in the ID are doubled for the SQL literal.
                        mSQL = "delete from TBOOK_CONTENT where BC_BOOK='" & Me.DVList.Rows(c).Cells(3).Value.ToString.Replace("'", "''") & "'"
                        DBBase.AppDB.ExecuteSql(sysParams, mSQL)
                        mSQL = "delete from TBOOK where B_ID='" & Me.DVList.Rows(c).Cells(3).Value.ToString.Replace("'", "''") & "'"
                        DBBase.AppDB.ExecuteSql(sysParams, mSQL)
                        Me.DVList.Rows.RemoveAt(c)
                        ' Because the loop runs downward, mR ends at the lowest deleted index. For
                        ' example, deleting rows 5 and 2 leaves mR at 2, and the row above, index
                        ' 1, becomes current.
                        mR = c
                    End If
                Next
                If mR > 0 Then
                    Me.DVList.CurrentCell = Me.DVList.Rows(mR - 1).Cells(1)
                End If
                ' Set before the reload so the completion handler refreshes mDS without rebuilding
                ' the grid that was just edited.
                mBooDel = True
                Me.startRunBGSearch()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "myCollect")
        End Try
    End Sub

    Private Sub DVList_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DVList.CellMouseDown
        ' A left press on the type column with rows selected starts a copy drag of the
        ' selected-row collection, so a drop target must accept DataGridViewSelectedRowCollection
        ' data.
        If e.Button = System.Windows.Forms.MouseButtons.Left And DVList.SelectedRows.Count > 0 And e.ColumnIndex = 2 Then
            Dim aa As DataGridViewSelectedRowCollection = Me.DVList.SelectedRows
            Me.DVList.DoDragDrop(aa, DragDropEffects.Copy)
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so the tick cannot repeat. The completion handler re-enables it after
        ' each load, and mBooCheck limits the update check to the first tick.
        Timer1.Enabled = False
        If Not mBooCheck Then
            mBooCheck = True
            If Me.DVList.RowCount > 0 Then
                Dim fUpdate As ChapUpdate = New ChapUpdate
                fUpdate.mRows = 0
                fUpdate.DVList = Me.DVList
                fUpdate.startRunBGSearch()
            End If
        End If
    End Sub
    Public Property Query As String = ""

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        If mBooDel = True Then
            mBooDel = False
        End If
        ' Clears the delete flag so the completed load rebuilds the grid.
        startRunBGSearch()
    End Sub

    Private Sub DelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelToolStripMenuItem.Click
        Try

            If MsgBox("您确定要删除所有的书籍吗？如果删除将连同下载的章节内容一同删除，取消请按 No ", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "系统提示") = MsgBoxResult.Yes Then

                Dim mR As Integer = 0
                Dim mSQL As String = ""
                ' Walks from the last row down so RemoveAt does not shift rows still to be
                ' visited. Each deleted book loses its TBOOK_CONTENT chapters before its TBOOK
                ' row.
                For c As Integer = Me.DVList.Rows.Count - 1 To 0 Step -1
                    Me.DVList.Rows(c).Cells(0).Tag = "del"
                    If Me.DVList.Rows(c).Cells(0).Tag.ToString = "del" Then
                        mSQL = "delete from TBOOK_CONTENT where BC_BOOK='" & Me.DVList.Rows(c).Cells(3).Value.ToString.Replace("'", "''") & "'"
                        DBBase.AppDB.ExecuteSql(sysParams, mSQL)
                        mSQL = "delete from TBOOK where B_ID='" & Me.DVList.Rows(c).Cells(3).Value.ToString.Replace("'", "''") & "'"
                        DBBase.AppDB.ExecuteSql(sysParams, mSQL)
                        Me.DVList.Rows.RemoveAt(c)
                        mR = c
                    End If
                Next
            End If
        Catch ex As Exception
            ShowStandardError(ex, "myCollect")
        End Try
    End Sub
End Class
