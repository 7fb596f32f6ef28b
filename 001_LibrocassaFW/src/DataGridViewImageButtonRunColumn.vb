' Sets up a button column with a fixed 22-pixel width whose cell template is
' DataGridViewImageButtonRunCell.
Imports System.Windows.Forms
Public Class DataGridViewImageButtonRunColumn
    Inherits DataGridViewButtonColumn
    Public Sub New()
        MyBase.CellTemplate = New DataGridViewImageButtonRunCell
        MyBase.Width = 22
        MyBase.Resizable = DataGridViewTriState.False
    End Sub

End Class
