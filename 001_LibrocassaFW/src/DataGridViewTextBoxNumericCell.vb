Imports System.ComponentModel
''' <summary>
''' Classe per permettere di visualizzare numeri in formato amgricano nelle celle del DataGridView
''' </summary>
Public Class DataGridViewTextBoxNumericCell
    Inherits DataGridViewTextBoxCell
    ''' <summary>
    ''' Costruttore della classe
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' torna la colonna proprietaria
    ''' </summary>
    Private pColumn As DataGridViewTextBoxNumericColumn

    ''' <summary>
    ''' tasto premuto per iniziare la modifica
    ''' </summary>
    Private _keyPressedToStartEdit As Keys = Keys.None

    ''' <summary>
    ''' Stabilisce quanti decimali visualizzare
    ''' </summary>
    Private _numeroDecimali As Integer = 0

    ''' <summary>
    ''' Gestisce il formato che la cella deve visualizzare quando entra in modalità edit
    ''' </summary>
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        ' The base call comes first, so the settings below are the ones left on the editor.
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        KeepEditType(Me)

        ' Associa la colonna alla cella
        pColumn = CType(OwningColumn, DataGridViewTextBoxNumericColumn)

        Dim ctl As TextBoxNumericEditEditingControl = CType(DataGridView.EditingControl, TextBoxNumericEditEditingControl)
        If Not ctl Is Nothing Then
            If Not IsNothing(Value) Then
                ' Assigning Value writes 0 into the cell itself, not only into the editor, so a
                ' DBNull cell holds 0 once edited.
                If IsDBNull(Value) Then Value = 0
                ' setta i decimali
                ctl.NumeroDecimali = _numeroDecimali
                ' Set the value of the editing control to the current cell value.
                ctl.TextFormatted = FormatNumber(Value, NumeroDecimali)

                ' pulisco se delete
                Select Case _keyPressedToStartEdit
                    ' Delete starts from the formatted zero, e.g. 0.00 (or 0,00) for two decimals.
                    Case Keys.Delete
                        ctl.TextFormatted = FormatNumber(0, NumeroDecimali)
                    ' Plus and minus are handled alike: a leading sign is dropped, so the editor
                    ' starts from the unsigned value, e.g. -12.50 becomes 12.50.
                    Case Is = Keys.Add, Is = Keys.Oemplus
                        If ctl.TextFormatted.ToString.StartsWith("-") Or ctl.TextFormatted.ToString.StartsWith("+") Then
                            ctl.TextFormatted = ctl.TextFormatted.ToString.Substring(1)
                        End If

                    Case Is = Keys.Subtract, Is = Keys.OemMinus
                        If ctl.TextFormatted.ToString.StartsWith("-") Or ctl.TextFormatted.ToString.StartsWith("+") Then
                            ctl.TextFormatted = ctl.TextFormatted.ToString.Substring(1)
                        End If
                    ' A digit key resets the text to the formatted zero so the typed number
                    ' replaces the old value; PrepareEditingControlForEdit then removes the
                    ' leading 0.
                    Case Is = Keys.D0, Is = Keys.D1, Is = Keys.D2, Is = Keys.D3, Is = Keys.D4, Is = Keys.D5, Is = Keys.D6, Is = Keys.D7, Is = Keys.D8, Is = Keys.D9
                        ctl.TextFormatted = FormatNumber(0, NumeroDecimali)
                    Case Is = Keys.NumPad0, Is = Keys.NumPad1, Is = Keys.NumPad2, Is = Keys.NumPad3, Is = Keys.NumPad4, Is = Keys.NumPad5, Is = Keys.NumPad6, Is = Keys.NumPad7, Is = Keys.NumPad8, Is = Keys.NumPad9
                        ctl.TextFormatted = FormatNumber(0, NumeroDecimali)

                    ' Edits started another way, such as by mouse or F2, keep the current value.
                    Case Else
                        ctl.NumeroDecimali = _numeroDecimali
                End Select
            Else
                ' With Value Nothing the start key is ignored and the editor opens empty.
                ctl.TextFormatted = ""
                ' setta i decimali
                ctl.NumeroDecimali = _numeroDecimali
            End If

            ' Must be passed here, because the grid calls PrepareEditingControlForEdit after this
            ' method and that method places the caret by this key.
            ctl.KeyPressedToStartEdit = _keyPressedToStartEdit
        End If
    End Sub

    ''' <summary>
    ''' Tipo di controllo di editing per la cella
    ''' </summary>
    Public Overrides ReadOnly Property EditType() As Type
        Get
            ' Return the type of the editing contol that DataGridViewTextBoxNumericCell uses.
            Return GetType(TextBoxNumericEditEditingControl)
        End Get
    End Property

    ''' <summary>
    ''' Sovrascrive il formato in cui l'oggetto DataGridView deve visualizzare il valore della cella
    ''' </summary>
    Public Overrides ReadOnly Property FormattedValueType() As Type
        Get
            ' Return the type of the value that DataGridViewTextBoxCell uses.
            Return MyBase.FormattedValueType
        End Get
    End Property

    ''' <summary>
    ''' Sovrascrive gli elementi di interscambio
    ''' </summary>
    Public Overrides ReadOnly Property ValueType() As Type
        Get
            ' pColumn is set only in InitializeEditingControl, so a cell never edited reports
            ' Decimal whatever the column's ValidatingType.
            If pColumn Is Nothing Then
                Return GetType(Decimal)
            Else
                Return pColumn.ValidatingType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Metodo per clonare (copiare) un DataGridViewTextBoxNumericCell gestendo il campo custom aggiunto
    ''' </summary>
    Public Overrides Function Clone() As Object
        ' NumeroDecimali is copied by hand because the base clone does not know this field. The
        ' grid clones the column template for new rows, so without this they would get 0 decimals.
        Dim dataGridViewCell As DataGridViewTextBoxNumericCell = CType(MyBase.Clone(), DataGridViewTextBoxNumericCell)
        If Not dataGridViewCell Is Nothing Then
            dataGridViewCell.NumeroDecimali = NumeroDecimali
        End If
        Return dataGridViewCell
    End Function

    ''' <summary>
    ''' Entra in modalità edit solo con Canc, segno e tasti numerici
    ''' </summary>
    Public Overrides Function KeyEntersEditMode(ByVal e As KeyEventArgs) As Boolean
        ' While any full row is selected, no key starts editing.
        If Me.DataGridView.SelectedRows.Count > 0 Then Return False
        Select Case e.KeyCode
            Case Keys.Delete
                ' Only Delete, sign and digit keys start editing. The key is remembered so
                ' InitializeEditingControl and the editor can act on it.
                _keyPressedToStartEdit = e.KeyCode
                Return True
            Case Is = Keys.OemMinus, Is = Keys.Subtract
                _keyPressedToStartEdit = e.KeyCode
                Return True
            Case Is = Keys.Oemplus, Is = Keys.Add
                _keyPressedToStartEdit = e.KeyCode
                Return True
            Case Is = Keys.D0, Is = Keys.D1, Is = Keys.D2, Is = Keys.D3, Is = Keys.D4, Is = Keys.D5, Is = Keys.D6, Is = Keys.D7, Is = Keys.D8, Is = Keys.D9
                _keyPressedToStartEdit = e.KeyCode
                Return True
            Case Is = Keys.NumPad0, Is = Keys.NumPad1, Is = Keys.NumPad2, Is = Keys.NumPad3, Is = Keys.NumPad4, Is = Keys.NumPad5, Is = Keys.NumPad6, Is = Keys.NumPad7, Is = Keys.NumPad8, Is = Keys.NumPad9
                _keyPressedToStartEdit = e.KeyCode
                Return True

            Case Else
                ' Cleared so an edit started next by mouse or F2 is not treated as started by an
                ' older key.
                _keyPressedToStartEdit = Keys.None
                Return False
        End Select
    End Function

    ''' <summary>
    ''' posiziona il controllo di editing (implementa perchè abbiamo creato la cella custom)
    ''' </summary>
    Public Overrides Sub PositionEditingControl(ByVal setLocation As Boolean, ByVal setSize As Boolean, ByVal cellBounds As Rectangle, ByVal cellClip As Rectangle, ByVal cellStyle As DataGridViewCellStyle, ByVal singleVerticalBorderAdded As Boolean, ByVal singleHorizontalBorderAdded As Boolean, ByVal isFirstDisplayedColumn As Boolean, ByVal isFirstDisplayedRow As Boolean)
        MyBase.PositionEditingControl(setLocation, setSize, cellBounds, cellClip, cellStyle, singleVerticalBorderAdded, singleHorizontalBorderAdded, isFirstDisplayedColumn, isFirstDisplayedRow)
    End Sub

    ''' <summary>
    ''' Cancella il tasto premuto
    ''' </summary>
    Public Overrides Sub DetachEditingControl()
        MyBase.DetachEditingControl()
        ' Cleared after each edit for the same reason as in KeyEntersEditMode.
        Me._keyPressedToStartEdit = Keys.None
    End Sub

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
        ' Display ignores the Format in the cell style and always uses FormatNumber with this
        ' cell's decimals and the regional settings. DBNull and Nothing show as zero, e.g. 0.00,
        ' and a non-numeric value makes FormatNumber throw.
        If IsDBNull(value) Then Return FormatNumber(0, _numeroDecimali)
        If value Is Nothing Then Return FormatNumber(0, _numeroDecimali)
        Return FormatNumber(value, _numeroDecimali)
    End Function

    Protected Overrides Function GetPreferredSize(ByVal graphics As Graphics, ByVal cellStyle As DataGridViewCellStyle, ByVal rowIndex As Integer, ByVal constraintSize As Size) As Size
        Return MyBase.GetPreferredSize(graphics, cellStyle, rowIndex, constraintSize)

    End Function
    Protected Overrides Function GetErrorIconBounds(ByVal graphics As Graphics, ByVal cellStyle As DataGridViewCellStyle, ByVal rowIndex As Integer) As Rectangle

        Return MyBase.GetErrorIconBounds(graphics, cellStyle, rowIndex)

    End Function
    Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)

        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

    End Sub

    Public Overrides Function ToString() As String

        Return MyBase.ToString()

    End Function

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' Usa zero come valore predefinito
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' consente l'acesso al numero di decimali
    ''' </summary>
    Public Property NumeroDecimali() As Object
        Get
            Return _numeroDecimali
        End Get
        Set(ByVal Value As Object)
            ' The Object is converted to Integer: a fraction is rounded to even, e.g. 2.5 becomes
            ' 2, and non-numeric input throws.
            _numeroDecimali = Value
        End Set
    End Property

    ''' <summary>
    '''  This method is used to update the number of decimale on all editing control objects
    ''' </summary>
    ''' <param name="rowIndex">Indice della riga</param>
    ''' <param name="value">Numero di decimali</param>
    Protected Friend Sub SetNumeroDecimali(ByVal rowIndex As Integer, ByVal value As Integer)
        _numeroDecimali = value
        If OwnsEditingControl(rowIndex) Then
            Me.EditingControl.NumeroDecimali = value
        End If
    End Sub

    Private Function OwnsEditingControl(ByVal rowIndex As Integer) As Boolean
        ' -1 or no grid means there is no editor to update.
        If rowIndex = -1 Or Me.DataGridView Is Nothing Then Return False
        Dim dataGridViewEditingControl As TextBoxNumericEditEditingControl = CType(Me.DataGridView.EditingControl, TextBoxNumericEditEditingControl)
        If dataGridViewEditingControl Is Nothing Then Return False

        ' The open editor is updated too only when it is on this row.
        Return (rowIndex = dataGridViewEditingControl.EditingControlRowIndex)
    End Function
    Private ReadOnly Property EditingControl() As TextBoxNumericEditEditingControl
        Get
            Return CType(Me.DataGridView.EditingControl, TextBoxNumericEditEditingControl)
        End Get
    End Property
End Class
