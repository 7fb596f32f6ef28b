''' <summary>
''' A non-resizable, 22-pixel button column whose cells are cloned from a
''' DataGridViewImageButtonLookupPrezziCell template.
''' </summary>
Public Class DataGridViewImageButtonLookupPrezziColumn
    Inherits DataGridViewButtonColumn
    Public Sub New()
        ' The grid clones this template for each new row's cell in this column.
        Me.CellTemplate = New DataGridViewImageButtonLookupPrezziCell
        Me.Width = 22
        Me.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    End Sub

End Class
