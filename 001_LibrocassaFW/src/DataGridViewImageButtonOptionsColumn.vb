''' <summary>
''' Button column whose cells are built from a DataGridViewImageButtonOptionsCell template, set 22
''' pixels wide and locked against user resizing.
''' </summary>
Public Class DataGridViewImageButtonOptionsColumn
    Inherits DataGridViewButtonColumn

    Public Sub New()
        MyBase.new()
        CellTemplate = New DataGridViewImageButtonOptionsCell()
        Width = 22
        Resizable = DataGridViewTriState.[False]
    End Sub

End Class
