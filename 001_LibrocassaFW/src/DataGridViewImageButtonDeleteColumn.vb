''' <summary>
''' Defines a narrow, fixed-width button column whose new cells copy a
''' DataGridViewImageButtonDeleteCell template.
''' </summary>
Public Class DataGridViewImageButtonDeleteColumn
    Inherits DataGridViewButtonColumn

    Public Sub New()
        CellTemplate = New DataGridViewImageButtonDeleteCell()
        Width = 22
        ' Locking the width keeps the 22-pixel button column from being resized by users.
        Resizable = DataGridViewTriState.[False]
    End Sub
End Class
