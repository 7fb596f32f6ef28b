Namespace dsLibrocassaNETTableAdapters

    ''' <summary>
    ''' Reads and writes the accounts (Sottoconti).
    ''' </summary>
    Public Class SottocontiTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Shared column list. The trailing space lets WHERE or ORDER BY follow directly.
        ''' </summary>
        Private Const SELECT_SOTTOCONTI As String = "SELECT Sottoconto, Descrizione, TS FROM Sottoconti "

        Public Function GetData() As dsLibrocassaNET.SottocontiDataTable
            ' Every account, sorted by code.
            Return FillTable(New dsLibrocassaNET.SottocontiDataTable, SELECT_SOTTOCONTI & "ORDER BY Sottoconto")
        End Function

        Public Function GetDataBySottoconto(ByVal Sottoconto As String) As dsLibrocassaNET.SottocontiDataTable
            ' Exact match on the code. An unknown code gives an empty table.
            Return FillTable(New dsLibrocassaNET.SottocontiDataTable, SELECT_SOTTOCONTI & "WHERE Sottoconto = ?", Sottoconto)
        End Function

        ''' <summary>
        ''' An empty or Nothing argument drops its filter; the description is matched with LIKE.
        ''' </summary>
        Public Function GetDataByCampiRicerca(ByVal Sottoconto As String, ByVal Descrizione As String) As dsLibrocassaNET.SottocontiDataTable
            ' criteri and valori grow together, so the nth "?" in the WHERE clause always gets the
            ' nth value.
            Dim criteri As New List(Of String)
            Dim valori As New List(Of Object)
            If Not Utilities.IsStringEmptyOrNothing(Sottoconto) Then
                criteri.Add("Sottoconto = ?")
                valori.Add(Sottoconto)
            End If
            ' Descrizione goes to LIKE unchanged. Wildcards must come from the caller, and text
            ' without them matches only an equal description.
            If Not Utilities.IsStringEmptyOrNothing(Descrizione) Then
                criteri.Add("Descrizione LIKE ?")
                valori.Add(Descrizione)
            End If
            ' Example: Sottoconto empty and Descrizione "Banca%" give "WHERE (Descrizione LIKE ?)
            ' " with one value. Both empty give no WHERE, and every account is returned.
            Dim sqlWhere As String = If(criteri.Count = 0, "", "WHERE (" & String.Join(" AND ", criteri) & ") ")
            Return FillTable(New dsLibrocassaNET.SottocontiDataTable, SELECT_SOTTOCONTI & sqlWhere & "ORDER BY Sottoconto", valori.ToArray())
        End Function

        Public Function GetElencoSottoconti() As DataTable
            ' A plain DataTable with just the two columns, sorted by code, for lists.
            Return FillTable(New DataTable, "SELECT Sottoconto, Descrizione FROM Sottoconti ORDER BY Sottoconto")
        End Function

        ''' <summary>
        ''' The list with a first row of empty code and emptyText as description, there even when
        ''' there are no accounts: the main window's "Tutti" always needs it.
        ''' </summary>
        Public Function GetElencoSottocontiAllowEmpty(ByVal emptyText As String) As DataTable
            ' The empty row is built on the table just read, so it gets the same two columns.
            Dim elenco As DataTable = GetElencoSottoconti()
            Dim vuota As DataRow = elenco.NewRow()
            vuota("Sottoconto") = ""
            vuota("Descrizione") = emptyText
            ' InsertAt puts the row before the first account. The row exists only in this
            ' DataTable and is never written to the database.
            elenco.Rows.InsertAt(vuota, 0)
            Return elenco
        End Function

        Public Function InsertCustom(ByVal Sottoconto As String, ByVal Descrizione As String, ByVal TS As Date?) As Integer
            ' Returns the number of rows inserted.
            Return ExecuteNonQuery("INSERT INTO Sottoconti (Sottoconto, Descrizione, TS) VALUES (?, ?, ?)", Sottoconto, Descrizione, TS)
        End Function

        Public Function UpdateCustom(ByVal Sottoconto As String, ByVal Descrizione As String, ByVal TS As Date?, ByVal Original_Sottoconto As String) As Integer
            ' The new values fill SET and Original_Sottoconto fills WHERE, which lets the code
            ' itself be renamed. The result is 0 when the original code is absent.
            Return ExecuteNonQuery("UPDATE Sottoconti SET Sottoconto = ?, Descrizione = ?, TS = ? WHERE Sottoconto = ?", Sottoconto, Descrizione, TS, Original_Sottoconto)
        End Function

        Public Function DeleteQueryBySottoconto(ByVal Sottoconto As String) As Integer
            ' The result is 0 when no account has that code.
            Return ExecuteNonQuery("DELETE FROM Sottoconti WHERE Sottoconto = ?", Sottoconto)
        End Function

        Public Function ScalarQueryExistsSottoconto(ByVal Sottoconto As String) As Integer?
            ' COUNT(*) always returns one row, so the result is 0 or the number of accounts with
            ' the code.
            Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Sottoconti WHERE Sottoconto = ?", Sottoconto))
        End Function

        Public Function ScalarQueryGetDescrizione(ByVal Sottoconto As String) As Object
            ' Nothing when the code is absent, DBNull when the description is null.
            Return ExecuteScalar("SELECT Descrizione FROM Sottoconti WHERE Sottoconto = ?", Sottoconto)
        End Function

    End Class

End Namespace
