' Builds DataGridViewCellStyle objects for numeric, money and text columns and applies them to
' DataGridViewTextBoxColumn instances. Each Set method asks the matching Get function for a style
' and assigns it as the column's DefaultCellStyle. It then sets auto sizing or a fixed width, and
' sets the header, input length and tooltip only when the caller passed a value other than the
' default marker. The Get functions share one pattern: an alignment, a right padding of 5, an
' Azure background for read-only cells, and a custom format string whose separators follow the
' thread's current culture.
Imports System.Windows.Forms


Public Class MyDataGridViewStyles

#Region "Funzioni per numeri con il numero di decimali impostabili"

    ''' <summary>
    ''' Formats a column as a number with left alignment and all-cells auto sizing. When column is
    ''' Nothing it beeps, shows a message and returns without changing anything.
    ''' </summary>
    Public Shared Sub SetNumericFieldStyle(ByVal column As DataGridViewTextBoxColumn, Optional ByVal decimalDigit As Integer = 2, Optional ByVal toolTipText As String = "", Optional ByVal zeroVisible As Boolean = True)
        If column Is Nothing Then
            Beep()
            MsgBox("Riscontrato tentativo di formattazione su colonna inesistente", MsgBoxStyle.Information, "Metodo SetNumericFieldStyle")
            Exit Sub
        End If

        column.DefaultCellStyle = GetNumericFieldStyle(DataGridViewContentAlignment.MiddleLeft, decimalDigit, zeroVisible)

        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        If toolTipText <> "" Then
            column.ToolTipText = toolTipText
        End If
    End Sub

    ''' <summary>
    ''' When startCellStyle is passed, that same object is changed and returned, so the caller's
    ''' style is altered in place. Settings not touched here are kept, such as an earlier BackColor
    ''' when readonly is False. decimalDigit must be zero or more, because it becomes the count of
    ''' zeros after the decimal point.
    ''' </summary>
    Public Shared Function GetNumericFieldStyle(ByVal textAlign As DataGridViewContentAlignment, Optional ByVal decimalDigit As Integer = 2, Optional ByVal zeroVisible As Boolean = True, Optional ByVal startCellStyle As DataGridViewCellStyle = Nothing, Optional ByVal [readonly] As Boolean = False) As DataGridViewCellStyle

        Dim style As DataGridViewCellStyle = Nothing

        If startCellStyle Is Nothing Then
            style = New DataGridViewCellStyle
        Else
            style = startCellStyle
        End If

        style.Alignment = textAlign

        ' The right padding of 5 keeps right-aligned digits away from the cell border.
        Dim padding As New Padding
        padding.Right = 5
        style.Padding = padding

        If [readonly] Then
            style.BackColor = Drawing.Color.Azure
        End If

        If zeroVisible Then
            Select Case decimalDigit
                Case 0
                    style.Format = "###,###,###,##0"
                Case Else
                    ' With decimalDigit 2 the format is "###,###,###,##0.00". Under the Italian
                    ' culture set at startup, 1234.5 shows as 1.234,50 and 0 shows as 0,00.
                    style.Format = "###,###,###,##0." + New String("0"c, decimalDigit)
            End Select
        Else
            ' Se non è 0 lo metto proprio vuoto e tengo il warning sui NumberValidation
            Select Case decimalDigit
                Case 0
                    ' The three sections, separated by semicolons, cover positive, negative and
                    ' zero values. The zero section is a single space, so a zero cell looks blank
                    ' while keeping its value: 0 shows empty and -3 shows -3.
                    style.Format = "###,###,###,##0;-###,###,###,##0; "
                Case Else
                    style.Format = "###,###,###,##0." + New String("0"c, decimalDigit) + ";-###,###,###,##0." + New String("0"c, decimalDigit) + "; "
            End Select
        End If

        Return style
    End Function


#End Region


    ''' <summary>
    ''' Formats a currency column with right alignment and all-cells auto sizing, and sets the
    ''' tooltip only when one is given.
    ''' </summary>
    Public Shared Sub SetMoneyFieldStyle(ByVal column As DataGridViewTextBoxColumn, Optional ByVal decimalDigit As Integer = 2, Optional ByVal toolTipText As String = "")
        column.DefaultCellStyle = GetMoneyFieldStyle(DataGridViewContentAlignment.MiddleRight, decimalDigit)

        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        If toolTipText <> "" Then
            column.ToolTipText = toolTipText
        End If
    End Sub

    ''' <summary>
    ''' Always builds a new style and has no read-only or zero options. No group separators are
    ''' used: with 2 digits the format "€#.00" shows 12.5 as €12,50 under the Italian culture.
    ''' </summary>
    Public Shared Function GetMoneyFieldStyle(ByVal textAlign As DataGridViewContentAlignment, Optional ByVal decimalDigit As Integer = 2) As DataGridViewCellStyle
        Dim style As New DataGridViewCellStyle
        style.Alignment = textAlign

        Dim padding As New Padding
        padding.Right = 5
        style.Padding = padding

        Select Case decimalDigit
            Case 0
                style.Format = "€#"
            Case Else
                style.Format = "€#." + New String("0"c, decimalDigit)
        End Select
        Return style
    End Function

    ''' <summary>
    ''' Default values mean "leave as is". A headerText of "*", a maxInputLenght of -1 and an empty
    ''' toolTipText keep the column's current values, and a columnWidth of -1 selects all-cells auto
    ''' sizing. The header text also appears in the message shown when column is Nothing.
    ''' </summary>
    Public Shared Sub SetNumericCellStyle(ByVal column As DataGridViewTextBoxColumn, Optional ByVal headerText As String = "*", Optional ByVal maxInputLenght As Integer = -1, _
                                         Optional ByVal toolTipText As String = "", Optional ByVal [readOnly] As Boolean = False, Optional ByVal columnWidth As Integer = -1, _
                                         Optional ByVal decimalDigit As Integer = 2, Optional ByVal textAlign As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleRight, _
                                         Optional ByVal zeroVisible As Boolean = True, Optional ByVal startCellStyle As DataGridViewCellStyle = Nothing)

        If column Is Nothing Then
            Beep()
            MsgBox("Riscontrato tentativo di formattazione su colonna inesistente dal titolo '" + headerText + "'", MsgBoxStyle.Information, "Metodo SetNumericCellStyle")
            Exit Sub
        End If


        ' Only True is written, so a column that is already read-only stays read-only when False
        ' is passed. The flag is also passed on so the cells get the read-only colour.
        If [readOnly] Then
            column.[ReadOnly] = [readOnly]
        End If

        column.DefaultCellStyle = GetNumericFieldStyle(textAlign, decimalDigit, zeroVisible, startCellStyle, [readOnly])

        If columnWidth = -1 Then
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Else
            ' AutoSizeMode must be None for the fixed Width to hold, because an auto-size mode
            ' would recompute the width.
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            column.Width = columnWidth
        End If

        If headerText <> "*" Then
            column.HeaderText = headerText
        End If

        If maxInputLenght <> -1 Then
            column.MaxInputLength = maxInputLenght
        End If

        If toolTipText <> "" Then
            column.ToolTipText = toolTipText
        End If

    End Sub

    ''' <summary>
    ''' Text counterpart of SetNumericCellStyle, with the same default-value rules and left
    ''' alignment by default. textNullValue sets the text shown for empty cells.
    ''' </summary>
    Public Shared Sub SetTextCellStyle(ByVal column As DataGridViewTextBoxColumn, Optional ByVal headerText As String = "*", Optional ByVal maxInputLenght As Integer = -1, _
                                       Optional ByVal toolTipText As String = "", Optional ByVal [readOnly] As Boolean = False, Optional ByVal columnWidth As Integer = -1, _
                                       Optional ByVal textNullValue As String = "", Optional ByVal textAlign As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft)


        If column Is Nothing Then
            Beep()
            MsgBox("Riscontrato tentativo di formattazione su colonna inesistente dal titolo '" + headerText + "'", MsgBoxStyle.Information, "Metodo SetTextCellStyle")
            Exit Sub
        End If

        If [readOnly] Then
            column.[ReadOnly] = [readOnly]
        End If

        column.DefaultCellStyle = GetTextCellStyle(textAlign, textNullValue, [readOnly])
        If columnWidth = -1 Then
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Else
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            column.Width = columnWidth
        End If

        If headerText <> "*" Then
            column.HeaderText = headerText
        End If

        If maxInputLenght <> -1 Then
            column.MaxInputLength = maxInputLenght
        End If

        If toolTipText <> "" Then
            column.ToolTipText = toolTipText
        End If
    End Sub

    ''' <summary>
    ''' Always starts from a fresh style. NullValue is set only for non-empty text; otherwise the
    ''' style's default display for null cells is kept.
    ''' </summary>
    Public Shared Function GetTextCellStyle(ByVal textAlign As DataGridViewContentAlignment, Optional ByVal textNullValue As String = "", Optional ByVal [readOnly] As Boolean = False) As DataGridViewCellStyle
        Dim style As New DataGridViewCellStyle
        style.Alignment = textAlign

        Dim padding As New Padding
        padding.Right = 5
        style.Padding = padding

        If [readOnly] = True Then
            style.BackColor = Drawing.Color.Azure
        End If

        If textNullValue <> "" Then
            style.NullValue = textNullValue
        End If
        Return style
    End Function

End Class
