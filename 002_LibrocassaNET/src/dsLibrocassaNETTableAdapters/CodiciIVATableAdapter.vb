' Extends the generated CodiciIVA table adapter with hand-written queries over the CodiciIVA
' table. It offers two lookup lists of code and description, a filtered search returning the typed
' CodiciIVADataTable, and insert and update commands. Each query method builds an OleDbCommand on
' the adapter's shared Connection and Transaction, so calling AttachTransaction first makes later
' reads and writes run inside the caller's transaction. Read methods install their command as the
' adapter's SelectCommand and let Fill run it. InsertCustom and UpdateCustom open the connection
' only when it is not already open, and close it afterwards only when they found it closed.
Imports LibrocassaNET.dsLibrocassaNET
Imports System.Data.OleDb
Imports System.Reflection

Namespace dsLibrocassaNETTableAdapters

    Partial Public Class CodiciIVATableAdapter

        'definizione della transazione per il database
        Public Sub AttachTransaction(ByVal t As OleDbTransaction)
            ' Both the transaction and its connection are taken over, because a command cannot
            ' execute when its Connection differs from its Transaction's connection; after this
            ' call every command built below uses t.
            Me.Transaction = t
            Me.Connection = t.Connection
        End Sub

        'definizione della transazione per il database
        Public Function GetTransaction() As OleDbTransaction
            ' Returns the transaction currently set on the adapter, so a caller can commit or roll
            ' back the work done through these methods.
            Return (Me.Transaction)
        End Function

        ''' <summary>
        ''' Returns every code with its description, sorted by code, as an untyped DataTable. Fill
        ''' opens and closes the connection itself when it finds it closed.
        ''' </summary>
        Public Function GetElencoCodiciIVA() As DataTable

            ' select
            Dim sqlString As String = "SELECT CodiceIVA, DescrizioneIVA FROM  CodiciIVA CodiciIVA_1 ORDER BY CodiceIVA"
            Dim cmd As OleDbCommand = New OleDbCommand(sqlString, Me.Connection, Me.Transaction)

            Me.Adapter.SelectCommand = cmd

            Dim data As New DataTable
            Me.Adapter.Fill(data)
            Return (data)
        End Function

        ''' <summary>
        ''' Returns the same list as GetElencoCodiciIVA plus one blank row. The first SELECT yields
        ''' one empty pair per table row, and UNION removes duplicates, so the blank row appears
        ''' once and sorts first under ORDER BY. If the table has no rows, no blank row is produced
        ''' either.
        ''' </summary>
        Public Function GetElencoCodiciIVAAllowEmpty() As DataTable

            ' select
            Dim sqlString As String = _
                "SELECT '' AS CodiceIVA, '' AS DescrizioneIVA " + _
                "FROM CodiciIVA " + _
                "UNION " + _
                "SELECT CodiceIVA, DescrizioneIVA FROM  CodiciIVA CodiciIVA_1 " + _
                "ORDER BY CodiceIVA"
            Dim cmd As OleDbCommand = New OleDbCommand(sqlString, Me.Connection, Me.Transaction)

            Me.Adapter.SelectCommand = cmd

            Dim data As New DataTable
            Me.Adapter.Fill(data)
            Return (data)
        End Function

        ''' <summary>
        ''' Searches with optional filters: an empty or Nothing argument drops its condition, and
        ''' when both are empty every row is returned.
        ''' </summary>
        Public Function GetDataByCampiRicerca(ByVal CodiceIVA As String, ByVal DescrizioneIVA As String) As CodiciIVADataTable

            Dim sqlWhereCodiceIVA As String = ""
            Dim sqlWhereDescrizioneIVA As String = ""
            Dim sqlWhere As String = ""
            Dim prefissoWhere As String = ""

            If (IsStringEmptyOrNothing(CodiceIVA)) Then
                sqlWhereCodiceIVA = ""
            Else
                sqlWhereCodiceIVA = "CodiceIVA = ? "
            End If

            If (IsStringEmptyOrNothing(DescrizioneIVA)) Then
                sqlWhereDescrizioneIVA = ""
            Else
                sqlWhereDescrizioneIVA = "DescrizioneIVA LIKE ?"
            End If

            If (sqlWhereCodiceIVA = "" And sqlWhereDescrizioneIVA = "") Then
                sqlWhere = ""
            Else
                ' With both filters set, the clause becomes WHERE (CodiceIVA = ?  AND
                ' DescrizioneIVA LIKE ?); with only the description it is WHERE (DescrizioneIVA
                ' LIKE ?). prefissoWhere puts AND only between two conditions.
                prefissoWhere = ""
                sqlWhere = "WHERE ("
                If (sqlWhereCodiceIVA <> "") Then
                    sqlWhere &= prefissoWhere & sqlWhereCodiceIVA
                    prefissoWhere = " AND "
                End If
                If (sqlWhereDescrizioneIVA <> "") Then
                    sqlWhere &= prefissoWhere & sqlWhereDescrizioneIVA
                    prefissoWhere = " AND "
                End If

                sqlWhere &= ")"
            End If

            ' select
            Dim sqlString As String
            sqlString = "SELECT CodiceIVA, DescrizioneIVA, AliquotaIVA, TS" + _
                " FROM CodiciIVA " & sqlWhere & _
                 "ORDER BY CodiceIVA"

            Dim cmd As OleDbCommand = New OleDbCommand(sqlString, Me.Connection, Me.Transaction)
            ' OleDb binds ? placeholders by position, so parameters are added in the same order as
            ' their conditions appear in the WHERE clause.
            If (sqlWhereCodiceIVA <> "") Then
                cmd.Parameters.AddWithValue("?", CodiceIVA)
            End If
            If (sqlWhereDescrizioneIVA <> "") Then
                ' The description reaches LIKE exactly as given, so any wildcards must already be
                ' in the caller's string.
                cmd.Parameters.AddWithValue("?", DescrizioneIVA)
            End If
            Me.Adapter.SelectCommand = cmd

            Dim data As New CodiciIVADataTable
            Me.Adapter.Fill(data)

            Return (data)
        End Function

        ''' <summary>
        ''' Inserts one row and returns the affected row count reported by ExecuteNonQuery.
        ''' </summary>
        Public Function InsertCustom(ByVal CodiceIVA As String, _
                                     ByVal DescrizioneIVA As String, _
                                     ByVal AliquotaIVA As Decimal, _
                                     ByVal TS As System.Nullable(Of Date) _
                                     ) As Integer

            ' The starting state is remembered so the Finally block closes the connection only if
            ' this method opened it. A connection the caller opened, for instance for a
            ' transaction, stays open.
            Dim previousConnectionState As ConnectionState = Me.Connection.State
            If ((Me.Connection.State And ConnectionState.Open) _
                        <> ConnectionState.Open) Then
                Me.Connection.Open()
            End If

            Dim nRows As Integer

            ' insert
            Dim sqlStringInsert As String
            ' TS is written into the SQL text through FormatDataOraAccess rather than bound, so
            ' only three parameters follow, matching the three ? markers.
            sqlStringInsert = _
                "INSERT INTO CodiciIVA " + _
                "(CodiceIVA, DescrizioneIVA, AliquotaIVA, TS) " + _
                "VALUES (?, ?, ?, " & FormatDataOraAccess(TS) & ")"
            Dim cmdInsert As OleDbCommand = New OleDbCommand(sqlStringInsert, Me.Connection, _
                                                             Me.Transaction)
            Me.Adapter.SelectCommand = cmdInsert

            cmdInsert.Parameters.AddWithValue("?", CodiceIVA)
            cmdInsert.Parameters.AddWithValue("?", DescrizioneIVA)
            cmdInsert.Parameters.AddWithValue("?", AliquotaIVA)

            nRows = 0
            ' On failure the user sees the message, titled with the method name, and the exception
            ' is still rethrown to the caller.
            Try
                nRows = cmdInsert.ExecuteNonQuery()
            Catch e As Exception
                Beep()
                CursoreDefault()
                MsgBox(e.Message, MsgBoxStyle.Information, "Metodo " &
                    System.Reflection.MethodBase.GetCurrentMethod().ToString())
                Throw
            Finally
                If (previousConnectionState = ConnectionState.Closed) Then
                    Me.Connection.Close()
                End If
            End Try

            Return nRows

        End Function

        ''' <summary>
        ''' Updates the row whose code is Original_CodiceIVA and returns the affected row count; 0
        ''' means no row had that code.
        ''' </summary>
        Public Function UpdateCustom(ByVal CodiceIVA As String, _
                                     ByVal DescrizioneIVA As String, _
                                     ByVal AliquotaIVA As Decimal, _
                                     ByVal TS As System.Nullable(Of Date), _
                                     ByVal Original_CodiceIVA As String _
                                     ) As Integer

            ' Uses the same open-if-needed, close-only-if-opened-here handling as InsertCustom.
            Dim previousConnectionState As ConnectionState = Me.Connection.State
            If ((Me.Connection.State And ConnectionState.Open) _
                        <> ConnectionState.Open) Then
                Me.Connection.Open()
            End If

            Dim nRows As Integer

            ' update
            Dim sqlStringUpdate As String
            ' As in InsertCustom, TS is formatted into the text, so the four parameters below map
            ' in order to CodiceIVA, DescrizioneIVA, AliquotaIVA and the WHERE key.
            sqlStringUpdate = _
                "UPDATE CodiciIVA SET CodiceIVA = ?, DescrizioneIVA = ?, AliquotaIVA = ?, TS = " & FormatDataOraAccess(TS) &
                " WHERE CodiceIVA = ?"
            ' mettere nel WHERE solo i parametri
            Dim cmdUpdate As OleDbCommand = New OleDbCommand(sqlStringUpdate, Me.Connection, _
                                                             Me.Transaction)
            Me.Adapter.SelectCommand = cmdUpdate

            cmdUpdate.Parameters.AddWithValue("?", CodiceIVA)
            cmdUpdate.Parameters.AddWithValue("?", DescrizioneIVA)
            cmdUpdate.Parameters.AddWithValue("?", AliquotaIVA)
            ' The WHERE takes the original code, so the SET can rename it.
            cmdUpdate.Parameters.AddWithValue("?", Original_CodiceIVA)

            nRows = 0
            ' Errors are shown to the user and rethrown, so the caller can tell a failure from 0
            ' rows updated.
            Try
                nRows = cmdUpdate.ExecuteNonQuery()
            Catch e As Exception
                Beep()
                CursoreDefault()
                MsgBox(e.Message, MsgBoxStyle.Information, "Metodo " &
                    System.Reflection.MethodBase.GetCurrentMethod().ToString())
                Throw
            Finally
                If (previousConnectionState = ConnectionState.Closed) Then
                    Me.Connection.Close()
                End If
            End Try

            Return nRows

        End Function

    End Class

End Namespace
