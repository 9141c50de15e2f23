''' <summary>
''' The soso txt-search panel of the search tab: TextBox1 keyword, RadioButton1 "+txt", results in
''' DVList, PictureBox2 while searching mSearchUrl. Placeholder of the search-and-reading issue.
''' </summary>
Public Class QQsoso
    Inherits UserControl

    Public mSearchUrl As String = ""
    Friend WithEvents TextBox1 As New TextBox
    Friend WithEvents PictureBox2 As New PictureBox
    Friend WithEvents RadioButton1 As New RadioButton
    Friend WithEvents DVList As New DataGridView

    Public Sub startRunBGSearch()
    End Sub
End Class
