Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb

''' <summary>
''' Business layer for the Sottoconti table. It wraps the typed table adapter, collects validation
''' errors through the BaseBusiness error methods, and guards Update and Delete with a timestamp
''' comparison against the stored TS column.
''' </summary>
Public Class Sottoconti
    Inherits BaseBusiness

    Private SottocontiAdapter As LibrocassaNET.dsLibrocassaNETTableAdapters.SottocontiTableAdapter
    ''' <summary>
    ''' The adapter is created on first access and reused for the whole life of this instance.
    ''' </summary>
    Protected ReadOnly Property Adapter() As LibrocassaNET.dsLibrocassaNETTableAdapters.SottocontiTableAdapter
        Get
            If SottocontiAdapter Is Nothing Then
                SottocontiAdapter = New LibrocassaNET.dsLibrocassaNETTableAdapters.SottocontiTableAdapter()
            End If
            Return SottocontiAdapter
        End Get
    End Property

    Public Function GetData() As dsLibrocassaNET.SottocontiDataTable
        Return Adapter.GetData()
    End Function

    Public Function GetDataBySottoconto(ByVal Sottoconto As String) As dsLibrocassaNET.SottocontiDataTable
        Return Adapter.GetDataBySottoconto(Sottoconto)
    End Function

    Public Function GetDataByCampiRicerca(ByVal Sottoconto As String, ByVal Descrizione As String) As dsLibrocassaNET.SottocontiDataTable
        ' Both search fields go through Utilities.StringOrNothing before the adapter query runs.
        Return Adapter.GetDataByCampiRicerca(Utilities.StringOrNothing(Sottoconto), Utilities.StringOrNothing(Descrizione))
    End Function

    Public Function Insert(ByVal Sottoconto As String, ByVal Descrizione As String) As dsLibrocassaNET.SottocontiDataTable
        ' Errors from earlier calls are cleared first, so HasValidationErrors reflects only this
        ' insert.
        RemoveAllErrors()

        ' controllo che il codice inserito non esista già
        Dim dt As dsLibrocassaNET.SottocontiDataTable = Adapter.GetDataBySottoconto(Sottoconto)
        Dim dr As dsLibrocassaNET.SottocontiRow
        ' An existing row with the same key stops the insert. The error is tied to the
        ' txtSottoconto field.
        If dt.Count = 0 Then
            dr = dt.NewSottocontiRow
        Else
            AddError("Sottoconto", "Campo chiave già utilizzato.", "txtSottoconto")
            Return Nothing
        End If

        dr.Sottoconto = Sottoconto
        dr.Descrizione = Descrizione
        ' TS is set once here, and InsertCustom writes that same value, so the returned table
        ' holds the stored timestamp.
        dr.TS = DateTime.Now

        CheckRules(dr)
        If HasValidationErrors Then
            Return Nothing
        Else
            ' This only adds the row to the local table. The database write is the InsertCustom
            ' call below.
            dt.AddSottocontiRow(dr)
        End If

        Dim i As Integer
        Try
            i = Adapter.InsertCustom(Sottoconto, Descrizione, dr.TS)
            ' Success means exactly one affected row. Any other count returns Nothing without
            ' adding an error.
            Select Case i
                Case 1
                    Return dt
                Case Else
                    Return Nothing
            End Select
        Catch ex As System.Exception
            AddError("Errore generico", ex.Message)
            Return Nothing
        End Try
    End Function

    Public Function Update(ByVal OriginalSottoconto As String, ByVal Sottoconto As String, ByVal Descrizione As String, ByVal TS As Nullable(Of DateTime)) As dsLibrocassaNET.SottocontiDataTable
        RemoveAllErrors()

        Dim dt As dsLibrocassaNET.SottocontiDataTable = Adapter.GetDataBySottoconto(OriginalSottoconto)
        If dt.Count = 0 Then
            AddError("Errore generico", "Impossibile aggiornare: record cancellato da un'altro utente.")
            Return Nothing
        Else
            ' Checks for concurrent edits by comparing the stored TS with the caller's TS, after
            ' both pass through FormatDataOraAccess. The values only need to match at the
            ' precision that format keeps; a difference means the row was saved again after the
            ' caller read it.
            If Utilities.FormatDataOraAccess(Utilities.CheckDBNull((dt.Rows(0)("TS")), Utilities.enumObjectType.DateTimeType)) <> Utilities.FormatDataOraAccess(TS) Then
                AddError("Errore generico", "Impossibile aggiornare: record modificato da un'altro utente.")
                Return Nothing
            End If
        End If

        Dim dr As dsLibrocassaNET.SottocontiRow = dt(0)
        dr.Sottoconto = Sottoconto
        dr.Descrizione = Descrizione
        dr.TS = DateTime.Now

        CheckRules(dr)
        If HasValidationErrors Then
            Return Nothing
        End If

        Try
            Dim i As Integer
            ' The row is located by OriginalSottoconto, so a new Sottoconto value changes the key
            ' of that row.
            i = Adapter.UpdateCustom(Sottoconto, Descrizione, dr.TS, OriginalSottoconto)
            Select Case i
                Case 1
                    Return dt
                Case Else
                    Return Nothing
            End Select
        Catch ex As DBConcurrencyException
            AddError("Errore generico", "Impossibile salvare il record perchè è stato modificato precedentemente da un'altro utente.")
            Return Nothing
        Catch ex As System.Exception
            AddError("Errore generico", ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the same checks as Update. A null key, a missing row or a stale TS each add an error
    ''' and return False.
    ''' </summary>
    Public Function Delete(ByVal Sottoconto As String, ByVal TS As Nullable(Of DateTime)) As Boolean
        RemoveAllErrors()

        If Sottoconto Is Nothing Then
            AddError("Errore generico", "Impossibile eliminare il record perchè la Sottoconto passato per la cancellazione è null.")
            Return False
        End If

        Dim dt = Adapter.GetDataBySottoconto(Sottoconto)
        If dt.Rows.Count = 0 Then
            AddError("Errore generico", "Impossibile eliminare il record perchè è stato eliminato precedentemente da un'altro utente.")
            Return False
        Else
            If Utilities.FormatDataOraAccess(Utilities.CheckDBNull((dt.Rows(0)("TS")), Utilities.enumObjectType.DateTimeType)) <> Utilities.FormatDataOraAccess(TS) Then
                AddError("Errore generico", "Impossibile eliminare il record perchè è stato modificato precedentemente da un'altro utente.")
                Return False
            End If
        End If

        ' This call is not inside a Try, so database exceptions reach the caller. The result is
        ' True only when exactly one row is deleted.
        Dim i As Integer = Adapter.DeleteQueryBySottoconto(Sottoconto)
        Return i = 1
    End Function

    ''' <summary>
    ''' The only rule is a non-empty key. In Visual Basic a Nothing string compares equal to "", so
    ''' a null Sottoconto fails too.
    ''' </summary>
    Public Sub CheckRules(ByRef dr As dsLibrocassaNET.SottocontiRow)
        If dr.Sottoconto = "" Then
            AddError("Sottoconto", "Campo obbligatorio non compilato.", "txtSottoconto")
            Exit Sub
        End If
    End Sub

    Public Function ExistsSottoconto(ByVal Sottoconto As String) As Boolean
        ' If the comparison yields no value, myExists is null and the method falls to the Else
        ' branch, returning False.
        Dim myExists As Nullable(Of Boolean) = (Adapter.ScalarQueryExistsSottoconto(Sottoconto) > 0)
        If myExists = True Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetDescrizione(ByVal Sottoconto As String) As String
        Dim strReturn As Object = Adapter.ScalarQueryGetDescrizione(Sottoconto)
        ' Returns "" both when no row is found (Nothing) and when the column is NULL.
        If strReturn Is Nothing Or strReturn Is DBNull.Value Then Return ""
        Return CType(strReturn, String)
    End Function


    Public Function GetElencoSottoconti() As DataTable
        Return Adapter.GetElencoSottoconti()
    End Function


    Public Function GetElencoSottocontiAllowEmpty(ByVal emptyText As String) As DataTable
        Return Adapter.GetElencoSottocontiAllowEmpty(emptyText)
    End Function

    ''' <summary>
    ''' Unlike Delete, this skips the TS check and records no errors. It returns the affected row
    ''' count as given by the adapter.
    ''' </summary>
    Public Function DeleteBySottoconto(ByVal Sottoconto As Object) As Integer
        Return Adapter.DeleteQueryBySottoconto(CStr(Sottoconto))
    End Function

End Class
