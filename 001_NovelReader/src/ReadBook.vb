''' <summary>
''' 仿书: the page of frmReadBook, in the reading background colour its caller sets, with the open
''' book ReadList1 (two facing pages at its designed size, on paper colour) kept in the middle.
''' </summary>
Public Class ReadBook
    Inherits UserControl

    Friend WithEvents ReadList1 As New ReadList

    Public Sub New()
        ReadList1.BackColor = Color.FromArgb(246, 240, 222)
        Me.Controls.Add(ReadList1)

    End Sub

    Private Sub ReadBook_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ReadList1.Location = New Point(Math.Max(0, (Me.Width - ReadList1.Width) \ 2), Math.Max(0, (Me.Height - ReadList1.Height) \ 2))
    End Sub
End Class
