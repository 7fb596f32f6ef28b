' Button column for grid rows, fixed at 22 pixels wide, whose new cells are
' DataGridViewImageButtonPrintCell instances.
Imports System.Windows.Forms
Public Class DataGridViewImageButtonPrintColumn
    Inherits DataGridViewButtonColumn

    Public Sub New()
        Me.CellTemplate = New DataGridViewImageButtonPrintCell
        Me.Width = 22
        Me.Resizable = DataGridViewTriState.False
    End Sub


End Class
