' Replaces database nulls with typed defaults so that values read from data sources or grid cells
' can be cast without special handling for DBNull. One function returns the substitute value, and
' a matching Sub writes the same substitute back through a ByRef argument; both map enumObjectType
' to a default in the same way. The two grid helpers also treat Nothing as empty. One picks the
' default from the cell's runtime ValueType and accepts a default from the caller. The other reads
' the value from a validating event and uses the enum. All members are Shared and keep no state,
' so they need no instance and no particular call order.
Imports System.Data.SqlClient

Namespace Convert
Public Class DBNullChecker

    ''' <summary>
    ''' Selects which typed default replaces DBNull. The numeric values are set explicitly, so any
    ''' code that stores or compares them as integers depends on them staying as they are.
    ''' </summary>
    Public Enum enumObjectType
        StringType = 0
        IntegerType = 1
        LongType = 2
        SingleType = 3
        DoubleType = 4
        DateTimeType = 5
        BytesType = 6
        DecimalType = 7
        BooleanType = 8
    End Enum


    ''' <summary>
    ''' Returns obj unchanged unless it is DBNull.Value, in which case it returns the default for
    ''' ObjectType. When ObjectType is omitted, that default is an empty String. A Nothing argument
    ''' is not DBNull, so it comes back as Nothing.
    ''' </summary>
    Public Shared Function CheckDBNull(ByVal obj As Object, Optional ByVal ObjectType As enumObjectType = enumObjectType.StringType) As Object

        ' Seeding the result with obj means that every value which is not DBNull passes straight
        ' through. Such values are not converted to the requested type.
        CheckDBNull = obj

        If ObjectType = enumObjectType.StringType And IsDBNull(obj) Then
            CheckDBNull = ""
        ElseIf ObjectType = enumObjectType.IntegerType And IsDBNull(obj) Then
            ' Each literal carries its own type (0 is Integer, 0L is Long, 0.0F is Single, 0.0R is
            ' Double, 0D is Decimal). The boxed result therefore matches ObjectType, and a later
            ' DirectCast to that type succeeds.
            CheckDBNull = 0
        ElseIf ObjectType = enumObjectType.LongType And IsDBNull(obj) Then
            CheckDBNull = 0L
        ElseIf ObjectType = enumObjectType.SingleType And IsDBNull(obj) Then
            CheckDBNull = 0.0F
        ElseIf ObjectType = enumObjectType.DoubleType And IsDBNull(obj) Then
            CheckDBNull = 0.0R
        ElseIf ObjectType = enumObjectType.DecimalType And IsDBNull(obj) Then
            CheckDBNull = 0D
        ElseIf ObjectType = enumObjectType.BooleanType And IsDBNull(obj) Then
            CheckDBNull = False
        ElseIf ObjectType = enumObjectType.DateTimeType And IsDBNull(obj) Then
            ' The Object result here is Nothing rather than a boxed Date. A caller that converts
            ' it with CType to Date receives Date's default value, DateTime.MinValue.
            CheckDBNull = Nothing
        ElseIf ObjectType = enumObjectType.BytesType And IsDBNull(obj) Then
            ' The byte default is whatever Utilities.HexStringToByte("0") yields, so every byte
            ' branch in these helpers returns the same value.
            CheckDBNull = Utilities.HexStringToByte("0")
        End If

    End Function

    ''' <summary>
    ''' Uses the same mapping as CheckDBNull, but writes the default into the caller's variable
    ''' through ByRef instead of returning it. Any value that is not DBNull, Nothing included, is
    ''' left as it was.
    ''' </summary>
    Public Shared Sub OverrideDBNull(ByRef obj As Object, Optional ByVal ObjectType As enumObjectType = enumObjectType.StringType)
        If ObjectType = enumObjectType.StringType And IsDBNull(obj) Then
            obj = ""
        ElseIf ObjectType = enumObjectType.IntegerType And IsDBNull(obj) Then
            obj = 0
        ElseIf ObjectType = enumObjectType.LongType And IsDBNull(obj) Then
            obj = 0L
        ElseIf ObjectType = enumObjectType.SingleType And IsDBNull(obj) Then
            obj = 0.0F
        ElseIf ObjectType = enumObjectType.DoubleType And IsDBNull(obj) Then
            obj = 0.0R
        ElseIf ObjectType = enumObjectType.DecimalType And IsDBNull(obj) Then
            obj = 0D
        ElseIf ObjectType = enumObjectType.BooleanType And IsDBNull(obj) Then
            obj = False
        ElseIf ObjectType = enumObjectType.DateTimeType And IsDBNull(obj) Then
            obj = Nothing
        ElseIf ObjectType = enumObjectType.BytesType And IsDBNull(obj) Then
            obj = Utilities.HexStringToByte("0")
        End If
    End Sub

    ''' <summary>
    ''' Chooses the default from the cell's runtime ValueType rather than from the enum, and treats
    ''' both Nothing and DBNull.Value as empty. For an empty cell it returns defaultValue converted
    ''' to that type, or a built-in default if no defaultValue is given. Otherwise it returns the
    ''' cell value converted with CType, which throws InvalidCastException when the conversion is
    ''' impossible. Example: an Int32 cell holding DBNull with defaultValue "5" returns CType("5",
    ''' Integer), which is 5.
    ''' </summary>
    Public Shared Function CheckDBNullDataGridViewCell(ByVal cell As DataGridViewCell, Optional ByVal defaultValue As Object = Nothing) As Object


        ' Type objects are unique per type, so comparing them with Is is an identity check. A
        ' ValueType of Nothing, or any type not listed here (Nullable types included), matches no
        ' branch and reaches the final Return Nothing.
        If cell.ValueType Is Type.GetType("System.String") Then
            ' Or does not short-circuit, but both operands are plain reference comparisons, so
            ' evaluating both cannot fail.
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return ""
                Else
                    Return CType(defaultValue, String)
                End If
            Else
                Return CType(cell.Value, String)
            End If
        ElseIf cell.ValueType Is Type.GetType("System.Char") Then
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return ""
                Else
                    Return CType(defaultValue, Char)
                End If
            Else
                Return CType(cell.Value, Char)
            End If
        ElseIf cell.ValueType Is Type.GetType("System.Boolean") Then
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return False
                Else
                    Return CType(defaultValue, Boolean)
                End If
            Else
                Return CType(cell.Value, Boolean)
            End If
        ElseIf cell.ValueType Is Type.GetType("System.Int16") Then
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return 0
                Else
                    Return CType(defaultValue, Short)
                End If
            Else
                Return CType(cell.Value, Short)
            End If
        ElseIf cell.ValueType Is Type.GetType("System.Int32") Then
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return 0
                Else
                    Return CType(defaultValue, Integer)
                End If
            Else
                Return CType(cell.Value, Integer)
            End If
        ElseIf cell.ValueType Is Type.GetType("System.Int64") Then
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return 0
                Else
                    Return CType(defaultValue, Long)
                End If
            Else
                Return CType(cell.Value, Long)
            End If
        ElseIf cell.ValueType Is Type.GetType("System.Single") Then
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return 0
                Else
                    Return CType(defaultValue, Single)
                End If
            Else
                Return CType(cell.Value, Single)
            End If
        ElseIf cell.ValueType Is Type.GetType("System.Double") Then
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return 0
                Else
                    Return CType(defaultValue, Double)
                End If
            Else
                Return CType(cell.Value, Double)
            End If
        ElseIf cell.ValueType Is Type.GetType("System.DateTime") Then
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return Nothing
                Else
                    Return CType(defaultValue, DateTime)
                End If
            Else
                Return CType(cell.Value, DateTime)
            End If
        ElseIf cell.ValueType Is Type.GetType("System.Decimal") Then
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return 0
                Else
                    Return CType(defaultValue, Decimal)
                End If
            Else
                Return CType(cell.Value, Decimal)
            End If
        ElseIf cell.ValueType Is Type.GetType("System.Byte[]") Then
            If cell.Value Is Nothing Or cell.Value Is DBNull.Value Then
                If defaultValue Is Nothing Then
                    Return Utilities.HexStringToByte("0")
                Else
                    Return CType(defaultValue, Byte())
                End If
            Else
                Return CType(cell.Value, Byte())
            End If
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Works on e.FormattedValue, the value the grid is validating, rather than on the committed
    ''' cell value. Unlike CheckDBNull, it also treats Nothing as empty.
    ''' </summary>
    Public Shared Function CheckDBNullCellValidating(ByVal e As DataGridViewCellValidatingEventArgs, Optional ByVal ObjectType As enumObjectType = enumObjectType.StringType) As Object
        Dim v As Object
        v = e.FormattedValue
        ' Values that are not empty are returned unchanged and are not converted to ObjectType.
        ' The caller still has to parse the formatted value into the typed value it needs.
        CheckDBNullCellValidating = v
        If ObjectType = enumObjectType.StringType And (IsDBNull(v) Or v Is Nothing) Then
            CheckDBNullCellValidating = ""
        ElseIf ObjectType = enumObjectType.IntegerType And (IsDBNull(v) Or v Is Nothing) Then
            CheckDBNullCellValidating = 0
        ElseIf ObjectType = enumObjectType.LongType And (IsDBNull(v) Or v Is Nothing) Then
            CheckDBNullCellValidating = 0L
        ElseIf ObjectType = enumObjectType.SingleType And (IsDBNull(v) Or v Is Nothing) Then
            CheckDBNullCellValidating = 0.0F
        ElseIf ObjectType = enumObjectType.DoubleType And (IsDBNull(v) Or v Is Nothing) Then
            CheckDBNullCellValidating = 0.0R
        ElseIf ObjectType = enumObjectType.DecimalType And (IsDBNull(v) Or v Is Nothing) Then
            CheckDBNullCellValidating = 0D
        ElseIf ObjectType = enumObjectType.BooleanType And (IsDBNull(v) Or v Is Nothing) Then
            CheckDBNullCellValidating = False
        ElseIf ObjectType = enumObjectType.DateTimeType And (IsDBNull(v) Or v Is Nothing) Then
            CheckDBNullCellValidating = Nothing
        ElseIf ObjectType = enumObjectType.BytesType And (IsDBNull(v) Or v Is Nothing) Then
            CheckDBNullCellValidating = Utilities.HexStringToByte("0")
        End If

    End Function
End Class
End Namespace
