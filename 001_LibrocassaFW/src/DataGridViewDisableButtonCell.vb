Imports System.Windows.Forms.VisualStyles

''' <summary>
''' Button cell that can be disabled on its own row: a disabled button is drawn greyed and does not
''' take clicks, so the grid raises no CellContentClick for it.
''' </summary>
Public Class DataGridViewDisableButtonCell
    Inherits DataGridViewButtonCell

    ''' <summary>
    ''' Per-cell flag, True by default; cells made from the column's template get the template's
    ''' value through Clone.
    ''' </summary>
    Private _enabled As Boolean = True

    Public Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            _enabled = value
        End Set
    End Property

    ''' <summary>
    ''' The grid builds each row's cell by cloning the column's CellTemplate, and MyBase.Clone does
    ''' not know _enabled, so it is copied here.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim cell As DataGridViewDisableButtonCell = CType(MyBase.Clone(), DataGridViewDisableButtonCell)
        cell.Enabled = Me.Enabled
        Return cell
    End Function

    ''' <summary>
    ''' A disabled button has no content to click.
    ''' </summary>
    Protected Overrides Function GetContentBounds(ByVal graphics As Graphics, ByVal cellStyle As DataGridViewCellStyle, ByVal rowIndex As Integer) As Rectangle
        ' The grid raises CellContentClick only for clicks inside the content bounds, so
        ' Rectangle.Empty leaves a disabled button nothing to click.
        If Not _enabled Then Return Rectangle.Empty
        Return MyBase.GetContentBounds(graphics, cellStyle, rowIndex)
    End Function

    Protected Overrides Sub OnMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
        ' Skipping the base mouse handling keeps a disabled button from tracking a press or being
        ' drawn pushed.
        If _enabled Then MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As DataGridViewCellMouseEventArgs)
        If _enabled Then MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs, ByVal rowIndex As Integer)
        ' Key up is where a button cell answers the Space key with a press; a disabled cell
        ' ignores it.
        If _enabled Then MyBase.OnKeyUp(e, rowIndex)
    End Sub

    Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
        If _enabled Then
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
            Exit Sub
        End If

        ' The disabled path paints only the parts asked for in paintParts, as the base does, and
        ' then draws the button over them.
        If (paintParts And DataGridViewPaintParts.Background) = DataGridViewPaintParts.Background Then
            Using cellBackground As New SolidBrush(cellStyle.BackColor)
                graphics.FillRectangle(cellBackground, cellBounds)
            End Using
        End If
        If (paintParts And DataGridViewPaintParts.Border) = DataGridViewPaintParts.Border Then
            PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
        End If

        ' The button, greyed, with its text.
        Dim buttonArea As Rectangle = cellBounds
        ' BorderWidths holds the left, top, right and bottom widths in X, Y, Width and Height:
        ' with 1-pixel right and bottom borders a 100×22 cell gives a 99×21 button at the same
        ' origin.
        Dim buttonAdjustment As Rectangle = Me.BorderWidths(advancedBorderStyle)
        buttonArea.X += buttonAdjustment.X
        buttonArea.Y += buttonAdjustment.Y
        buttonArea.Height -= buttonAdjustment.Height
        buttonArea.Width -= buttonAdjustment.Width
        ButtonRenderer.DrawButton(graphics, buttonArea, PushButtonState.Disabled)
        ' A null or non-string formatted value leaves the button with no text.
        If TypeOf formattedValue Is String Then
            TextRenderer.DrawText(graphics, CStr(formattedValue), cellStyle.Font, buttonArea, SystemColors.GrayText)
        End If
    End Sub

End Class
