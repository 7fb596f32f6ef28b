Imports System.ComponentModel

''' <summary>
''' Text box holding a date. DateValue reads the text as a date, Nothing when it is empty or not a
''' date, and writes it in FormatoData. Outside a grid the box takes BackGroundColorWhenActive
''' while it has the focus and cannot be left with a text that is not a date.
''' </summary>
Public Class TextBoxDate
    Inherits TextBox

    Private _backGroundColorWhenActive As Color = Color.Yellow
    Private _backGroundColorWhenInactive As Color = Color.White
    Private _showInDataGridView As Boolean = False

    Public Property BackGroundColorWhenActive() As Color
        Get
            Return _backGroundColorWhenActive
        End Get
        Set(ByVal value As Color)
            _backGroundColorWhenActive = value
        End Set
    End Property

    Public Property BackGroundColorWhenInactive() As Color
        Get
            Return _backGroundColorWhenInactive
        End Get
        Set(ByVal value As Color)
            _backGroundColorWhenInactive = value
        End Set
    End Property

    ''' <summary>
    ''' True while the box edits a grid cell: the grid then owns its colours and its validation.
    ''' </summary>
    Public Property ShowInDataGridView() As Boolean
        Get
            Return _showInDataGridView
        End Get
        Set(ByVal value As Boolean)
            _showInDataGridView = value
        End Set
    End Property

    Public Property DateValue() As Date?
        Get
            If IsDate(Text) Then Return CDate(Text)
            Return Nothing
        End Get
        Set(ByVal value As Date?)
            If value.HasValue Then
                Text = value.Value.ToString(FormatoData)
            Else
                Text = ""
            End If
        End Set
    End Property

    Protected Overridable ReadOnly Property FormatoData() As String
        Get
            Return "dd/MM/yyyy"
        End Get
    End Property

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        If Not _showInDataGridView Then BackColor = _backGroundColorWhenActive
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        If Not _showInDataGridView Then BackColor = _backGroundColorWhenInactive
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        If Not _showInDataGridView AndAlso Text.Trim <> "" AndAlso Not IsDate(Text) Then
            Beep()
            MessageBox.Show("Data non valida.", "Verifica dati", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True
        End If
        MyBase.OnValidating(e)
    End Sub

    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
        ' A typed date is rewritten in FormatoData, e.g. 1/2/26 becomes 01/02/2026.
        If Not _showInDataGridView AndAlso DateValue.HasValue Then DateValue = DateValue
        MyBase.OnValidated(e)
    End Sub

End Class
