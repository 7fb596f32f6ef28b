Namespace dsLibrocassaNETTableAdapters

    ''' <summary>
    ''' Reads and writes the grids' column settings (ParametriGriglie), one row for each user, grid
    ''' and column.
    ''' </summary>
    Public Class ParametriGriglieTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' Column list shared by every select of this adapter. The trailing space lets a WHERE
        ''' clause be appended directly, and Fill matches the selected columns to the
        ''' ParametriGriglieDataTable columns by name.
        ''' </summary>
        Private Const SELECT_PARAMETRI As String = "SELECT Utente, NomeGriglia, NomeColonna, Posizione, EtichettaPersonalizzata, SolaLettura, Visibile, Larghezza, Formula, TS FROM ParametriGriglie "
        ''' <summary>
        ''' Key of one column setting. Callers pass user, grid and column in this order, because
        ''' OleDb binds each "?" by position and ignores the parameter name.
        ''' </summary>
        Private Const WHERE_COLONNA As String = "WHERE Utente = ? AND NomeGriglia = ? AND NomeColonna = ?"

        Public Function GetData() As dsLibrocassaNET.ParametriGriglieDataTable
            ' Every user's settings for every grid, with no ORDER BY, so the row order is whatever
            ' the database returns.
            Return FillTable(New dsLibrocassaNET.ParametriGriglieDataTable, SELECT_PARAMETRI)
        End Function

        Public Function GetEmptyDataTable() As dsLibrocassaNET.ParametriGriglieDataTable
            Return New dsLibrocassaNET.ParametriGriglieDataTable
        End Function

        Public Function GetDataByNomeGriglia(ByVal Utente As String, ByVal NomeGriglia As String) As dsLibrocassaNET.ParametriGriglieDataTable
            ' All of one user's settings for one grid, sorted by ascending Posizione.
            Return FillTable(New dsLibrocassaNET.ParametriGriglieDataTable, SELECT_PARAMETRI & "WHERE Utente = ? AND NomeGriglia = ? ORDER BY Posizione", Utente, NomeGriglia)
        End Function

        Public Function GetDataByNomeColonna(ByVal Utente As String, ByVal NomeGriglia As String, ByVal NomeColonna As String) As dsLibrocassaNET.ParametriGriglieDataTable
            ' Only the rows that match all three key values. An unknown key gives an empty table
            ' rather than Nothing.
            Return FillTable(New dsLibrocassaNET.ParametriGriglieDataTable, SELECT_PARAMETRI & WHERE_COLONNA, Utente, NomeGriglia, NomeColonna)
        End Function

        Public Function InsertCustom(ByVal Utente As String, ByVal NomeGriglia As String, ByVal NomeColonna As String, ByVal Posizione As Integer, ByVal EtichettaPersonalizzata As String, ByVal SolaLettura As Boolean, ByVal Visibile As Boolean, ByVal Larghezza As Integer, ByVal Formula As String, ByVal TS As Date?) As Integer
            ' The ten values follow the column list one to one, so moving a column in the SQL
            ' means moving its argument too. The method returns the number of rows inserted.
            Return ExecuteNonQuery("INSERT INTO ParametriGriglie (Utente, NomeGriglia, NomeColonna, Posizione, EtichettaPersonalizzata, SolaLettura, Visibile, Larghezza, Formula, TS) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                   Utente, NomeGriglia, NomeColonna, Posizione, EtichettaPersonalizzata, SolaLettura, Visibile, Larghezza, Formula, TS)
        End Function

        Public Function UpdateCustom(ByVal Utente As String, ByVal NomeGriglia As String, ByVal NomeColonna As String, ByVal Posizione As Integer, ByVal EtichettaPersonalizzata As String, ByVal SolaLettura As Boolean, ByVal Visibile As Boolean, ByVal Larghezza As Integer, ByVal Formula As String, ByVal TS As Date?, ByVal Original_Utente As String, ByVal Original_NomeGriglia As String, ByVal Original_NomeColonna As String) As Integer
            ' The first ten values fill SET and the last three fill WHERE_COLONNA. A row's key can
            ' therefore be changed by passing the new key and the old one in Original_. The result
            ' is 0 when no row has the original key.
            Return ExecuteNonQuery("UPDATE ParametriGriglie SET Utente = ?, NomeGriglia = ?, NomeColonna = ?, Posizione = ?, EtichettaPersonalizzata = ?, SolaLettura = ?, Visibile = ?, Larghezza = ?, Formula = ?, TS = ? " & WHERE_COLONNA,
                                   Utente, NomeGriglia, NomeColonna, Posizione, EtichettaPersonalizzata, SolaLettura, Visibile, Larghezza, Formula, TS, Original_Utente, Original_NomeGriglia, Original_NomeColonna)
        End Function

        Public Function DeleteQueryByNomeGriglia(ByVal Utente As String, ByVal NomeGriglia As String) As Integer
            ' Removes every column setting of the user for that grid and returns how many rows
            ' went.
            Return ExecuteNonQuery("DELETE FROM ParametriGriglie WHERE Utente = ? AND NomeGriglia = ?", Utente, NomeGriglia)
        End Function

        Public Function DeleteQueryByNomeColonna(ByVal Utente As String, ByVal NomeGriglia As String, ByVal NomeColonna As String) As Integer
            ' Removes at most the rows that match the full key. The result is 0 when none exists.
            Return ExecuteNonQuery("DELETE FROM ParametriGriglie " & WHERE_COLONNA, Utente, NomeGriglia, NomeColonna)
        End Function

        Public Function ScalarQueryExistsNomeColonna(ByVal Utente As String, ByVal NomeGriglia As String, ByVal NomeColonna As String) As Integer?
            ' COUNT(*) always yields one row, so the result is a number of matching rows, 0 when
            ' the key is absent, and callers test it for existence.
            Return CInt(ExecuteScalar("SELECT COUNT(*) FROM ParametriGriglie " & WHERE_COLONNA, Utente, NomeGriglia, NomeColonna))
        End Function

        Public Function ScalarQueryGetFormula(ByVal Utente As String, ByVal NomeGriglia As String, ByVal NomeColonna As String) As Object
            ' Returned as Object. ExecuteScalar gives Nothing when no row matches and DBNull when
            ' the row's Formula is null, so callers can tell the two apart.
            Return ExecuteScalar("SELECT Formula FROM ParametriGriglie " & WHERE_COLONNA, Utente, NomeGriglia, NomeColonna)
        End Function

    End Class

End Namespace
