''' <summary>
''' The backdrop behind the auto reader (自动阅读): a borderless window over the whole screen, coloured
''' by its caller (black), shown before frmScreenRead and closed after it.
''' </summary>
Public Class frmScreen
    Inherits Form

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.Bounds = Screen.PrimaryScreen.Bounds
    End Sub
End Class
