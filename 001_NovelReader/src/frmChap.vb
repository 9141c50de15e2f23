''' <summary>
''' Chapter picker: DVList lists the chapters (column 0, then title, link and two more fields),
''' booOK tells whether the user confirmed. Placeholder of the search-and-reading issue.
''' </summary>
Public Class frmChap
    Inherits Form

    Public booOK As Boolean = False
    Friend WithEvents DVList As New DataGridView
    Friend WithEvents CheckBox1 As New CheckBox

    Public Sub New()
        DVList.ColumnCount = 5
    End Sub

    ''' <summary>Selects every chapter.</summary>
    Public Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
    End Sub
End Class
