Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.Oledb
Imports System.Reflection

''' <summary>
''' An instance of this class can be used to perform Transactions 
''' for Generated TableAdapters
''' </summary>
Public Class TransactionHelper

	Public Sub New()

	End Sub

	''' <summary>
    ''' ReadUncommitted is the default Isolation level.
	''' A paremterless version of BeginTransaction uses that
	''' </summary>
	''' <param name="tableAdapter">The TableAdapter for which to start the Transaction</param>
	''' <returns>Returns a Transaction</returns>
	Public Function BeginTransaction(ByVal tableAdapter As Object) As OleDbTransaction

		Return BeginTransaction(tableAdapter, IsolationLevel.ReadUncommitted)
	End Function

	''' <summary>
	''' This method uses Reflection to begin a Transaction on the Connection used by the tabladapter
	''' </summary>
	''' <param name="tableAdapter">The TableAdapter for which to start the Transaction</param>
	''' <param name="isolationLevel">The isolation Level for the Transaction</param>
	''' <returns>Returns a Transaction</returns>
	Public Function BeginTransaction(ByVal tableAdapter As Object, ByVal isolationLevel As IsolationLevel) As OleDbTransaction

		Dim transaction As OleDbTransaction = Nothing

		Dim connection As OleDbConnection = Me.GetConnection(tableAdapter)

		If connection.State = ConnectionState.Closed Then
			connection.Open()
		End If

		transaction = connection.BeginTransaction(isolationLevel)

		tableAdapter.AttachTransaction(transaction)

		Return transaction
	End Function

	''' <summary>
	''' This method uses Reflection to get the Connection used by the given TableAdapter
	''' </summary>
	''' <param name="tableAdapter">The TableAdapter for which to get The Connection</param>
	''' <returns>Returns the Connection of the given TableAdapter</returns>
	Private Function GetConnection(ByVal tableAdapter As Object) As OleDbConnection

		Dim ta As Type = tableAdapter.GetType()

		Dim connProp As PropertyInfo = ta.GetProperty("Connection")
		Dim connection As OleDbConnection = DirectCast(connProp.GetValue(tableAdapter, Nothing), OleDbConnection)

		Return connection
	End Function

	''' <summary>
	''' This method sets the Transaction for the given Tableadapter
	''' </summary>
	''' <param name="tableAdapter">The tableadapter for which to set the transaction</param>
	''' <param name="transaction">The transaction to set</param>
	Public Sub SetTransaction(ByVal tableAdapter As Object, ByVal transaction As OleDbTransaction)

		tableAdapter.AttachTransaction(transaction)
	End Sub

End Class
