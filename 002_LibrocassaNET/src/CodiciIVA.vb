Imports LibrocassaNET.dsLibrocassaNETTableAdapters

''' <summary>
''' VAT codes (CodiciIVA): the same rules as Sottoconti, over CodiciIVATableAdapter.
''' </summary>
Public Class CodiciIVA
    Inherits BaseBusiness

    ''' <summary>
    ''' Created on the first use of Adapter and then reused by every method of this instance.
    ''' </summary>
    Private CodiciIVAAdapter As CodiciIVATableAdapter
    Protected ReadOnly Property Adapter() As CodiciIVATableAdapter
        Get
            If CodiciIVAAdapter Is Nothing Then
                CodiciIVAAdapter = New CodiciIVATableAdapter()
            End If
            Return CodiciIVAAdapter
        End Get
    End Property

    Public Function GetDataByCampiRicerca(ByVal CodiceIVA As String, ByVal DescrizioneIVA As String) As dsLibrocassaNET.CodiciIVADataTable
        Return Adapter.GetDataByCampiRicerca(Utilities.StringOrNothing(CodiceIVA), Utilities.StringOrNothing(DescrizioneIVA))
    End Function

    Public Function GetElencoCodiciIVA() As DataTable
        Return Adapter.GetElencoCodiciIVA()
    End Function

    Public Function GetElencoCodiciIVAAllowEmpty() As DataTable
        Return Adapter.GetElencoCodiciIVAAllowEmpty()
    End Function

    Public Function Insert(ByVal CodiceIVA As String, ByVal DescrizioneIVA As String, ByVal AliquotaIVA As Decimal) As dsLibrocassaNET.CodiciIVADataTable
        ' Errors are cleared first so that HasValidationErrors reports only what this call finds.
        RemoveAllErrors()

        ' controllo che il codice inserito non esista già
        Dim dt As dsLibrocassaNET.CodiciIVADataTable = Adapter.GetDataByCodiceIVA(CodiceIVA)
        Dim dr As dsLibrocassaNET.CodiciIVARow
        ' The lookup by code doubles as the table for the new row: an empty result means the code
        ' is free.
        If dt.Count = 0 Then
            dr = dt.NewCodiciIVARow
        Else
            ' A code already in use is reported against the field CodiceIVA and the control
            ' txtCodiceIVA, and Nothing is returned.
            AddError("CodiceIVA", "Campo chiave già utilizzato.", "txtCodiceIVA")
            Return Nothing
        End If

        dr.CodiceIVA = CodiceIVA
        dr.DescrizioneIVA = DescrizioneIVA
        dr.AliquotaIVA = AliquotaIVA
        ' The stamp written here is the TS that Update later compares to detect a change made by
        ' someone else.
        dr.TS = DateTime.Now

        CheckRules(dr)
        If HasValidationErrors Then Return Nothing
        ' The row only joins the local table handed back to the caller; the database write is
        ' InsertCustom with the same values.
        dt.AddCodiciIVARow(dr)

        Try
            ' Exactly one inserted row counts as success and returns the table; any other count
            ' gives Nothing, and an exception becomes an "Errore generico" error.
            If Adapter.InsertCustom(CodiceIVA, DescrizioneIVA, AliquotaIVA, dr.TS) = 1 Then Return dt
            Return Nothing
        Catch ex As System.Exception
            AddError("Errore generico", ex.Message)
            Return Nothing
        End Try
    End Function

    Public Function Update(ByVal OriginalCodiceIVA As String, ByVal CodiceIVA As String, ByVal DescrizioneIVA As String, ByVal AliquotaIVA As Decimal, ByVal TS As Nullable(Of DateTime)) As dsLibrocassaNET.CodiciIVADataTable
        RemoveAllErrors()

        ' Read by the original code, since CodiceIVA may be a new value for the key.
        Dim dt As dsLibrocassaNET.CodiciIVADataTable = Adapter.GetDataByCodiceIVA(OriginalCodiceIVA)
        If dt.Count = 0 Then
            AddError("Errore generico", "Impossibile aggiornare: record cancellato da un'altro utente.")
            Return Nothing
        End If
        ' Optimistic check: the stored TS and the caller's TS both go through FormatDataOraAccess
        ' and must match, else the row was saved by someone else after the caller read it.
        If Utilities.FormatDataOraAccess(Utilities.CheckDBNull(dt.Rows(0)("TS"), Utilities.enumObjectType.DateTimeType)) <> Utilities.FormatDataOraAccess(TS) Then
            AddError("Errore generico", "Impossibile aggiornare: record modificato da un'altro utente.")
            Return Nothing
        End If

        Dim dr As dsLibrocassaNET.CodiciIVARow = dt(0)
        dr.CodiceIVA = CodiceIVA
        dr.DescrizioneIVA = DescrizioneIVA
        dr.AliquotaIVA = AliquotaIVA
        dr.TS = DateTime.Now

        CheckRules(dr)
        If HasValidationErrors Then Return Nothing

        Try
            ' UpdateCustom gets the new values plus OriginalCodiceIVA, the code the row was read
            ' under.
            If Adapter.UpdateCustom(CodiceIVA, DescrizioneIVA, AliquotaIVA, dr.TS, OriginalCodiceIVA) = 1 Then Return dt
            Return Nothing
        Catch ex As System.Exception
            AddError("Errore generico", ex.Message)
            Return Nothing
        End Try
    End Function

    Public Function DeleteByCodiceIVA(ByVal CodiceIVA As Object) As Integer
        ' Returns the adapter's count of deleted rows, with no rule check and no error handling.
        Return Adapter.DeleteQueryByCodiceIVA(CStr(CodiceIVA))
    End Function

    Public Sub CheckRules(ByRef dr As dsLibrocassaNET.CodiciIVARow)
        ' The only rule is a non-empty code; Exit Sub ends the checks at the first failure.
        If dr.CodiceIVA = "" Then
            AddError("CodiceIVA", "Campo obbligatorio non compilato.", "txtCodiceIVA")
            Exit Sub
        End If
    End Sub

    Public Function ExistsCodiceIVA(ByVal CodiceIVA As String) As Boolean
        ' Any count above zero means the code exists.
        Return Adapter.ScalarQueryExistsCodiceIVA(CodiceIVA) > 0
    End Function

End Class
