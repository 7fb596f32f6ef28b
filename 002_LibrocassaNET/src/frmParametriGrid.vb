''' <summary>
''' Edits how the columns of another DataGridView are laid out, and saves those settings per user
''' and grid through ParametriGriglie. The constructor sets up dgDati and keeps the source grid and
''' the list of always read-only columns, then loads at once through the RICERCA command. Loading
''' builds one settings row per source column and binds it to dgDati, sorted by Posizione. Edits,
''' row deletions and the Su/Giu moves enable the Save button, and SalvaDati sends the table back
''' through ParametriGriglie. Every toolbar click passes through ToolStripClick into EseguiComando,
''' which selects the action by the button's text.
''' </summary>
Public Class frmParametriGrid

    Private ParametriGriglie As New ParametriGriglie
    Private dg As DataGridView = Nothing
    Private elencoColonneSempreReadOnly As List(Of String) = Nothing
    Private managerDataGridViewDati As FormHelper.ManagerControlDataGridView

    Public Sub New(ByVal parametriUtente As ParametriUtente, ByVal parametriAttivazione As ParametriAttivazione, ByVal dg As DataGridView, ByVal nomeGriglia As String, ByVal elencoColonneSempreReadOnly As List(Of String))
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Every button of tsStandardPulsanti goes to ToolStripClick, so the button text is the
        ' command that EseguiComando matches.
        FormHelper.CentralizeToolStripClickEvents(tsStandardPulsanti, AddressOf ToolStripClick)

        ' Inizializzazione manager griglie
        Me.managerDataGridViewDati = New FormHelper.ManagerControlDataGridView(dgDati)
        ' Creazione colonne datagriglia
        Me.managerDataGridViewDati.DataTableCollegata = Me.ParametriGriglie.GetEmptyDataTable()

        ' The title is the NomeGriglia key for loading and saving. When none is given it is built
        ' from the form and grid names: grid "dgRighe" on form "frmCassa" gives
        ' "frmCassa.dgRighe". In VB, Nothing = "" is True, so a Nothing name takes this same
        ' fallback.
        If Not nomeGriglia = "" Then
            Me.txtTitolo.Text = nomeGriglia
        Else
            Me.txtTitolo.Text = dg.FindForm.Name & "." & dg.Name
        End If
        ' Only the current user and the global user can be chosen. The current user is
        ' preselected, so settings are per-user unless the global one is picked.
        With Me.cbUtente
            .Items.Clear()
            .Items.Add(parametriUtente.nomeUtente)
            .Items.Add(Me.ParametriGriglie.GetUtenteGlobale)
        End With
        Me.cbUtente.Text = parametriUtente.nomeUtente

        CustomizeDataGridView()

        ' Both fields must be set before the RICERCA below, because CaricaDati reads dg and the
        ' read-only list.
        Me.dg = dg
        Me.elencoColonneSempreReadOnly = elencoColonneSempreReadOnly
        Me.StartPosition = FormStartPosition.CenterScreen

        ' Any cell edit marks the data as changed by enabling Save.
        AddHandler Me.managerDataGridViewDati.CellValueChanged, AddressOf mainDataGrid_CellValueChanged

        EseguiComando("RICERCA")
    End Sub

    Private Sub form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' While the form is active the grid shows no blank row for new entries.
        dgDati.AllowUserToAddRows = False

    End Sub

    Private Sub form_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

        dgDati.AllowUserToAddRows = True
        'serve per togliere l'ultima riga blank che altrimenti con la perdita del focus mi resta azzurra
        If dgDati.Rows.Count > 0 Then dgDati.Rows(dgDati.Rows.Count - 1).Height = 0

    End Sub

    Private Sub frmParametriGriglie_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    Public Sub PulisciDati()


    End Sub

    ''' <summary>
    ''' Rebuilds the settings from the live state of the source grid, not from saved data. It makes
    ''' one row per column, hidden ones included, using the column's name, DisplayIndex, header
    ''' text, read-only flag, visibility and width. Only the formula comes from ParametriGriglie,
    ''' looked up by user, title and column name.
    ''' </summary>
    Private Sub CaricaDati()

        Dim dtNewRow As DataTable
        Dim drNewRow As DataRow

        dtNewRow = Me.ParametriGriglie.GetEmptyDataTable()

        With dg
            For iColonna As Integer = 0 To .Columns.Count - 1
                drNewRow = dtNewRow.NewRow()
                drNewRow("Utente") = Me.cbUtente.Text
                drNewRow("NomeGriglia") = Me.txtTitolo.Text
                drNewRow("NomeColonna") = .Columns(iColonna).Name
                drNewRow("Posizione") = .Columns(iColonna).DisplayIndex
                drNewRow("EtichettaPersonalizzata") = .Columns(iColonna).HeaderText


                ' Columns in the always read-only list are stored as read-only even when the
                ' source column is editable.
                If Me.elencoColonneSempreReadOnly.Contains(.Columns(iColonna).Name) Then
                    drNewRow("SolaLettura") = True
                Else
                    drNewRow("SolaLettura") = .Columns(iColonna).ReadOnly
                End If

                drNewRow("Visibile") = .Columns(iColonna).Visible
                drNewRow("Larghezza") = .Columns(iColonna).Width
                drNewRow("Formula") = Me.ParametriGriglie.GetFormula(Me.cbUtente.Text, Me.txtTitolo.Text, .Columns(iColonna).Name)
                drNewRow("TS") = DateTime.Now

                dtNewRow.Rows.Add(drNewRow)

            Next
        End With


        ' Replacing the bound table with a new empty one before merging drops rows from any
        ' earlier load, so each RICERCA starts over. Sorting by Posizione lists the rows in the
        ' source grid's display order.
        Me.managerDataGridViewDati.DataTableCollegata = Me.ParametriGriglie.GetEmptyDataTable()
        Me.managerDataGridViewDati.DataTableCollegata.Merge(dtNewRow)
        Me.managerDataGridViewDati.DataTableCollegata.DefaultView.Sort = "Posizione ASC"


        ' The freshly loaded rows match the source grid, so there is nothing to save yet.
        Me.tsbSalva.Enabled = False

    End Sub

    ''' <summary>
    ''' Sends the user, title, read-only list and the bound table to ParametriGriglie.SalvaDati,
    ''' then merges the returned table back so its values and row errors appear in the grid. It
    ''' reports success, and disables Save, only when a table came back and no row has errors.
    ''' </summary>
    Public Function SalvaDati() As Boolean

        Dim dtInvio As DataTable = Nothing

        dtInvio = Me.ParametriGriglie.SalvaDati(Me.cbUtente.Text, Me.txtTitolo.Text, Me.elencoColonneSempreReadOnly, Me.managerDataGridViewDati.DataTableCollegata)
        Me.managerDataGridViewDati.DataTableCollegata.Merge(dtInvio)

        If Not dtInvio Is Nothing And Not Me.managerDataGridViewDati.DataTableCollegata.HasErrors Then
            Me.tsbSalva.Enabled = False
            Return True
        Else
            Return False
        End If

    End Function

    Private Function CheckRules() As Boolean

        Return True

    End Function

    Public Sub ToolStripClick(ByVal sender As Object, ByVal e As EventArgs)

        ' Validate first commits or rejects the cell being edited. If it fails, no command runs.
        If Me.Validate Then EseguiComando(CType(sender, ToolStripItem).Text)

    End Sub

    Public Sub EseguiComando(ByRef comandoRichiesto As String)
        Dim rigaPrecedente As Integer

        ' The text is normalised before matching. Text that matches no case does nothing.
        Select Case FormHelper.ClearAndUpperCaseToolTipText(comandoRichiesto)
            Case "RICERCA"
                Try
                    ' The hourglass cursor is reset on both the normal path and the error path. A
                    ' load failure is shown as a message and leaves the form open.
                    Utilities.CursoreClessidra()
                    CaricaDati()
                    Utilities.CursoreDefault()
                Catch ex As Exception
                    Utilities.CursoreDefault()
                    MsgBox(ex.Message, MsgBoxStyle.Information, Me.Text)
                End Try

            Case "SALVA FORMATO GRIGLIA"
                Utilities.CursoreClessidra()
                rigaPrecedente = Me.dgDati.FirstDisplayedScrollingRowIndex
                ' On success AcceptChanges clears the row states. Setting DialogResult closes the
                ' form when it was opened with ShowDialog.
                If SalvaDati() Then
                    Me.managerDataGridViewDati.DataTableCollegata.AcceptChanges()
                    Utilities.CursoreDefault()
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Utilities.CursoreDefault()
                    ' When rows carry errors the message gives two counts: the changed rows, and
                    ' how many of them failed. For example, "8" changed rows with errors on "2".
                    ' Otherwise a generic message is shown.
                    If Me.managerDataGridViewDati.DataTableCollegata.HasErrors Then
                        Me.managerDataGridViewDati.DisplayValidationErrors()
                        MessageBox.Show("Le variazioni apportate alle " & CStr(Me.managerDataGridViewDati.DataTableCollegata.GetChanges.Rows.Count) & " righe non sono state salvate nel database perchè sono stati riscontrati degli errori su " & CStr(Me.managerDataGridViewDati.DataTableCollegata.GetErrors.Count) & " di esse, per maggiori dettagli verificare le segnalazioni di errore sulle singole righe.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Riscontrati problemi in fase di salvataggio dati, verificare eventuali segnalazioni di errore sulle singole righe.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

            Case "CHIUDI"
                Close()
            Case "SU"
                SuRiga()
            Case "GIU"
                GiuRiga()
        End Select

    End Sub

    Private Sub CustomizeDataGridView()

        LibrocassaFW.DataGridViewStyles.SetTextCellStyle(CType(dgDati.Columns("Utente"), DataGridViewTextBoxColumn), "Utente", 50, "Nome utente", True, 50, "", DataGridViewContentAlignment.MiddleLeft)
        LibrocassaFW.DataGridViewStyles.SetTextCellStyle(CType(dgDati.Columns("NomeGriglia"), DataGridViewTextBoxColumn), "NomeGriglia", 50, "Nome del controllo", True, 50, "", DataGridViewContentAlignment.MiddleLeft)
        LibrocassaFW.DataGridViewStyles.SetTextCellStyle(CType(dgDati.Columns("NomeColonna"), DataGridViewTextBoxColumn), "NomeColonna", 255, "Nome della colonna", True, 120, "", DataGridViewContentAlignment.MiddleLeft)
        LibrocassaFW.DataGridViewStyles.SetNumericCellStyle(CType(dgDati.Columns("Posizione"), DataGridViewTextBoxColumn), "Posizione", 10, "Posizione della colonna", True, 60, 0, DataGridViewContentAlignment.MiddleCenter, True, Nothing, True)
        LibrocassaFW.DataGridViewStyles.SetTextCellStyle(CType(dgDati.Columns("EtichettaPersonalizzata"), DataGridViewTextBoxColumn), "Etichetta", 50, "Titolo della colonna", False, 120, "", DataGridViewContentAlignment.MiddleLeft)
        LibrocassaFW.DataGridViewStyles.SetNumericCellStyle(CType(dgDati.Columns("Larghezza"), DataGridViewTextBoxColumn), "Larghezza", 10, "Larghezza della colonna", False, 60, 0, DataGridViewContentAlignment.MiddleCenter, True, Nothing, True)
        LibrocassaFW.DataGridViewStyles.SetTextCellStyle(CType(dgDati.Columns("Formula"), DataGridViewTextBoxColumn), "Formula", -1, "Formula per il calcolo del valore", False, 120, "", DataGridViewContentAlignment.MiddleLeft)
        LibrocassaFW.DataGridViewStyles.SetTextCellStyle(CType(dgDati.Columns("TS"), DataGridViewTextBoxColumn), "Ultima modifica", -1, "Data ed ora ultima modifica", True, 110, "", DataGridViewContentAlignment.MiddleCenter)

        ' SolaLettura and Visibile are the editable flag columns. The four identifying columns
        ' stay frozen while scrolling sideways. Utente and NomeGriglia are hidden because every
        ' row has the same values for them.
        With dgDati
            .Columns("SolaLettura").HeaderText = "SolaLettura"
            .Columns("SolaLettura").Width = 55
            .Columns("SolaLettura").ReadOnly = False
            .Columns("Visibile").HeaderText = "Visibile"
            .Columns("Visibile").Width = 55
            .Columns("Visibile").ReadOnly = False
            .Columns("Utente").Frozen = True
            .Columns("NomeGriglia").Frozen = True
            .Columns("NomeColonna").Frozen = True
            .Columns("Posizione").Frozen = True
            .Columns("Utente").Visible = False
            .Columns("NomeGriglia").Visible = False
            ' Header sorting is turned off so that row order depends only on Posizione and the
            ' Su/Giu commands.
            For iColonna As Integer = 0 To .Columns.Count - 1
                .Columns(iColonna).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .AllowUserToAddRows = False
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            .RowHeadersWidth = 24
            .AllowUserToOrderColumns = True
        End With

    End Sub

#Region "Gestione Datagrid"

    Private Sub mainDataGrid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

        Me.tsbSalva.Enabled = True

    End Sub

    Private Sub dgDati_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgDati.CellBeginEdit

        Dim nomeColonna As Object = Nothing

        ' The NomeColonna value of the row is checked against the always read-only list. A DBNull
        ' value becomes Nothing, which the list does not contain.
        nomeColonna = Convert.DBNullChecker.CheckDBNullDataGridViewCell(Me.dgDati.Item("NomeColonna", e.RowIndex), Nothing)

        Select Case Me.dgDati.Columns(e.ColumnIndex).Name
            Case "SolaLettura"

                ' For listed columns the SolaLettura flag cannot be edited, which keeps it True as
                ' CaricaDati set it.
                If Me.elencoColonneSempreReadOnly.Contains(nomeColonna) Then
                    e.Cancel = True
                End If

        End Select

    End Sub

    Private Sub dgDati_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDati.CellClick


    End Sub

    Private Sub dgDati_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgDati.CellFormatting

        Dim nomeColonna As Object = Nothing

        nomeColonna = Convert.DBNullChecker.CheckDBNullDataGridViewCell(Me.dgDati.Item("NomeColonna", e.RowIndex), Nothing)

        Select Case Me.dgDati.Columns(e.ColumnIndex).Name
            Case "SolaLettura"
                ' The same listed columns get a grey SolaLettura cell, so the locked flag can be
                ' seen.
                If Me.elencoColonneSempreReadOnly.Contains(nomeColonna) Then
                    e.CellStyle.BackColor = Color.Gainsboro
                End If

        End Select

    End Sub

    Private Sub dgDati_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDati.CellValidated

    End Sub

#Region "Gestione aggiunta/cancellazione righe"

    Private Sub dgDati_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles dgDati.UserDeletedRow

        ' Deleting a row is treated as a change, so Save becomes available.
        Me.tsbSalva.Enabled = True

    End Sub

#End Region

#End Region

#Region "Gestione cambio posizioni"

    ''' <summary>
    ''' With no current row it only beeps. Otherwise it finds the row's index in the grid's bound
    ''' DataTable and uses it on DataTableCollegata, so the two must hold the same rows in the same
    ''' order.
    ''' </summary>
    Private Sub SuRiga()
        If dgDati.CurrentRow Is Nothing Then
            Beep()
        Else
            Dim drw As DataGridViewRow = dgDati.CurrentRow
            Dim indiceDatatable As Integer = CType(dgDati.DataSource, DataTable).Rows.IndexOf(CType(drw.DataBoundItem, DataRowView).Row)
            Dim posizione As Integer = Me.managerDataGridViewDati.DataTableCollegata.Rows(indiceDatatable).Item("Posizione")

            ' Position 0 is already first, so nothing moves.
            If posizione = 0 Then Exit Sub

            Dim dr1 As DataRow = Me.managerDataGridViewDati.DataTableCollegata.Rows(indiceDatatable)
            ' Moving up swaps Posizione with the row one place above. For example, the row at 3
            ' takes 2 and the row at 2 takes 3. If no row holds posizione - 1, nothing moves.
            Dim dr2 As DataRow() = Me.managerDataGridViewDati.DataTableCollegata.Select("Posizione = " & CStr(posizione - 1))
            If dr2.Count > 0 Then
                dr2(0).Item("Posizione") = posizione
                dr1.Item("Posizione") = posizione - 1
                ' Re-sorting the view makes the grid show the swapped order right away.
                Me.managerDataGridViewDati.DataTableCollegata.DefaultView.Sort = "Posizione ASC"
            End If

            ' Save is enabled even when no row held the position above and nothing was swapped.
            Me.tsbSalva.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Moves the current row one place down by swapping Posizione with the row just below, the
    ''' mirror of SuRiga.
    ''' </summary>
    Private Sub GiuRiga()

        If dgDati.CurrentRow Is Nothing Then
            Beep()
        Else
            Dim drw As DataGridViewRow = dgDati.CurrentRow
            Dim indiceDatatable As Integer = CType(dgDati.DataSource, DataTable).Rows.IndexOf(CType(drw.DataBoundItem, DataRowView).Row)
            Dim posizione As Integer = Me.managerDataGridViewDati.DataTableCollegata.Rows(indiceDatatable).Item("Posizione")


            ' Positions loaded from DisplayIndex run from 0 to the row count minus 1. So with 5
            ' rows, the row at position 4 is already last and stays where it is.
            If posizione = Me.managerDataGridViewDati.DataTableCollegata.Rows.Count - 1 Then Exit Sub

            Dim dr1 As DataRow = Me.managerDataGridViewDati.DataTableCollegata.Rows(indiceDatatable)
            Dim dr2 As DataRow() = Me.managerDataGridViewDati.DataTableCollegata.Select("Posizione = " & CStr(posizione + 1))
            If dr2.Count > 0 Then
                dr2(0).Item("Posizione") = posizione
                dr1.Item("Posizione") = posizione + 1
                Me.managerDataGridViewDati.DataTableCollegata.DefaultView.Sort = "Posizione ASC"
            End If

            Me.tsbSalva.Enabled = True

        End If

    End Sub

#End Region

End Class
