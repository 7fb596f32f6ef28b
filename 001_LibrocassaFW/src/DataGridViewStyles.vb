''' <summary>
''' Classe con metodi per standardizzare il formato delle colonne in DataGridView
''' </summary>
Public Class DataGridViewStyles
#Region "numerici"
    ''' <summary>
    ''' Metodo che setta lo stile della colonna specificata come campo numerico (no decimali default: 2; con separatore di migliaia)
    ''' </summary>
    ''' <param name="column">Colonna da formattare</param>
    ''' <param name="decimalDigit">Numero di decimali da visualizzare (predefinito 2)</param>
    ''' <param name="toolTipText">Aggiunge un tooltip alla intestazione di colonna oltre quello standard</param>
    ''' <param name="zeroVisible">se True visualizza il valore 0 se True</param>
    Public Shared Sub SetNumericFieldStyle(ByVal column As DataGridViewTextBoxColumn, Optional ByVal decimalDigit As Integer = 2, Optional ByVal toolTipText As String = "", Optional ByVal zeroVisible As Boolean = True)
        ' A missing column is reported with a beep and a modal message box, and the method returns
        ' without changing anything and without raising an exception.
        If column Is Nothing Then
            Beep()
            MsgBox("Riscontrato tentativo di formattazione su colonna inesistente", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal, "Metodo SetNumericFieldStyle")
            Exit Sub
        End If
        'setta stile
        column.DefaultCellStyle = GetNumericFieldStyle(DataGridViewContentAlignment.MiddleLeft, decimalDigit, zeroVisible, Nothing)
        'setta allargamento automatico
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        'setta tooltip se serve
        If toolTipText <> "" Then
            column.ToolTipText = toolTipText
        End If
    End Sub

    ''' <summary>
    ''' Ritorna lo stile per i campi numerici
    ''' </summary>
    ''' <param name="textAlign">Allineamento testo</param>
    ''' <param name="decimalDigit">Numero di decimali predefinito 2</param>
    ''' <param name="zeroVisible">se True visualizza zero come valore</param>
    ''' <param name="startCellStyle">Se ci sono già style di base</param>
    ''' <param name="showThousandsSeparator">Aggiunge il separatore di migliaia</param>
    ''' <returns>lo style pronto all'uso</returns>
    Public Shared Function GetNumericFieldStyle(ByVal textAlign As DataGridViewContentAlignment, Optional ByVal decimalDigit As Integer = 2, Optional ByVal zeroVisible As Boolean = True, Optional ByVal startCellStyle As DataGridViewCellStyle = Nothing,
                                                Optional ByVal [readonly] As Boolean = False, Optional ByVal showThousandsSeparator As Boolean = True) As DataGridViewCellStyle
        ' When startCellStyle is given, that same instance is changed in place and returned, so
        ' anything else holding it sees the new alignment, padding, colour and format.
        Dim pStyle As DataGridViewCellStyle = Nothing
        If startCellStyle Is Nothing Then
            pStyle = New DataGridViewCellStyle
        Else
            pStyle = startCellStyle
        End If
        'allineamento testo e padding dx 5
        pStyle.Alignment = textAlign
        ' Padding is a structure, so it is built in a local and assigned whole; Right cannot be
        ' set on pStyle.Padding directly, which returns a copy.
        Dim pPadding = New Padding
        pPadding.Right = 5
        pStyle.Padding = pPadding

        ' BackColor is only ever set, never cleared: with readonly False a colour already in
        ' startCellStyle stays.
        If [readonly] Then
            pStyle.BackColor = Color.Azure
        End If

        ' ritorna lo stile con o senza separatore migliaia
        If showThousandsSeparator Then
            ' In .NET custom formats ',' and '.' stand for the current culture's group and decimal
            ' separators. Example: decimalDigit 2 gives "###,###,###,##0.00", so 1234.5 shows as
            ' 1,234.50, or 1.234,50 under an Italian culture. Grouping covers every integer digit,
            ' so longer numbers still show in full.
            If zeroVisible Then
                Select Case decimalDigit
                    Case 0 'senza decimali
                        pStyle.Format = "###,###,###,##0"
                    Case Else
                        ' A negative decimalDigit makes the String constructor throw
                        ' ArgumentOutOfRangeException.
                        pStyle.Format = "###,###,###,##0." & New String("0", decimalDigit)
                End Select
            Else
                ' Three sections: positive; negative; zero. The negative section carries its own
                ' '-' because an explicit negative section gets no automatic sign. The zero
                ' section is a single space, so 0 shows blank while -5 shows as -5.
                Select Case decimalDigit
                    Case 0 'senza decimali
                        pStyle.Format = "###,###,###,##0;-###,###,###,##0; "
                    Case Else
                        pStyle.Format = "###,###,###,##0." & New String("0", decimalDigit) & ";-###,###,###,##0." & New String("0", decimalDigit) & "; "
                End Select
            End If
        Else
            ' Same patterns without the group separator: 1234.56 with decimalDigit 2 shows as
            ' 1234.56.
            If zeroVisible Then
                Select Case decimalDigit
                    Case 0 'senza decimali
                        pStyle.Format = "###########0"
                    Case Else
                        pStyle.Format = "###########0." & New String("0", decimalDigit)
                End Select
            Else
                Select Case decimalDigit
                    Case 0 'senza decimali
                        pStyle.Format = "###########0;-###########0; "
                    Case Else
                        pStyle.Format = "###########0." & New String("0", decimalDigit) & ";-###########0." & New String("0", decimalDigit) & "; "
                End Select
            End If
        End If

        Return pStyle
    End Function

    ''' <summary>
    ''' Formatta una colonna per valuta €
    ''' </summary>
    ''' <param name="column">Colonna da formattare</param>
    ''' <param name="decimalDigit">Numero di cifre da visualizzare dopo la virgola. Default 2</param>
    ''' <param name="toolTipText">Aggiunge un tooltip oltre quello standard</param>
    Public Shared Sub SetMoneyFieldStyle(ByVal column As DataGridViewTextBoxColumn, Optional ByVal decimalDigit As Integer = 2, Optional ByVal toolTipText As String = "")
        'setta stile
        column.DefaultCellStyle = GetMoneyFieldStyle(DataGridViewContentAlignment.MiddleRight, decimalDigit)
        'setta allargamento automatico
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        'setta tooltip se serve
        If toolTipText <> "" Then
            column.ToolTipText = toolTipText
        End If
    End Sub

    ''' <summary>
    ''' Ritorna lo stile per i campi contenenti valuta
    ''' </summary>
    ''' <param name="textAlign">Allineamento del testo</param>
    ''' <param name="decimalDigit">Num cifre visualizzate dopo la virgola</param>
    ''' <returns>Lo style pronto all'uso</returns>
    Public Shared Function GetMoneyFieldStyle(ByVal textAlign As DataGridViewContentAlignment, Optional ByVal decimalDigit As Integer = 2) As DataGridViewCellStyle
        ' Unlike GetNumericFieldStyle, this always starts from a new style and sets no read-only
        ' colour and no zero section.
        Dim pStyle As New DataGridViewCellStyle
        'allineamento testo e padding dx 5
        pStyle.Alignment = textAlign
        Dim pPadding = New Padding
        pPadding.Right = 5
        pStyle.Padding = pPadding

        ' ritorna lo stile con il simbolo della moneta
        Select Case decimalDigit
            ' The euro sign is literal text. The integer part always has a digit, so 0 shows as €0
            ' with no decimals and as €0.00 with two, and 0.5 as €0.50. 1234.5 with two decimals
            ' shows €1234.50, with no grouping, and negatives get a leading minus.
            Case 0 'senza decimali
                pStyle.Format = "€0"
            Case Else
                pStyle.Format = "€0." & New String("0", decimalDigit) 'formato numeri
        End Select

        Return pStyle
    End Function

    ''' <summary>
    ''' Formatta una colonna numerica
    ''' </summary>
    ''' <param name="column">Colonna da formattare</param>
    ''' <param name="headerText">Titola intestazione di colonna</param>
    ''' <param name="maxInputLenght">Numero di caratteri inseribili</param>
    ''' <param name="toolTipText">Aggiunge un tooltip oltre quello standard</param>
    ''' <param name="readOnly">Se True indica che il campo è read only</param>
    ''' <param name="columnWidth">Modifica la larghezza della colonna. Se Default calcola in modo automatico la dimensione della colonna</param>
    ''' <param name="decimalDigit">Numero di decimali da visualizzare</param>
    ''' <param name="textAlign">Allineamento valore</param>
    ''' <param name="zeroVisible">Se True visualizza il valore 0</param>
    ''' <param name="startCellStyle">Se compilato è lo stile da aggiungere a quello standard</param>
    ''' <param name="showThousandsSeparator">True: visualizza il separatore delle migliaia</param>
    Public Shared Sub SetNumericCellStyle(ByVal column As DataGridViewTextBoxColumn, Optional ByVal headerText As String = "*", Optional ByVal maxInputLenght As Integer = -1, Optional ByVal toolTipText As String = "",
                                            Optional ByVal [readOnly] As Boolean = False, Optional ByVal columnWidth As Integer = -1, Optional ByVal decimalDigit As Integer = 2,
                                            Optional ByVal textAlign As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleRight, Optional ByVal zeroVisible As Boolean = True,
                                            Optional ByVal startCellStyle As DataGridViewCellStyle = Nothing, Optional showThousandsSeparator As Boolean = True)
        If column Is Nothing Then
            Beep()
            MsgBox("Riscontrato tentativo di formattazione su colonna inesistente dal titolo '" & headerText & "'", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal, "Metodo SetNumericCellStyle")
            Exit Sub
        End If


        'se è readonly
        If [readOnly] = True Then
            ' ReadOnly is only switched on here; passing False leaves a column that is already
            ' read-only unchanged.
            column.ReadOnly = True
        End If

        'setta stile
        column.DefaultCellStyle = GetNumericFieldStyle(textAlign, decimalDigit, zeroVisible, startCellStyle, [readOnly], showThousandsSeparator)

        'setta allargamento automatico
        If columnWidth = -1 Then
            ' -1 means autosize to all cells; any other value becomes a fixed width.
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Else
            ' Autosizing is turned off before Width is set so the grid does not recompute the
            ' fixed width.
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            column.Width = columnWidth
        End If

        'titolo
        If headerText <> "*" Then
            ' '*' keeps the current header, so a header cannot be set to a literal asterisk
            ' through this method.
            column.HeaderText = headerText
        End If

        'max input caratteri?
        If maxInputLenght <> -1 Then
            ' -1 keeps the column's current MaxInputLength.
            column.MaxInputLength = maxInputLenght
        End If

        'setta tooltip se serve
        If toolTipText <> "" Then
            ' An empty string keeps the current tooltip; this method cannot clear one.
            column.ToolTipText = toolTipText
        End If
    End Sub

#End Region

#Region "testuali"
    ''' <summary>
    ''' Formatta una colonna con testo standard
    ''' </summary>
    ''' <param name="column">Colonna da formattare</param>
    ''' <param name="headerText">Titola intestazione di colonna</param>
    ''' <param name="maxInputLenght">Numero di caratteri inseribili</param>
    ''' <param name="toolTipText">Aggiunge un tooltip oltre quello standard</param>
    ''' <param name="readOnly">Se True indica che il campo è read only</param>
    ''' <param name="columnWidth">Modifica la larghezza della colonna. Se Default calcola in modo automatico la dimensione della colonna</param>
    ''' <param name="textNullValue">Modifica il valore del campo vuoto, predefinito a nulla</param>
    Public Shared Sub SetTextCellStyle(ByVal column As DataGridViewTextBoxColumn, Optional ByVal headerText As String = "*", Optional ByVal maxInputLenght As Integer = -1, Optional ByVal toolTipText As String = "",
                                            Optional ByVal [readOnly] As Boolean = False, Optional ByVal columnWidth As Integer = -1, Optional ByVal textNullValue As String = "", Optional ByVal textAlign As DataGridViewContentAlignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
        If column Is Nothing Then
            Beep()
            MsgBox("Riscontrato tentativo di formattazione su colonna inesistente dal titolo '" & headerText & "'", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal, "Metodo SetTextCellStyle")
            Exit Sub
        End If

        'se è readonly
        If [readOnly] = True Then
            ' As in SetNumericCellStyle, read-only is only ever switched on.
            column.ReadOnly = True
        End If

        'setta stile
        column.DefaultCellStyle = GetTextCellStyle(textAlign, textNullValue, [readOnly])

        'setta allargamento automatico
        If columnWidth = -1 Then
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Else
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            column.Width = columnWidth
        End If

        'titolo
        If headerText <> "*" Then
            ' Sentinels match SetNumericCellStyle: header '*' and length -1 keep the current
            ' values, and width -1 autosizes.
            column.HeaderText = headerText
        End If

        'max input caratteri?
        If maxInputLenght <> -1 Then
            column.MaxInputLength = maxInputLenght
        End If

        'setta tooltip se serve
        If toolTipText <> "" Then
            column.ToolTipText = toolTipText
        End If
    End Sub

    ''' <summary>
    ''' Ritorna lo stile per i campi di testo
    ''' </summary>
    ''' <param name="textAlign">Allineamento del testo</param>
    ''' <param name="textNullValue">Modifica il valore del campo vuoto, predefinito vuoto</param>
    ''' <param name="readOnly">Se True indica che il campo è read only</param>
    ''' <returns>Lo style pronto all'uso</returns>
    Public Shared Function GetTextCellStyle(ByVal textAlign As DataGridViewContentAlignment, Optional textNullValue As String = "", Optional ByVal [readOnly] As Boolean = False) As DataGridViewCellStyle
        Dim pStyle As New DataGridViewCellStyle
        'allineamento testo e padding dx 5
        pStyle.Alignment = textAlign
        Dim pPadding = New Padding
        pPadding.Right = 5
        pStyle.Padding = pPadding

        If [readOnly] = True Then
            pStyle.BackColor = Color.Azure
        End If

        ' Only a non-empty text replaces NullValue; otherwise the style's default NullValue is
        ' kept.
        If textNullValue <> "" Then
            pStyle.NullValue = textNullValue
        End If

        Return pStyle
    End Function

#End Region

End Class
