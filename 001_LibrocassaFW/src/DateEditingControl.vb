''' <summary>
''' Editing control of DataGridViewDateCell: a TextBoxDate shown inside the grid. The cell hands
''' it the key that started the edit, itself as CellParent and the starting text.
''' </summary>
Friend Class DateEditingControl
    Inherits TextBoxDate
    Implements IDataGridViewEditingControl

    Dim dataGridViewControl As DataGridView
    Dim valueIsChanged As Boolean = False
    Dim rowIndexNum As Integer

    Dim _keyPressedToStartEdit As Keys = Keys.None
    Dim _cellParent As DataGridViewCell
    Dim _initialText As String = ""

    ''' <summary>
    ''' Read in PrepareEditingControlForEdit: Delete or a digit starts from an empty date.
    ''' </summary>
    Public Property KeyPressedToStartEdit() As Keys
        Get
            Return _keyPressedToStartEdit
        End Get
        Set(ByVal value As Keys)
            _keyPressedToStartEdit = value
        End Set
    End Property

    ''' <summary>
    ''' The cell being edited.
    ''' </summary>
    Public Property CellParent() As DataGridViewCell
        Get
            Return _cellParent
        End Get
        Set(ByVal value As DataGridViewCell)
            _cellParent = value
        End Set
    End Property

    ''' <summary>
    ''' The text when the edit started: typing it back is no change.
    ''' </summary>
    Public Property InitialText() As String
        Get
            Return _initialText
        End Get
        Set(ByVal value As String)
            _initialText = value
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Text
    End Function

    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Text
        End Get
        Set(ByVal value As Object)
            Text = CStr(value)
        End Set
    End Property

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.ForeColor = dataGridViewCellStyle.ForeColor
        Me.BackColor = dataGridViewCellStyle.BackColor
    End Sub

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' The keys that move and delete inside the text stay with the text box.
        Select Case key And Keys.KeyCode
            Case Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.Delete, Keys.Back
                Return True
            Case Else
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        Select Case _keyPressedToStartEdit
            Case Keys.Delete, Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9
                ' Delete empties the date and a digit starts typing a new one.
                Text = ""
            Case Else
                If selectAll Then
                    Me.SelectAll()
                    Exit Sub
                End If
        End Select
        Me.SelectionStart = Text.Length
        Me.SelectionLength = 0
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Protected Overrides Sub OnTextChanged(ByVal eventargs As EventArgs)
        valueIsChanged = (Text <> _initialText)
        If valueIsChanged AndAlso dataGridViewControl IsNot Nothing Then
            dataGridViewControl.NotifyCurrentCellDirty(True)
        End If
        MyBase.OnTextChanged(eventargs)
    End Sub
End Class

''' <summary>
''' Editing control of DataGridViewDateTimeCell: the same control for a date and time.
''' </summary>
Friend Class DateTimeEditingControl
    Inherits DateEditingControl

    Protected Overrides ReadOnly Property FormatoData() As String
        Get
            Return TextboxTS.FORMATO_TS
        End Get
    End Property
End Class
