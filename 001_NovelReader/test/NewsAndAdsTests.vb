''' <summary>
''' The news tab (headlines and the picture slideshow) and the ads, with the main window started as the program
''' starts it and the web-site stand-in answering from pages the tests lay out.
''' </summary>
Public Class NewsAndAdsTests

    ''' <summary>
    ''' First page of the headline chain; the next page's address is this one with 2.html appended.
    ''' </summary>
    Private Const NewsUrl As String = "http://news.baidu.com/n?cmd=4&class=civilnews&pn=1"

    Private Shared Function Headlines(ByVal ParamArray titles() As String) As String
        ' Each headline is a div holding a bullet entity and a link to a page named after the
        ' title. The grid is expected to show • followed by the title, and the web tab's Tag is
        ' expected to be the link address followed by a space.
        Return String.Concat(titles.Select(Function(t) "<div>&#8226;<a href=http://news.example.cn/" & t & ".html mon=""ph"" target=_blank><font>" & t & "</font></a><br></div>" & vbLf))
    End Function

    ''' <summary>Runs body on the main window started on a fresh database; the pages laid out under hosts go afterwards.</summary>
    Private Shared Sub OnMainWindow(ByVal hosts() As String, ByVal body As Action(Of frmMain))
        ' NewDatabase runs outside the Try, so the Finally only cleans up after the program has
        ' been run.
        NewDatabase()
        Try
            Run(Sub()
                    Dim frm As frmMain = StartMain()
                    body(frm)
                    frm.Close()
                End Sub)
        Finally
            ' Each host's laid-out pages sit in their own folder under Pages. The Finally deletes
            ' them even when body fails, so a later test cannot be answered by this test's pages.
            ' Every host listed must have had a page laid out, or Directory.Delete throws.
            For Each host As String In hosts
                Directory.Delete(Path.Combine(Pages, host), True)
            Next
        End Try
    End Sub

    Private Shared Function OpenNews(ByVal frm As frmMain) As frmCurrentNews
        ' The image button opens the news tab.
        frm.ImageButton.PerformClick()
        Return frm.MdiChildren.OfType(Of frmCurrentNews).Single
    End Function

    <Fact>
    Public Sub NewsTab_ListsTheHeadlinesOfTwoPagesAHeadlineOpensABrowserTabAndRefreshRefetches()
        ' Page 1 holds two headlines and page 2 one, so the grid is expected to gather three rows
        ' from both pages.
        Lay(NewsUrl, "<html><body>" & Headlines("标题一", "标题二") & "</body></html>")
        Lay(NewsUrl & "2.html", Headlines("标题三"))
        OnMainWindow({"news.baidu.com"}, Sub(frm As frmMain)
            Dim list As DataGridView = OpenNews(frm).BaiduNews1.DVList
            Assert.True(WaitFor(Function() list.RowCount = 3))
            ' The values are trimmed before they are compared, so spacing around the cell text
            ' does not count.
            Assert.Equal({"•标题一", "•标题二", "•标题三"}, list.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString.Trim))
            ' The column header carries the row count.
            Assert.Equal("百度时事新闻 ( 3 )", list.Columns(0).HeaderText)
            ' The cell click is raised on the grid's parent control; for row 1 it opens a web tab
            ' for 标题二.
            Raise(list.Parent, "DVList_CellContentClick", list, New DataGridViewCellEventArgs(0, 1))
            Dim web As frmWeb = frm.MdiChildren.OfType(Of frmWeb).Single
            Assert.Equal("http://news.example.cn/标题二.html ", web.Tag)
            Assert.Equal("•标题二", web.TabText.Trim)
            ' A second click on the image button keeps the single news tab rather than opening
            ' another.
            frm.ImageButton.PerformClick()
            Assert.Single(frm.MdiChildren.OfType(Of frmCurrentNews))
            ' 刷新 starts the chain again from its first page once the thirty pages are fetched
            WaitFor(Function() False, 2)
            ' Page 1 is laid out again with a single headline while page 2 still holds 标题三, so a
            ' refresh is expected to give two rows with 标题五 first.
            Lay(NewsUrl, Headlines("标题五"))
            DirectCast(list.Parent, BaiduNews).UpdateToolStripMenuItem.PerformClick()
            Assert.True(WaitFor(Function() list.RowCount = 2))
            Assert.Equal("•标题五", list.Rows(0).Cells(0).Value.ToString.Trim)
        End Sub)
    End Sub

    <Fact>
    Public Sub NewsTab_APageWithNoHeadlineGivesNoRows()
        ' A page with no headline div at all.
        Lay(NewsUrl, "<html><body><div>今日无新闻</div></body></html>")
        OnMainWindow({"news.baidu.com"}, Sub(frm As frmMain)
            Dim list As DataGridView = OpenNews(frm).BaiduNews1.DVList
            ' The header shows a count of 0 once the page is read.
            Assert.True(WaitFor(Function() list.Columns(0).HeaderText = "百度时事新闻 ( 0 )"))
            ' After a further full wait, the grid is still empty and no message box was raised
            ' over the empty page.
            WaitFor(Function() False, 2)
            Assert.Equal(0, list.RowCount)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) f.GetType.Name = "MessageBoxForm")
        End Sub)
    End Sub

    <Fact>
    Public Sub Slideshow_DownloadsThePicturesOfThePagesPassingOverASecureAddressWritesTheXmlForThePlayerSwitchesModeAndGoesFullScreen()
        ' The picture folder is deleted first, so the existence checks below see only this run's
        ' files.
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory & "swf/1/"
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        ' Picture-set pages 1.html to 5.html; page 5 holds text and no picture.
        Dim sets As String = "http://ent.daqi.com/editor/huandeng/ent_huandeng/1/"
        Lay(sets & "1.html", "<p><img src=""http://img.daqi.example/p/a1.jpg"" border=""0"" alt=""""></p>")
        Lay(sets & "2.html", "<p><img src=""http://img.daqi.example/p/a2.jpg"" border=""0"" alt=""""></p>")
        ' a secure address, which the loader passes over, comes before the last picture
        Lay(sets & "3.html", "<p><img src=""https://img.daqi.example/p/a3.jpg"" border=""0"" alt=""""></p>")
        Lay(sets & "4.html", "<p><img src=""http://img.daqi.example/p/a4.jpg"" border=""0"" alt=""""></p>")
        Lay(sets & "5.html", "<p>完</p>")
        ' Content is laid out only for the http pictures; the https one, a3, gets none, and no
        ' file for it is checked.
        Lay("http://img.daqi.example/p/a1.jpg", "picture one")
        Lay("http://img.daqi.example/p/a2.jpg", "picture two")
        Lay("http://img.daqi.example/p/a4.jpg", "picture four")
        OnMainWindow({"ent.daqi.com", "img.daqi.example"}, Sub(frm As frmMain)
            Dim swf As frmSwf = OpenNews(frm).Swf1
            ' the next-picture button before any player is built does nothing
            swf.ToolStripButton3.PerformClick()
            ' Waits until pictures 2 and 4 are saved under images and the loading timer is off. a4
            ' being saved shows the loader went on past a3.
            Assert.True(WaitFor(Function() File.Exists(folder & "images/a2.jpg") AndAlso File.Exists(folder & "images/a4.jpg") AndAlso Not swf.Timer1.Enabled))
            ' The saved file holds exactly the laid-out content.
            Assert.Equal("picture one", File.ReadAllText(folder & "images/a1.jpg"))
            Assert.True(File.Exists(folder & "monoslideshow.swf"))
            ' ToolStripButton1 builds the Flash player in Panel1.
            swf.ToolStripButton1.PerformClick()
            Dim player As AxShockwaveFlashObjects.AxShockwaveFlash = swf.Panel1.Controls.OfType(Of AxShockwaveFlashObjects.AxShockwaveFlash).Single
            ' Slashes are normalized on both sides, because the folder is written with / and the
            ' movie path may use \.
            Assert.Equal(folder.Replace("/", "\") & "monoslideshow.swf", player.Movie.Replace("/", "\"))
            Dim xml As String = File.ReadAllText(folder & "monoslideshow.xml")
            ' The XML lists the pictures by file name, with titles numbered from 1, one line each,
            ' joined by CRLF.
            Assert.Contains("<img src=""a1.jpg"" title=""1"" description=""""/>" & vbCrLf & "<img src=""a2.jpg"" title=""2""", xml)
            ' The first mode item writes FFFFFF into the XML and stores ImageModel 1; the second
            ' item writes 000000.
            swf.ToolStripDropDownButton1.DropDownItems(0).PerformClick()
            Assert.Contains("FFFFFF", File.ReadAllText(folder & "monoslideshow.xml"))
            Assert.Equal("1", NovelReader.My.MySettings.Default.ImageModel)
            swf.ToolStripDropDownButton1.DropDownItems(1).PerformClick()
            Assert.Contains("000000", File.ReadAllText(folder & "monoslideshow.xml"))
            Dim full As String = Nothing
            ' The handler for the full-screen form is set up before the click that shows it; it
            ' records the form's movie and closes the form.
            Answer("frmSwfAll", Sub(f)
                                    full = f.Controls.OfType(Of AxShockwaveFlashObjects.AxShockwaveFlash).Single.Movie
                                    f.Close()
                                End Sub)
            swf.ToolStripButton4.PerformClick()
            ' Full screen is expected to play the same movie as the panel player.
            Assert.Equal(player.Movie.Replace("/", "\"), full.Replace("/", "\"))
        End Sub)
    End Sub

    <Fact>
    Public Sub Ads_TwoTextAdsFillTheLabelAndTheStatusStripThePictureAdLoadsAndThePopUpOpens()
        ' Ad address template: {0} is the ad kind and {1} its number.
        Dim ads As String = "http://sdkexa.pcstars.com.cn/ntr?p=AD_{0}_ID_PLACEHOLDER*{1}*o*f*u"
        Lay(String.Format(ads, "TEXT", 1), "<presult><ads><ad><content>文字一</content><linkurl>http://a/1</linkurl><title>t1</title></ad><ad><content>文字二</content><linkurl>http://a/2</linkurl><title>t2</title></ad></ads></presult>")
        Lay(String.Format(ads, "PICTURE", 2), "<presult><ads><ad><content>http://a/p.png</content><linkurl>http://a/p</linkurl><title>图</title></ad></ads></presult>")
        Lay(String.Format(ads, "FLASH", 3), "<presult><ads><ad><content>http://a/f.flv</content><linkurl>http://a/f</linkurl><title>弹出</title></ad></ads></presult>")
        ' Lay's result is used as the file name the 4×3 PNG is saved to; the picture ad is
        ' expected to load at that size.
        Using png As New Drawing.Bitmap(4, 3)
            png.Save(Lay("http://a/p.png", ""), Drawing.Imaging.ImageFormat.Png)
        End Using
        ' Host a holds the ads' link, image and Flash addresses.
        OnMainWindow({"sdkexa.pcstars.com.cn", "a"}, Sub(frm As frmMain)
            Dim search As BookSearch = frm.MdiChildren.OfType(Of frmStartNew).Single.BookSearch1
            ' The timers are cut to 100 so the ads load and rotate within the waits.
            search.Timer1.Interval = 100
            search.AdText1.Timer1.Interval = 100
            search.AdPicture1.Timer1.Interval = 100
            Assert.True(WaitFor(Function() search.AdText1.Visible AndAlso search.AdPicture1.Tag IsNot Nothing))
            ' each place shows one of the two ads, with its own link; both of them come up
            ' (each pick sets the timer to 16 s, so the test sets it back to 100 ms)
            Dim shown As New HashSet(Of String)
            ' Each poll checks that the label's text and its Tag link belong to the same ad, and
            ' likewise for the status strip. It then records the shown text, until both ads have
            ' come up.
            Assert.True(WaitFor(Function()
                                    If search.AdText1.Timer1.Interval <> 100 Then search.AdText1.Timer1.Interval = 100
                                    Assert.Equal(search.AdText1.Text = "文字一", search.AdText1.Tag.ToString = "http://a/1")
                                    Assert.Equal(frm.ToolStripStatusLabel.Text = "文字一", frm.ToolStripStatusLabel5.Tag.ToString = "http://a/1")
                                    shown.Add(search.AdText1.Text)
                                    Return shown.SetEquals({"文字一", "文字二"})
                                End Function))
            ' The picture ad shows the laid-out PNG, and its Tag holds the ad's link.
            Assert.Equal(New Drawing.Size(4, 3), search.AdPicture1.Image.Size)
            Assert.Equal("http://a/p", search.AdPicture1.Tag)
            Assert.True(WaitFor(Function() Application.OpenForms.OfType(Of ADFlash).Any))
            Dim popUp As ADFlash = Application.OpenForms.OfType(Of ADFlash).Single
            Assert.Equal("弹出", popUp.Text)
            ' The pop-up's FlashVars carry the ad content's address after vcastr_file=.
            Assert.Equal("vcastr_file=http://a/f.flv", popUp.Controls.OfType(Of AxShockwaveFlashObjects.AxShockwaveFlash).Single.FlashVars)
            popUp.Close()
        End Sub)
    End Sub
End Class
