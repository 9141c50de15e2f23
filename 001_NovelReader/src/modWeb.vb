Imports System.Text
Imports System.Text.RegularExpressions
Imports System
Imports System.IO
Imports System.Net
Imports System.IO.Compression
Imports System.Management
Module modWeb

    ''' <summary>
    ''' These module fields are Public and shared, so every caller in the application reads and
    ''' writes the same single copy.
    ''' </summary>
    Public m_iCurTab As Integer = 0
    Public m_iCurMenu As Integer = 0
    Public m_iCountWB As Integer = 1

    ''' <summary>
    ''' Only a 200 OK response is read, so a redirect returns an empty string because redirects are
    ''' not followed. The body must also report a length under 1048576 bytes; ContentLength is -1
    ''' when the server sends none, which passes. Any exception also yields an empty string. The
    ''' body is decoded with the caller's encoding and is not decompressed.
    ''' </summary>
    Public Function GetPage(ByVal url As String, ByVal encoding As Encoding) As String
        Dim request As HttpWebRequest = Nothing
        Dim response As HttpWebResponse = Nothing
        Dim sr As StreamReader = Nothing

        Try
            request = CType(WebRequest.Create(url), HttpWebRequest)
            request.UserAgent = "www.webhost.example"
            request.Timeout = 20000
            request.AllowAutoRedirect = False
            response = CType(request.GetResponse(), HttpWebResponse)
            If response.StatusCode = HttpStatusCode.OK AndAlso response.ContentLength < 1048576 Then
                sr = New StreamReader(response.GetResponseStream(), encoding)
                Return sr.ReadToEnd()
            End If
        Catch
        Finally
            ' Closing the response and reader here runs on every path, including the early Return
            ' inside Try.
            If response IsNot Nothing Then
                response.Close()
                response = Nothing
            End If
            If sr IsNot Nothing Then
                sr.Close()
            End If
            If request IsNot Nothing Then
                request = Nothing
            End If
        End Try

        Return String.Empty
    End Function
    ''' <summary>
    ''' The raw bytes are decoded with Encoding.Default, the system ANSI code page, whatever charset
    ''' the page declares. Only a WebException is swallowed and gives an empty string; other
    ''' exceptions reach the caller.
    ''' </summary>
    Public Function GetSource(ByVal url As String) As String

        Dim strHTML As String = ""

        Try
            Dim MyWebClient As New WebClient()
            Dim pageData As Byte()

            pageData = MyWebClient.DownloadData(url) 'Download.  
            strHTML = System.Text.Encoding.Default.GetString(pageData)

        Catch ex As WebException
        End Try

        Return strHTML

    End Function
    ''' <summary>
    ''' This follows redirects and does no status or size check. A non-success status makes
    ''' GetResponse throw, and every exception is swallowed, so failures return an empty string. The
    ''' timeout of 200000 ms is ten times that of the other fetchers.
    ''' </summary>
    Public Function GetSourceHtml(ByVal SourcestrUrl As String) As String

        '获取WEB源文件
        Dim strHTML As String = ""

        Dim myWebResponse As HttpWebResponse = Nothing
        Try
            Dim myWebRequest As HttpWebRequest = WebRequest.Create(SourcestrUrl)
            myWebRequest.Timeout = 200000
            myWebResponse = myWebRequest.GetResponse()
            Dim ReceiveStream As Stream = myWebResponse.GetResponseStream()
            Dim sr As StreamReader = New StreamReader(ReceiveStream, System.Text.Encoding.Default)
            strHTML = sr.ReadToEnd()
            ReceiveStream.Close()
        Catch ex As Exception
        Finally
            If myWebResponse IsNot Nothing Then
                myWebResponse.Close()
            End If
        End Try

        Return strHTML

    End Function
    ''' <summary>
    ''' This is the same as GetSourceHtml except that the body is always decoded as UTF-8.
    ''' </summary>
    Public Function GetSourceUtf8(ByVal SourcestrUrl As String) As String

        '获取WEB源文件
        Dim strHTML As String = ""

        Dim myWebResponse As HttpWebResponse = Nothing
        Try
            Dim myWebRequest As HttpWebRequest = WebRequest.Create(SourcestrUrl)
            myWebRequest.Timeout = 200000
            myWebResponse = myWebRequest.GetResponse()
            Dim ReceiveStream As Stream = myWebResponse.GetResponseStream()
            Dim sr As StreamReader = New StreamReader(ReceiveStream, System.Text.Encoding.UTF8)
            strHTML = sr.ReadToEnd()
            ReceiveStream.Close()
        Catch ex As Exception
        Finally
            If myWebResponse IsNot Nothing Then
                myWebResponse.Close()
            End If
        End Try

        Return strHTML

    End Function
    ''' <summary>
    ''' The page is downloaded once just to find its charset name. The first charset= declaration
    ''' before &lt;/head&gt; wins, then the response header's character set, and otherwise the
    ''' default "gb2312". The default is also returned on any error, a non-OK status or a body too
    ''' large.
    ''' </summary>
    Public Function GetEncoding(ByVal url As String) As String
        Dim request As HttpWebRequest = Nothing
        Dim response As HttpWebResponse = Nothing
        Dim reader As StreamReader = Nothing

        Try
            request = CType(WebRequest.Create(url), HttpWebRequest)
            request.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.2;http://www.webhost.example)"
            request.Timeout = 20000
            request.AllowAutoRedirect = False
            response = CType(request.GetResponse(), HttpWebResponse)
            If response.StatusCode = HttpStatusCode.OK AndAlso response.ContentLength < 1048576 Then
                ' A gzip Content-Encoding is decompressed by hand because the request does not
                ' enable automatic decompression.
                If response.ContentEncoding IsNot Nothing AndAlso response.ContentEncoding.Equals("gzip", System.StringComparison.InvariantCultureIgnoreCase) Then
                    reader = New StreamReader(New GZipStream(response.GetResponseStream(), CompressionMode.Decompress))
                Else
                    ' No encoding is given here, so the reader uses its UTF-8 default. That is
                    ' enough to find an ASCII charset declaration.
                    reader = New StreamReader(response.GetResponseStream())
                End If
                Dim html As String = reader.ReadToEnd()

                ' Only the head is searched, so a charset= string in the body text cannot match.
                ' When </head> is missing, or sits at index 0, the whole document is searched.
                Dim endHeadIndex As Integer = html.IndexOf("</head>", System.StringComparison.InvariantCultureIgnoreCase)
                If endHeadIndex > 0 Then
                    html = html.Substring(0, endHeadIndex)
                End If

                ' The pattern is "charset", optional spaces, "=", any non-word characters such as
                ' quotes, then the name. For example, <meta charset="utf-8"> gives "utf-8", and
                ' content="text/html; charset=gbk" gives "gbk".
                Dim regex As New Regex("charset\b\s*=\W*([\w\-]+)")
                If regex.IsMatch(html) Then
                    Return regex.Match(html).Groups(1).Value
                End If

                ' An ISO-8859-1 header value is ignored like an empty one, so the code falls
                ' through to the default.
                If response.CharacterSet <> String.Empty AndAlso response.CharacterSet <> "ISO-8859-1" Then
                    Return response.CharacterSet
                End If
            End If
        Catch
        Finally
            If response IsNot Nothing Then
                response.Close()
                response = Nothing
            End If
            If reader IsNot Nothing Then
                reader.Close()
            End If
            If request IsNot Nothing Then
                request = Nothing
            End If
        End Try

        Return "gb2312"
    End Function
    ''' <summary>
    ''' This makes two HTTP requests: GetEncoding fetches the page to pick the charset, then the
    ''' page is fetched again and decoded with it. A charset name the runtime does not know fails
    ''' like any other error here and gives an empty string.
    ''' </summary>
    Public Function GetHtml(ByVal url As String) As String
        Dim request As HttpWebRequest = Nothing
        Dim response As HttpWebResponse = Nothing
        Dim sr As StreamReader = Nothing
        Dim encoding As Encoding
        Try
            encoding = System.Text.Encoding.GetEncoding(GetEncoding(url))
            request = CType(WebRequest.Create(url), HttpWebRequest)
            request.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.2;)"
            request.Timeout = 20000
            request.AllowAutoRedirect = False
            response = CType(request.GetResponse(), HttpWebResponse)
            If response.StatusCode = HttpStatusCode.OK AndAlso response.ContentLength < 1048576 Then
                If response.ContentEncoding IsNot Nothing AndAlso response.ContentEncoding.Equals("gzip", System.StringComparison.InvariantCultureIgnoreCase) Then
                    sr = New StreamReader(New GZipStream(response.GetResponseStream(), CompressionMode.Decompress), encoding)
                Else
                    sr = New StreamReader(response.GetResponseStream(), encoding)
                End If
                Return sr.ReadToEnd()
            End If
        Catch
        Finally
            If response IsNot Nothing Then
                response.Close()
                response = Nothing
            End If
            If sr IsNot Nothing Then
                sr.Close()
            End If
            If request IsNot Nothing Then
                request = Nothing
            End If
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Each "&lt;div id" block up to its first "&lt;/div&gt;" that contains ".swf" is removed from
    ''' the text. Without Singleline, "." does not cross line breaks, so a block spread over several
    ''' lines is not matched. Empty or whitespace-only input is returned unchanged.
    ''' </summary>
    Public Function getADText(ByVal strContent As String) As String
        If strContent.Trim() <> "" Then
            Dim strBig As String = "<div id.*?</div>"
            Dim m As System.Text.RegularExpressions.MatchCollection = New System.Text.RegularExpressions.Regex(strBig, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer = 0
            For i = 0 To m.Count - 1
                Dim strSmall As String = m(i).Value
                If strSmall.IndexOf(".swf") > -1 Then
                    strContent = strContent.Replace(strSmall, "")
                End If
            Next
        End If
        Return strContent
    End Function
    ''' <summary>
    ''' The last "&lt;!-- v...v--&gt;" comment is taken and its markers are stripped. For example,
    ''' "&lt;!-- v1.2v--&gt;" gives "1.2".
    ''' </summary>
    Public Function getVersion(ByVal strContent As String) As String
        If strContent.Trim() <> "" Then
            Dim strBig As String = "<!-- v.*?v-->"
            Dim m As System.Text.RegularExpressions.MatchCollection = New Regex(strBig, RegexOptions.IgnoreCase).Matches(strContent)
            strContent = If(m.Count > 0, m(m.Count - 1).Value.Replace("<!-- v", "").Replace("v-->", ""), "")
        End If
        Return strContent
    End Function

    ''' <summary>
    ''' The last "href=...&gt;" match is taken and "href=" and "&gt;" are removed. Quotes stay, so
    ''' href="a.html"&gt; gives "a.html" with its quotes.
    ''' </summary>
    Public Function getReLink(ByVal strContent As String) As String
        If strContent.Trim() <> "" Then
            Dim strBig As String = "href=.*?>"
            Dim m As System.Text.RegularExpressions.MatchCollection = New Regex(strBig, RegexOptions.IgnoreCase).Matches(strContent)
            strContent = m(m.Count - 1).Value.Replace("href=", "").Replace(">", "")
        End If
        Return strContent
    End Function


    ''' <summary>
    ''' This returns the first h:m:s style time, with one or two digits per part, such as "12:5:30".
    ''' It returns an empty string when there is no match.
    ''' </summary>
    Public Function getDateTimeText(ByVal strContent As String) As String
        Dim strReturn As String = ""
        If strContent.Trim() <> "" Then
            Dim strBig As String = "\d{1,2}:\d{1,2}:\d{1,2}"
            Dim m As System.Text.RegularExpressions.MatchCollection = New Regex(strBig, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer = 0
            For i = 0 To m.Count - 1
                strReturn = m(i).Value
                Exit For
            Next
        End If
        Return strReturn

    End Function
    ''' <summary>
    ''' The first &lt;title&gt; element is taken in any letter case. It is upper-cased before the
    ''' tags are removed, so those removals match whatever case the source used, and the returned
    ''' title is upper case.
    ''' </summary>
    Public Function getTitleText(ByVal strContent As String) As String
        Dim strReturn As String = ""
        If strContent.Trim() <> "" Then
            Dim strBig As String = "<TITLE>.*?</TITLE>"
            Dim m As System.Text.RegularExpressions.MatchCollection = New Regex(strBig, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer = 0
            For i = 0 To m.Count - 1
                strReturn = m(i).Value
                Exit For
            Next
        End If
        strReturn = strReturn.ToUpper().Replace("<TITLE>", "").Replace("</TITLE>", "")
        Return strReturn
    End Function
    ''' <summary>
    ''' This finds the script text from "var chrAuthorName =" to "var chrTitle" and returns what
    ''' lies between the first and last double quote. For example, var chrAuthorName = "abc"; var
    ''' chrTitle gives abc.
    ''' </summary>
    Public Function getAuthorText(ByVal strContent As String) As String
        Dim strReturn As String = ""
        If strContent.Trim() <> "" Then
            Dim strBig As String = "var chrAuthorName =.*?var chrTitle"
            Dim m As System.Text.RegularExpressions.MatchCollection = New Regex(strBig, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer = 0
            For i = 0 To m.Count - 1
                strReturn = m(i).Value
                Exit For
            Next
        End If
        If strReturn <> "" Then
            ' Substring starts one past the opening quote. Its length is the distance to the
            ' closing quote minus one, which excludes both quotes.
            strReturn = strReturn.Substring(strReturn.IndexOf("""") + 1, strReturn.LastIndexOf("""") - strReturn.IndexOf("""") - 1)

        End If


        Return strReturn
    End Function
    Public Function getPageText(ByVal strContent As String) As String
        Dim strReturn As String = ""
        If strContent.Trim() <> "" Then
            Dim strBig As String = "▓分页链接：.*?回复此帖</a>"
            Dim m As System.Text.RegularExpressions.MatchCollection = New Regex(strBig, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer = 0
            For i = 0 To m.Count - 1
                strReturn = m(i).Value
                Exit For
            Next
        End If
        If strReturn <> "" Then
            strReturn = Mid(strReturn, strReturn.LastIndexOf("http://") + 1, strReturn.LastIndexOf(""">回复此帖") - strReturn.LastIndexOf("http://"))
        End If
        Return strReturn
    End Function
    Public Function getSubPageText(ByVal strContent As String) As String
        Dim strReturn As String = ""
        If strContent.Trim() <> "" Then
            Dim strBig As String = "http://.*?.shtml"
            Dim m As System.Text.RegularExpressions.MatchCollection = New Regex(strBig, RegexOptions.IgnoreCase).Matches(strContent)
            Dim i As Integer = 0
            For i = 0 To m.Count - 1
                strReturn += m(i).Value + "▓"
            Next
        End If

        Return strReturn
    End Function
    ''' <summary>
    ''' Whitespace-only input skips the regex and is returned unchanged.
    ''' </summary>
    Public Function getCleanText(ByVal strContent As String)
        If strContent.Trim() <> "" Then
            strContent = WebRegReplace(strContent)

        End If
        Return strContent
    End Function
    ''' <summary>
    ''' This is the MatchEvaluator callback for WebRegReplace. A tag whose first four characters are
    ''' "&lt;img", in any case, is kept as it is; every other tag becomes an empty string.
    ''' </summary>
    Private Function ReplaceCC(ByVal m As Match) As String
        If LCase(Left(m.Value, 4)) = "<img" Then
            Return m.Value
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Every "&lt;...&gt;" tag is removed except img tags, so "&lt;p&gt;Hi &lt;img
    ''' src=x&gt;&lt;/p&gt;" becomes "Hi &lt;img src=x&gt;". Because [^&gt;] also matches line
    ''' breaks, tags that span lines are removed too.
    ''' </summary>
    Public Function WebRegReplace(ByVal Str As String) As String
        Dim r2 As New Regex("<[^>]*>", RegexOptions.Multiline)
        Dim r3 As New MatchEvaluator(AddressOf ReplaceCC)
        Str = r2.Replace(Str, r3)
        Return Str
    End Function
End Module
