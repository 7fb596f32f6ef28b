''' <summary>
''' ToolStrip that can take a click while its window is not active (ClickThrough) and that can
''' leave its buttons unlit under the mouse while its window is not active (SuppressHighlighting).
''' </summary>
Public Class ToolStripEx
    Inherits ToolStrip

    Private Const WM_MOUSEACTIVATE As Integer = &H21
    Private Const MA_ACTIVATE As Integer = 1
    Private Const MA_ACTIVATEANDEAT As Integer = 2

    Private _clickThrough As Boolean = False
    Private _suppressHighlighting As Boolean = True

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' True: the click that activates the window also clicks the button under the mouse.
    ''' </summary>
    Public Property ClickThrough() As Boolean
        Get
            Return _clickThrough
        End Get
        Set(ByVal value As Boolean)
            _clickThrough = value
        End Set
    End Property

    ''' <summary>
    ''' True: while the window is not active, the mouse does not light the buttons.
    ''' </summary>
    Public Property SuppressHighlighting() As Boolean
        Get
            Return _suppressHighlighting
        End Get
        Set(ByVal value As Boolean)
            _suppressHighlighting = value
        End Set
    End Property

    ''' <summary>
    ''' True while the mouse moves are held back: SuppressHighlighting and a window that is not active.
    ''' </summary>
    Private Function MovesHeldBack() As Boolean
        Return _suppressHighlighting AndAlso FindForm() IsNot Nothing AndAlso Not FindForm().ContainsFocus
    End Function

    Protected Overrides Sub OnMouseMove(ByVal mea As MouseEventArgs)
        If MovesHeldBack() Then Exit Sub
        MyBase.OnMouseMove(mea)
    End Sub

    ' Mono's ToolStrip presses the button that the last mouse move reached (.NET the one under the
    ' mouse), so a move held back above is passed on before the press.
    Protected Overrides Sub OnMouseDown(ByVal mea As MouseEventArgs)
        If MovesHeldBack() Then MyBase.OnMouseMove(mea)
        MyBase.OnMouseDown(mea)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        If _clickThrough AndAlso m.Msg = WM_MOUSEACTIVATE AndAlso m.Result = New IntPtr(MA_ACTIVATEANDEAT) Then
            m.Result = New IntPtr(MA_ACTIVATE)
        End If
    End Sub

End Class
