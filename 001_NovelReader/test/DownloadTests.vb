''' <summary>
''' 小说下载 (frmMain.PropertiesWindow): the file search of a search tab's 搜索电子书 (BookGetDown1), the rows it queues
''' into TDOWNLOAD, their downloads through the web-site stand-in into Download\, and the list's own actions.
''' </summary>
Public Class DownloadTests

    ''' <summary>A file in the program's Download folder, gone before the test.</summary>
    Private Shared Function Saved(ByVal name As String) As String
        ' Saved returns the path under the program's own Download folder, where a finished
        ' download is expected to land, and clears it so a later read sees only this run's file.
        Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Download", name)
        ' The folder is created first because File.Delete throws when the directory is missing,
        ' though not when only the file is.
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.Delete(file)
        Return file
    End Function

    ''' <summary>The path of a file in Download\ as the program stores it in D_FILE.</summary>
    Private Shared Function Stored(ByVal name As String) As String
        ' The path is joined with a literal backslash rather than Path.Combine so the string
        ' equals the D_FILE text the program writes, which the tests compare exactly.
        Return AppDomain.CurrentDomain.BaseDirectory & "Download\" & name
    End Function

    ''' <summary>
    ''' Row splices its arguments into the INSERT with String.Format and no escaping, so no argument
    ''' may contain a single quote. D_FORMAT is always TXT and D_SIZE always 1K.
    ''' </summary>
    Private Shared Function Row(ByVal id As String, ByVal name As String, ByVal link As String, ByVal status As String, ByVal file As String) As String
        Return String.Format("INSERT INTO TDOWNLOAD (D_ID, D_NAME, D_FORMAT, D_LINK, D_SIZE, D_STATUS, D_FILE) VALUES ('{0}', '{1}', 'TXT', '{2}', '1K', '{3}', '{4}')", id, name, link, status, file)
    End Function

    Private Shared Function Statuses() As String()
        ' The statuses come back in D_ID order, so the tests can compare them positionally: the
        ' first element is the first row queued or inserted. In these tests "0" is a freshly
        ' queued row, "2" a finished one and "3" a failed one.
        Return Query("SELECT D_STATUS FROM TDOWNLOAD ORDER BY D_ID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray
    End Function

    ''' <summary>A double-click on a row of a list's grid, as the grid raises it to the list's handler.</summary>
    Private Shared Sub DoubleClick(ByVal list As Control, ByVal grid As DataGridView, ByVal row As Integer)
        ' The cell is made current first because the list's handler works on the current row.
        ' Column 1 is the name column, as the name checks below read it.
        grid.CurrentCell = grid.Rows(row).Cells(1)
        Raise(list, "DVList_DoubleClick", grid, EventArgs.Empty)
    End Sub

    Private Shared Function OpenManager(ByVal frm As frmMain, ByVal rows As Integer) As Download
        ' The TxtNovelDown button brings up the properties window that holds the download list.
        frm.TxtNovelDown.PerformClick()
        Dim list As Download = frm.PropertiesWindow.Download1
        ' The wait needs both the listed row count and Timer2 running, so the caller gets a list
        ' that has read TDOWNLOAD and is processing it.
        Assert.True(WaitFor(Function() list.DVList.RowCount = rows AndAlso list.Timer2.Enabled), "TDOWNLOAD not listed")
        Return list
    End Function

    <Fact>
    Public Sub FileSearch_DoubleClickedRowsDownloadInTurn_AMissingFileEndsFailed()
        NewDatabase()
        UseSiteStandIn()
        ' Each result row links to its own detail page by id, with the name as the link text,
        ' followed by the size, format and date cells of a search result.
        Dim row As String = "<tr><td><a href=""http://d.sogou.example/file?id={0}"" target=""_blank"">{1}</a></td><td>1K</td><td>txt</td><td>2009-01-01</td><td><a href=""#"">3条</a></td></tr>"
        Lay("http://www.sogou.com/file?query=fanren", "<table>" & String.Format(row, 1, "下载一") & String.Format(row, 2, "下载二") & "</table>")
        Lay("http://d.sogou.example/file?id=1", "var furlArr=[""http://files.example/1.txt""];")
        ' The detail page for id 2 points at none.txt, which is never laid, so that row's download
        ' has nothing to fetch.
        Lay("http://d.sogou.example/file?id=2", "var furlArr=[""http://files.example/none.txt""];")
        ' The content is 70000 bytes of i*7 mod 256 (for example, i=37 gives 259 mod 256 = 3), so
        ' it is not text. The final comparison therefore checks that the file arrives byte for
        ' byte.
        Dim content As Byte() = Enumerable.Range(0, 70000).Select(Function(i) CByte(i * 7 Mod 256)).ToArray
        ' Lay returns the path behind the URL, so the empty page is overwritten at once with the
        ' binary content.
        IO.File.WriteAllBytes(Lay("http://files.example/1.txt", ""), content)
        Dim file1 As String = Saved("下载一.txt")
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim search As New frmNovelSearch With {.KeyWord = "fanren"}
                search.Show(frm.DockPanel)
                search.ToolStripButton2.PerformClick()
                Dim found As BookGetDown = frm.PropertiesWindow.BookGetDown1
                ' Row 1's link Tag being set shows that both detail pages have been read. The
                ' running Timer2 shows that the download list is up to take what the double-clicks
                ' queue.
                Assert.True(WaitFor(Function() found.DVList.RowCount = 2 AndAlso found.DVList.Rows(1).Cells("link").Tag IsNot Nothing AndAlso frm.PropertiesWindow.Download1.Timer2.Enabled), "links not resolved")
                DoubleClick(found, found.DVList, 0)
                DoubleClick(found, found.DVList, 1)
                ' The rows appear in the download grid in click order, straight after the
                ' double-clicks.
                Assert.Equal({"下载一", "下载二"}, frm.PropertiesWindow.Download1.DVList.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value.ToString))
                ' Both rows are still "0" here, before the list's timer has taken either of them.
                Assert.Equal({"0", "0"}, Statuses())
                ' On a timeout the message shows the statuses actually reached.
                Assert.True(WaitFor(Function() Statuses().SequenceEqual({"2", "3"})), String.Join(",", Statuses()))
                frm.Close()
            End Sub)
        ' These checks run after Run returns, once the window is closed.
        Assert.Equal(content, IO.File.ReadAllBytes(file1))
        Dim stored As DataRow = Query("SELECT * FROM TDOWNLOAD ORDER BY D_ID").Rows(0)
        ' D_LINK keeps the file URL taken from furlArr, not the detail page URL that the search
        ' row linked to.
        Assert.Equal("http://files.example/1.txt", stored("D_LINK").ToString)
        Assert.EndsWith("下载一.txt", stored("D_FILE").ToString)
    End Sub

    <Fact>
    Public Sub FileSearch_ARowWhosePageIsMissingIsMarked_AndTheNextRowsStillResolve()
        NewDatabase()
        UseSiteStandIn()
        Dim row As String = "<tr><td><a href=""http://d.sogou.example/file?id={0}"" target=""_blank"">{1}</a></td><td>1K</td><td>txt</td><td>2009-01-01</td><td><a href=""#"">3条</a></td></tr>"
        ' No page is laid for id 32, so only the middle row's detail page is missing.
        Lay("http://www.sogou.com/file?query=fanren3", "<table>" & String.Format(row, 31, "甲") & String.Format(row, 32, "乙") & String.Format(row, 33, "丙") & "</table>")
        Lay("http://d.sogou.example/file?id=31", "var furlArr=[""http://files.example/31.txt""];")
        Lay("http://d.sogou.example/file?id=33", "var furlArr=[""http://files.example/33.txt""];")
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim search As New frmNovelSearch With {.KeyWord = "fanren3"}
                search.Show(frm.DockPanel)
                search.ToolStripButton2.PerformClick()
                Dim found As BookGetDown = frm.PropertiesWindow.BookGetDown1
                ' The wait is on row 2's Tag, which shows that resolving went on past the missing
                ' page of row 1.
                Assert.True(WaitFor(Function() found.DVList.RowCount = 3 AndAlso found.DVList.Rows(2).Cells("link").Tag IsNot Nothing), "rows after the missing page not resolved")
                Assert.Equal("http://files.example/31.txt", found.DVList.Rows(0).Cells("link").Tag)
                Assert.Null(found.DVList.Rows(1).Cells("link").Tag)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Manager_ReadsAFinishedTxt_CopiesDeletesRefreshesAndClears()
        ' The database is made only after the finished file is written, and both rows are given to
        ' NewDatabase.
        UseSiteStandIn()
        Dim file1 As String = Saved("读完.txt")
        ' The comparison below checks that the reader gets back this exact text, line break
        ' included.
        IO.File.WriteAllText(file1, "第一章 开始" & vbCrLf & "正文。", Text.Encoding.Default)
        ' D1 is a finished row whose D_FILE names the file written above. D2 is a failed row with
        ' no file.
        NewDatabase(Row("D1", "读完", "http://files.example/r.txt", "2", Stored("读完.txt")), Row("D2", "坏的", "http://files.example/bad.txt", "3", ""))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim list As Download = OpenManager(frm, 2)
                Dim read As String = Nothing
                ' Both answers are set up before the double-click, because the dialogs it opens
                ' wait until they are answered.
                AnswerMsgBox(DialogResult.No)
                Answer("frmAllRead", Sub(f)
                                         read = DirectCast(f, frmAllRead).mNovelContent
                                         f.Close()
                                     End Sub)
                DoubleClick(list, list.DVList, 0)
                Assert.Equal("第一章 开始" & vbCrLf & "正文。", read)
                ' Reading the finished row also records the book in TBOOK, with B_LINK set to the
                ' stored file path.
                Assert.Equal(Stored("读完.txt"), Query("SELECT B_LINK FROM TBOOK WHERE B_NAME='读完'").Rows(0)(0).ToString)

                ' The copy acts on the current row, which is still row 0 from the double-click, so
                ' its D_LINK goes to the clipboard.
                list.CopyToolStripMenuItem.PerformClick()
                Assert.Equal("http://files.example/r.txt", Clipboard.GetText)
                ' ToolStripButton3 removes the current row D1 from both the table and the grid,
                ' which leaves only failed row D2.
                list.ToolStripButton3.PerformClick()
                Assert.Equal({"3"}, Statuses())
                Assert.Equal(1, list.DVList.RowCount)
                ' The row is written behind the program's back, so it shows only if ButtonRefresh
                ' reads TDOWNLOAD again.
                NewRowInDb(Row("D3", "新的", "http://files.example/n.txt", "2", ""))
                list.ButtonRefresh.PerformClick()
                Assert.True(WaitFor(Function() list.DVList.RowCount = 2))
                list.DeleteAllToolStripMenuItem.PerformClick()
                Assert.Empty(Statuses())
                Assert.Equal(0, list.DVList.RowCount)
                frm.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' NewRowInDb opens and disposes its own connection to DbFile, so the insert is finished before
    ''' the refresh reads the table.
    ''' </summary>
    Private Shared Sub NewRowInDb(ByVal sql As String)
        Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DbFile)
            con.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(sql, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FailedRowAboveFinishedOnes_QueuedAgain_Downloads()
        UseSiteStandIn()
        ' again.txt is the URL of the failed row, so a retry has something to fetch.
        Lay("http://files.example/again.txt", "又一次")
        Dim file1 As String = Saved("坏的.txt")
        Dim file2 As String = Saved("好的.txt")
        ' The finished row needs a real file behind its D_FILE.
        IO.File.WriteAllText(file2, "好")
        ' The failed row D1 sits above the finished row D2 in D_ID order.
        NewDatabase(Row("D1", "坏的", "http://files.example/again.txt", "3", ""), Row("D2", "好的", "http://files.example/g.txt", "2", file2))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim list As Download = OpenManager(frm, 2)
                ' The condition is never true, so this just waits out the full time while the
                ' list's timer runs over both rows.
                WaitFor(Function() False, 3)
                ' Answering Yes to the question from the double-click on the failed row puts it
                ' back in the queue.
                AnswerMsgBox(DialogResult.Yes)
                DoubleClick(list, list.DVList, 0)
                Assert.True(WaitFor(Function() Statuses()(0) = "2"), String.Join(",", Statuses()))
                frm.Close()
            End Sub)
        ' The retried download is saved under the row's D_NAME plus .txt.
        Assert.Equal("又一次", IO.File.ReadAllText(file1, Text.Encoding.Default))
    End Sub
End Class
