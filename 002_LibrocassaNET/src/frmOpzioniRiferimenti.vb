''' <summary>
''' Lets a user choose, for their own user name, a default sottoconto, contropartita and IVA code,
''' kept by Parametri under three fixed keys. The constructor only stores the user settings, so the
''' caller must call CaricaDati to fill the three combo boxes before showing the form. OK writes the
''' current selections back under the same keys and sets DialogResult to OK. Cancel sets
''' DialogResult to Cancel and saves nothing.
''' </summary>
Public Class frmOpzioniRiferimenti
    Private sottoconti As New Sottoconti
    Private codiciIVA As New CodiciIVA
    Private parametri As New Parametri


    Private parametriUtente As ParametriUtente

    Public Sub New(ByVal parametriUtente As ParametriUtente)
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Impostazioni dall'utente corrente
        Me.parametriUtente = parametriUtente

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Each list is loaded with the empty-entry variant; a missing stored value comes back as "",
    ''' so no selection is forced.
    ''' </summary>
    Public Sub CaricaDati()
        Me.CaricaSottoconti(cbSottocontoProposto, parametri.GetValore(parametriUtente.nomeUtente, "Sottoconto proposto", ""), True)
        Me.CaricaSottoconti(cbContropartitaProposta, parametri.GetValore(parametriUtente.nomeUtente, "Contropartita proposta", ""), True)
        Me.CaricacodiciIVA(cbCodiceIVAProposto, parametri.GetValore(parametriUtente.nomeUtente, "CodiceIVA proposto", ""), True)
    End Sub

    ''' <summary>
    ''' The keys must match CaricaDati's exactly, or saved values are never read back.
    ''' </summary>
    Private Sub SalvaDati()
        parametri.Salva(parametriUtente.nomeUtente, "Sottoconto proposto", cbSottocontoProposto.SelectedValue)
        parametri.Salva(parametriUtente.nomeUtente, "Contropartita proposta", cbContropartitaProposta.SelectedValue)
        parametri.Salva(parametriUtente.nomeUtente, "CodiceIVA proposto", cbCodiceIVAProposto.SelectedValue)
    End Sub

    Private Sub CaricaSottoconti(ByRef cb As ComboBox, ByVal sottocontoSelezionato As String, Optional ByVal allowEmpty As Boolean = False)
        ' IIf evaluates both arguments, so both lists are fetched; only the chosen one is bound.
        Dim elenco As DataTable = IIf(allowEmpty, sottoconti.GetElencoSottocontiAllowEmpty(""), sottoconti.GetElencoSottoconti)
        cb.DataSource = elenco
        cb.ValueMember = "Sottoconto"
        cb.DisplayMember = "Descrizione"
        ' A value is selected only when one is stored and the list has rows; otherwise the
        ' binding's default selection stays.
        If sottocontoSelezionato <> "" Then
            If cb.Items.Count > 0 Then
                cb.SelectedValue = sottocontoSelezionato
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as CaricaSottoconti, matching on the CodiceIVA column and showing
    ''' DescrizioneIVA.
    ''' </summary>
    Private Sub CaricacodiciIVA(ByRef cb As ComboBox, ByVal codiceIVASelezionato As String, Optional ByVal allowEmpty As Boolean = False)
        Dim elenco As DataTable = IIf(allowEmpty, codiciIVA.GetElencoCodiciIVAAllowEmpty, codiciIVA.GetElencoCodiciIVA)
        cb.DataSource = elenco
        cb.ValueMember = "CodiceIVA"
        cb.DisplayMember = "DescrizioneIVA"
        If codiceIVASelezionato <> "" Then
            If cb.Items.Count > 0 Then
                cb.SelectedValue = codiceIVASelezionato
            End If
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.SalvaDati()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
