''' <summary>
''' A panel that draws a one-pixel rectangle in BorderColor, blue by default, after its normal
''' painting.
''' </summary>
Class BorderPanel
    Inherits Panel
    Private clr As Color = Color.Blue
    ' Adds Border Color Property to the Panel

    Public Property BorderColor() As Color
        Get
            Return clr
        End Get
        Set(ByVal value As Color)
            clr = value
        End Set
    End Property
    ' Overrides the OnPaint Event and draws the Border
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim rect As Rectangle = Me.ClientRectangle
        ' The rectangle follows the client area, so it outlines the whole panel. A
        ' zero-width pen draws one pixel, and the minus 1 keeps the right and bottom edges
        ' visible.
        Using borderPen As New Pen(clr, 0)
            e.Graphics.DrawRectangle(borderPen, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
        End Using
    End Sub

End Class
