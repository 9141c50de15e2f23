' Checks for a newer version and can download its setup file. Load starts the background worker,
' which fetches the version page; its completion handler runs on the UI thread and uses AutoUpdate
' to decide whether the page offers a newer version. If it does, the handler keeps the setup
' address in mSetupUrl and enables 下载. 下载 downloads through the WebClient, which reports progress
' to ProgressBar1 and reports the end to mClient_DownloadFileCompleted. Label3.Tag carries the
' target path between the two handlers.
Imports System.ComponentModel

''' <summary>
''' 手动升级: reads the version page (AutoUpdate.VersionUrl), shows the running and the offered
''' version, and 下载 fetches the offered setup file into the program's Download folder. Opened by
''' AutoUpdate with mAutoDown set, it starts the download by itself.
''' </summary>
Public Class frmUpdate
    Public mAutoDown As Boolean = False
    Private mSetupUrl As String = ""
    Private WithEvents m_AsyncWorkerSearch As New BackgroundWorker
    Private WithEvents mClient As New Net.WebClient

    Private Sub frmUpdate_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Label1.Text = "当前版本：V" & GetType(frmUpdate).Assembly.GetName().Version.ToString(3)
        Label2.Text = "正在检查新版本……"
        Button1.Enabled = False
        ' Button1 stays disabled until the check finds a newer version, because mSetupUrl is empty
        ' before then.
        m_AsyncWorkerSearch.RunWorkerAsync()
    End Sub

    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles m_AsyncWorkerSearch.DoWork
        ' The page travels through e.Result to the completion handler. If GetSourceHtml throws,
        ' reading e.Result there throws too, and the Catch reports the failure.
        e.Result = GetSourceHtml(AutoUpdate.VersionUrl)
    End Sub

    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles m_AsyncWorkerSearch.RunWorkerCompleted
        Try
            Dim page As String = e.Result.ToString
            If AutoUpdate.isNewer(page) Then
                mSetupUrl = AutoUpdate.getSetupUrl(page)
                Label2.Text = "最新版本：V" & getVersion(page).Trim
                Button1.Enabled = True
                ' When AutoUpdate opened the form with mAutoDown, the download starts at once,
                ' without a click.
                If mAutoDown Then Button1_Click(Nothing, Nothing)
            ElseIf page = "" Then
                Label2.Text = "无法连接升级服务器。"
            Else
                Label2.Text = "已是最新版本。"
            End If
        Catch ex As Exception
            Label2.Text = "无法读取升级信息。"
            ShowStandardError(ex, "frmUpdate")
        End Try
    End Sub

    ''' <summary>下载: fetches the setup file into Download\ beside the program.</summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim mFolder As String = AppDomain.CurrentDomain.BaseDirectory & "Download"
        IO.Directory.CreateDirectory(mFolder)
        Button1.Enabled = False
        Label3.Tag = IO.Path.Combine(mFolder, IO.Path.GetFileName(New Uri(mSetupUrl).LocalPath))
        mClient.DownloadFileAsync(New Uri(mSetupUrl), Label3.Tag.ToString)
    End Sub

    Private Sub mClient_DownloadProgressChanged(ByVal sender As Object, ByVal e As Net.DownloadProgressChangedEventArgs) Handles mClient.DownloadProgressChanged
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub mClient_DownloadFileCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs) Handles mClient.DownloadFileCompleted
        If e.Error Is Nothing Then
            ProgressBar1.Value = 100
            Label3.Text = "已下载到：" & Label3.Tag.ToString & "，请退出本程序后运行它完成升级。"
        Else
            Label3.Text = "下载失败：" & e.Error.Message
            ' Button1 is enabled again after a failure so the user can retry the download.
            Button1.Enabled = True
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        mClient.CancelAsync()
        Me.Close()
    End Sub
End Class
