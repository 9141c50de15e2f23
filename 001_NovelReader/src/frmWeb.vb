Imports NovelReader.modFunction
''' <summary>
''' Each instance is one browser tab: the caller sets mURL and Tag to the address, then shows the
''' form in the main dock panel, and Load navigates to mURL.
''' </summary>
Public Class frmWeb

    Public mURL As String = ""
    Dim m_url As String = ""

    Private Sub CloseallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseallToolStripMenuItem.Click
        modBas.G_Main.CloseAllForm()
    End Sub

    Private Sub CloseallotherToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseallotherToolStripMenuItem.Click
        ' Tag holds the address this tab was opened with, so the main window can tell it apart
        ' from the tabs it should close.
        modBas.G_Main.CloseOtherForm(Me.Tag.ToString)
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A tab dragged out to float is closed and disposed instead, and focus goes back to the main
    ''' window.
    ''' </summary>
    Private Sub me_DockStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DockStateChanged
        If IsFloat = True Then
            modBas.G_Main.Focus()
            Me.Visible = False
            Me.Close()
            Me.Dispose()
            modBas.G_Main.Focus()
        End If

    End Sub


    Private Sub frmWeb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WebBrowser1.Navigate(Me.mURL)
    End Sub

    Private Sub WebBrowser1_NewWindow(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WebBrowser1.NewWindow
        If mURL.ToLower.IndexOf(".3gbooks.") > 0 Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Try

            ' The browser's own error page is detected by its text, and that tab is closed.
            If WebBrowser1.DocumentText.IndexOf("无法显示网页") > -1 Then
                Me.Close()
                Exit Sub
            End If
            TabText = Me.WebBrowser1.Document.Title
            Me.Text = TabText
            Dim link As HtmlElement, links As HtmlElementCollection
            links = WebBrowser1.Document.Links
            ' Handlers are attached on each completed document, because every load brings a new
            ' link collection.
            For Each link In links
                link.AttachEventHandler("onclick", AddressOf LinkClicked)
            Next
        Catch ex As Exception
            ShowStandardError(ex, "WebBrowser1_DocumentCompleted")
        End Try
    End Sub


    Private Sub LinkClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The clicked link is taken to be the document's active element, and its href is the
            ' address for the new tab.
            Dim link As HtmlElement = WebBrowser1.Document.ActiveElement
            Dim i_url As String = link.GetAttribute("href")
            Dim myfrm As frmWeb

            If modBas.G_Main.boo_ShowFormTure(i_url, Nothing) = False Then
                myfrm = New frmWeb
                myfrm.mURL = i_url
                myfrm.Tag = i_url
                myfrm.Show(modBas.G_Main.DockPanel)
            End If
            m_url = i_url

        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

    Private Sub WebBrowser1_ProgressChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserProgressChangedEventArgs) Handles WebBrowser1.ProgressChanged
        ' Progress 0 or below hides the bar; otherwise the bar's maximum follows the browser's, so 50 of
        ' 200 shows as 25%.
        If e.CurrentProgress <= 0 Then
            If Me.ProgressBar1.Visible = True Then Me.ProgressBar1.Visible = False
        Else
            If Me.ProgressBar1.Visible = False Then Me.ProgressBar1.Visible = True
            Me.ProgressBar1.Maximum = CInt(e.MaximumProgress)
            Me.ProgressBar1.Value = CInt(Math.Min(e.CurrentProgress, e.MaximumProgress))
        End If
        Me.ProgressBar1.Text = (e.CurrentProgress / e.MaximumProgress * 100).ToString + "%"
    End Sub

End Class
