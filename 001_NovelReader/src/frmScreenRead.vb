''' <summary>
''' 自动阅读: reads mContent page by page in front of the backdrop mBackForm.
''' Placeholder of the search-and-reading issue, holding only what its callers use now.
''' </summary>
Public Class frmScreenRead
    Inherits Form

    Public mBackForm As frmScreen
    Public mContent As String = ""
    Public mMainForm As DataMain
End Class
