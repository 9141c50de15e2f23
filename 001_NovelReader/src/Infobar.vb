''' <summary>
''' Information strip of the search tab. Placeholder of the search-and-reading issue.
''' </summary>
Public Class Infobar
    Inherits UserControl
End Class
