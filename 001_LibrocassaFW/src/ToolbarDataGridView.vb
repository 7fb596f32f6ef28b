''' <summary>
''' A toolbar user control that drives a linked DataGridView. Its buttons move the current cell to
''' the first, previous, next, last or new row, delete the selected rows, and report each command to
''' the form through PressedControlButton. Clicks pass through ToolStripClick to EseguiComando,
''' which matches the button text and calls the matching navigation method. Setting
''' DataGridViewCollegata subscribes to the grid's row, current-cell and selection events, and each
''' handler forwards its event to the form. Each handler then calls SincronizzaLabelNavigazione,
''' which refreshes the position label, the boolNuovaRiga flag, the linked StatusStrip text and
''' which buttons are enabled. Precedente and Ultimo read that flag, so it must be refreshed after
''' every move.
''' </summary>
Public Class ToolbarDataGridView

    ''' <summary>
    ''' True when the current cell sits on the last row and the grid allows user-added rows, meaning
    ''' the current cell is on the placeholder new row. Only SincronizzaLabelNavigazione sets it.
    ''' Precedente and Ultimo read it and clear it.
    ''' </summary>
    Private boolNuovaRiga As Boolean
    ''' <summary>
    ''' The grid being driven. Nothing means every command exits early and all buttons are disabled.
    ''' </summary>
    Private _dataGridViewCollegata As DataGridView = Nothing
    ''' <summary>
    ''' Optional strip whose "tsslStato" item shows the ToolTipText of the current column.
    ''' </summary>
    Private _statusStripCollegata As StatusStrip = Nothing

    'variabili che impostano la visibilita dei bottoni
    Private _showButtonInserisci As Boolean = False
    ''' <summary>
    ''' Visibility defaults applied in the constructor: Inserisci and Imposta start hidden, and
    ''' Nuovo, Elimina and their separator start shown.
    ''' </summary>
    Private _showButtonImposta As Boolean = False
    Private _showButtonNuovo As Boolean = True
    Private _showButtonElimina As Boolean = True
    Private _showSeparatorElimina As Boolean = True

    'PRIVACY PROPERTY
    Public Property ShowButtonInserisci() As Boolean
        Get
            Return Me._showButtonInserisci
        End Get
        Set(ByVal value As Boolean)
            ' The field and the button are updated together, so the getter always matches what is
            ' on screen after a set.
            Me._showButtonInserisci = value
            ' The item is looked up by name, so the name must match an item in the designer's
            ' tsControlliDatagridview.
            tsControlliDatagridview.Items.Item("tsbInserisci").Visible = value
        End Set
    End Property

    Public Property ShowButtonImposta() As Boolean
        Get
            Return Me._showButtonImposta
        End Get
        Set(ByVal value As Boolean)
            Me._showButtonImposta = value
            tsControlliDatagridview.Items.Item("tsbImposta").Visible = value
        End Set
    End Property

    Public Property ShowButtonElimina() As Boolean
        Get
            Return Me._showButtonElimina
        End Get
        Set(ByVal value As Boolean)
            Me._showButtonElimina = value
            tsControlliDatagridview.Items.Item("tsbElimina").Visible = value
        End Set
    End Property

    Public Property ShowButtonNuovo() As Boolean
        Get
            Return Me._showButtonNuovo
        End Get
        Set(ByVal value As Boolean)
            Me._showButtonNuovo = value
            tsControlliDatagridview.Items.Item("tsbNuovo").Visible = value
        End Set
    End Property

    Public Property ShowSeparatorElimina() As Boolean
        Get
            Return Me._showSeparatorElimina
        End Get
        Set(ByVal value As Boolean)
            Me._showSeparatorElimina = value
            ' Set on its own: changing ShowButtonElimina does not touch this separator.
            tsControlliDatagridview.Items.Item("tsbSepElimina").Visible = value 'separatore sincronizzato con il bottone elimina
        End Set
    End Property

    Public Property DataGridViewCollegata() As DataGridView
        Get
            Return Me._dataGridViewCollegata
        End Get
        Set(ByVal value As DataGridView)
            ' The old grid is unhooked before the new one is hooked. Assigning the same grid twice
            ' therefore leaves a single handler per event, and assigning Nothing just detaches.
            If Me._dataGridViewCollegata IsNot Nothing Then
                RemoveHandler Me._dataGridViewCollegata.RowsAdded, AddressOf RowsChanged
                RemoveHandler Me._dataGridViewCollegata.RowsRemoved, AddressOf RowsChanged
                RemoveHandler Me._dataGridViewCollegata.CurrentCellChanged, AddressOf CurrentCellChanged
                RemoveHandler Me._dataGridViewCollegata.SelectionChanged, AddressOf SelectionChanged
            End If
            Me._dataGridViewCollegata = value
            If Me._dataGridViewCollegata IsNot Nothing Then
                ' VB relaxed delegate conversion lets the one EventArgs handler RowsChanged serve
                ' both RowsAdded and RowsRemoved. The label is not refreshed here; it refreshes on
                ' the next grid event or command.
                AddHandler Me._dataGridViewCollegata.RowsAdded, AddressOf RowsChanged
                AddHandler Me._dataGridViewCollegata.RowsRemoved, AddressOf RowsChanged
                AddHandler Me._dataGridViewCollegata.CurrentCellChanged, AddressOf CurrentCellChanged
                AddHandler Me._dataGridViewCollegata.SelectionChanged, AddressOf SelectionChanged
            End If
        End Set
    End Property

    Public Property StatusStripCollegata() As StatusStrip
        Get
            Return Me._statusStripCollegata
        End Get
        Set(ByVal value As StatusStrip)
            Me._statusStripCollegata = value
        End Set
    End Property

    'EVENTI
    Public Event PressedControlButton(ByVal sender As Object, ByVal buttonText As String)
    Public Event DataGridViewCollegataCurrentCellChangedEvent(ByVal sender As Object) 'rimanda l'evento a dataGridViewIva.CurrentCellChanged nel form
    Public Event DataGridViewCollegataSelectionChangeEvent(ByVal sender As Object) 'rimanda l'evento a dataGridViewIva.SelectionChanged nel form
    Public Event DataGridViewCollegataRowsChangedEvent(ByVal sender As Object) 'rimanda l'evento a dataGridViewIva.RowsChanged nel form

    Public Sub New()
        InitializeComponent()
        ' Click handlers are attached before visibility is applied. Hidden buttons keep their
        ' handler, so showing one later needs no rewiring.
        InitializeToolStripEvents(tsControlliDatagridview, AddressOf ToolStripClick)
        tsControlliDatagridview.Items.Item("tsbInserisci").Visible = _showButtonInserisci
        tsControlliDatagridview.Items.Item("tsbImposta").Visible = _showButtonImposta
        tsControlliDatagridview.Items.Item("tsbNuovo").Visible = _showButtonNuovo
        tsControlliDatagridview.Items.Item("tsbElimina").Visible = _showButtonElimina
        tsControlliDatagridview.Items.Item("tsbSepElimina").Visible = _showSeparatorElimina
    End Sub

    Private Sub ToolbarDataGridView_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' A disposed toolbar stops following its grid, which can still raise row events while the
        ' form disposes it.
        DataGridViewCollegata = Nothing
    End Sub

    Private Sub ToolStripClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Validate checks the control that has focus, for example a cell being edited. If
        ' validation is cancelled, the command is skipped and no event is raised.
        If Me.Validate Then
            ' The cast holds because InitializeToolStripEvents wires only ToolStripButton items to
            ' this handler.
            Dim tsb As ToolStripButton = CType(sender, ToolStripButton)
            EseguiComando(tsb.Text)
        End If
    End Sub

    Public Sub EseguiComando(ByRef comandoRichiesto As String)
        ' The button text is stripped of its mnemonic "&" and uppercased before matching, so
        ' "&Nuovo" matches "NUOVO". Text that matches no case does nothing and raises no event.
        ' PressedControlButton is raised after the local action finishes, with a fixed name rather
        ' than the button text. "Inserisci riga" and "Imposta" have no local action; they only
        ' notify the form.
        Select Case ClearAndUpperCaseToolTipText(comandoRichiesto)
            Case "PRIMO"
                Primo()
                RaiseEvent PressedControlButton(Me, "Primo")
            Case "PRECEDENTE"
                Precedente()
                RaiseEvent PressedControlButton(Me, "Precedente")
            Case "SUCCESSIVO"
                Successivo()
                RaiseEvent PressedControlButton(Me, "Successivo")
            Case "ULTIMO"
                Ultimo()
                RaiseEvent PressedControlButton(Me, "Ultimo")
            Case "NUOVO"
                NuovoRecord()
                RaiseEvent PressedControlButton(Me, "Nuovo")
            Case "ELIMINA"
                Elimina()
                RaiseEvent PressedControlButton(Me, "Elimina")
            Case "INSERISCI RIGA"
                RaiseEvent PressedControlButton(Me, "Inserisci")
            Case "IMPOSTA"
                RaiseEvent PressedControlButton(Me, "Imposta")
        End Select
    End Sub

    Public Shared Function ClearAndUpperCaseToolTipText(ByVal toolTipText As String) As String
        Dim target As String = ""
        Dim carattere As Char

        ' Every "&" is dropped and every other character is kept in order, so "Inserisci &riga"
        ' becomes "INSERISCI RIGA".
        For Each carattere In toolTipText
            Select Case carattere
                Case "&"c
                Case Else
                    target &= carattere.ToString
            End Select
        Next
        Return target.ToUpper
    End Function

    Public Sub Primo()
        ' The three guards are shared by every navigation method: no grid, no rows or no current
        ' cell means nothing moves and the label is not refreshed.
        If _dataGridViewCollegata Is Nothing Then Exit Sub
        If _dataGridViewCollegata.Rows.Count = 0 Then Exit Sub
        If _dataGridViewCollegata.CurrentCell Is Nothing Then Exit Sub

        ' Keeps the current column and jumps to row 0.
        _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata(_dataGridViewCollegata.CurrentCell.ColumnIndex, 0)
        SincronizzaLabelNavigazione()
    End Sub

    Public Sub Precedente()
        If _dataGridViewCollegata Is Nothing Then Exit Sub
        If _dataGridViewCollegata.Rows.Count = 0 Then Exit Sub
        If _dataGridViewCollegata.CurrentCell Is Nothing Then Exit Sub

        Dim selectedCell As Object
        ' From the placeholder new row, the cursor goes back to the last data row at Rows.Count -
        ' 2. Every selected cell is then cleared and only the new current cell is reselected, so
        ' the selection left on the new row does not linger.
        If boolNuovaRiga Then
            'deseleziona la riga
            _dataGridViewCollegata.CurrentCell.Selected = False
            If _dataGridViewCollegata.Rows.Count - 2 >= 0 Then
                _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata( _
                _dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.Rows.Count - 2)
            End If
            'deseleziona le celle dell'utima riga
            For Each selectedCell In _dataGridViewCollegata.SelectedCells
                selectedCell.selected = False
            Next
            _dataGridViewCollegata.CurrentCell.Selected = True
            'visualizza il label della posizione
            SincronizzaLabelNavigazione()
            boolNuovaRiga = False
        Else
            Dim i As Integer = _dataGridViewCollegata.CurrentCell.RowIndex
            ' At row 0 nothing moves, but the label is still refreshed.
            If i > 0 Then
                _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata( _
                _dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.CurrentCell.RowIndex - 1)
            End If
            SincronizzaLabelNavigazione()
        End If
    End Sub

    Public Sub Ultimo()
        If _dataGridViewCollegata Is Nothing Then Exit Sub
        If _dataGridViewCollegata.Rows.Count = 0 Then Exit Sub
        If _dataGridViewCollegata.CurrentCell Is Nothing Then Exit Sub

        Dim selectedCell As Object
        ' As in Precedente: on the placeholder new row, Ultimo steps back onto the last data row,
        ' because the new row does not count as a record.
        If boolNuovaRiga Then
            'deseleziona la riga
            _dataGridViewCollegata.CurrentCell.Selected = False
            If _dataGridViewCollegata.Rows.Count - 2 >= 0 Then
                _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata( _
                _dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.Rows.Count - 2)
            End If
            'deseleziona le celle dell'utima riga
            For Each selectedCell In _dataGridViewCollegata.SelectedCells
                selectedCell.selected = False
            Next
            _dataGridViewCollegata.CurrentCell.Selected = True
            'visualizza il label della posizione
            SincronizzaLabelNavigazione()
            boolNuovaRiga = False
        Else
            ' With user-added rows, the last row is the placeholder, so the last data row is
            ' Rows.Count - 2. For example, 5 rows puts the target at index 3. The move happens
            ' only when that index is above 0, so with 2 rows (one data row) the cell stays where
            ' it is.
            If _dataGridViewCollegata.AllowUserToAddRows Then
                If _dataGridViewCollegata.Rows.Count - 2 > 0 Then
                    _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata( _
                    _dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.Rows.Count - 2)
                End If
            Else
                If _dataGridViewCollegata.Rows.Count - 1 > 0 Then
                    _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata( _
                    _dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.Rows.Count - 1)
                End If
            End If
            SincronizzaLabelNavigazione()
        End If
    End Sub

    Public Sub NuovoRecord()
        If _dataGridViewCollegata Is Nothing Then Exit Sub
        If _dataGridViewCollegata.Rows.Count = 0 Then Exit Sub
        If _dataGridViewCollegata.CurrentCell Is Nothing Then Exit Sub
        ' Moves to Rows.Count - 1. With AllowUserToAddRows that is the placeholder new row, and
        ' the label sync then sets boolNuovaRiga. Without it, this is simply the last row.
        _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata( _
            _dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.Rows.Count - 1)
        SincronizzaLabelNavigazione()
    End Sub

    Public Sub Elimina()
        If _dataGridViewCollegata Is Nothing Then Exit Sub

        Dim dgr As DataGridViewRow
        ' The placeholder new row cannot be deleted, so it is skipped. This method does not
        ' refresh the label itself; the grid's RowsRemoved event triggers RowsChanged, which does.
        For Each dgr In _dataGridViewCollegata.SelectedRows
            If dgr.IsNewRow Then Continue For
            If _dataGridViewCollegata.DataSource IsNot Nothing Then
                ' Mono's Rows.Remove takes a bound row from view only (.NET deletes its item too):
                ' the item is deleted through the binding, as the Delete key does.
                CType(_dataGridViewCollegata.BindingContext(_dataGridViewCollegata.DataSource, _dataGridViewCollegata.DataMember), CurrencyManager).RemoveAt(dgr.Index)
            Else
                _dataGridViewCollegata.Rows.Remove(dgr)
            End If
        Next
    End Sub

    Public Sub Successivo()
        If _dataGridViewCollegata Is Nothing Then Exit Sub
        If _dataGridViewCollegata.Rows.Count = 0 Then Exit Sub
        If _dataGridViewCollegata.CurrentCell Is Nothing Then Exit Sub

        Dim i As Integer = _dataGridViewCollegata.CurrentCell.RowIndex
        ' The move may land on the placeholder new row. For example, with 4 rows and the cursor at
        ' index 2, it moves to 3, the label reads "4 di 4", and boolNuovaRiga becomes True when
        ' the grid allows added rows.
        If i < _dataGridViewCollegata.Rows.Count - 1 Then
            _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata( _
                _dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.CurrentCell.RowIndex + 1)
        End If
        SincronizzaLabelNavigazione()
    End Sub

    Public Shared Sub InitializeToolStripEvents(ByVal t As ToolStrip, ByVal clickEvent As EventHandler)
        ' Only ToolStripButton items get the handler; labels and separators are skipped. Each call
        ' adds another handler, so calling it twice on one strip runs clicks twice.
        For Each _toolStripItem As ToolStripItem In t.Items
            If TypeOf (_toolStripItem) Is ToolStripButton Then
                AddHandler _toolStripItem.Click, clickEvent
            End If
        Next
    End Sub

    Private Sub SincronizzaLabelNavigazione()
        If _dataGridViewCollegata Is Nothing Then
            tsControlliDatagridview.Items("tslPosition").Text = "0 di 0"
        Else
            If _dataGridViewCollegata.Rows.Count > 0 Then
                If _dataGridViewCollegata.CurrentCell IsNot Nothing Then
                    ' Shows a one-based position, for example current row index 2 of 5 rows gives
                    ' "3 di 5". The new-row placeholder is counted among the rows.
                    tsControlliDatagridview.Items("tslPosition").Text = String.Format("{0} di {1}", _dataGridViewCollegata.CurrentCell.RowIndex + 1, _dataGridViewCollegata.Rows.Count)
                    'determino se sono in una nuova riga
                    If _dataGridViewCollegata.CurrentCell.RowIndex + 1 = _dataGridViewCollegata.Rows.Count Then
                        If _dataGridViewCollegata.AllowUserToAddRows Then
                            boolNuovaRiga = True
                        Else
                            boolNuovaRiga = False
                        End If
                    Else
                        boolNuovaRiga = False
                    End If
                Else
                    ' When the grid has rows but no current cell, the position is shown as 0.
                    tsControlliDatagridview.Items("tslPosition").Text = String.Format("{0} di {1}", 0, _dataGridViewCollegata.Rows.Count)
                End If
            Else
                tsControlliDatagridview.Items("tslPosition").Text = "0 di 0"
            End If
            ' While Mono removes the row of the current cell, the cell is still current, with no
            ' column.
            If _dataGridViewCollegata.CurrentCell IsNot Nothing AndAlso _dataGridViewCollegata.CurrentCell.ColumnIndex >= 0 Then
                SetStatusStripText(_dataGridViewCollegata.Columns(_dataGridViewCollegata.CurrentCell.ColumnIndex).ToolTipText)
            Else
                SetStatusStripText("")
            End If

        End If
        'sincronizzazione dei pulsanti di navigazione
        SincronizzaPulsantiNavigazione()
    End Sub

    Private Sub SetStatusStripText(ByVal statusText As String)
        'passa il testo di 'statusText' al label tslStato dello StatusStrip settato nel FORM
        If _statusStripCollegata IsNot Nothing Then
            ' Does nothing without a linked strip. The strip must contain an item named
            ' "tsslStato".
            _statusStripCollegata.Items("tsslStato").Text = statusText
        End If
    End Sub

    Private Sub SincronizzaPulsantiNavigazione()
        'sposta qui lo scope di tsControls
        With (tsControlliDatagridview)
            'se non ha il datagridview collegato
            If _dataGridViewCollegata Is Nothing Then
                'disabilita tutti i pulsanti
                .Items("tsbPrimo").Enabled = False
                .Items("tsbPrecedente").Enabled = False
                .Items("tsbSuccessivo").Enabled = False
                .Items("tsbUltimo").Enabled = False
                .Items("tsbNuovo").Enabled = False
                .Items("tsbElimina").Enabled = False
                .Items("tsbInserisci").Enabled = False
                'pulsante disabilitato sempre
                .Items("tsbImposta").Enabled = False
            Else
                'pulsante abilitato percher ha il datagridview collegato senza tenere conto della riga corrente
                .Items("tsbImposta").Enabled = True
                'se ci sono pi righe
                If _dataGridViewCollegata.Rows.Count > 1 Then

                    If DataGridViewCollegata.CurrentCell IsNot Nothing Then

                        ' Case 0 and Case Rows.Count - 1 cannot both match here, since Rows.Count
                        ' is at least 2. With no current cell, the navigation buttons keep
                        ' whatever state they had before.
                        Select Case _dataGridViewCollegata.CurrentCell.RowIndex

                            Case 0
                                'se sono in prima posizione abilito i pulsanti successivo, ultimo, nuovo, elimina e disabilito primo, precedente
                                .Items("tsbPrimo").Enabled = False
                                .Items("tsbPrecedente").Enabled = False
                                'successivo solo se gli elementi sono maggiori di 1
                                .Items("tsbSuccessivo").Enabled = True
                                .Items("tsbUltimo").Enabled = True
                                .Items("tsbNuovo").Enabled = True
                                'inserisci solo se gli elementi sono maggiori di 1
                                .Items("tsbInserisci").Enabled = True

                            Case _dataGridViewCollegata.Rows.Count - 1
                                'se sono in ultima posizione abilito i pulsanti primo, precedente e disabilito successivo, ultimo, nuovo
                                'rimuovo l'eventuale ultima riga nuova del datGridView

                                If _dataGridViewCollegata.AllowUserToAddRows Then
                                    .Items("tsbPrimo").Enabled = True
                                    .Items("tsbPrecedente").Enabled = True
                                    .Items("tsbSuccessivo").Enabled = False
                                    .Items("tsbUltimo").Enabled = True
                                    .Items("tsbNuovo").Enabled = False
                                    .Items("tsbInserisci").Enabled = False
                                Else
                                    .Items("tsbPrimo").Enabled = True
                                    .Items("tsbPrecedente").Enabled = True
                                    .Items("tsbSuccessivo").Enabled = False
                                    .Items("tsbUltimo").Enabled = False
                                    .Items("tsbNuovo").Enabled = False
                                    .Items("tsbInserisci").Enabled = False
                                End If
                            Case Else
                                'abilito i pulsanti primo, precedente, successivo, ultimo
                                .Items("tsbPrimo").Enabled = True
                                .Items("tsbPrecedente").Enabled = True
                                .Items("tsbSuccessivo").Enabled = True
                                .Items("tsbUltimo").Enabled = True

                                .Items("tsbNuovo").Enabled = True
                                .Items("tsbInserisci").Enabled = True
                        End Select
                    End If

                    'abilita il pulsante elimina solo se sono  selezionate 1 o pi righe
                    If _dataGridViewCollegata.SelectedRows.Count > 0 Then
                        .Items("tsbElimina").Enabled = True
                    Else
                        .Items("tsbElimina").Enabled = False
                    End If
                Else
                    'disabilita tutto perch non ci sono righe
                    .Items("tsbPrimo").Enabled = False
                    .Items("tsbPrecedente").Enabled = False
                    .Items("tsbSuccessivo").Enabled = False
                    .Items("tsbUltimo").Enabled = False
                    .Items("tsbNuovo").Enabled = False
                    .Items("tsbElimina").Enabled = False
                    .Items("tsbInserisci").Enabled = False

                End If
            End If
        End With 'fine lo scope
    End Sub

    Private Sub RowsChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The form's handler runs before the toolbar refreshes, so during that handler the label
        ' and boolNuovaRiga still reflect the previous state.
        RaiseEvent DataGridViewCollegataRowsChangedEvent(sender)
        SincronizzaLabelNavigazione()
    End Sub

    Private Sub CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Same order as RowsChanged: forward the event first, then refresh the toolbar.
        RaiseEvent DataGridViewCollegataCurrentCellChangedEvent(sender)
        SincronizzaLabelNavigazione()
    End Sub

    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Selection changes matter here because they decide whether Elimina is enabled.
        RaiseEvent DataGridViewCollegataSelectionChangeEvent(sender)
        SincronizzaLabelNavigazione()
    End Sub

End Class
