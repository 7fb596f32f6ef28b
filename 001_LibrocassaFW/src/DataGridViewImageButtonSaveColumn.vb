' Builds a button column whose new cells copy a DataGridViewImageButtonSaveCell template, fixed at
' 22 pixels wide and not resizable.
Imports System.Windows.Forms
Public Class DataGridViewImageButtonSaveColumn
    Inherits DataGridViewButtonColumn
    Public Sub New()
        Me.CellTemplate = New DataGridViewImageButtonSaveCell
        Me.Width = 22
        Me.Resizable = DataGridViewTriState.False
    End Sub
End Class
