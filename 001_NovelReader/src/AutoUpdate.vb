Imports System.ComponentModel

''' <summary>
''' The start-up check for a newer version. It reads the version page of the program's site in
''' the background: the version stands in the page's last "&lt;!-- v…v--&gt;" comment and the setup
''' file in its last link (modWeb.getVersion, getReLink). My.Settings.Bak1 chooses what a newer
''' version leads to: "" downloads it at once through frmUpdate, "0" only tells the user, "1" does
''' not check at all.
''' </summary>
Public Class AutoUpdate
    Inherits Component

    Public Const VersionUrl As String = "http://www.novelsite.example/update/version.htm"
    Private WithEvents m_AsyncWorkerSearch As New BackgroundWorker

    Public Sub New()
    End Sub

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub

    Public Sub startRunBGSearch()
        If My.Settings.Bak1 = "1" OrElse m_AsyncWorkerSearch.IsBusy Then Exit Sub
        m_AsyncWorkerSearch.RunWorkerAsync()
    End Sub

    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles m_AsyncWorkerSearch.DoWork
        e.Result = GetSourceHtml(VersionUrl)
    End Sub

    Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles m_AsyncWorkerSearch.RunWorkerCompleted
        Try
            If e.Error IsNot Nothing OrElse Not isNewer(e.Result.ToString) Then Exit Sub
            If My.Settings.Bak1 = "0" Then
                MsgBox("发现新版本 V" & getVersion(e.Result.ToString).Trim & "，可通过 升级 ▸ 手动升级 下载。", MsgBoxStyle.Information, "系统提示")
            Else
                Dim mfrm As New frmUpdate
                mfrm.mAutoDown = True
                mfrm.Show()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "AutoUpdate")
        End Try
    End Sub

    ''' <summary>True when the version page names a version above the running one.</summary>
    Public Shared Function isNewer(ByVal page As String) As Boolean
        Dim v As Version = Nothing
        If page.IndexOf("<!-- v", StringComparison.OrdinalIgnoreCase) < 0 Then Return False
        Return Version.TryParse(getVersion(page).Trim, v) AndAlso v > GetType(AutoUpdate).Assembly.GetName().Version
    End Function

    ''' <summary>Absolute address of the setup file the version page links to.</summary>
    Public Shared Function getSetupUrl(ByVal page As String) As String
        Return New Uri(New Uri(VersionUrl), getReLink(page).Trim.Trim(""""c, "'"c)).ToString
    End Function
End Class
