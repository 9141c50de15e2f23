''' <summary>
''' Splits a .txt file (mFile) into chapters and stores it as the book mTitle.
''' Placeholder of the search-and-reading issue, holding only what its callers use now.
''' </summary>
Public Class frmBookSplit
    Inherits Form

    Public mFile As String = ""
    Public mTitle As String = ""
    Friend WithEvents RichTextBox1 As New RichTextBox
    Friend WithEvents PictureBox2 As New PictureBox

    ''' <summary>Splits the text of RichTextBox1 into chapters.</summary>
    Public Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
End Class
