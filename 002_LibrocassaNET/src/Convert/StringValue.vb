Namespace Convert
''' <summary>
''' Conversions of strings typed or decrypted, which may hold anything.
''' </summary>
Public Class StringValue

    ''' <summary>
    ''' The whole number the string holds, or 0 when it holds none.
    ''' </summary>
    Public Shared Function StringToLong(ByVal value As String) As Long
        Dim result As Long = 0
        Long.TryParse(value, result)
        Return result
    End Function

End Class
End Namespace
