''' <summary>
''' Music: the search tab (frmMusicList with MusicList and its 音乐推荐 panel BaiduMusic), frmMusicGet, and 我的音乐
''' (frmMusic: MusicPlay over MusciDownload) on TMUSIC, with the sites' pages served by the web-site stand-in.
''' </summary>
Public Class MusicTests

    ''' <summary>
    ''' Prefix of the search address; SearchPage appends the URL-encoded keyword, so every keyword a
    ''' test types needs its own SearchPage call.
    ''' </summary>
    Private Const SearchUrl As String = "http://mp3.sogou.com/coo/sogoumbox/2008/0124.so?sl=0&filterId=sogouMboxFilter&sorterId=sogouMboxMetaSorter&page=1&query="
    ''' <summary>
    ''' Folder where added tracks are expected to be saved; tests that check file lengths delete it
    ''' first, so a file left by an earlier run cannot pass those checks.
    ''' </summary>
    Private Shared ReadOnly MusicFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Download", "Music")

    ''' <summary>The search XML for a keyword.</summary>
    Private Shared Sub SearchPage(ByVal keyword As String, ByVal ParamArray items() As String)
        ' The items are concatenated inside one result element under a GBK XML declaration; with
        ' no items, as for 无此歌, the page is an empty result element.
        Lay(SearchUrl & getURLEncode(keyword), "<?xml version=""1.0"" encoding=""GBK""?><result>" & String.Concat(items) & "</result>")
    End Sub

    ''' <summary>
    ''' Builds one result item; n names its lyric and download-link pages, which TrackPages lays out
    ''' under the same n, so Item(..., 1) pairs with TrackPages(1, ...). The fixed size 4523000 is
    ''' what the grid is expected to show as 4.52M.
    ''' </summary>
    Private Shared Function Item(ByVal title As String, ByVal artist As String, ByVal album As String, ByVal n As Integer) As String
        Return String.Format("<item><title>{0}</title><artist>{1}</artist><album>{2}</album><listen></listen><lyricURL>http://mp3.sogou.com/lrc/{3}.xml</lyricURL>" &
                             "<size>4523000</size><type>mp3</type><speed>3</speed><download></download><urls>http://mp3.sogou.com/down/{3}.xml</urls></item>", title, artist, album, n)
    End Function

    ''' <summary>The download-link and lyric pages of result n, and its file.</summary>
    Private Shared Sub TrackPages(ByVal n As Integer, ByVal lyric As String, ByVal size As Integer)
        ' Download-link page: the test that adds a result expects its urls and its urlsource
        ' stored together in M_Url, each followed by ▓, and urls alone stored in M_Remote.
        Lay("http://mp3.sogou.com/down/" & n & ".xml", "<result><downloadList><urls>http://music.example/" & n & ".mp3</urls><urlsource>http://music.example/</urlsource></downloadList></result>")
        ' Lyric page: the geci text is expected in M_Lrc and in the player's lyric box.
        Lay("http://mp3.sogou.com/lrc/" & n & ".xml", "<result><item><geci>" & lyric & "</geci></item></result>")
        ' The track file is size characters of x, so the tests compare the downloaded file's
        ' length with size (300000 or 1000).
        Lay("http://music.example/" & n & ".mp3", New String("x"c, size))
    End Sub

    ''' <summary>A click on a cell, as the grid raises it to the handler the designer wires.</summary>
    Private Shared Sub ClickCell(ByVal target As Control, ByVal handler As String, ByVal grid As DataGridView, ByVal row As Integer, ByVal col As Integer, Optional ByVal e As EventArgs = Nothing)
        ' The current cell is set first, so a handler that reads the grid's current cell sees the
        ' same row and column as the event arguments.
        grid.CurrentCell = grid.Rows(row).Cells(col)
        ' When e is given, for example a double-click's mouse arguments, it is passed instead of
        ' the default cell arguments built from col and row.
        Raise(target, handler, grid, If(e, New DataGridViewCellEventArgs(col, row)))
    End Sub

    ''' <summary>音乐搜索 on the tool bar: the search tab.</summary>
    Private Shared Function OpenSearch(ByVal frm As frmMain) As frmMusicList
        ' Single fails the test if the click opened no search tab or more than one.
        frm.MusicSearchButton.PerformClick()
        Return frm.MdiChildren.OfType(Of frmMusicList).Single
    End Function

    Private Shared Function Titles(ByVal tab As frmMusicList) As String()
        ' Titles in grid order; Search compares them with SequenceEqual, so the order of the rows
        ' matters.
        Return tab.MusicList1.DVMusic.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ColumnName").Value.ToString).ToArray
    End Function

    ''' <summary>
    ''' Types the keyword and clicks the search button, then waits until the loading picture is
    ''' hidden and the titles equal expected in order. With no expected titles, it waits for an
    ''' empty grid. It returns WaitFor's result, so callers pass it to Assert.True.
    ''' </summary>
    Private Shared Function Search(ByVal tab As frmMusicList, ByVal keyword As String, ByVal ParamArray expected() As String) As Boolean
        tab.ToolStripComboBox1.Text = keyword
        tab.ToolStripButton1.PerformClick()
        Return WaitFor(Function() Not tab.MusicList1.PictureBox2.Visible AndAlso Titles(tab).SequenceEqual(expected))
    End Function

    <Fact>
    Public Sub Search_ListsTheResultPage_RecommendationsFill_AndAlbumOrRecommendationClicksSearchAgain()
        ' A fresh database, so TMUSIC rows from other tests cannot show up here.
        NewDatabase()
        ' Three keyword pages: one for the first search, one for the album 唱游 clicked in row 1,
        ' and one for the recommended song 后来.
        SearchPage("王菲", Item("传奇", "王菲", "传奇", 1), Item("红豆", "王菲", "唱游", 2))
        SearchPage("唱游", Item("红豆", "王菲", "唱游", 2))
        SearchPage("后来", Item("后来", "刘若英", "我等你", 3))
        ' One ranking row with a song link and a singer link; the second link's target attribute
        ' is unquoted. The recommendation grid is expected to list these as two rows, with the
        ' singer in row 1.
        Lay("http://list.mp3.baidu.com/top/top500.html", "<tr><td><a href=""/m?1"" target=""_blank"">后来</a></td><td><a href=""/m?2"" target=_blank>刘若英</a></td></tr>")
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim tab As frmMusicList = OpenSearch(frm)
                Assert.True(frm.SolutionExplorer.Visible)
                Assert.Same(G_Music, frm.SolutionExplorer)
                Dim recommended As DataGridView = tab.MusicList1.BaiduMusic1.DVList
                ' The recommendations fill on their own after the tab opens, with no search typed.
                Assert.True(WaitFor(Function() recommended.RowCount = 2))
                Assert.Equal("刘若英", recommended.Rows(1).Cells(0).Value)

                ' The joined titles are the failure message, so a mismatch shows what was actually
                ' listed.
                Assert.True(Search(tab, "王菲", "传奇", "红豆"), String.Join(",", Titles(tab)))
                Dim row As DataGridViewRow = tab.MusicList1.DVMusic.Rows(1)
                ' Row 1 (红豆) is expected to show its singer, album, the add text 添加, the item size
                ' 4523000 as 4.52M, and its format.
                Assert.Equal({"王菲", "唱游", "添加", "4.52M", "mp3"}, {row.Cells("ColumnSinger").Value, row.Cells("ColumnMusic").Value, row.Cells("ColumnLision").Value, row.Cells("ColumnSize").Value, row.Cells("ColumnFormat").Value})

                ' Column 3 is the album cell: the click searches the album name, which is also
                ' expected in the search box.
                ClickCell(tab.MusicList1, "DVList_CellContentClick", tab.MusicList1.DVMusic, 1, 3)
                Assert.True(WaitFor(Function() Titles(tab).SequenceEqual({"红豆"})))
                Assert.Equal("唱游", tab.ToolStripComboBox1.Text)

                ' Clicking row 0 of the recommendations searches the song 后来, which has one result
                ' laid out.
                ClickCell(tab.MusicList1.BaiduMusic1, "DVList_CellContentClick", recommended, 0, 0)
                Assert.True(WaitFor(Function() Titles(tab).SequenceEqual({"后来"})))
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyResultPage_LeavesNoRows()
        NewDatabase()
        ' A filled search runs before the empty one, so the empty search has to clear the old
        ' rows. Search with no expected titles passes only on an empty grid.
        SearchPage("传奇", Item("传奇", "王菲", "传奇", 1))
        SearchPage("无此歌")
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim tab As frmMusicList = OpenSearch(frm)
                Assert.True(Search(tab, "传奇", "传奇"))
                Assert.True(Search(tab, "无此歌"))
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub AddingAResult_StoresItInTMUSIC_DownloadsItsFile_AndADoubleClickPlaysIt()
        NewDatabase()
        ' The folder is removed so the length check below can only see this run's download.
        If Directory.Exists(MusicFolder) Then Directory.Delete(MusicFolder, True)
        SearchPage("传奇", Item("传奇", "王菲", "传奇", 1))
        ' Track 1's link page, its lyric page and a 300000-character file.
        TrackPages(1, "只是因为在人群中多看了你一眼", 300000)
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim tab As frmMusicList = OpenSearch(frm)
                Assert.True(Search(tab, "传奇", "传奇"))
                ' Column 4 is the add cell. The TMUSIC query right after it expects the row to be
                ' stored by the time the click returns.
                ClickCell(tab.MusicList1, "DVList_CellContentClick", tab.MusicList1.DVMusic, 0, 4)

                Dim stored As DataRow = Query("SELECT * FROM TMUSIC").Rows.Cast(Of DataRow).Single
                ' M_Url holds the link page's urls and urlsource, each followed by ▓; M_Remote
                ' holds urls alone.
                Assert.Equal({"传奇", "王菲", "传奇", "mp3", "只是因为在人群中多看了你一眼", "http://music.example/1.mp3▓http://music.example/▓", "http://music.example/1.mp3"},
                             {stored("M_Name"), stored("M_Singer"), stored("M_Album"), stored("M_Format"), stored("M_Lrc"), stored("M_Url"), stored("M_Remote")})
                ' After the add, the add cell reads 完成 instead of 添加.
                Assert.Equal("完成", tab.MusicList1.DVMusic.Rows(0).Cells("ColumnLision").Value)
                Dim mine As DataGridView = G_Music.MusicPlay1.MusciDownload1.DVList
                ' The my-music entry is the number, the title and the singer: 1.传奇 - 王菲.
                Assert.Equal("1.传奇 - 王菲", mine.Rows.Cast(Of DataGridViewRow).Single.Cells(0).Value)

                ' The file download goes on after the click returns, so the test waits for M_Local
                ' to be filled before checking the file.
                Assert.True(WaitFor(Function() Query("SELECT M_Local FROM TMUSIC").Rows(0)(0).ToString <> ""))
                Assert.Equal(300000, New FileInfo(Path.Combine(MusicFolder, "传奇.mp3")).Length)
                ' The progress cell shows 100% once the whole file is written.
                Assert.Equal("100%", mine.Rows(0).Cells(1).Value)

                ' A left-button double-click (click count 2) on row 0 of my-music; the mouse
                ' arguments replace the default cell arguments.
                ClickCell(G_Music.MusicPlay1.MusciDownload1, "DVList_CellMouseDoubleClick", mine, 0, 0, New DataGridViewCellMouseEventArgs(0, 0, 5, 5, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
                ' The player is given the stored M_Local path, and the lyric box the stored lyric.
                Assert.Equal(Query("SELECT M_Local FROM TMUSIC").Rows(0)(0), G_Music.MusicPlay1.Player.FileName)
                Assert.Equal("只是因为在人群中多看了你一眼", G_Music.MusicPlay1.TextBoxLrc.Text)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub MyMusic_LoadsTMUSIC_DownloadsWhatIsMissing_SearchesAgain_DeletesOneAndAll()
        ' The folder is cleared so 红豆.mp3 can only exist if loading the list downloads it.
        If Directory.Exists(MusicFolder) Then Directory.Delete(MusicFolder, True)
        ' Template: {0} is M_ID, {1} the title, {2} M_Local and {3} the remote file name. M1 gets
        ' a local path, so it needs no download; M2 gets an empty one, so it needs a download.
        Dim track As String = "INSERT INTO TMUSIC (M_ID, M_Name, M_Singer, M_Format, M_Lrc, M_Url, M_Size, M_Local, M_Remote) VALUES ('{0}', '{1}', '王菲', 'mp3', '', '', '4.52M', '{2}', 'http://music.example/{3}.mp3')"
        ' 红豆's first link answers 404, so its second one is downloaded
        NewDatabase(String.Format(track, "M1", "传奇", "/tmp/传奇.mp3", 1), String.Format(track, "M2", "红豆", "", "gone"),
                    "UPDATE TMUSIC SET M_Url = 'http://music.example/gone.mp3▓http://music.example/2.mp3▓' WHERE M_ID = 'M2'")
        ' Only track 2's pages and a 1000-character file are laid out; the length of 红豆.mp3 is
        ' checked against 1000 below.
        TrackPages(2, "", 1000)
        ' Page for the re-search of 红豆 from my-music.
        SearchPage("红豆", Item("红豆", "王菲", "唱游", 2))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim tab As frmMusicList = OpenSearch(frm)
                Dim mine As MusciDownload = G_Music.MusicPlay1.MusciDownload1
                ' My-music fills from TMUSIC when the program starts, without any search.
                Assert.True(WaitFor(Function() mine.DVList.RowCount = 2))
                ' Row 1 is M2, numbered 2.
                Assert.Equal("2.红豆 - 王菲", mine.DVList.Rows(1).Cells(0).Value)
                Assert.True(WaitFor(Function() Query("SELECT M_Local FROM TMUSIC WHERE M_ID='M2'").Rows(0)(0).ToString <> ""))
                Assert.Equal(1000, New FileInfo(Path.Combine(MusicFolder, "红豆.mp3")).Length)

                mine.DVList.CurrentCell = mine.DVList.Rows(1).Cells(0)
                ' Re-search searches the selected row's title in the search tab that is already
                ' open. The Single check after it shows that no second search tab appears.
                mine.ResearchToolStripMenuItem.PerformClick()
                Assert.True(WaitFor(Function() Titles(tab).SequenceEqual({"红豆"})))
                Assert.Single(frm.MdiChildren.OfType(Of frmMusicList))

                mine.DVList.CurrentCell = mine.DVList.Rows(0).Cells(0)
                ' Deleting row 0 (M1) removes that row only, both from TMUSIC and from the list;
                ' cell 2 of the remaining row holds its M_ID.
                mine.DeleteToolStripMenuItem.PerformClick()
                Assert.Equal("M2", Query("SELECT M_ID FROM TMUSIC").Rows.Cast(Of DataRow).Single()(0))
                Assert.Equal("M2", mine.DVList.Rows.Cast(Of DataGridViewRow).Single.Cells(2).Value)

                mine.DeleteAllToolStripMenuItem.PerformClick()
                ' Delete-all empties both the table and the list.
                Assert.Equal(0, Query("SELECT * FROM TMUSIC").Rows.Count)
                Assert.Equal(0, mine.DVList.RowCount)
                frm.Close()
            End Sub)
    End Sub
End Class
