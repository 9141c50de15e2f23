''' <summary>
''' Borderless window whose ReadBook control fills the whole screen working area on load; the timer
''' is set to 30 seconds and only turns itself off on its first tick.
''' </summary>
Public Class frmReadBook
    Public booOK As Boolean = False
    Private Sub frmReadBook_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = My.Computer.Screen.WorkingArea.Top
        Me.Left = My.Computer.Screen.WorkingArea.Left
        Me.Width = My.Computer.Screen.WorkingArea.Width
        Me.Height = My.Computer.Screen.WorkingArea.Height
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
    End Sub
End Class
