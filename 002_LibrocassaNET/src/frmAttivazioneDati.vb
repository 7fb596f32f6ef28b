''' <summary>
''' Displays the licence data held in a ParametriAttivazione and reports the user's choice to the
''' caller through DialogResult. The constructor stores the parameters and fills the controls
''' through CaricaDatiAttivazione, then sets which optional buttons are visible and which label text
''' is shown. The Abort and Retry buttons set DialogResult, which ends a modal display, while OK
''' just closes the form.
''' </summary>
Public Class frmAttivazioneDati

#Region "Attributi"
    Private _parametriAttivazione As ParametriAttivazione
#End Region

    Public Sub New(ByRef parametriAttivazione As ParametriAttivazione, Optional ByVal showBUttonRichiediNuovoCodice As Boolean = False, Optional ByVal showButtonAnnullaCodice As Boolean = False, Optional ByVal titoloFormCodiciAttivazione As String = "")

        InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterScreen
        Me._parametriAttivazione = parametriAttivazione
        ' This must run after the field is assigned, because CaricaDatiAttivazione reads every
        ' value from it.
        Call CaricaDatiAttivazione()

        If showBUttonRichiediNuovoCodice Then
            Me.btnNuovaAttivazione.Visible = True
            ' The window title changes only when the request-new-code button is shown.
            Me.Text = "Gestione dati licenza"
        Else
            Me.btnNuovaAttivazione.Visible = False
        End If

        If showButtonAnnullaCodice Then
            Me.btnAnnullaRegistrazione.Visible = True
        Else
            Me.btnAnnullaRegistrazione.Visible = False
        End If

        ' An empty string, which is the default, keeps the label text from the designer.
        If titoloFormCodiciAttivazione <> "" Then
            Me.lblMessaggio1.Text = titoloFormCodiciAttivazione
        End If

    End Sub

    Private Sub btnAnnullaRegistrazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnullaRegistrazione.Click
        ' On a form shown with ShowDialog, assigning DialogResult closes it and returns Abort to
        ' the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub btnNuovaAttivazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuovaAttivazione.Click
        Me.DialogResult = Windows.Forms.DialogResult.Retry
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Close without a DialogResult makes ShowDialog return Cancel.
        Me.Close()
    End Sub

    Public Function CaricaDatiAttivazione() As Boolean
        Me.txtRagioneSociale.Text = _parametriAttivazione.RagioneSociale
        Me.txtPartitaIVA.Text = _parametriAttivazione.PartitaIVA
        Me.txtMatricola.Text = _parametriAttivazione.Matricola.ToString
        Me.txtRelease.Text = _parametriAttivazione.Release
        Me.txtPostazioni.Text = _parametriAttivazione.NumeroPostazioni.ToString
        ' A release date that cannot be parsed clears the field instead of raising an error in
        ' CDate.
        If IsDate(_parametriAttivazione.DataRilascio) Then
            Me.txtDataRilascio.DateValue = CDate(_parametriAttivazione.DataRilascio)
        Else
            Me.txtDataRilascio.DateValue = Nothing
        End If
        ' Mono's ListBox selects an item when it is bound, which a list without selection refuses.
        Me.lstModuliAttivi.SelectionMode = SelectionMode.One
        Me.lstModuliAttivi.DataSource = _parametriAttivazione.GetListModuliAttivi()
        ' Switching back to None after binding leaves the list display-only.
        Me.lstModuliAttivi.SelectionMode = SelectionMode.None

        ' An empty company name is treated as having no activation yet, so the caption asks for a
        ' first code.
        If _parametriAttivazione.RagioneSociale = "" Then
            Me.btnNuovaAttivazione.Text = "&Inserisci codice di attivazione ..."
        Else
            Me.btnNuovaAttivazione.Text = "&Inserisci un'altro codice di attivazione ..."
        End If

        ' Every path returns True.
        Return True
    End Function

End Class
