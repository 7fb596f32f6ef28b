' Reads and writes rows of a parameters table keyed by user and parameter name, each holding a
' value and a TS timestamp used for optimistic concurrency. Reads go straight to the table
' adapter. Insert, Update and Delete first look up the stored row and compare its TS before
' writing; failures are recorded through AddError and signalled by returning Nothing or False.
' Salva chooses insert or update for one value, and SalvaDati applies the row states of a changed
' DataTable inside one transaction that is committed only when no row carries an error. A second
' class holds licence activation data parsed from a tab-separated string, with demo-mode
' substitutes and a per-module flag string.
Imports LibrocassaNET.dsLibrocassaNET
Imports LibrocassaNET.dsLibrocassaNETTableAdapters
Imports LibrocassaFW.TransactionHelper
Imports System.Data
Imports LibrocassaFW

Partial Public Class Parametri
    Inherits BaseBusiness

    ''' <summary>
    ''' Created on first use by Adapter and then reused by every call on this instance, including
    ''' the calls SalvaDati makes after handing it to the transaction helper.
    ''' </summary>
    Private ParametriAdapter As ParametriTableAdapter
    Protected ReadOnly Property Adapter() As ParametriTableAdapter
        Get
            If ParametriAdapter Is Nothing Then
                ParametriAdapter = New ParametriTableAdapter
            End If
            Return ParametriAdapter
        End Get
    End Property

    Public Function GetData() As ParametriDataTable
        Return Adapter.GetData
    End Function
    Public Function GetDataByParametro(ByVal Utente As String, ByVal Parametro As String) As ParametriDataTable
        Return Adapter.GetDataByParametro(Utente, Parametro)
    End Function
    Public Function GetDataByCampiRicerca(ByVal Utente As String, ByVal Parametro As String) As ParametriDataTable
        Return Adapter.GetDataByCampiRicerca(Utilities.StringOrNothing(Utente), Utilities.StringOrNothing(Parametro))
    End Function

    ''' <summary>
    ''' Returns a table holding the new row only when the write reports exactly one row; an existing
    ''' key, a validation failure or an exception returns Nothing with the reason in the validation
    ''' errors.
    ''' </summary>
    Public Function Insert(ByVal Utente As String, ByVal Parametro As String, ByVal Valore As String) As ParametriDataTable
        ' Clears errors left by an earlier call, so HasValidationErrors below reflects only this
        ' call.
        RemoveAllErrors()
        Dim dt = Adapter.GetDataByParametro(Utente, Parametro)
        Dim dr As ParametriRow
        If dt.Count = 0 Then
            dr = dt.NewParametriRow
        Else
            ' nel caso non va in errore perchè lo insert viene fatto solo se non esiste già il record
            AddError("Parametro", "Campo chiave già utilizzato.", "")
            Return Nothing
        End If
        dr.Utente = Utente
        dr.Parametro = Parametro
        dr.Valore = Valore
        ' The timestamp is set here and the same value is passed to InsertCustom, so the returned
        ' row carries the TS that a later Update or Delete will be compared against.
        dr.TS = Date.Now

        ' CheckRules adds errors instead of throwing, which is why HasValidationErrors is tested
        ' right after it.
        CheckRules(dr)
        If HasValidationErrors Then
            Return Nothing
        End If

        ' The row is added to the local table before the write so the caller receives it; if the
        ' write fails, Nothing is returned and the table is dropped.
        dt.AddParametriRow(dr)
        Try
            ' A row count other than 1, such as 0, returns Nothing without adding any error
            ' message.
            Select Case Adapter.InsertCustom(Utente, Parametro, Valore, dr.TS)
                Case 1
                    Return dt
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            AddError("Errore generico", ex.Message, "")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' The row is located by its original key, so Utente and Parametro can be changed by the
    ''' update. TS is the stored TS as the caller read it: a row changed since is not updated.
    ''' </summary>
    Public Function Update(ByVal OriginalUtente As String, ByVal OriginalParametro As String, ByVal Utente As String, ByVal Parametro As String, ByVal Valore As String, ByVal TS As Date) As ParametriDataTable
        RemoveAllErrors()
        ' The row is looked up by its original key because Utente and Parametro may be changed by
        ' this update.
        Dim dt = Adapter.GetDataByParametro(OriginalUtente, OriginalParametro)
        Dim dr As ParametriRow
        If dt.Count = 0 Then
            'Record cancellato in concorrenza da un'altro utente.
            AddError("Errore generico", "Impossibile aggiornare: record cancellato da un'altro utente.", "")
            Return Nothing
        Else
            dr = dt(0)
        End If
        ' The stored and the supplied timestamps are compared as strings after
        ' FormatDataOraAccess, so any difference the formatting drops is ignored.
        If Utilities.FormatDataOraAccess(Utilities.CheckDBNull(dr("TS"), Utilities.enumObjectType.DateTimeType)) <> Utilities.FormatDataOraAccess(TS) Then
            AddError("Errore generico", "Impossibile aggiornare: record modificato da un'altro utente.", "")
            Return Nothing
        End If
        dr.Utente = Utente
        dr.Parametro = Parametro
        dr.Valore = Valore
        ' A fresh TS is written, so anyone still holding the old value fails the comparison above
        ' on their next update or delete.
        dr.TS = Date.Now

        CheckRules(dr)
        If HasValidationErrors Then
            Return Nothing
        End If

        Try
            ' UpdateCustom locates the row by the original key and writes the new key, value and
            ' TS.
            Select Case Adapter.UpdateCustom(Utente, Parametro, Valore, dr.TS, OriginalUtente, OriginalParametro)
                Case 1
                    Return dt
                Case Else
                    Return Nothing
            End Select
            ' NON SI VERIFICANO SENZA UNA CHIAVE PRIMARIA OPPURE BISOGNA SOLLEVARE UNA ECCEZIONE SE NON SI MODIFICA NESSUN RECORD
        Catch ex As DBConcurrencyException
            AddError("Errore generico", "Impossibile salvare il record perchè è stato modificato successivamente da un'altro utente.", "")
            Return Nothing
        Catch ex As Exception
            AddError("Errore generico", ex.Message, "")
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns False with an error for a null Parametro, a missing row or a TS mismatch; returns
    ''' True only when the delete query reports exactly one affected row.
    ''' </summary>
    Public Function Delete(ByVal Utente As String, ByVal Parametro As String, ByVal TS As Date) As Boolean
        RemoveAllErrors()
        If Parametro Is Nothing Then
            AddError("Errore generico", "Impossibile eliminare il record perchè il Parametro passato per la cancellazione è null.", "")
            Return False
        End If

        Dim dt = Adapter.GetDataByParametro(Utente, Parametro)
        If dt.Rows.Count = 0 Then
            AddError("Errore generico", "Impossibile eliminare il record perchè è stato eliminato precedentemente da un'altro utente.", "")
            Return False
        End If

        ' Same formatted TS comparison as in Update, using the first row read for the key.
        If Utilities.FormatDataOraAccess(Utilities.CheckDBNull(dt.Rows(0).Item("TS"), Utilities.enumObjectType.DateTimeType)) <> Utilities.FormatDataOraAccess(TS) Then
            AddError("Errore generico", "Impossibile eliminare il record perchè è stato modificato successivamente da un'altro utente.", "")
            Return False
        Else
            Dim rowsAffected = Adapter.DeleteQueryByParametro(Utente, Parametro)
            Return rowsAffected = 1
        End If
    End Function
    ''' <summary>
    ''' Stops at the first failure, so at most one error is added per call, and an empty Utente is
    ''' reported before an empty Parametro.
    ''' </summary>
    Public Sub CheckRules(ByRef dr As ParametriRow)
        If dr.Utente = "" Then
            AddError("Utente", "Campo obbligatorio non compilato.", "")
            Return
        End If
        If dr.Parametro = "" Then
            AddError("Parametro", "Campo obbligatorio non compilato.", "")
            Return
        End If
    End Sub
    Public Function ExistsParametro(ByVal Utente As String, ByRef Parametro As String) As Boolean
        If (Adapter.ScalarQueryExistsParametro(Utente, Parametro) > 0) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' A missing row, DBNull and an empty stored string all give valoreDefault; for example a
    ''' stored "" with default "5" returns "5".
    ''' </summary>
    Public Function GetValore(ByVal utente As String, ByVal parametro As String, Optional ByVal valoreDefault As String = "") As String
        Dim retvalue As Object
        retvalue = Adapter.ScalarQueryGetValore(utente, parametro)
        If retvalue Is Nothing Or retvalue Is DBNull.Value Then
            Return valoreDefault
        End If
        If retvalue.ToString = "" Then
            Return valoreDefault
        End If
        Return retvalue.ToString
    End Function
    ''' <summary>
    ''' Tries the user's own row first, then the row of the global user; returns True when either
    ''' exists, even if the value then falls back to valoreDefault. When neither exists, valore is
    ''' cleared, the message is set and optionally shown with a beep, and False is returned.
    ''' </summary>
    Public Function GetValoreUtenteOGlobale(ByVal utente As String, ByVal parametro As String, _
                                            ByRef valore As String, ByRef errorMessageParametro As String, ByVal showMessage As Boolean, _
                                            Optional ByVal valoreDefault As String = "") As Boolean
        Dim retValue As Boolean = True 'indica se ha trovato il parametro (utente o di default)
        errorMessageParametro = ""
        ' ExistsParametro and GetValore are separate queries, so each level costs two round trips.
        If ExistsParametro(utente, parametro) Then
            valore = GetValore(utente, parametro, valoreDefault)
        Else
            If ExistsParametro(GetUtenteGlobale(), parametro) Then
                valore = GetValore(GetUtenteGlobale(), parametro, valoreDefault)
            Else
                errorMessageParametro = String.Format("Nella tabella 'Parametri' non è stata trovata la riga di configurazione '{0}' ne come '{1}' ne come '{2}', impossibile lanciare il comando automaticamente.", parametro, utente, GetUtenteGlobale())
                retValue = False
                valore = ""
                If showMessage Then
                    Beep()
                    MsgBox(errorMessageParametro, MsgBoxStyle.Information, String.Format("Ricerca valore parametro '{0}'", parametro))
                End If
            End If
        End If
        Return retValue
    End Function
    ''' <summary>
    ''' Fixed name of the pseudo-user whose rows hold the shared defaults read by
    ''' GetValoreUtenteOGlobale.
    ''' </summary>
    Public Function GetUtenteGlobale() As String
        Return "UtenteGlobale"
    End Function
    Public Function GetEmptyDataTable() As ParametriDataTable
        Return Adapter.GetEmptyDataTable()
    End Function


    ''' <summary>
    ''' Upper-cases and then trims, so " abc " becomes "ABC"; calling ToUpper on Nothing raises a
    ''' NullReferenceException.
    ''' </summary>
    Public Function FormatParametro(ByVal Parametro As String) As String
        Return Parametro.ToUpper.Trim
    End Function
    Public Function FormatUtente(ByVal Utente As String) As String
        Return Utente.ToUpper.Trim
    End Function


    ''' <summary>
    ''' When the key exists, the same user and parameter are passed as both the original and the new
    ''' key, so the caller's TS drives the concurrency check; otherwise an insert is made and TS is
    ''' not used.
    ''' </summary>
    Public Function Salva(ByVal Utente As String, ByVal Parametro As String, ByVal Valore As String, ByVal TS As DateTime) As Boolean
        Dim dt As DataTable
        If ExistsParametro(Utente, Parametro) Then
            dt = Update(Utente, Parametro, Utente, Parametro, Valore, TS)
        Else
            dt = Insert(Utente, Parametro, Valore)
        End If

        If dt Is Nothing Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Reads the current TS just before updating, so the check compares the stored stamp with
    ''' itself and passes unless the row changes between the two queries.
    ''' </summary>
    Public Function Salva(ByVal Utente As String, ByVal Parametro As String, ByVal Valore As String) As Boolean
        Dim dt As DataTable
        If ExistsParametro(Utente, Parametro) Then
            Dim ts As Date = GetTS(Utente, Parametro)
            dt = Update(Utente, Parametro, Utente, Parametro, Valore, ts)
        Else
            dt = Insert(Utente, Parametro, Valore)
        End If

        If dt Is Nothing Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Walks the caller's table, applies each added, modified or deleted row through Insert, Update
    ''' or Delete, records failures in RowError, and commits or rolls back the whole batch.
    ''' </summary>
    Public Function SalvaDati(ByRef dtParametri As DataTable) As ParametriDataTable
        If dtParametri Is Nothing Then Return Nothing

        Dim myTran As OleDb.OleDbTransaction = Nothing
        Dim helper As New TransactionHelper
        myTran = helper.BeginTransaction(Adapter)
        Dim dr As DataRow

        For i As Integer = dtParametri.Rows.Count - 1 To 0 Step -1
            ' Clears the previous row's errors so RowError below holds only this row's messages.
            ValidationErrors.Clear()

            dr = dtParametri.Rows(i)

            Dim dt As DataTable

            Select Case dr.RowState
                Case DataRowState.Added
                    dt = Insert(Utilities.CheckDBNull(dr("Utente"), Utilities.enumObjectType.StringType), _
                                Utilities.CheckDBNull(dr("Parametro"), Utilities.enumObjectType.StringType), _
                                Utilities.CheckDBNull(dr("Valore"), Utilities.enumObjectType.StringType))
                    If dt IsNot Nothing Then
                        ' The new TS is copied back into the caller's row so that a later save of
                        ' the same row passes the timestamp check.
                        dr("TS") = dt.Rows(0)("TS")
                    End If

                Case DataRowState.Modified
                    ' Original key values come from the Original row version, so a row whose key
                    ' was edited is still located by the key it had when it was read.
                    dt = Update(Utilities.CheckDBNull(dr("Utente", DataRowVersion.Original), Utilities.enumObjectType.StringType), _
                                Utilities.CheckDBNull(dr("Parametro", DataRowVersion.Original), Utilities.enumObjectType.StringType), _
                                Utilities.CheckDBNull(dr("Utente"), Utilities.enumObjectType.StringType), _
                                Utilities.CheckDBNull(dr("Parametro"), Utilities.enumObjectType.StringType), _
                                Utilities.CheckDBNull(dr("Valore"), Utilities.enumObjectType.StringType), _
                                Utilities.CheckDBNull(dr("TS"), Utilities.enumObjectType.BytesType))

                    If dt IsNot Nothing Then
                        dr("TS") = dt.Rows(0)("TS")
                    End If

                ' The Boolean returned by Delete is not checked; the row is only marked through
                ' the validation errors Delete records.
                Case DataRowState.Deleted
                    Delete(Utilities.CheckDBNull(dr("Utente", DataRowVersion.Original), Utilities.enumObjectType.StringType), _
                           Utilities.CheckDBNull(dr("Parametro", DataRowVersion.Original), Utilities.enumObjectType.StringType), _
                           Utilities.CheckDBNull(dr("TS", DataRowVersion.Original), Utilities.enumObjectType.BytesType))
            End Select

            ' Each error becomes a "key - message" line; setting RowError also makes
            ' dtParametri.HasErrors true for the commit decision below.
            If HasValidationErrors Then
                Dim sErrore As String = ""
                Dim val As KeyValuePair(Of String, String)
                For Each val In ValidationErrors
                    sErrore = sErrore & val.Key & " - " & val.Value & Environment.NewLine
                Next
                dr.RowError = sErrore
            End If
        Next

        ' When any row failed, the TS values written in this pass are undone (DBNull for added
        ' rows, the original TS for modified rows), because the rollback below discards the
        ' database writes they came from.
        If dtParametri.HasErrors Then
            For Each r As DataRow In dtParametri.Rows
                If r.RowState = DataRowState.Added Then
                    r.Item("TS") = DBNull.Value
                ElseIf r.RowState = DataRowState.Modified Then
                    ' Gestione dell'errore di riga (RowError)
                    r.Item("TS") = r.Item("TS", DataRowVersion.Original)
                End If
            Next
        End If

        ' Commits only when no row carries an error and otherwise rolls back, so the batch is
        ' applied all or nothing; an exception during either call triggers a rollback and is
        ' rethrown, and the transaction is always disposed.
        Try
            If Not dtParametri.HasErrors Then
                myTran.Commit()
            Else
                myTran.Rollback()
            End If

        Catch ex As Exception
            myTran.Rollback()
            Throw
        Finally
            myTran.Dispose()
        End Try

        ' The caller's table is returned with its row states unchanged, since no AcceptChanges is
        ' called here.
        Return dtParametri

    End Function

    Public Function GetTS(ByVal utente As String, ByVal parametro As String) As Date
        Return Adapter.ScalarQueryGetTS(utente, parametro)
    End Function
    ''' <summary>
    ''' Prende e riserva il valore (così nessuno lo può prendere) 
    ''' Inserendo il parametro se non esiste
    ''' Utilizzo: per i numeratori
    ''' PRIMA DI USARE BISOGNA FARE UN REBUILD DELLA TABELLA  
    ''' </summary>
    Public Function GetAndReserveValoreNumeratore(ByVal utente As String, ByVal parametro As String, Optional ByVal maxValoreDaTabella As Integer = 0) As Integer
        ' Delegates entirely to the adapter method of the same name.
        Return Adapter.GetAndReserveValoreNumeratore(utente, parametro, maxValoreDaTabella)
    End Function


End Class


''' <summary>
''' Holds licence data loaded by LoadStringCodiciAttivazione; IsInDemoMode starts as True and
''' nothing in this class sets it to False, so demo substitutes are shown until a caller changes it.
''' </summary>
Public Class ParametriAttivazione

#Region "Costanti/Enumerazioni"

    ''' <summary>
    ''' Each value is used as a zero-based position in the ModuliAttivi flag string.
    ''' </summary>
    Enum ModuliLibrocassaNET
        LibrocassaNET = 0
        [NonSpecificato] = 99
    End Enum

#End Region

#Region "Costanti/Enumerazioni"

    Private stringaRagioneSocialeDemoMode As String = "LICENZA NON VALIDA"
    Private stringaPartitaIVADemoMode As String = "00000000000"

    Public Const FW_TIPO_PRODOTTO As Integer = 1

    Public Property ApplicazioneAttivata As Boolean = False

    Public Property Matricola As Int64 = 0
    Public Property RagioneSociale As String = ""
    Public Property PartitaIVA As String = ""

    Public Property Release As String = ""
    Public Property TipoProdotto As Integer = 0
    Public Property NumeroPostazioni As Integer = 0
    Public Property ModuliAttivi As String = ""
    Public Property DataRilascio As String = ""
    Public Property DataScadenza As String = ""
    Public Property IDUnivocoPC As String = ""

    Public Property HashCode As String = ""

    Public Property IsInDemoMode As Boolean = True
    Public Property ExpirationDateDemo As Date? = Nothing

    ''' <summary>
    ''' In demo mode the fixed demo text is returned instead of the loaded name.
    ''' </summary>
    Public ReadOnly Property RagioneSocialeLicenza As String
        Get
            If IsInDemoMode Then Return stringaRagioneSocialeDemoMode
            Return RagioneSociale
        End Get
    End Property
    Public ReadOnly Property PartitaIVALicenza As String
        Get
            If IsInDemoMode Then Return stringaPartitaIVADemoMode
            Return PartitaIVA
        End Get
    End Property


#End Region

#Region "Metodi e Funzioni Pubbliche"

    Public Function GetTestoElaboratoPresso() As String
        If IsInDemoMode Then Return stringaRagioneSocialeDemoMode & " - PARTITA IVA: " & stringaPartitaIVADemoMode

        Dim testoClienteLicenza As String
        ' A 16-character code gets the fiscal-code label and any other length the VAT-number
        ' label; for example an 11-character number gives " - PARTITA IVA : ".
        Dim testoIVA As String = IIf(Len(PartitaIVA) = 16, " - CODICE FISCALE : ", " - PARTITA IVA : ")
        testoClienteLicenza = RagioneSociale & testoIVA & PartitaIVA

        Return testoClienteLicenza
    End Function

    Public Function IsModuloAttivo(ByVal indiceModulo As ModuliLibrocassaNET) As Boolean
        ' Mid is 1-based, so module 0 reads the first character; with ModuliAttivi "10",
        ' LibrocassaNET is active, and value 99 reads the hundredth character, which Mid returns
        ' as "" on a short string, giving False.
        Dim flagAttivo As String = Mid(Me.ModuliAttivi, indiceModulo + 1, 1)
        If flagAttivo = "1" Then Return True Else Return False
    End Function

    Public Function GetStringaModuliAttivi() As String
        Dim testoListaModuliAttivi As String = ""
        Dim arrayModuli As Array = System.Enum.GetValues(GetType(ModuliLibrocassaNET))
        Dim listaModuliAttivi As New List(Of String)(arrayModuli.Length)

        ' The loop index stands for the enum value, so positions 0 up to the member count minus
        ' one of ModuliAttivi are tested, and each active one adds a bulleted line.
        For i As Integer = 0 To arrayModuli.Length - 1
            If IsModuloAttivo(i) Then
                testoListaModuliAttivi &= " • " & System.Enum.GetName(GetType(ModuliLibrocassaNET), i) & vbCrLf
            End If
        Next
        Return testoListaModuliAttivi
    End Function

    Public Overloads Function GetListModuliAttivi() As List(Of String)
        Dim arrayModuli As Array = System.Enum.GetValues(GetType(ModuliLibrocassaNET))
        Dim listaModuliAttivi As New List(Of String)(arrayModuli.Length)
        For i As Integer = 0 To arrayModuli.Length - 1
            If IsModuloAttivo(i) Then
                ' Adds the name of the i-th enum value in declaration order, so index 0 adds
                ' "LibrocassaNET".
                listaModuliAttivi.Add(arrayModuli.GetValue(i).ToString())
            End If
        Next
        Return listaModuliAttivi
    End Function

    ''' <summary>
    ''' NumeroPostazioni is reset to 1 rather than to its initial 0; HashCode, IsInDemoMode and
    ''' ApplicazioneAttivata are not reset.
    ''' </summary>
    Public Overloads Sub ClearDatiAttivazione()
        Matricola = 0
        RagioneSociale = ""
        PartitaIVA = ""
        Release = ""
        TipoProdotto = 0
        NumeroPostazioni = 1
        ModuliAttivi = ""
        DataRilascio = ""
        DataScadenza = ""
        IDUnivocoPC = ""
    End Sub

    ''' <summary>
    ''' Expects at least ten tab-separated fields in a fixed order plus an optional eleventh
    ''' HashCode; for example
    ''' "7&lt;tab&gt;X&lt;tab&gt;Y&lt;tab&gt;R&lt;tab&gt;1&lt;tab&gt;3&lt;tab&gt;10&lt;tab&gt;a&lt;tab&gt;b&lt;tab&gt;c"
    ''' gives Matricola 7, TipoProdotto 1, NumeroPostazioni 3 and ModuliAttivi "10". Text containing
    ''' the error marker returns False and changes nothing.
    ''' </summary>
    Public Function LoadStringCodiciAttivazione(ByVal stringaChiaveAttivazione As String) As Boolean
        Dim operazioneOK As Boolean = False
        Try
            If Not stringaChiaveAttivazione.Contains("Riscontrati i seguenti errori:") Then
                'LEGGO LA CHIAVE DI ATTIVAZIONE
                Dim chiaveStrutturata() As String = stringaChiaveAttivazione.Split(ControlChars.Tab)
                ' Too few fields or a non-numeric number raises an exception, which is shown in a
                ' message box and gives False; fields already assigned before the failure keep
                ' their new values.
                Matricola = CLng(chiaveStrutturata(0))
                RagioneSociale = chiaveStrutturata(1)
                PartitaIVA = chiaveStrutturata(2)
                Release = chiaveStrutturata(3)
                TipoProdotto = CInt(chiaveStrutturata(4))
                NumeroPostazioni = CInt(chiaveStrutturata(5))
                ModuliAttivi = chiaveStrutturata(6)
                DataRilascio = chiaveStrutturata(7)
                DataScadenza = chiaveStrutturata(8)
                IDUnivocoPC = chiaveStrutturata(9)
                If chiaveStrutturata.Count > 10 Then
                    HashCode = chiaveStrutturata(10)
                Else
                    HashCode = ""
                End If
                operazioneOK = True
            Else
                operazioneOK = False
            End If
        Catch ex As Exception
            Beep()
            MsgBox(ex.Message, MsgBoxStyle.Information, "Metodo ParametriAttivazione.LoadChiaveAttivazione")
        End Try
        Return operazioneOK
    End Function

#End Region

End Class
