''' <summary>
''' Novel search, the book tab and its reading modes, 打开文件, and the TianYa thread tab, driven through the
''' started program with the sites' pages served by the web-site stand-in.
''' </summary>
Public Class SearchReadingTests

    ''' <summary>
    ''' Keyword shared by every search page and by HomeSearch.
    ''' </summary>
    Private Const Key As String = "斗破"
    ''' <summary>
    ''' Chapter 1 is two &lt;br&gt;-separated sentences repeated three times; its opening sentence
    ''' is what the reading-mode checks look for, and Chapters stores it with &lt;br&gt; turned into
    ''' CRLF.
    ''' </summary>
    Private Shared ReadOnly Chap1 As String = String.Concat(Enumerable.Repeat("萧炎，斗之力，三段！<br>望着测验魔石碑上面闪亮的五个大字，少年面无表情。<br>", 3))
    ''' <summary>
    ''' Chapter 3 as text, served only by the second site.
    ''' </summary>
    Private Shared ReadOnly Chap3 As String = "萧府大门口，一行人正缓缓而来。<br>为首的是一位老者。"

    ''' <summary>
    ''' pashu lists two books for the keyword, the first with three chapters (the third a picture), bookge the
    ''' same first book with the third chapter as text; soso and douban two results each.
    ''' </summary>
    Private Shared Sub SearchPages()
        ' Most search addresses use this encoding; the douban address below uses
        ' Uri.EscapeDataString instead.
        Dim k As String = getURLEncode(Key)
        ' Result cell template: {0} is the book number used in the info, author and index links,
        ' and {1} is the title.
        Dim cell As String = "<td class=""tei""><a href=""/Book/Info/{0}.html"" >{1}</a>  [ <a href=""/A/{0}.html"" >作者{0}</a> |<a href=""/S/1.html"" > 网络原创 玄幻 </a>|<a href=""/Book/{0}/Index.html"" >第三章</a>| 2009-1-1] 简介</td>"
        ' Two books on the first site; only book 1 has index and chapter pages laid out.
        Lay("http://www.pashu.org/Book/Search.aspx?SearchKey=" & k & "&SearchClass=1", "<table><tr>" & String.Format(cell, 1, "斗破苍穹") & String.Format(cell, 2, "斗破乾坤") & "</tr></table>")
        ' Book 1's index: three chapters with relative links and dated titles.
        Lay("http://www.pashu.org/book/1/index.html", "<ul><li><a href=""1.html"" title=""时间:2009-01-01"">第一章 陨落</a></li><li><a href=""2.html"" title=""时间:2009-01-02"">第二章 斗气</a></li><li><a href=""3.html"" title=""时间:2009-01-03"">第三章 客人</a></li></ul>")
        Lay("http://www.pashu.org/book/1/1.html", "<div id=""BookText"">" & Chap1 & "</div>")
        Lay("http://www.pashu.org/book/1/2.html", "<div id=""BookText"">月如银盘，漫天繁星。</div>")
        ' Chapter 3 has an empty text block and a picture; CheckUpdate expects it stored as
        ' images:▓ followed by the picture's absolute address.
        Lay("http://www.pashu.org/book/1/3.html", "<div id=""BookText""></div><div align=""center""><img src=""/pic/3.gif"" border=""0""></div>")
        ' The second site's list row leads to book 7 with its chapter 3.
        Lay("http://www.bookge.com/Book/ShowBookList.aspx?searchtext=" & k & "&searchclass=1", "书籍列表<table><tr>" & vbLf & "    <td height=""22""><a href=""/S/1.htm"">[玄幻]</a></td><td><a href=""/Book/7/Info.htm"">斗破苍穹</a></td><td><a href=""/Book/7/3.htm"">第三章 客人</a></td><td><a href=""/A/1.htm"">作者1</a></td><td>2009-1-1</td><td>简介</td></tr></table>")
        ' Book 7 lists only chapter 3, whose page gives Chap3 as text; that text is expected to
        ' replace the picture chapter.
        Lay("http://www.bookge.com/book/7/List.htm", "<div align=""left""><a href=""3.htm"" title=""更新时间:2009-1-1 更新字数:30"">第三章 客人</a></div>")
        Lay("http://www.bookge.com/book/7/3.htm", "<div id=""BookText"">" & Chap3 & "</div>")
        ' soso row template with {0} as the file name. The test expects two rows with 斗破苍穹.txt
        ' first, so the 头 row is not expected in the list.
        Dim tr As String = "<tr class=""r""><td><div>{0}</div><div>3.2M</div><div>2009-05-01</div><div>x</div><a href=""qqdl://{0}"" onclick=""javascript:x"">下载</a></td>" & vbTab & vbTab & "</tr>"
        Lay("http://minix.soso.com/cgi-bin/rssearch?q=" & k & "+txt&sort=&PX=&ContentClass=0&PG=", String.Format(tr, "头") & String.Format(tr, "斗破苍穹.txt") & String.Format(tr, "斗破全集.txt"))
        Dim td As String = "<td valign=""top""><a href=""http://www.douban.com/subject/{0}/"" onclick=""x"">{1}</a><span>(副题)</span><p>p2</p><p>作者</p><p>p4</p><p>8.1</p><p>评价</p></td>"
        ' Two douban results; the panel is expected to list both.
        Lay("http://www.douban.com/subject_search?search_text=" & Uri.EscapeDataString(Key), "<table><tr>" & String.Format(td, 1, "斗破苍穹") & String.Format(td, 2, "斗破外传") & "</tr></table>")
    End Sub

    ''' <summary>Searches the keyword from the home tab's search box and gives the search tab it opened.</summary>
    Private Shared Function HomeSearch(ByVal frm As frmMain, ByVal word As String) As frmNovelSearch
        ' The search button's handler is called directly with Nothing arguments, and the new tab
        ' is found by its text 搜索： followed by the word.
        Dim home As frmStartNew = frm.MdiChildren.OfType(Of frmStartNew).Single
        home.BookSearch1.TextBoxKey.Text = word
        home.BookSearch1.Button1_Click(Nothing, Nothing)
        Return frm.MdiChildren.OfType(Of frmNovelSearch).Single(Function(f) f.TabText = "搜索：" & word)
    End Function

    ''' <summary>Answers the next file dialog (Mono's DialogForm) with a file name, as typed into it.</summary>
    Private Shared Sub AnswerFile(ByVal name As String)
        ' Walks the dialog's whole control tree, puts the name in the first control whose type is
        ' exactly ComboBox and that has drop-down style, then clicks the first button captioned
        ' Save or Open.
        Answer("DialogForm", Sub(f)
                                 Dim all As New List(Of Control)
                                 Dim walk As Action(Of Control) = Sub(c)
                                                                      all.Add(c)
                                                                      For Each ch As Control In c.Controls : walk(ch) : Next
                                                                  End Sub
                                 walk(f)
                                 all.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = name
                                 all.OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                             End Sub)
    End Sub

    ''' <summary>A stored web book of two downloaded chapters at url, open in its book tab (with no update at url, once it found none).</summary>
    Private Shared Function StoredBook(ByVal frm As frmMain, ByVal url As String, ByVal noUpdate As Boolean) As frmNovelConetnt
        ' The tab is built by hand for book B01, which Chapters stores with two chapters.
        Dim book As New frmNovelConetnt With {.BOOKID = "B01", .URL = url, .Title = "斗破苍穹", .TabText = "斗破苍穹"}
        book.Show(frm.DockPanel)
        ' Waits for at least the two stored chapters. When noUpdate is set, it also waits for the
        ' tab text to end in 无更新, so later steps do not race the update check.
        Assert.True(WaitFor(Function() book.DVList.RowCount >= 2 AndAlso (Not noUpdate OrElse book.TabText.EndsWith("无更新"))))
        Return book
    End Function

    ''' <summary>Closes the book tab and the program once the tab has stored its reading position.</summary>
    Private Shared Sub CloseAll(ByVal frm As frmMain, ByVal book As frmNovelConetnt)
        ' Closing the tab fills B_DOWITH for the book; the program is closed only after that has
        ' been seen.
        book.Close()
        Assert.True(WaitFor(Function() Query("SELECT B_DOWITH FROM TBOOK WHERE B_ID = '" & book.BOOKID & "'").Rows(0)(0).ToString <> ""))
        frm.Close()
    End Sub

    Private Shared Function Chapters(ByVal ParamArray more() As String) As String()
        ' Seed statements: book B01 plus its two downloaded chapters, sort 1 and 2, linking to
        ' book 1's first two pages; more adds further statements.
        Return {Book("B01", "斗破苍穹", 0, "2026-01-01 10:00:00"),
                "INSERT INTO TBOOK_CONTENT (BC_ID, BC_BOOK, BC_TITLE, BC_SIZE, BC_CONTENT, BC_LINK, BC_SCROE, BC_DATE, BC_BOLD, BC_FLAG, BC_STATUS, BC_SORT) VALUES " &
                "('BC1', 'B01', '第一章 陨落', '9', '" & Chap1.Replace("<br>", vbCrLf) & "', 'http://www.pashu.org/book/1/1.html', '0', '2009-01-01', '0', '0', '0', '1'), " &
                "('BC2', 'B01', '第二章 斗气', '9', '月如银盘，漫天繁星。', 'http://www.pashu.org/book/1/2.html', '0', '2009-01-02', '0', '0', '0', '2')"}.Concat(more).ToArray
    End Function

    <Fact>
    Public Sub HomeSearch_ListsBooksFromTwoSitesAndTheSosoAndDoubanPanels()
        NewDatabase()
        SearchPages()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim s As frmNovelSearch = HomeSearch(frm, Key)
                ' Three book rows are expected: two from the first site and one from the second.
                Assert.True(WaitFor(Function() s.DVListSearch.RowCount = 3 AndAlso s.QQsoso1.DVList.RowCount = 2 AndAlso s.DouBan1.DVList.RowCount = 2))
                Dim rows = s.DVListSearch.Rows.Cast(Of DataGridViewRow)
                ' Column 4 holds the site name; Distinct and OrderBy make the check independent of
                ' which site answers first.
                Assert.Equal({"啃书网", "爬书网"}, rows.Select(Function(r) r.Cells(4).Value.ToString).Distinct.OrderBy(Function(x) x).ToArray)
                ' Column 5 holds the book's base address, without the index page.
                Assert.Contains("http://www.pashu.org/book/1", rows.Select(Function(r) r.Cells(5).Value.ToString))
                Assert.Equal("斗破苍穹.txt", s.QQsoso1.DVList.Rows(0).Cells(0).Value)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Search_PagesWithoutTheirBlocksGiveNoRowsAndTheTabStays()
        NewDatabase()
        Dim k As String = getURLEncode("无果")
        ' Every search address for the word gets a page without any result block.
        For Each url As String In {"http://www.pashu.org/Book/Search.aspx?SearchKey=" & k & "&SearchClass=1", "http://www.bingdi.com/Book/Search.aspx?SearchKey=" & k & "&SearchClass=1",
                                   "http://www.86zw.com/Book/Search.aspx?SearchKey=" & k & "&SearchClass=1", "http://minix.soso.com/cgi-bin/rssearch?q=" & k & "+txt&sort=&PX=&ContentClass=0&PG=",
                                   "http://www.douban.com/subject_search?search_text=" & Uri.EscapeDataString("无果")}

            Lay(url, "<html><body>没有找到相关的书</body></html>")
        Next
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim s As frmNovelSearch = HomeSearch(frm, "无果")
                ' The count label reads 0, and the loading pictures of both side panels are
                ' hidden.
                Assert.True(WaitFor(Function() s.ToolStripLabel1.Text = "搜索完成 ( 0 )" AndAlso Not s.QQsoso1.PictureBox2.Visible AndAlso Not s.DouBan1.PictureBox2.Visible))
                Assert.Equal(0, s.DVListSearch.RowCount + s.QQsoso1.DVList.RowCount + s.DouBan1.DVList.RowCount)
                ' An empty search leaves the search tab open.
                Assert.False(s.IsDisposed)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub BookTab_PickedChaptersAreFetchedStoredReadAndThePositionKept()
        NewDatabase()
        SearchPages()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim s As frmNovelSearch = HomeSearch(frm, Key)
                Assert.True(WaitFor(Function() s.DVListSearch.RowCount = 3), "no search rows")
                ' Picks the row of the first site's book, whatever order the rows arrived in.
                Dim row As Integer = s.DVListSearch.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(5).Value.ToString = "http://www.pashu.org/book/1").Index
                Dim offered As Integer
                ' The picker handler counts the rows it offers, deselects chapter 2 and confirms,
                ' so only chapters 1 and 3 are expected to be fetched.
                Answer("frmChap", Sub(f)
                                      Dim c As frmChap = DirectCast(f, frmChap)
                                      WaitFor(Function() False, 1) ' the picker selects every chapter once shown (全选)
                                      offered = c.DVList.SelectedRows.Count
                                      c.DVList.Rows(1).Selected = False
                                      c.Button1.PerformClick()
                                  End Sub)
                ' A click on column 1 of the book row opens the book tab and the chapter picker.
                Raise(s, "DVList_CellContentClick", s.DVListSearch, New DataGridViewCellEventArgs(1, row))
                Dim book As frmNovelConetnt = frm.MdiChildren.OfType(Of frmNovelConetnt).Single
                Assert.True(WaitFor(Function() Query("SELECT * FROM TBOOK_CONTENT WHERE BC_CONTENT <> ''").Rows.Count = 2), "chapters not stored")
                Assert.Equal(3, offered)
                ' Titles in BC_SORT order: chapters 1 and 3, with no chapter 2.
                Assert.Equal({"第一章 陨落", "第三章 客人"}, Query("SELECT BC_TITLE FROM TBOOK_CONTENT ORDER BY BC_SORT").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)

                book.DVList.CurrentCell = book.DVList.Rows(0).Cells(1)
                ' With row 0 current, the click handler is called directly to show chapter 1.
                book.DVList_CellClick(Nothing, Nothing)
                Assert.StartsWith("萧炎，斗之力，三段！", book.texteditorDetail.Text)
                ' the next chapter is a picture one: the same chapter comes as text from the other site and is stored
                book.ToolStripButton4.PerformClick()
                ' The picture chapter is expected to be overwritten with the second site's text.
                Assert.True(WaitFor(Function() Query("SELECT BC_CONTENT FROM TBOOK_CONTENT WHERE BC_TITLE = '第三章 客人'").Rows(0)(0).ToString.StartsWith("萧府大门口")), "picture chapter not replaced")
                book.ToolStripButton5.PerformClick()
                ' The previous button brings the current row back to 0 from the chapter the next
                ' button moved to.
                Assert.Equal(0, book.DVList.CurrentCell.RowIndex)
                book.texteditorDetail.SelectionStart = 5
                book.Close()
                ' Row 0 with the caret at 5 is stored as 0|5 when the tab closes.
                Assert.True(WaitFor(Function() Query("SELECT B_DOWITH FROM TBOOK").Rows(0)(0).ToString = "0|5"), "position not stored")
                ' The collection list shows the same position, in cell 6 of the row whose cell 3
                ' holds the book ID.
                Assert.Equal("0|5", frm.MyCollect2.DVList.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(3).Value.ToString = book.BOOKID).Cells(6).Value)
                frm.Close()


            End Sub)
    End Sub

    <Fact>
    Public Sub CheckUpdate_StoresAndFetchesTheChapterAfterTheNewestStoredOne()
        ' Only chapters 1 and 2 are stored while the index lists three, so the update check should
        ' add chapter 3.
        NewDatabase(Chapters())
        SearchPages()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim book As frmNovelConetnt = StoredBook(frm, "http://www.pashu.org/book/1", False)
                Assert.True(WaitFor(Function() Query("SELECT BC_CONTENT FROM TBOOK_CONTENT WHERE BC_TITLE = '第三章 客人'").Rows.Count = 1 AndAlso book.DVList.RowCount = 3))
                ' The relative picture address /pic/3.gif is expected to be stored as the absolute
                ' one after images:▓.
                Assert.True(WaitFor(Function() Query("SELECT BC_CONTENT FROM TBOOK_CONTENT WHERE BC_TITLE = '第三章 客人'").Rows(0)(0).ToString.StartsWith("images:▓http://www.pashu.org/pic/3.gif")))
                CloseAll(frm, book)
            End Sub)
    End Sub

    <Fact>
    Public Sub Export_WritesTheTxtAndPdfBooksWithEveryChapter()

        NewDatabase(Chapters())
        ' A unique temp name per run; the PDF shares its base name.
        Dim txt As String = Path.Combine(Path.GetTempPath, "nr-book-" & Guid.NewGuid.ToString("N") & ".txt")
        Dim pdf As String = Path.ChangeExtension(txt, ".pdf")
        Run(Sub()
                Dim frm As frmMain = StartMain()
                ' book/9 has no pages laid out in this test, so StoredBook waits for 无更新.
                Dim book As frmNovelConetnt = StoredBook(frm, "http://www.pashu.org/book/9", True)
                ' The dialog answer is set up before the click that opens the dialog.
                AnswerFile(txt)
                book.TXTToolStripMenuItem.PerformClick()
                Assert.True(WaitFor(Function() File.Exists(txt)))
                Dim written As String = File.ReadAllText(txt)
                Assert.Contains("第一章 陨落", written)
                Assert.Contains("月如银盘，漫天繁星。", written)

                AnswerFile(pdf)
                ' Answers the message box that the PDF export raises.
                AnswerMsgBox(DialogResult.OK)
                book.PDFToolStripMenuItem.PerformClick()
                ' Waits until the PDF form has closed before reading the file.
                Assert.True(WaitFor(Function() Not Application.OpenForms.OfType(Of frmPdfMake).Any))
                ' Decoded as ASCII only to match the PDF's text markers: the outline count of 2
                ' matches the two chapters, and the font name must be embedded.
                Dim bytes As String = Text.Encoding.ASCII.GetString(File.ReadAllBytes(pdf))
                Assert.StartsWith("%PDF", bytes)
                Assert.Matches("/Type/Outlines[^>]*/Count 2>>", bytes)
                Assert.Contains("WenQuanYi", bytes)
                CloseAll(frm, book)
            End Sub)
        ' Reached only when Run returns.
        File.Delete(txt)
        File.Delete(pdf)
    End Sub

    <Fact>
    Public Sub ReadingModes_AutoReadBookLikeAndHappyReadingShowTheChapter()
        NewDatabase(Chapters())
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' These folders are made sure to exist before the reading modes open; page/book.htm is
        ' checked below.
        For Each d As String In {"Page/swfs", "Page/images/Normal", "page"}
            Directory.CreateDirectory(Path.Combine(dir, d))
        Next
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim book As frmNovelConetnt = StoredBook(frm, "http://www.pashu.org/book/9", True)
                book.DVList.CurrentCell = book.DVList.Rows(0).Cells(1)

                ' Shows chapter 1 so that every reading mode starts from it.
                book.DVList_CellClick(Nothing, Nothing)
                Dim shown As String = ""
                Answer("frmScreenRead", Sub(f)
                                            shown = DirectCast(f, frmScreenRead).Label1.Text
                                            f.Close()
                                        End Sub)
                ' ToolStripButton7 opens frmScreenRead, whose label is expected to start with
                ' chapter 1.
                book.ToolStripButton7.PerformClick()
                Assert.StartsWith("萧炎，斗之力，三段！", shown)
                Answer("frmReadBook", Sub(f)
                                          Dim list As ReadList = DirectCast(f, frmReadBook).ReadBook1.ReadList1
                                          ' The second reader fills L3 after a delay, so the
                                          ' handler waits for it before reading.
                                          WaitFor(Function() list.L3.Text <> "", 10)
                                          shown = list.L3.Text.Trim
                                          f.Close()
                                      End Sub)
                book.ToolStripMenuItem3.PerformClick()
                Assert.Equal("萧炎，斗之力，三段！", shown)

                Dim page As String = Path.Combine(dir, "page", "book.htm")
                ' Deleted first, so its existence proves that this click wrote it.
                File.Delete(page)
                Answer("frmWebRead", Sub(f)
                                         WaitFor(Function() File.Exists(page), 10)
                                         f.Close()
                                     End Sub)
                ' ToolStripButton6 is expected to write chapter 1 into page/book.htm.
                book.ToolStripButton6.PerformClick()
                Assert.Contains("萧炎，斗之力，三段！", File.ReadAllText(page))
                CloseAll(frm, book)
            End Sub)
    End Sub

    ''' <summary>Picks the file with 打开文件 and answers whether to split it into chapters.</summary>
    Private Shared Function OpenTxt(ByVal frm As frmMain, ByVal split As DialogResult, ByVal reader As String, ByVal read As Action(Of Form)) As String
        Dim txt As String = Path.Combine(Path.GetTempPath, "nr-open-" & Guid.NewGuid.ToString("N") & ".txt")
        ' A preface line, then chapters 第一章 to 第三章 titled 标题1 to 标题3, each with 60 identical body
        ' lines ending in LF; "一二三"(i - 1) picks the numeral.
        File.WriteAllText(txt, "序：试读的书。" & vbLf & String.Concat(Enumerable.Range(1, 3).Select(Function(i) "第" & "一二三"(i - 1) & "章 标题" & i & vbLf & String.Concat(Enumerable.Repeat("第" & i & "章的正文，一段又一段的话。" & vbLf, 60)))))
        ' The answers are set up in the order they are needed (file dialog, split question, reader
        ' form) before the button is clicked.
        AnswerFile(txt)
        AnswerMsgBox(split)
        Answer(reader, read)
        frm.OpenTxtButton.PerformClick()
        Return txt
    End Function

    <Fact>
    Public Sub OpenFile_Yes_SplitsTheTextIntoItsChaptersAndStoresTheBook()
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim txt As String = OpenTxt(frm, DialogResult.Yes, "frmBookSplit", Sub(f)
                                                                                    ' The split form disables Button1 when it is done;
                                                                                    ' the handler waits for that, then closes the form.
                                                                                    WaitFor(Function() Not DirectCast(f, frmBookSplit).Button1.Enabled, 10)
                                                                                    f.Close()
                                                                                End Sub)
                Dim titles = Query("SELECT BC_TITLE, BC_CONTENT FROM TBOOK_CONTENT ORDER BY BC_SORT").Rows.Cast(Of DataRow)
                ' The text before the first chapter becomes a chapter titled 前言.
                Assert.Equal({"前言", "第一章 标题1", "第二章 标题2", "第三章 标题3"}, titles.Select(Function(r) r(0).ToString).ToArray)
                Assert.Equal("序：试读的书。", titles(0)(1))
                ' The 60 body lines split on LF into 60 parts, so the stored chapter 2 keeps no
                ' trailing LF.
                Assert.Equal(60, titles(2)(1).ToString.Split(CChar(vbLf)).Length)
                ' SQL || joins B_BIGTYPE and B_LINK: the type opentxt and the opened file's path.
                Assert.Equal("opentxt|" & txt, Query("SELECT B_BIGTYPE || '|' || B_LINK FROM TBOOK").Rows(0)(0))
                Assert.True(WaitFor(Function() frm.MyCollect1.DVList.RowCount = 1))
                frm.Close()
                File.Delete(txt)
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenFile_No_ReadsTwoPagesAtATimeAndTheListKeepsThePage()
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim pages As New List(Of String)
                Dim starts As New List(Of Integer)
                Dim txt As String = OpenTxt(frm, DialogResult.No, "frmAllRead", Sub(f)
                                                                                   Dim r As frmAllRead = DirectCast(f, frmAllRead)
                                                                                   WaitFor(Function() r.AllRead1.RichTextBox1.Text <> "", 10)
                                                                                   ' Records the two boxes of the first pair of pages
                                                                                   ' before any turn.
                                                                                   pages.AddRange({r.AllRead1.RichTextBox1.Text, r.AllRead1.RichTextBox2.Text})
                                                                                   ' highlighting, stopped past the first phrase, starts at the first phrase after the turn
                                                                                   r.ToolStripStatusLabel3.PerformClick()
                                                                                   ' Waits for the highlight to move off position 0,
                                                                                   ' then records where it stands.
                                                                                   WaitFor(Function() r.AllRead1.RichTextBox1.SelectionStart > 0, 10)
                                                                                   starts.Add(r.AllRead1.RichTextBox1.SelectionStart)
                                                                                   r.ToolStripStatusLabel10.PerformClick()
                                                                                   r.ToolStripStatusLabel1.PerformClick()
                                                                                   pages.AddRange({r.AllRead1.RichTextBox1.Text, r.AllRead1.RichTextBox2.Text})
                                                                                   r.ToolStripStatusLabel3.PerformClick()
                                                                                   ' Read right after restarting on the turned page;
                                                                                   ' the next assertion expects 0.
                                                                                   starts.Add(r.AllRead1.RichTextBox1.SelectionStart)
                                                                                   r.ToolStripStatusLabel10.PerformClick()
                                                                                   r.ToolStripStatusLabel2.PerformClick()
                                                                               End Sub)
                Dim whole As String = File.ReadAllText(txt)
                ' Four distinct non-blank texts are expected: two boxes before the turn and two
                ' after.
                Assert.Equal(4, pages.Where(Function(p) p.Trim <> "").Distinct.Count)
                ' The boxes after the first, joined with CR removed, must appear as one unbroken
                ' piece of the file.
                Assert.Contains(String.Concat(pages.Skip(1)).Replace(vbCr, ""), whole)
                Assert.NotEqual(0, starts(0))
                Assert.Equal(0, starts(1))
                Assert.True(WaitFor(Function() frm.MyCollect1.DVList.RowCount = 1))
                ' B_DOWITH is expected to be 2, and B_NAME the file name without its extension.
                Assert.Equal("2|" & Path.GetFileNameWithoutExtension(txt), Query("SELECT B_DOWITH || '|' || B_NAME FROM TBOOK").Rows(0)(0))
                frm.Close()
                File.Delete(txt)
            End Sub)
    End Sub

    <Fact>
    Public Sub GetHtml_APageThatNamesAnUnknownCharsetGivesNoText()
        UseSiteStandIn()
        ' The meta tag names a character set that does not exist.
        Lay("http://www.shulou.com/book/1.htm", "<html><head><meta charset=""no-such-set""></head><body>正文</body></html>")
        ' GetHtml is expected to return an empty string for such a page rather than its text.
        Assert.Equal("", modWeb.GetHtml("http://www.shulou.com/book/1.htm"))
    End Sub

    <Fact>
    Public Sub TianYaTab_ReadsTheThreadPageByPage()
        NewDatabase()
        ' Post template: {0} is the author, {1} the last digit of the seconds, and {2} the post
        ' text.
        Dim post As String = "<div><span>作者：</span>{0} 日期：2009-7-7 19:35:4{1}</div><div>{2}</div>"
        ' Page n holds one post by 楼主甲, the name in the page's script, and one by 网友乙; the
        ' next-page link is passed in only for page 1.
        Dim pageOf = Function(n As Integer, more As String) "<html><head><title>测试帖</title><script>var chrAuthorName = ""楼主甲"";</script></head><body>" &
                                                               String.Format(post, "楼主甲", n, "楼主第" & n & "页") & String.Format(post, "网友乙", n, "回复第" & n & "页") &
                                                               "<table><tr><td>分页链接：" & more & " 站内搜索</td></tr></TABLE></body></html>"
        Lay("http://www.tianya.cn/publicforum/content/culture/1/100.shtml", pageOf(1, "<a href=""http://www.tianya.cn/publicforum/content/culture/1/101.shtml"">下一页</a>"))
        Lay("http://www.tianya.cn/publicforum/content/culture/1/101.shtml", pageOf(2, ""))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                ' The tab is built by hand with the thread's first page.
                Dim tab As New frmTianYaContent With {.URL = "http://www.tianya.cn/publicforum/content/culture/1/100.shtml", .TabText = "测试帖"}
                tab.Show(frm.DockPanel)
                Dim grid As DataGridView = tab.DataMain1.DVList
                ' Waits for both pages' four posts and for the progress bar to be gone.
                Assert.True(WaitFor(Function() grid.RowCount = 4 AndAlso Not tab.DataMain1.ProgressBar1.Available))
                ' Posts by 楼主甲 are expected to be marked 楼主 in column 5, and the others 回复.
                Assert.Equal({"楼主", "回复", "楼主", "回复"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(5).Value.ToString).ToArray)
                ' Row 2 is the first post of page 2.
                Assert.StartsWith("楼主第2页", grid.Rows(2).Cells("content").Value.ToString)
                frm.Close()
            End Sub)
    End Sub
End Class
