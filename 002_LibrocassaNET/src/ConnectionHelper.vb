Imports System.Data.OleDb

''' <summary>
''' Checks the database connection string kept in librocassanet.ini and hands it to the table
''' adapters, which read it from My.Settings.
''' </summary>
Public Class ConnectionHelper

    ''' <summary>
    ''' True when a connection with this string opens.
    ''' </summary>
    Public Function IsValidConnection(ByVal connectionString As String) As Boolean
        Try
            Using connection As New OleDbConnection(connectionString)
                connection.Open()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub SetConnectionString(ByVal connectionString As String)
        My.MySettings.Default("LibrocassaNETConnectionString") = connectionString
    End Sub

End Class
