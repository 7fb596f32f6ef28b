''' <summary>
''' Button column whose cells are built from a DataGridViewImageButtonLookupCell template, 22 pixels
''' wide and not user-resizable.
''' </summary>
Public Class DataGridViewImageButtonLookupColumn
    Inherits DataGridViewButtonColumn

    Public Sub New()
        Me.CellTemplate = New DataGridViewImageButtonLookupCell()
        Me.Width = 22
        Me.Resizable = Windows.Forms.DataGridViewTriState.[False]
    End Sub
End Class
