''' <summary>
''' 仿书: the book page of frmReadBook around ReadList1. Placeholder of the search-and-reading issue.
''' </summary>
Public Class ReadBook
    Inherits UserControl

    Friend WithEvents ReadList1 As New ReadList

    Public Sub New()
        ReadList1.Dock = DockStyle.Fill
        Me.Controls.Add(ReadList1)
    End Sub
End Class
