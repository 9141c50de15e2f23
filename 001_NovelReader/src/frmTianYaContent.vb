''' <summary>
''' A tab reading one TianYa thread at URL. Placeholder of the search-and-reading issue.
''' </summary>
Public Class frmTianYaContent
    Inherits WeifenLuo.WinFormsUI.DockContent

    Public URL As String = ""
End Class
