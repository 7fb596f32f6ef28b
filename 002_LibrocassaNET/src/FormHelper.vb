' Wires one shared click handler to the leaf items of tool strips, menu strips and context menus
' by walking nested drop-down lists recursively, and normalises tooltip text. The nested
' ManagerFormDataGridView ties a form's DataGridView, DataTable, ToolStrip and StatusStrip
' together. Its navigation methods move the grid's current cell and then call
' SincronizzaLabelNavigazione, which refreshes the position label, the status text and the enabled
' state of the navigation buttons. Grid edits set a modified flag that drives the Save button, the
' status label and the save prompt. ManagerControlDataGridView is a lighter variant for a bare
' grid: it relays grid and table events and offers the same error and default-value helpers.
Imports System.Windows.Forms

''' <summary>
''' Holds no state of its own, only shared helpers and the two nested manager classes.
''' </summary>
Public Class FormHelper
    ''' <summary>
    ''' Only three kinds of top-level item get the handler: a plain ToolStripButton on its Click, a
    ''' drop-down button through its leaves, and a split button on both its main part and its
    ''' leaves. Labels, text boxes, combo boxes and separators are skipped.
    ''' </summary>
    Public Shared Sub CentralizeToolStripClickEvents(ByVal t As ToolStrip, ByVal clickEvent As EventHandler)
        For Each tsti As ToolStripItem In t.Items
            If TypeOf tsti Is ToolStripButton Then
                AddHandler tsti.Click, clickEvent
            ElseIf TypeOf tsti Is ToolStripDropDownButton Then
                CentralizeToolsStripDropDownClick(tsti, clickEvent)
            ElseIf TypeOf tsti Is ToolStripSplitButton Then
                ' ButtonClick is raised for the main part of a split button, so a click there
                ' reaches the handler even though the drop-down part is wired separately on the
                ' next line.
                AddHandler CType(tsti, System.Windows.Forms.ToolStripSplitButton).ButtonClick, clickEvent
                CentralizeToolsStripSplitButtonClick(tsti, clickEvent)
            End If
        Next tsti
    End Sub
    ''' <summary>
    ''' Recursive walk that attaches the handler only to leaves. A child that has its own items is
    ''' recursed into, a childless child gets Click, and children that are not ToolStripDropDownItem
    ''' (separators, hosted controls) are ignored. Only an item with no children at all gets its own
    ''' Click. So for File &gt; Export &gt; PDF, only PDF is wired, and clicking File or Export
    ''' never reaches the handler.
    ''' </summary>
    Private Shared Sub CentralizeToolsStripDropDownClick(ByVal ti As ToolStripItem, ByVal clickEvent As EventHandler)
        Dim tsdb As ToolStripDropDownItem = CType(ti, ToolStripDropDownItem)
        If tsdb.HasDropDownItems Then
            For i As Integer = 0 To tsdb.DropDownItems.Count - 1
                If TypeOf tsdb.DropDownItems(i) Is ToolStripDropDownItem Then
                    Dim itemDropDown As ToolStripDropDownItem = CType(tsdb.DropDownItems(i), ToolStripDropDownItem)
                    If itemDropDown.HasDropDownItems Then
                        CentralizeToolsStripDropDownClick(itemDropDown, clickEvent)
                    Else
                        AddHandler itemDropDown.Click, clickEvent
                    End If
                End If
            Next i
        Else
            AddHandler tsdb.Click, clickEvent
        End If
    End Sub
    ''' <summary>
    ''' Same leaf-only walk over the split button's own list. Deeper levels are handed to
    ''' CentralizeToolsStripDropDownClick, because nested items are ordinary drop-down items.
    ''' </summary>
    Private Shared Sub CentralizeToolsStripSplitButtonClick(ByVal ti As ToolStripItem, ByVal clickEvent As EventHandler)
        Dim tssb As ToolStripSplitButton = CType(ti, ToolStripSplitButton)
        If tssb.HasDropDownItems Then
            For i As Integer = 0 To tssb.DropDownItems.Count - 1
                If TypeOf tssb.DropDownItems(i) Is ToolStripDropDownItem Then
                    Dim itemDropDown As ToolStripDropDownItem = CType(tssb.DropDownItems(i), ToolStripDropDownItem)
                    If itemDropDown.HasDropDownItems Then
                        CentralizeToolsStripDropDownClick(itemDropDown, clickEvent)
                    Else
                        AddHandler itemDropDown.Click, clickEvent
                    End If
                End If
            Next i
        Else
            AddHandler tssb.Click, clickEvent
        End If
    End Sub
    ''' <summary>
    ''' Drops every "&amp;" mnemonic marker, including both characters of "&amp;&amp;", and returns
    ''' the text in upper case. Any text starting with "Allegati (" in any case collapses to a fixed
    ''' label. Trace: "&amp;Allegati (3)" becomes "Allegati (3)", its first ten upper-cased
    ''' characters equal "ALLEGATI (", so the result is "ALLEGATI". An empty string returns empty.
    ''' </summary>
    Shared Function ClearAndUpperCaseToolTipText(ByVal toolTipText As String) As String
        Dim tmpString As String = ""
        Dim tmpChar As Char

        For Each tmpChar In toolTipText
            Select Case tmpChar
                Case "&"
                    ' Nothing
                Case Else
                    tmpString += tmpChar.ToString
            End Select
        Next

        ' Mid is 1-based and returns whatever is there when the string is shorter than ten
        ' characters, so short texts simply fail the comparison instead of throwing.
        If Mid(tmpString.ToUpper, 1, 10) = "ALLEGATI (" Then
            tmpString = "ALLEGATI"
        End If
        Return tmpString.ToUpper
    End Function
    ''' <summary>
    ''' The typed loop variable casts every top-level item to ToolStripMenuItem, so the menu strip
    ''' must hold only menu items at its top level.
    ''' </summary>
    Public Shared Sub CentralizeMenuStripEvents(ByVal ms As MenuStrip, ByVal clickEvent As EventHandler)
        For Each tsmi As ToolStripMenuItem In ms.Items
            CentralizeSubMenuStripEvents(tsmi, clickEvent)
        Next tsmi
    End Sub
    ''' <summary>
    ''' Same leaf-only rule as the tool-strip walk. Parents are recursed into and never wired
    ''' themselves; a childless item gets Click directly. A nested parent is cast to
    ''' ToolStripMenuItem before recursing, so nested parents must be menu items.
    ''' </summary>
    Private Shared Sub CentralizeSubMenuStripEvents(ByVal tsmi As ToolStripMenuItem, ByVal clickEvent As EventHandler)
        If tsmi.HasDropDownItems Then
            For i As Integer = 0 To tsmi.DropDownItems.Count - 1
                If TypeOf tsmi.DropDownItems(i) Is ToolStripDropDownItem Then
                    Dim itemDropDown As ToolStripDropDownItem = CType(tsmi.DropDownItems(i), ToolStripDropDownItem)
                    If itemDropDown.HasDropDownItems Then
                        CentralizeSubMenuStripEvents(CType(itemDropDown, ToolStripMenuItem), clickEvent)
                    Else
                        AddHandler itemDropDown.Click, clickEvent
                    End If
                End If
            Next i
        Else
            AddHandler tsmi.Click, clickEvent
        End If
    End Sub
    ''' <summary>
    ''' Unlike the menu-strip version, this checks each item's type and skips anything that is not a
    ''' menu item, such as separators. Passing the ToolStripItem to the ToolStripMenuItem parameter
    ''' relies on an implicit narrowing conversion.
    ''' </summary>
    Public Shared Sub CentralizeContextMenuStripEvents(ByVal cms As ContextMenuStrip, ByVal clickEvent As EventHandler)
        For i As Integer = 0 To cms.Items.Count - 1
            If TypeOf cms.Items(i) Is ToolStripMenuItem Then
                CentralizeSubMenuStripEvents(cms.Items(i), clickEvent)
            End If
        Next i
    End Sub


    ''' <summary>
    ''' All UI lookups go through fixed item names: tslPosition, tsbPrimo, tsbPrecedente,
    ''' tsbSuccessivo, tsbUltimo, tsbNuovo, tsbSalva, tsbAnnullaErrori and tsbSepAnnullaErrori on
    ''' the tool strip, and tsslOperazione, tsslConnectionTitle and tsslStato on the status strip. A
    ''' missing name yields Nothing from the item collection, and setting a property on it then
    ''' throws. Any tool strip given here must therefore carry these items.
    ''' </summary>
    Public Class ManagerFormDataGridView
        Private _parametriUtente As ParametriUtente
        Private _parametriAttivazione As ParametriAttivazione
        ''' <summary>
        ''' Read for message-box captions and, late-bound through FormCollegata, for its SalvaDati
        ''' function.
        ''' </summary>
        Private _formCollegata As BaseFormDataGridView ' Form che utilizza il manager

        ''' <summary>
        ''' Declared WithEvents, so every new assignment to this field, including the one in
        ''' MergeToDataTableCollegata, moves the relay handlers below to the new table.
        ''' </summary>
        Private WithEvents _dataTableCollegata As DataTable

        Private _dataGridViewCollegata As DataGridView
        Private _toolStripCollegata As ToolStrip
        Private _statusStripCollegata As StatusStrip

        ''' <summary>
        ''' Modified flag. DataChanged sets it; ForceNoModifiche, the DataTableCollegata setter and
        ''' the constructor clear it. It decides the Save button, the "Modificato" status and
        ''' whether VerificaModificheInSospeso prompts at all.
        ''' </summary>
        Private _eseguitoModifiche As Boolean

        ''' <summary>
        ''' Public and changeable. It is the default SetValoreDefaultColonnaChiaveStringa applies
        ''' when the caller passes an empty string.
        ''' </summary>
        Public DefaultValueEmptyKeyString As String = " "

        ''' <summary>
        ''' Raised by DataChanged after the flag and buttons are updated, with the grid that changed
        ''' as sender.
        ''' </summary>
        Public Event DataChangedEvent(ByVal sender As Object)
        Public Event TableNewRow(ByVal sender As Object, ByVal e As System.Data.DataTableNewRowEventArgs)
        Public Event TableRowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
        Public Event TableRowChanging(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)

        ''' <summary>
        ''' Set by SincronizzaLabelNavigazione whenever the current cell sits on the grid's last
        ''' row, and cleared only by Precedente and Ultimo after they have moved off it.
        ''' </summary>
        Private boolNuovaRiga As Boolean


        ''' <summary>
        ''' The three table relays let a form subscribe once to the manager and keep receiving
        ''' events from whichever table is currently assigned.
        ''' </summary>
        Private Sub dt_TableNewRow(ByVal sender As Object, ByVal e As System.Data.DataTableNewRowEventArgs) Handles _dataTableCollegata.TableNewRow
            RaiseEvent TableNewRow(sender, e)
        End Sub
        Private Sub dt_TableRowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles _dataTableCollegata.RowChanged
            RaiseEvent TableRowChanged(sender, e)
        End Sub
        Private Sub dt_TableRowChanging(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles _dataTableCollegata.RowChanging
            RaiseEvent TableRowChanging(sender, e)
        End Sub

        ''' <summary>
        ''' Returns Nothing both when no tool strip is set and when no item has that name. An item
        ''' with that name but of another type makes the cast throw.
        ''' </summary>
        Public ReadOnly Property GetToolStripTextBoxTestoRicerca() As ToolStripTextBox
            Get
                If _toolStripCollegata Is Nothing Then
                    Return Nothing
                End If
                Return CType(_toolStripCollegata.Items.Item("tstTestoRicerca"), ToolStripTextBox)
            End Get
        End Property
        Public ReadOnly Property GetToolStripComboBoxTipoRicerca() As ToolStripComboBox
            Get
                If _toolStripCollegata Is Nothing Then
                    Return Nothing
                End If
                Return CType(_toolStripCollegata.Items.Item("tscTipoFiltro"), ToolStripComboBox)
            End Get
        End Property
        Public Property ParametriUtente() As ParametriUtente
            Get
                Return _parametriUtente
            End Get
            Set(ByVal value As ParametriUtente)
                _parametriUtente = value
            End Set
        End Property
        Public Property ParametriAttivazione() As ParametriAttivazione
            Get
                Return _parametriAttivazione
            End Get
            Set(ByVal value As ParametriAttivazione)
                _parametriAttivazione = value
            End Set
        End Property
        ''' <summary>
        ''' Setting the grid always turns VirtualMode on, exactly as the constructor does.
        ''' </summary>
        Public Property DataGridViewCollegata() As DataGridView
            Get
                Return _dataGridViewCollegata
            End Get
            Set(ByVal value As DataGridView)
                _dataGridViewCollegata = value
                _dataGridViewCollegata.VirtualMode = True
            End Set
        End Property
        Public Property ToolStripCollegata() As ToolStrip
            Get
                Return _toolStripCollegata
            End Get
            Set(ByVal value As ToolStrip)
                _toolStripCollegata = value
            End Set
        End Property
        ''' <summary>
        ''' The grid must already be set, because the setter rebinds its DataSource. A new table
        ''' starts unmodified, so Save is disabled and the label and buttons are recomputed.
        ''' Assigning Nothing unbinds the grid.
        ''' </summary>
        Public Property DataTableCollegata() As DataTable
            Get
                Return _dataTableCollegata
            End Get
            Set(ByVal value As DataTable)
                _dataTableCollegata = value
                _dataGridViewCollegata.DataSource = _dataTableCollegata
                _eseguitoModifiche = False
                SincronizzaPulsanti()
                SincronizzaLabelNavigazione()
            End Set
        End Property
        ''' <summary>
        ''' Counts grid rows, which include the new-row placeholder when the grid lets users add
        ''' rows.
        ''' </summary>
        Public ReadOnly Property Records() As Integer
            Get
                If _dataGridViewCollegata Is Nothing Then
                    Return 0
                Else
                    Return _dataGridViewCollegata.Rows.Count
                End If
            End Get
        End Property
        Public Property CurrentRecord() As Integer
            Get
                If _dataGridViewCollegata Is Nothing Then
                    Return 0
                Else
                    Return _dataGridViewCollegata.CurrentRow.Index
                End If
            End Get
            Set(ByVal value As Integer)
                ' Clamps the target into the grid's rows and keeps the current column. With 5
                ' rows, 9 becomes 4 and -2 becomes 0. Without a grid or a current cell it does
                ' nothing.
                Dim recordCorrenteCorretto As Integer
                If _dataGridViewCollegata Is Nothing Then
                    Exit Property
                End If
                If _dataGridViewCollegata.CurrentCell Is Nothing Then
                    Exit Property
                End If
                Select Case value
                    Case Is < 0
                        recordCorrenteCorretto = 0
                    Case Is > _dataGridViewCollegata.Rows.Count - 1
                        recordCorrenteCorretto = _dataGridViewCollegata.Rows.Count - 1
                    Case Else
                        recordCorrenteCorretto = value
                End Select
                _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata.Item(_dataGridViewCollegata.CurrentCell.ColumnIndex, recordCorrenteCorretto)
                SincronizzaLabelNavigazione()
            End Set
        End Property

        ''' <summary>
        ''' First call passes only the form: it hooks Activated, then descends through the controls.
        ''' Recursive calls pass a container and descend into every child whenever that container
        ''' has children. Controls and HasChildren are late-bound, so each container must expose
        ''' them. Calling it twice on the same form hooks Activated twice.
        ''' </summary>
        Public Sub CentralizeEvents(ByVal form As Object, Optional ByVal containerControl As Object = Nothing)
            Dim objContainer As Object = Nothing
            If containerControl Is Nothing Then
                ' Primo richiamo
                objContainer = form
                AddHandler CType(form, Form).Activated, AddressOf FormActivated
            Else
                objContainer = containerControl
            End If
            Dim cC As Control
            For Each cC In objContainer.Controls
                If objContainer.HasChildren Then
                    CentralizeEvents(form, cC)
                End If
            Next cC
        End Sub
        ''' <summary>
        ''' Overwrites the owner's Tag with this form's window handle, an IntPtr, each time the
        ''' owned form is activated. Forms without an owner are left alone.
        ''' </summary>
        Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs)
            If CType(sender, Form).Owner IsNot Nothing Then
                ' Per se attivato da una chiamata "ShowDialog(Me)", e eseguito './Owner.ReselectWindow' dalla .dll,
                ' viene re-inizializzato  il handle del form chiamante per riaprirlo nel caso si tenti di Attivare/Nascondere
                ' (intercettato da Wndproc del form coinvolto)
                CType(sender, Form).Owner.Tag = CType(sender, Form).Handle
            End If
        End Sub
        ''' <summary>
        ''' Moves one row down in the same column, and stays put on the last row; e.g. with 3 rows
        ''' and the cursor on index 2, nothing moves. The label and buttons are refreshed either
        ''' way.
        ''' </summary>
        Public Sub Successivo()
            If _dataGridViewCollegata Is Nothing Then
                Exit Sub
            End If
            If _dataGridViewCollegata.CurrentCell Is Nothing Then
                Exit Sub
            End If
            Dim rowIndex As Integer = _dataGridViewCollegata.CurrentCell.RowIndex
            If rowIndex < _dataGridViewCollegata.Rows.Count - 1 Then
                _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata.Item(_dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.CurrentCell.RowIndex + 1)
            End If
            SincronizzaLabelNavigazione()
        End Sub
        ''' <summary>
        ''' When the flag says the cursor is on the last row, it jumps to index Rows.Count - 2, the
        ''' row above the last. It then deselects every cell, reselects only the current one and
        ''' clears the flag. Otherwise it steps up one row unless already on row 0.
        ''' </summary>
        Public Sub Precedente()
            If _dataGridViewCollegata Is Nothing Then
                Exit Sub
            End If
            If _dataGridViewCollegata.CurrentCell Is Nothing Then
                Exit Sub
            End If
            If boolNuovaRiga Then
                Dim singleCell As Object
                _dataGridViewCollegata.CurrentCell.Selected = False
                ' The jump needs Rows.Count - 2 above zero, i.e. at least 3 rows. With 5 rows it
                ' lands on index 3; with 2 rows the cursor stays.
                If _dataGridViewCollegata.Rows.Count - 2 > 0 Then
                    _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata.Item(_dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.Rows.Count - 2)
                End If
                ' Cells are handled as Object, so Selected is set through late binding.
                For Each singleCell In _dataGridViewCollegata.SelectedCells
                    singleCell.selected = False
                Next
                _dataGridViewCollegata.CurrentCell.Selected = True
                SincronizzaLabelNavigazione()
                boolNuovaRiga = False
            Else
                Dim rowIndex As Integer = _dataGridViewCollegata.CurrentCell.RowIndex
                If rowIndex > 0 Then
                    _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata.Item(_dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.CurrentCell.RowIndex - 1)
                End If
                SincronizzaLabelNavigazione()
            End If
        End Sub
        ''' <summary>
        ''' Targets index Rows.Count - 2, the row just above the grid's last row, not the last row
        ''' itself. With 6 rows it lands on 4, and with fewer than 3 rows it does not move. The
        ''' flagged branch also resets the selection and clears boolNuovaRiga, as Precedente does.
        ''' </summary>
        Public Sub Ultimo()
            If _dataGridViewCollegata Is Nothing Then
                Exit Sub
            End If
            If _dataGridViewCollegata.CurrentCell Is Nothing Then
                Exit Sub
            End If
            If boolNuovaRiga Then
                Dim singleCell As Object
                _dataGridViewCollegata.CurrentCell.Selected = False
                If _dataGridViewCollegata.Rows.Count - 2 > 0 Then
                    _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata.Item(_dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.Rows.Count - 2)
                End If
                For Each singleCell In _dataGridViewCollegata.SelectedCells
                    singleCell.selected = False

                Next
                _dataGridViewCollegata.CurrentCell.Selected = True
                SincronizzaLabelNavigazione()
                boolNuovaRiga = False
            Else
                If _dataGridViewCollegata.Rows.Count - 2 > 0 Then
                    _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata.Item(_dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.Rows.Count - 2)
                End If
                SincronizzaLabelNavigazione()
            End If
        End Sub
        ''' <summary>
        ''' Moves to the grid's very last row, which is the new-row placeholder when adding is
        ''' allowed. The following label sync then sets boolNuovaRiga.
        ''' </summary>
        Public Sub NuovoRecord()
            If _dataGridViewCollegata Is Nothing Then
                Exit Sub
            End If
            If _dataGridViewCollegata.CurrentCell Is Nothing Then
                Exit Sub
            End If
            _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata.Item(_dataGridViewCollegata.CurrentCell.ColumnIndex, _dataGridViewCollegata.Rows.Count - 1)
            SincronizzaLabelNavigazione()
        End Sub
        ''' <summary>
        ''' Jumps to row 0, keeping the current column.
        ''' </summary>
        Public Sub Primo()
            If _dataGridViewCollegata Is Nothing Then
                Exit Sub
            End If
            If _dataGridViewCollegata.CurrentCell Is Nothing Then
                Exit Sub
            End If
            _dataGridViewCollegata.CurrentCell = _dataGridViewCollegata.Item(_dataGridViewCollegata.CurrentCell.ColumnIndex, 0)
            SincronizzaLabelNavigazione()
        End Sub

        ''' <summary>
        ''' Shows a 1-based position such as "3 di 5" for row index 2 of 5 rows, or "0 di N" when
        ''' there is no current cell. It copies the current column's tooltip into the status bar and
        ''' finishes by recomputing the navigation buttons. It needs a tool strip with tslPosition
        ''' even when no grid is set, and the constructor calls it.
        ''' </summary>
        Public Sub SincronizzaLabelNavigazione()
            If _dataGridViewCollegata Is Nothing Then
                _toolStripCollegata.Items.Item("tslPosition").Text = "0 di 0"
            Else
                If _dataGridViewCollegata.Rows.Count > 0 Then
                    If _dataGridViewCollegata.CurrentCell IsNot Nothing Then
                        _toolStripCollegata.Items.Item("tslPosition").Text = String.Format("{0} di {1}", _dataGridViewCollegata.CurrentCell.RowIndex + 1, _dataGridViewCollegata.Rows.Count)
                        ' E.g. 5 rows with the cursor on index 4: 4 + 1 = 5, so the flag is set.
                        If _dataGridViewCollegata.CurrentCell.RowIndex + 1 = _dataGridViewCollegata.Rows.Count Then
                            boolNuovaRiga = True
                        End If
                    Else
                        _toolStripCollegata.Items.Item("tslPosition").Text = String.Format("{0} di {1}", 0, _dataGridViewCollegata.Rows.Count)
                    End If
                Else
                    _toolStripCollegata.Items.Item("tslPosition").Text = "0 di 0"
                End If
                If Not _dataGridViewCollegata.CurrentCell Is Nothing Then
                    SetStatusStripText(_dataGridViewCollegata.Columns.Item(_dataGridViewCollegata.CurrentCell.ColumnIndex).ToolTipText)
                Else
                    SetStatusStripText("")
                End If
            End If
            SincronizzaPulsantiNavigazione()
        End Sub

        ''' <summary>
        ''' With one row or fewer, all five buttons are disabled. With more rows but no current
        ''' cell, they keep their previous state. Cases are tried in order, so row 0 is always
        ''' treated as the first row even when the table is empty.
        ''' </summary>
        Public Sub SincronizzaPulsantiNavigazione()
            With _toolStripCollegata
                If _dataGridViewCollegata Is Nothing Then
                    .Items.Item("tsbPrimo").Enabled = False
                    .Items.Item("tsbPrecedente").Enabled = False
                    .Items.Item("tsbSuccessivo").Enabled = False
                    .Items.Item("tsbUltimo").Enabled = False
                    .Items.Item("tsbNuovo").Enabled = False
                Else
                    If _dataGridViewCollegata.Rows.Count > 1 Then
                        If (DataGridViewCollegata.CurrentCell Is Nothing = False) Then
                            Select Case _dataGridViewCollegata.CurrentCell.RowIndex
                                Case 0 ' prima riga
                                    .Items.Item("tsbPrimo").Enabled = False
                                    .Items.Item("tsbPrecedente").Enabled = False
                                    .Items.Item("tsbSuccessivo").Enabled = True
                                    .Items.Item("tsbUltimo").Enabled = True
                                    .Items.Item("tsbNuovo").Enabled = True
                                ' A grid index equal to the table's row count is one past the last
                                ' table row. With 4 table rows and 5 grid rows, the cursor on
                                ' index 4 disables Successivo and Nuovo.
                                Case _dataTableCollegata.Rows.Count 'ultima riga nuova senza salvarla
                                    .Items.Item("tsbPrimo").Enabled = True
                                    .Items.Item("tsbPrecedente").Enabled = True
                                    .Items.Item("tsbSuccessivo").Enabled = False
                                    .Items.Item("tsbUltimo").Enabled = True
                                    .Items.Item("tsbNuovo").Enabled = False
                                Case Else ' riga intermedia
                                    .Items.Item("tsbPrimo").Enabled = True
                                    .Items.Item("tsbPrecedente").Enabled = True
                                    .Items.Item("tsbSuccessivo").Enabled = True
                                    .Items.Item("tsbUltimo").Enabled = True
                                    .Items.Item("tsbNuovo").Enabled = True
                            End Select
                        End If
                    Else
                        .Items.Item("tsbPrimo").Enabled = False
                        .Items.Item("tsbPrecedente").Enabled = False
                        .Items.Item("tsbSuccessivo").Enabled = False
                        .Items.Item("tsbUltimo").Enabled = False
                        .Items.Item("tsbNuovo").Enabled = False
                    End If
                End If
            End With
        End Sub

        ''' <summary>
        ''' GetErrors returns an array of the rows with errors, so clearing them inside the loop
        ''' does not disturb it. The grid row is found by the row's position in the table, which
        ''' assumes the grid lists rows in table order.
        ''' </summary>
        Public Sub ClearValidationErrors()
            Dim rowIndex As Integer
            For Each row As DataRow In _dataTableCollegata.GetErrors
                row.ClearErrors()
                rowIndex = _dataTableCollegata.Rows.IndexOf(row)
                _dataGridViewCollegata.Rows(rowIndex).ErrorText = ""
            Next
        End Sub
        ''' <summary>
        ''' Live rows show their RowError in the grid row header. Deleted rows, which remain in Rows
        ''' until changes are accepted, are reported one message box each, with their table index in
        ''' the caption. Unlike the control manager's version, this leaves ShowRowErrors and the
        ''' header width as they are.
        ''' </summary>
        Public Sub DisplayValidationErrors()
            Dim rowIndex As Integer
            'Store all the rows that have errors.
            For Each row As DataRow In _dataTableCollegata.GetErrors
                rowIndex = _dataTableCollegata.Rows.IndexOf(row)
                ' A row carrying only column errors still has HasErrors set but an empty RowError,
                ' so its header text ends up empty.
                If row.HasErrors Then
                    Select Case row.RowState
                        Case DataRowState.Unchanged, DataRowState.Added, DataRowState.Modified
                            _dataGridViewCollegata.Rows(rowIndex).ErrorText = row.RowError
                        Case DataRowState.Deleted
                            Beep()
                            MessageBox.Show(row.RowError.ToString, "Errore su cancellazione riga " + rowIndex.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                End If
            Next
        End Sub
        ''' <summary>
        ''' The index is taken before RejectChanges because rejecting an added row detaches it from
        ''' the table. Modified rows get their original values back, and deleted rows are restored.
        ''' </summary>
        Public Sub RejectChangesOnRowWithErrors()
            Dim rowIndex As Integer
            For Each row As DataRow In _dataTableCollegata.GetErrors
                row.ClearErrors()
                rowIndex = _dataTableCollegata.Rows.IndexOf(row)
                _dataGridViewCollegata.Rows(rowIndex).ErrorText = ""
                row.RejectChanges()
            Next
        End Sub
        ''' <summary>
        ''' The cancel-errors button and its separator are visible only while the table has errors.
        ''' When asked, it also clears the modified flag once GetChanges finds nothing pending, e.g.
        ''' after RejectChangesOnRowWithErrors has undone every change.
        ''' </summary>
        Public Sub SincronizzaPulsanteErrori(Optional ByVal updateChangesStatus As Boolean = False)
            _toolStripCollegata.Items.Item("tsbAnnullaErrori").Visible = _dataTableCollegata.HasErrors
            _toolStripCollegata.Items.Item("tsbSepAnnullaErrori").Visible = _dataTableCollegata.HasErrors
            If updateChangesStatus Then
                If _dataTableCollegata.GetChanges Is Nothing Then
                    ForceNoModifiche()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Nothing is ignored. With no table yet, dt is adopted directly through the field, so the
        ''' grid is not rebound and the flag and buttons are untouched. Otherwise Merge with
        ''' preserveChanges False lets incoming values overwrite current values of rows matched by
        ''' primary key.
        ''' </summary>
        Public Sub MergeToDataTableCollegata(ByVal dt As DataTable)
            If dt Is Nothing Then
                Exit Sub
            End If
            If _dataTableCollegata Is Nothing Then
                _dataTableCollegata = dt
            Else
                _dataTableCollegata.Merge(dt, False)
            End If
        End Sub
        ''' <summary>
        ''' Order matters: change tracking is hooked first, then the grid and tool strip are stored.
        ''' The search combo is filled with two choices and the second is preselected. The status
        ''' strip and an empty table follow, and the final label sync needs the tool strip to be
        ''' present. The ByRef parameters are only read.
        ''' </summary>
        Public Sub New(ByVal parametriUtente As ParametriUtente, ByVal parametriAttivazione As ParametriAttivazione, ByRef formDaCollegare As Form, ByRef dataGridViewDaCollegare As DataGridView, ByRef toolStripDaCollegare As ToolStrip, ByRef statusStripDaCollegare As StatusStrip)
            Dim cbTipoRic As ToolStripComboBox
            _parametriUtente = parametriUtente
            _parametriAttivazione = parametriAttivazione
            _formCollegata = formDaCollegare
            ' Every DataGridView anywhere in the form, not just the bound one, will set the
            ' modified flag.
            AttivaIntercettazioneModificheDataGridView(_formCollegata)
            _dataGridViewCollegata = dataGridViewDaCollegare
            _dataGridViewCollegata.VirtualMode = True
            _toolStripCollegata = toolStripDaCollegare
            cbTipoRic = GetToolStripComboBoxTipoRicerca
            If cbTipoRic IsNot Nothing Then
                With cbTipoRic
                    .Items.Add("Il codice è uguale a")
                    .Items.Add("La descriz. contiene")
                    .SelectedIndex = 1
                End With
            End If
            _statusStripCollegata = statusStripDaCollegare
            _dataTableCollegata = Nothing
            _eseguitoModifiche = False
            SincronizzaLabelNavigazione()
        End Sub
        Public Property EseguitoModifiche() As Boolean
            Get
                Return _eseguitoModifiche
            End Get
            Set(ByVal value As Boolean)
                _eseguitoModifiche = value
            End Set
        End Property
        Property FormCollegata() As Object
            Get
                Return _formCollegata
            End Get
            Set(ByVal value As Object)
                _formCollegata = value
            End Set
        End Property
        Public Enum StatiVerificaModifiche
            AnnullaOperazione
            Si
            No
        End Enum
        ''' <summary>
        ''' Without pending changes it returns No and shows nothing. With changes it asks, and
        ''' Cancel is the default button. Closing the box, or any result other than Yes or No,
        ''' counts as cancelling the operation.
        ''' </summary>
        Public Function VerificaModificheInSospeso() As StatiVerificaModifiche
            If _eseguitoModifiche Then
                Beep()
                Select Case MessageBox.Show("Attenzione, i dati sono stati modificati." + ControlChars.CrLf + "Si desidera mantenere le modifiche?", _formCollegata.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button3)
                    Case DialogResult.Cancel
                        Return StatiVerificaModifiche.AnnullaOperazione
                    Case DialogResult.No
                        Return StatiVerificaModifiche.No
                    Case DialogResult.Yes
                        Return StatiVerificaModifiche.Si
                    Case Else
                        Return StatiVerificaModifiche.AnnullaOperazione
                End Select
            Else
                Return StatiVerificaModifiche.No
            End If
        End Function
        ''' <summary>
        ''' Each strip is optional. Save is enabled exactly when the flag is set, and the status
        ''' shows "Modificato" with an icon or is cleared. The connection title is refreshed only
        ''' when user parameters are present.
        ''' </summary>
        Public Sub SincronizzaPulsanti()
            If _toolStripCollegata IsNot Nothing Then
                ' Verifica attivazione "Abilita scrittura"
                If _eseguitoModifiche Then
                    _toolStripCollegata.Items.Item("tsbSalva").Enabled = True
                Else
                    _toolStripCollegata.Items.Item("tsbSalva").Enabled = False
                End If
            End If
            If _statusStripCollegata IsNot Nothing Then
                ' Verifica su "Situazione modificato"
                If _eseguitoModifiche Then
                    _statusStripCollegata.Items.Item("tsslOperazione").Text = "Modificato"
                    _statusStripCollegata.Items.Item("tsslOperazione").Image = My.Resources.modifiche16x16
                Else
                    _statusStripCollegata.Items.Item("tsslOperazione").Text = ""
                    _statusStripCollegata.Items.Item("tsslOperazione").Image = Nothing
                End If
                If Me.ParametriUtente IsNot Nothing Then
                    _statusStripCollegata.Items.Item("tsslConnectionTitle").Text = Me.ParametriUtente.connectionTitle
                End If
            End If
        End Sub
        ''' <summary>
        ''' Recursive, late-bound walk of the control tree. Each DataGridView found gets DataChanged
        ''' on both CellValueChanged and UserDeletedRow, once per walk.
        ''' </summary>
        Private Sub AttivaIntercettazioneModificheDataGridView(ByVal objContainer As Object)
            Dim ctl As Control
            For Each ctl In objContainer.Controls
                If TypeOf ctl Is DataGridView Then
                    AddHandler CType(ctl, DataGridView).CellValueChanged, AddressOf DataChanged
                    AddHandler CType(ctl, DataGridView).UserDeletedRow, AddressOf DataChanged
                End If
                If ctl.HasChildren Then
                    AttivaIntercettazioneModificheDataGridView(ctl)
                End If
            Next ctl
        End Sub

        ''' <summary>
        ''' Takes plain EventArgs, so the same method accepts both grid events through relaxed
        ''' delegate conversion. It passes the original sender on through DataChangedEvent.
        ''' </summary>
        Public Sub DataChanged(ByVal sender As Object, ByVal e As EventArgs)
            _eseguitoModifiche = True
            SincronizzaPulsanti()
            RaiseEvent DataChangedEvent(sender)
        End Sub
        ''' <summary>
        ''' Silently does nothing when no status strip was given.
        ''' </summary>
        Public Sub SetStatusStripText(ByVal statusText As String)
            If _statusStripCollegata IsNot Nothing Then
                _statusStripCollegata.Items("tsslStato").Text = statusText
            End If
        End Sub
        ''' <summary>
        ''' The caller passes the outcome of its save. On failure the modified flag is kept, so Save
        ''' stays enabled, and the method returns False. If the table has errors, the rows are
        ''' marked and a summary counts changed versus faulty rows, e.g. "alle 5 righe ... su 2 di
        ''' esse". On success, changes are accepted, the flag is cleared, the scroll position is
        ''' restored and True is returned.
        ''' </summary>
        Public Overridable Function GestisciSalva(ByVal salvatoDati As Boolean) As Boolean
            Utilities.CursoreClessidra()
            ' Read before anything changes, so the success branch can put the view back on the
            ' same first row.
            Dim firstDisplayedScrollingRowIndex As Integer = DataGridViewCollegata.FirstDisplayedScrollingRowIndex
            If Not salvatoDati Then
                Utilities.CursoreDefault()
                'Mostra eventuali errori di validazione presenti nel DataTableCollegata
                If _dataTableCollegata.HasErrors Then
                    DisplayValidationErrors()
                    MessageBox.Show("Le variazioni apportate alle " & _dataTableCollegata.GetChanges.Rows.Count & " righe non sono state salvate nel database perchè sono stati riscontrati degli errori su " & _dataTableCollegata.GetErrors.Count.ToString & " di esse, per maggiori dettagli verificare le segnalazioni di errore sulle singole righe.", FormCollegata.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Riscontrati problemi in fase di salvataggio dati, verificare eventuali segnalazioni di errore sulle singole righe.", FormCollegata.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Return False
            Else
                DataTableCollegata.AcceptChanges()
                ForceNoModifiche()
                DataGridViewCollegata.FirstDisplayedScrollingRowIndex = firstDisplayedScrollingRowIndex
                SincronizzaPulsanti()
                Utilities.CursoreDefault()
                Return True
            End If
        End Function
        ''' <summary>
        ''' Returns True when the caller may go on: the user chose No, or chose Yes and the form's
        ''' late-bound SalvaDati succeeded. Cancel or a failed save returns False. The linked form
        ''' must expose a SalvaDati function returning Boolean.
        ''' </summary>
        Public Function GestisciModificheDati() As Boolean
            Select Case VerificaModificheInSospeso()
                Case StatiVerificaModifiche.AnnullaOperazione
                    Return False
                Case StatiVerificaModifiche.Si
                    Utilities.CursoreClessidra()
                    If Not FormCollegata.SalvaDati Then ' In caso di dato non valido annullo la chiusura della form
                        Utilities.CursoreDefault()
                        Return False
                    Else
                        Utilities.CursoreDefault()
                    End If
                    Return True
                Case StatiVerificaModifiche.No
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        ''' <summary>
        ''' Clears the flag and refreshes Save and the status label in one step.
        ''' </summary>
        Public Sub ForceNoModifiche()
            _eseguitoModifiche = False
            SincronizzaPulsanti()
        End Sub

        ''' <summary>
        ''' Replaces whatever column the grid generated for "TS" with a read-only text column bound
        ''' to the same field, at the same position. The new column has header "Versione", a grey
        ''' background and auto width, and the row headers are narrowed to 24. A column named "TS"
        ''' must exist.
        ''' </summary>
        Public Sub CustomizeTSColumn()

            Dim tsIndex As Integer = _dataGridViewCollegata.Columns.IndexOf(_dataGridViewCollegata.Columns("TS"))
            _dataGridViewCollegata.Columns.RemoveAt(tsIndex)

            Dim column1 As New DataGridViewTextBoxColumn()
            column1.DataPropertyName = "TS"
            column1.HeaderText = "Versione"
            column1.Name = "TS"

            column1.ReadOnly = True
            column1.ToolTipText = "Versione del record (sola lettura)"
            Dim df As New DataGridViewCellStyle
            df.BackColor = SystemColors.ButtonFace
            column1.DefaultCellStyle = df
            column1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            _dataGridViewCollegata.Columns.Insert(tsIndex, column1)
            _dataGridViewCollegata.RowHeadersWidth = 24
        End Sub
        ''' <summary>
        ''' Needs a current row. It clears only the cells' error texts; the row header text and the
        ''' DataRow errors stay.
        ''' </summary>
        Public Sub PurgeAnyCellErrorMessageFromCurrentRow()
            Dim singleRow As DataGridViewRow = _dataGridViewCollegata.CurrentRow
            Dim singleCell As DataGridViewCell
            For Each singleCell In singleRow.Cells
                singleCell.ErrorText = ""
            Next
        End Sub

        ''' <summary>
        ''' New rows created after this call get the default; existing rows keep their values. An
        ''' empty argument becomes DefaultValueEmptyKeyString, e.g. "" becomes " ". The column must
        ''' exist when a table is set.
        ''' </summary>
        Public Sub SetValoreDefaultColonnaChiaveStringa(ByVal columnName As String, ByVal defaultValue As String)
            ' Impostazione stringa vuota in campo chiave ( = "" )
            ' -- Set a DESCRIPTIVE value otherwise will be overwritten to an emtpy value by DBMS server
            If _dataTableCollegata IsNot Nothing Then
                If defaultValue <> "" Then
                    _dataTableCollegata.Columns(columnName).DefaultValue = defaultValue
                Else
                    _dataTableCollegata.Columns(columnName).DefaultValue = DefaultValueEmptyKeyString
                End If
            End If
        End Sub
        ''' <summary>
        ''' Is Nothing on the Nullable checks for a missing value, which becomes 0; any given value
        ''' is stored boxed as the column default.
        ''' </summary>
        Public Sub SetValoreDefaultColonnaChiaveInteger(ByVal columnName As String, ByVal defaultValue As Nullable(Of Integer))
            ' -- Set a DESCRIPTIVE value otherwise will be overwritten to an emtpy value by DBMS server
            If _dataTableCollegata IsNot Nothing Then
                If Not defaultValue Is Nothing Then
                    _dataTableCollegata.Columns(columnName).DefaultValue = defaultValue
                Else
                    _dataTableCollegata.Columns(columnName).DefaultValue = 0
                End If
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Lighter manager for a bare grid: no tool strip, status strip or modified flag. It relays
    ''' table events and the grid's CellValueChanged and UserDeletedRow, so its owner tracks changes
    ''' itself.
    ''' </summary>
    Public Class ManagerControlDataGridView
        Public DefaultValueEmptyKeyString As String = " "
        ''' <summary>
        ''' Public and changeable. It is the default SetValoreDefaultColonnaChiaveNumeric applies
        ''' when the caller passes 0.
        ''' </summary>
        Public DefaultValueEmptyKeyNumeric As Decimal = 0

        Private WithEvents _dataTableCollegata As DataTable
        ''' <summary>
        ''' WithEvents on the grid too, so assigning DataGridViewCollegata moves the grid relays to
        ''' the new grid.
        ''' </summary>
        Private WithEvents _dataGridViewCollegata As DataGridView

        Public Event TableNewRow(ByVal sender As Object, ByVal e As System.Data.DataTableNewRowEventArgs)
        Public Event TableRowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
        Public Event TableRowChanging(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)

        Private Sub dt_TableNewRow(ByVal sender As Object, ByVal e As System.Data.DataTableNewRowEventArgs) Handles _dataTableCollegata.TableNewRow
            RaiseEvent TableNewRow(sender, e)
        End Sub
        Private Sub dt_TableRowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles _dataTableCollegata.RowChanged
            RaiseEvent TableRowChanged(sender, e)
        End Sub
        Private Sub dt_TableRowChanging(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles _dataTableCollegata.RowChanging
            RaiseEvent TableRowChanging(sender, e)
        End Sub


        Public Event CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Public Event UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs)


        Private Sub dg_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _dataGridViewCollegata.CellValueChanged
            RaiseEvent CellValueChanged(sender, e)
        End Sub
        Private Sub dg_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles _dataGridViewCollegata.UserDeletedRow
            RaiseEvent UserDeletedRow(sender, e)
        End Sub
        Public Property DataGridViewCollegata() As DataGridView
            Get
                Return _dataGridViewCollegata
            End Get
            Set(ByVal value As DataGridView)
                _dataGridViewCollegata = value
                _dataGridViewCollegata.VirtualMode = True
            End Set
        End Property
        ''' <summary>
        ''' Only rebinds the grid, which must already be set; no flag or button state is touched
        ''' here.
        ''' </summary>
        Public Property DataTableCollegata() As DataTable
            Get
                Return _dataTableCollegata
            End Get
            Set(ByVal value As DataTable)
                _dataTableCollegata = value
                _dataGridViewCollegata.DataSource = _dataTableCollegata
            End Set
        End Property

        ''' <summary>
        ''' The grid is required from the start, so later table assignments can always rebind it.
        ''' </summary>
        Public Sub New(ByRef dataGridViewDaCollegare As DataGridView)
            _dataGridViewCollegata = dataGridViewDaCollegare
            _dataGridViewCollegata.VirtualMode = True
            _dataTableCollegata = Nothing
        End Sub

        ''' <summary>
        ''' Same replacement as in the form manager: a read-only "Versione" text column at the
        ''' original index of "TS", which must exist.
        ''' </summary>
        Public Sub CustomizeTSColumn()
            Dim tsIndex As Integer = _dataGridViewCollegata.Columns.IndexOf(_dataGridViewCollegata.Columns("TS"))
            _dataGridViewCollegata.Columns.RemoveAt(tsIndex)

            Dim column1 As New DataGridViewTextBoxColumn()
            column1.DataPropertyName = "TS"
            column1.HeaderText = "Versione"
            column1.Name = "TS"

            column1.ReadOnly = True
            column1.ToolTipText = "Versione del record (sola lettura)"
            Dim df As New DataGridViewCellStyle
            df.BackColor = SystemColors.ButtonFace
            column1.DefaultCellStyle = df
            column1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            _dataGridViewCollegata.Columns.Insert(tsIndex, column1)
            _dataGridViewCollegata.RowHeadersWidth = 24
        End Sub
        ''' <summary>
        ''' Requires a current row, and clears cell error texts only.
        ''' </summary>
        Public Sub PurgeAnyCellErrorMessageFromCurrentRow()
            Dim singleRow As DataGridViewRow = _dataGridViewCollegata.CurrentRow
            Dim singleCell As DataGridViewCell
            For Each singleCell In singleRow.Cells
                singleCell.ErrorText = ""
            Next
        End Sub
        ''' <summary>
        ''' Does nothing without errors. Otherwise it marks live rows and reports deleted ones as
        ''' the form manager does, then turns on ShowRowErrors and widens the row headers to 41 from
        ''' the 24 that CustomizeTSColumn sets.
        ''' </summary>
        Public Sub DisplayValidationErrors()
            Dim rowIndex As Integer

            If _dataTableCollegata.HasErrors Then
                'Store all the rows that have errors.
                For Each row As DataRow In _dataTableCollegata.GetErrors
                    rowIndex = _dataTableCollegata.Rows.IndexOf(row)
                    If row.HasErrors Then
                        Select Case row.RowState
                            Case DataRowState.Unchanged, DataRowState.Added, DataRowState.Modified
                                _dataGridViewCollegata.Rows(rowIndex).ErrorText = row.RowError
                            Case DataRowState.Deleted
                                Beep()
                                MessageBox.Show(row.RowError.ToString, "Errore su cancellazione riga " + rowIndex.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                    End If
                Next
                _dataGridViewCollegata.ShowRowErrors = True
                _dataGridViewCollegata.RowHeadersWidth = 41
            End If
        End Sub
        ''' <summary>
        ''' Clears the errors, but leaves ShowRowErrors and the row header width as
        ''' DisplayValidationErrors set them.
        ''' </summary>
        Public Sub ClearValidationErrors()
            Dim rowIndex As Integer
            For Each row As DataRow In _dataTableCollegata.GetErrors
                row.ClearErrors()
                rowIndex = _dataTableCollegata.Rows.IndexOf(row)
                _dataGridViewCollegata.Rows(rowIndex).ErrorText = ""
            Next
        End Sub
        ''' <summary>
        ''' Writes value into columnName for every Added or Modified row; Unchanged and Deleted rows
        ''' are skipped. E.g. with rows Added, Unchanged and Modified, the first and third are
        ''' updated. Writing keeps an Added row Added.
        ''' </summary>
        Public Sub SincronizzaColonnaChiave(ByVal columnName As String, ByVal value As Object)
            For Each row As DataRow In _dataTableCollegata.Rows
                If row.RowState = DataRowState.Added Or row.RowState = DataRowState.Modified Then
                    row(columnName) = value
                End If
            Next
        End Sub
        ''' <summary>
        ''' Same rule as the form manager's version: an empty string is replaced by
        ''' DefaultValueEmptyKeyString before being set as the column default.
        ''' </summary>
        Public Sub SetValoreDefaultColonnaChiaveStringa(ByVal columnName As String, ByVal defaultValue As String)
            ' Impostazione stringa vuota in campo chiave ( = "" )
            ' -- Set a DESCRIPTIVE value otherwise will be overwritten to an emtpy value by DBMS server
            If _dataTableCollegata IsNot Nothing Then
                If defaultValue <> "" Then
                    _dataTableCollegata.Columns(columnName).DefaultValue = defaultValue
                Else
                    _dataTableCollegata.Columns(columnName).DefaultValue = DefaultValueEmptyKeyString
                End If
            End If
        End Sub
        ''' <summary>
        ''' Zero is replaced by DefaultValueEmptyKeyNumeric. That field is 0 unless a caller changed
        ''' it, in which case passing 0 yields the changed value.
        ''' </summary>
        Public Sub SetValoreDefaultColonnaChiaveNumeric(ByVal columnName As String, ByVal defaultValue As Decimal)
            ' -- Set a DESCRIPTIVE value otherwise will be overwritten to an emtpy value by DBMS server
            If _dataTableCollegata IsNot Nothing Then
                If defaultValue <> 0 Then
                    _dataTableCollegata.Columns(columnName).DefaultValue = defaultValue
                Else
                    _dataTableCollegata.Columns(columnName).DefaultValue = DefaultValueEmptyKeyNumeric
                End If
            End If
        End Sub
        ''' <summary>
        ''' Index first, then RejectChanges, since an added row leaves the table once rejected.
        ''' GetErrors' array keeps the loop stable while rows disappear.
        ''' </summary>
        Public Sub RejectChangesOnRowWithErrors()
            Dim rowIndex As Integer
            For Each row As DataRow In _dataTableCollegata.GetErrors
                row.ClearErrors()
                rowIndex = _dataTableCollegata.Rows.IndexOf(row)
                _dataGridViewCollegata.Rows(rowIndex).ErrorText = ""
                row.RejectChanges()
            Next
        End Sub
    End Class

End Class
