Imports System.Windows.Forms
''' <summary>
''' Column whose button cells can each be disabled on their own row.
''' </summary>
Public Class DataGridViewDisableButtonColumn
    'cette variante permet de rendre non cliquable certaines boutons lignes
    Inherits DataGridViewButtonColumn

    ''' <summary>
    ''' New rows clone this template cell, so each row's button disables separately.
    ''' </summary>
    Public Sub New()
        Me.CellTemplate = New DataGridViewDisableButtonCell
    End Sub
End Class
