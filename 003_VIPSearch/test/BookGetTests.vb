''' <summary>
''' BookGet on pages shaped like pashu.org's search, chapter list and chapter pages, fed the way
''' NovelReader feeds them: the page URL and the fetched HTML. No page here makes BookGet throw,
''' because its Catch blocks show a message box that would stop a headless run.
''' </summary>
Public Class BookGetTests
    Private Const SearchUrl As String = "http://www.pashu.org/Book/Search.aspx?SearchKey=%CD%F5&SearchClass=1"
    Private Const BookUrl As String = "http://www.pashu.org/book/1"
    Private Const ChapterUrl As String = "http://www.pashu.org/book/1/1.html"

    Private Shared Function SearchCell(ByVal id As Integer, ByVal name As String, ByVal author As String) As String
        Return "<TD class=""tei""><a href=""/Book/Info/" & id & ".html"" >" & name & "</a>|<a href=""/Author/" & id & ".html"" >" & author &
            "</a>|<a href=""/Sort/1.html"" >玄幻</a>|<a href=""/Book/" & id & "/Index.html"" >第十章</a>] 简介" & id & "</TD>"
    End Function

    Private Shared Function Lines(ByVal text As String) As String()
        Return Array.FindAll(text.Split(CChar(vbLf)), Function(l) l.Trim <> "")
    End Function

    <Fact>
    Public Sub SearchPageGivesOneRecordPerBook()
        Dim page As String = "<html><head><title>搜索结果</title></head><body><table>" & vbCrLf &
            "<tr>" & SearchCell(1, "书名一", "作者甲") & "</tr>" & vbCrLf &
            "<tr>" & SearchCell(2, "书名二", "作者乙") & "</tr>" & vbCrLf & "</table></body></html>"

        Dim result As String = New BookGet().getBookInfo(SearchUrl, page)

        Assert.Equal({"书名一|作者甲|玄幻|第十章 ]◆/book/1◆ 简介1", "书名二|作者乙|玄幻|第十章 ]◆/book/2◆ 简介2", ""}, result.Split("▓"c))
    End Sub

    <Fact>
    Public Sub ListPageGivesOneRecordPerChapter()
        Dim page As String = "<ul>" & vbCrLf &
            "<li><a href=""1.html"" title=""时间:2009-01-01"">第一章 出山</a></li>" & vbCrLf &
            "<li><a href=""2.html"" title=""时间:2009-01-02"">第二章 下山</a></li>" & vbCrLf & "</ul>"

        Dim result As String = New BookGet().getBookChap(BookUrl, page, "list")

        Assert.Equal({"第一章 出山◆http://www.pashu.org/book/1/1.html◆2009-01-01◆",
                      "第二章 下山◆http://www.pashu.org/book/1/2.html◆2009-01-02◆", ""}, result.Split("▓"c))
    End Sub

    <Fact>
    Public Sub ChapterPageGivesItsTextLineByLine()
        Dim page As String = "<html><body><div class=""nav"">首页</div>" & vbCrLf &
            "<div id=""BookText"">&nbsp;&nbsp;&nbsp;&nbsp;天色已晚，他走出山门。<br />" & vbCrLf &
            "<br />" & vbCrLf & "&nbsp;&nbsp;&nbsp;&nbsp;山下灯火通明。<br /></div></body></html>"

        Dim result As String = New BookGet().getBookChap(ChapterUrl, page, "content")

        Assert.Equal({"    天色已晚，他走出山门。", "    山下灯火通明。"}, Array.ConvertAll(Lines(result), Function(l) l.TrimEnd))
    End Sub

    ' The text block ends at the first closing div, so a hidden filler div inside it must go
    ' before the block is cut; the site's banner sentence goes too.
    <Fact>
    Public Sub ChapterLosesHiddenFillerAndBanner()
        Dim page As String = "<div id=""BookText"">正文一<div style=""display:none"">盗版声明</div>正文二<br>" &
            "爬书网(www.pashu8.com)－最好的电子书下载网站</div><div>页脚</div>"

        Dim result As String = New BookGet().getBookChap(ChapterUrl, page, "content")

        Assert.Equal({"正文一正文二"}, Array.ConvertAll(Lines(result), Function(l) l.Trim))
    End Sub

    ' A chapter published as pictures has an empty text block; each centred image's src, cut
    ' between '<img src="' and the next '" ', is made absolute with the site root.
    <Fact>
    Public Sub PictureChapterListsItsImages()
        Dim page As String = "<div id=""BookText""></div>" & vbCrLf &
            "<div align=""center""><img src=""/pic/1/1.jpg"" border=""0""></div>" & vbCrLf &
            "<div align=""center""><img src=""/pic/1/2.jpg"" border=""0""></div>"

        Dim result As String = New BookGet().getBookChap(ChapterUrl, page, "content")

        Assert.Equal("images:▓http://www.pashu.org/pic/1/1.jpg▓http://www.pashu.org/pic/1/2.jpg▓", result.TrimEnd(CChar(vbLf)))
    End Sub

    ' A list item without the title attribute lacks both marks that getMidString looks for:
    ' the link is then the bare book folder and the date is empty.
    <Fact>
    Public Sub ListItemWithoutTitleGivesNoFileAndNoDate()
        Dim result As String = New BookGet().getBookChap(BookUrl, "<li><a href=""3.html"">第三章</a></li>", "list")

        Assert.Equal("第三章◆http://www.pashu.org/book/1/◆◆▓", result)
    End Sub

    <Fact>
    Public Sub PagesWithoutTheirBlocksGiveNoRecords()
        Dim page As String = "<html><head><title>没有找到</title></head><body><p>没有找到相关书籍</p></body></html>"
        Dim bg As New BookGet()

        Assert.Equal("", bg.getBookInfo(SearchUrl, page))
        Assert.Equal("", bg.getBookChap(BookUrl, page, "list"))
        Assert.Equal("images:▓", bg.getBookChap(ChapterUrl, page, "content").TrimEnd(CChar(vbLf)))
    End Sub
End Class
