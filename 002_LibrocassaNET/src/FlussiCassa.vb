' Wraps a typed table adapter for cash-flow rows with lookup, insert, update and delete operations
' that record problems in the base class's validation error list instead of throwing. Every write
' stamps a fresh TS timestamp, and Update and Delete first reload the stored row and compare its
' TS with the caller's, refusing the change when they differ. Callers must therefore keep the TS
' returned by the previous save. SalvaDati drives these writes from a DataTable's row states and
' copies each row's collected messages into its RowError. All database access goes through one
' adapter that is created on first use and reused by the instance.
Imports LibrocassaFW

Public Class FlussiCassa
    Inherits BaseBusiness

#Region "Campi Privati"
    ''' <summary>
    ''' Backing field for Adapter; it stays Nothing until the property is first read.
    ''' </summary>
    Private FlussiCassaAdapter As dsLibrocassaNETTableAdapters.FlussiCassaTableAdapter
#End Region

#Region "Proprietà"
    ''' <summary>
    ''' Creates the table adapter lazily, so every method on the same instance shares one adapter
    ''' object.
    ''' </summary>
    Protected ReadOnly Property Adapter() As dsLibrocassaNETTableAdapters.FlussiCassaTableAdapter
        Get
            If FlussiCassaAdapter Is Nothing Then
                FlussiCassaAdapter = New dsLibrocassaNETTableAdapters.FlussiCassaTableAdapter
            End If
            Return FlussiCassaAdapter
        End Get
    End Property
#End Region

#Region "Public Methods"

    Public Function GetData() As dsLibrocassaNET.FlussiCassaDataTable
        Return Me.Adapter.GetData
    End Function

    Public Function GetDataByID(ByVal ID As Integer) As dsLibrocassaNET.FlussiCassaDataTable
        Return Me.Adapter.GetDataByID(ID)
    End Function

    ''' <summary>
    ''' Passes year, month and sottoconto unchanged to the adapter query of the same name.
    ''' </summary>
    Public Function GetDataByCampiRicerca(ByVal anno As Integer, ByVal mese As Integer, ByVal sottoconto As String) As dsLibrocassaNET.FlussiCassaDataTable
        Return Me.Adapter.GetDataByCampiRicerca(anno, mese, sottoconto)
    End Function

    ''' <summary>
    ''' Returns the highest stored ID, or 0 when the scalar query yields Nothing or DBNull, for
    ''' example on an empty table.
    ''' </summary>
    Public Function GetMaxID() As Integer

        Dim rValue As Object = Me.Adapter.ScalarQueryGetMaxID

        If (rValue Is Nothing) Or (rValue Is DBNull.Value) Then
            Return 0
        Else
            Return CType(rValue, Integer)
        End If

    End Function

    ''' <summary>
    ''' Adds one row after checking that the key is free and that CheckRules passes. It returns a
    ''' table holding the new row with its TS, or Nothing after recording an error.
    ''' </summary>
    Public Function Insert(ByVal ID As Integer, ByVal DataReg As Date?, ByVal Sottoconto As String, ByVal Operazione As String, ByVal Entrate As Decimal, ByVal Uscite As Decimal, ByVal NumeroDoc As String, ByVal DataDoc As Date?, ByVal Imponibile As Decimal, ByVal CodiceIVA As String, ByVal Contropartita As String, ByVal Utente As String) As dsLibrocassaNET.FlussiCassaDataTable
        Me.RemoveAllErrors()
        Dim dr As dsLibrocassaNET.FlussiCassaRow
        ' An existing row with this ID is reported against the ID field and the txtID control, and
        ' nothing is written.
        Dim dt As dsLibrocassaNET.FlussiCassaDataTable = Me.Adapter.GetDataByID(ID)
        If dt.Count = 0 Then
            dr = dt.NewFlussiCassaRow
        Else
            Me.AddError("ID", "Campo chiave già utilizzato.", "txtID")
            Return Nothing
        End If

        dr.ID = ID

        ' A nullable date without a value is stored as a database null on the row rather than as a
        ' default date.
        If (Not DataReg.HasValue) Then
            dr.SetDataRegNull()
        Else
            dr.DataReg = DataReg
        End If

        dr.Utente = Utente

        dr.Sottoconto = Sottoconto

        dr.Operazione = Operazione

        dr.Entrate = Entrate

        dr.Uscite = Uscite

        dr.NumeroDoc = NumeroDoc

        If (Not DataDoc.HasValue) Then
            dr.SetDataDocNull()
        Else
            dr.DataDoc = DataDoc
        End If

        dr.Imponibile = Imponibile

        dr.CodiceIVA = CodiceIVA

        dr.Contropartita = Contropartita

        ' This timestamp is both saved and returned in the row, and later Update or Delete calls
        ' compare against it.
        dr.TS = DateTime.Now
        ' Validation runs on the filled row before it is added to the table, so a rejected row
        ' never appears in dt.
        Me.CheckRules(dr)
        If Me.HasValidationErrors Then Return Nothing

        dt.AddFlussiCassaRow(dr)
        Try
            Dim rowsAffected As Integer
            ' The database write uses the raw parameters plus the row's TS, so the stored TS
            ' matches the one in the returned table.
            rowsAffected = Me.Adapter.InsertCustom(ID, DataReg, Sottoconto, Operazione, Entrate, Uscite, NumeroDoc, DataDoc, Imponibile, CodiceIVA, Contropartita, Utente, dr.TS)

            ' Any count other than one returns Nothing without adding an error.
            If (rowsAffected = 1) Then
                Return dt
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Me.AddError("Errore generico", ex.Message, "")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Rewrites the row found by OriginalID, allowing the key itself to change to ID. TS must be
    ''' the value the caller last read; a mismatch means someone else saved in between.
    ''' </summary>
    Public Function Update(ByVal OriginalID As Integer, ByVal ID As Integer, ByVal DataReg As Date?, ByVal Sottoconto As String, ByVal Operazione As String, ByVal Entrate As Decimal, ByVal Uscite As Decimal, ByVal NumeroDoc As String, ByVal DataDoc As Date?, ByVal Imponibile As Decimal, ByVal CodiceIVA As String, ByVal Contropartita As String, ByVal Utente As String, ByVal TS As Date?) As dsLibrocassaNET.FlussiCassaDataTable
        Me.RemoveAllErrors()
        Dim dr As dsLibrocassaNET.FlussiCassaRow
        Dim dt As dsLibrocassaNET.FlussiCassaDataTable = Me.Adapter.GetDataByID(OriginalID)
        If dt.Count = 0 Then
            ' Reports the row as deleted by another user when no row matches the original key.
            Me.AddError("Errore generico", "Impossibile aggiornare: record cancellato da un'altro utente.", "")
            Return Nothing
        End If
        ' Both timestamps go through the same helper before comparing, so the check works on
        ' formatted values rather than raw Date instances.
        If Utilities.FormatDataOraAccess(Utilities.CheckDBNull(dt.Rows(0)("TS"), Utilities.enumObjectType.DateTimeType)) <> Utilities.FormatDataOraAccess(TS) Then
            Me.AddError("Errore generico", "Impossibile aggiornare: record modificato da un'altro utente.", "")
            Return Nothing
        End If

        dr = dt.Item(0)

        dr.ID = ID

        If (Not DataReg.HasValue) Then
            dr.SetDataRegNull()
        Else
            dr.DataReg = DataReg
        End If

        dr.Sottoconto = Sottoconto

        dr.Operazione = Operazione

        dr.Entrate = Entrate

        dr.Uscite = Uscite

        dr.NumeroDoc = NumeroDoc

        If (Not DataDoc.HasValue) Then
            dr.SetDataDocNull()
        Else
            dr.DataDoc = DataDoc
        End If

        dr.Imponibile = Imponibile

        dr.CodiceIVA = CodiceIVA

        dr.Contropartita = Contropartita

        dr.Utente = Utente

        ' A new stamp replaces the old one. The caller receives it through the returned table and
        ' must pass it on the next Update.
        Dim nowTS As Date? = DateTime.Now
        dr.TS = nowTS
        Me.CheckRules(dr)
        If Me.HasValidationErrors Then Return Nothing

        Try

            Dim rowsAffected As Integer
            ' OriginalID is the last argument and locates the row, while ID is written as the new
            ' key value.
            rowsAffected = Adapter.UpdateCustom(ID, DataReg, Sottoconto, Operazione, Entrate, Uscite, NumeroDoc, DataDoc, Imponibile, CodiceIVA, Contropartita, Utente, nowTS, OriginalID)

            If (rowsAffected = 1) Then
                Return dt
            Else
                Return Nothing
            End If

        Catch ex As DBConcurrencyException
            ' An adapter concurrency exception gets its own message, and any other exception
            ' records its own message unchanged.
            Me.AddError("Errore generico", "Impossibile salvare il record perchè è stato modificato precedentemente da un'altro utente.", "")
            Return Nothing
        Catch ex As Exception
            Me.AddError("Errore generico", ex.Message, "")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Deletes by ID only when the stored TS still matches the caller's, returning True only when
    ''' exactly one row was removed.
    ''' </summary>
    Public Function Delete(ByVal ID As Integer, ByVal TS As DateTime) As Boolean
        Me.RemoveAllErrors()

        ' For an Integer, Nothing compares as 0, so this rejects an ID of 0.
        If ID = Nothing Then
            Me.AddError("Errore generico", "Impossibile eliminare il record perchè la ID passato per la cancellazione è null.", "")
            Return False
        End If
        Dim dt As dsLibrocassaNET.FlussiCassaDataTable = Me.Adapter.GetDataByID(ID)
        If dt.Rows.Count = 0 Then
            Me.AddError("Errore generico", "Impossibile eliminare il record perchè è stato eliminato precedentemente da un'altro utente.", "")
            Return False
        End If
        ' This uses the same timestamp comparison as Update, so a row changed since it was read is
        ' not deleted.
        If Utilities.FormatDataOraAccess(Utilities.CheckDBNull(dt.Rows(0)("TS"), Utilities.enumObjectType.DateTimeType)) <> Utilities.FormatDataOraAccess(TS) Then
            Me.AddError("Errore generico", "Impossibile eliminare il record perchè è stato modificato precedentemente da un'altro utente.", "")
            Return False
        End If

        Dim intResult As Integer

        ' A count other than one returns False without recording an error.
        intResult = Adapter.DeleteQueryByID(ID)

        Return (intResult = 1)

    End Function


    ''' <summary>
    ''' The only rule is a non-zero ID. It adds a single error bound to txtID and stops.
    ''' </summary>
    Public Sub CheckRules(ByRef dr As dsLibrocassaNET.FlussiCassaRow)
        If dr.ID = 0 Then
            Me.AddError("ID", "Campo obbligatorio non compilato.", "txtID")
            Return
        End If
    End Sub

    ''' <summary>
    ''' Treats any positive count from the scalar query as existing.
    ''' </summary>
    Public Function ExistsID(ByVal ID As Integer) As Boolean
        If (Adapter.ScalarQueryExistsID(ID) > 0) Then
            Return True
        End If
        Return False
    End Function

    Public Function GetEmptyDataTable() As DataTable
        Return Adapter.GetEmptyDataTable
    End Function


    ''' <summary>
    ''' Saves every added, modified or deleted row of the caller's table and returns the same table.
    ''' Rows that failed carry their messages in RowError.
    ''' </summary>
    Public Function SalvaDati(ByRef dtFlussiCassa As DataTable, ByVal utente As String) As DataTable
        If dtFlussiCassa Is Nothing Then
            Return Nothing
        End If
        Dim dr As DataRow
        Dim dtTemp As DataTable
        Dim errors As String
        ' Rows are visited from the last to the first, and each row is handled on its own.
        For i As Integer = dtFlussiCassa.Rows.Count - 1 To 0 Step -1
            ' Errors are cleared per row so messages from an earlier row never land in a later
            ' row's RowError.
            Me.ValidationErrors.Clear()
            dr = dtFlussiCassa.Rows(i)
            Select Case dr.RowState
                Case DataRowState.Added
                    ' The supplied user name overwrites the row's Utente before saving.
                    dr("Utente") = utente
                    dtTemp = Me.Insert(Utilities.CheckDBNull(dr("ID"), Utilities.enumObjectType.IntegerType), Utilities.CheckDBNull(dr("DataReg"), Utilities.enumObjectType.DateTimeType), Utilities.CheckDBNull(dr("Sottoconto"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("Operazione"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("Entrate"), Utilities.enumObjectType.DecimalType), Utilities.CheckDBNull(dr("Uscite"), Utilities.enumObjectType.DecimalType), Utilities.CheckDBNull(dr("NumeroDoc"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("DataDoc"), Utilities.enumObjectType.DateTimeType), Utilities.CheckDBNull(dr("Imponibile"), Utilities.enumObjectType.DecimalType), Utilities.CheckDBNull(dr("CodiceIVA"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("Contropartita"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("Utente"), Utilities.enumObjectType.StringType))
                    ' On success the stored TS and ID are copied back, so a later Update of this
                    ' row passes the timestamp check.
                    If dtTemp IsNot Nothing Then
                        dr("TS") = dtTemp.Rows(0).Item("TS")
                        dr("ID") = dtTemp.Rows(0).Item("ID")
                    End If
                Case DataRowState.Modified
                    dr("Utente") = utente
                    ' The Original version of ID is passed as the lookup key, so a row whose key
                    ' was edited is still found.
                    dtTemp = Me.Update(Utilities.CheckDBNull(dr("ID", DataRowVersion.Original), Utilities.enumObjectType.IntegerType), Utilities.CheckDBNull(dr("ID"), Utilities.enumObjectType.IntegerType), Utilities.CheckDBNull(dr("DataReg"), Utilities.enumObjectType.DateTimeType), Utilities.CheckDBNull(dr("Sottoconto"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("Operazione"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("Entrate"), Utilities.enumObjectType.DecimalType), Utilities.CheckDBNull(dr("Uscite"), Utilities.enumObjectType.DecimalType), Utilities.CheckDBNull(dr("NumeroDoc"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("DataDoc"), Utilities.enumObjectType.DateTimeType), Utilities.CheckDBNull(dr("Imponibile"), Utilities.enumObjectType.DecimalType), Utilities.CheckDBNull(dr("CodiceIVA"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("Contropartita"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("Utente"), Utilities.enumObjectType.StringType), Utilities.CheckDBNull(dr("TS"), Utilities.enumObjectType.DateTimeType))
                    If dtTemp IsNot Nothing Then
                        dr("TS") = dtTemp.Rows(0).Item("TS")
                    End If
                Case DataRowState.Deleted
                    ' Deleted rows expose only their Original values. Delete's Boolean result is
                    ' ignored, and only the errors it records reach RowError.
                    Me.Delete(Utilities.CheckDBNull(dr("ID", DataRowVersion.Original), Utilities.enumObjectType.IntegerType), Utilities.CheckDBNull(dr("TS", DataRowVersion.Original), Utilities.enumObjectType.DateTimeType))
            End Select

            ' Error messages are joined with line breaks into one RowError string, for example two
            ' messages give two lines.
            If Me.HasValidationErrors Then
                errors = ""
                For Each errItem As KeyValuePair(Of String, String) In Me.ValidationErrors
                    errors &= errItem.Value & Environment.NewLine
                Next
                dr.RowError = errors
            End If
        Next

        If dtFlussiCassa.HasErrors Then
            For Each drError As DataRow In dtFlussiCassa.Rows
                Select Case drError.RowState
                    Case DataRowState.Added
                    Case DataRowState.Modified
                End Select
            Next
        End If

        ' Row states are left as they are, so the caller sees which rows succeeded through the
        ' copied TS and RowError values.
        Return dtFlussiCassa
    End Function

    ''' <summary>
    ''' The adapter fills sommaEntrate, sommaUscite and sottoconto through the ByRef arguments for
    ''' the given date range.
    ''' </summary>
    Public Sub GetTotaliDaDataAData(ByVal daData As Date?, ByVal aData As Date?, ByRef sommaEntrate As Decimal, ByRef sommaUscite As Decimal, ByRef sottoconto As String)
        Me.Adapter.GetTotaliDaDataAData(daData, aData, sommaEntrate, sommaUscite, sottoconto)
    End Sub
#End Region

End Class
