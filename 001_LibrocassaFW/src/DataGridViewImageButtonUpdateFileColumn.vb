''' <summary>
''' Fixed 22-pixel, non-resizable button column whose cells are
''' DataGridViewImageButtonUpdateFileCell.
''' </summary>
Public Class DataGridViewImageButtonUpdateFileColumn

    Inherits DataGridViewButtonColumn

  Public Sub New()
    ' The grid clones this template to make each row's cell.
    CellTemplate = New DataGridViewImageButtonUpdateFileCell()
    Width = 22
    Resizable = DataGridViewTriState.False
  End Sub
End Class
