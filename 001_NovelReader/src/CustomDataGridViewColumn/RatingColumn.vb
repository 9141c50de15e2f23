Namespace CustomDataGridViewColumn
Public Class RatingColumn
    Inherits DataGridViewImageColumn

    Public Sub New()
        ' Each new cell clones a RatingCell, and the integer values are centred in the cell.
        Me.CellTemplate = New RatingCell()
        Me.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.ValueType = GetType(Integer)
    End Sub

End Class
End Namespace
