''' <summary>
''' Shows the novel list's chapters, from the selected row to the end, as a two-page book spread in
''' the embedded browser. The joined text is cut into lines of at most HRTextCount characters in
''' _Content, and each spread takes HRRow lines per page starting at _Start, fills a page template
''' and writes it to page\book.htm for the browser to load. getInidata must run before any page is
''' rendered, because it builds the image and swf lists, the template and the first block of lines;
''' getNextContent later cuts the rest of the text. Next moves forward one spread, Prior moves back
''' one, and the timer can page automatically. On closing, the last line shown is looked up in the
''' list and its row is selected.
''' </summary>
Public Class frmWebRead
    ''' <summary>
    ''' Cut lines separated by LF. Each holds at most HRTextCount characters.
    ''' </summary>
    Private _Content() As String
    ''' <summary>
    ''' Index into _Content where the next left page starts. getNewContent leaves it just past the
    ''' spread on screen.
    ''' </summary>
    Private _Start As Long = 0
    ''' <summary>
    ''' Page template with the settings filled in. The per-page placeholders are still left to fill.
    ''' </summary>
    Private _Web As String = ""
    ''' <summary>
    ''' File names from a "|"-joined string, so the last element is always empty.
    ''' </summary>
    Dim _Image(), _Swf() As String
    Dim strLetTitle As String = "", strRightTitle As String = ""
    Dim strLeft As String = "", strRight As String = ""
    ''' <summary>
    ''' Counts timer ticks since the last automatic page turn.
    ''' </summary>
    Dim _iTime As Integer = 0
    ''' <summary>
    ''' Becomes True once getNextContent has cut the remaining text. Until then, getNewContent
    ''' rebuilds _Content when a page comes out empty.
    ''' </summary>
    Dim _booStart As Boolean = False
    ''' <summary>
    ''' All cut text so far, with LF after each line. _Content is split from it.
    ''' </summary>
    Dim strNew As String = ""
    ''' <summary>
    ''' Number of raw lines of strContent already cut, so cutting can resume where it stopped.
    ''' </summary>
    Dim _iRow As Integer = 0
    Dim strContent As String = ""
    Private _frmNovelConetnt As Global.NovelReader.frmNovelConetnt

    ''' <summary>
    ''' Must be set before getInidata, because getContent, getTitle and the closing handler all read
    ''' its DVList from the current row.
    ''' </summary>
    Public Property NewfrmNovelConetnt() As frmNovelConetnt
        Get
            Return _frmNovelConetnt
        End Get
        Set(ByVal value As frmNovelConetnt)
            _frmNovelConetnt = value
        End Set
    End Property

    ''' <summary>
    ''' Runs only when Page\swfs exists, and then assumes Page\images\Normal exists too. With three
    ''' files the string "a|b|c|" splits into four elements. The random picks use Next(0, Length-1),
    ''' whose upper bound is exclusive, so they choose only from 0 to 2 and never the empty last
    ''' element.
    ''' </summary>
    Private Sub getImageAndSwf()
        Dim strSwf, strImage As String
        strSwf = ""
        strImage = ""
        If System.IO.Directory.Exists(System.AppDomain.CurrentDomain.BaseDirectory & "Page\swfs") Then
            Dim drInfo As New System.IO.DirectoryInfo(System.AppDomain.CurrentDomain.BaseDirectory & "Page\swfs\")
            For Each file As System.IO.FileInfo In drInfo.GetFiles("*.swf")
                strSwf &= file.Name & "|"
            Next
            _Swf = strSwf.Split("|")
            Dim drInfoJpg As New System.IO.DirectoryInfo(System.AppDomain.CurrentDomain.BaseDirectory & "Page\images\Normal\")
            For Each file As System.IO.FileInfo In drInfoJpg.GetFiles("*.jpg")
                strImage &= file.Name & "|"
            Next
            _Image = strImage.Split("|")
        End If
    End Sub

    Private Sub getContent()
        Dim Content() As String
        ' Every row from the selected one to the end adds its title line and its content, each
        ' ended by vbNewLine.
        For i As Integer = _frmNovelConetnt.DVList.CurrentCell.RowIndex To _frmNovelConetnt.DVList.RowCount - 1
            strContent &= _frmNovelConetnt.DVList.Rows(i).Cells("标题").Value.ToString & vbNewLine _
            & _frmNovelConetnt.DVList.Rows(i).Cells("content").Value.ToString & vbNewLine
        Next
        ' Loops because a single Replace pass turns three LFs into two, not one.
        While strContent.IndexOf(vbLf & vbLf) > -1
            strContent = strContent.Replace(vbLf & vbLf, vbLf)
        End While
        ' The first pass halves runs of spaces, and the loop then shrinks any run of three until
        ' no more than two spaces stand together.
        strContent = strContent.Replace("  ", " ")
        While strContent.IndexOf("   ") > -1
            strContent = strContent.Replace("   ", "  ")
        End While
        Content = strContent.Split(vbLf)

        ' Cuts raw lines only until more than 2*HRRow cut lines exist, which is enough for the
        ' first spread. With HRRow 20 it stops past 40 parts. _Image is raised after each line, so
        ' the line that ends the loop counts as used.
        For i = _iRow To Content.Length - 1
            strNew &= getTextSplit(Content(i))
            _iRow += 1
            If strNew.Split(vbLf).Length > 2 * My.Settings.HRRow Then
                Exit For
            End If
        Next
        _Content = strNew.Split(vbLf)
    End Sub

    ''' <summary>
    ''' Cuts every raw line from _iRow onward into strNew and re-splits _Content, but only when
    ''' _iRow is below the last index. It always returns an empty string.
    ''' </summary>
    Public Function getNextContent() As String
        Dim strNext As String = ""
        If _iRow < strContent.Split(vbLf).Length - 1 Then
            For i = _iRow To strContent.Split(vbLf).Length - 1
                strNew &= getTextSplit(strContent.Split(vbLf)(i))
            Next
            _Content = strNew.Split(vbLf)
        End If
        _booStart = True
        Return strNext
    End Function

    ''' <summary>
    ''' The regex takes runs of 1 to HRTextCount characters other than LF. With 30, a 70-character
    ''' line gives pieces of 30, 30 and 10, each ended by LF. An empty line gives "". A count of 0
    ''' makes the pattern invalid, and the caught exception also yields "".
    ''' </summary>
    Private Function getTextSplit(ByVal Content As String) As String
        Dim strTextSplit As String = ""
        Try
            Dim myMatch As System.Text.RegularExpressions.MatchCollection
            myMatch = New System.Text.RegularExpressions.Regex(".{1," & My.Settings.HRTextCount & "}").Matches(Content)
            For Each myStr As System.Text.RegularExpressions.Match In myMatch
                strTextSplit &= myStr.ToString & vbLf
            Next
        Catch ex As Exception

        End Try
        Return strTextSplit
    End Function

    ''' <summary>
    ''' Builds one page of HTML, up to HRRow pieces starting at _Start, and does not move _Start
    ''' itself. Empty lines add nothing and do not count. Every piece except the HRRowth gets
    ''' "&lt;br&gt;", and each space becomes four &amp;nbsp;. Past the end of _Content it returns
    ''' "".
    ''' </summary>
    Private Function getContentWeb() As String
        Dim i, iRow As Integer
        Dim strContentWeb, strContentRow, strContentChar As String
        strContentWeb = ""
        iRow = 0
        i = 0
        For i = CInt(_Start) To _Content.Length - 1
            strContentRow = _Content(i)
            While strContentRow <> ""
                strContentChar = Strings.Left(strContentRow, My.Settings.HRTextCount)
                If strContentRow.Length >= My.Settings.HRTextCount Then
                    strContentRow = Strings.Right(strContentRow, strContentRow.Length - My.Settings.HRTextCount)
                Else
                    strContentRow = ""
                End If
                If iRow + 1 = My.Settings.HRRow Then
                    strContentWeb &= strContentChar.Replace(" ", "&nbsp;&nbsp;&nbsp;&nbsp;")
                Else
                    strContentWeb &= strContentChar.Replace(" ", "&nbsp;&nbsp;&nbsp;&nbsp;") & "<br>"
                End If
                iRow += 1
                If iRow >= My.Settings.HRRow Then
                    Exit For
                End If
            End While


        Next
        Return strContentWeb
    End Function
    Public Function getInidata() As String
        Dim str As String = ""

        ' Order matters: the template may pick a random background from _Image, and getFlashText
        ' may pick from _Swf.
        getImageAndSwf()
        getWebContent()
        getContent()
        Return str
    End Function
    Private Sub frmWebRead_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Uses the right page if it holds text, otherwise the left.
        If strRight <> "" Then
            Dim line As String
            Dim row As Integer
            ' Turning spaces into &nbsp; runs and then every run of four back into one space
            ' undoes getContentWeb's space encoding.
            strRight = strRight.Replace(" ", "&nbsp;&nbsp;&nbsp;&nbsp;")
            strRight = strRight.Replace("&nbsp;&nbsp;&nbsp;&nbsp;", " ")
            ' Splitting on "<" gives pieces such as "br>text". Walking from the end finds the last
            ' non-empty line shown. Only that one line is searched for, because of the Exit For.
            For row = strRight.Split("<").Length - 1 To 0 Step -1
                line = strRight.Split("<")(row).Trim.Replace("br>", "").Replace("<", "")
                If line <> "" Then
                    For i As Integer = _frmNovelConetnt.DVList.CurrentCell.RowIndex To _frmNovelConetnt.DVList.RowCount - 1
                        ' The first content cell from the current row down that contains the line
                        ' wins. Its row is selected through cell 1 and the owner's click handler.
                        If _frmNovelConetnt.DVList.Rows(i).Cells("content").Value.ToString.IndexOf(line) > -1 Then
                            _frmNovelConetnt.DVList.CurrentCell = _frmNovelConetnt.DVList.Rows(i).Cells(1)
                            _frmNovelConetnt.DVList_CellClick(Nothing, Nothing)
                            Exit Sub
                        End If
                    Next
                    Exit For
                End If
            Next
        ElseIf strLeft.Trim <> "" Then
            Dim line As String
            Dim row As Integer
            strLeft = strLeft.Replace(" ", "&nbsp;&nbsp;&nbsp;&nbsp;")
            strLeft = strLeft.Replace("&nbsp;&nbsp;&nbsp;&nbsp;", " ")
            For row = strLeft.Split("<").Length - 1 To 0 Step -1
                line = strLeft.Split("<")(row).Trim.Replace("br>", "").Replace("<", "")
                If line <> "" Then

                    For i As Integer = _frmNovelConetnt.DVList.CurrentCell.RowIndex To _frmNovelConetnt.DVList.RowCount - 1
                        If _frmNovelConetnt.DVList.Rows(i).Cells("content").Value.ToString.IndexOf(line) > -1 Then
                            _frmNovelConetnt.DVList.CurrentCell = _frmNovelConetnt.DVList.Rows(i).Cells(1)
                            _frmNovelConetnt.DVList_CellClick(Nothing, Nothing)
                            Exit Sub
                        End If
                    Next
                    Exit For
                End If
            Next
        End If
    End Sub
    Private Sub frmWebRead_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If HRAllScream is off, the borderless form covers the working area and so leaves the
        ' taskbar visible. If it is on, the form is maximized.
        If My.Settings.HRAllScream = False Then
            Me.Top = My.Computer.Screen.WorkingArea.Top
            Me.Left = My.Computer.Screen.WorkingArea.Left
            Me.Width = My.Computer.Screen.WorkingArea.Width
            Me.Height = My.Computer.Screen.WorkingArea.Height
        Else
            Me.WindowState = FormWindowState.Maximized
        End If
        Dim objBackDo As New DatabaseBackDo
        objBackDo.mForm = Me
        objBackDo.mType = "frmWebRead"
        ' Starts DatabaseBackDo with type "frmWebRead" and this form.
        objBackDo.startRunBGSearch()

    End Sub

    Public Sub getStartRead()

        PictureBox2.Visible = False
        ' PictureBox2 is hidden before the first spread is drawn.
        getNewContent()
        Dim objBackDo As New DatabaseBackDo
        objBackDo.mForm = Me
        objBackDo.mType = "frmWebReadNext"
        objBackDo.startRunBGSearch()
        Timer1.Enabled = My.Settings.HRAuto
        ' TextBox1 sits behind the docked browser. Focusing it sends the paging keys to
        ' TextBox1_KeyDown.
        TextBox1.Focus()
    End Sub
    Private Sub getWebContent()
        ' Reads the template with the system default encoding, the same encoding used to write
        ' book.htm.
        _Web = My.Computer.FileSystem.ReadAllText(System.AppDomain.CurrentDomain.BaseDirectory & "Page\blank.htm", System.Text.Encoding.Default)
        _Web = _Web.Replace("$Flash$", getFlashText)
        _Web = _Web.Replace("$Font$", My.Settings.HRFont)
        _Web = _Web.Replace("$FontSize$", My.Settings.HRSize)
        Dim myColor As Color = Color.FromName(My.Settings.HRFontColor)
        ' Rebuilding the colour from R, G and B drops the alpha and the name, so ToHtml gives a
        ' "#RRGGBB" value. An unknown name gives all zero channels, which is black.
        Dim strRGBA As String = ColorTranslator.ToHtml(Color.FromArgb(myColor.R, myColor.G, myColor.B))
        _Web = _Web.Replace("$FontColor$", strRGBA)
        If My.Settings.HRShuiJi Then
            ' A random pick is stored back into the setting, so later renders reuse it.
            My.Settings.HRBGImage = _Image(New Random().Next(0, _Image.Length - 1))
        End If
        _Web = _Web.Replace("$background$", "images/Normal/" & My.Settings.HRBGImage)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Try
            Dim hEle As HtmlElement
            Dim eles As Windows.Forms.HtmlElementCollection
            ' Every link in the loaded page is routed through LinkClicked. This runs again after
            ' each navigation, so new pages get handlers too.
            eles = WebBrowser1.Document.Links
            For Each hEle In eles
                hEle.AttachEventHandler("onclick", AddressOf LinkClicked)
            Next
        Catch ex As Exception
            ShowStandardError(ex, "WebBrowser1_DocumentCompleted")
        End Try
    End Sub
    Private Sub LinkClicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim strHref As String
            Dim hElement As HtmlElement = WebBrowser1.Document.ActiveElement
            strHref = hElement.GetAttribute("href")
            ' The clicked link is read from the document's active element and matched by a file
            ' name inside its href.
            If strHref.IndexOf("Next.htm") > -1 Then
                getNewContent()
            ElseIf strHref.IndexOf("Prior.htm") > -1 Then
                ' After rendering, _Start already sits one spread past what is shown, so stepping
                ' back 4*HRRow reaches the previous spread. With HRRow 20, showing 40–79 leaves
                ' _Start at 80, and Prior renders 0–39. The value is clamped at 0.
                _Start -= 4 * My.Settings.HRRow
                If _Start < 0 Then _Start = 0
                getNewContent()
            ElseIf strHref.IndexOf("set.htm") > -1 Then
                LinkLabel1_LinkClicked(Nothing, Nothing)
            ElseIf strHref.IndexOf("close.htm") > -1 Then
                Me.Close()
            End If


        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try

    End Sub

    Private Sub WebBrowser1_NewWindow(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WebBrowser1.NewWindow
        ' Cancelling keeps links from opening separate browser windows.
        e.Cancel = True
    End Sub
    Private Sub getNewContent()
        Dim strWebContent As String
        Try

            strLeft = getContentWeb()
            ' Before getNextContent has run, an empty page means _Content may lag behind strNew.
            ' It is re-split and the page is rendered again.
            If _booStart = False Then
                If strLeft.Trim = "" Then
                    _Content = strNew.Split(vbLf)
                    strLeft = getContentWeb()
                End If
            End If
            strLetTitle = getTitle(strLeft)
            _Start += My.Settings.HRRow
            strRight = getContentWeb()
            If _booStart = False Then
                If strRight.Trim = "" Then
                    _Content = strNew.Split(vbLf)
                    ' The right page came out empty, so the left page is redone as well, by
                    ' stepping _Start back before both renders.
                    _Start -= My.Settings.HRRow
                    strLeft = getContentWeb()
                    _Start += My.Settings.HRRow
                    strRight = getContentWeb()
                End If
            End If
            strRightTitle = getTitle(strRight)
            _Start += My.Settings.HRRow


            ' $Title$ is always blanked. The pages and their chapter titles replace the rest.
            strWebContent = _Web.Replace("$Title$", "").Replace("$Left$", strLeft).Replace("$Right$", strRight) _
            .Replace("$LeftTitle$", strLetTitle).Replace("$RightTitle$", strRightTitle)
            ' Overwrites book.htm on every turn, and the browser reloads it from disk.
            My.Computer.FileSystem.WriteAllText(System.AppDomain.CurrentDomain.BaseDirectory & "page\book.htm" _
                                            , strWebContent, False, System.Text.Encoding.Default)
            WebBrowser1.Navigate(System.AppDomain.CurrentDomain.BaseDirectory & "page\book.htm")

        Catch ex As Exception
            ShowStandardError(ex, "getNewContent")
        End Try
    End Sub
    ''' <summary>
    ''' Finds the last non-empty line of a page as the closing handler does, and returns the title
    ''' cell of the first row from the current one whose content contains it. It returns "" when
    ''' nothing matches or the page is empty.
    ''' </summary>
    Private Function getTitle(ByVal Content As String) As String

        Dim Title As String = ""
        Dim line As String
        Dim row As Integer
        If Content.Trim <> "" Then
            Content = Content.Replace(" ", "&nbsp;&nbsp;&nbsp;&nbsp;")
            Content = Content.Replace("&nbsp;&nbsp;&nbsp;&nbsp;", " ")
            For row = Content.Split("<").Length - 1 To 0 Step -1
                line = Content.Split("<")(row).Trim.Replace("br>", "").Replace("<", "")
                If line <> "" Then
                    For i As Integer = _frmNovelConetnt.DVList.CurrentCell.RowIndex To _frmNovelConetnt.DVList.RowCount - 1
                        If _frmNovelConetnt.DVList.Rows(i).Cells("content").Value.ToString.IndexOf(line) > -1 Then
                            Title = _frmNovelConetnt.DVList.Rows(i).Cells("标题").Value.ToString
                            Return Title
                        End If
                    Next


                    Exit For
                End If
            Next
        End If
        Return Title

    End Function


    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Try
            ' Enter, Right, Down and Space move forward a spread. Left and Up rewind like Prior.
            ' Escape closes the form. Any exception is ignored.
            If e.KeyCode = Keys.Enter Then
                getNewContent()
            ElseIf e.KeyCode = Keys.Left Or e.KeyCode = Keys.Up Then
                _Start -= 4 * My.Settings.HRRow
                If _Start < 0 Then _Start = 0
                getNewContent()
            ElseIf e.KeyCode = Keys.Right Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Space Then
                getNewContent()

            ElseIf e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Function getFlashText() As String

        Dim strFlash As String = ""
        ' A Flash layer is added only when HRSwf names a .swf or random choice is on.
        If My.Settings.HRSwf.IndexOf(".swf") > -1 Or My.Settings.HRShuiJiSwf = True Then
            If My.Settings.HRShuiJiSwf = True Then
                My.Settings.HRSwf = _Swf(New Random().Next(0, _Swf.Length - 1))
            End If

            ' The object's movie parameter points at swfs/ plus the chosen file, while the embed
            ' tag always names images/move.swf. Both use the configured width and height.
            strFlash = "<div id='Layer1' style='position:absolute; left:0; top:0; width:1031px; height:651px; z-index:1'>" &
    "<div align='center'>" &
    "<object classid='clsid:D27CDB6E-AE6D-11cf-96B8-444553540000' codebase='http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=6,0,29,0' width='" & My.Settings.HRFlashWidth & "' height='" & My.Settings.HRFlashHeight & "' align='middle'>" &
    "<param name='movie' value='swfs/" & My.Settings.HRSwf & "'>" &
    "<param name='quality' value='high'>" &
    "<param name='wmode' value='transparent'>" &
    "<embed src='images/move.swf' width='" & My.Settings.HRFlashWidth & "' height='" & My.Settings.HRFlashHeight & "' align='middle' quality='high' pluginspage='http://www.macromedia.com/go/getflashplayer' type='application/x-shockwave-flash'></embed></object></div></div>"

        End If
        Return strFlash
    End Function


    ''' <summary>
    ''' With the 1000 ms interval the counter counts seconds. A page turns when it equals HRAutoTime
    ''' and then resets, so HRAutoTime 10 shows each spread about 11 seconds. The timer turns itself
    ''' off once HRAuto is cleared.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If My.Settings.HRAuto = False Then
            Timer1.Enabled = False
            Exit Sub
        End If
        If _iTime = My.Settings.HRAutoTime Then
            _iTime = 0
            getNewContent()
        Else
            _iTime += 1
        End If
    End Sub

    ''' <summary>
    ''' On OK, the template is rebuilt and the stored pages and titles are rendered again without
    ''' moving _Start.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim frmConfig As New frmWebReadConfig
        frmConfig.ShowDialog()
        If frmConfig._booOK Then
            getWebContent()
            Dim strWebContent As String
            strWebContent = _Web.Replace("$Title$", "").Replace("$Left$", strLeft).Replace("$Right$", strRight) _
            .Replace("$LeftTitle$", strLetTitle).Replace("$RightTitle$", strRightTitle)
            My.Computer.FileSystem.WriteAllText(System.AppDomain.CurrentDomain.BaseDirectory & "page\book.htm" _
                                           , strWebContent, False, System.Text.Encoding.Default)
            WebBrowser1.Navigate(System.AppDomain.CurrentDomain.BaseDirectory & "page\book.htm")
            Timer1.Enabled = My.Settings.HRAuto
            If My.Settings.HRAllScream = False Then
                ' The window state is set to Normal first, so the working-area size applies even
                ' when the form was maximized.
                Me.WindowState = FormWindowState.Normal
                Me.Top = My.Computer.Screen.WorkingArea.Top
                Me.Left = My.Computer.Screen.WorkingArea.Left
                Me.Width = My.Computer.Screen.WorkingArea.Width
                Me.Height = My.Computer.Screen.WorkingArea.Height
            Else
                Me.WindowState = FormWindowState.Maximized
            End If
        End If
    End Sub


    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Closing runs the closing handler, which moves the list to the row last read.
        Me.Close()
    End Sub
End Class
