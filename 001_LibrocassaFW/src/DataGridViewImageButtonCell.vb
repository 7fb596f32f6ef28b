Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging
''' <summary>
''' Button cell drawing a 16x16 picture chosen from its state; subclasses supply the pictures
''' through LoadImages.
''' </summary>
Public MustInherit Class DataGridViewImageButtonCell
    Inherits DataGridViewButtonCell

#Region "Properties"
    Dim _enabled As Boolean = True
    Dim _buttonState As System.Windows.Forms.VisualStyles.PushButtonState = Windows.Forms.VisualStyles.PushButtonState.Normal

    Protected _buttonImageHot As Image
    Protected _buttonImageNormal As Image
    Protected _buttonImageDisabled As Image
    Dim _buttonImageOffset As Integer = 2

#End Region 'Properties

#Region "Constructors"

    ''' <summary>
    ''' LoadImages runs from this base constructor, before the subclass's own constructor body and
    ''' field initializers, so it must only fill the image fields.
    ''' </summary>
    Protected Sub New()
        LoadImages()
    End Sub

#End Region 'Constructors

#Region "Override Paint Method"
    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal elementState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)

        If ((paintParts And DataGridViewPaintParts.Background) = DataGridViewPaintParts.Background) Then
            'Draw the cell background, if specified.
            Dim cellBackground As New SolidBrush(cellStyle.BackColor)
            graphics.FillRectangle(cellBackground, cellBounds)
            cellBackground.Dispose()
        End If

        If ((paintParts And DataGridViewPaintParts.Border) = DataGridViewPaintParts.Border) Then
            'Draw the cell borders, if specified.
            PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
        End If

        ' Draw the button image and button border
        Dim buttonRect As Rectangle = cellBounds
        ' BorderWidths gives left and top in X and Y, right and bottom in Width and Height.
        Dim borderSize As Rectangle = Me.BorderWidths(advancedBorderStyle)

        buttonRect.X += borderSize.X
        buttonRect.Y += borderSize.Y
        buttonRect.Height -= borderSize.Height
        buttonRect.Width -= borderSize.Width

        ' The picture is fixed at 16x16, placed 2 pixels in from the button's top-left corner.
        Dim rect As New Rectangle(buttonRect.X + _buttonImageOffset, buttonRect.Y + _buttonImageOffset, 16, 16)
        ButtonRenderer.DrawButton(graphics, buttonRect, ButtonImage, rect, False, ButtonState)

        If Me.DataGridView.CurrentCell Is Me Then
            'If the CurrentCell is this cell, draw the focus rectangle.
            Dim focusBounds As Rectangle = New Rectangle(cellBounds.X + 1, cellBounds.Y + 1, cellBounds.Width - 4, cellBounds.Height - 4)
            graphics.DrawRectangle(Pens.Red, focusBounds)
        End If
    End Sub

#End Region 'Override Paint Method

#Region "Override Protected Methods"
    Protected Overrides Sub OnMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
        '-- Only change state when the button is enabled
        If (Me.ButtonState <> Windows.Forms.VisualStyles.PushButtonState.Disabled) Then
            Me.ButtonState = Windows.Forms.VisualStyles.PushButtonState.Pressed
            ' Repaints just this cell so the pressed look shows at once.
            Me.DataGridView.InvalidateCell(Me)
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal rowIndex As Integer)
        '-- Only change state when the button is enabled
        If (Me.ButtonState <> Windows.Forms.VisualStyles.PushButtonState.Disabled) Then
            Me.ButtonState = Windows.Forms.VisualStyles.PushButtonState.Normal
            Me.DataGridView.InvalidateCell(Me)
        End If
        ' Leaving the cell resets Pressed or Hot to Normal unless the button is Disabled.
        MyBase.OnMouseLeave(rowIndex)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As DataGridViewCellMouseEventArgs)
        '-- Only change state when the button is enabled
        If (Me.ButtonState <> Windows.Forms.VisualStyles.PushButtonState.Disabled) Then
            Me.ButtonState = Windows.Forms.VisualStyles.PushButtonState.Normal
            Me.DataGridView.InvalidateCell(Me)
        End If
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs, ByVal rowIndex As Integer)
        'If Keys Shift, Alt or Control are pressed, do nothing
        If e.Alt Or e.Shift Or e.Control Then
        Else
            'En fonction de la touche pressee, on genere ou non un clique
            Select Case e.KeyCode
                ' Without Alt, Shift or Control, F4 acts as a click on this cell's row and column,
                ' unless the button is disabled. Space is a click of the base handler, on key up.
                Case Keys.F4
                    If Me.ButtonState <> Windows.Forms.VisualStyles.PushButtonState.Disabled Then
                        Me.RaiseCellClick(New DataGridViewCellEventArgs(Me.ColumnIndex, Me.RowIndex))
                    End If
            End Select
        End If

        ' The base handler still runs for every key, modifiers included.
        MyBase.OnKeyDown(e, rowIndex)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs, ByVal rowIndex As Integer)
        '-- A disabled button takes no click from the keyboard
        If (Me.ButtonState <> Windows.Forms.VisualStyles.PushButtonState.Disabled) Then
            MyBase.OnKeyUp(e, rowIndex)
        End If
    End Sub

#End Region 'Override Protected Methods

#Region "Overridable Methods"
    Public MustOverride Sub LoadImages()
#End Region 'Overridable Methods

#Region "Public Properties"
    Public Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            _enabled = value
            ' Enabling always resets the state to Normal; disabling sets Disabled, which the mouse
            ' handlers then leave untouched.
            Me.ButtonState = If(value, Windows.Forms.VisualStyles.PushButtonState.Normal, Windows.Forms.VisualStyles.PushButtonState.Disabled)
        End Set
    End Property
    ''' <summary>
    ''' Mouse handlers and ButtonImage read this, not Enabled, to decide the look.
    ''' </summary>
    Public Overloads Property ButtonState() As System.Windows.Forms.VisualStyles.PushButtonState
        Get
            Return _buttonState
        End Get
        Set(value As System.Windows.Forms.VisualStyles.PushButtonState)
            _buttonState = value
        End Set
    End Property

    Public ReadOnly Property ButtonImage() As System.Drawing.Image
        Get
            Select Case Me.ButtonState
                Case Windows.Forms.VisualStyles.PushButtonState.Disabled
                    Return _buttonImageDisabled
                Case Windows.Forms.VisualStyles.PushButtonState.Normal
                    Return _buttonImageNormal
                Case Windows.Forms.VisualStyles.PushButtonState.Hot
                    Return _buttonImageHot
                Case Windows.Forms.VisualStyles.PushButtonState.Pressed
                    ' Pressed reuses the normal picture; ButtonRenderer still draws the pressed
                    ' frame.
                    Return _buttonImageNormal
                Case Windows.Forms.VisualStyles.PushButtonState.Default
                Case Else
            End Select
            ' Default and any other state fall back to the normal picture.
            Return _buttonImageNormal
        End Get
    End Property
#End Region 'Public Properties
End Class
