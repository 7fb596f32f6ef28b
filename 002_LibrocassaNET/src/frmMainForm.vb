Imports LibrocassaFW

Public Class frmMainForm
    Inherits BaseFormDataGridView


    ' Parametri applicazione
    Private _parametri As New Parametri
    Private _parametriGriglie As New ParametriGriglie
    Private _utenti As New Utenti
    Private _flussiCassa As New FlussiCassa
    Private _codiciIVA As New CodiciIVA
    Private _sottoconti As New Sottoconti

    Private _parametriUtente As ParametriUtente
    Private _parametriAttivazione As ParametriAttivazione
    Private _faseCaricamentoIniziale As Boolean = False


    ' Manager per la gestione del controllo datagridview
    Private managerDataGridViewDati As FormHelper.ManagerControlDataGridView

    ''' <summary>
    ''' Costruttore classe.
    ''' </summary>
    ''' <param name="parametriUtente">Parametri dell'utente corrente.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal parametriUtente As ParametriUtente, ByVal parametriAttivazione As ParametriAttivazione)

        InitializeComponent()

        FormHelper.CentralizeToolStripClickEvents(Me.tsStandardPulsanti, AddressOf Me.ToolStripClick)
        FormHelper.CentralizeMenuStripEvents(Me.MenuStrip, AddressOf Me.MenuItemClick)

        ' Imposto i parametri dell'utente corrente.
        _parametriUtente = parametriUtente
        _parametriAttivazione = parametriAttivazione

        ' Inserisco il nome dell'utente (login) nella barra di stato
        Me.tsslUser.Text = _parametriUtente.nomeUtente

        ' Creo ed inizializzo il manager per la gestione del controllo DataGridView.
        Me.managerDataGridViewDati = New FormHelper.ManagerControlDataGridView(Me.dgDati)
        Me.managerDataGridViewDati.DataTableCollegata = Me._flussiCassa.GetEmptyDataTable()


        ' Effettuo la personalizzazione del datagridview
        Me.CustomizeDataGridView()

        ' Imposta variabile di stato
        _faseCaricamentoIniziale = True

        ' Carica i valori degli anni
        With Me.tscAnno
            .Items.Add(Now.Year - 3).ToString()
            .Items.Add(Now.Year - 2).ToString()
            .Items.Add(Now.Year - 1).ToString()
            .Items.Add(Now.Year).ToString()
            .Items.Add(Now.Year + 1).ToString()
            .Items.Add(Now.Year + 2).ToString()
            .Items.Add(Now.Year + 3).ToString()

            .SelectedIndex = 3
        End With


        ' Carica i valori dei mesi.
        With Me.tscMese
            .Items.Add("Gennaio")
            .Items.Add("Febbraio")
            .Items.Add("Marzo")
            .Items.Add("Aprile")
            .Items.Add("Maggio")
            .Items.Add("Giugno")
            .Items.Add("Luglio")
            .Items.Add("Agosto")
            .Items.Add("Settembre")
            .Items.Add("Ottobre")
            .Items.Add("Novembre")
            .Items.Add("Dicembre")

            .SelectedIndex = Now.Month - 1
        End With

        ' Azzera totali a video
        Me.txtEntratePrec.NumericValue = 0
        Me.txtUscitePrec.NumericValue = 0
        Me.txtEntrateMese.NumericValue = 0
        Me.txtUsciteMese.NumericValue = 0
        Me.txtSaldoMese.NumericValue = 0
        Me.txtEntrateTot.NumericValue = 0
        Me.txtUsciteTot.NumericValue = 0
        Me.txtSaldoTot.NumericValue = 0

        'Imposta il numero de iposti presenti su questa tabella (proveniente dalle regole generali)
        'in tutte le textbox di debito e credito così ho un formato che rispecchia le impostazioni generali.
      Me.txtEntratePrec.NumeroDecimali = _parametriUtente.numeroDecimaliImporti
      Me.txtUscitePrec.NumeroDecimali = _parametriUtente.numeroDecimaliImporti
      Me.txtEntrateMese.NumeroDecimali = _parametriUtente.numeroDecimaliImporti
      Me.txtUsciteMese.NumeroDecimali = _parametriUtente.numeroDecimaliImporti
      Me.txtSaldoMese.NumeroDecimali = _parametriUtente.numeroDecimaliImporti
      Me.txtEntrateTot.NumeroDecimali = _parametriUtente.numeroDecimaliImporti
      Me.txtUsciteTot.NumeroDecimali = _parametriUtente.numeroDecimaliImporti
      Me.txtSaldoTot.NumeroDecimali = _parametriUtente.numeroDecimaliImporti

        ' Carica i parametri dell'utente corrente.
        Me.CaricaParametriUtente()

        ' Carica i valori dei sottoconti.
        CaricaSottoconti(Me.tscSottoconto.ComboBox)

        AddHandler Me.managerDataGridViewDati.TableNewRow, AddressOf mainDataTable_TableNewRow
        AddHandler Me.managerDataGridViewDati.TableRowChanged, AddressOf mainDataTable_RowChanged
        AddHandler Me.managerDataGridViewDati.TableRowChanging, AddressOf mainDataTable_RowChanging

        AddHandler Me.managerDataGridViewDati.CellValueChanged, AddressOf Me.mainDataGrid_CellValueChanged
        AddHandler Me.managerDataGridViewDati.UserDeletedRow, AddressOf Me.mainDataGrid_UserDeletedRow

        ' Imposta variabile di stato
        _faseCaricamentoIniziale = False

        ' Massimizza la finestra.
        Me.WindowState = FormWindowState.Maximized

      ' Carica subito i dati
      Me.EseguiComando("AGGIORNA")

    End Sub

    ''' <summary>
    ''' Carica i parametri dell'utente corrente.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CaricaParametriUtente()

        _parametriUtente.sottocontoProposto = _parametri.GetValore(_parametriUtente.nomeUtente, "Sottoconto proposto", "")
        _parametriUtente.contropartitaProposta = _parametri.GetValore(_parametriUtente.nomeUtente, "Contropartita proposta", "")
        _parametriUtente.codiceIVAProposto = _parametri.GetValore(_parametriUtente.nomeUtente, "CodiceIVA proposto", "")

    End Sub

    ''' <summary>
    ''' Carica i dati
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function CaricaDati() As Boolean

        Try
            ' Mostra cursore clessidra.
            Utilities.CursoreClessidra()

            ' Svuota dati.
            Me.managerDataGridViewDati.DataTableCollegata.Rows.Clear()

            ' Carica i dati nella griglia.
            Me.managerDataGridViewDati.DataTableCollegata.Merge(Me._flussiCassa.GetDataByCampiRicerca(Me.tscAnno.Text,
                                                                                                     (Me.tscMese.SelectedIndex + 1),
                                                                                                     Me.tscSottoconto.ComboBox.SelectedValue))

            Me.AggiornaTotali()

            ' Rimette a default il cursore
            Utilities.CursoreDefault()

            Return True

        Catch ex As Exception

            ' Rimette a default il cursore.
            Utilities.CursoreDefault()

            ' Segnala l'errore.
            Beep()
            MsgBox(ex.Message, MsgBoxStyle.Information, Me.Text)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Salva le modifiche sul database.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function SalvaDati() As Boolean
        Dim dstResult As DataTable

        ' Verifica se sono state apportate delle modifiche al datatable
        If (Not (Me.managerDataGridViewDati.DataTableCollegata.GetChanges Is Nothing)) Then

            ' *********************************************************
            ' Verifico la presenza di eventuali errori
            ' *********************************************************
            ' Rimuovo tutti i precedenti errori presenti sui record
            Me._flussiCassa.RemoveAllErrors()


            ' *********************************************************************************************************************
            ' Verifico autorizzazione all'utilizzo del programma in base numero di postazioni e scadenza contratto di assistenza
            ' *********************************************************************************************************************
            Dim requestedFunctionality As String = ""
            If (Not Utilities.IsAutorizzatoSave(_parametriAttivazione, requestedFunctionality, Now.Date, True, Me.Text, True)) Then
                Return False
            End If

            ' Salva le modifiche apportate
            dstResult = New DataTable
            dstResult = Me._flussiCassa.SalvaDati(Me.managerDataGridViewDati.DataTableCollegata.GetChanges, _parametriUtente.nomeUtente)

            ' Effettua il merge del risultato
            Me.managerDataGridViewDati.DataTableCollegata.Merge(dstResult)

            ' Verifica se ci sono stati errori in fase di salvataggio dei dati.
            If (Not dstResult Is Nothing And Not Me.managerDataGridViewDati.DataTableCollegata.HasErrors) Then

                ' Salvataggio effettuato correttamente, accetto le modifiche.
                Me.managerDataGridViewDati.DataTableCollegata.AcceptChanges()

                ' Aggiorna i totali
                Me.AggiornaTotali()

                Return True

            Else

                ' Attiva pulsante annullamento errori
                Me.tsbAnnullaErrori.Visible = Me.managerDataGridViewDati.DataTableCollegata.HasErrors

                ' Si sono verificati degli errori.
                If (Me.managerDataGridViewDati.DataTableCollegata.HasErrors) Then

                    ' Carica i messaggi di errore nei relativi controlli
                    Me.managerDataGridViewDati.DisplayValidationErrors()

                    ' Mostra messaggio avviso errore.
                    MessageBox.Show("Le variazioni apportate alle " &
                                    Me.managerDataGridViewDati.DataTableCollegata.GetChanges.Rows.Count &
                                    " righe non sono state salvate nel database perchè sono stati riscontrati degli errori su " &
                                    (From r In Me.managerDataGridViewDati.DataTableCollegata.GetErrors
                                    Select r).Count.ToString() &
                                    " di esse, per maggiori dettagli verificare le segnalazioni di errore sulle singole righe.",
                                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else

                    ' Mostra il messaggio generico.
                    MessageBox.Show("Riscontrati problemi in fase di salvataggio dati, verificare eventuali segnalazioni di errore sulle singole righe.",
                                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

                ' Non è stato possibile salvare tutte le modifiche rispetto all'ultima operazione di salvataggio eseguita.
                Return False
            End If

        Else
            ' La tabella cache è uguale a quella in visualizzazione, quindi non ci sono variazioni da salvare.
            Return True
        End If
    End Function

    Private Sub ToolStripClick(ByVal sender As Object, ByVal e As EventArgs)

        If Me.Validate Then
            Dim tsClicked As ToolStripItem = DirectCast(sender, ToolStripItem)
            EseguiComando(tsClicked.Text)
        End If

    End Sub

    Sub MenuItemClick(ByVal sender As Object, ByVal e As EventArgs)
        If Me.Validate Then
            Dim mnuClicked As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
            EseguiComando(mnuClicked.Text)
        End If
    End Sub

  Public Sub EseguiComando(ByRef comandoRichiesto As String)

    Select Case FormHelper.ClearAndUpperCaseToolTipText(comandoRichiesto)

      Case "AGGIORNA"

        ' Aggiorna le informazioni
        Me.CaricaDati()

        ' Disabilita pulsante salvataggio modifiche.
        Me.tsbSalva.Enabled = False

      Case "SALVA"

        ' Mostra cursore clessidra
        Utilities.CursoreClessidra()

        ' Salva i dati
        If (Me.SalvaDati) Then
          ' Disabilita pulsante salvataggio modifiche.
          Me.tsbSalva.Enabled = False
        End If

        ' Mostra cursore default
        Utilities.CursoreDefault()

      Case "STAMPA"

        ' Verifica se sono presenti delle modifiche, nel caso vengono salvate
        If (Me.SalvaDati()) Then

          ' Disabilita pulsante salvataggio modifiche.
          Me.tsbSalva.Enabled = False

          ' Stampo in base all'impostazione precedente
          Me.Stampa()

        Else
          ' Si sono verificati problemi in fase di salvataggio, Salvataggio dati annullato
          Exit Sub

        End If

      Case "UNDO"

        ' Annulla le modifiche nelle righe che contengono errori
        Me.managerDataGridViewDati.RejectChangesOnRowWithErrors()

        If Not Me.managerDataGridViewDati.DataTableCollegata.HasErrors Then
          ' Se non ci sono più errori, reimposta la larghezza delle intestazioni di riga.
          Me.dgDati.RowHeadersWidth = 24
        End If

        ' Si sono verificati degli errori.
        Me.tsbAnnullaErrori.Visible = Me.managerDataGridViewDati.DataTableCollegata.HasErrors

      Case "CHIUDI"

        Me.Close()

      Case "GESTIONE DATI LICENZA"

        Me.GestioneDatiLicenza()

      Case "SCARICA AGGIORNAMENTI"

        Me.Aggiornamenti()

      Case "AVVIA SOFTWARE DI TELEASSISTENZA"

        Me.Teleassistenza()

      Case "OPZIONI GENERALI ..."

        If Me.SalvaDati() Then

          Me.tsbSalva.Enabled = False

          Me.OpzioniGenerali()

        Else
          ' Si sono verificati problemi in fase di salvataggio, Salvataggio dati annullato
          Exit Sub
        End If

      Case "OPZIONI UTENTE CORRENTE"

        Me.ImpostaParametriUtente()

      Case "MODIFICA PASSWORD UTENTE CORRENTE"

        Me.CambiaPassword()

      Case "MANUALE LIBROCASSANET"

        Dim pathManuale As String = Utilities.PathCombine(System.AppDomain.CurrentDomain.BaseDirectory, "Manuale - LibrocassaNET.doc")
        If IO.File.Exists(pathManuale) Then
          Process.Start(pathManuale)
        Else
          Beep()
          MsgBox(String.Format("Impossibile trovare il file {0}.", pathManuale), MsgBoxStyle.Information, Me.Text)
        End If

      Case "PANNELLO DI CONTROLLO"

        Process.Start("Control.exe")

      Case "INFORMAZIONI SU ..."

        Me.About()

      Case Else


    End Select

  End Sub

    Private Sub CustomizeDataGridView()

        DataGridViewStyles.SetTextCellStyle(CType(Me.dgDati.Columns("ID"), DataGridViewTextBoxColumn), "ID", -1, "ID della riga", True, 60, "", DataGridViewContentAlignment.MiddleLeft)
        DataGridViewStyles.SetTextCellStyle(CType(Me.dgDati.Columns("Operazione"), DataGridViewTextBoxColumn), "Descrizione operazione", 255, "Descrizione dell'operazione", False, 280, "", DataGridViewContentAlignment.MiddleLeft)
        DataGridViewStyles.SetTextCellStyle(CType(Me.dgDati.Columns("NumeroDoc"), DataGridViewTextBoxColumn), "Doc. rifer.", 50, "Documento di riferimento", False, 90, "", DataGridViewContentAlignment.MiddleLeft)
        DataGridViewStyles.SetTextCellStyle(CType(Me.dgDati.Columns("Utente"), DataGridViewTextBoxColumn), "Utente", 50, "Nome utente che ha eseguito l'operazione", True, 70, "", DataGridViewContentAlignment.MiddleLeft)
        DataGridViewStyles.SetTextCellStyle(CType(Me.dgDati.Columns("TS"), DataGridViewTextBoxColumn), "Ultima modifica", -1, "Data ed ora ultima modifica", True, 110, "", DataGridViewContentAlignment.MiddleCenter)

        Me.GenerateDataGridViewDateColumn()
        Me.GenerateDataGridViewTextBoxNumericColumn()
        Me.GenerateDataGridViewComboBoxColumn()

        ' Ripristino le impostazioni precedentemente salvate.
        Me._parametriGriglie.ApplicaCustomSettingsDataGridView(_parametriUtente.nomeUtente, Me.dgDati, Me.Name & "." & Me.dgDati.Name)

        ' Modifica alcuni settings che non era possibile effettuare a priori
        Me.dgDati.AllowUserToAddRows = True

        Me.dgDati.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

        Me.dgDati.RowHeadersWidth = 24

        ' Ordinamento abilitato sull'utente.
        Me.dgDati.AllowUserToOrderColumns = True

    End Sub

    Private Sub CustomizeDisplayIndexColumns()

        Me.dgDati.Columns("Utente").DisplayIndex = 9

    End Sub

    Public Sub GenerateDataGridViewDateColumn()

        Dim dateColumn As LibrocassaFW.DataGridViewDateColumn = Nothing
        Dim currentColumnIndex As Integer

        currentColumnIndex = Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("DataReg"))
        Me.dgDati.Columns.RemoveAt(Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("DataReg")))
        dateColumn = New DataGridViewDateColumn()
        With dateColumn
            .DataPropertyName = "DataReg"
            .HeaderText = "Data di reg."
            .Name = "DataReg"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 90
            .ToolTipText = "Inserire la data di registrazione"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = False
        End With
        Me.dgDati.Columns.Insert(currentColumnIndex, dateColumn)

        currentColumnIndex = Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("DataDoc"))
        Me.dgDati.Columns.RemoveAt(Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("DataDoc")))
        dateColumn = New DataGridViewDateColumn()
        With dateColumn
            .DataPropertyName = "DataDoc"
            .HeaderText = "Data doc."
            .Name = "DataDoc"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 90
            .ToolTipText = "Inserire la data del documento di riferimento"
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = False
        End With
        Me.dgDati.Columns.Insert(currentColumnIndex, dateColumn)

    End Sub

    Private Sub GenerateDataGridViewComboBoxColumn()

        Dim currentColumnIndex As Integer
        Dim columnCombobox As DataGridViewComboBoxColumn

        currentColumnIndex = Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("Sottoconto"))
        Me.dgDati.Columns.RemoveAt(currentColumnIndex)
        columnCombobox = New DataGridViewComboBoxColumn()
        With columnCombobox
            .DataSource = Me._sottoconti.GetElencoSottoconti
            .DataPropertyName = "Sottoconto"
            .ValueMember = "Sottoconto"
            .DisplayMember = "Descrizione"
            .HeaderText = "Conto"
            .Name = "Sottoconto"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 90
            .FlatStyle = FlatStyle.Flat
            .ToolTipText = "Selezionare il conto movimentato"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With
        Me.dgDati.Columns.Insert(currentColumnIndex, columnCombobox)

        currentColumnIndex = Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("CodiceIVA"))
        Me.dgDati.Columns.RemoveAt(currentColumnIndex)
        columnCombobox = New DataGridViewComboBoxColumn()
        With columnCombobox
            .DataSource = Me._codiciIVA.GetElencoCodiciIVAAllowEmpty()
            .DataPropertyName = "CodiceIVA"
            .ValueMember = "CodiceIVA"
            .DisplayMember = "DescrizioneIVA"
            .HeaderText = "I.V.A."
            .Name = "CodiceIVA"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 90
            .FlatStyle = FlatStyle.Flat
            .ToolTipText = "Selezionare la tipologia di IVA"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With
        Me.dgDati.Columns.Insert(currentColumnIndex, columnCombobox)

        currentColumnIndex = Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("Contropartita"))
        Me.dgDati.Columns.RemoveAt(currentColumnIndex)
        columnCombobox = New DataGridViewComboBoxColumn()
        With columnCombobox
            .DataSource = Me._sottoconti.GetElencoSottocontiAllowEmpty("")
            .DataPropertyName = "Contropartita"
            .ValueMember = "Sottoconto"
            .DisplayMember = "Descrizione"
            .HeaderText = "Contropartita"
            .Name = "Contropartita"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 90
            .FlatStyle = FlatStyle.Flat
            .ToolTipText = "Selezionare la contropartita"
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            .SortMode = DataGridViewColumnSortMode.Automatic
        End With
        Me.dgDati.Columns.Insert(currentColumnIndex, columnCombobox)

    End Sub

    Public Sub GenerateDataGridViewTextBoxNumericColumn()

        Dim currentColumnIndex As Integer
        Dim columnTextbox As DataGridViewTextBoxNumericColumn

        currentColumnIndex = Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("Entrate"))
        Me.dgDati.Columns.RemoveAt(Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("Entrate")))
        columnTextbox = New DataGridViewTextBoxNumericColumn()
        With columnTextbox
            .DataPropertyName = "Entrate"
            .HeaderText = "Entrate"
            .Name = "Entrate"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 110
            .ToolTipText = "Importo Entrate."
            .NumeroDecimali = _parametriUtente.numeroDecimaliImporti
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = False
            .DefaultCellStyle.BackColor = Color.White
        End With
        Me.dgDati.Columns.Insert(currentColumnIndex, columnTextbox)

        currentColumnIndex = Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("Uscite"))
        Me.dgDati.Columns.RemoveAt(Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("Uscite")))
        columnTextbox = New DataGridViewTextBoxNumericColumn()
        With columnTextbox
            .DataPropertyName = "Uscite"
            .HeaderText = "Uscite"
            .Name = "Uscite"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 110
            .ToolTipText = "Importo Uscite."
            .NumeroDecimali = _parametriUtente.numeroDecimaliImporti
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = False
            .DefaultCellStyle.BackColor = Color.White
        End With
        Me.dgDati.Columns.Insert(currentColumnIndex, columnTextbox)

        currentColumnIndex = Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("Imponibile"))
        Me.dgDati.Columns.RemoveAt(Me.dgDati.Columns.IndexOf(Me.dgDati.Columns("Imponibile")))
        columnTextbox = New DataGridViewTextBoxNumericColumn()
        With columnTextbox
            .DataPropertyName = "Imponibile"
            .HeaderText = "Imponibile"
            .Name = "Imponibile"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Width = 110
            .ToolTipText = "Totale imponibile del documento."
            .NumeroDecimali = _parametriUtente.numeroDecimaliImporti
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ReadOnly = False
            .DefaultCellStyle.BackColor = Color.White
        End With
        Me.dgDati.Columns.Insert(currentColumnIndex, columnTextbox)

    End Sub

    Private Sub mainDataGrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        ' Abilita pulsante salvataggio modifiche.
        Me.tsbSalva.Enabled = True

    End Sub

    Public Sub mainDataGrid_UserDeletedRow(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs)

        ' Abilita pulsante salvataggio modifiche.
        Me.tsbSalva.Enabled = True

    End Sub


  Private Sub mainDataTable_TableNewRow(ByVal sender As Object, ByVal e As System.Data.DataTableNewRowEventArgs)

    ' Inizio l'editing della nuova riga
    e.Row.BeginEdit()

    ' *** PROPOSIZIONE CAMPI CON DATI DI DEFAULT ***

    ' *** ID DELLA RIGA (PROGRESSIVO CONTATORE) ***

    ' Cerco il nuovo numero progressivo in base al massimo numero progressivo presente sul DataBase.
    ' NOTA: in regole generali il contatore non deve essere aggiornato automaticamente in quanto potrebbe subire variazioni in seguito alla cancellazione di alcuni soggetti.
    ' Viene comunque usato come riferimento nel caso in cui non sia stato ancora settato per un qualsiasi cliente inserito a mano da tastiera.

    ' Estraggo il valore contenuto all'interno delle regole generali riferite al contatore e controllo se è maggiore del massimo progressivo presente sul datbase, in questo caso posso utilizzare
    ' il seguente numero progressivo (valore regole generali) + 1. Questo viene effettuato nella conditionalExpression in caso contrario mi salvo un nuovo contatore
    ' con valore il massimo numero progressivo del database.

    ' Ho la possibilità di non mantenere aggiornato il contatore nelle regole generali, in questo caso il codice mantiene comunque il contatore aggiornato e le regole viene utilizzato
    ' al primo reperimento primaDiDataTable. (TEST 0000000037)


    ' Torno alla cache precedente in quanto nel database e nelle regole generali viene aggiornato sempre il contatore (TEST 0000000078)
    Dim proposedID As Integer = Me._parametri.GetAndReserveValoreNumeratore(Me._parametri.GetUtenteGlobale, "ProgressivoID", Me._flussiCassa.GetMaxID())

    ' La "+ 1" è in sintesi un riservamento del contatore.
    e.Row("ID") = proposedID + 1


    ' *** PROPOSIZIONE DATA DI REGISTRAZIONE (DATAREG) ***

    e.Row("DataReg") = Now.Date

    ' *** DATA PROPOSTA CASH FLOW (SOTTOCONTO) ***
    e.Row("Sottoconto") = _parametriUtente.sottocontoProposto

    ' *** PROPOSIZIONE DESCRIZIONE CASH FLOW (OPERAZIONE) ***

    e.Row("Operazione") = ""

    ' *** NOME UTENTE ***

    e.Row("Utente") = _parametriUtente.nomeUtente

    ' *** ENTRATE ***

    e.Row("Entrate") = 0

    ' *** USCITE ***

    e.Row("Uscite") = 0

    ' *** IMPONIBILE ***

    e.Row("Imponibile") = 0


    ' *** PROPOSIZIONE CODICE IVA ***

    e.Row("CodiceIVA") = _parametriUtente.codiceIVAProposto

   
    ' *** PROPOSIZIONE CONTROPARTITA ***

    e.Row("Contropartita") = _parametriUtente.contropartitaProposta

    ' Salvo le modifiche
    e.Row.EndEdit()

  End Sub

    Private Sub mainDataTable_RowChanging(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)

        ' ###############################################################################
        ' ###############################################################################
        ' ###############################################################################
        '  Eventuale codice validazione o di business delle variazioni apportate prima delle ultime modifiche sul db.
        ' ###############################################################################
        ' ###############################################################################
        ' ###############################################################################

    End Sub

    Private Sub mainDataTable_RowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)

        ' ###############################################################################
        ' ###############################################################################
        ' ###############################################################################
        '  Eventuale codice validazione o di business delle variazioni apportate dopo le ultime modifiche sul db.
        ' ###############################################################################
        ' ###############################################################################
        ' ###############################################################################

        ' Verifico che la nuova riga non abbia data vuota, in questo caso elimino la nuova riga, non verranno quindi proposti valori di default all'utente
        If e.Action = DataRowAction.Add Then

            If (Not IsDate(e.Row.Item("DataReg"))) Then

                Dim dtCache As DataTable = CType(sender, DataTable)

                dtCache.Rows.Remove(e.Row)

            End If

        End If

    End Sub

    Private Sub dgDati_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDati.RowValidated

    Me.AggiornaTotali()

  End Sub

    Private Sub dgDati_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles dgDati.UserDeletedRow

    Me.AggiornaTotali()

    ' Abilita pulsante salvataggio modifiche.
    Me.tsbSalva.Enabled = True

  End Sub

    ''' <summary>
    ''' Gestisce gli eventi dei pulsanti della Toolbar dell'oggetto Datagridview
    ''' </summary>
    ''' <param name="sender">Oggetto sorgente</param>
    ''' <param name="buttonText">Testo del pulsante</param>
    ''' <remarks></remarks>
    Private Sub tdgvDati_PressedControlButton(ByVal sender As Object, ByVal buttonText As String) Handles tdgvDati.PressedControlButton

        Select Case buttonText

            Case "Elimina"

                ' Abilita pulsante salvataggio modifiche.
                Me.tsbSalva.Enabled = True

            Case "Imposta"

                ' Variabile d'appoggio per identificare la tabella all'interno delle regole della procedura
                Dim identificativo As String = Me.Name & "." & Me.dgDati.Name

                ' Apetura frmParametriGrid
                Dim frmParGrid As frmParametriGrid

                ' Work aroud mouse cursor
                Utilities.CursoreClessidra()

                ' Mostra form parametri griglia
                ' (Le colonne ID - Utente - TS devono essere sempre nascoste ed intoccabili)
                frmParGrid = New frmParametriGrid(_parametriUtente,
                                                  _parametriAttivazione,
                                                  Me.dgDati,
                                                  identificativo,
                                                  New List(Of String)(New String() {"ID",
                                                                                    "Utente",
                                                                                    "TS"}))

                ' Work aroud mouse cursor
                Utilities.CursoreDefault()

                If frmParGrid.ShowDialog(Me) = DialogResult.OK Then

                    ' Applica le costumizzazione al datagridview principale
                    Me._parametriGriglie.ApplicaCustomSettingsDataGridView(_parametriUtente.nomeUtente, Me.dgDati, identificativo)

                End If
                frmParGrid.Dispose()

        End Select

    End Sub

    Private Sub CaricaSottoconti(ByRef cb As ComboBox)

        Dim dtValues As DataTable

        ' Carica i valori presenti all'interno della tabella.
        dtValues = Me._sottoconti.GetElencoSottocontiAllowEmpty("Tutti")

        ' Imposta l'origine dati della combobox.
        cb.DataSource = dtValues

        ' Imposta il valore che verrà restitutito nella combobox.
        cb.ValueMember = "Sottoconto"

        ' Imposta il valore che verrà visualizzato all'interno della combobox.
        cb.DisplayMember = "Descrizione"

        ' Seleziona il primo valore della lista.
        If (cb.Items.Count > 0) Then
            cb.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Mostra la form per la gestione codici seriale.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GestioneDatiLicenza()

        Dim rh As New RegistrationHelper()
        rh.MostraCodiciAttivazione(_parametriAttivazione)
        rh = Nothing

    End Sub

    ''' <summary>
    ''' Scarica e installa gli aggiornamenti. Viene scaricato il file MSI su una cartella temporanea, questa opzione migliora il senso di feedback con l'utente e risolve
    ''' l'issue del prompt per l'overwrite del filw.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Aggiornamenti()

        ' Prima di effettuare il download, verifico che il periodo di teleassistenza annuale non sia scaduto
        If (Not _parametriAttivazione.Matricola = 0) Then

            ' Provo ad effettuare la registrazione per verificare che la teleassistenza sia ancora attiva
            Dim rh As New RegistrationHelper
            Dim errorMessage As String = ""
            If (Not rh.AggiornaCodiciAttivazione(_parametriAttivazione, errorMessage)) Then

                Beep()
                If MsgBox(errorMessage & vbCrLf & vbCrLf & "Si desidera proseguire ugualmente con il download degli aggiornamenti?",
                          MsgBoxStyle.Information Or MsgBoxStyle.YesNoCancel,
                          "Comando 'Scarica aggiornamenti'") <> MsgBoxResult.Yes Then
                    rh = Nothing
                    Exit Sub
                End If
            End If

            ' Azzero la variabile
            rh = Nothing

        End If

        ' *********************************************************************************
        ' * L'utente ha già ceracto gli aggiornamenti o è in teleassistenza attiva annuale.
        ' *********************************************************************************

        Dim nomeImpostazione As String = "Comando download aggiornamenti"
        Dim valoreImpostazione As String = ""

        ' Verifico se esiste un'impostazione specifica per l'utente corrente
        If _parametri.GetValoreUtenteOGlobale(Utilities.GetClientName, nomeImpostazione, valoreImpostazione, "", True, "") Then

            ' Scarico l'aggiornamento in modalità asincrona
            Me.DownloadAsyncrono(valoreImpostazione, True, True, True, True, "Download ed installazione degli ultimi aggiornamenti", "", False, False)

        End If

    End Sub

    Private Sub OpzioniGenerali()

        Dim frmOpz As frmOpzioni

        ' Verifica se l'utente è di tipo amministrativo oppure è l'utente generale.
        If (Not Me._utenti.GetTipologiaUtente(_parametriUtente.nomeUtente) = Utenti.TipologieUtenti.amministratori) And _
           (Not _parametriUtente.nomeUtente = "admin") Then

            Beep()
            MsgBox("L'accesso alle tabelle generali è consentito solo per gli utenti di tipo amministrativo oppure per l'utente speciale 'admin'.", MsgBoxStyle.Information, "LibrocassaNET")
            Exit Sub
        End If

        frmOpz = New frmOpzioni(_parametriUtente)

        If (frmOpz.ShowDialog() = DialogResult.OK) Then

            ' Ricarica i valori dei sottoconti
            CaricaSottoconti(Me.tscSottoconto.ComboBox)

        End If
        frmOpz.Dispose()

    End Sub

    Private Sub ImpostaParametriUtente()

        ' Apre la form.
        Dim frmOpzioniRif As New frmOpzioniRiferimenti(_parametriUtente)

        ' Imposta i dati nei controlli.
        frmOpzioniRif.CaricaDati()

        ' Mostra la form.
        If (frmOpzioniRif.ShowDialog() = DialogResult.OK) Then

            ' Ricarica i valori dei parametri.
            CaricaParametriUtente()

        End If
        frmOpzioniRif.Dispose()

    End Sub

    Private Sub About()
        Dim frmAbt As frmAbout

        frmAbt = New frmAbout(_parametriAttivazione)
        frmAbt.ShowDialog()
        frmAbt.Dispose()
    End Sub


    ''' <summary>
    ''' Scarica un file in modalità asyncrona, restituisce subito il controllo all'applicazione. E' inoltre possibile specificare alcune opzioni post-download
    ''' come l'avvio automatico in modalità installazione a runtime del programma.
    ''' </summary>
    ''' <param name="nomeFileRemoto">Path completo del file remoto da scaricare</param>
    ''' <param name="sovrascrivi">True se il file deve sovrascrivere l'eventuale file esistente, False altrimenti</param>
    ''' <param name="autoStart">True se il file deve essere avviato automaticamente dopo lo scaricamento, False in caso contrario.</param>
    ''' <param name="autoRun">True se il file deve essere avviato automaticamente dopo lo scaricamento (con autoStart = True) e viene avviato automaticamente, False altrimenti.</param>
    ''' <param name="closeApplicationBeforeStart">True se la form frmMainForm deve venire chiusa prima dello scaricamento</param>
    ''' <param name="titoloDownload">Titolo da visualizzare nella barra del download della form dedicata.</param>
    ''' <param name="autoRunParameters">Eventuali parametri da utilizzare in caso di autorun</param>
    ''' <param name="autoCloseAfterDownload">True se la finestra di download deve venire chiusa automaticamente al termine del download, False in caso contrario.</param>
    ''' <param name="showModal">Mostra la finestra di download in modo modale.</param>
    ''' <remarks></remarks>
    Private Function DownloadAsyncrono(ByVal nomeFileRemoto As String, _
                                       ByVal sovrascrivi As Boolean, _
                                       ByVal autoStart As Boolean, _
                                       ByVal autoRun As Boolean, _
                                       ByVal closeApplicationBeforeStart As Boolean, _
                                       Optional ByVal titoloDownload As String = "", _
                                       Optional ByVal autoRunParameters As String = "", _
                                       Optional ByVal autoCloseAfterDownload As Boolean = False, _
                                       Optional ByVal showModal As Boolean = False) As AsyncDownloader.downloadStates

        ' Provo a mettere il mouse a clessidra, nel caso Application.doevents() possa cliccare con il mouse su un bottone già cliccato
        Utilities.CursoreClessidra()

        ' Mostra la form di download
        Dim asd As AsyncDownloader = New AsyncDownloader(nomeFileRemoto, Utilities.PathCombine(System.Windows.Forms.Application.StartupPath, "Temp\" & System.IO.Path.GetFileName(nomeFileRemoto)), sovrascrivi, autoStart, autoRun, closeApplicationBeforeStart, Me, titoloDownload, autoRunParameters, autoCloseAfterDownload)
        Utilities.CursoreDefault()

        If (showModal) Then

            ' Questo metodo è utile nel caso in cui la frmMainForm deve eventualmente essere chiusa caso di download
            ' di un aggiornamento, non verrà possibile azionare nuovamente download asyncrono
            asd.ShowDialog()
            asd.Dispose()

        Else

            ' Con il metodo Show otterremo nuovamente il controllo della frmMainForm quando viene invocata l'apertura del metodo DownloadAsyncrono
            asd.Show()

        End If

        Return asd.downloadState

    End Function


    ''' <summary>
    ''' Avvia sessione di teleassistenza
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Teleassistenza()

        Dim outputFileName As String
        Dim outputPathName As String

        ' Verifico che la directory di download sia presente, altrimenti la creo
        Dim outputFolderName As String = Utilities.PathCombine(System.Windows.Forms.Application.StartupPath, "Temp")
        If Not IO.Directory.Exists(outputFolderName) Then
            IO.Directory.CreateDirectory(outputFolderName)
        End If

        ' Reperisco il link di download per il software di teleassistenza
        outputFileName = ""
        outputPathName = ""
        _parametri.GetValoreUtenteOGlobale(_parametri.GetUtenteGlobale, "Comando teleassistenza", outputFileName, outputPathName, False, "")

        ' Scarico l'ultimo aggiornamento disponibile (Ammyy)
        Utilities.CursoreClessidra()
        Dim pathAndFile As String = Utilities.PathCombine(outputFolderName, System.IO.Path.GetFileName(outputFileName))
        Dim asd As AsyncDownloader = New AsyncDownloader(outputFileName, pathAndFile, True, True, True, False, Me, "Download software teleassistenza Ammyy", "", False)
        Utilities.CursoreDefault()

        ' Questo metodo è utile nel caso in cui la form Main deve eventualmente essere chiusa caso di download
        ' di un aggiornamento, non verrà possibile azionare nuovamente download asyncrono
        asd.ShowDialog()
        asd.Dispose()


    End Sub


    Private Sub CambiaPassword()

        Dim frmChangePsw As frmChangePassword
        Dim newPassword As String

        ' Form cambio password utente.
        frmChangePsw = New frmChangePassword(_parametriUtente)

        ' Verifica se l'utente ha cliccato il pulsante "OK".
        If (frmChangePsw.ShowDialog() = DialogResult.OK) Then

            ' Effettua il salvataggio della nuova password dell'utente.
            newPassword = frmChangePsw.txtNewPassword.Text
            If (Me._utenti.SetPassword(_parametriUtente.nomeUtente, newPassword) = 1) Then
                ' La modifica della password è andata a buon fine: è la password dell'utente corrente.
                _parametriUtente.password = newPassword
                Beep()
                MsgBox(String.Format("La modifica della password per l'utente {0} è stata eseguita con successo.", _parametriUtente.nomeUtente), MsgBoxStyle.Information, Me.Text)
            Else
                ' Si sono verificati problemi nella modifica della password.
                Beep()
                MsgBox(String.Format("La modifica della password per l'utente {0} è stata eseguita con ERRORI.", _parametriUtente.nomeUtente), MsgBoxStyle.Information, "ATTENZIONE!")
            End If

        End If
        frmChangePsw.Dispose()

    End Sub

    Private Sub AggiornaTotali()

        Dim DtaDaAnnoPrecedente As Date?
        Dim DtaDaMeseCorrente As Date?
        Dim DtaAMeseCorrente As Date?
        Dim EntrateAnnoPrec, UsciteAnnoPrec As Decimal
        Dim EntrateMese, UsciteMese As Decimal
        Dim currentRow As DataRow

        ' **************************
        ' * PERIODI
        ' **************************

        DtaDaAnnoPrecedente = New Date(CInt(Me.tscAnno.Text), (Me.tscMese.SelectedIndex + 1), 1)
        DtaDaAnnoPrecedente = DateAdd(DateInterval.Day, -1, DtaDaAnnoPrecedente.Value)

        DtaDaMeseCorrente = New Date(CInt(Me.tscAnno.Text), (Me.tscMese.SelectedIndex + 1), 1)

        DtaAMeseCorrente = New Date(CInt(Me.tscAnno.Text), Me.tscMese.SelectedIndex + 1, Date.DaysInMonth(CInt(Me.tscAnno.Text), Me.tscMese.SelectedIndex + 1))

        ' *********************
        ' * PER TUTTI I CONTI
        ' *********************

        ' *** ANNO PRECEDENTE ***
        EntrateAnnoPrec = 0
        UsciteAnnoPrec = 0

        ' Estraggo dati totali anno precedente (DA INIZIO ANNO A MESE PRECEDENTE)
        Me._flussiCassa.GetTotaliDaDataAData(Nothing, DtaDaAnnoPrecedente, EntrateAnnoPrec, UsciteAnnoPrec, Me.tscSottoconto.ComboBox.SelectedValue)

        ' *** MESE CORRENTE ***
        EntrateMese = 0
        UsciteMese = 0

        ' Estraggo dati totali mese corrente (Precedenti + NON salvati) ==> (DA INIZIO MESE CORRENTE A FINE MESE CORRENTE)
        For Each currentRow In Me.managerDataGridViewDati.DataTableCollegata.Rows
            Select Case currentRow.RowState
                Case DataRowState.Added, DataRowState.Modified, DataRowState.Unchanged
                    Dim dataRegistrazione As Object = Utilities.CheckDBNull(currentRow.Item("DataReg"), Utilities.enumObjectType.DateTimeType)

                    If (dataRegistrazione = Nothing) Then
                        Continue For
                    End If

                    If (dataRegistrazione <= DtaDaAnnoPrecedente) Then

                        ' DAL 2010 ===> In DtaDaAnnoPrecedente è sottratto un giorno, quindi se il DB è in anticipo su questo periodo, rientro nel ramo del IF
                        ' Una riga già salvata è compresa nei totali precedenti letti dal DB.
                        If currentRow.RowState <> DataRowState.Unchanged Then
                            EntrateAnnoPrec = EntrateAnnoPrec + Utilities.CheckDBNull(currentRow.Item("Entrate"), Utilities.enumObjectType.DecimalType)
                            UsciteAnnoPrec = UsciteAnnoPrec + Utilities.CheckDBNull(currentRow.Item("Uscite"), Utilities.enumObjectType.DecimalType)
                        End If
                    Else

                        ' DAL 2008 ==> Il DB è in ritardo, rientro qui. (DtaDaMeseCorrente - DtaAMeseCorrente)
                        If dataRegistrazione >= DtaDaMeseCorrente AndAlso dataRegistrazione <= DtaAMeseCorrente Then
                            EntrateMese = EntrateMese + Utilities.CheckDBNull(currentRow.Item("Entrate"), Utilities.enumObjectType.DecimalType)
                            UsciteMese = UsciteMese + Utilities.CheckDBNull(currentRow.Item("Uscite"), Utilities.enumObjectType.DecimalType)
                        End If
                    End If

                Case Else
                    ' Non faccio niente per gli altri stati
            End Select
        Next

        Me.txtEntratePrec.NumericValue = EntrateAnnoPrec
        Me.txtUscitePrec.NumericValue = UsciteAnnoPrec
        Me.txtEntrateMese.NumericValue = EntrateMese
        Me.txtUsciteMese.NumericValue = UsciteMese

        ' Eseguo totali parziali
        Me.txtEntrateTot.NumericValue = EntrateAnnoPrec + EntrateMese
        Me.txtUsciteTot.NumericValue = UsciteAnnoPrec + UsciteMese

        ' Eseguo totali dello scadenziario (mese - tot)
        Me.txtSaldoMese.NumericValue = EntrateMese - UsciteMese
        Me.txtSaldoTot.NumericValue = EntrateAnnoPrec + EntrateMese - UsciteAnnoPrec - UsciteMese

    End Sub

    ''' <summary>
    ''' Effettua la stampa del documento
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Stampa()

        Dim DtaDaMeseCorrente As Date?
        Dim DtaAMeseCorrente As Date?
        Dim testoElaboratoPresso As String
        Dim anteprimaDiStampa As frmAnteprimaDiStampa
        Const TITOLO_REPORT As String = "Stampa flussi di cassa"

        Utilities.CursoreClessidra()

        ' *********************************************************************************************************************************
        ' * Compone la stringa che riporta il testo "Elaborato presso"
        ' *********************************************************************************************************************************
        testoElaboratoPresso = "ELABORATO PRESSO : " & Me._parametriAttivazione.GetTestoElaboratoPresso()

        ' Apre la form che mostra l'anteprima di stampa del report
        anteprimaDiStampa = New frmAnteprimaDiStampa("", "")

        Utilities.CursoreDefault()
        ' **************************
        ' * PERIODI
        ' **************************

        DtaDaMeseCorrente = New Date(CInt(Me.tscAnno.Text), (Me.tscMese.SelectedIndex + 1), 1)

        DtaAMeseCorrente = New Date(CInt(Me.tscAnno.Text), Me.tscMese.SelectedIndex + 1, Date.DaysInMonth(CInt(Me.tscAnno.Text), Me.tscMese.SelectedIndex + 1))

        ' Mostra il report 
        anteprimaDiStampa.ShowReportStampaFlussiCassa(TITOLO_REPORT,
                                                      DtaDaMeseCorrente, DtaAMeseCorrente,
                                                      Me.txtSaldoMese.NumericValue, Me.txtSaldoTot.NumericValue,
                                                      _parametriAttivazione.RagioneSociale, _parametriAttivazione.PartitaIVA, testoElaboratoPresso,
                                                      _parametriUtente.numeroDecimaliImporti,
                                                      Me)
        anteprimaDiStampa.Dispose()
    End Sub


    Private Sub tscAnno_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscAnno.SelectedIndexChanged

        ' Verifica se la fase di caricamento è terminata, e salva le modifiche che il ricaricamento perderebbe.
        If (Not _faseCaricamentoIniziale) AndAlso Me.SalvaDati() Then

            ' Ricarica i dati.
            EseguiComando("AGGIORNA")

        End If

    End Sub

    Private Sub tscMese_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscMese.SelectedIndexChanged

        ' Verifica se la fase di caricamento è terminata, e salva le modifiche che il ricaricamento perderebbe.
        If (Not _faseCaricamentoIniziale) AndAlso Me.SalvaDati() Then

            ' Ricarica i dati.
            EseguiComando("AGGIORNA")

        End If

    End Sub

    Private Sub tscSottoconto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscSottoconto.SelectedIndexChanged

        ' Verifica se la fase di caricamento è terminata, e salva le modifiche che il ricaricamento perderebbe.
        If (Not _faseCaricamentoIniziale) AndAlso Me.SalvaDati() Then

            ' Ricarica i dati.
            EseguiComando("AGGIORNA")

        End If

    End Sub
End Class
