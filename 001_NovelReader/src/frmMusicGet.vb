Imports System.ComponentModel

Public Class frmMusicGet
    ' ----------- 搜索时用到 -----------------
    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' URL fetched by the next run of the worker; it is switched from mDownLink to mLrcLink between
    ''' the two stages.
    ''' </summary>
    Public mSearchUrl As String = ""
    ''' <summary>
    ''' The caller must set this before the form loads, and must set mLrcLink before the first fetch
    ''' completes.
    ''' </summary>
    Public mDownLink As String = ""
    Public mLrcLink As String = ""
    ''' <summary>
    ''' Collects ▓-separated download links and is never cleared here, so the caller reads it after
    ''' the form closes.
    ''' </summary>
    Public mDownLinkResult As String = ""
    Public mLrcLinkResult As String = ""
    ''' <summary>
    ''' Stage marker: empty while fetching download links, "lrc" while fetching lyrics.
    ''' </summary>
    Private mType As String = ""
    Private mIPage As Integer = 1
    Private mIRows As Integer = 1
    ''' <summary>
    ''' Set True only when the lyrics stage finishes without an exception, so the caller can tell a
    ''' finished run from a cancel or a failure.
    ''' </summary>
    Public booOK As Boolean = False
    ' 后台执行工作
    Private Sub iniBackGroundSearch()
        m_AsyncWorkerSearch.WorkerReportsProgress = True
        m_AsyncWorkerSearch.WorkerSupportsCancellation = True
        AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub
    ''' <summary>
    ''' Runs off the UI thread and only fetches text; all parsing and label updates happen in the
    ''' completion handler on the UI thread.
    ''' </summary>
    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim bw As BackgroundWorker = TryCast(sender, BackgroundWorker)
            e.Result = modWeb.GetSourceHtml(mSearchUrl)
        Catch ex As Exception
            ' A caught error leaves e.Result unset, so the completion handler's ToString throws
            ' and takes its failure path.
            ShowStandardError(ex, "bwAsyncSearch_DoWork frmmain")
        End Try
        e.Cancel = m_AsyncWorkerSearch.CancellationPending
    End Sub
    Public Sub startRunBGSearch()
        Try
            ' A call while the worker is busy only requests cancellation and starts no new fetch.
            If m_AsyncWorkerSearch.IsBusy Then
                m_AsyncWorkerSearch.CancelAsync()
            Else
                m_AsyncWorkerSearch.RunWorkerAsync()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "startRunBGSearch")
        End Try
    End Sub
    ''' <summary>
    ''' Drives two chained fetches, download links first and then lyrics, by restarting the worker
    ''' from here; this works because the worker is no longer busy when this handler runs.
    ''' </summary>
    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If e.Error IsNot Nothing Then
                MessageBox.Show(e.Error.Message)
            ElseIf e.Cancelled Then
            Else
                Dim TxtV As String = e.Result.ToString
                Select Case mType
                    Case ""
                        ' A response without this tag is not parsed, but the lyrics stage still
                        ' starts.
                        If TxtV.IndexOf("<downloadList>") > -1 Then
                            Dim mXmlDoc As New System.Xml.XmlDocument
                            ' Keeps LoadXml from fetching external DTDs or entities.
                            mXmlDoc.XmlResolver = Nothing
                            mXmlDoc.LoadXml(TxtV)
                            Dim mXmlNodes As System.Xml.XmlNodeList = mXmlDoc.GetElementsByTagName("downloadList")
                            TxtV = ""
                            For Each TmpXmlNode As System.Xml.XmlNode In mXmlNodes
                                For Each ChildXmlNode As System.Xml.XmlNode In TmpXmlNode.ChildNodes
                                    Select Case ChildXmlNode.Name
                                        Case "urls"
                                            mDownLinkResult += ChildXmlNode.InnerText & "▓"
                                        Case "urlsource"
                                            mDownLinkResult += ChildXmlNode.InnerText & "▓"
                                    End Select
                                Next
                            Next
                            ' Line breaks inside a value become separators too, so urls "a" CR LF
                            ' "b" plus urlsource "c" give "a▓▓b▓c▓".
                            mDownLinkResult = mDownLinkResult.Replace(Chr(10), "▓"c)
                            mDownLinkResult = mDownLinkResult.Replace(Chr(13), "▓"c)
                        End If
                        Label1.Text = "下载地址已成功获取,正在下载歌词..."
                        mType = "lrc"
                        mSearchUrl = mLrcLink
                        startRunBGSearch()
                    Case "lrc"
                        If TxtV <> "" Then
                            Dim mXmlDoc As New System.Xml.XmlDocument
                            mXmlDoc.XmlResolver = Nothing
                            mXmlDoc.LoadXml(TxtV)
                            ' If several items carry a geci element, the last one wins.
                            Dim mXmlNodes As System.Xml.XmlNodeList = mXmlDoc.GetElementsByTagName("item")
                            For Each TmpXmlNode As System.Xml.XmlNode In mXmlNodes
                                For Each ChildXmlNode As System.Xml.XmlNode In TmpXmlNode.ChildNodes
                                    Select Case ChildXmlNode.Name
                                        Case "geci"
                                            mLrcLinkResult = ChildXmlNode.InnerText
                                    End Select
                                Next
                            Next
                        End If
                        ' An empty lyrics response still counts as done and leaves mLrcLinkResult
                        ' unchanged.
                        booOK = True
                        Close()
                End Select
            End If
        Catch ex As Exception
            ' Malformed XML or a missing result ends here, and the form closes with booOK still
            ' False.
            Label1.Text = "下载失败!"
            Close()
        End Try
    End Sub
    ''' <summary>
    ''' The handlers must be attached before the first start, and only once per form instance, or
    ''' each completion would run more than once.
    ''' </summary>
    Private Sub BookSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniBackGroundSearch()
        mSearchUrl = mDownLink
        startRunBGSearch()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If m_AsyncWorkerSearch.IsBusy Then m_AsyncWorkerSearch.CancelAsync()
        Close()
    End Sub
End Class
