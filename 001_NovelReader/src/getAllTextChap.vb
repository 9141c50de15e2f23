Imports System.Windows.Forms

''' <summary>
''' Finds and downloads one chapter's text by trying several source sites in turn. URL holds source
''' addresses joined by "▓". getChapList fetches the current source's chapter list in the
''' background, getNewChap parses that page, and getList picks a chapter whose title contains the
''' wanted name, then starts a second fetch whose page getTextContent parses. When a source has no
''' match or gives no usable text, the index moves on and getChapList runs again. On success the
''' text goes into row Row of the form's grid and into the book table; mfrmNovelConetnt, URL, mName
''' and Row must be set first.
''' </summary>
Public Class getAllTextChap
    '更新数据专用类
    Private intR As Integer = 0
    ''' <summary>
    ''' Title of the matched chapter, kept from getList until getTextContent writes it to the grid
    ''' and the table.
    ''' </summary>
    Private newName As String = ""
    Private _Row As Integer = 0
    Private _frmNC As frmNovelConetnt
    Private _URL As String = ""
    Private _Name As String = ""
    Public Property Row() As Integer
        Get
            Return _Row
        End Get
        Set(ByVal value As Integer)
            _Row = value
        End Set
    End Property

    Property mfrmNovelConetnt() As frmNovelConetnt
        Get
            Return _frmNC
        End Get
        Set(ByVal value As frmNovelConetnt)
            _frmNC = value
        End Set
    End Property


    Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property

    Property mName() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property


    Public Sub getChapList()
        Dim BF As New DatabaseBackDo

        BF.mUrl = _URL.Split("▓")(intR)
        BF.mObject = Me
        BF.mType = "frmNovelConetnt_getChapText"
        BF.startRunBGSearch()
    End Sub


    Public Sub getNewChap(ByVal Result As String)

        Dim ChapUrl As String = ""
        Dim mBook As New VIPSearch.BookGet()

        ChapUrl = mBook.getBookChap(_URL.Split("▓")(intR), Result, "list")
        getList(ChapUrl)
    End Sub

    Private Sub getList(ByVal Result As String)
        Dim i As Integer = 0
        Try

            Dim st() As String
            ' Records are split on "▓" and fields on "◆": field 0 is the chapter title and field 1
            ' its address.
            For Each s As String In Result.Split("▓")
                If s.Trim <> "" Then
                    st = s.Split("◆")
                    If st(0).Trim() <> "" Then
                        Dim URL As String = ""

                        ' Only the text before the first space is matched, so "第十章 大战" becomes
                        ' "第十章". The field itself is cut, so later sources also use the short
                        ' form.
                        If _Name.IndexOf(" ") > -1 Then
                            _Name = Left(_Name, _Name.IndexOf(" "))
                        End If


                        ' The first title containing that text wins. The loop stops there and
                        ' checks no later record.
                        If st(0).IndexOf(_Name) > -1 Then

                            newName = st(0)

                            Dim BF As New DatabaseBackDo()
                            BF.mUrl = st(1)
                            BF.mObject = Me
                            BF.mType = "frmNovelConetnt_getChapTextValue"
                            BF.startRunBGSearch()
                            Exit Sub
                        End If

                    End If

                End If
            Next
            ' No title matched, so the next source is tried; once all sources have been tried,
            ' nothing more happens.
            intR += 1
            If intR < _URL.Split("▓").Length Then
                getChapList()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "getList")
        End Try
    End Sub


    Public Function getTextContent(ByVal Result As String) As String
        Dim Content As String = ""
        Dim mBook As New VIPSearch.BookGet()
        Content = mBook.getBookChap(_URL.Split("▓")(intR), Result, "content")
        ' A "▓" in the parsed text marks the page as unusable, so the next source is tried
        ' instead.
        If Content.IndexOf("▓") > -1 Then


            intR += 1
            If intR < _URL.Split("▓").Length Then
                getChapList()
            End If
        Else
            _frmNC.DVList.Rows(_Row).Cells("标题").Value = newName
            _frmNC.DVList.Rows(_Row).Cells("content").Value = Content
            ' The word count is the character length of the text.
            _frmNC.DVList.Rows(_Row).Cells("字数").Value = Content.Length.ToString()
            _frmNC.DVList.Rows(_Row).Cells(0).Value = _frmNC.ImageListFlag.Images(0)
            _frmNC.DVList.Rows(_Row).Cells("download").Value = "1"
            _frmNC.DVList.Rows(_Row).DefaultCellStyle.ForeColor = Color.Blue
            ' The text is shown at once only when the filled row is the selected one. CurrentCell
            ' must not be Nothing here.
            If _Row = _frmNC.DVList.CurrentCell.RowIndex Then
                _frmNC.WebBrowser1.Tag = "0"
                _frmNC.texteditorDetail.BringToFront()
                _frmNC.texteditorDetail.Text = Content
            End If
            ' Saves the text keyed by the ID in cell 11 of the same row.
            Database.update_BookTable("TBOOK_CONTENT", "BC_ID", _frmNC.DVList.Rows(_Row).Cells(11).Value.ToString(), "BC_CONTENT", Content, newName)

        End If
        Return Content
    End Function
End Class
