' Stand-in for the Jet OLE DB provider (System.Data.OleDb, Microsoft.Jet.OLEDB.4.0), which Mono
' does not implement: the types and members that LibrocassaNET and LibrocassaFW call, handing the
' work on to SQLite through Mono.Data.Sqlite. The Data Source of the connection string names the
' SQLite file (the .mdb database, or the .xls workbook that DataGridViewCustom exports to).
' The SQL is Access SQL as the code writes it; Translate turns what SQLite does not take as it is
' (#date# literals, Month, Year, IsNull) into SQLite SQL. "?" parameters bind by position.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer] = 3
        WChar = 130
    End Enum

    Public Class OleDbConnection
        Inherits Component

        Private _connectionString As String = ""
        Private _inner As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                _connectionString = value
                Dim builder As New DbConnectionStringBuilder With {.ConnectionString = value}
                Dim path As String = CStr(builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
                ' As Jet does, a database must be there, while an Excel workbook is made when missing.
                Dim excel As Boolean = builder.ContainsKey("Extended Properties") AndAlso CStr(builder("Extended Properties")).Contains("Excel")
                _inner = New SqliteConnection("Data Source=" & path & ";Version=3;FailIfMissing=" & (Not excel).ToString())
            End Set
        End Property

        Friend ReadOnly Property Inner() As SqliteConnection
            Get
                Return _inner
            End Get
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                If _inner Is Nothing Then Return ConnectionState.Closed
                Return _inner.State
            End Get
        End Property

        Public Sub Open()
            ' With no connection string set, _inner is Nothing and this throws
            ' NullReferenceException, whereas OleDbConnection throws InvalidOperationException
            ' when ConnectionString has not been initialized.
            _inner.Open()
        End Sub

        Public Sub Close()
            If _inner IsNot Nothing Then _inner.Close()
        End Sub

        ''' <summary>
        ''' SQLite has one isolation level for a transaction, so the level asked for is not used.
        ''' </summary>
        Public Function BeginTransaction(ByVal isolationLevel As IsolationLevel) As OleDbTransaction
            Return New OleDbTransaction(Me, _inner.BeginTransaction())
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _inner IsNot Nothing Then _inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class OleDbTransaction
        Implements IDisposable

        Private ReadOnly _connection As OleDbConnection
        Friend ReadOnly Inner As SqliteTransaction

        Friend Sub New(ByVal connection As OleDbConnection, ByVal inner As SqliteTransaction)
            _connection = connection
            Me.Inner = inner
        End Sub

        Public ReadOnly Property Connection() As OleDbConnection
            Get
                Return _connection
            End Get
        End Property

        Public Sub Commit()
            Inner.Commit()
        End Sub

        Public Sub Rollback()
            Inner.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        ''' <summary>
        ''' Only the name and value are kept; the type, size, direction, precision, scale and source
        ''' column are ignored, though OleDbParameter stores and uses them.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer, ByVal direction As ParameterDirection, ByVal precision As Byte, ByVal scale As Byte, ByVal sourceColumn As String, ByVal sourceVersion As DataRowVersion, ByVal sourceColumnNullMapping As Boolean, ByVal value As Object)
            Me.New(name, value)
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits Collections.ObjectModel.Collection(Of OleDbParameter)

        Public Overloads Function Add(ByVal parameter As OleDbParameter) As OleDbParameter
            MyBase.Add(parameter)
            Return parameter
        End Function

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly _parameters As New OleDbParameterCollection

        Public Property CommandText As String
        ''' <summary>
        ''' CommandType is never read, so every command runs as SQL text, whereas OleDbCommand also
        ''' handles StoredProcedure and TableDirect.
        ''' </summary>
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As OleDbConnection
        Public Property Transaction As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.New(commandText, connection, Nothing)
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            Me.CommandText = commandText
            Me.Connection = connection
            Me.Transaction = transaction
        End Sub

        Public ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = CreateSqliteCommand()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = CreateSqliteCommand()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Friend Function CreateSqliteCommand() As SqliteCommand
            Dim cmd As New SqliteCommand(Translate(CommandText), Connection.Inner)
            If Transaction IsNot Nothing Then cmd.Transaction = Transaction.Inner
            For Each p As OleDbParameter In _parameters
                cmd.Parameters.Add(New SqliteParameter With {.Value = SqliteValue(p.Value)})
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' The body is empty: each execution creates and disposes its own SqliteCommand, so this
        ''' object holds nothing to release.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>
        ''' Dates are kept as text: "yyyy-MM-dd" for a day, "yyyy-MM-dd HH:mm:ss" for a time of day.
        ''' </summary>
        Friend Shared Function SqliteDate(ByVal value As Date) As String
            If value.TimeOfDay = TimeSpan.Zero Then Return value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
            Return value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Private Shared Function SqliteValue(ByVal value As Object) As Object
            If value Is Nothing Then Return DBNull.Value
            If TypeOf value Is Date Then Return SqliteDate(CDate(value))
            If TypeOf value Is Decimal Then Return CDbl(value)
            Return value
        End Function

        ''' <summary>
        ''' #MM/dd/yyyy# and #MM/dd/yyyy HH.mm.ss# become dates as SqliteDate writes them;
        ''' IsNull(x) becomes (x IS NULL), Month(x) and Year(x) read the month and year of x.
        ''' </summary>
        Friend Shared Function Translate(ByVal sql As String) As String
            sql = Regex.Replace(sql, "#(\d{1,2})/(\d{1,2})/(\d{4})(?: (\d{1,2})\.(\d{1,2})\.(\d{1,2}))?#",
                Function(m As Match)
                    Dim d As New Date(CInt(m.Groups(3).Value), CInt(m.Groups(1).Value), CInt(m.Groups(2).Value))
                    If m.Groups(4).Success Then d = d.Add(New TimeSpan(CInt(m.Groups(4).Value), CInt(m.Groups(5).Value), CInt(m.Groups(6).Value)))
                    Return "'" & SqliteDate(d) & "'"
                End Function)
            sql = Regex.Replace(sql, "\bIsNull\s*\(([^()]*)\)", "(($1) IS NULL)", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\bMonth\s*\(([^()]*)\)", "CAST(strftime('%m', $1) AS INTEGER)", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\bYear\s*\(([^()]*)\)", "CAST(strftime('%Y', $1) AS INTEGER)", RegexOptions.IgnoreCase)
            Return sql
        End Function
    End Class

    Public Class OleDbDataAdapter
        Inherits Component

        ''' <summary>
        ''' Fill does not apply these mappings, unlike DbDataAdapter.Fill, which maps source table
        ''' and column names through them.
        ''' </summary>
        Private ReadOnly _tableMappings As New DataTableMappingCollection

        Public Property SelectCommand As OleDbCommand
        Public Property InsertCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand
        Public Property DeleteCommand As OleDbCommand

        Public ReadOnly Property TableMappings() As DataTableMappingCollection
            Get
                Return _tableMappings
            End Get
        End Property

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using cmd As SqliteCommand = SelectCommand.CreateSqliteCommand()
                Using adapter As New SqliteDataAdapter(cmd)
                    Return adapter.Fill(dataTable)
                End Using
            End Using
        End Function
    End Class

End Namespace
