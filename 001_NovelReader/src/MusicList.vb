''' <summary>
''' Shows the results of an online music search in DVMusic and lets the user turn a row into a saved
''' download-list entry. A caller sets mSearchUrl and calls startRunBGSearch. The BackgroundWorker
''' then fetches the response, and the completion handler parses its item elements into grid rows,
''' keeping each row's links in cell Tags. Clicking the add link opens frmMusicGet with those links
''' and stores the result through Database and the shared download grid. Clicking a title, artist or
''' album sends that text to the owning frmMusicList as a new search. Load must run first because it
''' attaches the worker's handlers, and mfrmMusicList must be assigned before name links are
''' clicked.
''' </summary>
Public Class MusicList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Reapplies grid settings over the designer's: columns fill the width, row headers and cell
    ''' borders are hidden, and the grid stays read-only with single full-row selection.
    ''' </summary>
    Private Sub ini_GridView(ByVal myDVData As DataGridView)

        With myDVData
            .AllowUserToAddRows = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BorderStyle = BorderStyle.None
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToOrderColumns = True
            .MultiSelect = False
            .BackgroundColor = Color.White
            .ReadOnly = True

        End With

    End Sub
    ''' <summary>
    ''' Sizes the nine columns, in designer order, as fractions of the grid's current width; each
    ''' Double quotient is rounded to an integer width. For a width of 479, 479/4.6 ≈ 104.1 gives
    ''' 104 and 479/12 ≈ 39.9 gives 40. It runs only from Load in the shown code, so later resizes
    ''' keep these widths.
    ''' </summary>
    Private Sub setWidth()

        With DVMusic

            .Columns.Item(0).Width = .Width / 22
            .Columns.Item(1).Width = .Width / 4.6
            .Columns.Item(2).Width = .Width / 6
            .Columns.Item(3).Width = .Width / 4.6
            .Columns.Item(4).Width = .Width / 12
            .Columns.Item(5).Width = .Width / 12
            .Columns.Item(6).Width = .Width / 12
            .Columns.Item(7).Width = .Width / 12
            .Columns.Item(8).Width = .Width / 12

        End With
    End Sub
    Private Sub MusicList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call ini_GridView(DVMusic)
        Call setWidth()

        ' The worker's handlers are attached here, so startRunBGSearch should only be called after
        ' the control has loaded; before that a run would neither fetch nor fill anything.
        Call iniBackGroundSearch()

    End Sub
#Region "曲谱查询线程 - Search"
    ''' <summary>
    ''' One worker is shared by every search from this control, so only one fetch can run at a time.
    ''' </summary>
    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker()
    ''' <summary>
    ''' Read by DoWork on the worker thread; callers replace it before calling startRunBGSearch.
    ''' </summary>
    Public mSearchUrl As String = "http://mp3.sogou.com/coo/sogoumbox/2008/0124.so?sl=0&filterId=sogouMboxFilter&sorterId=sogouMboxMetaSorter&page=1&query=%CD%F5%B7%C6"
    Dim mSearchLink As String = ""
    Private Sub iniBackGroundSearch()
        '设置相关内容 
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        ' Lets startRunBGSearch call CancelAsync; BackgroundWorker throws
        ' InvalidOperationException on CancelAsync when cancellation is not supported.
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork

    End Sub

    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try

            Dim bw As System.ComponentModel.BackgroundWorker = TryCast(sender, System.ComponentModel.BackgroundWorker)
            ' Whatever GetSourceHtml returns becomes e.Result. If it throws, the exception is
            ' reported here instead of reaching e.Error, so e.Result stays Nothing; the completion
            ' handler's ToString then fails and its Catch reports that, leaving the grid untouched.
            e.Result = GetSourceHtml(mSearchUrl)

        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
    End Sub

    '主线程   
    Dim mIPage As Int32 = 1
    Public Sub startRunBGSearch()
        Try
            ' PictureBox2 is the busy indicator; a run that returns a result, without error
            ' or cancellation, hides it again, as does a failure while reading that result.
            PictureBox2.Visible = True
            ' A call while a fetch is running only requests cancellation and returns, so the new
            ' mSearchUrl is not fetched and the caller must call again once the worker is idle.
            ' DoWork never reads CancellationPending or sets e.Cancel, so the running fetch still
            ' finishes and its result is displayed.
            If m_AsyncWorkerSearch.IsBusy Then
                '  判断是否正在运行 
                m_AsyncWorkerSearch.CancelAsync()
                Return
            Else
                m_AsyncWorkerSearch.RunWorkerAsync()
            End If

        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub
    ''' <summary>
    ''' Turns the fetched XML into grid rows: errors go to a message box, a cancelled or empty
    ''' result keeps the current rows, and anything else replaces them.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not e.Error Is Nothing Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
            Else
                Dim i As Int32 = 0
                Dim myCode As String = e.Result.ToString()

                PictureBox2.Visible = False

                If myCode = "" Then
                Else
                    ' Rows are cleared before parsing, so if LoadXml rejects the response, for
                    ' example an HTML page, the Catch reports it and leaves an empty grid. The counter i
                    ' relies on this clear to match each new row's index.
                    DVMusic.Rows.Clear()
                    Dim doc As New Xml.XmlDocument  '创建新文档，用来存储xml信息
                    ' With no resolver, LoadXml does not fetch external DTDs or entities named in
                    ' the response.
                    doc.XmlResolver = Nothing
                    doc.LoadXml(myCode)          '加载xml文档。文档从Load进来就不能再进行二次加工了，所以对应节点的乱码只能由Load进来的字符来解决 
                    Dim root As Xml.XmlNodeList = doc.GetElementsByTagName("item")
                    For Each oNode As Xml.XmlNode In root

                        Dim Title As String = ""
                        Dim Singer As String = ""
                        Dim album As String = ""
                        Dim listen As String = ""
                        Dim lyricURL As String = ""
                        Dim lision As String = ""
                        Dim type As String = ""
                        Dim speed As String = ""
                        Dim download As String = ""
                        Dim urls As String = ""

                        ' Child elements are matched by exact, case-sensitive name. Any that are
                        ' missing leave their variable as an empty string; the size element lands
                        ' in lision.
                        For Each odeChild As Xml.XmlNode In oNode.ChildNodes
                            Select Case odeChild.Name
                                Case "title"
                                    Title = odeChild.InnerText
                                Case "artist"
                                    Singer = odeChild.InnerText
                                Case "album"
                                    album = odeChild.InnerText
                                Case "listen"
                                    listen = odeChild.InnerText
                                Case "lyricURL"
                                    lyricURL = odeChild.InnerText
                                Case "size"
                                    lision = odeChild.InnerText
                                Case "type"
                                    type = odeChild.InnerText
                                Case "speed"
                                    speed = odeChild.InnerText
                                Case "download"
                                    download = odeChild.InnerText
                                Case "urls"
                                    urls = odeChild.InnerText
                            End Select
                        Next
                        Dim myImage As Image = Nothing

                        ' speed is compared numerically with each case, so "3" picks d6. Any other
                        ' number falls back to d0, as 0 does.
                        Select Case Val(speed)
                            Case 0
                                myImage = My.Resources.d0
                            Case 1
                                myImage = My.Resources.d2
                            Case 2
                                myImage = My.Resources.d4
                            Case 3
                                myImage = My.Resources.d6
                            Case 4
                                myImage = My.Resources.d8
                            Case 5
                                myImage = My.Resources.d9
                            Case Else
                                myImage = My.Resources.d0
                        End Select

                        ' Sizes are treated as bytes and shown in decimal megabytes: 4523000 gives
                        ' 4.523, formatted "4.52M". Non-numeric sizes are shown unchanged.
                        If IsNumeric(lision) Then
                            lision = Format(CLng(lision) / (1000 * 1000), "0.00") & "M"
                        End If

                        ' Tiny sizes round to zero, e.g. 3000 bytes gives 0.003 and "0.00M", and
                        ' are shown blank instead.
                        If lision = "0.00M" Then lision = ""
                        ' download falls back to urls when the item has no download text.
                        If download = "" Then download = urls
                        ' Values follow the designer's nine-column order; "添加" is the link text
                        ' that the column 4 click handler responds to.
                        DVMusic.Rows.Add(False, Title, Singer, album, "添加", "歌词", lision, type, myImage)

                        ' Links live in Tags rather than visible cells. The click handler reads
                        ' ColumnContent for the lyrics link and ColumnLision for download or its
                        ' urls fallback, while ColumnSpeed keeps urls.
                        DVMusic.Rows(i).Cells("ColumnName").Tag = Title
                        DVMusic.Rows(i).Cells("ColumnLision").Tag = download
                        DVMusic.Rows(i).Cells("ColumnSpeed").Tag = urls
                        DVMusic.Rows(i).Cells("ColumnContent").Tag = lyricURL
                        DVMusic.Rows(i).HeaderCell.Value = (i + 1).ToString()
                        i += 1

                    Next
                End If
            End If

        Catch ex As Exception
            PictureBox2.Visible = False
            ShowStandardError(ex, "bwAsyncSearch_RunWorkerCompleted")
        End Try

    End Sub
#End Region

    Private Sub DVList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVMusic.CellContentClick

        Try
            Select Case e.ColumnIndex
                Case 4

                    Using myFrm As New frmMusicGet

                    ' The row is taken from DVMusic.CurrentCell, which the click has just moved to
                    ' the clicked cell.
                    myFrm.mLrcLink = DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnContent").Tag.ToString

                    myFrm.mDownLink = DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnLision").Tag.ToString

                    ' Modal: the dialog's result fields are read after it closes. The Dispose
                    ' below is needed because a form shown with ShowDialog is not disposed when
                    ' closed.
                    myFrm.ShowDialog()


                    If myFrm.booOK Then

                        ' A confirmed dialog with an empty download result changes nothing.
                        If myFrm.mDownLinkResult = "" Then
                        Else

                            ' u is the text before the first ▓, e.g. "a▓b" gives "a"; without a
                            ' separator it is the whole result.
                            Dim u As String = myFrm.mDownLinkResult.Split("▓")(0)

                            ' The new record's M_ID is read from the first row of the first table
                            ' the call returns and is put into the download-list row below.
                            Dim m_ID As String = Database.DataDowith_TMUSIC(sysParams,
                                                                            "",
                                                                            DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnName").Value.ToString(),
                                                                            DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnSinger").Value.ToString(),
                                                                            DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnFormat").Value.ToString(),
                                                                            myFrm.mLrcLinkResult,
                                                                            myFrm.mDownLinkResult,
                                                                            DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnMusic").Value.ToString(),
                                                                            DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnSize").Value.ToString(),
                                                                            "",
                                                                            "",
                                                                            "",
                                                                            u,
                                                                            "",
                                                                            "0",
                                                                            Now.ToString).Tables(0).Rows(0)("M_ID").ToString()

                            ' The label is numbered after the download grid's rows, e.g. 3
                            ' existing rows give "4.Title - Singer", as the list numbers its load.
                            G_Music.MusicPlay1.MusciDownload1.DVList.Rows.Add({"" + (G_Music.MusicPlay1.MusciDownload1.DVList.RowCount + 1).ToString.Trim + "." +
                                DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnName").Value.ToString.Trim + " - " +
                                DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnSinger").Value.ToString.Trim,
                                                                                  DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnSize").Value.ToString,
                                                                                  m_ID,
                                                                                  myFrm.mLrcLinkResult,
                                                                                  myFrm.mDownLinkResult,
                                                                                  "",
                                                                                  u,
                                                                                  DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnFormat").Value.ToString,
                                                                                  DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnName").Value.ToString.Trim
                                                                                  })

                            ' Replacing the link text marks the row as added.
                            DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnLision").Value = "完成"

                            If (G_Main.SolutionExplorer.Visible = False) Then
                                G_Main.SolutionExplorer.Show(G_Main.DockPanel, WeifenLuo.WinFormsUI.DockState.DockRight)
                            End If

                        End If
                    Else
                        ' Cancelling the dialog blanks the link text, leaving no add link to click
                        ' on this row.
                        DVMusic.Rows(DVMusic.CurrentCell.RowIndex).Cells("ColumnLision").Value = ""
                    End If

                    myFrm.Dispose()
                    End Using


                ' Title, artist and album links start a new search. The text goes into the owner's
                ' combo box and is appended to its items on every click, even if it is already
                ' listed; then the owner's search button handler is run directly. If mfrmMusicList
                ' is Nothing, the resulting exception is caught and reported below.
                Case 1, 2, 3
                    mfrmMusicList.ToolStripComboBox1.Text = DVMusic.CurrentCell.Value.ToString.Trim
                    mfrmMusicList.ToolStripComboBox1.Items.Add(DVMusic.CurrentCell.Value.ToString.Trim)
                    mfrmMusicList.ToolStripButton1_Click(Nothing, Nothing)
            End Select
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick")
        End Try
    End Sub

    ''' <summary>
    ''' Owning search form, assigned from outside; only the title, artist and album links use it.
    ''' </summary>
    Public mfrmMusicList As frmMusicList = Nothing
End Class
