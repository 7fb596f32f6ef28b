Imports System.Data.OleDb

Namespace dsLibrocassaNETTableAdapters

    ''' <summary>
    ''' Connection and commands of the table adapters written by hand: the connection string of
    ''' My.Settings, and commands whose "?" parameters take the given values in order.
    ''' </summary>
    Public MustInherit Class TableAdapterBase
        Inherits Global.System.ComponentModel.Component

        ''' <summary>
        ''' Created on first use and reused by every FillTable of this instance, which replaces its
        ''' SelectCommand each time.
        ''' </summary>
        Private _adapter As OleDbDataAdapter
        ''' <summary>
        ''' One connection per adapter instance. The connection string is read from My.Settings only
        ''' when the connection is first created.
        ''' </summary>
        Private _connection As OleDbConnection

        Protected ReadOnly Property Adapter() As OleDbDataAdapter
            Get
                If _adapter Is Nothing Then _adapter = New OleDbDataAdapter()
                Return _adapter
            End Get
        End Property

        Friend ReadOnly Property Connection() As OleDbConnection
            Get
                If _connection Is Nothing Then
                    _connection = New OleDbConnection()
                    _connection.ConnectionString = My.MySettings.Default.LibrocassaNETConnectionString
                End If
                Return _connection
            End Get
        End Property

        Protected Function NewCommand(ByVal sql As String, ByVal values() As Object) As OleDbCommand
            ' Values are bound in array order to the "?" placeholders, so their count and order
            ' must match the SQL. AddWithValue infers the OleDb type from each value.
            Dim cmd As New OleDbCommand(sql, Connection)
            For Each value As Object In values
                cmd.Parameters.AddWithValue("?", value)
            Next
            Return cmd
        End Function

        Protected Function FillTable(Of T As DataTable)(ByVal dataTable As T, ByVal sql As String, ByVal ParamArray values() As Object) As T
            ' Fill opens a closed connection itself and closes it again afterwards. It adds the
            ' rows to those already in dataTable, and the same table is returned.
            Adapter.SelectCommand = NewCommand(sql, values)
            Adapter.Fill(dataTable)
            Return dataTable
        End Function

        ''' <summary>
        ''' Runs the command on the connection, opening it only for the command when it is closed.
        ''' </summary>
        Private Function Execute(ByVal sql As String, ByVal values() As Object, ByVal scalar As Boolean) As Object
            ' The earlier state is kept so that only a connection opened here gets closed again.
            Dim previousConnectionState As ConnectionState = Connection.State
            ' State is tested as flags, checking just the Open bit.
            If (Connection.State And ConnectionState.Open) <> ConnectionState.Open Then Connection.Open()
            Try
                If scalar Then Return NewCommand(sql, values).ExecuteScalar()
                Return NewCommand(sql, values).ExecuteNonQuery()
            Finally
                ' Runs even when the command throws. A connection the caller had already opened
                ' stays open.
                If previousConnectionState = ConnectionState.Closed Then Connection.Close()
            End Try
        End Function

        Protected Function ExecuteNonQuery(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            ' The count of rows affected, converted from the Object that Execute returns.
            Return CInt(Execute(sql, values, False))
        End Function

        Protected Function ExecuteScalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
            ' First column of the first row, or Nothing when the query returns no rows.
            Return Execute(sql, values, True)
        End Function

    End Class

End Namespace
