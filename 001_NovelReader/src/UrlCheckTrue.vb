''' <summary>
''' Checks in the background whether mUrl answers; mOK becomes "1" when it does and "0" when it
''' does not. Placeholder of the home-lists issue: it never answers yet.
''' </summary>
Public Class UrlCheckTrue
    Public mUrl As String = ""
    Public mOK As String = ""

    Public Sub startRunBGSearch()
    End Sub
End Class
