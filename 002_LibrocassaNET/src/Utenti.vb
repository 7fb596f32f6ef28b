Imports Microsoft.VisualBasic
Imports System.Data
Imports LibrocassaNET.dsLibrocassaNETTableAdapters
Imports LibrocassaNET.Utilities
Imports System.Security.Cryptography

Partial Public Class Utenti
    Inherits BaseBusiness

    ''' <summary>
    ''' Created on first use by Adapter and then reused, so all the queries of one Utenti instance
    ''' share a single table adapter.
    ''' </summary>
    Private UtentiAdapter As UtentiTableAdapter
    Protected ReadOnly Property Adapter() As UtentiTableAdapter
        Get
            If UtentiAdapter Is Nothing Then
                UtentiAdapter = New UtentiTableAdapter()
            End If
            Return UtentiAdapter
        End Get
    End Property

    ''' <summary>
    ''' These are the values stored in IndTipologia; GetTipologiaUtente falls back to 0, the
    ''' utentiStandard value, when a user has no type.
    ''' </summary>
    Public Enum TipologieUtenti
        utentiStandard = 0
        amministratori = 1
    End Enum

#Region "GET"
    Public Function GetData() As dsLibrocassaNET.UtentiDataTable
        Return Adapter.GetData()
    End Function
    Public Function GetDataByUtente(ByVal NomeUtente As String) As dsLibrocassaNET.UtentiDataTable
        Return Adapter.GetDataByUtente(NomeUtente)
    End Function

    Public Function GetElencoUtenti() As DataTable
        Return Adapter.GetElencoUtenti()
    End Function

    Public Function GetDataByCampiRicerca(ByVal Utente As String, ByVal NomeCompleto As String) As dsLibrocassaNET.UtentiDataTable
        ' StringOrNothing turns empty strings into Nothing, so an empty search field reaches the
        ' query the same way as a missing one.
        Return Adapter.GetDataByCampiRicerca(StringOrNothing(Utente), StringOrNothing(NomeCompleto))
    End Function
#End Region

#Region "INSERT"
    ''' <summary>
    ''' Returns the table holding the new row on success, or Nothing with the reason recorded
    ''' through AddError; the table read for the duplicate check is also the one the new row is
    ''' attached to.
    ''' </summary>
    Public Function Insert(ByVal Utente As String, ByVal Password As String, ByVal NomeCompleto As String, ByVal IndTipologia As Integer) As dsLibrocassaNET.UtentiDataTable
        RemoveAllErrors()
        Dim newRow As dsLibrocassaNET.UtentiRow
        Dim dt As dsLibrocassaNET.UtentiDataTable
        ' Any row found here means the key is already taken; this lookup runs before CheckRules,
        ' so an empty Utente is looked up before it is rejected.
        dt = Adapter.GetDataByUtente(Utente)
        If dt.Count = 0 Then
            newRow = dt.NewUtentiRow()
        Else
            AddError("Utente", "Campo chiave già utilizzato.", "txtUtente")
            Return Nothing
        End If
        newRow.Utente = Utente
        ' Each insert gets a fresh random salt, so two users with the same password still store
        ' different strings.
        newRow.Password = HashPassword(Password)
        newRow.NomeCompleto = NomeCompleto
        newRow.IndTipologia = IndTipologia
        newRow.TS = Now
        CheckRules(newRow)
        If HasValidationErrors Then Return Nothing
        ' The row is added only to the local table handed back to the caller; the database write
        ' is the separate InsertCustom call, which gets the same hashed password and TS.
        dt.AddUtentiRow(newRow)
        Try
            Dim rowsAffected As Integer
            rowsAffected = Adapter.InsertCustom(Utente,
                                                 newRow.Password,
                                                 NomeCompleto,
                                                  IndTipologia, newRow.TS)
            ' Any count other than 1 is treated as failure, with no error recorded.
            Select Case rowsAffected
                Case 1
                    Return dt
                Case Else
                    'non ha inserito nulla
                    Return Nothing
            End Select
        Catch ex As Exception
            AddError("Errore generico", ex.Message, "")
            Return Nothing
        End Try
    End Function
#End Region

#Region "UPDATE"
    ''' <summary>
    ''' TS must be the timestamp the caller read with the record; the row is found by
    ''' OriginalUtente, so the key itself can be renamed to Utente, and TS is checked before
    ''' anything is written.
    ''' </summary>
    Public Function Update(ByVal OriginalUtente As String,
                           ByVal Utente As String,
                           ByVal Password As String,
                           ByVal NomeCompleto As String,
                           ByVal IndTipologia As Integer,
                           ByVal TS As Date) As dsLibrocassaNET.UtentiDataTable
        RemoveAllErrors()
        Dim dt As dsLibrocassaNET.UtentiDataTable
        dt = Adapter.GetDataByUtente(OriginalUtente)
        If dt.Count = 0 Then
            AddError("Errore generico", "Impossibile aggiornare: record cancellato da un'altro utente.", "")
            Return Nothing
        End If
        ' Both timestamps are formatted to whole seconds before comparing, so a difference below
        ' one second does not count as a change; a stored null TS formats as "Null", never equals
        ' the formatted argument, and the update is refused.
        If FormatDataOraAccess(CheckDBNull(dt.Rows(0).Item("TS"), enumObjectType.DateTimeType)) <> FormatDataOraAccess(TS) Then
            AddError("Errore generico", "Impossibile aggiornare: record modificato da un'altro utente.", "")
            Return Nothing
        End If
        Dim updateRow As dsLibrocassaNET.UtentiRow
        updateRow = dt(0)
        ' A password given back as it is stored is kept; any other is stored hashed.
        If Password <> CStr(CheckDBNull(updateRow("Password"))) Then Password = HashPassword(Password)
        updateRow.Utente = Utente
        updateRow.Password = Password
        updateRow.NomeCompleto = NomeCompleto
        updateRow.IndTipologia = IndTipologia
        ' The new TS goes to the database with the row, so later callers must present this value;
        ' anyone still holding the old one is refused.
        updateRow.TS = Now
        CheckRules(updateRow)
        If HasValidationErrors Then Return Nothing
        Try
            Dim rowsAffected As Integer
            ' OriginalUtente selects the row to change, while Utente carries the possibly new key.
            rowsAffected = Adapter.UpdateCustom(Utente, Password, NomeCompleto, IndTipologia, updateRow.TS, OriginalUtente)
            Select Case rowsAffected
                Case 1
                    Return dt
                Case Else
                    'non ha modificato nulla
                    Return Nothing
            End Select
        Catch ex As System.Data.DBConcurrencyException
            AddError("Errore generico", "Impossibile salvare il record perchè è stato modificato precedentemente da un'altro utente.", "")
            Return Nothing
        Catch ex As Exception
            AddError("Errore generico", ex.Message, "")
            Return Nothing
        End Try
    End Function
#End Region

#Region "DELETE"
    ''' <summary>
    ''' Deletes with no timestamp check, unlike Delete; returns the count the adapter query gives
    ''' back.
    ''' </summary>
    Public Function DeleteByUtente(ByVal utente As String) As Integer
        Return Adapter.DeleteQueryByUtente(utente)
    End Function

    ''' <summary>
    ''' Uses the same timestamp check as Update; returns True only when exactly one row was deleted.
    ''' </summary>
    Public Function Delete(ByVal Utente As String, ByVal TS As Date) As Boolean
        RemoveAllErrors()
        If Utente Is Nothing Then
            AddError("Errore generico", "Impossibile eliminare il record perchè il Utente passato per la cancellazione è null.", "")
            Return False
        End If
        Dim dt As dsLibrocassaNET.UtentiDataTable
        dt = Adapter.GetDataByUtente(Utente)
        If dt.Rows.Count = 0 Then
            AddError("Errore generico", "Impossibile eliminare il record perchè è stato eliminato precedentemente da un'altro utente.", "")
            Return False
        End If
        If FormatDataOraAccess(CheckDBNull(dt.Rows(0).Item("TS"), enumObjectType.DateTimeType)) <> FormatDataOraAccess(TS) Then
            AddError("Errore generico", "Impossibile eliminare il record perchè è stato modificato precedentemente da un'altro utente.", "")
            Return False
        End If
        Dim rowsAffected As Integer
        rowsAffected = Adapter.DeleteQueryByUtente(Utente)
        Return rowsAffected = 1
    End Function
#End Region

#Region "CheckRules"
    ''' <summary>
    ''' The only rule is that Utente is not empty; errors are collected through AddError and callers
    ''' read them back via HasValidationErrors.
    ''' </summary>
    Public Sub CheckRules(ByRef dr As dsLibrocassaNET.UtentiRow)
        If dr.Utente = "" Then
            AddError("Utente", "Campo obbligatorio non compilato.", "txtUtente")
            Exit Sub
        End If
    End Sub
#End Region

#Region "Other Methods"
    Public Function ExistsUtente(ByVal Utente As String) As Boolean
        If Adapter.ScalarQueryExistsUtente(Utente) > 0 Then Return True
        Return False
    End Function


    ''' <summary>
    ''' A missing user and a null name both give "".
    ''' </summary>
    Public Function GetNomeCompleto(ByVal Utente As String) As String
        Dim strNomeCompleto As Object
        strNomeCompleto = Adapter.ScalarQueryGetNomeCompleto(Utente)
        If strNomeCompleto Is Nothing Or strNomeCompleto Is System.DBNull.Value Then
            Return ""
        Else
            Return (strNomeCompleto)
        End If
    End Function

    ''' <summary>
    ''' Returns the stored string, hashed or plain, or "" when there is no user or no password.
    ''' </summary>
    Public Function GetPassword(ByVal Utente As String) As String
        Dim strPassword As Object
        strPassword = Adapter.ScalarQueryGetPassword(Utente)
        If strPassword Is Nothing Or strPassword Is System.DBNull.Value Then
            Return ""
        Else
            Return (strPassword)
        End If
    End Function

    ''' <summary>
    ''' Always stores a freshly salted hash; returns the count the adapter's update query gives
    ''' back.
    ''' </summary>
    Public Function SetPassword(ByVal Utente As String, ByVal password As String) As Integer
        Return Adapter.UpdateQuerySetPassword(HashPassword(password), Utente)
    End Function

    ''' <summary>
    ''' True when the password is the user's: checked against its hash, or, for a password stored
    ''' before passwords were hashed, against the stored text.
    ''' </summary>
    Public Function VerificaPassword(ByVal Utente As String, ByVal password As String) As Boolean
        Dim stored As String = GetPassword(Utente)
        ' Length 49 marks the hashed form: 16 salt bytes plus 20 hash bytes make 36 bytes, which
        ' Base64 writes as 48 characters, plus the leading "#". Any other stored value is compared
        ' as plain text.
        If Not stored.StartsWith("#") OrElse stored.Length <> 49 Then Return stored = password
        ' The first 16 decoded bytes are the salt; hashing the given password with it rebuilds the
        ' whole stored string, salt included, so comparing the strings compares the hashes.
        Return HashPassword(password, System.Convert.FromBase64String(stored.Substring(1)).Take(16).ToArray()) = stored
    End Function

    ''' <summary>
    ''' The password as it is stored: "#" and, in Base64, a random 16-byte salt followed by the
    ''' PBKDF2 hash of the password with that salt.
    ''' </summary>
    Private Shared Function HashPassword(ByVal password As String) As String
        ' VerificaPassword's Take(16) relies on this 16-byte size.
        Dim salt(15) As Byte
        Using rng As New RNGCryptoServiceProvider
            rng.GetBytes(salt)
        End Using
        Return HashPassword(password, salt)
    End Function

    Private Shared Function HashPassword(ByVal password As String, ByVal salt() As Byte) As String
        ' 10000 is the PBKDF2 iteration count; changing it, the salt size or the 20-byte output
        ' makes existing hashes fail verification, and a different total length also breaks the
        ' 49-character test in VerificaPassword.
        Using pbkdf2 As New Rfc2898DeriveBytes(password, salt, 10000)
            Return "#" & System.Convert.ToBase64String(salt.Concat(pbkdf2.GetBytes(20)).ToArray())
        End Using
    End Function

    Public Function GetTipologiaUtente(ByVal Utente As String) As Integer
        Dim TipologiaUtente As Object
        TipologiaUtente = Adapter.ScalarQueryGetIndTipologia(Utente)
        ' Or evaluates both tests; a missing user or a null type gives 0.
        If TipologiaUtente Is Nothing Or TipologiaUtente Is System.DBNull.Value Then
            Return 0
        Else
            Return (TipologiaUtente)
        End If
    End Function

#End Region

End Class
