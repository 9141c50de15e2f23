''' <summary>
''' Settings of 仿书; booOK tells whether they were saved. Placeholder of the search-and-reading issue.
''' </summary>
Public Class frmReadConfig
    Inherits Form

    Public booOK As Boolean = False
End Class
