''' <summary>
''' One note entry of NoteList (NoteList.addNew fills it): the title link LinkLabel1 with Label1
''' (author and time) after it, the note text Label3 below, and the link LinkLabel2 to the site the
''' note comes from. Each link opens its Tag in a web tab. PanelName and PanelForm name the entry
''' and the list it stands in.
''' </summary>
Public Class DataList
    Inherits UserControl

    Public PanelName As String = ""
    Public PanelForm As NoteList
    Friend WithEvents LinkLabel1 As New LinkLabel With {.AutoSize = True, .Location = New Point(3, 3)}
    Friend WithEvents Label1 As New Label With {.AutoSize = True, .Location = New Point(60, 3)}
    Friend WithEvents Label3 As New Label With {.Location = New Point(3, 21), .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom}
    Friend WithEvents LinkLabel2 As New LinkLabel With {.AutoSize = True, .Text = "来源", .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}

    Public Sub New()
        Label3.Size = New Size(Width - 6, Height - 40)
        LinkLabel2.Location = New Point(Width - 40, Height - 17)
        Controls.AddRange(New Control() {LinkLabel1, Label1, Label3, LinkLabel2})
    End Sub

    ''' <summary>Label1 follows the title link, whose width changes with its text.</summary>
    Private Sub LinkLabel1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.SizeChanged
        Label1.Left = LinkLabel1.Right + 6
    End Sub

    Private Sub LinkLabel_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked, LinkLabel2.LinkClicked
        Try
            Dim strUrl As String = sender.Tag.ToString
            If Not G_Main.boo_ShowFormTure(strUrl, Nothing) Then
                Dim frmWB As New frmWeb
                frmWB.mURL = strUrl
                frmWB.TabText = LinkLabel1.Text
                frmWB.Text = frmWB.TabText
                frmWB.Tag = strUrl
                frmWB.Show(G_Main.DockPanel)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "LinkLabel_LinkClicked DataList")
        End Try
    End Sub
End Class
