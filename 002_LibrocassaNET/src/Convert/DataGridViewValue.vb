' Reads DataGridView cell values as their declared types after replacing DBNull, and strips
' unwanted characters from typed text with regular expressions. Unlike the DBNullChecker helpers,
' the cell reader writes the substitute default back into the cell, so the grid itself changes as
' a side effect. The two cleaning functions do not depend on the cell reader or on each other.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Namespace Convert
Public Class DataGridViewValue

    ''' <summary>
    ''' A defaultValue that is not Nothing short-circuits everything: it is returned as given, and
    ''' the cell is neither read nor changed. Otherwise, a DBNull cell value is overwritten in the
    ''' grid with a default for its ValueType, and the value is then converted with CType. Any
    ''' ValueType not listed returns Nothing.
    ''' </summary>
    Public Shared Function ValidateCellValue(ByVal cell As DataGridViewCell, Optional ByVal defaultValue As Object = Nothing) As Object
        If defaultValue IsNot Nothing Then
            Return defaultValue
        End If
        If cell.ValueType Is Type.GetType("System.String") Then
            If IsDBNull(cell.Value) Then
                cell.Value = ""
            End If
            Return cell.Value.ToString
        ElseIf cell.ValueType Is Type.GetType("System.Char") Then
            If IsDBNull(cell.Value) Then
                cell.Value = ""
            End If
            Return CType(cell.Value, Char)
        ElseIf cell.ValueType Is Type.GetType("System.Boolean") Then
            If IsDBNull(cell.Value) Then
                cell.Value = False
            End If
            Return CType(cell.Value, Boolean)
        ElseIf cell.ValueType Is Type.GetType("System.Int16") Then
            If IsDBNull(cell.Value) Then
                cell.Value = 0
            End If
            Return CType(cell.Value, Int16)
        ElseIf cell.ValueType Is Type.GetType("System.Int32") Then
            If IsDBNull(cell.Value) Then
                cell.Value = 0
            End If
            Return CType(cell.Value, Int32)
        ElseIf cell.ValueType Is Type.GetType("System.Int64") Then
            If IsDBNull(cell.Value) Then
                cell.Value = 0
            End If
            Return CType(cell.Value, Long)
        ElseIf cell.ValueType Is Type.GetType("System.Single") Then
            If IsDBNull(cell.Value) Then
                cell.Value = 0
            End If
            Return CType(cell.Value, Single)
        ElseIf cell.ValueType Is Type.GetType("System.Double") Then
            If IsDBNull(cell.Value) Then
                cell.Value = 0
            End If
            Return CType(cell.Value, Double)
        ElseIf cell.ValueType Is Type.GetType("System.DateTime") Then
            ' DateTime is the only listed type whose DBNull is not written back to the cell; the
            ' cell keeps DBNull and Nothing is returned.
            If IsDBNull(cell.Value) Then
                Return Nothing
            End If
            Return CType(cell.Value, DateTime)
        ElseIf cell.ValueType Is Type.GetType("System.Decimal") Then
            If IsDBNull(cell.Value) Then
                cell.Value = 0
            End If
            Return CType(cell.Value, Decimal)
        ElseIf cell.ValueType Is Type.GetType("System.Byte[]") Then
            If IsDBNull(cell.Value) Then
                cell.Value = Utilities.HexStringToByte("0")
            End If
            ' Returned as Object without a cast, so the caller receives the byte array exactly as
            ' it is stored in the cell.
            Return cell.Value
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Removes digits, backspace characters (\b means backspace inside a character class),
    ''' whitespace and hyphens. Example: "A-1 b" becomes "Ab". Regex.Replace throws
    ''' ArgumentNullException if str is Nothing.
    ''' </summary>
    Public Shared Function CleanInputAlphabet(ByVal str As String) As String
        Return Regex.Replace(str, "[0-9\b\s-]", "")
    End Function

    Public Shared Function CleanInputNumber(ByVal str As String) As String
        ' The character class lists the letters a-z and A-Z, backspace, whitespace, hyphen and
        ' dot; digits are not in it.
        Return Regex.Replace(str, "[a-zA-Z\b\s-.]", "")
    End Function

End Class
End Namespace
