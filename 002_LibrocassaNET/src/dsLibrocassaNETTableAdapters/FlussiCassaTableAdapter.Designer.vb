Option Strict Off
Option Explicit On

Namespace dsLibrocassaNETTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class FlussiCassaTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter
        
        Private _connection As Global.System.Data.OleDb.OleDbConnection
        
        Private _transaction As Global.System.Data.OleDb.OleDbTransaction
        
        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.OleDb.OleDbCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Transaction() As Global.System.Data.OleDb.OleDbTransaction
            Get
                Return Me._transaction
            End Get
            Set
                Me._transaction = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    Me.CommandCollection(i).Transaction = Me._transaction
                    i = (i + 1)
                Loop
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.DeleteCommand) Is Nothing)) Then
                    Me.Adapter.DeleteCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.InsertCommand) Is Nothing)) Then
                    Me.Adapter.InsertCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.UpdateCommand) Is Nothing)) Then
                    Me.Adapter.UpdateCommand.Transaction = Me._transaction
                End If
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "FlussiCassa"
            tableMapping.ColumnMappings.Add("ID", "ID")
            tableMapping.ColumnMappings.Add("DataReg", "DataReg")
            tableMapping.ColumnMappings.Add("Utente", "Utente")
            tableMapping.ColumnMappings.Add("Operazione", "Operazione")
            tableMapping.ColumnMappings.Add("Entrate", "Entrate")
            tableMapping.ColumnMappings.Add("Uscite", "Uscite")
            tableMapping.ColumnMappings.Add("NumeroDoc", "NumeroDoc")
            tableMapping.ColumnMappings.Add("DataDoc", "DataDoc")
            tableMapping.ColumnMappings.Add("CodiceIVA", "CodiceIVA")
            tableMapping.ColumnMappings.Add("TS", "TS")
            tableMapping.ColumnMappings.Add("Sottoconto", "Sottoconto")
            tableMapping.ColumnMappings.Add("Contropartita", "Contropartita")
            tableMapping.ColumnMappings.Add("Imponibile", "Imponibile")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
            Me._connection.ConnectionString = My.MySettings.Default.LibrocassaNETConnectionString
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(4) {}
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT        ID, DataReg, Utente, Operazione, Entrate, Uscite, NumeroDoc, DataDo"& _ 
                "c, CodiceIVA, TS, Sottoconto, Contropartita, Imponibile"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"FROM            FlussiCa"& _ 
                "ssa"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(1) = New Global.System.Data.OleDb.OleDbCommand()
            Me._commandCollection(1).Connection = Me.Connection
            Me._commandCollection(1).CommandText = "DELETE FROM FlussiCassa WHERE ID = ?"
            Me._commandCollection(1).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("ID", Global.System.Data.OleDb.OleDbType.[Integer], 0, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "ID", Global.System.Data.DataRowVersion.Original, false, Nothing))
            Me._commandCollection(2) = New Global.System.Data.OleDb.OleDbCommand()
            Me._commandCollection(2).Connection = Me.Connection
            Me._commandCollection(2).CommandText = "SELECT CodiceIVA, Contropartita, DataDoc, DataReg, Entrate, ID, Imponibile, NumeroD"& _ 
                "oc, Operazione, Sottoconto, TS, Uscite, Utente FROM FlussiCassa WHERE (ID = ?)"
            Me._commandCollection(2).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("ID", Global.System.Data.OleDb.OleDbType.[Integer], 0, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "ID", Global.System.Data.DataRowVersion.Current, false, Nothing))
            Me._commandCollection(3) = New Global.System.Data.OleDb.OleDbCommand()
            Me._commandCollection(3).Connection = Me.Connection
            Me._commandCollection(3).CommandText = "SELECT COUNT(*) FROM FlussiCassa WHERE ID = ?"
            Me._commandCollection(3).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.OleDb.OleDbParameter("ID", Global.System.Data.OleDb.OleDbType.[Integer], 0, Global.System.Data.ParameterDirection.Input, CType(0,Byte), CType(0,Byte), "ID", Global.System.Data.DataRowVersion.Current, false, Nothing))
            Me._commandCollection(4) = New Global.System.Data.OleDb.OleDbCommand()
            Me._commandCollection(4).Connection = Me.Connection
            Me._commandCollection(4).CommandText = "SELECT MAX(ID) AS MaxID FROM FlussiCassa"
            Me._commandCollection(4).CommandType = Global.System.Data.CommandType.Text
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As dsLibrocassaNET.FlussiCassaDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetData() As dsLibrocassaNET.FlussiCassaDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Dim dataTable As dsLibrocassaNET.FlussiCassaDataTable = New dsLibrocassaNET.FlussiCassaDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataByID(ByVal ID As Integer) As dsLibrocassaNET.FlussiCassaDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(2)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(ID,Integer)
            Dim dataTable As dsLibrocassaNET.FlussiCassaDataTable = New dsLibrocassaNET.FlussiCassaDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, false)>  _
        Public Overloads Overridable Function DeleteQueryByID(ByVal ID As Integer) As Integer
            Dim command As Global.System.Data.OleDb.OleDbCommand = Me.CommandCollection(1)
            command.Parameters(0).Value = CType(ID,Integer)
            Dim previousConnectionState As Global.System.Data.ConnectionState = command.Connection.State
            If ((command.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                command.Connection.Open
            End If
            Dim returnValue As Integer
            Try 
                returnValue = command.ExecuteNonQuery
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    command.Connection.Close
                End If
            End Try
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function ScalarQueryExistsID(ByVal ID As Integer) As Global.System.Nullable(Of Integer)
            Dim command As Global.System.Data.OleDb.OleDbCommand = Me.CommandCollection(3)
            command.Parameters(0).Value = CType(ID,Integer)
            Dim previousConnectionState As Global.System.Data.ConnectionState = command.Connection.State
            If ((command.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                command.Connection.Open
            End If
            Dim returnValue As Object
            Try 
                returnValue = command.ExecuteScalar
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    command.Connection.Close
                End If
            End Try
            If ((returnValue Is Nothing)  _
                        OrElse (returnValue.GetType Is GetType(Global.System.DBNull))) Then
                Return New Global.System.Nullable(Of Integer)()
            Else
                Return New Global.System.Nullable(Of Integer)(CType(returnValue,Integer))
            End If
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function ScalarQueryGetMaxID() As Global.System.Nullable(Of Integer)
            Dim command As Global.System.Data.OleDb.OleDbCommand = Me.CommandCollection(4)
            Dim previousConnectionState As Global.System.Data.ConnectionState = command.Connection.State
            If ((command.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                command.Connection.Open
            End If
            Dim returnValue As Object
            Try 
                returnValue = command.ExecuteScalar
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    command.Connection.Close
                End If
            End Try
            If ((returnValue Is Nothing)  _
                        OrElse (returnValue.GetType Is GetType(Global.System.DBNull))) Then
                Return New Global.System.Nullable(Of Integer)()
            Else
                Return New Global.System.Nullable(Of Integer)(CType(returnValue,Integer))
            End If
        End Function
        
        Public Sub AttachTransaction(ByVal t As Global.System.Data.OleDb.OleDbTransaction)
            Me.Transaction = t
            Me.Connection = t.Connection
        End Sub
        
        Public Function GetTransaction() As Global.System.Data.OleDb.OleDbTransaction
            Return Me.Transaction
        End Function
        
        Public Function GetEmptyDataTable() As Global.System.Data.DataTable
            Dim st As String = "SELECT ID, DataReg, Sottoconto, Operazione, Entrate, Uscite, NumeroDoc, DataDoc, I"& _
                "mponibile, CodiceIVA, Contropartita, Utente, TS  FROM FlussiCassa WHERE (0 = 1)"
            Dim cmd As Global.System.Data.OleDb.OleDbCommand = New Global.System.Data.OleDb.OleDbCommand(st, Me.Connection, Me.Transaction)
            Me.Adapter.SelectCommand = cmd
            Dim returnValue As Global.System.Data.DataTable = New Global.System.Data.DataTable()
            Me.Adapter.Fill(returnValue)
            ' The key lets Merge put the saved rows back onto the rows of the grid instead of adding them again.
            returnValue.PrimaryKey = New Global.System.Data.DataColumn() {returnValue.Columns("ID")}
            Return returnValue
        End Function
        
        Public Overloads Function GetDataByCampiRicerca(ByVal anno As Integer, ByVal mese As Integer, ByVal sottoconto As String) As dsLibrocassaNET.FlussiCassaDataTable
            Dim sqlSottoConto As String = ""
            If Utilities.IsStringEmptyOrNothing(sottoconto) = False Then
                sqlSottoConto = " AND sottoconto = ? "
            End If
            Dim st As String = "SELECT ID, DataReg, Sottoconto, Operazione, Entrate, Uscite, NumeroDoc, DataDoc, Imp"& _
                "onibile, CodiceIVA, Contropartita, Utente, TS  FROM FlussiCassa WHERE (Month(DataReg) = ? ) AND (Year(DataReg) = ?) " & sqlSottoConto &"ORDER BY ID"
            Dim cmd As Global.System.Data.OleDb.OleDbCommand = New Global.System.Data.OleDb.OleDbCommand(st, Me.Connection, Me.Transaction)
            Me.Adapter.SelectCommand = cmd
            Me.Adapter.SelectCommand.Parameters.AddWithValue("?", mese)
            Me.Adapter.SelectCommand.Parameters.AddWithValue("?", anno)
            If Utilities.IsStringEmptyOrNothing(sottoconto) = False Then
                Me.Adapter.SelectCommand.Parameters.AddWithValue("?", sottoconto)
            End If
            Dim dataTable As dsLibrocassaNET.FlussiCassaDataTable = New dsLibrocassaNET.FlussiCassaDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        Public Sub GetTotaliDaDataAData(ByVal daData As Global.System.Nullable(Of Date), ByVal aData As Global.System.Nullable(Of Date), ByRef sommaEntrate As Decimal, ByRef sommaUscite As Decimal, ByVal sottoconto As String)
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Connection.State
            If ((Me.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Connection.Open
            End If
            Try
                If (daData.HasValue = false) Then
                    daData = DateTime.MinValue
                End If
                If (aData.HasValue = false) Then
                    aData = DateTime.MaxValue
                End If
                Dim sqlSottoConto As String = ""
                If Utilities.IsStringEmptyOrNothing(sottoconto) = False Then
                    sqlSottoConto = " AND sottoconto = ? "
                End If
                Dim sql As String = "SELECT Sum(IIf(IsNull([Entrate]),0,[Entrate])) AS SommaEntrate, Sum(IIf(IsN"& _ 
                    "ull([Uscite]),0,[Uscite])) AS SommaUscite"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"FROM FlussiCassa WHER"& _ 
                    "E FlussiCassa.DataReg between "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& (Utilities.FormatDataAccess(daData)& (" AND "& (Utilities.FormatDataAccess(aData) & (sqlSottoConto & ";"))))
                Dim cmd As Global.System.Data.OleDb.OleDbCommand = New Global.System.Data.OleDb.OleDbCommand(sql, Me.Connection, Me.Transaction)
                If Utilities.IsStringEmptyOrNothing(sottoconto) = False Then
                    cmd.Parameters.AddWithValue("?", sottoconto)
                End If
                Me.Adapter.SelectCommand = cmd
                Dim dtb As Global.System.Data.DataTable = New Global.System.Data.DataTable()
                Me.Adapter.Fill(dtb)
                If (dtb.Rows.Count > 0) Then
                    sommaEntrate = CType(Utilities.CheckDBNull(dtb.Rows(0).Item("SommaEntrate"), Utilities.enumObjectType.DecimalType),Decimal)
                    sommaUscite = CType(Utilities.CheckDBNull(dtb.Rows(0).Item("SommaUscite"), Utilities.enumObjectType.DecimalType),Decimal)
                Else
                    sommaEntrate = 0
                    sommaUscite = 0
                End If
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Connection.Close
                End If
            End Try
        End Sub
        
        Public Function InsertCustom(ByVal ID As Integer, ByVal DataReg As Global.System.Nullable(Of Date), ByVal Sottoconto As String, ByVal Operazione As String, ByVal Entrate As Decimal, ByVal Uscite As Decimal, ByVal NumeroDoc As String, ByVal DataDoc As Global.System.Nullable(Of Date), ByVal Imponibile As Decimal, ByVal CodiceIVA As String, ByVal Contropartita As String, ByVal Utente As String, ByVal TS As Global.System.Nullable(Of Date)) As Integer
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Connection.State
            If ((Me.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Connection.Open
            End If
            Dim sql As String = "INSERT INTO FlussiCassa (ID, DataReg, Sottoconto, Operazione, Entrate, Uscite, "& _ 
                "NumeroDoc, DataDoc, Imponibile, CodiceIVA, Contropartita, Utente, TS) VALUES (?,"& _ 
                " "& (Utilities.FormatDataAccess(DataReg)& (", ?, ?, "& (Utilities.formatDecimalValueAccess(Entrate)& (", "& (Utilities.formatDecimalValueAccess(Uscite)& (", ?, "& (Utilities.FormatDataAccess(DataDoc)& (", "& (Utilities.formatDecimalValueAccess(Imponibile)& (", ?, ?, ?, "& (Utilities.FormatDataOraAccess(TS)& ")")))))))))))
            Dim cmd As Global.System.Data.OleDb.OleDbCommand = New Global.System.Data.OleDb.OleDbCommand(sql, Me.Connection, Me.Transaction)
            Me.Adapter.SelectCommand = cmd
            cmd.Parameters.AddWithValue("?", ID)
            cmd.Parameters.AddWithValue("?", Sottoconto)
            cmd.Parameters.AddWithValue("?", Operazione)
            cmd.Parameters.AddWithValue("?", NumeroDoc)
            cmd.Parameters.AddWithValue("?", CodiceIVA)
            cmd.Parameters.AddWithValue("?", Contropartita)
            cmd.Parameters.AddWithValue("?", Utente)
            Dim result As Integer = 0
            Try 
                result = cmd.ExecuteNonQuery
            Catch ex As Exception
                Beep()
                Utilities.CursoreDefault()
                MsgBox(ex.Message, MsgBoxStyle.Information, "Metodo " & System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Throw
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Connection.Close
                End If
            End Try
            Return result
        End Function
        
        Public Function UpdateCustom(ByVal ID As Integer, ByVal DataReg As Global.System.Nullable(Of Date), ByVal Sottoconto As String, ByVal Operazione As String, ByVal Entrate As Decimal, ByVal Uscite As Decimal, ByVal NumeroDoc As String, ByVal DataDoc As Global.System.Nullable(Of Date), ByVal Imponibile As Decimal, ByVal CodiceIVA As String, ByVal Contropartita As String, ByVal Utente As String, ByVal TS As Global.System.Nullable(Of Date), ByVal Original_ID As Integer) As Integer
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Connection.State
            If ((Me.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Connection.Open
            End If
            Dim sql As String = "UPDATE FlussiCassa SET ID = ?, DataReg = "& (Utilities.FormatDataAccess(DataReg)& (", Sottoconto = ?, Operazione = ?, Entrate = "& (Utilities.formatDecimalValueAccess(Entrate)& (", Uscite = "& (Utilities.formatDecimalValueAccess(Uscite)& (", NumeroDoc = ?, DataDoc = "& (Utilities.FormatDataAccess(DataDoc)& (", Imponibile = "& (Utilities.formatDecimalValueAccess(Imponibile)& (", CodiceIVA = ?, Contropartita = ?, Utente = ?, TS = "& (Utilities.FormatDataOraAccess(TS)& " WHERE ID = ?")))))))))))
            Dim cmd As Global.System.Data.OleDb.OleDbCommand = New Global.System.Data.OleDb.OleDbCommand(sql, Me.Connection, Me.Transaction)
            Me.Adapter.SelectCommand = cmd
            cmd.Parameters.AddWithValue("?", ID)
            cmd.Parameters.AddWithValue("?", Sottoconto)
            cmd.Parameters.AddWithValue("?", Operazione)
            cmd.Parameters.AddWithValue("?", NumeroDoc)
            cmd.Parameters.AddWithValue("?", CodiceIVA)
            cmd.Parameters.AddWithValue("?", Contropartita)
            cmd.Parameters.AddWithValue("?", Utente)
            cmd.Parameters.AddWithValue("?", Original_ID)
            Dim result As Integer = 0
            Try 
                result = cmd.ExecuteNonQuery
            Catch ex As Exception
                Beep()
                Utilities.CursoreDefault()
                MsgBox(ex.Message, MsgBoxStyle.Information, "Metodo " & System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Throw
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Connection.Close
                End If
            End Try
            Return result
        End Function
    End Class
    
End Namespace
