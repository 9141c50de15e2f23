Namespace CustomDataGridViewColumn
Public Class RatingCell
    Inherits DataGridViewImageCell

    Public Sub New()
        Me.ValueType = GetType(Integer)
    End Sub

    ''' <summary>
    ''' The stored integer is used directly as the index into the six star images, so it must be
    ''' between 0 and 5.
    ''' </summary>
    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
        Return RatingCell.starImages(CInt(value))
    End Function

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' New rows start with a rating of three stars.
            Return 3
        End Get
    End Property

    Protected Overloads Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)

        Dim formattedImage As Image = CType(formattedValue, Image)

        ' The mouse position is read at paint time, so the hover highlight depends on the repaints
        ' that OnMouseMove and OnMouseLeave trigger.
        Dim mouseLoc As Integer = Me.GetStarFromMouse(cellBounds, Me.DataGridView.PointToClient(Control.MousePosition))

        'For the "hot" cell, use the star images with yellow backgrounds.
        If mouseLoc <> -1 Then
            ' The hot image shows the star count under the pointer rather than the stored value.
            formattedImage = RatingCell.starHotImages(mouseLoc)
        End If

        'Draw the cell, using the cell value specific to this cell.
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedImage, errorText, cellStyle, advancedBorderStyle, paintParts)
    End Sub

    ''' <summary>
    ''' The hit test uses the display rectangle of the grid's current cell. A result of -1, when the
    ''' pointer is outside the star strip, leaves Value unchanged; otherwise the rating becomes 0 to
    ''' 5.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As DataGridViewCellEventArgs)

        MyBase.OnClick(e)

        'Locate the mouse cursor and set the rating.

        Dim clickedStar As Integer = Me.GetStarFromMouse(Me.DataGridView.GetCellDisplayRectangle(Me.DataGridView.CurrentCellAddress.X, Me.DataGridView.CurrentCellAddress.Y, False), Me.DataGridView.PointToClient(Control.MousePosition))

        If clickedStar <> -1 Then

            Me.Value = clickedStar

        End If

    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal rowIndex As Integer)
        MyBase.OnMouseLeave(rowIndex)

        'Repaint
        Me.DataGridView.InvalidateCell(Me)

    End Sub

    ''' <summary>
    ''' Invalidating on every move makes Paint recompute the star under the pointer.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As DataGridViewCellMouseEventArgs)
        MyBase.OnMouseMove(e)

        'Repaint to show changed star status.
        Me.DataGridView.InvalidateCell(Me)

    End Sub

    ''' <summary>
    ''' The strip is IMAGEWIDTH pixels centred in the cell, with 4 extra pixels of slack on the
    ''' left. For example, with a width of 100, imageStartX is 21 and mouseX 17 to 78 is accepted.
    ''' mouseX 50 gives Round(34/58*5) = 3, 17 gives 0 and 78 gives 5.
    ''' </summary>
    Private Function GetStarFromMouse(ByVal cellBounds As Rectangle, ByVal mouseLocation As Point) As Integer

        If cellBounds.Contains(mouseLocation) Then

            '0-5
            Dim mouseX As Integer = mouseLocation.X - cellBounds.X
            Dim imageStartX As Integer = CInt(cellBounds.Width / 2 - RatingCell.IMAGEWIDTH / 2)

            If mouseX + 4 < imageStartX OrElse mouseX >= imageStartX + RatingCell.IMAGEWIDTH Then
                Return -1
            Else
                Dim rawValue As Integer = CInt(Math.Round((mouseX - imageStartX + 5) / CSng(RatingCell.IMAGEWIDTH) * 5.0F, MidpointRounding.AwayFromZero))
                If rawValue > 5 OrElse rawValue < 0 Then
                    Stop
                End If
                Return rawValue
            End If
        Else
            Return -1

        End If

    End Function

    Private Shared starImages() As Image
    Private Shared starHotImages() As Image
    ''' <summary>
    ''' This is the strip width in pixels that the hit test assumes.
    ''' </summary>
    Private Const IMAGEWIDTH As Integer = 58

    Shared Sub New()

        ' ReDim with upper bound 5 gives six slots, one for each rating from 0 to 5.
        ReDim RatingCell.starImages(5)
        ReDim RatingCell.starHotImages(5)

        For i As Integer = 0 To 5
            'star0
            'star5
            RatingCell.starImages(i) = CType(My.Resources.ResourceManager.GetObject("star" & i.ToString()), Image)
        Next


        For i As Integer = 0 To 5
            'starhot0
            'starhot5
            RatingCell.starHotImages(i) = CType(My.Resources.ResourceManager.GetObject("starhot" & i.ToString()), Image)
        Next

    End Sub

End Class
End Namespace
