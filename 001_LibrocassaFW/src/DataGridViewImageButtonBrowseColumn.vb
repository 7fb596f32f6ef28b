''' <summary>
''' Defines a button grid column fixed at 22 pixels, not user-resizable, whose cells are built from
''' a DataGridViewImageButtonBrowseCell template.
''' </summary>
Public Class DataGridViewImageButtonBrowseColumn
    Inherits DataGridViewButtonColumn

    Public Sub New()
        CellTemplate = New DataGridViewImageButtonBrowseCell()
        Width = 22
        Resizable = DataGridViewTriState.False
    End Sub


End Class
