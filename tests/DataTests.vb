Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports LibrocassaNET

''' <summary>
''' The program's data jobs through its own business classes and adapters, on a fresh copy of the
''' database template.
''' </summary>
Public Class DataTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts on the current thread with
    ''' the Italian culture and on a fresh database. The culture fixes how dates and decimals are
    ''' parsed and shown, for example the comma as decimal separator.
    ''' </summary>
    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        TestDatabase.Fresh()
    End Sub

    ''' <summary>
    ''' Adds a row that varies only in ID, date, account and amounts. Operazione is derived from the
    ''' ID (ID 2 gives "Operazione 2"), the other text columns get empty strings rather than DBNull,
    ''' and Imponibile is zero. Adding the row leaves it in the Added state, so GetChanges picks it
    ''' up.
    ''' </summary>
    Private Shared Function NuovaRiga(ByVal dt As DataTable, ByVal id As Integer, ByVal data As Date, ByVal sottoconto As String, ByVal entrate As Decimal, ByVal uscite As Decimal) As DataRow
        Dim dr As DataRow = dt.NewRow()
        dr("ID") = id
        dr("DataReg") = data
        dr("Sottoconto") = sottoconto
        dr("Operazione") = "Operazione " & id
        dr("Entrate") = entrate
        dr("Uscite") = uscite
        dr("Imponibile") = 0D
        dr("NumeroDoc") = ""
        dr("CodiceIVA") = ""
        dr("Contropartita") = ""
        dt.Rows.Add(dr)
        Return dr
    End Function

    <Fact>
    Public Sub FlussiCassa_SavesInsertsUpdatesAndDeletes()
        Dim flussi As New FlussiCassa
        Dim dt As DataTable = flussi.GetEmptyDataTable()
        NuovaRiga(dt, 1, New Date(2026, 12, 3), "CASSA", 100.5D, 0D)
        NuovaRiga(dt, 2, New Date(2026, 12, 4), "BANCA", 0D, 40D)
        ' Only the changed rows go to SalvaDati, here the two added ones, together with the user
        ' name. The test expects that name back in Utente, and expects a failure to show through
        ' HasErrors of the returned table rather than as an exception.
        Dim result As DataTable = flussi.SalvaDati(dt.GetChanges(), "admin")
        Assert.False(result.HasErrors)
        Dim saved As dsLibrocassaNET.FlussiCassaDataTable = flussi.GetDataByID(1)
        Assert.Equal(100.5D, saved(0).Entrate)
        Assert.Equal(New Date(2026, 12, 3), saved(0).DataReg)
        Assert.Equal("admin", saved(0).Utente)

        ' An update with the TS read from the database passes; one with an older TS is refused.
        dt = flussi.GetDataByCampiRicerca(2026, 12, "")
        ' The test relies on the search returning ID 1 as its first row, because it checks the
        ' change under GetDataByID(1).
        dt.Rows(0)("Operazione") = "Incasso"
        result = flussi.SalvaDati(dt.GetChanges(), "admin")
        Assert.False(result.HasErrors)
        Assert.Equal("Incasso", flussi.GetDataByID(1)(0).Operazione)
        ' The TS read with the search is stepped back one minute, so it is older than the TS the
        ' row was read with.
        Dim stale As Date = CDate(dt.Rows(0)("TS")).AddMinutes(-1)
        ' Both leading arguments are 1, so the key is unchanged and only the TS makes the
        ' difference. A Nothing result means the update was refused. The reason is left in
        ' ValidationErrors under "Errore generico".
        Assert.Null(flussi.Update(1, 1, New Date(2026, 12, 3), "CASSA", "Altro", 1D, 0D, "", Nothing, 0D, "", "", "admin", stale))
        Assert.Contains("modificato", flussi.ValidationErrors("Errore generico"))

        ' A second row under an ID already used is refused.
        Dim again As DataTable = flussi.GetEmptyDataTable()
        ' ID 2 is already taken by the BANCA row saved above.
        NuovaRiga(again, 2, New Date(2026, 12, 5), "CASSA", 1D, 0D)
        result = flussi.SalvaDati(again.GetChanges(), "admin")
        Assert.True(result.HasErrors)
        ' The refusal is recorded on the row it concerns. Row 0 is that row, because only one row
        ' was sent.
        Assert.Contains("Campo chiave già utilizzato", result.Rows(0).RowError)

        ' A delete goes through with the row's TS.
        dt = flussi.GetDataByCampiRicerca(2026, 12, "BANCA")
        ' Delete on an Added row would drop it from the table altogether, and GetChanges would
        ' then send nothing. Accepting first makes the row Unchanged, so Delete marks it Deleted
        ' and its original values, TS included, stay readable.
        dt.AcceptChanges()
        dt.Rows(0).Delete()
        result = flussi.SalvaDati(dt.GetChanges(), "admin")
        Assert.False(result.HasErrors)
        Assert.False(flussi.ExistsID(2))
        ' Only the BANCA row, ID 2, went. ID 1 in the same month is untouched.
        Assert.True(flussi.ExistsID(1))

        ' A row whose ID was changed is found under the ID it had.
        dt = flussi.GetDataByCampiRicerca(2026, 12, "")
        ' The DataRow keeps 1 as the Original version of ID and 10 as the Current one. The save is
        ' expected to find the stored row by the former and store the latter.
        dt.Rows(0)("ID") = 10
        result = flussi.SalvaDati(dt.GetChanges(), "admin")
        Assert.False(result.HasErrors)
        Assert.Equal("Incasso", flussi.GetDataByID(10)(0).Operazione)
        Assert.False(flussi.ExistsID(1))
    End Sub

    <Fact>
    Public Sub FlussiCassa_SearchesByMonthAndAccountAndTotalsAPeriod()
        Dim flussi As New FlussiCassa
        Dim dt As DataTable = flussi.GetEmptyDataTable()
        ' The 30 November row sits just before the month searched, and the row of December 2025
        ' has the right month but the wrong year.
        NuovaRiga(dt, 1, New Date(2026, 11, 30), "CASSA", 10D, 0D)
        NuovaRiga(dt, 2, New Date(2026, 12, 1), "CASSA", 0D, 3.25D)
        NuovaRiga(dt, 3, New Date(2026, 12, 31), "BANCA", 7D, 0D)
        NuovaRiga(dt, 4, New Date(2025, 12, 15), "CASSA", 1D, 0D)
        flussi.SalvaDati(dt.GetChanges(), "admin")

        ' Nothing as the account is expected to match every account, as "" does. Assert.Equal
        ' compares sequences in order, so the IDs must also come back ascending.
        Assert.Equal({2, 3}, From r As DataRow In flussi.GetDataByCampiRicerca(2026, 12, Nothing).Rows Select CInt(r("ID")))
        Assert.Equal({2}, From r As DataRow In flussi.GetDataByCampiRicerca(2026, 12, "CASSA").Rows Select CInt(r("ID")))

        Dim entrate, uscite As Decimal
        ' With Nothing as the first date, the period is expected to have no lower bound. The end
        ' date counts, so ID 1 (10, on 30 November) and ID 4 (1, in 2025) give 11. The December
        ' rows fall outside.
        flussi.GetTotaliDaDataAData(Nothing, New Date(2026, 11, 30), entrate, uscite, "")
        Assert.Equal(11D, entrate)
        ' The same variables receive the totals again, so each call overwrites them rather than
        ' adding to them. Only ID 2 is both CASSA and in December, which gives 0 in and 3.25 out.
        ' The BANCA row of 31 December is excluded by the account.
        flussi.GetTotaliDaDataAData(New Date(2026, 12, 1), New Date(2026, 12, 31), entrate, uscite, "CASSA")
        Assert.Equal(0D, entrate)
        Assert.Equal(3.25D, uscite)
        ' The largest ID is 4 whatever the dates, although ID 4 is the oldest row.
        Assert.Equal(4, flussi.GetMaxID())
    End Sub

    <Fact>
    Public Sub Parametri_NumeratorReservesTheNextID()
        Dim parametri As New Parametri
        ' The expected values fit one past the larger of the stored value and the third argument.
        ' The first call gives 6 for 5, the next call also passes 5 and gives 7 because 6 is now
        ' stored, and the call with 20 gives 21.
        Assert.Equal(6, parametri.GetAndReserveValoreNumeratore(parametri.GetUtenteGlobale, "ProgressivoID", 5))
        Assert.Equal(7, parametri.GetAndReserveValoreNumeratore(parametri.GetUtenteGlobale, "ProgressivoID", 5))
        Assert.Equal(21, parametri.GetAndReserveValoreNumeratore(parametri.GetUtenteGlobale, "ProgressivoID", 20))
        ' The numerator is kept as text, so the value last handed out reads back as "21".
        Assert.Equal("21", parametri.GetValore(parametri.GetUtenteGlobale, "ProgressivoID"))
    End Sub

    <Fact>
    Public Sub Parametri_UserValueComesBeforeTheGlobalOne()
        Dim parametri As New Parametri
        Dim valore As String = ""
        Dim errore As String = ""
        ' Neither rossi nor the global user has the parameter yet. The call answers False and puts
        ' an error text naming the parameter into errore.
        Assert.False(parametri.GetValoreUtenteOGlobale("rossi", "Sottoconto proposto", valore, errore, False))
        Assert.Contains("Sottoconto proposto", errore)

        Assert.True(parametri.Salva(parametri.GetUtenteGlobale, "Sottoconto proposto", "CASSA"))
        ' rossi has no value of his own, so the global one is returned.
        Assert.True(parametri.GetValoreUtenteOGlobale("rossi", "Sottoconto proposto", valore, errore, False))
        Assert.Equal("CASSA", valore)

        Assert.True(parametri.Salva("rossi", "Sottoconto proposto", "BANCA"))
        ' Saving the same user and name twice replaces the value rather than adding a row, so
        ' POSTA is what reads back.
        Assert.True(parametri.Salva("rossi", "Sottoconto proposto", "POSTA"))
        Assert.True(parametri.GetValoreUtenteOGlobale("rossi", "Sottoconto proposto", valore, errore, False))
        Assert.Equal("POSTA", valore)
        ' bianchi has no value of his own. The expected CASSA matches both the global value and
        ' the third argument, so this check cannot tell them apart.
        Assert.Equal("CASSA", parametri.GetValore("bianchi", "Sottoconto proposto", "CASSA"))

        ' An update finds the row under its key as read, and refuses a TS older than the stored one.
        Dim ts As Date = parametri.GetTS("rossi", "Sottoconto proposto")
        ' The arguments are the key as read (user and name), the new key, the value and the TS. A
        ' refusal returns Nothing and leaves its reason in ValidationErrors.
        Assert.Null(parametri.Update("rossi", "Sottoconto proposto", "rossi", "Sottoconto proposto", "CASSA", ts.AddMinutes(-1)))
        Assert.Contains("modificato", parametri.ValidationErrors("Errore generico"))
        Assert.NotNull(parametri.Update("rossi", "Sottoconto proposto", "bianchi", "Sottoconto proposto", "BANCA", ts))
        Assert.Equal("BANCA", parametri.GetValore("bianchi", "Sottoconto proposto"))
        ' The update moved the row from rossi to bianchi rather than copying it.
        Assert.False(parametri.ExistsParametro("rossi", "Sottoconto proposto"))
    End Sub

    <Fact>
    Public Sub ParametriGriglie_UpdateFindsItsRowAndDeleteChecksTheTSOfItsOwnColumn()
        Dim griglie As New ParametriGriglie
        Assert.NotNull(griglie.Insert("admin", "frmMainForm.dgDati", "Entrate", 0, "", False, True, 100, ""))
        ' The second insert waits more than a second, so that the two columns' TS values are at
        ' least a second apart. A check against the other column's TS then cannot pass by chance.
        Thread.Sleep(1100)
        Assert.NotNull(griglie.Insert("admin", "frmMainForm.dgDati", "Uscite", 1, "", False, True, 100, ""))
        Dim ts As Date = griglie.GetDataByNomeColonna("admin", "frmMainForm.dgDati", "Uscite")(0).TS
        ' The first three arguments are the key as read. The rest move the Uscite column to rossi
        ' with the label Spese and a width of 90, and end with the TS just read.
        Assert.NotNull(griglie.Update("admin", "frmMainForm.dgDati", "Uscite", "rossi", "frmMainForm.dgDati", "Uscite", 1, "Spese", False, True, 90, "", ts))
        Dim colonna As dsLibrocassaNET.ParametriGriglieRow = griglie.GetDataByNomeColonna("rossi", "frmMainForm.dgDati", "Uscite")(0)
        Assert.Equal("Spese", colonna.EtichettaPersonalizzata)
        Assert.False(griglie.ExistsNomeColonna("admin", "frmMainForm.dgDati", "Uscite"))

        Assert.NotNull(griglie.Insert("admin", "frmMainForm.dgDati", "Uscite", 1, "", False, True, 100, ""))
        ts = griglie.GetDataByNomeColonna("admin", "frmMainForm.dgDati", "Uscite")(0).TS
        ' The delete names the column and its own TS. Entrate, which was inserted earlier with an
        ' older TS, must still be there afterwards.
        Assert.True(griglie.Delete("admin", "frmMainForm.dgDati", "Uscite", ts))
        Assert.True(griglie.ExistsNomeColonna("admin", "frmMainForm.dgDati", "Entrate"))
    End Sub

    <Fact>
    Public Sub ParametriGriglie_SalvaDatiMarksTheColumnWithAnError()
        Dim griglie As New ParametriGriglie
        Dim dt As DataTable = griglie.GetEmptyDataTable()
        For Each nome As String In {"Entrate", ""}
            Dim dr As DataRow = dt.NewRow()
            dr("NomeColonna") = nome
            ' The count is taken before Add, so the positions are 0 and 1.
            dr("Posizione") = dt.Rows.Count
            dr("Visibile") = True
            dr("Larghezza") = 100
            dt.Rows.Add(dr)
        Next
        Dim result As DataTable = griglie.SalvaDati("admin", "frmMainForm.dgDati", New List(Of String), dt)
        ' The row with an empty column name is marked with an error instead of failing the whole
        ' save.
        Assert.Contains("Campo obbligatorio", result.Rows(1).RowError)
        ' The saved row is expected to come back with its TS still DBNull, although the next check
        ' shows that it was stored.
        Assert.Equal(DBNull.Value, result.Rows(0)("TS"))
        Assert.True(griglie.ExistsNomeColonna("admin", "frmMainForm.dgDati", "Entrate"))
    End Sub

    <Fact>
    Public Sub Utenti_InsertUpdateDeleteWithTheirChecks()
        Dim utenti As New Utenti
        Assert.NotNull(utenti.Insert("rossi", "segreta", "Mario Rossi", Utenti.TipologieUtenti.utentiStandard))
        ' A user name already in use is refused with Nothing, whatever the other fields hold.
        Assert.Null(utenti.Insert("rossi", "altra", "Doppio", 0))
        ' Passwords are stored hashed, each with its own salt.
        Assert.DoesNotContain("segreta", utenti.GetPassword("rossi"))
        Assert.True(utenti.VerificaPassword("rossi", "segreta"))
        ' The stored password is replaced: afterwards only the new one verifies.
        Assert.Equal(1, utenti.SetPassword("rossi", "nuova"))
        Assert.True(utenti.VerificaPassword("rossi", "nuova"))
        Assert.False(utenti.VerificaPassword("rossi", "segreta"))
        Assert.NotNull(utenti.Insert("bianchi", "nuova", "Anna Bianchi", 0))
        Assert.NotEqual(utenti.GetPassword("rossi"), utenti.GetPassword("bianchi"))
        ' A password stored as typed, before passwords were hashed, still opens.
        Assert.True(utenti.VerificaPassword("admin", ""))
        Assert.False(utenti.VerificaPassword("admin", "x"))

        Dim ts As Date = utenti.GetDataByUtente("rossi")(0).TS
        ' The arguments are the old name, the new name, the password, the full name, the type and
        ' the TS. The update renames rossi to verdi and makes the user an administrator, while the
        ' password still verifies.
        Assert.NotNull(utenti.Update("rossi", "verdi", "nuova", "Mario Rossi", Utenti.TipologieUtenti.amministratori, ts))
        Assert.False(utenti.ExistsUtente("rossi"))
        Assert.Equal(Utenti.TipologieUtenti.amministratori, CType(utenti.GetTipologiaUtente("verdi"), Utenti.TipologieUtenti))
        Assert.True(utenti.VerificaPassword("verdi", "nuova"))
        ' The TS is a day older than the one read, so the delete is refused and answers False.
        Assert.False(utenti.Delete("verdi", ts.AddDays(-1)))
        ' The TS is read afresh for verdi rather than reusing the value read before the rename.
        Assert.True(utenti.Delete("verdi", utenti.GetDataByUtente("verdi")(0).TS))
        Assert.False(utenti.ExistsUtente("verdi"))
        ' The admin user of the database template is an administrator.
        Assert.Equal(Utenti.TipologieUtenti.amministratori, CType(utenti.GetTipologiaUtente("admin"), Utenti.TipologieUtenti))
    End Sub

    <Fact>
    Public Sub SottocontiAndCodiciIVA_InsertUpdateDeleteWithTheirChecks()
        Dim sottoconti As New Sottoconti
        Assert.NotNull(sottoconti.Insert("CASSA", "Cassa contanti"))
        Assert.NotNull(sottoconti.Insert("BANCA", "Banca"))
        Assert.Null(sottoconti.Insert("CASSA", "Doppio"))
        ' An empty code is refused, just as a duplicate code is.
        Assert.Null(sottoconti.Insert("", "Senza codice"))
        Dim ts As Date = sottoconti.GetDataBySottoconto("CASSA")(0).TS
        Assert.NotNull(sottoconti.Update("CASSA", "CASSA", "Cassa", ts))
        Assert.Equal("Cassa", sottoconti.GetDescrizione("CASSA"))
        ' Each rename reads the current TS first, because the update checks it against the stored
        ' one.
        Assert.NotNull(sottoconti.Update("CASSA", "CONTANTI", "Cassa", sottoconti.GetDataBySottoconto("CASSA")(0).TS))
        Assert.False(sottoconti.ExistsSottoconto("CASSA"))
        Assert.NotNull(sottoconti.Update("CONTANTI", "CASSA", "Cassa", sottoconti.GetDataBySottoconto("CONTANTI")(0).TS))
        ts = sottoconti.GetDataBySottoconto("CASSA")(0).TS
        Dim elenco As DataTable = sottoconti.GetElencoSottocontiAllowEmpty("Tutti")
        ' The empty choice comes first, carrying the text passed in. Banca before Cassa fits
        ' ordering both by code and by description, so this check does not tell which one is used.
        Assert.Equal({"Tutti", "Banca", "Cassa"}, From r As DataRow In elenco.Rows Select CStr(r("Descrizione")))
        Assert.False(sottoconti.Delete("CASSA", ts.AddMinutes(-1)))
        ' This delete takes no TS and is expected to return 1 for the one BANCA row.
        Assert.Equal(1, sottoconti.DeleteBySottoconto("BANCA"))

        Dim codici As New CodiciIVA
        Assert.NotNull(codici.Insert("22", "Aliquota ordinaria", 22D))
        Assert.NotNull(codici.Insert("4", "Aliquota minima", 4D))
        Assert.Null(codici.Insert("22", "Doppio", 0D))
        Assert.True(codici.ExistsCodiceIVA("22"))
        Dim codice As dsLibrocassaNET.CodiciIVARow = codici.GetDataByCampiRicerca("22", "")(0)
        Assert.Equal(22D, codice.AliquotaIVA)
        ' A TS an hour older than the one read is refused with Nothing.
        Assert.Null(codici.Update("22", "22", "Ordinaria", 22D, codice.TS.AddHours(-1)))
        Assert.NotNull(codici.Update("22", "22", "Ordinaria", 22.5D, codice.TS))
        Assert.Equal(22.5D, codici.GetDataByCampiRicerca("22", "")(0).AliquotaIVA)
        Assert.NotNull(codici.Update("4", "4R", "Aliquota minima", 4D, codici.GetDataByCampiRicerca("4", "")(0).TS))
        Assert.Equal(4D, codici.GetDataByCampiRicerca("4R", "")(0).AliquotaIVA)
        ' The empty code leads the list. "22" before "4R" holds both in insertion order and in
        ' text order.
        Assert.Equal({"", "22", "4R"}, From r As DataRow In codici.GetElencoCodiciIVAAllowEmpty().Rows Select CStr(r("CodiceIVA")))
        Assert.Equal(1, codici.DeleteByCodiceIVA("4R"))
    End Sub

    <Fact>
    Public Sub IniHelper_KeepsTheConnectionStringOfTheSection()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ini")
        Dim ini As New IniHelper
        ' The value holds "=" and ";", so it must be kept whole from the first "=" onwards.
        ini.SetKeyValue("PARAMETRI GENERALI", "ConnectionString", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=a=b.mdb")
        ini.SetKeyValue("ALTRO", "Chiave", "1")
        ini.Save(path)
        Dim letto As New IniHelper
        letto.SetKeyValue("VECCHIA", "Chiave", "x")
        ' The key set before Load is expected to be gone afterwards, so Load replaces what the
        ' helper held.
        letto.Load(path, False)
        ' Section and key are written in another case than when saved, so the lookup is expected
        ' to ignore case.
        Assert.Equal("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=a=b.mdb", letto.GetKeyValue("parametri generali", "connectionstring"))
        Assert.Equal("", letto.GetKeyValue("VECCHIA", "Chiave"))
        ' A missing key reads as "" rather than Nothing or an exception.
        Assert.Equal("", letto.GetKeyValue("ALTRO", "Assente"))
    End Sub

    <Fact>
    Public Sub ConnectionHelper_RefusesADatabaseThatIsNotThere()
        Dim helper As New ConnectionHelper
        ' TestDatabase.Fresh returns the connection string of the copy it makes.
        Dim connectionString As String = TestDatabase.Fresh()
        Assert.True(helper.IsValidConnection(connectionString))
        Assert.False(helper.IsValidConnection(connectionString.Replace("LibrocassaNET.mdb", "Assente.mdb")))
        ' A string with a provider but no Data Source is refused too.
        Assert.False(helper.IsValidConnection("Provider=Microsoft.Jet.OLEDB.4.0"))
    End Sub

End Class
