''' <summary>
''' Checks in the background whether the address mUrl answers, for QiDianNew's search of a cover
''' picture. mOK stays "" while the check runs, then becomes "1" when the address answers 200 OK and
''' "0" when it does not. It is set on the worker thread, because the caller polls it in a loop.
''' </summary>
Public Class UrlCheckTrue
    Public mUrl As String = ""
    Public mOK As String = ""
    Private m_AsyncWorkerSearch As New System.ComponentModel.BackgroundWorker

    Public Sub New()
        AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
    End Sub

    Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim myWebRequest As Net.HttpWebRequest = Net.WebRequest.Create(mUrl)
            myWebRequest.Timeout = 5000
            Using myWebResponse As Net.HttpWebResponse = myWebRequest.GetResponse()
                mOK = IIf(myWebResponse.StatusCode = Net.HttpStatusCode.OK, "1", "0")
            End Using
        Catch ex As Exception
            mOK = "0"
        End Try
    End Sub

    Public Sub startRunBGSearch()
        If Not m_AsyncWorkerSearch.IsBusy Then m_AsyncWorkerSearch.RunWorkerAsync()
    End Sub
End Class
