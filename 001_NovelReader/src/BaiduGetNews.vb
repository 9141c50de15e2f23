Imports System.ComponentModel
Imports VIPSearch
Imports NovelReader.FunAnonymous
''' <summary>
''' Downloads the numbered pages of one slideshow in the background and appends each page's image
''' data to the viewer window's mImage, one page at a time, until a page yields nothing.
''' </summary>
Public Class BaiduGetNews

    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker '定义搜索书名
    Private mSearchUrl As String = "http://ent.daqi.com/editor/huandeng/ent_huandeng/"
    ''' <summary>
    ''' Gallery id placed into the URL; set it and mfrmSwf before calling startRunBGSearch.
    ''' </summary>
    Public mPageID As String = ""
    ''' <summary>
    ''' Page number used in the URL mSearchUrl &amp; mPageID &amp; "/" &amp; page &amp; ".html";
    ''' with id "abc" and page 2, the request is for .../abc/2.html.
    ''' </summary>
    Private mIPage As Integer = 1
    Private mIRows As Integer = 1
    Public mfrmSwf As frmSwf = Nothing
    ''' <summary>
    ''' The worker handlers are attached once here, so each instance processes every page exactly
    ''' once.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        iniBackGroundSearch()

    End Sub

    '-------------------------------------back worker----------------------------------------------------------------

    Private Sub iniBackGroundSearch()
        Me.m_AsyncWorkerSearch.WorkerReportsProgress = True
        Me.m_AsyncWorkerSearch.WorkerSupportsCancellation = True

        AddHandler Me.m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler Me.m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub

    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim work As System.ComponentModel.BackgroundWorker = TryCast(sender, System.ComponentModel.BackgroundWorker)

            e.Result = modWeb.GetSourceHtml(mSearchUrl & mPageID & "/" & mIPage.ToString() & ".html")

        Catch ex As System.Exception
            ShowStandardError(ex, "bwAsyncSearch_DoWork BaiduBook")
        End Try
    End Sub
    ''' <summary>
    ''' If a fetch is running, this only requests cancellation and returns without starting a new
    ''' one.
    ''' </summary>
    Public Sub startRunBGSearch()
        Try

            If m_AsyncWorkerSearch.IsBusy Then
                m_AsyncWorkerSearch.CancelAsync()
                Exit Sub
            Else
                m_AsyncWorkerSearch.RunWorkerAsync()
            End If

        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub

    ''' <summary>
    ''' Each non-empty image value is added to mImage followed by "|", the viewer's timer is
    ''' enabled, and the next page is requested. When a page yields no value, no further page is
    ''' requested and iniSwf is called on the viewer.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            Dim imageString As String
            If (Not (e.Error) Is Nothing) Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
            Else

                imageString = ""
                ' An empty or failed download calls iniSwf like a page without pictures.
                If (e.Result Is Nothing OrElse e.Result.ToString() = "") Then
                    Me.mfrmSwf.iniSwf()
                ElseIf (e.Result.ToString() <> "") Then
                    Dim imgSearch As New VIPSearch.BookGet
                    imageString = imgSearch.GetBaiduNewsValue(e.Result.ToString())

                    If imageString <> "" Then
                        Me.mfrmSwf.mImage &= imageString & "|"

                        Me.mfrmSwf.Timer1.Enabled = True

                        mIPage = mIPage + 1
                        startRunBGSearch()

                        Application.DoEvents()

                    Else
                        Me.mfrmSwf.iniSwf()
                    End If

                End If
            End If
        Catch ex As System.Exception
            ShowStandardError(ex, "bwAsync1_RunWorkerCompleted BaiduBook")
        End Try

    End Sub

End Class
