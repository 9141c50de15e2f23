Imports System.Windows.Forms

Public Class frmMusicList

    Private Sub CloseallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseallToolStripMenuItem.Click
        modBas.G_Main.CloseAllForm()
    End Sub
    Private Sub CloseallotherToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseallotherToolStripMenuItem.Click
        ' Tag must hold the key the main form uses for this panel before this item is clicked,
        ' because its text is passed on.
        modBas.G_Main.CloseOtherForm(Me.Tag.ToString)
    End Sub
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Close()
    End Sub
    ''' <summary>
    ''' The panel is not allowed to float: dragging it out hides, closes and disposes it, and focus
    ''' goes back to the main form.
    ''' </summary>
    Private Sub me_DockStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DockStateChanged
        If Me.IsFloat = True Then
            modBas.G_Main.Focus()
            Me.Visible = False
            Me.Close()
            Me.Dispose()
            modBas.G_Main.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Public so other code can start a search; it always asks for page 1 of results for the
    ''' trimmed, URL-encoded combo text, then lets MusicList1 fetch and show them.
    ''' </summary>
    Public Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        MusicList1.mSearchUrl = "http://mp3.sogou.com/coo/sogoumbox/2008/0124.so?sl=0&filterId=sogouMboxFilter&sorterId=sogouMboxMetaSorter&page=1&query=" + modFunction.getURLEncode(ToolStripComboBox1.Text.Trim)
        MusicList1.startRunBGSearch()
    End Sub
    Private Sub ToolStripComboBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.Click
    End Sub
    ''' <summary>
    ''' Picking an entry from the drop-down searches at once, the same as pressing Enter or clicking
    ''' the button.
    ''' </summary>
    Private Sub ToolStripComboBox1_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.DropDownClosed
        ToolStripButton1_Click(Nothing, Nothing)
    End Sub
    Private Sub ToolStripComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripComboBox1.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ToolStripButton1_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' Gives the list control and its BaiduMusic1 a reference back to this panel.
    ''' </summary>
    Private Sub frmMusicList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MusicList1.BaiduMusic1.MusicList = Me
        MusicList1.mfrmMusicList = Me
    End Sub
End Class
