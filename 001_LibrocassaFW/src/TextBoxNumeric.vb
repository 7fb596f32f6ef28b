Option Explicit On
Imports System.Globalization
Imports System.Windows.Forms


Public Class TextBoxNumeric
    Inherits TextBox

    ' ****************************************
    ' * Controllo che accetta solo numeri
    ' ****************************************

#Region " Proprietà Aggiuntive e eventi propri "
    ' Questo controllo permette di inserire solo caratteri numerici
    ' impedendo l"inserimento di lettere o caratteri speciali

    ' La proprieta TextAlign è impostata in automatico su Right

    ' "TipoNumero" è una proprietà che consente di indicare
    ' se il valore numerico ammesso deve essere di tipo
    ' intero o decimale
    ' - intero: Significa che è ammessa solo la parte intera
    '           del numero; non si possono inserire, quindi
    '           separatori delle cifre decimali e simboli
    '           che indicano che il valore è decimale
    '           
    ' - decimale: Significa che oltre alla parte intera
    '             è ammessa anche la parte decimale
    ' - Importo: un importo con NumeroDecimali decimali
    ' - Percentuale: una percentuale, non oltre 100

    ' La proprietà NumeroDecimali indica quante cifre decimali
    ' può contenere il numero.
    ' Ovviamente NumeroDecimali deve essere impostata ad un
    ' numero maggiore di zero solo se il valore di TipoNumero
    ' è Decimale
    '
    ' NumeroDecimali viene utilizzata anche per formattare
    ' il valore numerico che viene immesso nella proprietà TextFormatted
    '

    Public Event NumeroDecimaliChanged()

    Private _numeroDecimali As Int32 = 0
    ''' <summary>
    ''' The separators are read from the current culture once, when the control is created.
    ''' FormatNumber and Decimal.Parse follow the culture in use at the time of the call.
    ''' </summary>
    Private _separatoreDecimali As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    'Contiene il simbolo che identifica i decimali nel numero Es: "." oppure ","
    Private _separatoreMigliaia As String = CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
    'Contiene il simbolo per separare le migliaia es: "."
    Private _mustSuppressFirstKey As Boolean = False

    Public Enum tipiNumero As Int32
        intero = 0
        decimale = 1
        Importo = 2
        Percentuale = 3
    End Enum
    Private _tipoNumero As tipiNumero = tipiNumero.decimale

    Public Property TipoNumero() As tipiNumero
        Get
            Return _tipoNumero
        End Get
        Set(ByVal value As tipiNumero)
            _tipoNumero = value
        End Set

    End Property

    'Se è impostato a True verifica che il dato inserito sia all'interno dell'intervallo di valori consentiti
    Private _hasRangeValue As Boolean
    Public Property HasRangeValue() As Boolean
        Get
            Return _hasRangeValue
        End Get
        Set(ByVal value As Boolean)
            _hasRangeValue = value
        End Set
    End Property

    'Se _hasRangeValue è impostato a True, allora in _minValue deve essere 
    'specificato il valore minimo consentito
    Private _minValue As Decimal
    Public Property MinValue() As Decimal
        Get
            Return _minValue
        End Get
        Set(ByVal value As Decimal)
            _minValue = value
        End Set
    End Property

    'Se _hasRangeValue è impostato a True, allora in _maxValue deve essere 
    'specificato il valore massimo consentito
    Private _maxValue As Decimal
    Public Property MaxValue() As Decimal
        Get
            Return _maxValue
        End Get
        Set(ByVal value As Decimal)
            _maxValue = value
        End Set
    End Property

    'Se impostato a true, il controllo ignora il primo tasto che viene premuto
    Public Property MustSuppressFirstKey() As Boolean
        Get
            Return _mustSuppressFirstKey
        End Get
        Set(ByVal value As Boolean)
            _mustSuppressFirstKey = value
        End Set
    End Property
    ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' 
    'ReadOnly Property per accedere a _separatoreDecimali
    Public ReadOnly Property SeparatoreDecimali() As String
        Get
            Return _separatoreDecimali
        End Get
    End Property
    'ReadOnly Property per accedere a _separatoreMigliaia
    Public ReadOnly Property SeparatoreMigliaia() As String
        Get
            Return _separatoreMigliaia
        End Get
    End Property

    Public Property NumeroDecimali() As Int32
        Get
            Return _numeroDecimali
        End Get
        Set(ByVal Value As Int32)
            _numeroDecimali = Value

            ' Existing text is reformatted to the new number of decimals, and a leading minus is
            ' kept. The event is raised even if the text is not numeric.
            If IsNumeric(Text) Then
                If Text.StartsWith("-") Then
                    Text = FormatNumber(Text, _numeroDecimali)
                    If Not Text.StartsWith("-") Then
                        Text = "-" & Text
                    End If
                Else
                    Text = FormatNumber(Text, _numeroDecimali)
                End If
            End If
            RaiseEvent NumeroDecimaliChanged()
        End Set
    End Property

#End Region

#Region " Gestisce vari eventi "
    '
    ' KeyDown, KeyPress e altri eventi della TextBox Standard
    '

    Private Sub NumericTextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.GotFocus

    End Sub

    Private Sub NumericTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' One-shot flag: the next key is swallowed and the flag is cleared. Its character, which
        ' the grid forwards next, is not suppressed: .NET would drop only characters queued to this
        ' box, but Mono drops the next character whatever its source.
        If _mustSuppressFirstKey Then
            e.Handled = True
            _mustSuppressFirstKey = False
            Exit Sub

        End If

        ' Alt and Ctrl combinations are left to the base TextBox.
        If e.Alt Or e.Control Then
            'Esco senza fare nulla
            Exit Sub
        End If

        Dim testoIntero, testoDecimale As String
        Dim ct_leng, cpos As Integer

        ' When the whole text is selected, Delete, Backspace or minus clears it first. A digit key,
        ' of the main keyboard or of the keypad, also clears it, so the digit replaces the selection.
        If SelectionLength = Text.Length Then
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Delete, System.Windows.Forms.Keys.Back, System.Windows.Forms.Keys.OemMinus
                    Text = Text.Remove(SelectionStart, SelectionLength)
            End Select
            Dim x As String = Char.ConvertFromUtf32(e.KeyData)
            If (x >= "0" AndAlso x <= "9") OrElse (e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9) Then
                Text = Text.Remove(SelectionStart, SelectionLength)
            End If
        End If

        testoIntero = ""
        testoDecimale = ""

        If Text.Contains(_separatoreDecimali) Then

            ' The separator is used as a single Char, so only its first character is searched for.
            ' testoIntero is used later to tell whether the caret is in the integer part.
            testoIntero = Text.Substring(0, Text.IndexOf(CType(_separatoreDecimali, Char)))
            testoDecimale = Text.Substring(Text.IndexOf(CType(_separatoreDecimali, Char)) + 1)
        Else
            testoIntero = Text
            testoDecimale = ""
        End If
        cpos = Me.SelectionStart
        ct_leng = Me.Text.Length
        Select Case e.KeyCode
            ' Separator keys never insert text. If a separator already exists, the caret jumps
            ' just after it so the decimals can be typed. Otherwise the key does nothing.
            Case Windows.Forms.Keys.Oemcomma, Windows.Forms.Keys.OemPeriod, Windows.Forms.Keys.Decimal
                'Controllo che sia l'unico punto, virgola inseriti:
                If Text.Contains(_separatoreDecimali) Then
                    cpos = Text.IndexOf(CType(_separatoreDecimali, Char)) + 1
                    Me.SelectionStart = cpos
                End If
                e.SuppressKeyPress = True
                e.Handled = True
            Case Windows.Forms.Keys.Right

            ' Arrow keys are not suppressed, so the base TextBox moves the caret.
            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.Delete
                'Viene premuto il tasto "Canc" e quindi comporta 
                'l' "arretramento" di eventuali cifre a sinistra

                If cpos < Text.Length Then
                    'Se ammesso verifica se è uno separatore delle migliaia
                    If Text.Substring(cpos, 1) = _separatoreMigliaia Then
                        'Se è uno separatore delle migliaia sposta il cursore subito dopo il separatore
                        Me.SelectionStart += 1
                        cpos = SelectionStart
                    End If
                    'Verifica se è uno separatore decimale
                    If Text.Substring(cpos, 1) = _separatoreDecimali Then
                        'Se è uno separatore decimale sposta il cursore subito dopo il separatore
                        Me.SelectionStart += 1
                        cpos = SelectionStart
                    End If

                    Dim sKeyChar As String = Text.Substring(cpos, 1)

                    If sKeyChar >= "0" AndAlso sKeyChar <= "9" Then
                        Text = Text.Remove(cpos, 1)

                        If Text.StartsWith(_separatoreMigliaia) Then 'se cancello tutte le cifre rimane il punto prima del primo decimale
                            Text = Text.Remove(0, 1)
                        End If
                        If IsNumeric(Text) Then
                            Text = FormatNumber(Text, _numeroDecimali)
                        Else
                            ' If the deletion leaves text that is not numeric, it becomes zero
                            ' with the set decimals.
                            Text = FormatNumber(0, _numeroDecimali)
                            cpos += 1
                        End If
                        Select Case Text.Length
                            Case ct_leng
                                Me.SelectionStart = cpos
                            Case ct_leng - 1
                                Me.SelectionStart = cpos
                            Case ct_leng - 2
                                If cpos - 1 >= 0 Then
                                    Me.SelectionStart = cpos - 1
                                Else
                                    Me.SelectionStart = 0
                                End If
                        End Select

                        e.SuppressKeyPress = True
                        e.Handled = True
                    End If
                End If

            Case Windows.Forms.Keys.Back
                'Viene premuto il tasto "Back Space" e quindi comporta 
                'l' "arretramento" di eventuali cifre a sinistra

                If cpos > 0 Then
                    'Verifica se è uno separatore delle migliaia
                    If Text.Substring(cpos - 1, 1) = _separatoreMigliaia Then
                        'Se è uno separatore delle migliaia sposta il cursore più indietro
                        Me.SelectionStart -= 1
                        cpos = SelectionStart
                    End If
                    'Verifica se è uno separatore decimale
                    If Text.Substring(cpos - 1, 1) = _separatoreDecimali Then
                        'Se è uno separatore decimale sposta il cursore più indietro
                        Me.SelectionStart -= 1
                        cpos = SelectionStart
                    End If

                    If (cpos = Text.Length) Then
                        Text = Text.Remove(cpos - 1, 1)
                    Else
                        Text = Text.Remove(cpos - 1, 1)
                    End If

                    ' A group separator left at the start after a deletion is stripped.
                    If Text.StartsWith(_separatoreMigliaia) Then
                        cpos += 1
                        Text = Text.Remove(0, 1)
                    End If
                    If IsNumeric(Text) Then
                        Text = FormatNumber(Text, _numeroDecimali)
                    End If

                    Select Case Text.Length
                        Case ct_leng
                            Me.SelectionStart = cpos - 1
                        Case ct_leng - 1
                            Me.SelectionStart = cpos - 1
                        Case ct_leng - 2
                            Me.SelectionStart = cpos - 2
                    End Select
                    e.SuppressKeyPress = True
                    e.Handled = True
                End If
            ' Minus only toggles the sign on. It never inserts "-" inside the number. The caret
            ' shifts by one to stay on the same digit.
            Case Windows.Forms.Keys.OemMinus, Windows.Forms.Keys.Subtract
                If Not Text.StartsWith("-") Then
                    Text = "-" & Text
                    Me.SelectionStart = cpos + 1

                End If
                e.SuppressKeyPress = True
                e.Handled = True
            ' Plus removes the sign, and the caret moves back by one to stay on the same digit.
            Case Windows.Forms.Keys.Oemplus, Windows.Forms.Keys.Add
                If Text.StartsWith("-") Then
                    Text = Text.Substring(1)
                    If cpos > 0 Then
                        Me.SelectionStart = cpos - 1
                    End If
                End If
                e.SuppressKeyPress = True
                e.Handled = True
            Case Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9  ' Accetta i Numeri 
                Dim old_text As String = Text
                Dim old_pos, number As Integer
                old_pos = cpos
                number = 0
                Select Case e.KeyCode

                    'Otteniamo il code del tasto
                    Case Keys.NumPad0 To Keys.NumPad9
                        ' Numeric keypad codes 96 to 105 minus 48 give 48 to 57, the character
                        ' codes of "0" to "9", so Chr(number) yields the digit. For example,
                        ' NumPad7 = 103 gives 55, which is "7".
                        number = e.KeyCode - 48
                    Case Else
                        ' Top-row digit keys D0 to D9 already have codes 48 to 57, equal to the
                        ' character codes of "0" to "9".
                        number = e.KeyCode
                End Select

                ' With "-0,xx" or "0,xx" and the caret in the integer part, the zero is replaced
                ' rather than kept. So typing 5 gives "-5,xx", not "-05,xx". Substring(3) and
                ' Substring(2) skip the sign, the zero and a one-character separator.
                If Text.StartsWith("-0" & _separatoreDecimali) Then
                    If cpos + 1 <= testoIntero.Length Then
                        Text = "-" & Chr(number) & _separatoreDecimali & Text.Substring(3)
                    Else
                        Text = Text.Insert(cpos, Chr(number))
                    End If
                ElseIf Text.StartsWith("0" & _separatoreDecimali) Then
                    If cpos + 1 <= testoIntero.Length Then
                        Text = Chr(number) & _separatoreDecimali & Text.Substring(2)
                    Else
                        Text = Text.Insert(cpos, Chr(number))
                    End If
                Else

                    'l'inserimento delle cifre oltre il numero consentito
                    'è inibito nella "Formattazione".
                    'Gestito anche l'inserimento con Text.Length = 0
                    'cpos è impostato su "SelectionStart" 

                    If cpos = Text.Length Or Text.Length = 0 Then
                        Text = Text & Chr(number)
                    Else
                        Text = Text.Insert(cpos, Chr(number))
                    End If
                End If

                'Tronca la parte decimale al numero di cifre consentito
                Dim len As Integer
                ' Cuts the decimal part to NumeroDecimali digits. Mid is 1-based and len is the
                ' 0-based position of the separator. For example, "12,345" with 2 decimals gives
                ' len = 2, and the result is "12" & "," & "34" = "12,34".
                len = Text.LastIndexOf(_separatoreDecimali)
                If len > 0 Then
                    Text = (Mid(Text, 1, len) & _separatoreDecimali & Mid(Text, len + 2, NumeroDecimali))
                End If

                If IsNumeric(Text) Then

                    ' If the formatted text comes back without the minus, it is put back so the
                    ' sign set by the user survives formatting.
                    If Text.StartsWith("-") Then
                        Text = FormatNumber(Text, _numeroDecimali)
                        If Not Text.StartsWith("-") Then
                            Text = "-" & Text
                        End If
                    Else
                        Text = FormatNumber(Text, _numeroDecimali)
                    End If
                End If
                ' Testa se il cursore deve rimanere fermo,

                Select Case Text.Length
                    Case ct_leng
                        ' A digit typed just before the separator of "0,xx" replaces the zero: the
                        ' caret stays before the separator.
                        Me.SelectionStart = If(cpos = testoIntero.Length, cpos, cpos + 1)
                    Case ct_leng + 1
                        Me.SelectionStart = cpos + 1
                    Case ct_leng + 2
                        Me.SelectionStart = cpos + 2
                    ' Formatting added the separator and all decimals. For example, empty text
                    ' with 2 decimals and key 5 gives "5,00": length 4 = 0 + 2 + 2, and the caret
                    ' goes to 1, after the 5. With 0 decimals this case equals the one above,
                    ' which matches first.
                    Case ct_leng + 2 + _numeroDecimali
                        Me.SelectionStart = cpos + 1
                    Case Else
                        Me.SelectionStart = 1
                End Select

                Select Case _tipoNumero

                    Case tipiNumero.intero

                        ' A digit that would take the value to or past the Int32 limits is
                        ' refused. The old text and caret are restored.
                        If NumericValue <= CDec(Int32.MinValue) Or NumericValue >= CDec(Int32.MaxValue) Then
                            Beep()
                            ' Restoring old_text undoes both the digit and the formatting applied
                            ' above.
                            Text = old_text
                            Me.SelectionStart = old_pos
                        End If
                    Case tipiNumero.decimale, tipiNumero.Importo
                        ' The same limit check for decimal values and amounts, using a fixed bound
                        ' of about one thousand billion.
                        If NumericValue <= -999999999999.99988D Or
                            NumericValue >= 999999999999.99988D Then
                            Beep()
                            Text = old_text
                            Me.SelectionStart = old_pos
                        End If
                    Case tipiNumero.Percentuale
                        ' A percentage cannot go past 100 either way.
                        If NumericValue < -100D Or NumericValue > 100D Then
                            Beep()
                            Text = old_text
                            Me.SelectionStart = old_pos
                        End If
                End Select

                e.SuppressKeyPress = True
                e.Handled = True

            ' Every other key is swallowed, so letters and symbols can never be typed.
            Case Else
                e.SuppressKeyPress = True
                e.Handled = True
        End Select
    End Sub
#End Region

#Region " Definisce comportamento della proprietà Text "

    Public Property TextFormatted As Object
        Get
            If IsNumeric(MyBase.Text) Then
                Return FormatNumber(MyBase.Text, _numeroDecimali)
            Else
                Return MyBase.Text
            End If
        End Get
        Set(ByVal value As Object)
            If IsNumeric(value) Then
                MyBase.Text = FormatNumber(value, _numeroDecimali)
            Else
                MyBase.Text = CStr(value)
            End If
        End Set
    End Property

    Public Property NumericValue() As Object
        Get
            ' Returns a Decimal parsed with the current culture, or the Integer 0 when the text is
            ' not numeric, for example when it is empty.
            If IsNumeric(MyBase.Text) Then
                Return Decimal.Parse(MyBase.Text)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Object)
            If IsNumeric(value) Then
                MyBase.Text = FormatNumber(value, _numeroDecimali)
            Else
                MyBase.Text = value.ToString
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tidies the text after leaving the control. For example, ",5" with 2 decimals becomes "0,5"
    ''' and then "0,50".
    ''' </summary>
    Private Sub NumericTextBox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Validated
        If Text.StartsWith(_separatoreMigliaia) Then
            Text = Text.Substring(1)
        End If
        If Text.StartsWith(_separatoreDecimali) Then
            Text = "0" & Text
        End If
        If IsNumeric(Text) Then
            Text = FormatNumber(Text, _numeroDecimali)

        End If
    End Sub

#End Region

#Region " Imposta le caratteristiche ad avvio Form "
    '
    ' Proprieta iniziali
    '
    Public Sub New()
        Me.TextAlign = HorizontalAlignment.Right
        Me.MaxLength = 20

    End Sub

#End Region

#Region "gestisce la verifica del dato inserito"
    Private Sub TextBoxNumeric_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        ' The range is checked only when HasRangeValue is set and the text is numeric, so empty
        ' text always passes. Cancel keeps the focus in the control.
        If _hasRangeValue AndAlso IsNumeric(MyBase.Text) Then
            Dim v As Decimal = Decimal.Parse(Text)
            If v < _minValue OrElse v > _maxValue Then
                Beep()
                MessageBox.Show("Valore fuori dall'intervallo consentito." & vbCrLf & "Inserire un valore compreso fra " & _minValue.ToString & " e " & _maxValue.ToString & ".", "Verifica dati", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                e.Cancel = True
                Focus()
            End If
        End If
    End Sub
#End Region


End Class
