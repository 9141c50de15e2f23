Imports System.Text.RegularExpressions
''' <summary>
''' getNovelList starts the background work, and getBookInfo turns page HTML into entry strings and
''' hands them to the search window. mfrmNovelSearch must be set before getBookInfo runs, because
''' that hand-off sits outside its Try block.
''' </summary>
Public Class shulouSearch
    Inherits System.ComponentModel.Component

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Private _URL As String '目录地址
    Private _Type As String '类型
    Private _TextKey As String '文字过滤关键字
    Private _frmNovelSearch As frmNovelSearch
#Region "创建新的"
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub
#End Region

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Child components are released only on an explicit Dispose. The base Dispose in
            ' Finally still runs if that call throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal Value As String)
            _URL = Value
        End Set
    End Property

    Public Property [Type]() As String
        Get
            Return _Type
        End Get
        Set(ByVal Value As String)
            _Type = Value
        End Set
    End Property

    Public Property TextKey() As String
        Get
            Return _TextKey
        End Get
        Set(ByVal Value As String)
            _TextKey = Value
        End Set
    End Property

    Public Property mfrmNovelSearch() As frmNovelSearch
        Get
            Return _frmNovelSearch
        End Get
        Set(ByVal Value As frmNovelSearch)
            _frmNovelSearch = Value
        End Set
    End Property

    Public Function getNovelList() As Boolean
        Dim result As Boolean = False
        ' The worker gets the type tag "shulou1", this object and the current URL, then is
        ' started. The function always returns False, so its value reports nothing about the
        ' search.
        Dim mDatabaseBackDo As New DatabaseBackDo

        mDatabaseBackDo.mType = "shulou1"
        mDatabaseBackDo.mObject = Me
        mDatabaseBackDo.mUrl = _URL
        mDatabaseBackDo.startRunBGSearch()
        Return result
    End Function

    Public Function getBookInfo(ByVal Content As String) As String
        Dim result As String = ""
        Try
            Dim mPattern As String = ""
            Dim mMatchCollection As MatchCollection = Nothing
            Dim strBody As String = ""
            Dim mRegex As Regex
            Dim strBookLink As String = ""
            Dim strBookName As String = ""
            Dim i As Integer = 0
            Dim T As Integer = 0
            Dim strInfo As String
            ' Lowercasing lets the lowercased patterns and labels match. Stripping CR and LF is
            ' needed because "." does not match a newline without Singleline, so a row spread over
            ' several lines would otherwise not match.
            Content = Content.ToLower
            Content = Content.Replace(vbCr, "")
            Content = Content.Replace(vbLf, "")
            ' Content with the search-results marker is read as a result list; any other page is
            ' read as a single book page.
            If Content.IndexOf("搜索结果") > -1 Then
                mPattern = "<td class=""odd"">.*?</td>  </tr>".ToLower
                mRegex = New Regex(mPattern, RegexOptions.IgnoreCase)
                mMatchCollection = mRegex.Matches(Content)
                i = 0
                T = mMatchCollection.Count - 1
                While i <= T
                    Dim strItem As String = mMatchCollection.Item(i).Value
                    ' Each row ends with "▓" so the rows can be split again below. The empty piece
                    ' after the last separator is dropped by the Trim check.
                    strBody = strBody & strItem & "▓"
                    i = i + 1
                End While
                For Each strInfo In strBody.Split("▓")
                    If strInfo.Trim <> "" Then
                        ' Example: if getMidString yields "/info/1/2", the link becomes
                        ' "/info/1/2/" and then "/html/1/2/".
                        strBookLink = getMidString(strInfo, "<a href=""", ".htm"">") & "/"
                        strBookLink = strBookLink.Replace("/info/", "/html/")

                        mPattern = ">.*?</td>".ToLower
                        mRegex = New Regex(mPattern, RegexOptions.IgnoreCase)
                        mMatchCollection = mRegex.Matches(strInfo)
                        i = 0
                        T = mMatchCollection.Count - 1
                        i = 0
                        strInfo = ""
                        While i <= T
                            Dim strItem As String = mMatchCollection.Item(i).Value
                            ' Each match runs from ">" to "</td>", so prepending "<" gives
                            ' "<>text</td>" for getNoHtmlText. Square brackets are dropped, and
                            ' each cell ends with "|", so cell n of the row sits at index n after
                            ' Split.
                            strInfo = strInfo & getNoHtmlText("<" & strItem.Replace("[", "").Replace("]", "")).Trim & "|"
                            i = i + 1
                        End While
                        Dim aBookInfo() As String = strInfo.Split("|")
                        ' A row needs at least six cells. A shorter row throws
                        ' IndexOutOfRangeException, which the Catch reports, and entries from
                        ' earlier rows stay in result. Cell 0 leads the entry, cell 1 follows the
                        ' latest-chapter label and cell 3 becomes the summary after the second
                        ' "◆".
                        result = result & aBookInfo(0) & "  [ " & aBookInfo(2) & " | 网络原创 " & aBookInfo(5) & " | 最新章节 >>> " & aBookInfo(1) & " | " & aBookInfo(4) & " 更新  ]◆" & strBookLink & "◆" & aBookInfo(3) & "▓"
                    End If
                Next
            Else
                ' Existing "▓" characters are removed first, so only the field labels replaced
                ' below split the page. Index 0 is everything before the first label, including
                ' the title tag.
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
                Dim aBookInfo() As String = Content.Split("▓")
                Dim strBooktype As String = ""
                Dim strNovelName As String = getNoHtmlText(aBookInfo(1)).Trim & " "
                Dim strBookNumber As String = getNoHtmlText(aBookInfo(2)).Trim & " "
                Dim strFullLength As String = getNoHtmlText(getMidString(aBookInfo(0), "<title>", "</title>"))
                ' The title is cut at its first "/". A title with no "/" makes IndexOf return -1,
                ' Left then throws ArgumentException, and nothing is added for this page.
                strFullLength = (Left(strFullLength, strFullLength.IndexOf("/"))).Trim & " "
                Dim strIntro As String = getNoHtmlText(aBookInfo(9)).Replace(vbCr, "").Replace(vbLf, "").Trim
                Dim strLink As String = getMidString(aBookInfo(8), "href=""/files", ".shtml"">") & ".shtml"
                ' Example: "/a/b" from getMidString becomes "/a/b.shtml". The suffix is cut and
                ' added again after the "/files" prefix, giving "/files/a/b.shtml".
                strLink = "/files" & Left(strLink, strLink.IndexOf(".shtml")) & ".shtml"
                Dim strUpdate As String = getNoHtmlText(aBookInfo(5)).Trim
                Dim strnewitem As String = getNoHtmlText(aBookInfo(8)).Trim
                ' Only the text after the last "】" is kept. For "vol】ch3", LastIndexOf is 3, so
                ' Right takes 7 - 3 - 1 = 3 characters, "ch3". With no "】", the whole string is
                ' kept.
                strnewitem = Right(strnewitem, strnewitem.Length - strnewitem.LastIndexOf("】") - 1).Trim

                result = result & strFullLength & " [ " & strBookNumber & " | " & strNovelName & "|" & strnewitem & "|" & strUpdate & " ]◆" & strLink & "◆" & strIntro & "▓"
            End If
        Catch ex As Exception
            ShowStandardError(ex, "getRsult" & ex.Message)
        End Try
        ' This runs on success and on failure, so the window can receive an empty or partial
        ' string.
        mfrmNovelSearch.addNew(result, "书楼", "http://www.shulou.com")
        Return result
    End Function


    ''' <summary>
    ''' Takes the last href="..." in content and cuts it before its final "/", so href="/a/b/c.htm"
    ''' becomes "/a/b". With no match, or on any exception, the value so far is returned.
    ''' </summary>
    Private Function getLink(ByVal content As String) As String
        Dim retURL As String = ""
        Try
            Dim mPattern As String = ""
            Dim mMatchCollection As MatchCollection = Nothing
            Dim mRegex As Regex

            mPattern = "href="".*?""".ToLower
            mRegex = New Regex(mPattern, RegexOptions.IgnoreCase)
            mMatchCollection = mRegex.Matches(content)
            If (mMatchCollection.Count > 0) Then

                retURL = mMatchCollection.Item(mMatchCollection.Count - 1).Value
            End If
            If retURL <> "" Then
                retURL = Left(retURL, retURL.LastIndexOf("/"))
            End If
            retURL = retURL.Replace("href=""", "")
        Catch ex As Exception
        End Try
        Return retURL
    End Function
End Class
