' A button column whose cells are DataGridViewImageButtonThreePointsCell, kept 22 pixels wide and
' not user-resizable.
Imports System.Drawing.Design

Public Class DataGridViewImageButtonThreePointsColumn
    Inherits DataGridViewButtonColumn

    Public Sub New()
        ' New rows clone this template, so every cell in the column gets this type.
        Me.CellTemplate = New DataGridViewImageButtonThreePointsCell()
        Me.Width = 22
        Me.Resizable = DataGridViewTriState.[False]
    End Sub
End Class
