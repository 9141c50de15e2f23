''' <summary>
''' A plain text document tab: DocumentText holds the text, ToolStrip1 its tool bar (hidden
''' unless a caller shows it).
''' </summary>
Public Class frmDocument
End Class
