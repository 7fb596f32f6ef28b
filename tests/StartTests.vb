Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports LibrocassaFW
Imports LibrocassaNET

''' <summary>
''' The main window's jobs, driven on a fresh database as ModMain opens it after the login.
''' </summary>
Public Class StartTests
    Implements IDisposable

    Private ReadOnly _utente As New ParametriUtente With {.nomeUtente = "admin", .password = ""}
    ''' <summary>
    ''' Kept in a field so a test can change the expiry date before Apri builds the window with it.
    ''' </summary>
    Private ReadOnly _attivazione As New ParametriAttivazione With {.IsInDemoMode = True, .ExpirationDateDemo = Today.AddDays(30)}
    Private _form As frmMainForm
    Private ReadOnly _driver As New DialogDriver

    Public Sub New()
        ' The Italian culture makes typed values such as "12,30" and dd/MM/yyyy dates parse as
        ' these tests expect.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        TestDatabase.Fresh()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _driver.Dispose()
        ' Tests that only use the login window or the machine identifier never open the main
        ' window.
        If _form IsNot Nothing Then Chiudi(_form)
    End Sub

    Private Function Apri() As frmMainForm
        _form = New frmMainForm(_utente, _attivazione)
        _form.Show()
        ' Lets the messages queued by showing the window be handled before the test reads the grid
        ' and the totals.
        Application.DoEvents()
        Return _form
    End Function

    Private ReadOnly Property Griglia() As DataGridViewCustom
        Get
            Return Campo(Of DataGridViewCustom)(_form, "dgDati")
        End Get
    End Property

    ''' <summary>
    ''' Reads the named total box's numeric value as a Decimal, so the comparisons are exact.
    ''' </summary>
    Private Function Totale(ByVal name As String) As Decimal
        Return CDec(Campo(Of TextBoxNumeric)(_form, name).NumericValue)
    End Function

    Private Shared Sub Registra(ByVal id As Integer, ByVal data As Date, ByVal sottoconto As String, ByVal entrate As Decimal, ByVal uscite As Decimal)
        ' The operation text is "Movimento " followed by the ID, which the undo test expects to
        ' see restored.
        Assert.NotNull(New FlussiCassa().Insert(id, data, sottoconto, "Movimento " & id, entrate, uscite, "", Nothing, 0D, "", "", "admin"))
    End Sub

    <Fact>
    Public Sub Aggiorna_ShowsTheMonthAndAccountChosen()
        ' The first day of this month minus one day is the last day of the previous month.
        Dim meseScorso As Date = New Date(Today.Year, Today.Month, 1).AddDays(-1)
        Call New Sottoconti().Insert("CASSA", "Cassa")
        Registra(1, Today, "CASSA", 100D, 0D)
        ' BANCA is never added as an account, yet its row is still listed while no account is
        ' chosen.
        Registra(2, Today, "BANCA", 0D, 30D)
        Registra(3, meseScorso, "CASSA", 50D, 0D)
        Apri()
        Dim tabella As DataTable = CType(Griglia.DataSource, DataTable)
        Assert.Equal({1, 2}, From r As DataRow In tabella.Rows Select CInt(r("ID")))

        Dim conto As ToolStripComboBox = Campo(Of ToolStripComboBox)(_form, "tscSottoconto")
        ' With CASSA chosen only row 1 stays; the 50 of row 3 counts as previous income, so the
        ' total is 100 + 50 = 150.
        conto.ComboBox.SelectedValue = "CASSA"
        Assert.Equal({1}, From r As DataRow In tabella.Rows Select CInt(r("ID")))
        Assert.Equal(100D, Totale("txtEntrateMese"))
        Assert.Equal(50D, Totale("txtEntratePrec"))
        Assert.Equal(150D, Totale("txtSaldoTot"))

        ' A row not yet saved is saved before another account or month is shown.
        Dim riga As DataRow = tabella.NewRow()
        Dim id As Integer = CInt(riga("ID"))
        tabella.Rows.Add(riga)
        ' Clearing the account selection saves the pending row before the list changes.
        conto.ComboBox.SelectedValue = ""
        Assert.True(New FlussiCassa().ExistsID(id))
        Campo(Of ToolStripComboBox)(_form, "tscMese").SelectedIndex = meseScorso.Month - 1
        ' In January the previous month belongs to last year, so the year is changed too.
        If meseScorso.Year <> Today.Year Then Campo(Of ToolStripComboBox)(_form, "tscAnno").SelectedIndex = 2
        ' Only row 3 is from that month; row 1 and the row just saved are dated in the current
        ' one.
        Assert.Equal({3}, From r As DataRow In tabella.Rows Select CInt(r("ID")))
    End Sub

    <Fact>
    Public Sub NewRow_IsProposedAndSavedWithItsTotals()
        ' The proposed account and VAT code are per-user parameters that NewRow copies into each
        ' new row.
        Call New Parametri().Salva("admin", "Sottoconto proposto", "CASSA")
        Call New Parametri().Salva("admin", "CodiceIVA proposto", "22")
        Call New Parametri().GetAndReserveValoreNumeratore("UtenteGlobale", "ProgressivoID", 40)
        Apri()
        Dim tabella As DataTable = CType(Griglia.DataSource, DataTable)
        ' The ID is the numerator reserved once more, plus one.
        Dim numeratore As Integer = CInt(New Parametri().GetValore("UtenteGlobale", "ProgressivoID"))
        Dim riga As DataRow = tabella.NewRow()
        Assert.Equal(numeratore + 2, CInt(riga("ID")))
        Assert.Equal(Today, CDate(riga("DataReg")))
        Assert.Equal("CASSA", riga("Sottoconto"))
        Assert.Equal("22", riga("CodiceIVA"))
        Assert.Equal("admin", riga("Utente"))
        riga("Operazione") = "Incasso"
        riga("Entrate") = 120.5D
        tabella.Rows.Add(riga)

        _form.EseguiComando("SALVA")
        Assert.Empty(_driver.Messages)
        Dim id As Integer = CInt(riga("ID"))
        Dim salvata As dsLibrocassaNET.FlussiCassaRow = New FlussiCassa().GetDataByID(id)(0)
        Assert.Equal("Incasso", salvata.Operazione)
        Assert.Equal(120.5D, salvata.Entrate)
        ' The only row is 120,5 of income, so month income and month balance are both 120,5.
        Assert.Equal(120.5D, Totale("txtEntrateMese"))
        Assert.Equal(120.5D, Totale("txtSaldoMese"))
        ' Once everything is saved the save button is disabled.
        Assert.False(Campo(Of ToolStripButton)(_form, "tsbSalva").Enabled)

        ' The row deleted in the grid is deleted by the next save.
        tabella.Rows(0).Delete()
        _form.EseguiComando("SALVA")
        Assert.False(New FlussiCassa().ExistsID(id))
        ' With its only row deleted the database holds no flows, so the total is zero.
        Assert.Equal(0D, Totale("txtSaldoTot"))
    End Sub

    <Fact>
    Public Sub Totali_CountOnceARowSavedBeforeTheMonth()
        Apri()
        Dim tabella As DataTable = CType(Griglia.DataSource, DataTable)
        Dim riga As DataRow = tabella.NewRow()
        ' Dated the day before the month shown, while the window still shows the current month.
        riga("DataReg") = New Date(Today.Year, Today.Month, 1).AddDays(-1)
        riga("Entrate") = 30D
        tabella.Rows.Add(riga)
        _form.EseguiComando("SALVA")
        ' The 30 shows as previous income, and the total is 0 this month plus 30 before, so the
        ' row is not counted twice.
        Assert.Equal(30D, Totale("txtEntratePrec"))
        Assert.Equal(30D, Totale("txtSaldoTot"))
    End Sub

    <Fact>
    Public Sub NewRow_IsTypedInTheGridThroughItsColumns()
        Call New Parametri().Salva("admin", "Sottoconto proposto", "CASSA")
        Apri()
        Dim grid As DataGridViewCustom = Griglia
        ' Entering the grid's new row adds it, with its proposed values.
        grid.CurrentCell = grid("Operazione", grid.NewRowIndex)
        ' Leaving the new row commits it as row 0, so its proposed values can be read back.
        grid.CurrentCell = grid("Operazione", 0)
        Assert.Equal(Today, CDate(grid("DataReg", 0).Value))
        Assert.Equal("CASSA", grid("Sottoconto", 0).Value)
        Assert.Equal("admin", grid("Utente", 0).Value)
        ' BeginEdit(True) selects the cell's text and returns whether editing began.
        Assert.True(grid.BeginEdit(True))
        grid.EditingControl.Text = "Spesa"
        grid.EndEdit()
        grid.CurrentCell = grid("Uscite", 0)
        Assert.True(grid.BeginEdit(True))
        ' The expense column edits through a numeric box, so "12,30" becomes 12,3.
        Assert.IsAssignableFrom(Of TextBoxNumeric)(grid.EditingControl)
        grid.EditingControl.Text = "12,30"
        grid.EndEdit()
        grid.CurrentCell = grid("DataDoc", 0)
        Assert.True(grid.BeginEdit(True))
        ' The document date column edits through a date box that takes dd/MM/yyyy text.
        Assert.IsAssignableFrom(Of TextBoxDate)(grid.EditingControl)
        grid.EditingControl.Text = Today.AddDays(-1).ToString("dd/MM/yyyy")
        grid.EndEdit()
        Assert.True(Campo(Of ToolStripButton)(_form, "tsbSalva").Enabled)
        ' Moving to the new row ends the edit on row 0 before the save.
        grid.CurrentCell = grid("Operazione", 1)
        _form.EseguiComando("SALVA")

        Dim salvata As dsLibrocassaNET.FlussiCassaRow = New FlussiCassa().GetDataByID(CInt(grid("ID", 0).Value))(0)
        Assert.Equal("Spesa", salvata.Operazione)
        Assert.Equal(12.3D, salvata.Uscite)
        Assert.Equal(Today.AddDays(-1), salvata.DataDoc)
        ' A single expense of 12,3 leaves the month balance at -12,3.
        Assert.Equal(-12.3D, Totale("txtSaldoMese"))
    End Sub

    <Fact>
    Public Sub Salva_IsRefusedAfterTheTrialDate()
        ' Expired yesterday, before Apri passes the activation to the window.
        _attivazione.ExpirationDateDemo = Today.AddDays(-1)
        Apri()
        Dim tabella As DataTable = CType(Griglia.DataSource, DataTable)
        Dim riga As DataRow = tabella.NewRow()
        riga("Operazione") = "Fuori prova"
        tabella.Rows.Add(riga)
        _form.EseguiComando("SALVA")
        Assert.Contains(_driver.Messages, Function(m) m.Contains("versione dimostrativa"))
        ' A max ID of zero shows that nothing was written.
        Assert.Equal(0, New FlussiCassa().GetMaxID())
    End Sub

    <Fact>
    Public Sub Salva_MarksTheRowsThatFailAndUndoTakesThemBack()
        Registra(7, Today, "CASSA", 1D, 0D)
        Apri()
        Dim tabella As DataTable = CType(Griglia.DataSource, DataTable)
        tabella.Rows(0)("Operazione") = "Cambiata"
        ' Another user changes the row after it was loaded.
        Thread.Sleep(1100)
        Dim flussi As New FlussiCassa
        Dim ts As Date = flussi.GetDataByID(7)(0).TS
        ' This update is given the TS just read, so it succeeds and leaves the grid's copy of the
        ' row out of date.
        Assert.NotNull(flussi.Update(7, 7, Today, "CASSA", "Altro utente", 1D, 0D, "", Nothing, 0D, "", "", "rossi", ts))

        _form.EseguiComando("SALVA")
        ' The failed row carries its error both in the table and in the grid, and the button that
        ' undoes errors appears.
        Assert.Contains("modificato", tabella.Rows(0).RowError)
        Assert.Contains("modificato", Griglia.Rows(0).ErrorText)
        Assert.True(Campo(Of ToolStripButton)(_form, "tsbAnnullaErrori").Visible)
        _form.EseguiComando("UNDO")
        ' Undo clears the errors and returns the row to its loaded values, while the other user's
        ' change stays in the database.
        Assert.False(tabella.HasErrors)
        Assert.Equal("Movimento 7", tabella.Rows(0)("Operazione"))
        Assert.Equal("Altro utente", New FlussiCassa().GetDataByID(7)(0).Operazione)
    End Sub

    <Fact>
    Public Sub Login_RefusesAWrongPasswordAndStaysOpen()
        Using login As New frmLogin
            login.Show()
            Campo(Of TextBox)(login, "txtUtente").Text = "admin"
            Campo(Of TextBox)(login, "txtPassword").Text = "sbagliata"
            Campo(Of Button)(login, "OK").PerformClick()
            ' A wrong password leaves DialogResult at None, so the login window stays open and
            ' shows a message.
            Assert.Equal(DialogResult.None, login.DialogResult)
            Assert.Contains(_driver.Messages, Function(m) m.Contains("non validi"))
            ' On a fresh database admin logs in with an empty password.
            Campo(Of TextBox)(login, "txtPassword").Text = ""
            Campo(Of Button)(login, "OK").PerformClick()
            Assert.Equal(DialogResult.OK, login.DialogResult)
        End Using
        ' A user's password is checked against its stored hash.
        Call New Utenti().Insert("rossi", "segreta", "Mario Rossi", 0)
        Using login As New frmLogin
            login.Show()
            Campo(Of TextBox)(login, "txtUtente").Text = "rossi"
            Campo(Of TextBox)(login, "txtPassword").Text = "segreta"
            Campo(Of Button)(login, "OK").PerformClick()
            Assert.Equal(DialogResult.OK, login.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub InformazioniSuAndChiudi()
        Apri()
        Dim aperte As New List(Of String)
        ' Records each window that opens and closes it at once.
        _driver.OnForm = Sub(f)
                             aperte.Add(f.GetType().Name)
                             f.Close()
                         End Sub
        _form.EseguiComando("&Informazioni su ...")
        Assert.Equal({"frmAbout"}, aperte)
        _form.EseguiComando("Chiudi")
        ' Chiudi hides the main window.
        Assert.False(_form.Visible)
    End Sub

    <Fact>
    Public Sub IdPcHelper_IdentifiesThisMachineThroughWmi()
        ' The plain identifier is split on "|": parts 0 and 2 are the labels CPU and HD, and the
        ' CPU value in part 1 must appear in this machine's /proc/cpuinfo.
        Dim id As String = Security.IdPcHelper.ValoreInChiaro()
        Dim parti() As String = id.Split("|"c)
        Assert.Equal({"CPU", "HD"}, {parti(0), parti(2)})
        Assert.NotEqual("", parti(1))
        Assert.Contains(parti(1), File.ReadAllText("/proc/cpuinfo"))
        ' The encrypted value is eight groups of four uppercase hex digits joined by dashes.
        Assert.Matches("^[0-9A-F]{4}(-[0-9A-F]{4}){7}$", Security.IdPcHelper.ValoreCriptato())
    End Sub

End Class
