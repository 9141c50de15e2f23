''' <summary>
''' Settings of 快乐阅读; _booOK tells whether they were saved. Placeholder of the search-and-reading issue.
''' </summary>
Public Class frmWebReadConfig
    Inherits Form

    Public _booOK As Boolean = False
End Class
