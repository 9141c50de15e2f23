''' <summary>
''' Full-screen backdrop behind the auto reader. Placeholder of the search-and-reading issue.
''' </summary>
Public Class frmScreen
    Inherits Form
End Class
