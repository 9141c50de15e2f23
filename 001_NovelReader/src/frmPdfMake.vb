Imports System.IO
Imports iTextSharp.text.pdf
Imports iTextSharp.text

''' <summary>
''' Turns the chapter rows of another form's grid into a PDF on a background thread while this
''' window shows a marquee bar. The caller sets frmNC and FileName before the form is shown. Load
''' wires the worker's handlers, and the first tick of the designer-enabled timer starts the worker
''' once. The worker runs makePDF, which writes one chapter per grid row in order. The completion
''' handler then reports the result on the UI thread and closes the window on success.
''' </summary>
Public Class frmPdfMake
    ''' <summary>
    ''' Created with the form, but its handlers are attached only in iniBackGroundSearch, so that
    ''' must run before RunWorkerAsync.
    ''' </summary>
    Dim m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Its DVList grid supplies the titles, text and links. It is read from the worker thread, so
    ''' it must be set before the timer ticks.
    ''' </summary>
    Private _frmNC As frmNovelConetnt
    ''' <summary>
    ''' Output path; an existing file is overwritten because the stream opens with FileMode.Create.
    ''' </summary>
    Private _FileName As String


    Public Property frmNC() As frmNovelConetnt
        Get
            Return _frmNC
        End Get
        Set(ByVal value As frmNovelConetnt)
            _frmNC = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
        End Set
    End Property
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    Private Sub iniBackGroundSearch()
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub

#Region "多线程搜索"
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim worker As System.ComponentModel.BackgroundWorker = TryCast(sender, System.ComponentModel.BackgroundWorker)
            e.Result = Me.makePDF(_FileName)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' A call while a run is in progress requests cancellation instead of starting a second run.
    ''' </summary>
    Public Sub startRunBGSearch()
        Try
            If (m_AsyncWorkerSearch.IsBusy = True) Then
                m_AsyncWorkerSearch.CancelAsync()
            Else
                m_AsyncWorkerSearch.RunWorkerAsync()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A cancelled run leaves the window open with no message; only a normal
    ''' finish shows the file name and closes.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not (e.Error Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
            Else
                MsgBox(_FileName + " 文件生成完成！", MsgBoxStyle.Information, "系统提示")
                Me.Close()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "bwAsyncSearch_RunWorkerCompleted")
        End Try
    End Sub
    Private Function makePDF(ByVal strFile As String) As Boolean
        Dim pdfDocument As Document = New Document(PageSize.A4, 50, 50, 50, 50) '实例化一个文档对象。第一个参数为幅面尺寸。接下来的4个参数是边距。
        pdfDocument.AddAuthor("QQ100000001") '设置作者。
        pdfDocument.AddCreationDate()
        Dim pdfStream As FileStream = Nothing
        Try
            pdfStream = New FileStream(strFile, FileMode.Create)
            Dim finalPdf As PdfWriter = PdfWriter.GetInstance(pdfDocument, pdfStream)
            pdfDocument.Open()
            ' The font file is the setting PdfFont, a CJK font collection with the face after the
            ' comma (",0" is the first face), and IDENTITY_H lets it encode Chinese text; the
            ' viewer must supply the font because it is not embedded.
            Dim pdfBaseFont As BaseFont = BaseFont.CreateFont(My.Settings.PdfFont, BaseFont.IDENTITY_H, BaseFont.NOT_EMBEDDED)
            Dim pdfFont As Font = New Font(pdfBaseFont, 12)
            '写入章节信息
            For i As Integer = 0 To _frmNC.DVList.RowCount - 1 Step 1
                pdfFont = New Font(pdfBaseFont, 12, iTextSharp.text.Font.BOLD)
                Dim p As Paragraph = New Paragraph(_frmNC.DVList.Rows(i).Cells("标题").Value.ToString, pdfFont)
                Dim titlechapter As Chapter = New Chapter(p, 2)
                ' A depth of 0 hides the automatic chapter number, so only the title appears, and
                ' each added Chapter starts on a new page.
                titlechapter.NumberDepth = 0
                pdfFont = New Font(pdfBaseFont, 12, iTextSharp.text.Font.NORMAL)
                ' Rows whose content holds the images:▓ marker get a notice paragraph and a link
                ' instead of their text.
                If _frmNC.DVList.Rows(i).Cells("content").Value.ToString.IndexOf("images:▓") > -1 Then
                    Dim pText1 As iTextSharp.text.Paragraph = New iTextSharp.text.Paragraph(vbCrLf & "该章节为图片，请点击下面的链接阅读（阅读时不用担心不小心点到广告，在线阅读），如果你不喜欢看图片请重新搜索小说下载别的文字版本：" & vbCrLf, pdfFont)
                    titlechapter.Add(pText1)
                    Dim myAnchor As Anchor = New Anchor("website", _
                        FontFactory.GetFont("Helvetica", 12, iTextSharp.text.Font.UNDERLINE, New BaseColor(0, 0, 255)))
                    ' The link target comes from the column at index 7, while the visible text is
                    ' always "website".
                    myAnchor.Reference = _frmNC.DVList.Rows(i).Cells(7).Value.ToString
                    myAnchor.Name = "点击浏览 " + _frmNC.DVList.Rows(i).Cells("标题").Value.ToString
                    titlechapter.Add(myAnchor)
                Else
                    Dim pText2 As iTextSharp.text.Paragraph = New iTextSharp.text.Paragraph(vbCrLf + _frmNC.DVList.Rows(i).Cells("content").Value.ToString, pdfFont)
                    titlechapter.Add(pText2)
                End If
                '写入章节信息
                pdfDocument.Add(titlechapter)
            Next
        Catch obj As Exception
            System.Console.Error.WriteLine((obj.StackTrace))
            Throw
        Finally
            ' Sits in the Finally so the document is closed even when writing a row fails.
            Try
                pdfDocument.Close()
            Finally
                If pdfStream IsNot Nothing Then pdfStream.Close()
            End Try
        End Try
        Return True
    End Function
#End Region

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Me.startRunBGSearch()
    End Sub

    Private Sub frmPdfMake_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniBackGroundSearch()
    End Sub
End Class
