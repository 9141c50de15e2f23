''' <summary>
''' Full-screen slideshow of the player at mImagePath. Placeholder of the news issue.
''' </summary>
Public Class frmSwfAll
    Inherits Form

    Public mImagePath As String = ""
End Class
