''' <summary>
''' Classe di controllo in cui avviene l'editing delle celle
''' </summary>
Friend Class TextBoxNumericEditEditingControl
    Inherits TextBoxNumeric
    Implements IDataGridViewEditingControl

    ''' <summary>
    ''' associa il data girdi controller
    ''' </summary>
    Dim dataGridViewControl As DataGridView

    ''' <summary>
    ''' verifica se il valore è stato cambiato
    ''' </summary>
    Dim valueIsChanged As Boolean = False

    ''' <summary>
    ''' individua il numero di riga
    ''' </summary>
    Dim rowIndexNum As Integer
    Dim preparedForEdit As Boolean = False

    ''' <summary>
    ''' Individua il tasto premuto per iniziare la modifica
    ''' </summary>
    Dim _KeyPressedToStartEdit As Keys = Keys.None
    ''' <summary>
    ''' Set by the cell in InitializeEditingControl and read in PrepareEditingControlForEdit to
    ''' place the caret.
    ''' </summary>
    Public Property KeyPressedToStartEdit() As Keys
        Get
            Return _KeyPressedToStartEdit
        End Get
        Set(ByVal value As Keys)
            _KeyPressedToStartEdit = value
        End Set
    End Property

    ''' <summary>
    ''' ritorna il valore formattato
    ''' </summary>
    ''' <param name="context">Contesto della richiesta</param>
    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
        ' Ritorna il testo senza separatore delle migliaia
        Dim nw = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
        ' Group separators are stripped so the grid parses a plain number: 1.234,50 under an
        ' Italian culture becomes 1234,50. The property below returns the same text.
        Return CType(Me.TextFormatted, String).Replace(nw, "")
    End Function

    ''' <summary>
    ''' memorizza il valore formattato
    ''' </summary>
    Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' Ritorna il testo senza separatore delle migliaia
            Dim nw = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
            Return CType(Me.TextFormatted, String).Replace(nw, "")
        End Get
        Set(ByVal value As Object)
            ' Mono sets the value once more after PrepareEditingControlForEdit (.NET before it), which
            ' would undo the text and caret that the start key prepared: that late set is passed over.
            If preparedForEdit Then
                preparedForEdit = False
                Exit Property
            End If
            ' Only strings are accepted; any other type throws InvalidCastException.
            If TypeOf value Is String Then
                Me.TextFormatted = value
            Else
                Throw New InvalidCastException("TextFormatted must be a string")
            End If
        End Set
    End Property

    ''' <summary>
    ''' applica lo stile editing
    ''' </summary>
    ''' <param name="dataGridViewCellStyle">Stile della cella</param>
    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' Set the font and colors on the editing control to match those of
        ' the cell.
        Me.Font = dataGridViewCellStyle.Font
        ' Only font and colours are copied, so a read-only column's Azure background also shows in
        ' the editor. Alignment and padding are not applied.
        Me.ForeColor = dataGridViewCellStyle.ForeColor
        Me.BackColor = dataGridViewCellStyle.BackColor
    End Sub

    ''' <summary>
    ''' memorizza il numero di riga
    ''' </summary>
    Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    ''' <summary>
    ''' gestisce le cursor keys
    ''' </summary>
    ''' <param name="key">Tasto premuto</param>
    ''' <param name="dataGridViewWantsInputKey">True se il DataGridView vuole gestire il tasto</param>
    Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the TextBoxNumeric handle the keys listed.
        Select Case key
            ' Keys answered True are handled by the editor. All others, such as Up, Down, Home,
            ' End, Tab and Enter, go to the grid.
            Case Keys.Left, Keys.Right
                ' Let the TextBoxNumeric handle the left and right arrow keys.
                Return True
            Case Is = Keys.Oemcomma, Is = Keys.Decimal, Is = Keys.OemPeriod
                Return True
            Case Keys.Delete
                Return True
            Case Keys.Back
                Return True
            Case Is = Keys.OemMinus, Is = Keys.Subtract
                Return True
            Case Is = Keys.Oemplus, Is = Keys.Add
                Return True
            Case Is = Keys.D0, Is = Keys.D1, Is = Keys.D2, Is = Keys.D3, Is = Keys.D4, Is = Keys.D5, Is = Keys.D6, Is = Keys.D7, Is = Keys.D8, Is = Keys.D9
                Return True
            Case Is = Keys.NumPad0, Is = Keys.NumPad1, Is = Keys.NumPad2, Is = Keys.NumPad3, Is = Keys.NumPad4, Is = Keys.NumPad5, Is = Keys.NumPad6, Is = Keys.NumPad7, Is = Keys.NumPad8, Is = Keys.NumPad9
                Return True

            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Individua se la cella è entrata in edit con il cursore posizionato a destra del numero decimale
    ''' </summary>
    ''' <param name="selectAll">Indica se selezionare tutto il testo</param>
    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' SeparatoreDecimali comes from TextBoxNumeric. With zero decimals the text has no
        ' separator, so the second branch runs.
        If Me.Text.Contains(SeparatoreDecimali) Then
            Select Case _KeyPressedToStartEdit
                Case Keys.Delete
                    ' Delete and sign keys put the caret at the start.
                    Me.SelectionStart = 0
                Case Is = Keys.Add, Is = Keys.Oemplus
                    Me.SelectionStart = 0
                Case Is = Keys.Subtract, Is = Keys.OemMinus
                    Me.SelectionStart = 0
                Case Is = Keys.D0, Is = Keys.D1, Is = Keys.D2, Is = Keys.D3, Is = Keys.D4, Is = Keys.D5, Is = Keys.D6, Is = Keys.D7, Is = Keys.D8, Is = Keys.D9
                    ' After a digit key the text is the formatted zero, so the leading 0 is
                    ' removed. With two decimals 0.00 becomes .00 and the caret sits before the
                    ' separator, so typed digits form the integer part.
                    If Text.StartsWith("0") Then
                        Text = Text.ToString.Substring(1)
                    Else
                        ' Otherwise the integer part is dropped and the separator and decimals are
                        ' kept, e.g. 12.50 becomes .50.
                        Text = Text.Substring(Text.IndexOf(SeparatoreDecimali))
                    End If
                    Me.SelectionStart = Text.IndexOf(SeparatoreDecimali)
                Case Is = Keys.NumPad0, Is = Keys.NumPad1, Is = Keys.NumPad2, Is = Keys.NumPad3, Is = Keys.NumPad4, Is = Keys.NumPad5, Is = Keys.NumPad6, Is = Keys.NumPad7, Is = Keys.NumPad8, Is = Keys.NumPad9
                    If Text.StartsWith("0") Then
                        Text = Text.ToString.Substring(1)
                    Else
                        Text = Text.Substring(Text.IndexOf(SeparatoreDecimali))
                    End If
                    Me.SelectionStart = Text.IndexOf(SeparatoreDecimali)
                Case Else
                    ' Other starts keep the value and put the caret just before the separator,
                    ' e.g. at 2 in 12.50.
                    Me.SelectionStart = Text.IndexOf(SeparatoreDecimali)
            End Select
            ' The selection is always emptied, whatever selectAll asks, so a typed key inserts at
            ' the caret instead of replacing the text.
            Me.SelectionLength = 0
        Else
            Select Case _KeyPressedToStartEdit
                Case Keys.Delete
                    Me.SelectionStart = 0
                Case Is = Keys.Add, Is = Keys.Oemplus
                    Me.SelectionStart = 0
                Case Is = Keys.Subtract, Is = Keys.OemMinus
                    Me.SelectionStart = 0
                Case Is = Keys.D0, Is = Keys.D1, Is = Keys.D2, Is = Keys.D3, Is = Keys.D4, Is = Keys.D5, Is = Keys.D6, Is = Keys.D7, Is = Keys.D8, Is = Keys.D9
                    ' Without decimals, a digit start turns 0 into an empty text and the caret
                    ' goes to the end.
                    If Text.StartsWith("0") Then
                        Text = Text.ToString.Substring(1)
                    End If
                    Me.SelectionStart = Me.Text.Length
                Case Is = Keys.NumPad0, Is = Keys.NumPad1, Is = Keys.NumPad2, Is = Keys.NumPad3, Is = Keys.NumPad4, Is = Keys.NumPad5, Is = Keys.NumPad6, Is = Keys.NumPad7, Is = Keys.NumPad8, Is = Keys.NumPad9
                    If Text.StartsWith("0") Then
                        Text = Text.ToString.Substring(1)
                    End If
                    Me.SelectionStart = Me.Text.Length

                Case Else
                    Me.SelectionStart = Me.Text.Length
            End Select
            Me.SelectionLength = 0
        End If
        ' MustSuppressFirstKey is set True for sign and digit starts and False for starts by any
        ' other key, mouse or F2. It is left as it is for Delete.
        Select Case _KeyPressedToStartEdit
            Case Is = Keys.Oemcomma, Is = Keys.Decimal, Is = Keys.OemPeriod
                MustSuppressFirstKey = True
            Case Keys.Delete
            Case Is = Keys.OemMinus, Is = Keys.Subtract
                MustSuppressFirstKey = True

            Case Is = Keys.Oemplus, Is = Keys.Add
                MustSuppressFirstKey = True
            Case Is = Keys.D0, Is = Keys.D1, Is = Keys.D2, Is = Keys.D3, Is = Keys.D4, Is = Keys.D5, Is = Keys.D6, Is = Keys.D7, Is = Keys.D8, Is = Keys.D9
                MustSuppressFirstKey = True
            Case Is = Keys.NumPad0, Is = Keys.NumPad1, Is = Keys.NumPad2, Is = Keys.NumPad3, Is = Keys.NumPad4, Is = Keys.NumPad5, Is = Keys.NumPad6, Is = Keys.NumPad7, Is = Keys.NumPad8, Is = Keys.NumPad9
                MustSuppressFirstKey = True

            Case Else
                MustSuppressFirstKey = False
        End Select
        preparedForEdit = True
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        preparedForEdit = False
        MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>
    ''' gestisce il cambio di prosizione del numero di decimali mentre l'utente scrive
    ''' </summary>
    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            ' The editor keeps its size and place while the value changes.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' associa il control al DGV control
    ''' </summary>
    Public Property EditingControlDataGridView() As DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    ''' <summary>
    ''' Indica se è stato cambiato il valore
    ''' </summary>
    Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    ''' <summary>
    ''' indica il tipo di cursore
    ''' </summary>
    Public ReadOnly Property EditingPanelCursor() As Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    ''' <summary>
    ''' All'avvenuto cambio valore setta la cella come modificata
    ''' </summary>
    ''' <param name="eventargs">Argomenti dell'evento</param>
    Protected Overrides Sub OnTextChanged(ByVal eventargs As EventArgs)
        ' Notify the DataGridView that the contents of the cell
        ' have changed.
        valueIsChanged = True
        ' Every text change, typed or set in code, marks the cell dirty so the grid commits the
        ' new value when editing ends.
        EditingControlDataGridView.NotifyCurrentCellDirty(True)
        ' The base runs last, so TextChanged handlers see the cell already marked dirty.
        MyBase.OnTextChanged(eventargs)
    End Sub
End Class
