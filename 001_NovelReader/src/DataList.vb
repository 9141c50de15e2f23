''' <summary>
''' One note entry of NoteList: link LinkLabel1, source Label1, text Label3, LinkLabel2.
''' Placeholder of the home-lists issue.
''' </summary>
Public Class DataList
    Inherits UserControl

    Public PanelName As String = ""
    Public PanelForm As NoteList
    Friend WithEvents Label1 As New Label
    Friend WithEvents Label3 As New Label
    Friend WithEvents LinkLabel1 As New LinkLabel
    Friend WithEvents LinkLabel2 As New LinkLabel
End Class
