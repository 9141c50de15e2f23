''' <summary>
''' Parses fetched HTML pages into flat strings joined by delimiters, not into objects. Records end
''' with "▓", and fields inside a record are joined with "◆" or "|" depending on the method. The
''' class declares no fields, so every call depends only on its arguments. The public entry points
''' pick a page layout from a substring of the URL or from a Type argument, then hand single blocks
''' to the private helpers further down. Most methods catch any exception, show it in a message box,
''' and return whatever they had built before the failure.
''' </summary>
Public Class BookGet
#Region "获取书籍的信息和章节"
    ''' <summary>
    ''' Turns a book search, listing or detail page into records of the form "display
    ''' text◆link◆description▓". The branch is the first URL substring test that succeeds, in the
    ''' order written, so a URL holding two of the tested substrings always takes the earlier
    ''' branch. Every branch appends to strSplitResult, so when a later block throws, the records
    ''' already appended are still returned after the message box.
    ''' </summary>
    Public Function getBookInfo(ByVal URL As String, ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Try
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            Dim mString As String = ""
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            Dim strMr As String = ""
            Dim BookList As String = ""
            Dim BookNameList As String = ""
            Dim i As Integer = 0
            ' Everything after this works on lowercase text, which is why each pattern and
            ' replacement literal below is passed through ToLower; a mixed-case literal without it
            ' would never match. It also means the titles, descriptions and links in the returned
            ' records come back lowercase.
            Content = Content.ToLower
            If URL.IndexOf("xiaoshuo520") > 0 Then
                ' Rewrites the quoted id attribute to the unquoted form the pattern below expects,
                ' so pages that quote the attribute and pages that do not both match.
                Content = Content.Replace("<div id=""clisttitle"">".ToLower, "<div id=clisttitle>".ToLower)
                Content = Content.Replace("<DIV id=""CListText"">".ToLower, "<DIV id=CListText>".ToLower)
                ' Line breaks are removed because "." in a .NET pattern does not match a line feed
                ' unless Singleline is set. Without this, a block spread over several lines would
                ' not be found by ".*?".
                Content = Content.Replace(vbCr, "")
                Content = Content.Replace(vbLf, "")
                ' Lazy matching stops at the first closing div after the opening tag, so a title
                ' block is cut at its first inner closing div if it has one.
                myPattern = "<div id=clisttitle>.*?</div>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    mString = myMatchCollection(iMatchCol).Value
                    ' Title blocks are kept as raw HTML, not stripped, because the link is taken
                    ' from them later. Each one is terminated with "▓" so they can be split back
                    ' into an array.
                    BookList = BookList & myMatchCollection(iMatchCol).Value & "▓"
                    iMatchCol = iMatchCol + 1
                End While
                myPattern = "<DIV id=CListText>.*?</DIV>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                iMatchCol = 0
                While (iMatchCol <= iEnd)
                    mString = myMatchCollection(iMatchCol).Value
                    ' Description blocks are stripped to text right away; only their position in
                    ' the list matters when they are paired with titles below.
                    BookNameList = BookNameList & getNoHtmlText(myMatchCollection(iMatchCol).Value) & "▓"
                    iMatchCol = iMatchCol + 1
                End While
                ' Titles and descriptions are paired purely by index, so both patterns must match
                ' the same blocks in the same order. The trailing "▓" leaves one empty element at
                ' the end of each array. With three titles and three descriptions, both arrays
                ' hold four entries, the loop runs i = 0 to 3, and i = 3 is skipped by the empty
                ' check. If there are more descriptions than titles, strList(i) goes out of range
                ' and the exception ends the whole method.
                Dim strList() As String = BookList.Split("▓")
                Dim strName() As String = BookNameList.Split("▓")
                For i = 0 To strName.Length - 1
                    If strList(i) <> "" Then
                        strSplitResult = strSplitResult & getNoHtmlText(strList(i)) & "◆" & getLink(strList(i)) & "◆" & strName(i) & "▓"
                    End If
                Next
            ElseIf URL.IndexOf("86zw") > 0 Then
                ' Same pairing as the branch above, but line breaks are kept here, so only title
                ' and description blocks that sit on one line are matched.
                Content = Content.Replace("<div id=""clisttitle"">".ToLower, "<div id=clisttitle>".ToLower)
                Content = Content.Replace("<DIV id=""CListText"">".ToLower, "<DIV id=CListText>".ToLower)
                myPattern = "<div id=clisttitle>.*?</div>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    mString = myMatchCollection(iMatchCol).Value
                    BookList = BookList & myMatchCollection(iMatchCol).Value & "▓"
                    iMatchCol = iMatchCol + 1
                End While
                myPattern = "<DIV id=CListText>.*?</DIV>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                iMatchCol = 0
                While (iMatchCol <= iEnd)
                    mString = myMatchCollection(iMatchCol).Value
                    BookNameList = BookNameList & getNoHtmlText(myMatchCollection(iMatchCol).Value) & "▓"
                    iMatchCol = iMatchCol + 1
                End While
                Dim strList() As String = BookList.Split("▓")
                Dim strName() As String = BookNameList.Split("▓")
                For i = 0 To strName.Length - 1
                    If strList(i) <> "" Then
                        ' The directory from getLink gets "/Index.shtml" appended to point at the
                        ' book's own index page. The appended part keeps its capital letter while
                        ' the rest of the link is lowercase.
                        strSplitResult = strSplitResult & getNoHtmlText(strList(i)) & "◆" & getLink(strList(i)) & "/Index.shtml◆" & strName(i) & "▓"
                    End If
                Next
            ElseIf URL.IndexOf("pashu") > 0 Then
                Content = Content.Replace("<div id=""clisttitle"">".ToLower, "<div id=clisttitle>".ToLower)
                Content = Content.Replace("<DIV id=""CListText"">".ToLower, "<DIV id=CListText>".ToLower)
                Content = Content.Replace(vbCr, "")
                Content = Content.Replace(vbLf, "")
                ' Each listing cell is taken from the class attribute to its first closing td, so
                ' the match starts inside the opening td tag rather than at "<".
                Dim mys As String = "class=""tei"">.*?</td>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(mys, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    mString = myMatchCollection(iMatchCol).Value
                    BookList = BookList & myMatchCollection(iMatchCol).Value & "▓"
                    iMatchCol = iMatchCol + 1
                End While
                ' One pass per listing cell; the trailing separator yields an empty last element,
                ' which the Trim check skips.
                For Each mst As String In BookList.Split("▓"c)
                    Dim strBook As String = mst
                    If strBook.Trim <> "" Then
                        Dim strL As String = ""
                        strMr = ""
                        ' The href pattern requires a space right after the closing quote, so an
                        ' href that is the last attribute before ">" is not counted.
                        mys = "href="".*?"" ".ToLower
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(mys, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(strBook)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        ' The loop body runs at most once, and only when the cell has four or more
                        ' matching hrefs; it takes the fourth. When a cell has fewer, strMr stays
                        ' "", as it is cleared at the start of each cell.
                        For i = 3 To iEnd
                            strL = myMatchCollection(i).Value
                            strMr = getLink(myMatchCollection(i).Value)
                            Exit For
                        Next
                        ' The match began at 'class="tei">', so prefixing "<" makes that leading
                        ' fragment look like a tag before getNoHtmlText runs.
                        strBook = "<" & strBook
                        ' Order matters: the whole escaped br is removed before the bare escaped
                        ' "<" is replaced. Otherwise the br would be left behind as " br&gt;".
                        strBook = strBook.Replace("&lt;br&gt;", "")
                        strBook = strBook.Replace("&#38;hellip;", " ")
                        strBook = strBook.Replace("&lt;", " ")
                        strBook = strBook.Replace("p&gt;", " ")
                        strBook = strBook.Replace("&#38;mdash;", " ")
                        strBook = getNoHtmlText(strBook)
                        ' The stripped cell must hold at least four "|"-separated fields, and the
                        ' fourth must contain "]". For "a|b|c|d]e" the record is "a|b|c|d
                        ' ]◆link◆e". A cell with fewer fields or no "]" throws IndexOutOfRange,
                        ' which ends the method and drops every later cell.
                        Dim myArray() As String = strBook.Split("|")
                        strSplitResult = strSplitResult & myArray(0) & "|" & myArray(1) & "|" & myArray(2) & "|" & myArray(3).Split("]")(0) & " ]◆" & strMr & "◆" & myArray(3).Split("]")(1) & "▓"
                    End If
                Next
            ElseIf URL.IndexOf("bingdi") > 0 Then
                Content = Content.Replace(vbCr, "")
                Content = Content.Replace(vbLf, "")
                ' Each book is the run from the span class attribute to the first "</span><br>",
                ' with no whitespace allowed between the two tags.
                myPattern = "class=""ahui12"">.*?</span><br>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    mString = myMatchCollection(iMatchCol).Value
                    BookList = BookList & myMatchCollection(iMatchCol).Value & "▓"
                    iMatchCol = iMatchCol + 1
                End While
                For Each bookst As String In BookList.Split("▓")
                    Dim strBook As String = bookst
                    If strBook.Trim <> "" Then
                        ' Turning the date cell ending and the span ending into "</a>" lets the
                        ' single anchor pattern below cut them out as fields too. The first
                        ' replacement also drops the character in front of "</td>" from the date
                        ' text.
                        strBook = strBook.Replace("日</td>", "</a>")
                        strBook = strBook.Replace("</span>", "</a>")
                        myPattern = ">.*?</a>".ToLower
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(strBook)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        Dim strRet As String = ""
                        While (iMatchCol <= iEnd)
                            Dim mString1 As String = myMatchCollection(iMatchCol).Value
                            ' The match starts with ">", so "<a" in front rebuilds a tag opening
                            ' for getNoHtmlText. Each trimmed field is followed by "|", so strRet
                            ' always ends with an empty field.
                            strRet = strRet & getNoHtmlText("<a" & mString1).Trim & "|"
                            iMatchCol = iMatchCol + 1
                        End While
                        ' The third href (index 2) is the book link; a block with fewer than three
                        ' hrefs throws here and ends the method.
                        myPattern = "href="".*?.""".ToLower
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(strBook)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        strMr = myMatchCollection(2).Value.Replace("href=""", "")
                        strMr = Microsoft.VisualBasic.Left(strMr, Math.Max(0, strMr.LastIndexOf("/"))) & "/List.shtm"
                        Dim myArray() As String = strRet.Split("|")
                        ' Needs at least seven fields in strRet. Field 2 leads the record, fields
                        ' 5, 0, 1, 3 and 4 fill the bracketed details, and field 6 becomes the
                        ' description.
                        strSplitResult = strSplitResult & myArray(2) & "  [ " & myArray(5) & " | " & myArray(0) & " " & myArray(1) & " | 最新章节 >>> " & myArray(3) & "|" & myArray(4) & " 更新 ]◆" & strMr & "◆" & myArray(6) & "▓"
                    End If
                Next
            ElseIf URL.IndexOf("shulu") > 0 Then
                ' The presence of this heading text separates a result list, handled here row by
                ' row, from a single book page, handled by the label splitting in the Else part.
                If Content.IndexOf("搜索结果") > -1 Then
                    Content = Content.Replace(vbCr, "")
                    Content = Content.Replace(vbLf, "")
                    ' The pattern requires exactly one space between "</td>" and "</tr>" once line
                    ' breaks are removed.
                    myPattern = "<td bgcolor=""#f7faf3"" class=aaa>.*?</td> </tr>".ToLower
                    myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                    iMatchCol = 0
                    iEnd = myMatchCollection.Count - 1
                    While (iMatchCol <= iEnd)
                        mString = myMatchCollection(iMatchCol).Value
                        BookList = BookList & myMatchCollection(iMatchCol).Value & "▓"
                        iMatchCol = iMatchCol + 1
                    End While
                    For Each bookst As String In BookList.Split("▓")
                        Dim strBook As String = bookst
                        If strBook.Trim <> "" Then
                            Dim stm As String
                            strMr = ""
                            myPattern = "href="".*?"">".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(strBook)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            ' Runs at most once, and only if the row holds two or more hrefs; it
                            ' takes the second one, cut between 'href="' and '" target='. With
                            ' fewer hrefs, strMr stays "".
                            For i = 1 To iEnd
                                stm = myMatchCollection(i).Value
                                strMr = getMidString(stm, "href=""", """ target=")
                                Exit For
                            Next
                            ' strBook is reused to collect the stripped cells. Each match starts
                            ' at ">", so "<" is put back in front before stripping, and every cell
                            ' is followed by "|".
                            myPattern = ">.*?</td>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(strBook)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            iMatchCol = 0
                            strBook = ""
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                strBook = strBook & getNoHtmlText("<" & myMatchCollection(iMatchCol).Value) & "|"
                                iMatchCol = iMatchCol + 1
                            End While
                            Dim myArray() As String = strBook.Split("|")
                            ' Uses cells 0, 1, 2, 4 and 5; cell 1 appears both inside the
                            ' bracketed details and again as the description after the link.
                            strSplitResult = strSplitResult & myArray(0) & " [ " & myArray(2) & " |" & myArray(5) & " |" & myArray(1) & "|" & myArray(4) & " ]◆" & strMr & "◆" & myArray(1) & "▓"
                        End If
                    Next
                Else
                    Dim myArray() As String
                    ' Any "▓" already in the page is removed first so the label replacements below
                    ' are the only separators; a stray one would shift every index read from
                    ' myArray.
                    Content = Content.Replace("▓", "")
                    ' Each field label becomes "▓", so element 0 holds everything before the first
                    ' label (including the title tag), and element n holds the text after the n-th
                    ' label found. The indices follow the order the labels appear in the page, not
                    ' the order of these Replace calls. A missing label shifts every later index.
                    Content = Content.Replace("类&nbsp;&nbsp;&nbsp; 别：", "▓")
                    Content = Content.Replace("作&nbsp;&nbsp;&nbsp; 者：", "▓")
                    Content = Content.Replace("管 理 员：", "▓")
                    Content = Content.Replace("全文长度：", "▓")
                    Content = Content.Replace("最后更新：", "▓")
                    Content = Content.Replace("文章状态：", "▓")
                    Content = Content.Replace("内容简介：", "▓")
                    Content = Content.Replace("最近章节：", "▓")
                    Content = Content.Replace("本书版主：", "▓")
                    Content = Content.Replace("点击阅读", "▓")

                    myArray = Content.Split("▓")
                    Dim BookContents0 As String = ""
                    ' Elements 1 and 2 are the text after the first two labels in page order. Each
                    ' element runs up to the next label, so it carries that label's surrounding
                    ' markup into getNoHtmlText.
                    Dim tea As String = getNoHtmlText(myArray(1))
                    Dim dates As String = getNoHtmlText(myArray(2))
                    Dim bookName As String = getNoHtmlText(getMidString(myArray(0), "<title>", "</title>"))
                    ' Keeps only the title text before the first "-". When the title has no "-",
                    ' IndexOf gives -1 and Left throws ArgumentException, which ends the method
                    ' with nothing appended.
                    bookName = Microsoft.VisualBasic.Left(bookName, bookName.IndexOf("-"))
                    Dim contents As String = getNoHtmlText(myArray(7)).Replace(vbCr, "").Replace(vbLf, "")
                    Dim links As String = getMidString(myArray(8), "href=""", ".html"">") & ".html"
                    links = Microsoft.VisualBasic.Left(links, links.LastIndexOf("/")) & "/index.html"
                    Dim Ztype As String = getNoHtmlText(myArray(5))
                    Dim childType As String = getNoHtmlText(myArray(8))
                    strSplitResult = strSplitResult & bookName & " [ " & dates & " | " & tea & "|" & childType & "|" & Ztype & " ]◆" & links & "◆" & contents & "▓"
                End If
            ElseIf URL.IndexOf("bookge") > 0 Then
                If Content.IndexOf("书籍列表") > -1 Then
                    Content = Content.Replace(vbCr, "")
                    Content = Content.Replace(vbLf, "")
                    ' The row pattern includes the exact run of spaces between "<tr>" and the
                    ' first cell, so it only matches rows with that indentation once line breaks
                    ' are gone.
                    myPattern = "<tr>    <td height=""22"">.*?</tr>".ToLower
                    myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                    iMatchCol = 0
                    iEnd = myMatchCollection.Count - 1
                    While (iMatchCol <= iEnd)
                        mString = myMatchCollection(iMatchCol).Value
                        BookList = BookList & myMatchCollection(iMatchCol).Value & "▓"
                        iMatchCol = iMatchCol + 1
                    End While
                    For Each bookst As String In BookList.Split("▓")
                        Dim strBook As String = bookst
                        If strBook.Trim <> "" Then
                            strMr = ""
                            myPattern = "href="".*?"">".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(strBook)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            ' The loop starts at 3 but reads index 2, so it runs at most once,
                            ' only when the row has at least four hrefs, and takes the third.
                            ' getLink then gives that href's directory, and "/List.htm" is
                            ' appended; getResult later strips that suffix off again.
                            For i = 3 To iEnd
                                Dim strHref As String = myMatchCollection(2).Value
                                strMr = getLink(strHref) & "/List.htm"
                                Exit For
                            Next
                            myPattern = ">.*?</td>".ToLower()
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(strBook)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            iMatchCol = 0
                            strBook = ""
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                ' Square brackets are removed before stripping so bracketed labels
                                ' do not survive into the fields; every cell is trimmed and
                                ' followed by "|".
                                strBook = strBook & getNoHtmlText("<" & myMatchCollection(iMatchCol).Value.Replace("[", "").Replace("]", "")).Trim & "|"
                                iMatchCol = iMatchCol + 1
                            End While
                            Dim myArray() As String = strBook.Split("|")
                            ' Needs six fields: field 1 leads, fields 3, 0, 2 and 4 fill the
                            ' details, and field 5 is the description.
                            strSplitResult = strSplitResult & myArray(1) & "  [ " & myArray(3) & " | 网络原创 " & myArray(0) & " | 最新章节 >>> " & myArray(2) & "|" & myArray(4) & " ]◆" & strMr & "◆" & myArray(5) & "▓"
                        End If
                    Next
                Else
                    ' Same label splitting as the detail-page handling in the previous branch,
                    ' with the same index layout and the same failure when the title has no "-".
                    Dim myArray() As String
                    Content = Content.Replace("▓", "")
                    Content = Content.Replace("类&nbsp;&nbsp;&nbsp; 别：", "▓")
                    Content = Content.Replace("作&nbsp;&nbsp;&nbsp; 者：", "▓")
                    Content = Content.Replace("管 理 员：", "▓")
                    Content = Content.Replace("全文长度：", "▓")
                    Content = Content.Replace("最后更新：", "▓")
                    Content = Content.Replace("文章状态：", "▓")
                    Content = Content.Replace("内容简介：", "▓")
                    Content = Content.Replace("最近章节：", "▓")
                    Content = Content.Replace("本书版主：", "▓")
                    Content = Content.Replace("点击阅读", "▓")
                    myArray = Content.Split("▓")
                    Dim BookContents0 As String = ""
                    Dim tea As String = getNoHtmlText(myArray(1))
                    Dim dates As String = getNoHtmlText(myArray(2))
                    Dim bookName As String = getNoHtmlText(getMidString(myArray(0), "<title>", "</title>"))
                    bookName = Microsoft.VisualBasic.Left(bookName, bookName.IndexOf("-"))
                    Dim contents As String = getNoHtmlText(myArray(7)).Replace(vbCr, "").Replace(vbLf, "")
                    Dim links As String = getMidString(myArray(8), "href=""", ".html"">") & ".html"
                    links = Microsoft.VisualBasic.Left(links, links.LastIndexOf("/")) & "/index.html"
                    Dim Ztype As String = getNoHtmlText(myArray(5))
                    Dim childType As String = getNoHtmlText(myArray(8))
                    strSplitResult = strSplitResult & bookName & " [ " & dates & " | " & tea & "|" & childType & "|" & Ztype & " ]◆" & links & "◆" & contents & "▓"
                End If

            End If
        Catch ex As Exception
            ' Any exception in the branches above lands here, so one malformed block stops parsing
            ' of everything after it; the caller still receives the records already joined.
            MsgBox("getRsult" & ex.Message)
        End Try
        Return strSplitResult
    End Function
    ''' <summary>
    ''' Parses one site's chapter list (Type "list") into "title◆url◆date◆size▓" records, or one
    ''' chapter page (Type "content") into its text. When a content page has no text block, the
    ''' result is "images:▓" followed by "▓"-terminated picture URLs, so callers can tell picture
    ''' chapters from prose by that prefix. Any other Type returns "". The site is picked by the
    ''' same URL substring tests as getBookInfo, with extra branches at the end.
    ''' </summary>
    Public Function getBookChap(ByVal URL As String, ByVal Content As String, ByVal Type As String) As String
        Dim strSplitResult As String = ""
        Try
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            Dim mString As String = ""
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            ' Lowercasing here means all chapter URLs and text returned are lowercase, and the
            ' literals below are lowered so they keep matching.
            Content = Content.ToLower
            If URL.IndexOf("xiaoshuo520") > 0 Then
                Select Case Type
                    Case "list"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        myPattern = "<li><a href=.*?</a></li>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            ' getResult receives the same URL and picks its own branch from it, so
                            ' the two methods must agree on the substring tests for list items to
                            ' get absolute links.
                            strSplitResult = strSplitResult & getResult(myMatchCollection(iMatchCol).Value, URL) & "▓"
                            iMatchCol = iMatchCol + 1
                        End While
                    Case "content"
                        ' CR and LF each become "<br>" rather than being deleted. The line
                        ' structure survives as markup while the text block can still be matched
                        ' on a single line; a CRLF pair yields two breaks.
                        Content = Content.Replace(vbCr, "<br>")
                        Content = Content.Replace(vbLf, "<br>")
                        ' The backslash-wrapped form of the domain is removed before the bare
                        ' form; the other order would leave the backslashes behind.
                        Content = Content.Replace("\\xiaoshuo520.com\\", "")
                        Content = Content.Replace("xiaoshuo520.com", "")
                        Content = Content.Replace("<DIV id=""BookText"">".ToLower, "<DIV id=BookText>".ToLower)
                        Content = Content.Replace("<div style=""display:none"">".ToLower, "<div style='display:none'>".ToLower)
                        ' Hidden divs are deleted from Content before the chapter block is looked
                        ' for, so hidden filler text inside the chapter never reaches the result.
                        ' Each match stops at the first closing div, and Replace removes every
                        ' copy of the matched text.
                        myPattern = "<div style='display:none'>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            Content = Content.Replace(mString, "")
                            iMatchCol = iMatchCol + 1
                        End While
                        ' Only the first text block is used: the loop ends after one pass.
                        myPattern = "<DIV id=BookText>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = getNoHtmlText(myMatchCollection(iMatchCol).Value)
                            iMatchCol = iMatchCol + 1
                            Exit While
                        End While
                        ' An empty text block means the chapter is published as pictures, so the
                        ' image sources are collected instead. With no images either, the result
                        ' is just "images:▓".
                        If strSplitResult.Trim = "" Then
                            strSplitResult = ""
                            myPattern = "<img src=""http://.*?</div>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                ' Each source is the text between '<img src="' and the next quote
                                ' followed by a space, so a src that is the last attribute before
                                ' ">" is not found.
                                strSplitResult = strSplitResult & getMidString(myMatchCollection(iMatchCol).Value, "<img src=""", """ ") & "▓"
                                iMatchCol = iMatchCol + 1
                            End While
                            strSplitResult = "images:▓" & strSplitResult
                        End If
                End Select
            ElseIf URL.IndexOf("86zw") > 0 Then
                Select Case Type
                    Case "list"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        myPattern = "<li><a href=.*?</a></li>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = strSplitResult & getResult(myMatchCollection(iMatchCol).Value, URL) & "▓"
                            iMatchCol = iMatchCol + 1
                        End While
                    Case "content"
                        Content = Content.Replace(vbCr, "<br>")
                        Content = Content.Replace(vbLf, "<br>")
                        Content = Content.Replace("\\86zw.com\\", "")
                        Content = Content.Replace("86zw.com", "")
                        Content = Content.Replace("<DIV id=""BookText"">".ToLower, "<DIV id=BookText>".ToLower)
                        Content = Content.Replace("<div style=""display:none"">".ToLower, "<div style='display:none'>".ToLower)
                        myPattern = "<div style='display:none'>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            Content = Content.Replace(mString, "")
                            iMatchCol = iMatchCol + 1
                        End While
                        myPattern = "<DIV id=BookText>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = getNoHtmlText(myMatchCollection(iMatchCol).Value)
                            iMatchCol = iMatchCol + 1
                            Exit While
                        End While
                        If strSplitResult.Trim = "" Then
                            strSplitResult = ""
                            myPattern = "<img src=""http://.*?</div>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                strSplitResult = strSplitResult & getMidString(myMatchCollection(iMatchCol).Value, "<img src=""", """ ") & "▓"
                                iMatchCol = iMatchCol + 1
                            End While
                            strSplitResult = "images:▓" & strSplitResult
                        End If
                End Select
            ElseIf URL.IndexOf("pashu") > 0 Then
                Select Case Type
                    Case "list"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        myPattern = "<li><a href=.*?</a></li>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = strSplitResult & getResult(myMatchCollection(iMatchCol).Value, URL) & "▓"
                            iMatchCol = iMatchCol + 1
                        End While
                    Case "content"
                        ' Unlike the first two branches, line breaks are deleted rather than
                        ' turned into "<br>", so paragraph breaks survive only where the page
                        ' marks them up.
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        Content = Content.Replace("\\pashu.org\\", "")
                        Content = Content.Replace("pashu.org", "")
                        ' The two banner sentences are removed before the bare domain below.
                        ' Removing the domain first would break them up so they no longer match,
                        ' and their remaining text would stay in the chapter.
                        Content = Content.Replace("爬书网(www.pashu8.com)－最好的电子书下载网站", "")
                        Content = Content.Replace("爬书网www.pashu8.com－最好的电子书下载网站", "")
                        Content = Content.Replace("www.pashu8.com", "")
                        Content = Content.Replace("<DIV id=""BookText"">".ToLower, "<DIV id=BookText>".ToLower)
                        Content = Content.Replace("<div style=""display:none"">".ToLower, "<div style='display:none'>".ToLower)
                        myPattern = "<div style='display:none'>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            Content = Content.Replace(mString, "")
                            iMatchCol = iMatchCol + 1
                        End While
                        myPattern = "<DIV id=BookText>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = getNoHtmlText(myMatchCollection(iMatchCol).Value)
                            iMatchCol = iMatchCol + 1
                            Exit While
                        End While
                        If strSplitResult.Trim = "" Then
                            strSplitResult = ""
                            ' Picture chapters here use centred image divs with site-relative
                            ' sources, so each source is prefixed with the site root literal to
                            ' make it absolute.
                            myPattern = "<div align=""center""><img.*?</div>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                strSplitResult = strSplitResult & "http://www.pashu.org" & getMidString(myMatchCollection(iMatchCol).Value, "<img src=""", """ ") & "▓"
                                iMatchCol = iMatchCol + 1
                            End While
                            If strSplitResult.Trim = "" Then
                                mString = ""
                            End If
                            strSplitResult = "images:▓" & strSplitResult
                        End If
                End Select
            ElseIf URL.IndexOf("bingdi") > 0 Then
                Select Case Type
                    Case "list"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        myPattern = "<li><a href=.*?</a></li>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = strSplitResult & getResult(myMatchCollection(iMatchCol).Value, URL) & "▓"
                            iMatchCol = iMatchCol + 1
                        End While
                    Case "content"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        Content = Content.Replace("\\bingdi.com\\", "")
                        Content = Content.Replace("bingdi.com", "")
                        Content = Content.Replace("<DIV id=""BookText"">".ToLower, "<DIV id=BookText>".ToLower)
                        Content = Content.Replace("<div style=""display:none"">".ToLower, "<div style='display:none'>".ToLower)
                        myPattern = "<div style='display:none'>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            Content = Content.Replace(mString, "")
                            iMatchCol = iMatchCol + 1
                        End While
                        myPattern = "<DIV id=BookText>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = getNoHtmlText(myMatchCollection(iMatchCol).Value)
                            iMatchCol = iMatchCol + 1
                            Exit While
                        End While
                        If strSplitResult.Trim = "" Then
                            strSplitResult = ""
                            ' Sources starting with "/uploadphoto" are relative, so the site root
                            ' literal is put in front of each.
                            myPattern = "<img src=""/uploadphoto.*?</div>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                strSplitResult = strSplitResult & "http://www.bingdi.com" & getMidString(myMatchCollection(iMatchCol).Value, "<img src=""", """ ") & "▓"
                                iMatchCol = iMatchCol + 1
                            End While
                            If strSplitResult.Trim = "" Then
                                mString = ""
                            End If
                            strSplitResult = "images:▓" & strSplitResult
                        End If
                End Select
            ElseIf URL.IndexOf("shulu") > 0 Then
                Select Case Type
                    Case "list"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        myPattern = "<li><a href=.*?</a></li>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = strSplitResult & getResult(myMatchCollection(iMatchCol).Value, URL) & "▓"
                            iMatchCol = iMatchCol + 1
                        End While
                    Case "content"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        Content = Content.Replace("\\pashu.org\\", "")
                        Content = Content.Replace("pashu.org", "")
                        Content = Content.Replace("<DIV id=""BookText"">".ToLower, "<DIV id=BookText>".ToLower)
                        Content = Content.Replace("<div style=""display:none"">".ToLower, "<div style='display:none'>".ToLower)
                        myPattern = "<div style='display:none'>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            Content = Content.Replace(mString, "")
                            iMatchCol = iMatchCol + 1
                        End While
                        myPattern = "<DIV id=BookText>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = getNoHtmlText(myMatchCollection(iMatchCol).Value)
                            iMatchCol = iMatchCol + 1
                            Exit While
                        End While
                        If strSplitResult.Trim = "" Then
                            strSplitResult = ""
                            myPattern = "<img src=""http://.*?</div>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                strSplitResult = strSplitResult & getMidString(myMatchCollection(iMatchCol).Value, "<img src=""", """ ") & "▓"
                                iMatchCol = iMatchCol + 1
                            End While
                            If strSplitResult.Trim = "" Then
                                mString = ""
                            End If
                            strSplitResult = "images:▓" & strSplitResult
                        End If
                End Select
            ElseIf URL.IndexOf("bookge") > 0 Then
                Select Case Type
                    Case "list"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        ' Chapter entries on this site are left-aligned divs rather than list
                        ' items, so getResult receives one div per chapter.
                        myPattern = "<div align=""left"">.*?</div>".ToLower
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = strSplitResult & getResult(myMatchCollection(iMatchCol).Value, URL) & "▓"
                            iMatchCol = iMatchCol + 1
                        End While
                    Case "content"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        Content = Content.Replace("\\bookge.com\\", "")
                        Content = Content.Replace("bookge.com", "")
                        Content = Content.Replace("<DIV id=""BookText"">".ToLower, "<DIV id=BookText>".ToLower)
                        Content = Content.Replace("<div style=""display:none"">".ToLower, "<div style='display:none'>".ToLower)
                        myPattern = "<div style='display:none'>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            Content = Content.Replace(mString, "")
                            iMatchCol = iMatchCol + 1
                        End While
                        ' Matches the normalised tag without requiring ">" right after the id, so
                        ' extra attributes after it are allowed.
                        myPattern = "<div id=booktext.*?</div>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = getNoHtmlText(myMatchCollection(iMatchCol).Value)
                            iMatchCol = iMatchCol + 1
                            Exit While
                        End While
                        If strSplitResult.Trim = "" Then
                            strSplitResult = ""
                            myPattern = "<div align=""center""><img.*?</div>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                ' The relative image path is prefixed with the site root literal
                                ' to form an absolute URL.
                                strSplitResult = strSplitResult & "http://www.bookge.com" & getMidString(mString, "<img src=""", """ ") & "▓"
                                iMatchCol = iMatchCol + 1
                            End While
                            If strSplitResult.Trim = "" Then
                                mString = ""
                            End If
                            strSplitResult = "images:▓" & strSplitResult
                        End If

                End Select
            ElseIf URL.IndexOf("shulou") > 0 Then
                Select Case Type
                    Case "list"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        myPattern = "<li><a href=.*?</a></li>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = strSplitResult & getResult(myMatchCollection(iMatchCol).Value, URL) & "▓"
                            iMatchCol = iMatchCol + 1
                        End While
                    Case "content"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        Content = Content.Replace("\\shulou.com\\", "")
                        Content = Content.Replace("shulou.com", "")
                        Content = Content.Replace("<DIV id=""BookText"">".ToLower, "<DIV id=BookText>".ToLower)
                        Content = Content.Replace("<div style=""display:none"">".ToLower, "<div style='display:none'>".ToLower)
                        myPattern = "<div style='display:none'>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            Content = Content.Replace(mString, "")
                            iMatchCol = iMatchCol + 1
                        End While
                        myPattern = "<DIV id=BookText>.*?</DIV>".ToLower()
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = getNoHtmlText(myMatchCollection(iMatchCol).Value)
                            iMatchCol = iMatchCol + 1
                            Exit While
                        End While
                        ' Besides an empty block, text that still carries an "img]/downfile/"
                        ' marker is treated as a picture chapter and replaced by the image list.
                        If strSplitResult.Trim = "" Or strSplitResult.IndexOf("img]/downfile/") > -1 Then
                            strSplitResult = ""
                            myPattern = "<div class=""divimage"">.*?</div>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                strSplitResult = strSplitResult & getMidString(myMatchCollection(iMatchCol).Value, "<img src=""", """ ").Replace("http://img./", "http://www.shulou.com/") & "▓"
                                iMatchCol = iMatchCol + 1
                            End While
                            If strSplitResult.Trim = "" Then
                                mString = ""
                            End If
                            strSplitResult = "images:▓" & strSplitResult
                        End If
                End Select
            ElseIf URL.IndexOf("niubb") > 0 Then
                Select Case Type
                    Case "list"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        ' Each chapter is a table cell holding a single anchor, so the cell text
                        ' becomes the title in getResult.
                        myPattern = "<td><a href="".*?</a></td>".ToLower
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = strSplitResult & getResult(myMatchCollection(iMatchCol).Value, URL) & "▓"
                            iMatchCol = iMatchCol + 1
                        End While
                    Case "content"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        ' Watermark strings are removed longest first so that a shorter one does
                        ' not split a longer one before the longer one is matched.
                        Content = Content.Replace("www.00ks.com首发", "")
                        Content = Content.Replace("www.00ks.com", "")
                        Content = Content.Replace("00ks.com", "")
                        Content = Content.Replace("www.wanshulou.com", "")
                        Content = Content.Replace("www.dawenxue.com", "")
                        Content = Content.Replace("www.niubb.net", "")
                        ' The text block must end with "</div>" immediately followed by
                        ' "<center>".
                        myPattern = "<div class=""txt"" id=""zoom"">.*?</div><center>".ToLower
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            ' A text block that contains an image div is treated as a picture
                            ' chapter: the result stays empty and the loop exits, so the fallback
                            ' below runs.
                            If mString.IndexOf("<div class=""divimage""><img src=""") > -1 Then
                                strSplitResult = ""
                                Exit While
                            Else
                                strSplitResult = getNoHtmlText(mString)
                            End If
                            iMatchCol = iMatchCol + 1
                            Exit While
                        End While
                        ' Text that contains either of the two boilerplate phrases is the site's
                        ' recommendation panel rather than chapter text, so it is also replaced by
                        ' the image list.
                        If strSplitResult.Trim = "" Or strSplitResult.IndexOf("牛bb小说阅读网向您推荐") > -1 Or strSplitResult.IndexOf("其他书友正在浏览") > -1 Then
                            strSplitResult = ""
                            myPattern = "<div class=""divimage""><img.*?</div>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                strSplitResult = strSplitResult & "http://www.niubb.net" & getMidString(mString, "<img src=""", """ ").Replace("http://", "") & "▓"
                                iMatchCol = iMatchCol + 1
                            End While
                            If strSplitResult.Trim = "" Then
                                mString = ""
                            End If
                            strSplitResult = "images:▓" & strSplitResult
                        End If
                End Select
            ElseIf URL.IndexOf("sina") > 0 Then
                Select Case Type
                    Case "list"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        ' Chapter links preceded by eight spaces lose their opening text here, so
                        ' the pattern below only picks up chapter links written without that
                        ' indentation.
                        Content = Content.Replace("        <a href=""chapter_", "")
                        myPattern = "<a href=""chapter_.*?</a></li>".ToLower
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = strSplitResult & getResult(myMatchCollection(iMatchCol).Value, URL) & "▓"
                            iMatchCol = iMatchCol + 1
                        End While
                    Case "content"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        ' Each content block ends at "</p></div>", the first closing paragraph
                        ' directly followed by a closing div.
                        myPattern = "<div id=""conttxt"".*?</p></div>".ToLower
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            ' When the block contains an image, its ".jpg" source is put first in
                            ' the result, prefixed with "图：" and followed by a line break. The
                            ' block's text is appended after it.
                            If mString.IndexOf("src=""") > -1 Then
                                strSplitResult = getMidString(mString, "src=""", ".jpg""")
                                If strSplitResult <> "" Then strSplitResult = strSplitResult & ".jpg"
                                If strSplitResult = "" Then
                                    strSplitResult = getMidString(mString, "src=""", ".gif""")
                                    If strSplitResult <> "" Then strSplitResult = strSplitResult & ".gif"
                                End If
                                If strSplitResult <> "" Then
                                    strSplitResult = "图：" & strSplitResult & vbCrLf
                                End If
                            End If
                            ' Seven non-breaking spaces are added at the start of every paragraph
                            ' to indent it in the final text.
                            mString = mString.Replace("<p>", "<p>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
                            strSplitResult = strSplitResult & getNoHtmlText(mString)
                            iMatchCol = iMatchCol + 1

                            Exit While
                        End While
                        If strSplitResult.Trim = "" Then
                            strSplitResult = ""
                            myPattern = "<img src=""http://.*?</div>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                strSplitResult = strSplitResult & getMidString(myMatchCollection(iMatchCol).Value, "<img src=""", """ ") & "▓"
                                iMatchCol = iMatchCol + 1
                            End While
                            If strSplitResult.Trim = "" Then
                                mString = ""
                            End If
                            strSplitResult = "images:▓" & strSplitResult
                        End If
                End Select
            ElseIf URL.IndexOf("douban") > 0 Then

                Select Case Type
                    Case "list"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        ' Each review teaser is one list block. The running number plus ". " goes
                        ' in front of the getResult record, so the first record starts "1. ".
                        myPattern = "<ul class=""tlst clearfix"".*?</ul>".ToLower
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strSplitResult = strSplitResult & (iMatchCol + 1) & ". " & getResult(myMatchCollection(iMatchCol).Value, URL) & "▓"
                            iMatchCol = iMatchCol + 1
                        End While
                    Case "content"
                        Content = Content.Replace(vbCr, "")
                        Content = Content.Replace(vbLf, "")
                        Dim strR As String = ""
                        ' All review blocks on the page are concatenated into strR before being
                        ' split into sections.
                        myPattern = "<div class=""piir hreview"">.*?</div></div>".ToLower
                        myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                        iMatchCol = 0
                        iEnd = myMatchCollection.Count - 1
                        While (iMatchCol <= iEnd)
                            mString = myMatchCollection(iMatchCol).Value
                            strR += mString
                            iMatchCol = iMatchCol + 1
                        End While
                        Dim tmpR As String = strR
                        ' The three span classes mark separate parts of a review, so each becomes
                        ' "▓", and every part is stripped and written on its own line below.
                        tmpR = tmpR.Replace("<span class=""mn"">", "▓")
                        tmpR = tmpR.Replace("<span class=""pl2"">", "▓")
                        tmpR = tmpR.Replace("<span class=""pl"">", "▓")
                        strSplitResult = ""
                        Dim Str1 As String
                        For Each Str1 In tmpR.Split("▓"c)
                            Dim tmstr1 As String = Str1
                            Dim tmstr2 As String = getNoHtmlText(tmstr1)
                            ' Each part is cut before the first of the two trailing prompt
                            ' phrases, checked in this order, so the voting and reply prompts do
                            ' not appear in the text.
                            If tmstr2.IndexOf("你认为这篇评论") > -1 Then
                                strSplitResult = strSplitResult & Microsoft.VisualBasic.Left(tmstr2, tmstr2.IndexOf("你认为这篇评论")) & vbCrLf
                            ElseIf tmstr2.IndexOf("我来回应") > -1 Then
                                strSplitResult = strSplitResult & Microsoft.VisualBasic.Left(tmstr2, tmstr2.IndexOf("我来回应")) & vbCrLf
                            Else
                                strSplitResult = strSplitResult & tmstr2 & vbCrLf
                            End If
                        Next Str1
                        If strSplitResult.Trim = "" Then
                            strSplitResult = ""
                            myPattern = "<img src=""http://.*?</div>".ToLower
                            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                            iMatchCol = 0
                            iEnd = myMatchCollection.Count - 1
                            While (iMatchCol <= iEnd)
                                mString = myMatchCollection(iMatchCol).Value
                                strSplitResult = strSplitResult & getMidString(myMatchCollection(iMatchCol).Value, "<img src=""", """ ") & "▓"
                                iMatchCol = iMatchCol + 1
                            End While
                            If strSplitResult.Trim = "" Then
                                mString = ""
                            End If
                            strSplitResult = "images:▓" & strSplitResult
                        End If
                End Select
            End If
        Catch ex As Exception
            MsgBox("getRsult" & ex.Message)
        End Try
        ' Content results always go through getNoHtmlText and getNoSpaceRow, including the
        ' "images:▓" list and the "" left after an exception. As built, the image list holds no
        ' line feeds, so getNoSpaceRow treats it as a single line.
        If Type = "content" Then
            strSplitResult = getNoHtmlText(strSplitResult)
            Dim mS As String = strSplitResult
            strSplitResult = getNoSpaceRow(mS)
        End If
        Return strSplitResult
    End Function
    ''' <summary>
    ''' Splits on line feeds only, drops lines that are empty or all whitespace, and ends every kept
    ''' line with two line feeds. "a\n\n  \nb" becomes "a\n\nb\n\n". A carriage return stays at the
    ''' end of its line, and a line made only of "\r" is dropped by Trim.
    ''' </summary>
    Private Function getNoSpaceRow(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        For Each str As String In Content.Split(vbLf.ToCharArray)
            Dim st As String = str
            If st.Trim <> "" Then
                strSplitResult = strSplitResult & st & vbLf & vbLf
            End If
        Next str
        Return strSplitResult
    End Function
#End Region
#Region "百度音乐"
    ''' <summary>
    ''' Returns one "▓"-terminated entry per link cell, using the text between the first "&gt;" and
    ''' the next "&lt;".
    ''' </summary>
    Public Function getBaiduList(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Try
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            Content = Content.ToLower
            If Not Content = "" Then
                myPattern = "target=_blank>.*?</A></TD>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                ' Starts at index 1, so the first matching cell on the page is always skipped; a
                ' page with one match returns "".
                iMatchCol = 1
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    strSplitResult = strSplitResult & getMidString(myMatchCollection(iMatchCol).Value, ">", "<") & "▓"
                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getBaiduList" & ex.Message)
        End Try
        Return strSplitResult
    End Function
#End Region
#Region "QQ音乐"
    ''' <summary>
    ''' Each result row runs from a class attribute on "&lt;tr" up to two tab characters followed by
    ''' "&lt;/tr&gt;". Only CR and LF are removed, so the tabs the pattern needs are kept. Case is
    ''' left alone here, and IgnoreCase is what lets the pattern match.
    ''' </summary>
    Public Function getQQsosoList(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Content = Content.Replace(vbCr, "")
        Content = Content.Replace(vbLf, "")
        Try
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            If Not Content = "" Then
                myPattern = "<tr class="".*?" & vbTab & vbTab & "</tr>"
                Dim tx As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                myMatchCollection = tx.Matches(Content)
                ' The first matching row is skipped, so a page with only one row yields "".
                iMatchCol = 1
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    strSplitResult = strSplitResult & getSOSOResult(mString) & getMidString(mString, "qqdl://", """ onclick=""javascript") & "▓"
                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getBaiduList" & ex.Message)
        End Try
        Return strSplitResult
    End Function
    ''' <summary>
    ''' Returns the stripped text of each div in the row followed by "◆", leaving out empty ones.
    ''' </summary>
    Public Function getSOSOResult(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Try
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            If Not Content = "" Then
                myPattern = "<div.*?</div>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                ' Count - 2 leaves the last div out: with five divs only indices 0 to 3 are used,
                ' and with one div or none the loop does not run.
                iEnd = myMatchCollection.Count - 2
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    ' The match starts at "<div", and the extra "<" in front is part of what
                    ' getNoHtmlText receives.
                    mString = getNoHtmlText("<" & mString)
                    If mString.Trim <> "" Then
                        strSplitResult = strSplitResult & mString & "◆"
                    End If
                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getSOSOResult" & ex.Message)
        End Try
        Return strSplitResult
    End Function
#End Region
#Region "标准的日期排序"
    ''' <summary>
    ''' Collects every anchor text on the page in order, one "▓"-terminated entry each, skipping
    ''' anchors whose text is blank.
    ''' </summary>
    Public Function getBaiduMusic(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Try
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            Content = Content.ToLower
            ' The replacement runs after lowercasing, so the lowercase literal matches. It lets
            ' quoted and unquoted target attributes fit the single pattern below.
            Content = Content.Replace("target=""_blank"">", "target=_blank>")
            If Not Content = "" Then
                myPattern = "target=_blank>.*?</A>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    mString = getNoHtmlText("<" & mString)
                    If mString.Trim <> "" Then
                        strSplitResult = strSplitResult & mString & "▓"
                    End If
                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getBaiduList" & ex.Message)
        End Try
        Return strSplitResult
    End Function
#End Region
#Region "解析百度新闻值"

    ''' <summary>
    ''' Type "" selects one result-block layout and any other value selects the bullet-list layout.
    ''' Each block becomes "href◆◆text" through GetBaiduValue, and records end with "▓".
    ''' </summary>
    Public Function GetBaiduNews(ByVal Content As String, ByVal Type As String) As String
        Dim strdate As String = ""
        Content = Content.Replace(vbCr, "")
        Content = Content.Replace(vbLf, "")
        Content = Content.ToLower
        Try
            Dim myPattern As String = ""
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            myMatchCollection = Nothing
            Dim iMatchCol As Integer
            Dim iEnd As Integer
            iMatchCol = 0
            iEnd = 0
            If Not Content = "" Then

                Select Case Type
                    Case ""
                        myPattern = "<div class=""fcs"">.*?></div>".ToLower
                    Case Else
                        myPattern = "<div>&#8226;.*?</font></a><br></div>".ToLower

                End Select
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    ' GetBaiduValue reads the first href match without checking, so a block
                    ' without one throws. The exception ends the loop, but records already added
                    ' are returned.
                    strdate = strdate & GetBaiduValue(mString) & "▓"
                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getBaiduNews" & ex.Message)
        End Try
        Return strdate
    End Function
    ''' <summary>
    ''' Same block patterns and flow as GetBaiduNews; only the per-block helper differs, and that
    ''' helper's code is the same.
    ''' </summary>
    Public Function GetGoogleNews(ByVal Content As String, ByVal Type As String) As String
        Dim strdate As String = ""
        Content = Content.Replace(vbCr, "")
        Content = Content.Replace(vbLf, "")
        Content = Content.ToLower
        Try
            Dim myPattern As String = ""
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            myMatchCollection = Nothing
            Dim iMatchCol As Integer
            Dim iEnd As Integer
            iMatchCol = 0
            iEnd = 0
            If Not Content = "" Then

                Select Case Type
                    Case ""
                        myPattern = "<div class=""fcs"">.*?></div>".ToLower
                    Case Else
                        myPattern = "<div>&#8226;.*?</font></a><br></div>".ToLower

                End Select
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    strdate = strdate & GetGoogleValue(mString) & "▓"
                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getBaiduNews" & ex.Message)
        End Try
        Return strdate
    End Function
    ''' <summary>
    ''' Returns the source of the first image followed by ' border="0"', or "" when there is none;
    ''' the loop always exits after one pass.
    ''' </summary>
    Public Function GetBaiduNewsValue(ByVal Content As String) As String
        Dim strValue As String = ""
        Content = Content.ToLower
        Try
            Dim myPattern As String = ""
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            myMatchCollection = Nothing
            Dim iMatchCol As Integer
            Dim iEnd As Integer
            iMatchCol = 0
            iEnd = 0
            If Not Content = "" Then
                myPattern = "<img src=.*?border=""0""".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    strValue = strValue & getMidString(mString, "src=""", """ border=""0""")
                    Exit While
                End While
            End If
        Catch ex As Exception
            MsgBox("getBaiduList" & ex.Message)
        End Try
        Return strValue
    End Function
#End Region
#Region "获取谷歌搜索结果"
    Private Function GetGoogleValue(ByVal Content As String) As Object
        Dim strGoogle As String = ""
        ' Every "<p>" becomes a double quote before matching and stripping, so the text after "◆◆"
        ' has quotes where paragraphs started.
        Content = Content.Replace("<p>", """")
        Dim myPattern As String = ""
        Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
        myMatchCollection = Nothing
        Dim iMatchCol As Integer
        Dim iEnd As Integer
        iMatchCol = 0
        iEnd = 0
        If Not Content = "" Then
            myPattern = "a href=.*?mon=""ph"" target=_blank".ToLower
            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)

            Dim strH As String = myMatchCollection(0).Value.Replace("mon=""ph"" target=_blank", "")
            strH = strH.Replace("a href=", "")
            strGoogle = strH & "◆◆" & getNoHtmlText(Content)
        End If
        Return strGoogle
    End Function
    ''' <summary>
    ''' Same code as GetGoogleValue, so the two produce the same output for the same block.
    ''' </summary>
    Private Function GetBaiduValue(ByVal Content As String) As Object
        Dim strBaidu As String = ""
        Content = Content.Replace("<p>", """")
        Dim myPattern As String = ""
        Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
        myMatchCollection = Nothing
        Dim iMatchCol As Integer
        Dim iEnd As Integer
        iMatchCol = 0
        iEnd = 0
        If Not Content = "" Then
            myPattern = "a href=.*?mon=""ph"" target=_blank".ToLower
            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)

            Dim strH As String = myMatchCollection(0).Value.Replace("mon=""ph"" target=_blank", "")
            strH = strH.Replace("a href=", "")
            strBaidu = strH & "◆◆" & getNoHtmlText(Content)
        End If
        Return strBaidu
    End Function
#End Region
#Region "获取起点小说"
    ''' <summary>
    ''' Each book row becomes a "|"-joined line from getQianDianValue; rows it cannot read come back
    ''' empty and are left out.
    ''' </summary>
    Public Function getQiDianList(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Content = Content.ToLower
        Content = Content.Replace(vbCr, "")
        Content = Content.Replace(vbLf, "")
        ' Rows marked "sw1" are renamed to "sw2" so both row styles are caught by the single
        ' pattern below.
        Content = Content.Replace("""sw1""", """sw2""")
        Try
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            Content = Content.ToLower
            If Not Content = "" Then
                ' A row ends at "</div>", eight spaces, and "</div>"; this depends on the page's
                ' indentation after the line breaks are removed.
                myPattern = "<div class=""sw2"">.*?</div>        </div>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    mString = getQianDianValue(mString)
                    If mString.Trim <> "" Then
                        strSplitResult = strSplitResult & mString & "▓"
                    End If
                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getQiDianList" & ex.Message)
        End Try
        Return strSplitResult
    End Function
    Public Function getBookImage(ByVal Content As String) As String
        Dim strSplitResult As String = ""

        Content = Content.ToLower
        Try
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            Content = Content.ToLower
            If Not Content = "" Then
                myPattern = """,""http://.*?.jpg".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    mString = mString.Replace(""",""", "")
                    If mString.IndexOf("""") < 0 Then strSplitResult = strSplitResult & mString & "▓"

                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getBookImage" & ex.Message)
        End Try
        Return strSplitResult
    End Function
    ''' <summary>
    ''' Reads a book row by position: every "&gt;…&lt;" text run is one match, and fixed indices
    ''' pick the fields in the order 11, 30, 24, 6, an empty field, 14, 33. The guard only requires
    ''' 23 matches, so a row with 23 to 33 matches throws on the higher indices. The empty Catch
    ''' then returns "", and getQiDianList drops the row.
    ''' </summary>
    Private Function getQianDianValue(ByVal Content As String)
        Dim strSplitResult As String
        strSplitResult = ""
        Try
            If Content.Trim = "" Then
            Else
                Dim mString As String
                mString = ">.*?<"
                Dim tbResume1 As New System.Text.RegularExpressions.Regex(mString, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection = tbResume1.Matches(Content)
                Dim iMatchCol As Integer
                Dim iEnd As Integer
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                If myMatchCollection.Count > 22 Then
                    strSplitResult = myMatchCollection(11).Value.Replace(">", "").Replace("<", "").Trim & "|" & myMatchCollection(30).Value.Replace(">", "").Replace("<", "").Trim & "|" & myMatchCollection(24).Value.Replace(">", "").Replace("<", "").Trim & "|" & myMatchCollection(6).Value.Replace(">", "").Replace("<", "").Trim & "||" & myMatchCollection(14).Value.Replace(">", "").Replace("<", "").Trim & "|" & myMatchCollection(33).Value.Replace(">", "").Replace("<", "").Trim
                Else
                    strSplitResult = ""
                End If
            End If

        Catch ex As Exception
        End Try
        Return strSplitResult
    End Function
    ''' <summary>
    ''' Every link cell that ends with "条&lt;/a&gt;&lt;/td&gt;" starts a candidate download row.
    ''' getDownload turns it into a "|"-joined record, and rows it rejects come back "" and are
    ''' skipped.
    ''' </summary>
    Public Function getSouGouList(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Content = Content.ToLower
        Try
            Content = Content.Replace(vbCr, "")
            Content = Content.Replace(vbLf, "")
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            Content = Content.ToLower
            If Not Content = "" Then
                myPattern = "href="".*?条</a></td>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    Dim strLink As String = getDownload(mString)
                    If strLink <> "" Then
                        ' getDownload is run a second time on the same text here and gives the
                        ' same string as strLink.
                        strSplitResult = strSplitResult & getDownload(mString) & "▓"
                    End If
                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getBaiduList" & ex.Message)
        End Try
        Return strSplitResult
    End Function

    ''' <summary>
    ''' Returns the first quoted item between '["' and '"]' in the "furlarr=" script assignment, or
    ''' "" when the page has none.
    ''' </summary>
    Public Function getSouGouLink(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Content = Content.ToLower
        Try
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            Content = Content.ToLower
            If Not Content = "" Then
                myPattern = "furlArr=.*?;".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                If myMatchCollection.Count > 0 Then
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    strSplitResult = getMidString(mString, "[""", """]")

                End If
            End If
        Catch ex As Exception
            MsgBox("getSouGouLink" & ex.Message)
        End Try
        Return strSplitResult
    End Function
    ''' <summary>
    ''' Builds "link|name|type|date|size|count" from one download row. Returns "" unless the row
    ''' splits into exactly five cells and a link is found.
    ''' </summary>
    Private Function getDownload(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Try
            ' Double quotes become single quotes so the markers used below ("href='", "'") match
            ' whichever quote style the page used.
            Content = Content.Replace("""", "'")
            If Content.IndexOf("title=") > -1 Then
                ' When a title attribute is present, everything before the last "cr')'" is
                ' dropped; Right with Length minus that index keeps the text starting at the
                ' marker. If the marker is absent, LastIndexOf is -1 and Right keeps the whole
                ' string.
                Content = Microsoft.VisualBasic.Right(Content, Content.Length - Content.LastIndexOf("cr')'"))
            End If
            ' The regex match began at "href=", so the first cell's opening "<td><a " is put back
            ' and the "<td>" pattern below sees that cell as well.
            Content = "<td><a " & Content
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            If Not Content = "" Then
                myPattern = "<td>.*?</td>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                Dim strLink As String = ""
                Dim strNAme As String = ""
                Dim strType As String = ""
                Dim strDate As String = ""
                Dim strSize As String = ""
                Dim strl As String = ""

                If myMatchCollection.Count = 5 Then
                    strLink = getMidString(myMatchCollection(0).Value, "href='", "target=")
                    If strLink.LastIndexOf("'") > 0 Then strLink = Microsoft.VisualBasic.Left(strLink, strLink.LastIndexOf("'"))
                    strNAme = getNoHtmlText(myMatchCollection(0).Value)
                    strType = getNoHtmlText(myMatchCollection(1).Value)
                    strDate = getNoHtmlText(myMatchCollection(2).Value)
                    strSize = getNoHtmlText(myMatchCollection(3).Value)
                    strl = getNoHtmlText(myMatchCollection(4).Value).Replace("条", "")
                End If
                If strLink <> "" Then
                    strSplitResult = strLink & "|" & strNAme & "|" & strType & "|" & strDate & "|" & strSize & "|" & strl
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & "getDownload")
        End Try
        Return strSplitResult
    End Function
    ''' <summary>
    ''' Builds "title◆url◆date◆size" for one chapter entry; the URL test picks how the relative href
    ''' is joined to the page URL. When no test matches, all fields stay empty and the result is
    ''' "◆◆◆".
    ''' </summary>
    Private Function getResult(ByVal Content As String, ByVal URL As String) As String
        Dim strSplitResult As String = ""
        Try
            Dim strA As String = ""
            Dim strURL As String = ""
            Dim strdate As String = ""
            Dim strSize As String = ""
            If URL.IndexOf("xiaoshuo520") > 0 Then
                strA = getNoHtmlText(Content)
                ' Here the href is appended to the whole list URL, so URL must be the book's
                ' directory and not a page file.
                strURL = URL & "/" & getMidString(Content, "href=""", """ title")
                strdate = getMidString(Content, "更新时间:", "更新字数:")
                strSize = getMidString(Content, "更新字数:", """>")

            ElseIf URL.IndexOf("86zw") > 0 Then
                strA = getNoHtmlText(Content)
                strURL = Microsoft.VisualBasic.Left(URL, URL.LastIndexOf("/")) & "/" & getMidString(Content, "href=""", """ title")
                strdate = getMidString(Content, "更新时间:", "更新字数:")
                strSize = getMidString(Content, "更新字数:", """>")

            ElseIf URL.IndexOf("bingdi") > 0 Then
                strA = getNoHtmlText(Content)
                strURL = Microsoft.VisualBasic.Left(URL, URL.LastIndexOf("/")) & "/" & getMidString(Content, "href=""", """ title")
                strdate = getMidString(Content, "更新时间:", "更新字数:")
                strSize = getMidString(Content, "更新字数:", """>")
            ElseIf URL.IndexOf("pashu") > 0 Then
                strA = getNoHtmlText(Content)
                strURL = URL & "/" & getMidString(Content, "href=""", """ title")
                strdate = getMidString(Content, "时间:", """>")
                strSize = ""
            ElseIf URL.IndexOf("bookge") > 0 Then
                strA = getNoHtmlText(Content)
                ' The "/List.htm" suffix that getBookInfo adds is removed to get back to the book
                ' directory. The comparison is case-sensitive, so the suffix must arrive with that
                ' exact casing.
                strURL = URL.Replace("/List.htm", "") & "/" & getMidString(Content, "href=""", """ title")
                strdate = getMidString(Content, "更新时间:", "更新字数")
                strSize = ""
            ElseIf URL.IndexOf("niubb") > 0 Then
                strA = getNoHtmlText(Content)
                strURL = URL.Trim & "/" & getMidString(Content, "href=""", """>")
                strdate = ""
                strSize = ""
            ElseIf URL.IndexOf("sina") > 0 Then
                strA = getNoHtmlText(Content)
                ' Chapter links here are resolved against a fixed base literal instead of the page
                ' URL, keeping everything up to ".html".
                strURL = "http://vip.book.sina.com.cn/book/" & getMidString(Content, "href=""", ".html") & ".html"
                strdate = ""
                strSize = ""
            ElseIf URL.IndexOf("douban") > 0 Then
                Content = Content.Replace("title=""展开全文""", "")
                Content = Content.Replace("title=""缩进全文""", "")
                ' The display text is the first title attribute, followed by the second title
                ' attribute in parentheses. Two fixed title attributes are removed first so they
                ' are not picked up.
                strA = getMidString(Content, "title=""", """ href=") & " (" & getMidString(Content, """ title=""", """><img") & ")"
                strURL = getMidString(Content, "href=""", "/""") & "/"
                strdate = ""
                strSize = ""
            ElseIf URL.IndexOf("shulou") > 0 Then
                strA = getNoHtmlText(Content)
                ' The page file "/index.shtml" is removed from the URL, and the href through
                ' ".shtml" is appended.
                strURL = URL.Replace("/index.shtml", "") & "/" & getMidString(Content, "href=""", ".shtml") & ".shtml"
                strdate = ""
                strSize = ""
            End If
            strSplitResult = strA & "◆" & strURL & "◆" & strdate & "◆" & strSize

        Catch ex As Exception
            MsgBox("getResult" & ex.Message)
        End Try
        Return strSplitResult
    End Function
#End Region
#Region "获取链接地址"

    Private Function getLink(ByVal content As String) As String
        Dim strLink As String = ""
        Try
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            myPattern = "href="".*?""".ToLower
            myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(content)
            If myMatchCollection.Count > 0 Then
                strLink = myMatchCollection(myMatchCollection.Count - 1).Value
            End If
            If Not strLink = "" Then
                strLink = Microsoft.VisualBasic.Left(strLink, Math.Max(0, strLink.LastIndexOf("/")))
            End If
            strLink = strLink.Replace("href=""", "")
        Catch ex As Exception


        End Try
        Return strLink
    End Function
    ''' <summary>
    ''' Each list block from the third one on (index 2) becomes a "title|link|text" record; the
    ''' first two blocks are always skipped. Item ends are turned into "|" so getTianYaListRe can
    ''' split the block into its items.
    ''' </summary>
    Public Function getTianYaList(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Content = Content.ToLower
        Try
            Content = Content.Replace(vbCr, "")
            Content = Content.Replace(vbLf, "")
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            Content = Content.ToLower
            If Not Content = "" Then
                myPattern = "<UL>.*?</UL>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 2
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    Dim mReString As String = getTianYaListRe(mString.Replace("</li>", "|"))
                    If mReString <> "" Then
                        strSplitResult = strSplitResult & mReString & "▓"
                    End If
                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getBaiduList" & ex.Message)
        End Try
        Return strSplitResult
    End Function
    ''' <summary>
    ''' Uses items 1 and 2 of the block, so a block with fewer than two "&lt;/li&gt;" ends throws
    ''' and stops getTianYaList. The Mid call is 1-based: IndexOf of 'href="' plus 7 lands on the
    ''' first URL character, and the length runs through ".shtml". For '&lt;a href="u.shtml"&gt;'
    ''' the index is 3, so Mid starts at 10 and takes 7 characters, giving "u.shtml".
    ''' </summary>
    Private Function getTianYaListRe(ByVal Content As String) As String
        Dim strValue As String = ""
        Dim strTmp() As String = Content.Split("|")
        strValue = getNoHtmlText(strTmp(1)) & "|" & Mid(strTmp(1), strTmp(1).IndexOf("href=" & """") + 7, strTmp(1).IndexOf(".shtml") - strTmp(1).IndexOf("href=" & """")) & "|" & getNoHtmlText(strTmp(2))
        Return strValue
    End Function
    ''' <summary>
    ''' Each 640-wide table is one row of the forum list. Its cell ends become "|", and
    ''' getTianYaChapRe turns them into a "|"-joined record.
    ''' </summary>
    Public Function getTianYaChap(ByVal Content As String) As String
        Dim strSplitResult As String = ""
        Content = Content.ToLower
        Try
            Content = Content.Replace(vbCr, "")
            Content = Content.Replace(vbLf, "")
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection
            Dim myPattern As String = ""
            Dim iMatchCol As Integer
            Dim iEnd As Integer = 0
            myMatchCollection = Nothing
            iMatchCol = 0
            iEnd = 0
            Content = Content.ToLower
            If Not Content = "" Then
                myPattern = "<table width=640 border=0 cellspacing=0>.*?</td></table>".ToLower
                myMatchCollection = (New System.Text.RegularExpressions.Regex(myPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)).Matches(Content)
                iMatchCol = 0
                iEnd = myMatchCollection.Count - 1
                While (iMatchCol <= iEnd)
                    Dim mString As String = myMatchCollection(iMatchCol).Value
                    Dim mReString As String = getTianYaChapRe(mString.Replace("</td>", "|"))
                    If mReString <> "" Then
                        strSplitResult = strSplitResult & mReString & "▓"
                    End If
                    iMatchCol = iMatchCol + 1
                End While
            End If
        Catch ex As Exception
            MsgBox("getBaiduList" & ex.Message)
        End Try
        Return strSplitResult
    End Function
    Private Function getTianYaChapRe(ByVal Content As String) As String
        Dim strValue As String = ""
        Dim strTmp() As String = Content.Split("|")
        ' Needs at least six cells. The link comes from cell 1 with the same 1-based Mid
        ' arithmetic as getTianYaListRe, but for a single-quoted href. Cells 2 to 5 are joined
        ' with "|" and stripped by one outer getNoHtmlText call, with cells 3 to 5 also stripped
        ' individually inside it.
        strValue = getNoHtmlText(strTmp(0)) & "|" & getNoHtmlText(strTmp(1)) & "|" & Mid(strTmp(1), strTmp(1).IndexOf("href='") + 7, strTmp(1).IndexOf(".shtml") - strTmp(1).IndexOf("href='")) & "|" & getNoHtmlText(strTmp(2) & "|" & getNoHtmlText(strTmp(3)) & "|" & getNoHtmlText(strTmp(4)) & "|" & getNoHtmlText(strTmp(5)))
        Return strValue
    End Function
#End Region
#Region "天涯文章内容"
    ''' <summary>
    ''' Splits one forum thread page into posts, one "title▓author▓time▓next-page▓text▓flag◆" record
    ''' each. Image links found on the page are returned separately through strImages. The helpers
    ''' that read title, author, pages and next page rely on the markers and rewritten links this
    ''' method puts in first, so that order has to stay. Any exception returns the records built so
    ''' far, and strImages keeps whatever was assigned before it.
    ''' </summary>
    Public Function TianYaContent(ByVal url As String, ByVal strContent As String, ByRef strImages As String) As String
        Dim strType, sId, strTitle, StrAuthor, strAuthorId, strDate, strLink, strPage, strReContent As String
        sId = ""
        strTitle = ""
        StrAuthor = ""
        strAuthorId = ""
        strDate = ""
        strLink = ""
        strPage = ""
        strType = ""
        strReContent = ""
        Try
            strType = "article"
            If url.LastIndexOf("http://") > 0 Then
                url = Microsoft.VisualBasic.Right(url, url.Length - url.LastIndexOf("http://"))
            End If
            strImages = getImageLink(strContent)
            Dim Strbo As String = url.Replace("http://", "")
            Strbo = "http://" & Microsoft.VisualBasic.Left(Strbo, Strbo.IndexOf("/")) & "/"
            strContent = strContent.Replace("href=""/", " target='_blank' href=""" & Strbo)
            strContent = strContent.Replace(vbCr, "")
            strContent = strContent.Replace(vbLf, "")
            ' The author label, the paging label and the search label become "▓" separators, so
            ' each post starts a new piece and the paging and search areas fall into pieces of
            ' their own.
            strContent = strContent.Replace(">作者：<", ">▓<")
            strContent = strContent.Replace("分页链接：", "▓分页链接：")
            strContent = strContent.Replace("网页搜索", "▓网页搜索")
            strTitle = getTitleText(strContent)
            StrAuthor = getAuthorText(strContent)
            strPage = getPageText(strContent)
            strLink = getNextPage(strContent)
            Dim dates As String = ""
            Dim iTmp As Integer = 0
            ' iTmp is 0 only on the first pass, so the page header before the first author label
            ' is always skipped.
            For Each strl As String In strContent.Split("▓"c)
                Dim st As String = strl
                If iTmp <> 0 Then

                    st = st.Replace("<br>", vbCrLf)
                    st = st.Replace("<BR>", vbCrLf)
                    sId = getNoHtmlText(st)
                    Dim mTmp As String = "0"
                    ' Only pieces that are not paging or search areas, and whose text does not
                    ' start with "font-family:", get the time and flag treatment; IndexOf <> 0
                    ' allows that text elsewhere.
                    If (sId.IndexOf("分页链接：") = -1 And sId.IndexOf("站内搜索") = -1) And (sId.ToLower.IndexOf("font-family:") <> 0) Then
                        dates = getDateTimeText(sId)
                        If dates.Trim <> "" Then
                            ' A "▓" is put after the first time found so the piece splits into
                            ' header and body; every copy of that time string gets the marker.
                            sId = sId.Replace(dates, dates & "▓")
                        End If
                        Dim mTmps() As String = sId.Split("▓")
                        If mTmps.Length > 1 Then
                            If Not mTmps(1).Replace(vbLf, "").Replace(vbCr, "").Trim = "" Then
                                ' The flag becomes "1" only when the header holds the author name
                                ' (compared in upper case) and the date label, and the body is not
                                ' empty and lacks the excluded phrase. Otherwise it stays "0".
                                If mTmps(0).ToUpper.IndexOf(StrAuthor.ToUpper) > -1 And mTmps(0).IndexOf("日期：") > -1 And mTmps(1).IndexOf("天涯百宝箱") = -1 Then
                                    mTmp = "1"
                                End If
                            End If
                        End If
                    End If
                    ' Pieces that contain a search label are left out; every other piece after the
                    ' first becomes a record, flagged or not.
                    If sId.IndexOf("网页搜索") = -1 And sId.IndexOf("站内搜索") = -1 Then
                        strReContent = strReContent & strTitle & "▓" & StrAuthor & "▓" & dates & "▓" & strLink & "▓" & sId & "▓" & mTmp & "◆"
                    End If
                End If
                iTmp = 1
            Next
        Catch ex As Exception

        End Try
        Return strReContent
    End Function
    '以下是抓取天涯帖子内容
    ''' <summary>
    ''' 获取图片链接
    ''' </summary>
    Private Function getImageLink(ByVal strContent As String) As String
        ' Collects every src value that contains the host prefix literal tested below, each
        ' followed by "|", or returns "" when none does. The pattern needs '">' right after the
        ' closing quote, so a src followed by more attributes is not seen.
        Dim strReValue As String = ""
        If Not strContent.Trim = "" Then
            Dim myPattern As String = "src="".*?"">"
            Dim tbSplitter As New _
            System.Text.RegularExpressions.Regex(myPattern, _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection _
            = tbSplitter.Matches(strContent)
            Dim iMatchCol As Integer = 0
            Dim iEnd As Integer = myMatchCollection.Count - 1
            iMatchCol = 0
            Do While (iMatchCol <= iEnd)
                Dim strTmp As String = myMatchCollection(iMatchCol).Value
                If strTmp.IndexOf("http://laiba.") > -1 Then
                    strReValue = strReValue & myMatchCollection(iMatchCol).Value.Replace("src=""", "").Replace(""">", "") & "|"
                End If
                iMatchCol = iMatchCol + 1
            Loop
        End If
        Return strReValue
    End Function
    ''' <summary>
    ''' Returns the first h:m:s time in the text, or "". Each part takes one or two digits and the
    ''' leftmost match wins: "at 12:30:45" gives "12:30:45", and "123:45:10" gives "23:45:10".
    ''' </summary>
    Private Function getDateTimeText(ByVal strContent As String) As String
        Dim strReValue As String = ""
        If Not strContent.Trim = "" Then
            Dim myPattern As String = "\d{1,2}:\d{1,2}:\d{1,2}"
            Dim tbSplitter As New _
            System.Text.RegularExpressions.Regex(myPattern, _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection _
            = tbSplitter.Matches(strContent)
            Dim iMatchCol As Integer = 0
            Dim iEnd As Integer = myMatchCollection.Count - 1
            iMatchCol = 0
            Do While (iMatchCol <= iEnd)
                strReValue = myMatchCollection(iMatchCol).Value
                Exit Do
            Loop
        End If
        Return strReValue
    End Function
    ''' <summary>
    ''' Returns the last "href=…&gt;" match with "href=" and "&gt;" removed, quotes kept. Text with
    ''' no match makes iEnd -1, and the index throws.
    ''' </summary>
    Private Function getReLink(ByVal strContent As String) As String
        If Not strContent.Trim = "" Then
            Dim myPattern As String = "href=.*?>"
            Dim tbSplitter As New _
            System.Text.RegularExpressions.Regex(myPattern, _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection _
            = tbSplitter.Matches(strContent)
            Dim iEnd As Integer = myMatchCollection.Count - 1
            strContent = myMatchCollection(iEnd).Value.Replace("href=", "").Replace(">", "")
        End If
        Return strContent
    End Function
    ''' <summary>
    ''' Returns the first title element's text in upper case with line breaks removed, or "" when
    ''' there is none.
    ''' </summary>
    Private Function getTitleText(ByVal strContent As String) As String
        Dim strReValue As String = ""
        If Not strContent.Trim = "" Then
            Dim myPattern As String = "<TITLE>.*?</TITLE>"
            Dim tbSplitter As New _
            System.Text.RegularExpressions.Regex(myPattern, _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection _
            = tbSplitter.Matches(strContent)
            Dim iMatchCol As Integer = 0
            Dim iEnd As Integer = myMatchCollection.Count - 1
            iMatchCol = 0
            Do While (iMatchCol <= iEnd)
                strReValue = myMatchCollection(iMatchCol).Value
                Exit Do
            Loop
        End If
        strReValue = strReValue.ToUpper.Replace("<TITLE>", "").Replace("</TITLE>", "")
        strReValue = strReValue.ToUpper.Replace(vbCr, "").Replace(vbLf, "")
        Return strReValue
    End Function
    ''' <summary>
    ''' Returns the string assigned to the chrAuthorName script variable, written with single spaces
    ''' around "=", or "" when it is absent.
    ''' </summary>
    Private Function getAuthorText(ByVal strContent As String) As String
        Dim strReValue As String = ""
        If Not strContent.Trim = "" Then
            Dim myPattern As String = "var chrAuthorName = "".*?"";"
            Dim tbSplitter As New _
            System.Text.RegularExpressions.Regex(myPattern, _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection _
            = tbSplitter.Matches(strContent)
            Dim iMatchCol As Integer = 0
            Dim iEnd As Integer = myMatchCollection.Count - 1
            iMatchCol = 0
            Do While (iMatchCol <= iEnd)
                strReValue = myMatchCollection(iMatchCol).Value
                Exit Do
            Loop
        End If
        If Not strReValue = "" Then
            strReValue = getMidString(strReValue, "= """, """;")
        End If
        Return strReValue
    End Function
    ''' <summary>
    ''' Finds the paging area through the "▓" marker that TianYaContent inserts, so it only works
    ''' after that replacement. The marker is removed again from the result.
    ''' </summary>
    Private Function getPageText(ByVal strContent As String) As String
        Dim strReValue As String = ""
        If Not strContent.Trim = "" Then
            Dim myPattern As String = "▓分页链接：.*?</TABLE>"
            Dim tbSplitter As New _
            System.Text.RegularExpressions.Regex(myPattern, _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection _
            = tbSplitter.Matches(strContent)
            Dim iMatchCol As Integer = 0
            Dim iEnd As Integer = myMatchCollection.Count - 1
            iMatchCol = 0
            Do While (iMatchCol <= iEnd)
                strReValue = myMatchCollection(iMatchCol).Value
                Exit Do
            Loop
        End If
        strReValue = strReValue.Replace("▓", "")
        Return strReValue
    End Function
    Private Function getNextPage(ByVal strContent As String) As String
        Dim strReValue As String = ""
        If Not strContent.Trim = "" Then
            Dim myPattern As String = "href=..*?>下一页"
            Dim tbSplitter As New _
            System.Text.RegularExpressions.Regex(myPattern, _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection _
            = tbSplitter.Matches(strContent)
            Dim iMatchCol As Integer = 0
            Dim iEnd As Integer = myMatchCollection.Count - 1
            iMatchCol = 0
            Do While (iMatchCol <= iEnd)
                strReValue = myMatchCollection(iMatchCol).Value
                Exit Do
            Loop
        End If
        If Not strReValue = "" Then strReValue = Mid(strReValue, strReValue.LastIndexOf("http://") + 1, strReValue.LastIndexOf(".shtml") - strReValue.LastIndexOf("http://")) & ".shtml"
        Return strReValue
    End Function
    Private Function getSubPageText(ByVal strContent As String) As String
        Dim strReValue As String = ""
        If Not strContent.Trim = "" Then
            Dim myPattern As String = "http://.*?.shtml"
            Dim tbSplitter As New _
            System.Text.RegularExpressions.Regex(myPattern, _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim myMatchCollection As System.Text.RegularExpressions.MatchCollection _
            = tbSplitter.Matches(strContent)
            Dim iMatchCol As Integer = 0
            Dim iEnd As Integer = myMatchCollection.Count - 1
            iMatchCol = 0
            Do While (iMatchCol <= iEnd)
                strReValue = strReValue & myMatchCollection(iMatchCol).Value & "▓"
                iMatchCol = iMatchCol + 1
            Loop
        End If
        Return strReValue
    End Function
#End Region
End Class
