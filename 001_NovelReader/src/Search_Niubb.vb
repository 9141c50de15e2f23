''' <summary>
''' Turns one novel site's pages into records for the search window. getNovelList hands URL to a
''' background DatabaseBackDo fetch tagged "Niubb". getBookInfo takes page text, recognises either a
''' search-result list or a single book info page, and builds records of the form
''' "summary◆path◆extra▓". It then passes them, with the site's name and home address, to the search
''' form's addNew, even after a parsing error. mfrmNovelSearch must be set before getBookInfo runs.
''' </summary>
Public Class Search_Niubb


    Private _URL As String
    Private _Type As String
    Private _TextKey As String
    Private _frmNovelSearch As frmNovelSearch
    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return _Type
        End Get
        Set(ByVal value As String)
            _Type = value
        End Set
    End Property
    Public Property TextKey() As String
        Get
            Return _TextKey
        End Get
        Set(ByVal value As String)
            _TextKey = value
        End Set
    End Property
    Public Property mfrmNovelSearch() As frmNovelSearch
        Get
            Return _frmNovelSearch
        End Get
        Set(ByVal value As frmNovelSearch)
            _frmNovelSearch = value
        End Set
    End Property
    Public Function getNovelList() As Boolean

        Dim IsSuccess As Boolean = False

        Dim mBF As New DatabaseBackDo
        mBF.mType = "Niubb"
        mBF.mObject = Me
        mBF.mUrl = _URL
        mBF.startRunBGSearch()
        Return IsSuccess
    End Function

    Public Function getBookInfo(ByVal Content As String) As String

        Dim Result As String = ""
        Dim Match As System.Text.RegularExpressions.MatchCollection = Nothing
        Try
            Dim Strreg As String = ""
            Dim Reg1 As String = ""
            Dim ID As String = ""
            Dim Content_String As String = ""
            Dim ToEndContent As Integer = 0
            Dim Content_String_UBB As String = ""

            Dim i As Integer = 0
            Dim j As Integer = 0
            ' Lowercasing and removing line breaks lets the lowercase patterns below match rows
            ' that spanned several lines. The exact spaces in the row pattern assume the breaks
            ' between tags are already gone.
            Content = Content.ToLower()
            Content = Content.Replace(vbCr, "")
            Content = Content.Replace(vbLf, "")
            ' This heading marks a search-result list; any other page is read as a book info page.
            If Content.IndexOf("搜索结果 ——") > -1 Then
                Strreg = "<tr>    <td class=.*?</td>  </tr>".ToLower()

                Match = New System.Text.RegularExpressions.Regex(Strreg, Text.RegularExpressions.RegexOptions.IgnoreCase).Matches(Content)
                i = 0
                j = Match.Count - 1
                For i = 0 To j
                    Reg1 = Match.Item(i).Value
                    ' Matched rows are joined with "▓" and split again below. The trailing
                    ' separator leaves an empty piece, which the Trim test skips.
                    ID = ID & Reg1 & "▓"
                Next
                For Each s As String In ID.Split("▓")
                    Content_String = ""
                    If s.Trim <> "" Then
                        Dim Link As String = getMidString(s, "<a href=""", ".htm"">")
                        Strreg = ">.*?</td>".ToLower()
                        Match = New System.Text.RegularExpressions.Regex(Strreg, Text.RegularExpressions.RegexOptions.IgnoreCase).Matches(s)
                        i = 0
                        j = Match.Count - 1
                        i = 0
                        Content_String = ""
                        For i = 0 To j
                            Reg1 = Match.Item(i).Value

                            ' Each lazy match starts at a ">" and ends at "</td>", so a "<" is put
                            ' back to make it tag-shaped before the HTML is stripped. Square
                            ' brackets are dropped and cells are joined with "|".
                            Content_String &= getNoHtmlText("<" & Reg1.Replace("[", "").Replace("]", "")).Trim() & "|"
                        Next
                        Dim tmpset() As String = Content_String.Split("|")
                        ' Cells are used by position 0 to 5. A row with fewer than six cells
                        ' throws, and the catch ends the parse with the records already built. The
                        ' link's info-page prefix is rewritten to the html directory path.
                        Result = Result & tmpset(0) & "  [ " & tmpset(2) & " | 网络原创 " & tmpset(5) & " | 最新章节 >>> " & tmpset(1) & " | " & tmpset(4) & " 更新  ]◆" & Link.Replace("http://www.niubb.net/shukuinfo", "/files/article/html") & "◆" & tmpset(3) & "▓"

                    End If

                Next

            Else

                ' Existing "▓" marks are removed first, so the only splits are the ones inserted
                ' for the labels below.
                Content = Content.Replace("▓", "")

                ' Each label and each bracket becomes a split point, and fields are then taken by
                ' position in mTmp: author at 2, class at 3, progress at 5, latest chapter at 6,
                ' link at 7 and update time at 10.
                Content = Content.Replace("类&nbsp;&nbsp;&nbsp;别", "▓")
                Content = Content.Replace("书籍作者", "▓")
                Content = Content.Replace("写作进程", "▓")
                Content = Content.Replace("更新时间", "▓")
                Content = Content.Replace("最新章节", "▓")
                Content = Content.Replace("内容简介：", "▓")
                Content = Content.Replace("点击阅读", "▓")
                Content = Content.Replace("【", "▓")
                Content = Content.Replace("】", "▓")
                Dim mTmp() As String = Content.Split("▓")

                Dim Desc As String = ""
                Dim ClassName As String = "网络原创 " & getNoHtmlText(mTmp(3)).Trim() & " "
                Dim Author As String = getNoHtmlText(mTmp(2)).Trim()
                Dim LastChap As String = getNoHtmlText(mTmp(6)).Trim() & " "
                Dim LastUpdate As String = getNoHtmlText(mTmp(10)).Replace(vbCr, "").Replace(vbLf, "")
                Dim BookID As String = getMidString(mTmp(7), "href=""", ".html")
                ' Left cuts at the last "/", so "/files/article/html/1/123/index" becomes
                ' "/files/article/html/1/123". If there is no "/", LastIndexOf gives -1, Left
                ' throws and the catch takes over.
                BookID = Left(BookID, BookID.LastIndexOf("/"))
                BookID = BookID.Replace("http://www.niubb.net/", "")

                Dim isOver As String = getNoHtmlText(mTmp(5)).Trim()
                Dim linkChap As String = getNoHtmlText(mTmp(7)).Trim()


                ' An info page yields a single record.
                Result &= LastChap & " [ " & Author & " | " & ClassName & "|" & linkChap & "|" & isOver & " ]◆" & BookID & "◆" & LastUpdate & "▓"

            End If
        Catch ex As Exception
            ShowStandardError(ex, "getRsult" & ex.Message())
        End Try
        ' Runs on success and after a caught error alike, so the form may receive partial or empty
        ' results.
        _frmNovelSearch.addNew(Result, "牛bb小说阅读网", "http://www.niubb.net/")
        Return Result
    End Function

    ''' <summary>
    ''' Takes the last href in content and keeps the part before its last "/". Any failure is
    ''' swallowed and the text built so far is returned.
    ''' </summary>
    Private Function getLink(ByVal content As String) As String
        Dim Result As String = ""
        Try
            Dim Strreg As String = ""
            Dim Match As System.Text.RegularExpressions.MatchCollection = Nothing
            Strreg = "href="".*?""".ToLower()
            Match = New System.Text.RegularExpressions.Regex(Strreg, Text.RegularExpressions.RegexOptions.IgnoreCase).Matches(content)
            If Match.Count > 0 Then
                Result = Match.Item(Match.Count - 1).Value
            End If
            If Result <> "" Then
                Result = Left(Result, Result.LastIndexOf("/"))
            End If
            Result = Result.Replace("href=""", "")
        Catch ex As Exception

        End Try
        Return Result
    End Function

End Class
