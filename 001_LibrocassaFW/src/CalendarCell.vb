' Provides custom DataGridView columns for entering dates, where each column builds its cells from
' a template cell and each cell names its editing control and fills it from the cell value when
' editing starts. CalendarColumn and CalendarCell edit through CalendarEditingControl, a
' DateTimePicker whose optional check box stands for an empty value and whose checked state
' decides whether the grid receives a date string or an empty string. The date and date-time
' columns pass editing to DateEditingControl and DateTimeEditingControl, handing over the cell,
' its text and the key that started the edit. That key is stored by KeyEntersEditMode and
' forwarded later by InitializeEditingControl, so the two calls share state and must run in that
' order.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

Imports Microsoft.VisualBasic

''' <summary>
''' Grid column whose template cell is a CalendarCell; each cell reads ShowCheckBox from its owning
''' column when editing starts.
''' </summary>
Public Class CalendarColumn
    Inherits DataGridViewColumn
    Public Sub New()
        ' The template cell is copied for every new row, so cells in this column are CalendarCell
        ' instances.
        MyBase.New(New CalendarCell())
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            If (Not value Is Nothing) AndAlso Not value.GetType().IsAssignableFrom(GetType(CalendarCell)) Then
                Throw New InvalidCastException("Must be a CalendarCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Has no effect on display; CalendarCell.InitializeEditingControl reads it to set up the
    ''' picker and to decide how an empty value is shown.
    ''' </summary>
    Private _showCheckBox As Boolean
    Public Property ShowCheckBox() As Boolean
        Get
            Return _showCheckBox
        End Get
        Set(ByVal value As Boolean)
            _showCheckBox = value
        End Set
    End Property

    Public Overrides Function Clone() As Object
        Dim dataGridViewColumn As CalendarColumn
        ' The cast relies on the base Clone returning an instance of this class; ShowCheckBox is a
        ' custom field, so it has to be copied by hand or the cloned column would fall back to
        ' False.
        dataGridViewColumn = CType(MyBase.Clone, CalendarColumn)
        dataGridViewColumn.ShowCheckBox = Me.ShowCheckBox
        Return dataGridViewColumn
    End Function
End Class

''' <summary>
''' Date cell of CalendarColumn, edited with CalendarEditingControl; an empty value shows as an
''' unchecked picker when the column has ShowCheckBox.
''' </summary>
Public Class CalendarCell
    Inherits DataGridViewTextBoxCell

    ''' <summary>
    ''' The grid shows the stored value with the culture's short date pattern, while the picker
    ''' edits with a fixed dd/MM/yyyy layout.
    ''' </summary>
    Public Sub New()
        ' Short date format.
        Me.Style.Format = "d"
    End Sub

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        KeepEditType(Me)
        ' The cast matches the type returned by EditType; the grid has already created that
        ' control before this call.
        Dim ctl As CalendarEditingControl = CType(DataGridView.EditingControl, CalendarEditingControl)
        ' The cell must belong to a CalendarColumn, otherwise this cast throws
        ' InvalidCastException.
        ctl.ShowCheckBox = CType(OwningColumn, CalendarColumn).ShowCheckBox
        ' Nothing and DBNull are both handled as an empty cell.
        If IsNothing(Value) OrElse IsDBNull(Value) Then
            ctl.Value = CType(DefaultNewRowValue, DateTime)
            ' With ShowCheckBox True the picker shows today but unchecked, so the formatted value
            ' is an empty string and the cell stays empty unless the user ticks the box; with
            ' ShowCheckBox False it is checked, and committing stores today's date.
            ctl.Checked = Not ctl.ShowCheckBox
        Else
            ctl.Value = CType(Value, DateTime)
            ctl.Checked = True
        End If
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(CalendarEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(DateTime)
        End Get
    End Property

    ''' <summary>
    ''' Today's date at midnight, used for new rows and as the picker date when the cell is empty.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return DateTime.Now.Date
        End Get
    End Property
End Class

#Region "DateControls"

''' <summary>
''' Editing control for CalendarCell that connects DateTimePicker value changes to the grid's
''' dirty-cell tracking.
''' </summary>
Class CalendarEditingControl
    Inherits DateTimePicker
    Implements IDataGridViewEditingControl
    Private dataGridViewControl As DataGridView
    ''' <summary>
    ''' Set by OnValueChanged and read or reset by the grid through EditingControlValueChanged.
    ''' </summary>
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer
    Public Sub New()
        MyBase.New()
        Format = DateTimePickerFormat.Custom
        CustomFormat = "dd/MM/yyyy"
    End Sub


    ' Implements the IDataGridViewEditingControl.EditingControlFormattedValue 
    ' property.
    Public Property EditingControlFormattedValue() As Object _
        Implements IDataGridViewEditingControl.EditingControlFormattedValue

        Get
            ' An unchecked picker sends an empty string to the grid, which is how the check box
            ' clears a date.
            If (Me.Checked) Then
                Return Me.Value.ToShortDateString
            End If
            Return ""
        End Get
        Set(ByVal value As Object)
            ' Values that are not strings are ignored; a string that DateTime.Parse cannot read
            ' with the current culture throws FormatException.
            If TypeOf value Is String Then
                Me.Value = DateTime.Parse(CType(value, String))
            End If
        End Set
    End Property

    ' Implements the 
    ' IDataGridViewEditingControl.GetEditingControlFormattedValue method.
    Public Function GetEditingControlFormattedValue(ByVal context _
        As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue

        If (Me.Checked) Then
            Return Me.Value.ToShortDateString
        Else
            Return ""
        End If
    End Function

    ' Implements the 
    ' IDataGridViewEditingControl.ApplyCellStyleToEditingControl method.
    Public Sub ApplyCellStyleToEditingControl( _
        ByVal dataGridViewCellStyle As DataGridViewCellStyle) _
        Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl

        ' The cell's fore and back colours go only to the drop-down calendar, not to the picker's
        ' own text box.
        Me.Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
    End Sub

    ' Implements the IDataGridViewEditingControl.EditingControlRowIndex 
    ' property.
    Public Property EditingControlRowIndex() As Integer _
        Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl.EditingControlWantsInputKey 
    ' method.
    Public Function EditingControlWantsInputKey(ByVal key As Keys, _
        ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
        Implements IDataGridViewEditingControl.EditingControlWantsInputKey

        ' Let the DateTimePicker handle the keys listed.
        Select Case key And Keys.KeyCode
            ' The mask removes modifier bits, so Shift+Left still counts as Left; the keys listed
            ' move through the picker's date parts, and every other key goes to the grid without
            ' regard to dataGridViewWantsInputKey.
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp

                Return True
            Case Else
                Return False
        End Select
    End Function

    ' Implements the IDataGridViewEditingControl.PrepareEditingControlForEdit 
    ' method.
    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit

        ' No preparation needs to be done.
    End Sub

    ' Implements the IDataGridViewEditingControl
    ' .RepositionEditingControlOnValueChange property.
    Public ReadOnly Property RepositionEditingControlOnValueChange() _
        As Boolean Implements _
        IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    ' Implements the IDataGridViewEditingControl.EditingControlDataGridView 
    ' property.
    Public Property EditingControlDataGridView() As DataGridView _
        Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return Me.dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            Me.dataGridViewControl = value
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl.EditingControlValueChanged 
    ' property.
    Public Property EditingControlValueChanged() As Boolean _
        Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl.EditingPanelCursor property.
    Public ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    ''' <summary>
    ''' Every change of the picker value, including ones made in InitializeEditingControl, marks the
    ''' cell dirty so the grid will commit the new value.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
        ' Notify the DataGridView that the contents of the cell
        ' have changed.
        valueIsChanged = True
        ' Relies on EditingControlDataGridView being set before the value changes, or this line
        ' throws NullReferenceException.
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub
End Class
#End Region

#Region "DateControls"
''' <summary>
''' Column of DataGridViewDateCell whose ValidatingType sets the value type its cells report once
''' editing has started.
''' </summary>
Public Class DataGridViewDateColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New DataGridViewDateCell())
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            If (Not value Is Nothing) AndAlso Not value.GetType().IsAssignableFrom(GetType(DataGridViewDateCell)) Then
                Throw New InvalidCastException("Must be a DataGridViewDateCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to DateTime; changing it affects a cell only after that cell has entered edit mode,
    ''' because that is when the cell stores its column.
    ''' </summary>
    Private pValidatingType As Type = GetType(DateTime)
    Public Property ValidatingType() As Type
        Get
            Return pValidatingType
        End Get
        Set(ByVal value As Type)
            pValidatingType = value
        End Set
    End Property

End Class

''' <summary>
''' Date cell that lets a keystroke start editing and passes that key, its text and itself to
''' DateEditingControl.
''' </summary>
Public Class DataGridViewDateCell
    Inherits DataGridViewTextBoxCell

    ''' <summary>
    ''' Filled only in InitializeEditingControl; until then ValueType falls back to DateTime.
    ''' </summary>
    Private pColumn As DataGridViewDateColumn
    ''' <summary>
    ''' Written by KeyEntersEditMode and forwarded to the control at the next
    ''' InitializeEditingControl, so the control can see which key opened the editor.
    ''' </summary>
    Private _keyPressedToStartEdit As Keys = Keys.None

    Public Property KeyPressedToStartEdit() As Keys
        Get
            Return _keyPressedToStartEdit
        End Get
        Set(ByVal value As Keys)
            _keyPressedToStartEdit = value
        End Set
    End Property


    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        KeepEditType(Me)
        pColumn = CType(MyBase.OwningColumn(), DataGridViewDateColumn)
        Dim ctl As DateEditingControl = CType(DataGridView.EditingControl(), DateEditingControl)
        ' For example, pressing 5 on the numeric keypad stores Keys.NumPad5 in KeyEntersEditMode,
        ' and it arrives here for the control.
        ctl.KeyPressedToStartEdit = _keyPressedToStartEdit
        ctl.CellParent = Me
        ctl.ShowInDataGridView = True
        ' A new row holds DBNull, which is not Nothing, so it goes through ToString and gives
        ' empty text.
        If Not IsNothing(Value) Then
            ctl.Text = Value.ToString
            ' InitialText keeps the text as it was when editing began, beside the text being
            ' edited.
            ctl.InitialText = ctl.Text
        Else
            ctl.Text = ""
            ctl.InitialText = ""
        End If
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(DateEditingControl)
        End Get
    End Property

    ''' <summary>
    ''' For example, with ValidatingType set to GetType(String), a cell reports String only after
    ''' its first edit and DateTime before that.
    ''' </summary>
    Public Overrides ReadOnly Property ValueType() As Type
        Get
            If pColumn Is Nothing Then       'This seems to ALSO happen with design time adding of rows
                Return GetType(DateTime)
            Else
                Return pColumn.ValidatingType
            End If
        End Get
    End Property

    ''' <summary>
    ''' New rows begin empty instead of with a date, unlike CalendarCell.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return DBNull.Value
        End Get
    End Property

    Public Overrides Function KeyEntersEditMode(ByVal e As KeyEventArgs) As Boolean
        ' With any whole row selected no key enters edit mode, so Delete deletes the row, as in
        ' DataGridViewDateTimeCell.
        If DataGridView.SelectedRows.Count > 0 Then Return False
        Select Case e.KeyCode
            Case Keys.Delete
                _keyPressedToStartEdit = e.KeyCode
                Return True
            ' These ranges work because the top-row digit codes and the keypad digit codes are
            ' each consecutive in the Keys enumeration.
            Case Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9
                _keyPressedToStartEdit = e.KeyCode
                Return True
            Case Keys.F4
                _keyPressedToStartEdit = e.KeyCode
                Return True
            Case Else
                ' Any other key clears the stored key, so a stale value is not forwarded on a
                ' later edit.
                _keyPressedToStartEdit = Keys.None

        End Select
        Return False

    End Function
End Class
#End Region

#Region "DateTimeControls"
Public Class DataGridViewDateTimeColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New DataGridViewDateTimeCell())
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            If (Not value Is Nothing) AndAlso Not value.GetType().IsAssignableFrom(GetType(DataGridViewDateTimeCell)) Then
                Throw New InvalidCastException("Must be a DataGridViewDateTimeCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    Private pValidatingType As Type = GetType(DateTime)
    Public Property ValidatingType() As Type
        Get
            Return pValidatingType
        End Get
        Set(ByVal value As Type)
            pValidatingType = value
        End Set
    End Property

End Class

''' <summary>
''' Date-time cell that follows DataGridViewDateCell step by step but reads its value type from a
''' DataGridViewDateTimeColumn and edits through DateTimeEditingControl.
''' </summary>
Public Class DataGridViewDateTimeCell
    Inherits DataGridViewTextBoxCell

    Private pColumn As DataGridViewDateTimeColumn
    Private _keyPressedToStartEdit As Keys = Keys.None

    Public Property KeyPressedToStartEdit() As Keys
        Get
            Return _keyPressedToStartEdit
        End Get
        Set(ByVal value As Keys)
            _keyPressedToStartEdit = value
        End Set
    End Property


    ''' <summary>
    ''' The stored key, the cell reference and the initial text reach the control in the same order
    ''' as in DataGridViewDateCell.
    ''' </summary>
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        KeepEditType(Me)
        pColumn = CType(OwningColumn(), DataGridViewDateTimeColumn)
        Dim ctl As DateTimeEditingControl = CType(DataGridView.EditingControl(), DateTimeEditingControl)
        ctl.KeyPressedToStartEdit = _keyPressedToStartEdit
        ctl.CellParent = Me
        ctl.ShowInDataGridView = True
        ' DBNull from a new row turns into empty text here as well, so both InitialText and Text
        ' start empty.
        If Not IsNothing(Value) Then
            ctl.Text = Value.ToString
            ctl.InitialText = ctl.Text
        Else
            ctl.Text = ""
            ctl.InitialText = ""
        End If
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(DateTimeEditingControl)
        End Get
    End Property

    ''' <summary>
    ''' Reports DateTime until InitializeEditingControl has stored the owning column, then that
    ''' column's ValidatingType.
    ''' </summary>
    Public Overrides ReadOnly Property ValueType() As Type
        Get
            If pColumn Is Nothing Then       'This seems to ALSO happen with design time adding of rows
                Return GetType(DateTime)
            Else
                Return pColumn.ValidatingType
            End If
        End Get
    End Property

    ''' <summary>
    ''' As with the date cell, new rows start as DBNull.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return DBNull.Value
        End Get
    End Property

    Public Overrides Function KeyEntersEditMode(ByVal e As KeyEventArgs) As Boolean
        ' A selected row blocks every key, and the remembered key is left unchanged.
        If DataGridView.SelectedRows.Count > 0 Then Return False
        Select Case e.KeyCode
            Case Keys.Delete
                _keyPressedToStartEdit = e.KeyCode
                Return True
            Case Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9
                _keyPressedToStartEdit = e.KeyCode
                Return True
            Case Keys.F4
                _keyPressedToStartEdit = e.KeyCode
                Return True
            ' Delete, the digit keys and F4 open the editor; every other key resets the stored key
            ' and returns False.
            Case Else
                _keyPressedToStartEdit = Keys.None
        End Select
        Return False
    End Function
End Class
#End Region
