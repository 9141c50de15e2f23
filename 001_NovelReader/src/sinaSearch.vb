Imports System.Text.RegularExpressions
''' <summary>
''' getNovelList starts the background work, and getBookInfo parses page HTML and sends the result
''' to mfrmNovelSearch. That form must be set beforehand, because the call to it sits outside the
''' Try block.
''' </summary>
Public Class SinaSearch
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
        ' The worker gets the type tag "SinaSearch", this object and the current URL. The function
        ' always returns False.
        Dim mDatabaseBackDo As New DatabaseBackDo

        mDatabaseBackDo.mType = "SinaSearch"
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
            ' Lowercasing matches the lowercased patterns. Removing CR and LF lets ".*?" span what
            ' were separate lines, because "." skips newlines without Singleline.
            Content = Content.ToLower
            Content = Content.Replace(vbCr, "")
            Content = Content.Replace(vbLf, "")
            ' A page without the no-data message is parsed as a result list when it has result
            ' blocks, and otherwise by the single-book branch. A page that contains it adds nothing.
            If Content.IndexOf("对不起，没查询到任何数据") = -1 AndAlso Content.IndexOf("<div class=""blkinfo"">") <> -1 Then
                mPattern = "<div class=""blkinfo"">.*?</div>".ToLower
                mRegex = New Regex(mPattern, RegexOptions.IgnoreCase)
                mMatchCollection = mRegex.Matches(Content)
                i = 0
                T = mMatchCollection.Count - 1
                While i <= T
                    Dim strItem As String = mMatchCollection.Item(i).Value
                    ' "▓" separates the matched blocks for the Split below. Empty pieces fail the
                    ' Trim check.
                    strBody = strBody & strItem & "▓"
                    i = i + 1
                End While
                For Each strInfo In strBody.Split("▓")
                    If strInfo.Trim <> "" Then
                        ' The ".html" cut off by getMidString is added back. If getMidString
                        ' yields an empty string, the link is just ".html", which the check below
                        ' rejects.
                        strBookLink = getMidString(strInfo, "<a href=""", ".html""") & ".html"

                        ' ">.*?<" catches the text between every pair of tags, empty gaps
                        ' included, so blank cells keep their positions. For "<b>x</b><i>", the
                        ' matches are ">x<" and "><", giving the cells "x" and "".
                        mPattern = ">.*?<".ToLower
                        mRegex = New Regex(mPattern, RegexOptions.IgnoreCase)
                        mMatchCollection = mRegex.Matches(strInfo)
                        i = 0
                        T = mMatchCollection.Count - 1
                        i = 0
                        strInfo = ""
                        While i <= T
                            Dim strItem As String = mMatchCollection.Item(i).Value
                            strInfo = strInfo & getNoHtmlText(strItem.Replace("<", "").Replace(">", "")).Trim & "|"
                            i = i + 1
                        End While
                        ' Blocks without a book link are skipped and add no entry.
                        If strBookLink <> ".html" Then
                            Dim aBookInfo() As String = strInfo.Split("|")
                            ' A block needs at least 15 cells. A shorter one throws, the Catch
                            ' reports it, and earlier entries stay. The author prefix is stripped
                            ' from cell 7 and the site prefix from the link, and cell 1 becomes
                            ' the summary.
                            result = result & aBookInfo(2) & "  [ " & aBookInfo(7).Replace("作者:", "") & " | 出版社 " & aBookInfo(11) & " | 最新章节 >>> " & aBookInfo(0) & " | " & aBookInfo(14) & " 更新  ]◆" & strBookLink.Replace("http://vip.book.sina.com.cn/", "") & "◆" & aBookInfo(1) & "▓"
                        End If
                    End If
                Next
            ElseIf Content.IndexOf("对不起，没查询到任何数据") = -1 Then
                Content = Content.Replace(vbCr, "")
                Content = Content.Replace(vbLf, "")
                ' Existing "▓" characters are removed first, so only the labels below split the
                ' page.
                Content = Content.Replace("▓", "")
                Content = Content.Replace("类&nbsp;&nbsp;&nbsp;别", "▓")
                Content = Content.Replace("书籍作者", "▓")
                Content = Content.Replace("写作进程", "▓")
                Content = Content.Replace("更新时间", "▓")
                Content = Content.Replace("最新章节", "▓")
                Content = Content.Replace("内容简介：", "▓")
                Content = Content.Replace("点击阅读", "▓")
                ' Square brackets also become separators, which fixes the index positions read
                ' below.
                Content = Content.Replace("【", "▓")
                Content = Content.Replace("】", "▓")
                Dim aBookInfo() As String = Content.Split("▓")
                Dim strBooktype As String = ""
                Dim strNovelName As String = "网络原创 " & getNoHtmlText(aBookInfo(3)).Trim & " "
                Dim strBookNumber As String = getNoHtmlText(aBookInfo(2)).Trim
                Dim strnewitem As String = getNoHtmlText(aBookInfo(6)).Trim & " "
                Dim strIntro As String = getNoHtmlText(aBookInfo(10)).Replace(vbCr, "").Replace(vbLf, "")
                Dim strLink As String = getMidString(aBookInfo(7), "href=""", ".html")
                ' Example: "/a/b/c" becomes "/a/b". A link with no "/" gives -1, so Left throws
                ' and the Catch ends parsing.
                strLink = Left(strLink, strLink.LastIndexOf("/"))
                strLink = strLink.Replace("http://www.niubb.net/", "")
                Dim strUpdate As String = getNoHtmlText(aBookInfo(5)).Trim
                Dim strType As String = getNoHtmlText(aBookInfo(7)).Trim
                result = result & strnewitem & " [ " & strBookNumber & " | " & strNovelName & "|" & strType & "|" & strUpdate & " ]◆" & strLink & "◆" & strIntro & "▓"
            End If
        Catch ex As Exception
            ' The error is reported, and result keeps whatever was appended before the failure.
            ShowStandardError(ex, "getRsult" & ex.Message)
        End Try
        ' This runs on success and on failure alike, so the window may receive an empty string.
        mfrmNovelSearch.addNew(result, "新浪网", "http://vip.book.sina.com.cn/")
        Return result
    End Function


    ''' <summary>
    ''' Takes the last href="..." in content and cuts it before its final "/", so href="/a/b/c.html"
    ''' yields "/a/b". With no match, or on an exception, the value so far is returned.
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
