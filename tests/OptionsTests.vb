Imports System.Globalization
Imports System.Threading
Imports LibrocassaFW
Imports LibrocassaNET

''' <summary>
''' The main window's options: general options (users, VAT codes, accounts), the current user's
''' proposed values, the change of password and the grid's column settings, each dialog driven as
''' the program opens it.
''' </summary>
Public Class OptionsTests
    Implements IDisposable

    Private ReadOnly _driver As New DialogDriver
    ''' <summary>
    ''' Set by Apri. A test that reopens the form replaces it, and Dispose closes only the last one.
    ''' </summary>
    Private _form As frmMainForm

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        ' A new database for each test. Each test opens the main form itself, through Apri.
        TestDatabase.Fresh()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _driver.Dispose()
        If _form IsNot Nothing Then Chiudi(_form)
    End Sub

    ''' <summary>
    ''' Opens the main form as the given user, in demo mode with thirty days left, and keeps it in
    ''' _form for Dispose. Pending messages are handled before the test sends its first command.
    ''' </summary>
    Private Function Apri(ByVal utente As String, Optional ByVal password As String = "") As frmMainForm
        _form = New frmMainForm(New ParametriUtente With {.nomeUtente = utente, .password = password},
                                New ParametriAttivazione With {.IsInDemoMode = True, .ExpirationDateDemo = Today.AddDays(30)})
        _form.Show()
        Application.DoEvents()
        Return _form
    End Function

    ''' <summary>
    ''' Finds the named button on the form through Campo and clicks it.
    ''' </summary>
    Private Shared Sub Clic(ByVal form As Form, ByVal button As String)
        Campo(Of Button)(form, button).PerformClick()
    End Sub

    ''' <summary>
    ''' Finds the named text box on the form through Campo and replaces its text.
    ''' </summary>
    Private Shared Sub Scrivi(ByVal form As Form, ByVal box As String, ByVal text As String)
        Campo(Of TextBox)(form, box).Text = text
    End Sub

    <Fact>
    Public Sub OpzioniGenerali_AddUsersCodesAndAccountsAndReloadTheAccounts()
        Dim conti As New List(Of String)
        ' The options form adds two accounts, one VAT code and one user, then confirms. Each add
        ' opens an editor that the driver passes to this same handler, so every editor is filled
        ' and confirmed before the next Clic runs.
        _driver.OnForm = Sub(f)
                             Select Case f.GetType().Name
                                 Case "frmOpzioni"
                                     Clic(f, "btnAddSottoconto")
                                     Clic(f, "btnAddSottoconto")
                                     Clic(f, "btnAddCodiceIVA")
                                     Clic(f, "btnAddSoggetto")
                                     Clic(f, "btnOK")
                                 Case "frmSottoconti"
                                     ' The number of accounts already added picks the code: CASSA
                                     ' first, then BANCA.
                                     Dim codice As String = If(conti.Count = 0, "CASSA", "BANCA")
                                     conti.Add(codice)
                                     Scrivi(f, "txtSottoconto", codice)
                                     Scrivi(f, "txtDescrizione", "Conto " & codice)
                                     Clic(f, "bntConferma")
                                 Case "frmCodiciIVA"
                                     Scrivi(f, "txtCodiceIVA", "22")
                                     Scrivi(f, "txtDescrizioneIVA", "Aliquota ordinaria")
                                     ' The rate is set as a number on the numeric box, not as
                                     ' text.
                                     Campo(Of TextBoxNumeric)(f, "txtAliquotaIVA").NumericValue = 22
                                     Clic(f, "bntConferma")
                                 Case "frmUtenti"
                                     Scrivi(f, "txtUtente", "rossi")
                                     Scrivi(f, "txtDescrizioneUtente", "Mario Rossi")
                                     Scrivi(f, "txtPassword", "segreta")
                                     Clic(f, "bntConferma")
                             End Select
                         End Sub
        Apri("admin")
        _form.EseguiComando("Opzioni generali ...")

        Assert.Equal("Conto BANCA", New Sottoconti().GetDescrizione("BANCA"))
        Assert.Equal(22D, New CodiciIVA().GetDataByCampiRicerca("22", "")(0).AliquotaIVA)
        ' The stored password is not the plain text, yet checking it against the plain text
        ' succeeds.
        Assert.DoesNotContain("segreta", New Utenti().GetPassword("rossi"))
        Assert.True(New Utenti().VerificaPassword("rossi", "segreta"))
        Dim elenco As ComboBox = Campo(Of ToolStripComboBox)(_form, "tscSottoconto").ComboBox
        ' After the dialog the account list on the toolbar is reloaded: Tutti first, then the
        ' descriptions in order, so BANCA comes before CASSA even though CASSA was added first.
        Assert.Equal({"Tutti", "Conto BANCA", "Conto CASSA"}, From r As DataRowView In elenco.Items Select CStr(r("Descrizione")))
        ' No message box was shown during the whole run.
        Assert.Empty(_driver.Messages)
    End Sub

    <Fact>
    Public Sub OpzioniGenerali_AUserEditedKeepsItsPassword()
        Call New Utenti().Insert("rossi", "segreta", "Mario Rossi", Utenti.TipologieUtenti.utentiStandard)
        _driver.OnForm = Sub(f)
                             Select Case f.GetType().Name
                                 Case "frmOpzioni"
                                     ' The user is picked by value, which is the user code.
                                     Campo(Of ComboBox)(f, "cbUtenti").SelectedValue = "rossi"
                                     Clic(f, "btnModSoggetto")
                                     Clic(f, "btnOK")
                                 Case "frmUtenti"
                                     ' Only the description changes; the password box is left as
                                     ' the editor loaded it.
                                     Scrivi(f, "txtDescrizioneUtente", "Mario Rossi jr")
                                     Clic(f, "bntConferma")
                             End Select
                         End Sub
        Apri("admin").EseguiComando("Opzioni generali ...")
        Assert.Equal("Mario Rossi jr", New Utenti().GetNomeCompleto("rossi"))
        ' The old password still works after the edit.
        Assert.True(New Utenti().VerificaPassword("rossi", "segreta"))
    End Sub

    <Fact>
    Public Sub OpzioniGenerali_AreRefusedToStandardUsers()
        Call New Utenti().Insert("rossi", "", "Mario Rossi", Utenti.TipologieUtenti.utentiStandard)
        Call New Utenti().Insert("bianchi", "", "Anna Bianchi", Utenti.TipologieUtenti.amministratori)
        Dim aperte As New List(Of String)
        ' Records each form that opens and closes it at once.
        _driver.OnForm = Sub(f)
                             aperte.Add(f.GetType().Name)
                             f.Close()
                         End Sub
        ' The standard user is refused: a message is shown and no form opens.
        Apri("rossi").EseguiComando("Opzioni generali ...")
        Assert.Contains(_driver.Messages, Function(m) m.Contains("solo per gli utenti di tipo amministrativo"))
        Assert.Empty(aperte)
        ' Closed before reopening, since Apri replaces _form and Dispose closes only the last one.
        _form.Close()
        Apri("bianchi").EseguiComando("Opzioni generali ...")
        ' The administrator gets the options form.
        Assert.Equal({"frmOpzioni"}, aperte)
    End Sub

    <Fact>
    Public Sub OpzioniGenerali_KeepTheAdminAndRefuseDuplicatesAndEmptyFields()
        Call New CodiciIVA().Insert("22", "Ordinaria", 22D)
        Dim risposte As New List(Of DialogResult)
        _driver.OnForm = Sub(f)
                             Select Case f.GetType().Name
                                 Case "frmOpzioni"
                                     ' In order: delete admin, edit admin to another type, add a
                                     ' VAT code that already exists, add an account with no
                                     ' description, then cancel the options form.
                                     Campo(Of ComboBox)(f, "cbUtenti").SelectedValue = "admin"
                                     Clic(f, "btnDelSoggetto")
                                     Clic(f, "btnModSoggetto")
                                     Clic(f, "btnAddCodiceIVA")
                                     Clic(f, "btnAddSottoconto")
                                     Clic(f, "btnCancel")
                                 Case "frmUtenti"
                                     ' Index 0 chooses a type other than administrator, which the
                                     ' second message refuses.
                                     Campo(Of ComboBox)(f, "cbIndTipologia").SelectedIndex = 0
                                     Clic(f, "bntConferma")
                                     ' DialogResult is still None, so confirming was refused and
                                     ' the editor stayed open; Annulla then closes it.
                                     risposte.Add(f.DialogResult)
                                     Clic(f, "btnAnnulla")
                                 Case "frmCodiciIVA"
                                     Scrivi(f, "txtCodiceIVA", "22")
                                     Scrivi(f, "txtDescrizioneIVA", "Doppio")
                                     Clic(f, "bntConferma")
                                     risposte.Add(f.DialogResult)
                                     Clic(f, "btnAnnulla")
                                 Case "frmSottoconti"
                                     Scrivi(f, "txtSottoconto", "CASSA")
                                     Clic(f, "bntConferma")
                                     risposte.Add(f.DialogResult)
                                     Clic(f, "btnAnnulla")
                             End Select
                         End Sub
        Apri("admin").EseguiComando("Opzioni generali ...")
        Assert.Equal(3, risposte.Count)
        Assert.All(risposte, Sub(r) Assert.Equal(DialogResult.None, r))
        ' Four messages, in order: admin cannot be deleted, admin must stay an administrator, code
        ' already in use, required field. The delete opens no editor, so it adds only a message.
        Assert.Equal(4, _driver.Messages.Count)
        Assert.Contains("non puo' essere cancellato", _driver.Messages(0))
        Assert.Contains("obbligatoriamente come amministratore", _driver.Messages(1))
        Assert.Contains("Codice già utilizzato", _driver.Messages(2))
        Assert.Contains("Campo obbligatorio", _driver.Messages(3))
        ' The admin user, its type and the existing VAT code's description are all unchanged.
        Assert.True(New Utenti().ExistsUtente("admin"))
        Assert.Equal(CInt(Utenti.TipologieUtenti.amministratori), New Utenti().GetTipologiaUtente("admin"))
        Assert.Equal("Ordinaria", New CodiciIVA().GetDataByCampiRicerca("22", "")(0).DescrizioneIVA)
    End Sub

    <Fact>
    Public Sub OpzioniGenerali_DisposeTheUserEditorSoThatTheCollectorSparesTheProgram()
        ' Every form the driver is given is kept, so the test can check afterwards that each one
        ' was disposed.
        Dim aperte As New List(Of Form)
        _driver.OnForm = Sub(f)
                             aperte.Add(f)
                             If TypeOf f Is frmOpzioni Then
                                 Clic(f, "btnAddSoggetto")
                                 Clic(f, "btnCancel")
                             Else
                                 ' A user code that already exists is refused; Annulla then closes
                                 ' the editor.
                                 Scrivi(f, "txtUtente", "admin")
                                 Scrivi(f, "txtDescrizioneUtente", "Doppione")
                                 Clic(f, "bntConferma")
                                 Clic(f, "btnAnnulla")
                             End If
                         End Sub
        Apri("admin").EseguiComando("Opzioni generali ...")
        ' A collection and the finalizers are forced after the dialogs have closed. The program
        ' must still be running for the asserts below, and each form that was opened must report
        ' IsDisposed.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        ' Exactly one message, the refusal of the duplicate code.
        Assert.Contains("Codice utente già utilizzato", _driver.Messages.Single())
        Assert.Equal({"frmOpzioni", "frmUtenti"}, aperte.Select(Function(f) f.GetType().Name))
        Assert.All(aperte, Sub(f) Assert.True(f.IsDisposed))
    End Sub

    <Fact>
    Public Sub OpzioniUtente_AreSavedAndProposedInANewRow()
        Call New Sottoconti().Insert("CASSA", "Cassa")
        Call New Sottoconti().Insert("BANCA", "Banca")
        Call New CodiciIVA().Insert("22", "Ordinaria", 22D)
        _driver.OnForm = Sub(f)
                             ' Each choice is picked by value, which is the code.
                             Campo(Of ComboBox)(f, "cbSottocontoProposto").SelectedValue = "CASSA"
                             Campo(Of ComboBox)(f, "cbContropartitaProposta").SelectedValue = "BANCA"
                             Campo(Of ComboBox)(f, "cbCodiceIVAProposto").SelectedValue = "22"
                             Clic(f, "btnOK")
                         End Sub
        Apri("admin").EseguiComando("Opzioni utente corrente")
        ' The setting is saved under the user's name.
        Assert.Equal("BANCA", New Parametri().GetValore("admin", "Contropartita proposta"))
        ' NewRow fills each column's default value, so the new row already holds the user's
        ' proposed account, counter-account and VAT code.
        Dim riga As DataRow = CType(Campo(Of DataGridViewCustom)(_form, "dgDati").DataSource, DataTable).NewRow()
        Assert.Equal({"CASSA", "BANCA", "22"}, {riga("Sottoconto"), riga("Contropartita"), riga("CodiceIVA")})
    End Sub

    <Fact>
    Public Sub ModificaPassword_NeedsTheOldPasswordAndTheNewOneTwice()
        Call New Utenti().SetPassword("admin", "vecchia")
        ' The same dialog is tried three times. A wrong old password gives message 0; the right
        ' old password with a different repeat gives message 1; a matching repeat gives message 2,
        ' success.
        _driver.OnForm = Sub(f)
                             Scrivi(f, "txtOldPassword", "sbagliata")
                             Scrivi(f, "txtNewPassword", "nuova")
                             Scrivi(f, "txtNewPasswordRepeat", "nuova")
                             Clic(f, "OK")
                             Scrivi(f, "txtOldPassword", "vecchia")
                             Scrivi(f, "txtNewPasswordRepeat", "diversa")
                             Clic(f, "OK")
                             Scrivi(f, "txtNewPasswordRepeat", "nuova")
                             Clic(f, "OK")
                         End Sub
        Apri("admin", "vecchia").EseguiComando("Modifica password utente corrente")
        Assert.Contains("vecchia password non coincide", _driver.Messages(0))
        Assert.Contains("nuova password non coincide", _driver.Messages(1))
        Assert.Contains("eseguita con successo", _driver.Messages(2))
        Assert.True(New Utenti().VerificaPassword("admin", "nuova"))

        ' The new password is the one to give at the next change.
        _driver.OnForm = Sub(f)
                             Scrivi(f, "txtOldPassword", "nuova")
                             Scrivi(f, "txtNewPassword", "terza")
                             Scrivi(f, "txtNewPasswordRepeat", "terza")
                             Clic(f, "OK")
                             ' Cancel closes the dialog only if OK left it open.
                             If f.DialogResult = DialogResult.None Then Clic(f, "Cancel")
                         End Sub
        _form.EseguiComando("Modifica password utente corrente")
        Assert.Contains("eseguita con successo", _driver.Messages(3))
        Assert.True(New Utenti().VerificaPassword("admin", "terza"))
    End Sub

    ''' <summary>
    ''' Sets the label and width of the Entrate column and hides Imponibile in frmParametriGrid, and
    ''' saves them for the user chosen in its list.
    ''' </summary>
    Private Sub ImpostaColonna(ByVal perUtente As String, ByVal etichetta As String)
        _driver.OnForm = Sub(f)
                             Dim parametri As DataGridView = Campo(Of DataGridView)(f, "dgDati")
                             ' The user chosen by text decides whose settings are saved.
                             Campo(Of ComboBox)(f, "cbUtente").Text = perUtente
                             ' The changes go straight into the dialog's bound rows, one row for
                             ' each grid column, matched by NomeColonna.
                             For Each riga As DataRow In CType(parametri.DataSource, DataTable).Rows
                                 If CStr(riga("NomeColonna")) = "Entrate" Then
                                     riga("EtichettaPersonalizzata") = etichetta
                                     riga("Larghezza") = 333
                                 ElseIf CStr(riga("NomeColonna")) = "Imponibile" Then
                                     riga("Visibile") = False
                                 End If
                             Next
                             ' The dialog's own save command, named with its ampersand.
                             CType(f, frmParametriGrid).EseguiComando("&Salva formato griglia")
                         End Sub
        Dim toolbar As ToolbarDataGridView = Campo(Of ToolbarDataGridView)(_form, "tdgvDati")
        ' Imposta on the main grid's toolbar opens frmParametriGrid, which the handler set above
        ' fills in.
        toolbar.EseguiComando("Imposta")
    End Sub

    <Fact>
    Public Sub ImpostaGriglia_AppliesTheColumnsNowAndAtTheNextStart()
        Apri("admin")
        ImpostaColonna("admin", "Descrizione")
        Dim colonna As DataGridViewColumn = Campo(Of DataGridViewCustom)(_form, "dgDati").Columns("Entrate")
        ' The width is turned into text so both values are checked in one array.
        Assert.Equal({"Descrizione", "333"}, {colonna.HeaderText, CStr(colonna.Width)})
        Assert.False(Campo(Of DataGridViewCustom)(_form, "dgDati").Columns("Imponibile").Visible)
        _form.Close()

        ' Reopened, so the settings saved in the database are applied at start.
        Apri("admin")
        Assert.Equal("Descrizione", Campo(Of DataGridViewCustom)(_form, "dgDati").Columns("Entrate").HeaderText)
    End Sub

    <Fact>
    Public Sub ImpostaGriglia_GlobalSettingsServeUsersWithoutTheirOwn()
        Call New Utenti().Insert("rossi", "", "Mario Rossi", 0)
        Apri("admin")
        ' The administrator saves global settings under UtenteGlobale.
        ImpostaColonna("UtenteGlobale", "Per tutti")
        _form.Close()
        Apri("rossi")
        ' This user has no settings of its own yet, so the global label applies.
        Assert.Equal("Per tutti", Campo(Of DataGridViewCustom)(_form, "dgDati").Columns("Entrate").HeaderText)
        ' The user's own label, saved from its own session.
        ImpostaColonna("rossi", "Solo Rossi")
        _form.Close()
        Apri("rossi")
        ' The user's own settings take precedence over the global ones.
        Assert.Equal("Solo Rossi", Campo(Of DataGridViewCustom)(_form, "dgDati").Columns("Entrate").HeaderText)
        _form.Close()
        Apri("admin")
        ' The administrator has no settings of its own and still sees the global label; the other
        ' user's settings did not change it.
        Assert.Equal("Per tutti", Campo(Of DataGridViewCustom)(_form, "dgDati").Columns("Entrate").HeaderText)
    End Sub

End Class
