' Lets the user maintain three lookup lists (users, VAT codes and sub-accounts), each shown in its
' own combo box and backed by a data-access object held in a field. Each list follows the same
' cycle: a Carica loader binds a DataTable to the combo, and the add and edit buttons open a modal
' editor form that receives the current user's parameters. On OK the loader runs again with the
' key typed in that editor, so the new or changed row ends up selected. Delete buttons check the
' selection, ask for confirmation and reload the list only when rows were actually removed.
Imports System.Data.OleDb

Public Class frmOpzioni

    ''' <summary>
    ''' One data-access instance per list, created with the form and reused by every load and delete
    ''' in this class.
    ''' </summary>
    Dim utenti As New Utenti
    Dim sottoconti As New Sottoconti
    Dim codiciIVA As New CodiciIVA
    Dim parametri As New Parametri

    ''' <summary>
    ''' Kept only to be handed to each child editor form opened from here.
    ''' </summary>
    Private parametriUtente As ParametriUtente

#Region "Costruttore"
    Public Sub New(parametriUtente As ParametriUtente)

        ' Chiamata richiesta dalla finestra progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni aggiuntive all'interno di InitializeComponent.
        CaricaSottoconti(cbSottoconti, "")
        ' All three combos start with no preselected value; the loaders do not read
        ' parametriUtente, so storing it afterwards does not affect them.
        CaricaCodiciIVA(cbCodiciIVA, "")
        CaricaUtenti(cbUtenti, "")

        Me.parametriUtente = parametriUtente

    End Sub
#End Region

#Region "Caricamenti"
    ''' <summary>
    ''' Rebinds the combo to a fresh table, so it doubles as the refresh after any add, edit or
    ''' delete; Sottoconto is the key and Descrizione the visible text.
    ''' </summary>
    Private Sub CaricaSottoconti(ByRef cb As ComboBox, ByVal sottocontoSelezionato As String, Optional ByVal allowEmpty As Boolean = False)
        Dim dat As DataTable

        ' IIf is an ordinary function, so both list queries run before allowEmpty picks one of the
        ' two tables.
        dat = CType(IIf(allowEmpty, sottoconti.GetElencoSottocontiAllowEmpty(""), sottoconti.GetElencoSottoconti()), DataTable)
        cb.DataSource = dat
        cb.ValueMember = "Sottoconto"
        cb.DisplayMember = "Descrizione"

        ' An empty key leaves the binding's default selection; a non-empty key is applied only
        ' when the list has rows, e.g. after adding sub-account "X" the reload passes "X" and that
        ' row becomes current.
        If sottocontoSelezionato <> "" Then
            If cb.Items.Count > 0 Then cb.SelectedValue = sottocontoSelezionato
        End If
    End Sub

    Private Sub CaricaCodiciIVA(ByRef cb As ComboBox, ByVal codiceIVASelezionato As String, Optional ByVal allowEmpty As Boolean = False)
        Dim dat As DataTable

        dat = CType(IIf(allowEmpty, codiciIVA.GetElencoCodiciIVAAllowEmpty(), codiciIVA.GetElencoCodiciIVA()), DataTable)
        cb.DataSource = dat
        cb.ValueMember = "CodiceIVA"
        cb.DisplayMember = "DescrizioneIVA"

        If codiceIVASelezionato <> "" Then
            If cb.Items.Count > 0 Then cb.SelectedValue = codiceIVASelezionato
        End If
    End Sub

    ''' <summary>
    ''' Same binding pattern as the other loaders, but the user name is both key and displayed text
    ''' and there is no empty-row variant.
    ''' </summary>
    Private Sub CaricaUtenti(ByRef cb As ComboBox, ByVal utenteSelezionato As String)
        Dim dat As DataTable
        dat = utenti.GetElencoUtenti()
        cb.DataSource = dat
        cb.ValueMember = "Utente"
        cb.DisplayMember = "Utente"

        If utenteSelezionato <> "" Then
            If cb.Items.Count > 0 Then cb.SelectedValue = utenteSelezionato
        End If
    End Sub
#End Region

#Region "Gestione Utenti"
    ''' <summary>
    ''' Opens a blank user editor; only an OK result refreshes the list, selecting the name left in
    ''' the editor's text box, which is read before the form is disposed.
    ''' </summary>
    Private Sub btnAddSoggetto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSoggetto.Click
        Dim ret As DialogResult

        With New frmUtenti(Me.parametriUtente)
            .ShowDialog()
            ret = .DialogResult

            If ret = DialogResult.OK Then CaricaUtenti(cbUtenti, .txtUtente.Text)
            .Dispose()
        End With

    End Sub

    ''' <summary>
    ''' Rejects an empty or missing selection up front so the editor is never loaded with a blank
    ''' key.
    ''' </summary>
    Private Sub btnModSoggetto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModSoggetto.Click
        Dim ret As DialogResult

        If cbUtenti.SelectedValue = "" Or cbUtenti.SelectedValue = Nothing Then
            Beep()
            MsgBox("Selezionare un utente valido da modificare.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        With New frmUtenti(Me.parametriUtente)
            .CaricaDati(CStr(cbUtenti.SelectedValue))
            .ShowDialog()
            ret = .DialogResult

            If ret = DialogResult.OK Then CaricaUtenti(cbUtenti, .txtUtente.Text)
            .Dispose()
        End With
    End Sub

    Private Sub btnDelSoggetto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSoggetto.Click

        If cbUtenti.SelectedValue = "" Or cbUtenti.SelectedValue = Nothing Then
            Beep()
            MsgBox("Selezionare l'utente da eliminare.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        ElseIf cbUtenti.SelectedValue = "admin" Then
            Beep()
            MsgBox("L'utente 'admin' non puo' essere cancellato.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        ' The prompt shows the combo's display text, while the delete below uses the bound key.
        If MsgBox(String.Format("Sei sicuro di voler eliminare l'utente '{0}'?", cbUtenti.Text), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then Exit Sub

        ' A count of zero leaves the combo untouched; a positive count reloads it with no
        ' preselected user.
        If utenti.DeleteByUtente(CStr(cbUtenti.SelectedValue)) > 0 Then CaricaUtenti(cbUtenti, "")

    End Sub
#End Region

#Region "Gestione Codici IVA"
    ''' <summary>
    ''' Same add cycle as for users, reselecting the code typed into the VAT editor.
    ''' </summary>
    Private Sub btnAddCodiceIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCodiceIVA.Click
        Dim ret As DialogResult
        With New frmCodiciIVA(Me.parametriUtente)
            .ShowDialog()
            ret = .DialogResult
            If ret = DialogResult.OK Then
                CaricaCodiciIVA(cbCodiciIVA, .txtCodiceIVA.Text)
            End If
            .Dispose()
        End With
    End Sub

    Private Sub btnDelCodiciIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelCodiceIVA.Click

        If cbCodiciIVA.SelectedValue = "" Or cbCodiciIVA.SelectedValue = Nothing Then
            Beep()
            MsgBox("Selezionare il codice IVA da eliminare.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        If MsgBox(String.Format("Sei sicuro di voler eliminare il codice IVA '{0}'?", cbCodiciIVA.Text), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then Exit Sub

        ' Reloads only when at least one row was reported deleted.
        If codiciIVA.DeleteByCodiceIVA(cbCodiciIVA.SelectedValue) > 0 Then
            CaricaCodiciIVA(cbCodiciIVA, "")
        End If

    End Sub

    ''' <summary>
    ''' Shared by the VAT and sub-account combos: each Enter overwrites it, so it holds the value of
    ''' whichever of the two gained focus last.
    ''' </summary>
    Dim valoreIniziale As Object = Nothing
    Private Sub cbcodiciIVA_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles cbCodiciIVA.Enter
        valoreIniziale = cbCodiciIVA.SelectedValue
    End Sub

    ''' <summary>
    ''' The editor is loaded with the selected code before it is shown; on OK the reload selects the
    ''' code as it now reads in the editor's text box, which may differ if it was changed.
    ''' </summary>
    Private Sub btnModCodiceIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModCodiceIVA.Click
        Dim ret As DialogResult
        If cbCodiciIVA.SelectedValue = "" Or cbCodiciIVA.SelectedValue = Nothing Then
            Beep()
            MsgBox("Selezionare un codice IVA valido da modificare.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        With New frmCodiciIVA(Me.parametriUtente)
            .CaricaDati(CStr(cbCodiciIVA.SelectedValue))
            .ShowDialog()
            ret = .DialogResult
            If ret = DialogResult.OK Then
                CaricaCodiciIVA(cbCodiciIVA, .txtCodiceIVA.Text)
            End If
            .Dispose()
        End With
    End Sub
#End Region

#Region "OK & Cancel"
    ''' <summary>
    ''' Setting DialogResult on a form shown modally closes it and hands this value back to the
    ''' caller's ShowDialog.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub
#End Region

#Region "Gestione Sottoconti"
    ''' <summary>
    ''' Add cycle for sub-accounts, reselecting the code typed in the sub-account editor.
    ''' </summary>
    Private Sub btnAddSottoconto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSottoconto.Click
        Dim ret As DialogResult
        With New frmSottoconti(Me.parametriUtente)
            .ShowDialog()
            ret = .DialogResult
            If ret = DialogResult.OK Then
                CaricaSottoconti(cbSottoconti, .txtSottoconto.Text)
            End If
            .Dispose()
        End With

    End Sub

    ''' <summary>
    ''' Same guard, confirmation and conditional reload as the VAT-code delete.
    ''' </summary>
    Private Sub btnDelSottoconti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSottoconto.Click

        If cbSottoconti.SelectedValue = "" Or cbSottoconti.SelectedValue = Nothing Then
            Beep()
            MsgBox("Selezionare il sottoconto da eliminare.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        If MsgBox(String.Format("Sei sicuro di voler eliminare il sottoconto '{0}'?", cbSottoconti.Text), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then Exit Sub

        If sottoconti.DeleteBySottoconto(cbSottoconti.SelectedValue) > 0 Then
            CaricaSottoconti(cbSottoconti, "")
        End If

    End Sub

    Private Sub cbSottoconti_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles cbSottoconti.Enter
        valoreIniziale = cbSottoconti.SelectedValue
    End Sub

    Private Sub btnModSottoconto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModSottoconto.Click
        Dim ret As DialogResult
        If cbSottoconti.SelectedValue = "" Or cbSottoconti.SelectedValue = Nothing Then
            Beep()
            MsgBox("Selezionare un sottoconto valido da modificare.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        With New frmSottoconti(Me.parametriUtente)

            .CaricaDati(CStr(cbSottoconti.SelectedValue))

            ' ShowDialog returns the same result the other handlers read from the DialogResult
            ' property afterwards.
            ret = .ShowDialog()

            If ret = DialogResult.OK Then
                CaricaSottoconti(cbSottoconti, .txtSottoconto.Text)
            End If

            .Dispose()
        End With


    End Sub
#End Region

End Class
