''' <summary>
''' The home tab's ranking lists (tieba, QiDian, Sina, Sohu) as the started program fills them from the
''' web-site stand-in: each chain on two pages with the lists between them missing, the group headers,
''' a title click that searches, 刷新; and the TianYa forum list following its next-page link.
''' </summary>
Public Class HomeListsTests

    ''' <summary>Clicks the content of a grid cell as the user does: the cell becomes current, then CellContentClick.</summary>
    Private Shared Sub Click(ByVal grid As DataGridView, ByVal row As Integer, ByVal col As Integer)
        ' A cell in a hidden row cannot become current (DataGridView throws), so only visible rows
        ' are selected. The content click is raised either way.
        If grid.Rows(row).Visible Then grid.CurrentCell = grid.Rows(row).Cells(col)
        Raise(grid, "OnCellContentClick", New DataGridViewCellEventArgs(col, row))
    End Sub

    Private Shared Function Texts(ByVal grid As DataGridView, ByVal col As Integer) As String()
        ' Each cell in the column must hold a value, because ToString is called on it.
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(col).Value.ToString).ToArray
    End Function

    ''' <summary>The title went into the home search box and its search tab is open.</summary>
    Private Shared Sub AssertSearched(ByVal frm As frmMain, ByVal home As frmStartNew, ByVal title As String)
        Assert.Equal(title, home.BookSearch1.TextBoxKey.Text)
        ' The search tab is found by its Tag, "搜索：" followed by the title.
        Assert.Contains(frm.MdiChildren, Function(f) TypeOf f Is frmNovelSearch AndAlso f.Tag.ToString = "搜索：" & title)
    End Sub

    ''' <summary>Starts the program on a fresh database and hands its home tab to the test.</summary>
    Private Shared Sub OnHome(ByVal body As Action(Of frmMain, frmStartNew))
        ' Every home-list test starts on an empty database. Single fails unless exactly one home
        ' tab is open, and Finally closes the window even when an assertion fails.
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Try
                    body(frm, frm.MdiChildren.OfType(Of frmStartNew).Single)
                Finally
                    frm.Close()
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' The page offset is appended after pn=. The tests lay pages 0 and 10.
    ''' </summary>
    Private Const Tieba As String = "http://tieba.baidu.com/f?ct=536870912&sn=%CE%C4%D1%A7%D2%D5%CA%F5&bs=%CD%F8%C2%E7%D0%A1%CB%B5&rn=200&cm=1101&tn=simpleCategory&pn="

    Private Shared Function TiebaPage(ByVal name As String, Optional ByVal count As Integer = 9) As String
        ' Rows are numbered from 0, and each links to /f?kw=i with the text name+i. The default
        ' count of 9 gives name0 to name8.
        Return String.Concat(Enumerable.Range(0, count).Select(Function(i) "<tr><td><a href=/f?kw=" & i & " target=_blank>" & name & i & "</a></td></tr>" & vbLf))
    End Function

    <Fact>
    Public Sub Tieba_FillsFourTitlesARowFromItsPagesAndSearchesAClickedTitle()
        Lay(Tieba & "0", TiebaPage("贴吧甲"))
        Lay(Tieba & "10", TiebaPage("贴吧乙"))
        OnHome(Sub(frm, home)
                   Dim grid As DataGridView = home.BaiduBook1.DVList
                   Assert.True(WaitFor(Function() grid.RowCount = 4), "tieba rows")
                   Assert.Equal("百度贴吧排名 ( 4 )", grid.Columns(0).HeaderText)
                   ' The kw=0 row of each page is not listed, so each page gives 8 titles: 甲1 to
                   ' 甲8 rank 1 to 8 and 乙1 to 乙8 rank 9 to 16. At four a row that makes 4 rows,
                   ' and column 0 holds ranks 1, 5, 9 and 13.
                   Assert.Equal({"1  贴吧甲1", "5  贴吧甲5", "9  贴吧乙1", "13  贴吧乙5"}, Texts(grid, 0))
                   Click(grid, 2, 1)
                   ' Cell (2,1) shows "10  贴吧乙2", and the search gets the title without its rank.
                   AssertSearched(frm, home, "贴吧乙2")
                   ' 刷新 starts again from pn=1, which the site lacks: pn=10 alone is left
                   home.BaiduBook1.UpdateToolStripMenuItem.PerformClick()
                   Assert.True(WaitFor(Function() grid.RowCount = 2 AndAlso grid.Rows(0).Cells(0).Value.ToString = "1  贴吧乙1"), "tieba after refresh")
               End Sub)
    End Sub

    <Fact>
    Public Sub Tieba_PutsTheTitlesLeftAfterTheLastFullRowIntoAShorterRow()
        Lay(Tieba & "0", TiebaPage("贴吧丙", 11))
        OnHome(Sub(frm, home)
                   Dim grid As DataGridView = home.BaiduBook1.DVList
                   Assert.True(WaitFor(Function() grid.RowCount = 3), "tieba rows")
                   ' With 11 rows, 丙1 to 丙10 are listed: 4 + 4 + 2. So the third row holds ranks 9
                   ' and 10 and two empty cells.
                   Assert.Equal({"9  贴吧丙9", "10  贴吧丙10", "", ""}, grid.Rows(2).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value.ToString))
               End Sub)
    End Sub

    Private Shared Function QiDianPage(ByVal name As String, ByVal count As Integer) As String
        ' Each book is a div of 34 fields ended by <br>. Field 11 is name+i and field 30 is 作者+i,
        ' with i counted from 1.
        Return String.Concat(Enumerable.Range(1, count).Select(Function(i) "<div class=""sw2"">" & String.Concat(Enumerable.Range(0, 34).Select(Function(k) If(k = 11, name & i, If(k = 30, "作者" & i, "q" & k)) & "<br>")) & "</div>        </div>" & vbCrLf))
    End Function

    <Fact>
    Public Sub QiDian_GroupsEachListUnderAFoldingHeaderAndSearchesAClickedTitle()
        Dim first As String = "http://www.qidian.com/Book/BookStore.aspx?ChannelId=-1&SubCategoryId=-1&PageIndex=1&OrderId=1&P=All"
        Lay(first, QiDianPage("起点甲", 3))
        Lay("http://all.qidian.com/book/bookStore.aspx?ChannelId=21&SubCategoryId=-1&Tag=all&Size=-1&Action=-1&OrderId=6&P=all&PageIndex=1&update=-1", QiDianPage("玄幻书", 2))
        OnHome(Sub(frm, home)
                   Dim grid As DataGridView = home.QiDianNew1.DVListTree
                   ' The 7 rows are a header plus 3 books for the first list and a header plus 2
                   ' books for the second.
                   Assert.True(WaitFor(Function() grid.RowCount = 7), "qidian rows")
                   Assert.Equal({"起点总点击榜 ( Top3 )", "1  起点甲1", "2  起点甲2", "3  起点甲3", "玄幻总榜 ( Top2 )", "1  玄幻书1", "2  玄幻书2"}, Texts(grid, 1))
                   ' the last list's page is missing too: the chain ends there
                   Dim worker = CType(GetType(QiDianNew).GetField("m_AsyncWorkerSearch", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(home.QiDianNew1), ComponentModel.BackgroundWorker)
                   Assert.True(WaitFor(Function() Not worker.IsBusy, 10), "qidian chain goes on")
                   ' Column 6 of each header row holds its list's book count.
                   Assert.Equal({"3", "2"}, {grid.Rows(0).Cells(6).Value.ToString, grid.Rows(4).Cells(6).Value.ToString})
                   Assert.Equal("作者2", grid.Rows(2).Cells(5).Value)
                   ' At first only the two header rows show, and every book row is folded.
                   Assert.Equal({True, False, False, False, True, False, False}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Visible).ToArray)
                   ' A click on a header's column 0 unfolds its group and folds the other one, so
                   ' row 1 is hidden now.
                   Click(grid, 4, 0)
                   Assert.True(grid.Rows(5).Visible AndAlso grid.Rows(6).Visible AndAlso Not grid.Rows(1).Visible)
                   Click(grid, 4, 1)
                   Assert.False(grid.Rows(5).Visible OrElse grid.Rows(6).Visible)
                   ' The first group is unfolded again so row 2 is visible and can become current
                   ' before its title is clicked.
                   Click(grid, 0, 1)
                   Click(grid, 2, 1)
                   AssertSearched(frm, home, "起点甲2")
                   Lay(first, QiDianPage("起点新", 1))
                   home.QiDianNew1.UpdateToolStripMenuItem.PerformClick()
                   ' After the refresh there are 5 rows: a header and 1 book for the new first
                   ' page, then a header and 2 books for the second list.
                   Assert.True(WaitFor(Function() grid.RowCount = 5 AndAlso grid.Rows(1).Cells(1).Value.ToString = "1  起点新1"), "qidian after refresh")
               End Sub)
    End Sub

    Private Shared Function SinaPage(ByVal ParamArray titles() As String) As String
        ' Each title is carried only in the link's alt attribute, with a running index in the
        ' href.
        Return String.Concat(titles.Select(Function(t, i) "<li><a href=""/book/" & i & ".html"" target=""_blank"" alt=""" & t & """><img></a></li>" & vbLf))
    End Function

    <Fact>
    Public Sub Sina_PutsEachListUnderItsHeaderFourARowAndSearchesAClickedTitle()
        Dim first As String = "http://vip.book.sina.com.cn/book_lib.php?pub=1&s=list&order=rc&dpc=1"
        Lay(first, SinaPage("新浪一", "新浪二", "系列：新浪三（上）", "新浪四", "新浪五"))
        Lay("http://vip.book.sina.com.cn/book_lib.php?pub=1&lib=005002&s=list&order=rc&dpc=1", SinaPage("励志一", "励志二"))
        OnHome(Sub(frm, home)
                   Dim grid As DataGridView = home.Sina1.DVList
                   Assert.True(WaitFor(Function() grid.RowCount = 5), "sina rows")
                   ' Ranks run on across lists: the first list takes 1 to 5 and 励志一 gets 6. Header
                   ' rows sit in column 0 with four books a row below them.
                   Assert.Equal({"新浪书库大全热门排行", "1  新浪一", "5  新浪五", "励志成功热门排行", "6  励志一"}, Texts(grid, 0))
                   Assert.Equal({"", "4  新浪四", "", "", "7  励志二"}, {grid.Rows(0).Cells(3).Value, grid.Rows(1).Cells(3).Value, grid.Rows(2).Cells(1).Value, grid.Rows(3).Cells(1).Value, grid.Rows(4).Cells(1).Value})
                   ' A click on a header row opens no search, so the home tab stays the only
                   ' child.
                   Click(grid, 0, 0)
                   Assert.Equal(1, frm.MdiChildren.Length)
                   Click(grid, 1, 2)
                   ' The clicked cell holds "系列：新浪三（上）", and the search uses only 新浪三, without the
                   ' part before the colon or the bracketed part.
                   AssertSearched(frm, home, "新浪三")
                   Lay(first, SinaPage("新浪新"))
                   home.Sina1.UpdateToolStripMenuItem.PerformClick()
                   ' After the refresh there are 4 rows: each list has a header and one book row.
                   Assert.True(WaitFor(Function() grid.RowCount = 4 AndAlso grid.Rows(1).Cells(0).Value.ToString = "1  新浪新"), "sina after refresh")
               End Sub)
    End Sub

    ''' <summary>A Sohu page: its first row is not a book, the rest are named from names.</summary>
    Private Shared Function SohuPage(ByVal ParamArray names() As String) As String
        ' Each row has 23 fields ended by <br>. Field 10 is the name and field 19 is 作者 plus the
        ' name.
        Return String.Concat({"head"}.Concat(names).Select(Function(n) "<tr><td align=""center"" width=""75"">" & String.Concat(Enumerable.Range(0, 23).Select(Function(k) If(k = 10, n, If(k = 19, "作者" & n, "s" & k)) & "<br>")) & "</td>" & vbTab & vbTab & "</tr>" & vbLf))
    End Function

    <Fact>
    Public Sub Sohu_GroupsEachListFromItsFirstUnderAFoldingHeaderAndSearchesAClickedTitle()
        Dim first As String = "http://lz.book.sohu.com/lz_top.php?ptp=0&stp=0&page=1&pagesize=80&px=0&ctp="
        ' The two lists differ only in the ctp value at the end of the URL.
        Lay(first & "1", SohuPage("搜狐一", "搜狐二：外传"))
        Lay(first & "7", SohuPage("更新一"))
        OnHome(Sub(frm, home)
                   Dim grid As DataGridView = home.Sohu1.DVList
                   Assert.True(WaitFor(Function() grid.RowCount = 5), "sohu rows")
                   ' Unlike Sina, the rank starts again at 1 in each list, and the name is shown
                   ' whole, colon part included.
                   Assert.Equal({"搜狐按点击量 ( Top80 )", "1  搜狐一", "2  搜狐二：外传", "更新时间 ( Top80 )", "1  更新一"}, Texts(grid, 1))
                   Assert.Equal({"2", "1"}, {grid.Rows(0).Cells(6).Value.ToString, grid.Rows(3).Cells(6).Value.ToString})
                   Assert.Equal("作者搜狐二：外传", grid.Rows(2).Cells(5).Value)
                   Click(grid, 0, 0)
                   ' Unfolding the first header leaves the second list's book rows hidden.
                   Assert.True(grid.Rows(1).Visible AndAlso grid.Rows(2).Visible AndAlso Not grid.Rows(4).Visible)
                   Click(grid, 2, 1)
                   ' The search cuts the title at the colon.
                   AssertSearched(frm, home, "搜狐二")
                   Click(grid, 0, 1)
                   Assert.False(grid.Rows(1).Visible OrElse grid.Rows(2).Visible)
                   Lay(first & "1", SohuPage("搜狐新"))
                   home.Sohu1.UpdateToolStripMenuItem.PerformClick()
                   Assert.True(WaitFor(Function() grid.RowCount = 4 AndAlso grid.Rows(1).Cells(1).Value.ToString = "1  搜狐新"), "sohu after refresh")
               End Sub)
    End Sub

    Private Shared Function TianYaRow(ByVal id As Integer, ByVal title As String) As String
        Return "<table width=640 border=0 cellspacing=0><tr><td>L</td><td><a href='http://www.tianya.cn/publicforum/content/culture/1/" & id & ".shtml'>" & title & "</a></td><td>作者" & id & "</td><td>10</td><td>2</td><td>2009-7-7</td></table>" & vbLf
    End Function

    <Fact>
    Public Sub TianYa_FollowsTheNextPageLinkAndOpensAClickedThreadInItsTab()
        Dim first As String = "http://www.tianya.cn/new/publicforum/articleslist.asp?pageNO=1&strItem=culture&Part=0&NextArticle=2009%2D7%2D7+19%3A35%3A47&strSubItem=&strSubItem2="
        Dim second As String = "http://www.tianya.cn/new/publicforum/articleslist.asp?pageNO=2&strItem=culture"
        ' The first page links to itself as 上一页 and to the second page as 下一页. The second page has
        ' no next link, so the chain ends after it.
        Lay(first, TianYaRow(101, "帖子一") & TianYaRow(102, "帖子二") & "<a href=" & first & ">上一页</a> <a href=" & second & ">下一页</a>" & vbLf)
        Lay(second, TianYaRow(103, "帖子三"))
        OnHome(Sub(frm, home)
                   Dim list As TianYaChap = home.TianYaChap1
                   Assert.True(WaitFor(Function() list.DVList.RowCount = 3), "tianya rows")
                   Assert.Equal({"帖子一", "帖子二", "帖子三"}, Texts(list.DVList, 1))
                   ' Column 0's header shows the number of threads read from both pages.
                   Assert.Equal("3", list.DVList.Columns(0).HeaderText)
                   Click(list.DVList, 2, 1)
                   Dim thread As frmTianYaContent = frm.MdiChildren.OfType(Of frmTianYaContent).Single
                   ' Clicking a thread opens one content tab with the thread's link and its title
                   ' as the tab text.
                   Assert.Equal("http://www.tianya.cn/publicforum/content/culture/1/103.shtml", thread.URL)
                   Assert.Equal("帖子三", thread.TabText)
               End Sub)
    End Sub
End Class
