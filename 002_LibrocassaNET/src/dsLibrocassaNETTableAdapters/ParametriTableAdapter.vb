' Extends the typed table adapter for the Parametri table, which holds a Valore and a TS for each
' Utente and Parametro pair. One method builds a filtered, ordered query and fills a new
' ParametriDataTable. Two methods write rows with hand-built INSERT and UPDATE statements. The
' last treats a row as a counter, reading its Valore and writing back the next number. Every
' method runs its commands on the adapter's Connection and Transaction, and the writing methods
' open the connection only when it is not open and close it afterwards only in that case, so a
' connection the caller opened stays open.
Namespace dsLibrocassaNETTableAdapters

    Partial Public Class ParametriTableAdapter

#Region "FUNZIONI CERCA"

        ''' <summary>
        ''' Each filter is used only when its argument is not empty, so two empty arguments return
        ''' every row. OleDb parameters are positional, so they are added in the same order as the
        ''' placeholders they fill. For example, Utente "U1" with an empty Parametro gives the
        ''' clause WHERE (Utente = ? ) with one parameter.
        ''' </summary>
        Public Function GetDataByCampiRicerca(Utente As String, Parametro As String) As LibrocassaNET.dsLibrocassaNET.ParametriDataTable
            Dim objdt As LibrocassaNET.dsLibrocassaNET.ParametriDataTable
            Dim strSQL As String

            Dim criterioRicercaSUP As String = ""
            Dim criterioRicercaINF As String = ""
            Dim criterioRicercaCOMPLETO As String = ""
            Dim strAND As String = ""

            strAND = ""

            '1:criterio stringa
            If Utilities.IsStringEmptyOrNothing(Utente) Then
                criterioRicercaSUP = ""
            Else
                criterioRicercaSUP = "Utente = ? "
            End If

            '2:criterio stringa
            If Utilities.IsStringEmptyOrNothing(Parametro) Then
                criterioRicercaINF = ""
            Else
                criterioRicercaINF = "Parametro = ?"
            End If

            If criterioRicercaSUP = "" And criterioRicercaINF = "" Then
                criterioRicercaCOMPLETO = ""
            Else
                ' strAND puts AND only between two present criteria, so with both set the clause
                ' reads WHERE (Utente = ? AND Parametro = ?).
                strAND = ""
                criterioRicercaCOMPLETO = "WHERE ("
                If criterioRicercaSUP <> "" Then
                    criterioRicercaCOMPLETO &= strAND & criterioRicercaSUP
                    strAND = " AND "
                End If
                If criterioRicercaINF <> "" Then
                    criterioRicercaCOMPLETO &= strAND & criterioRicercaINF
                    strAND = " AND "
                End If
                criterioRicercaCOMPLETO &= ")"
            End If

            ' With no filter the clause is empty and the query returns the whole table, still
            ' ordered by Utente and then Parametro.
            strSQL = "SELECT Utente, Parametro, Valore, TS FROM Parametri " & criterioRicercaCOMPLETO & "ORDER BY Utente, Parametro"

            Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQL, Me.Connection, Me.Transaction)
            If criterioRicercaSUP <> "" Then cmd.Parameters.AddWithValue("?", Utente)
            If criterioRicercaINF <> "" Then cmd.Parameters.AddWithValue("?", Parametro)
            Me.Adapter.SelectCommand = cmd

            objdt = New LibrocassaNET.dsLibrocassaNET.ParametriDataTable
            ' Fill opens and closes the connection by itself when it is closed, so this method
            ' does not open it explicitly.
            Me.Adapter.Fill(objdt)

            Return objdt
        End Function

#End Region

#Region "INSERT, UPDATE personalizzate"

        ''' <summary>
        ''' TS is not a parameter: the text returned by FormatDataOraAccess is pasted into the
        ''' VALUES list. The three placeholders therefore receive Utente, Parametro and Valore in
        ''' that order. Returns the rows affected by ExecuteNonQuery.
        ''' </summary>
        Public Function InsertCustom(ByVal Utente As String, ByVal Parametro As String, ByVal Valore As String, ByVal TS As Nullable(Of Date)) As Integer
            Dim state As ConnectionState
            Dim sSQL As String
            Dim cmd As OleDb.OleDbCommand

            'apro la connessione (verificando lo stato prima)
            state = Me.Connection.State
            ' The state is saved before opening so that the Finally block closes only a connection
            ' this method opened. The bitwise And tests just the Open flag of the state.
            If (Me.Connection.State And ConnectionState.Open) <> ConnectionState.Open Then
                Me.Connection.Open()
            End If

            sSQL = "INSERT INTO Parametri (Utente, Parametro, Valore, TS) VALUES (?, ?, ?, " & Utilities.FormatDataOraAccess(TS) & ")"
            cmd = New OleDb.OleDbCommand(sSQL, Me.Connection, Me.Transaction)
            Me.Adapter.SelectCommand = cmd
            cmd.Parameters.AddWithValue("?", Utente)
            cmd.Parameters.AddWithValue("?", Parametro)
            cmd.Parameters.AddWithValue("?", Valore)

            Dim intRowsAffected As Integer = 0
            ' Errors are shown in a message box and rethrown, so the caller can tell a failure
            ' from 0 rows affected.
            Try
                intRowsAffected = cmd.ExecuteNonQuery
            Catch exc As Exception
                Beep()
                Utilities.CursoreDefault()
                MsgBox(exc.Message, MsgBoxStyle.Information, "Metodo " & System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                Throw
            Finally
                'chiudo la connessione solo se all'inizio era chiusa
                If state = ConnectionState.Closed Then Me.Connection.Close()
            End Try

            Return intRowsAffected
        End Function

        ''' <summary>
        ''' Returns the rows affected, where 0 means no row matched Original_Utente and
        ''' Original_Parametro. Failures behave as in InsertCustom: a message box, then a rethrow,
        ''' with the Finally restoring the connection state.
        ''' </summary>
        Public Function UpdateCustom(ByVal Utente As String, ByVal Parametro As String, ByVal Valore As String, ByVal TS As Nullable(Of Date), ByVal Original_Utente As String, ByVal Original_Parametro As String) As Integer
            Dim state As ConnectionState
            Dim sSQL As String
            Dim cmd As OleDb.OleDbCommand

            'apro la connessione (verificando lo stato prima)
            state = Me.Connection.State
            If (Me.Connection.State And ConnectionState.Open) <> ConnectionState.Open Then
                Me.Connection.Open()
            End If

            ' SET takes the new Utente and Parametro, WHERE the original ones, so the key can
            ' change. The five parameters follow the order of the placeholders.
            sSQL = "UPDATE Parametri SET Utente = ?, Parametro = ?, Valore = ?, TS = " & Utilities.FormatDataOraAccess(TS) & " WHERE Utente = ? AND Parametro = ?"
            cmd = New OleDb.OleDbCommand(sSQL, Me.Connection, Me.Transaction)
            Me.Adapter.SelectCommand = cmd
            cmd.Parameters.AddWithValue("?", Utente)
            cmd.Parameters.AddWithValue("?", Parametro)
            cmd.Parameters.AddWithValue("?", Valore)
            cmd.Parameters.AddWithValue("?", Original_Utente)
            cmd.Parameters.AddWithValue("?", Original_Parametro)

            Dim intRowsAffected As Integer = 0
            Try
                intRowsAffected = cmd.ExecuteNonQuery
            Catch exc As Exception
                Beep()
                Utilities.CursoreDefault()
                MsgBox(exc.Message, MsgBoxStyle.Information, "Metodo " & System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                Throw
            Finally
                'chiudo la connessione solo se all'inizio era chiusa
                If state = ConnectionState.Closed Then Me.Connection.Close()
            End Try

            Return intRowsAffected
        End Function

#End Region

        ''' <summary>
        ''' Reserves and returns the next number of a counter that is stored as text in Valore. When
        ''' maxValoreDaTabella is positive, the result is always above it, so the counter skips past
        ''' a value the caller supplies.
        ''' </summary>
        Public Function GetAndReserveValoreNumeratore(ByVal utente As String, ByVal parametro As String, Optional ByVal maxValoreDaTabella As Integer = 0) As Integer
            Dim state As ConnectionState
            Dim sSQL As String
            Dim cmd As OleDb.OleDbCommand
            Dim dt As DataTable

            'apro la connessione (verificando lo stato prima)
            state = Me.Connection.State
            If (Me.Connection.State And ConnectionState.Open) <> ConnectionState.Open Then
                Me.Connection.Open()
            End If

            Dim resValore As Integer = 0
            ' There is no Catch here, so any error reaches the caller without a message box, and
            ' the Finally only restores the connection state.
            Try
                'verifico se esiste la riga per utente+parametro
                sSQL = "SELECT Valore FROM Parametri WHERE Utente = ? AND Parametro = ?"
                dt = New DataTable
                cmd = New OleDb.OleDbCommand(sSQL, Me.Connection, Me.Transaction)
                Me.Adapter.SelectCommand = cmd
                Me.Adapter.SelectCommand.Parameters.AddWithValue("?", utente)
                Me.Adapter.SelectCommand.Parameters.AddWithValue("?", parametro)
                Me.Adapter.Fill(dt)

                If dt.Rows.Count > 0 Then
                    Dim resUpdate As Integer

                    'aggiorno la riga
                    Dim valoreCorrente As Integer = 0
                    ' A Valore that is Nothing after CheckDBNull, or is not numeric, counts as 0,
                    ' so the next number becomes 1.
                    Dim objvaloreCorrente As Object = Utilities.CheckDBNull(dt.Rows(0)("Valore"), Utilities.enumObjectType.StringType)
                    If objvaloreCorrente IsNot Nothing AndAlso IsNumeric(objvaloreCorrente) Then
                        valoreCorrente = CInt(objvaloreCorrente)
                    End If
                    ' Example: a stored 7 with maxValoreDaTabella 10 gives Max(8, 11) = 11, while
                    ' a stored 7 with 0 gives 8.
                    If maxValoreDaTabella > 0 Then
                        resValore = Math.Max(valoreCorrente + 1, maxValoreDaTabella + 1)
                    Else
                        resValore = valoreCorrente + 1
                    End If
                    ' The new value is written back as text, the same form in which it is read.
                    sSQL = "UPDATE Parametri SET Valore = ? WHERE Utente = ? AND Parametro = ?"
                    cmd = New OleDb.OleDbCommand(sSQL, Me.Connection, Me.Transaction)
                    cmd.Parameters.AddWithValue("?", resValore.ToString())
                    cmd.Parameters.AddWithValue("?", utente)
                    cmd.Parameters.AddWithValue("?", parametro)
                    resUpdate = cmd.ExecuteNonQuery
                Else

                    'inserisco la riga
                    If maxValoreDaTabella > 0 Then
                        ' Here maxValoreDaTabella is positive, so Max(1, ...) always yields
                        ' maxValoreDaTabella + 1, for example 5 gives 6. Otherwise a new counter
                        ' starts at 1.
                        resValore = Math.Max(1, maxValoreDaTabella + 1)
                    Else
                        resValore = 1
                    End If
                    ' The new row leaves TS unset and stores Valore as text, as the update branch
                    ' does.
                    sSQL = "INSERT INTO Parametri (Utente, Parametro, Valore) VALUES (?, ? , ?)"
                    Dim cmdInsertParam As OleDb.OleDbCommand = New OleDb.OleDbCommand(sSQL, Me.Connection, Me.Transaction)
                    cmdInsertParam.Parameters.AddWithValue("?", utente)
                    cmdInsertParam.Parameters.AddWithValue("?", parametro)
                    cmdInsertParam.Parameters.AddWithValue("?", resValore.ToString())
                    Dim resInsert As Integer = cmdInsertParam.ExecuteNonQuery

                End If
            Finally
                'chiudo la connessione solo se all'inizio era chiusa
                If state = ConnectionState.Closed Then Me.Connection.Close()
            End Try

            ' The returned number is the one just stored, so the next call continues from it.
            Return resValore
        End Function

    End Class

End Namespace
