Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading
Imports LibrocassaFW

''' <summary>
''' The rules the library's jobs rest on: the numeric box's decimals and limits for each tipiNumero,
''' its range check, the date boxes' check, and the style helpers' formats.
''' </summary>
Public Class LibrocassaFWRulesTests

    ''' <summary>
    ''' The subclass exposes protected members of the numeric box. Type raises only KeyDown, with no
    ''' WM_CHAR, so the expected text shows the box building its text from key-downs.
    ''' </summary>
    Private Class TestNumeric
        Inherits TextBoxNumeric
        Public Sub Type(ByVal ParamArray keys() As Keys)
            For Each key As Keys In keys
                OnKeyDown(New KeyEventArgs(key))
            Next
        End Sub
        Public Function Validate() As Boolean
            Dim e As New CancelEventArgs
            OnValidating(e)
            Return Not e.Cancel
        End Function
        Public Sub Lascia()
            OnValidated(EventArgs.Empty)
        End Sub
        ' A key as the keyboard gives it, so that the text box's own editing follows.
        Public Sub Premi(ByVal key As Keys)
            ' Unlike Type, this goes through WndProc, so the base TextBox's own handling, such as
            ' Delete, runs as well.
            WndProc(Message.Create(Handle, &H100, New IntPtr(key), IntPtr.Zero))
        End Sub
    End Class

    ''' <summary>
    ''' A subclass, used to show that the numeric column accepts cell templates derived from the
    ''' numeric cell.
    ''' </summary>
    Private Class CellaNumerica
        Inherits DataGridViewTextBoxNumericCell
    End Class

    Private Class TestDate
        Inherits TextboxTS
        Public Function Validate() As Boolean
            Dim e As New CancelEventArgs
            OnValidating(e)
            ' Validated follows only when validation was not cancelled, in the order a form would
            ' use.
            If Not e.Cancel Then OnValidated(EventArgs.Empty)
            Return Not e.Cancel
        End Function
    End Class

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
    End Sub

    <Fact>
    Public Sub TextBoxNumeric_AmountKeepsItsDecimals()
        Dim box As New TestNumeric With {.TipoNumero = TextBoxNumeric.tipiNumero.Importo, .NumeroDecimali = 2}
        ' With two decimals the 5 after 34 is refused, and the letter A is ignored, which leaves
        ' "12,34".
        box.Type(Keys.D1, Keys.D2, Keys.Oemcomma, Keys.D3, Keys.D4, Keys.D5, Keys.A)
        Assert.Equal("12,34", box.Text)
        ' The minus key turns the value negative rather than adding a character.
        box.Type(Keys.OemMinus)
        Assert.Equal(-12.34D, CDec(box.NumericValue))

        ' A keypad digit replaces the whole text selected.
        box.SelectAll()
        box.Type(Keys.NumPad5)
        Assert.Equal(5D, CDec(box.NumericValue))
        ' Delete just before the separator deletes the first decimal, not the separator.
        box.Text = "12,34"
        box.SelectionStart = 2
        box.Premi(Keys.Delete)
        ' The text becomes "12,4", which is then padded to two decimals.
        Assert.Equal("12,40", box.Text)
        ' Left with the separator first, the text is completed and formatted.
        box.Text = ",5"
        box.Lascia()
        Assert.Equal("0,50", box.Text)
    End Sub

    <Fact>
    Public Sub TextBoxNumeric_RefusesDigitsPastItsLimit()
        Dim whole As New TestNumeric With {.TipoNumero = TextBoxNumeric.tipiNumero.intero, .Text = "214748364"}
        whole.SelectionStart = whole.Text.Length
        ' A tenth digit is refused, so the text stays as it was.
        whole.Type(Keys.D7)
        Assert.Equal("214748364", whole.Text)

        Dim rate As New TestNumeric With {.TipoNumero = TextBoxNumeric.tipiNumero.Percentuale}
        ' The third digit is refused because 101 would pass the limit, but appending 0 to 10 gives
        ' 100, which is accepted.
        rate.Type(Keys.D1, Keys.D0, Keys.D1)
        Assert.Equal(10D, CDec(rate.NumericValue))
        rate.SelectionStart = rate.Text.Length
        rate.Type(Keys.D0)
        Assert.Equal(100D, CDec(rate.NumericValue))
    End Sub

    <Fact>
    Public Sub TextBoxNumeric_RangeCheckRefusesAValueOutside()
        Dim box As New TestNumeric With {.HasRangeValue = True, .MinValue = 0, .MaxValue = 100, .Text = "150"}
        Using driver As New DialogDriver
            Assert.False(box.Validate())
            box.Text = "99"
            Assert.True(box.Validate())
            box.Text = ""
            Assert.True(box.Validate())
            ' Only the value 150 raised a message: 99 is inside the range and an empty text is
            ' accepted without one.
            Assert.Single(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TextBoxDate_RefusesATextThatIsNotADate()
        Dim box As New TestDate
        Using driver As New DialogDriver
            box.Text = "31/02/2026"
            Assert.False(box.Validate())
            Assert.Null(box.DateValue)
            ' A short day, month and year with a time is accepted and rewritten in full.
            box.Text = "1/2/26 9:05"
            Assert.True(box.Validate())
            Assert.Equal("01/02/2026 09:05:00", box.Text)
            Assert.Equal(New Date(2026, 2, 1, 9, 5, 0), box.DateValue.Value)
            box.ShowInDataGridView = True
            box.Text = "x"
            ' Shown in a grid, the box accepts a text that is not a date without a message, so the
            ' one message counted is the one for 31/02.
            Assert.True(box.Validate())
            Assert.Single(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Styles_NumericFormatFollowsDecimalsZeroAndReadOnly()
        Dim it As New CultureInfo("it-IT")
        Dim style As DataGridViewCellStyle = DataGridViewStyles.GetNumericFieldStyle(DataGridViewContentAlignment.MiddleRight, 2, False, Nothing, True)
        Assert.Equal("1.234,50", 1234.5D.ToString(style.Format, it))
        Assert.Equal("-5,00", (-5D).ToString(style.Format, it))
        ' Zero is shown as a single blank, and grouping separators appear only in this first
        ' format.
        Assert.Equal(" ", 0D.ToString(style.Format, it))
        Assert.Equal(Color.Azure, style.BackColor)
        style = DataGridViewStyles.GetNumericFieldStyle(DataGridViewContentAlignment.MiddleRight, 0, True, Nothing, False, False)
        ' With no decimals 1234.5 rounds to 1235, and there is no grouping separator and no blank
        ' for zero here.
        Assert.Equal("1235", 1234.5D.ToString(style.Format, it))
        Assert.Equal("0", 0D.ToString(style.Format, it))
        ' The money format puts € first, uses no grouping separator and keeps two decimals, while
        ' the overload with 0 drops them.
        Assert.Equal("€1234,50", 1234.5D.ToString(DataGridViewStyles.GetMoneyFieldStyle(DataGridViewContentAlignment.MiddleRight).Format, it))
        Assert.Equal("€0,50", 0.5D.ToString(DataGridViewStyles.GetMoneyFieldStyle(DataGridViewContentAlignment.MiddleRight).Format, it))
        Assert.Equal("€0", 0D.ToString(DataGridViewStyles.GetMoneyFieldStyle(DataGridViewContentAlignment.MiddleRight, 0).Format, it))
    End Sub

    <Fact>
    Public Sub NumericColumn_TakesNumericCellsOnly()
        Dim column As New DataGridViewTextBoxNumericColumn
        ' The column's CellTemplate setter throws for a cell that is not numeric.
        Assert.Throws(Of InvalidCastException)(Sub() column.CellTemplate = New DataGridViewTextBoxCell)
        column.CellTemplate = New CellaNumerica
        Assert.IsType(Of CellaNumerica)(column.CellTemplate)
    End Sub

    <Fact>
    Public Sub Styles_CellStyleSettersApplyTheirArguments()
        Dim column As New DataGridViewTextBoxColumn With {.HeaderText = "Importo"}
        ' "*" as header leaves the existing header in place. The width of 80 fixes AutoSizeMode to
        ' None, 10 becomes MaxInputLength, and 0 decimals gives a whole-number format with
        ' grouping.
        DataGridViewStyles.SetNumericCellStyle(column, "*", 10, "Totale", True, 80, 0)
        Assert.Equal("Importo", column.HeaderText)
        Assert.True(column.ReadOnly)
        Assert.Equal(80, column.Width)
        Assert.Equal(DataGridViewAutoSizeColumnMode.None, column.AutoSizeMode)
        Assert.Equal(10, column.MaxInputLength)
        Assert.Equal("###,###,###,##0", column.DefaultCellStyle.Format)

        ' A width of -1 sets AutoSizeMode to AllCells, and an empty tooltip keeps the one set
        ' before.
        DataGridViewStyles.SetTextCellStyle(column, "Note", -1, "", False, -1, "-")
        Assert.Equal("Note", column.HeaderText)
        Assert.Equal(DataGridViewAutoSizeColumnMode.AllCells, column.AutoSizeMode)
        Assert.Equal("-", column.DefaultCellStyle.NullValue)
        Assert.Equal("Totale", column.ToolTipText)

        Using driver As New DialogDriver
            ' A missing column raises a message naming the header in quotes rather than an
            ' exception.
            DataGridViewStyles.SetTextCellStyle(Nothing, "Assente")
            Assert.Contains(driver.Messages, Function(m) m.Contains("'Assente'"))
        End Using
    End Sub

End Class
