Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports LibrocassaFW

''' <summary>
''' The library's jobs, each driven on a shown form as a program uses it.
''' </summary>
Public Class LibrocassaFWTests
    Implements IDisposable

    ''' <summary>
    ''' Exposes the grid's protected input handlers, so a test can press keys and click cells.
    ''' </summary>
    Private Class TestGrid
        Inherits DataGridViewCustom
        ''' <summary>
        ''' Calls the grid's own OnKeyDown, so the key goes through the grid's key handling as if it
        ''' were typed while the grid has focus.
        ''' </summary>
        Public Sub PressKey(ByVal key As Keys)
            OnKeyDown(New KeyEventArgs(key))
        End Sub
        ''' <summary>
        ''' ProcessDialogKey is the grid's path for Enter, Tab and similar keys before OnKeyDown;
        ''' its Boolean result is dropped because the tests check where the current cell went or
        ''' which event was raised.
        ''' </summary>
        Public Sub PressDialogKey(ByVal key As Keys)
            ProcessDialogKey(key)
        End Sub
        ''' <summary>
        ''' Sends a left click at the centre of a cell through the grid's protected mouse handlers.
        ''' The order is down, up, then click, as a real click arrives, so the grid's hit test,
        ''' content click and cell click handling all see the same point.
        ''' </summary>
        Public Sub ClickCell(ByVal columnIndex As Integer, ByVal rowIndex As Integer)
            ' With cutOverflow False the rectangle is the whole cell. A cell that is not displayed
            ' gives an empty rectangle, so the point would be 0,0; the tests only click cells in
            ' the first rows of a grid that fills a shown form.
            Dim area As Rectangle = GetCellDisplayRectangle(columnIndex, rowIndex, False)
            ' Integer division keeps the point whole: a cell at X 41 and 100 wide gives X = 41 +
            ' 100 \ 2 = 91, and the same is done for Y with the height.
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, area.X + area.Width \ 2, area.Y + area.Height \ 2, 0)
            OnMouseDown(e)
            OnMouseUp(e)
            OnMouseClick(e)
        End Sub
    End Class

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the form, grid and table are new for every
    ''' test and are not shared between tests.
    ''' </summary>
    Private ReadOnly _form As New Form
    ''' <summary>
    ''' Filling the form makes the grid large enough to display the first rows and columns, which
    ''' ClickCell needs to find a non-empty cell rectangle.
    ''' </summary>
    Private ReadOnly _grid As New TestGrid With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' Starts with no columns; each test adds its own columns and rows before the grid is bound to
    ''' it.
    ''' </summary>
    Private ReadOnly _table As New DataTable

    ''' <summary>
    ''' Italian culture is set before anything is built: the comma is the decimal separator, the dot
    ''' groups thousands and dates read day first, and the typed texts and expected strings in the
    ''' tests depend on this.
    ''' </summary>
    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        _form.Controls.Add(_grid)
        ' Showing the form creates the grid's window, so binding, editing and clicking run as they
        ' do in a running program.
        _form.Show()
    End Sub

    ''' <summary>
    ''' Disposing the form also disposes the grid it contains.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Dispose()
    End Sub

    ''' <summary>
    ''' Binds one column of the given type with a single row and makes that only cell current, which
    ''' BeginEdit needs. The table column and the grid column share the column's Name, and
    ''' DataPropertyName ties them together.
    ''' </summary>
    Private Sub Bind(ByVal column As DataGridViewColumn, ByVal dataType As Type, ByVal value As Object)
        _table.Columns.Add(column.Name, dataType)
        _table.Rows.Add(value)
        ' AutoGenerateColumns is turned off before DataSource is set, so the grid keeps the column
        ' passed in and does not add a default column for the same field.
        _grid.AutoGenerateColumns = False
        column.DataPropertyName = column.Name
        _grid.Columns.Add(column)
        _grid.DataSource = _table
        ' Lets the shown form handle the messages that binding has queued before the cell is
        ' chosen.
        Application.DoEvents()
        ' BeginEdit and the editing control always work on the current cell, so every editing test
        ' starts here.
        _grid.CurrentCell = _grid(0, 0)
    End Sub

    <Fact>
    Public Sub DateCell_TypedDateIsCommittedToTheRow()
        Bind(New DataGridViewDateColumn With {.Name = "DataReg"}, GetType(Date), New Date(2026, 1, 5))
        ' True asks the editor to select all of its text. The result tells whether an editing
        ' control was shown.
        Assert.True(_grid.BeginEdit(True))
        ' The cast fails the test if the cell is edited with any control other than a TextBoxDate.
        Dim editor As TextBoxDate = CType(_grid.EditingControl, TextBoxDate)
        Assert.True(editor.ShowInDataGridView)
        ' Day first under it-IT: 25/12/2026 is the 25th of December.
        editor.Text = "25/12/2026"
        ' EndEdit parses the editor's text and pushes it into the bound row; False would mean the
        ' commit was refused.
        Assert.True(_grid.EndEdit())
        Assert.Equal(New Date(2026, 12, 25), _table.Rows(0)("DataReg"))
    End Sub

    <Fact>
    Public Sub NumericCell_TypedAmountIsCommittedToTheRow()
        Bind(New DataGridViewTextBoxNumericColumn With {.Name = "Entrate", .NumeroDecimali = 2}, GetType(Decimal), 0D)
        Assert.True(_grid.BeginEdit(True))
        Dim editor As TextBoxNumeric = CType(_grid.EditingControl, TextBoxNumeric)
        ' The editor takes its number of decimals from the column when the edit starts.
        Assert.Equal(2, editor.NumeroDecimali)
        ' The comma is the decimal separator here, so the text is the amount 1234.5.
        editor.Text = "1234,5"
        Assert.True(_grid.EndEdit())
        Assert.Equal(1234.5D, CDec(_table.Rows(0)("Entrate")))
        ' The displayed text follows the culture and the column's two decimals: 1234.5 becomes
        ' 1.234,50.
        Assert.Equal("1.234,50", _grid(0, 0).FormattedValue)
    End Sub

    <Fact>
    Public Sub CalendarCell_PickedDateIsCommittedToTheRow()
        Bind(New CalendarColumn With {.Name = "DataDoc"}, GetType(Date), New Date(2026, 1, 5))
        Assert.True(_grid.BeginEdit(True))
        ' The picker is the editing control, so the date is set through its Value and not through
        ' typed text.
        CType(_grid.EditingControl, DateTimePicker).Value = New Date(2026, 3, 9)
        Assert.True(_grid.EndEdit())
        ' Only the date part is compared, so any time of day kept by the picker does not matter.
        Assert.Equal(New Date(2026, 3, 9), CDate(_table.Rows(0)("DataDoc")).Date)
    End Sub

    <Fact>
    Public Sub DateCell_DeleteOrDigitStartsFromAnEmptyDate()
        Bind(New DataGridViewDateColumn With {.Name = "DataReg"}, GetType(Date), New Date(2026, 1, 5))
        Dim cell As DataGridViewDateCell = CType(_grid.CurrentCell, DataGridViewDateCell)
        ' On a row that is not selected, Delete asks the cell to start an edit.
        Assert.True(cell.KeyEntersEditMode(New KeyEventArgs(Keys.Delete)))
        ' False leaves the editor's text unselected. The editor opens empty instead of showing the
        ' old date, so typing starts a new date.
        Assert.True(_grid.BeginEdit(False))
        Assert.Equal("", _grid.EditingControl.Text)
        ' A letter does not start an edit.
        Assert.False(cell.KeyEntersEditMode(New KeyEventArgs(Keys.A)))
        ' The empty edit is closed before the row is selected, so the next check runs with no
        ' editing control open.
        Assert.True(_grid.EndEdit())
        ' With the whole row selected, Delete is the grid's, to delete the row.
        _grid.Rows(0).Selected = True
        Assert.False(cell.KeyEntersEditMode(New KeyEventArgs(Keys.Delete)))
    End Sub

    <Fact>
    Public Sub ImageButtonCells_ShowThePictureOfTheirState()
        ' One instance of each image button column type, so every kind of button is checked with
        ' the same steps.
        Dim columns As DataGridViewColumn() = {New DataGridViewImageButtonBrowseColumn, New DataGridViewImageButtonDeleteColumn,
            New DataGridViewImageButtonLookupColumn, New DataGridViewImageButtonLookupPrezziColumn, New DataGridViewImageButtonOptionsColumn,
            New DataGridViewImageButtonPrintColumn, New DataGridViewImageButtonRunColumn, New DataGridViewImageButtonSaveColumn,
            New DataGridViewImageButtonThreePointsColumn, New DataGridViewImageButtonUpdateFileColumn}
        For Each column As DataGridViewColumn In columns
            ' A clone of the template cell is used, so changing its state leaves the column's
            ' template as it was.
            Dim cell As DataGridViewImageButtonCell = CType(column.CellTemplate.Clone(), DataGridViewImageButtonCell)
            Dim normal As Image = cell.ButtonImage
            ' The picture for each button is 16 by 16 pixels.
            Assert.Equal(New Size(16, 16), normal.Size)
            cell.ButtonState = VisualStyles.PushButtonState.Hot
            ' The hot and disabled states each give a different image object from the normal one.
            Assert.NotSame(normal, cell.ButtonImage)
            cell.Enabled = False
            Assert.NotSame(normal, cell.ButtonImage)
            cell.Enabled = True
            ' Enabling the cell again after Hot gives back the very same normal image object, so
            ' enabling puts the button back in its normal state and the normal picture is kept,
            ' not rebuilt.
            Assert.Same(normal, cell.ButtonImage)
        Next
    End Sub

    <Fact>
    Public Sub ImageButtonCell_SpaceClicksAndADisabledButtonStaysDisabled()
        ' Bound to a string column with an empty value; only the cell type matters in this test.
        Bind(New DataGridViewImageButtonDeleteColumn With {.Name = "Elimina"}, GetType(String), "")
        Dim clicks As Integer = 0
        ' Counts every CellClick the grid raises, whether from a key or from the mouse.
        AddHandler _grid.CellClick, Sub(sender, e) clicks += 1
        ' Space pressed on the grid while the button cell is current raises one CellClick.
        _grid.PressKey(Keys.Space)
        Assert.Equal(1, clicks)
        ' The cell's own keys: F4 clicks; Space is left to the button, which clicks on key up.
        Dim cell As DataGridViewImageButtonCell = CType(_grid(0, 0), DataGridViewImageButtonCell)
        ' DataGridViewCell.OnKeyDown(KeyEventArgs, rowIndex) is protected, so reflection calls it
        ' directly on the cell with row index 0. This goes through the cell's own key handling and
        ' skips the grid's handling that the Space press above went through.
        Dim tastoCella = Sub(key As Keys) GetType(DataGridViewCell).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(KeyEventArgs), GetType(Integer)}, Nothing).Invoke(cell, New Object() {New KeyEventArgs(key), 0})
        tastoCella(Keys.F4)
        tastoCella(Keys.Space)
        ' Only F4 added a click, so the count goes from 1 to 2; Space on key down added nothing.
        Assert.Equal(2, clicks)
        cell.Enabled = False
        tastoCella(Keys.F4)
        ' While the cell is disabled, F4 raises no click and the count stays at 2.
        Assert.Equal(2, clicks)
        _grid.ClickCell(0, 0)
        ' A mouse click on a disabled button leaves it in the Disabled state, not pressed or hot.
        Assert.Equal(VisualStyles.PushButtonState.Disabled, cell.ButtonState)
    End Sub

    <Fact>
    Public Sub DisableButtonCell_DisabledRowTakesNoClick()
        _table.Columns.Add("Azione")
        _table.Rows.Add("Apri")
        _table.Rows.Add("Apri")
        ' DataPropertyName is set on the column here, and AutoGenerateColumns is turned off before
        ' DataSource is set, so the grid keeps only this column.
        _grid.Columns.Add(New DataGridViewDisableButtonColumn With {.Name = "Azione", .DataPropertyName = "Azione"})
        _grid.AutoGenerateColumns = False
        _grid.DataSource = _table
        Application.DoEvents()
        ' Only the second row's cell is disabled; row 0 stays enabled.
        CType(_grid(0, 1), DataGridViewDisableButtonCell).Enabled = False
        Dim clickedRows As New List(Of Integer)
        AddHandler _grid.CellContentClick, Sub(sender, e) clickedRows.Add(e.RowIndex)
        _grid.ClickCell(0, 0)
        _grid.ClickCell(0, 1)
        ' Only row 0 reached CellContentClick; the click on the disabled cell raised nothing.
        Assert.Equal({0}, clickedRows)
        ' Clone copies the Enabled flag, so a copy of the disabled cell is disabled too.
        Assert.False(CType(_grid(0, 1).Clone(), DataGridViewDisableButtonCell).Enabled)
    End Sub

    <Fact>
    Public Sub Grid_EnterMovesRightAndFunctionKeysRaiseTheirOwnEvent()
        _table.Columns.Add("Codice")
        _table.Columns.Add("Nascosta")
        _table.Columns.Add("Descrizione")
        _table.Rows.Add("A", "", "Prima")
        _table.Rows.Add("B", "", "Seconda")
        _grid.DataSource = _table
        Application.DoEvents()
        ' A hidden column placed between the two visible ones checks that Enter skips columns that
        ' are not visible.
        _grid.Columns("Nascosta").Visible = False
        _grid.CurrentCell = _grid(0, 0)
        ' Enter moves right past the hidden column, from column 0 to column 2.
        _grid.PressDialogKey(Keys.Enter)
        Assert.Equal(2, _grid.CurrentCell.ColumnIndex)
        ' From the last visible column, Enter wraps to the first column of the next row: column 0,
        ' row 1.
        _grid.PressDialogKey(Keys.Enter)
        Assert.Equal(New Point(0, 1), _grid.CurrentCellAddress)

        Dim raised As New List(Of String)
        ' Each handler receives the current cell's value. After the wrap that cell is column 0 of
        ' row 1, whose value is B.
        AddHandler _grid.KeyDownF3, Sub(sender, value, column, row) raised.Add("F3 " & CStr(value))
        AddHandler _grid.KeyDownF4, Sub(sender, value, column, row) raised.Add("F4 " & CStr(value))
        AddHandler _grid.KeyDownF5, Sub(sender, value, column, row) raised.Add("F5 " & CStr(value))
        _grid.PressDialogKey(Keys.F3)
        _grid.PressDialogKey(Keys.F4)
        _grid.PressDialogKey(Keys.F5)
        Assert.Equal({"F3 B", "F4 B", "F5 B"}, raised)
    End Sub

    <Fact>
    Public Sub Toolbar_NavigatesTheGridAndReportsTheButton()
        _table.Columns.Add("Codice")
        ' Three rows whose codes run from C1 to C3.
        For i As Integer = 1 To 3
            _table.Rows.Add("C" & i)
        Next
        _grid.DataSource = _table
        Dim toolbar As New ToolbarDataGridView With {.Dock = DockStyle.Top}
        _form.Controls.Add(toolbar)
        ' The grid is linked after the toolbar has been added to the form, and the pending
        ' messages are handled before the first row is made current.
        toolbar.DataGridViewCollegata = _grid
        Application.DoEvents()
        _grid.CurrentCell = _grid(0, 0)
        Dim pressed As New List(Of String)
        ' Records the text of each button the toolbar reports.
        AddHandler toolbar.PressedControlButton, Sub(sender, text) pressed.Add(text)

        ' Commands are named by the button text, ampersand included. The text the toolbar reports
        ' has no ampersand, as the assert on the pressed list shows.
        toolbar.EseguiComando("Successiv&o")
        Assert.Equal(1, _grid.CurrentCell.RowIndex)
        toolbar.EseguiComando("&Ultimo")
        Assert.Equal(2, _grid.CurrentCell.RowIndex)
        toolbar.EseguiComando("&Primo")
        Assert.Equal(0, _grid.CurrentCell.RowIndex)
        Assert.Equal({"Successivo", "Ultimo", "Primo"}, pressed)
        ' From the new row to a row in the middle, Precedente goes to the row before it.
        toolbar.EseguiComando("&Nuovo")
        ' Nuovo leaves the new row current; moving to row 1 sets the row that Precedente starts
        ' from.
        _grid.CurrentCell = _grid(0, 1)
        toolbar.EseguiComando("Preceden&te")
        ' Precedente goes to row 0, the row before the current one, and not to a row counted from
        ' the new row.
        Assert.Equal(0, _grid.CurrentCell.RowIndex)
    End Sub

    ''' <summary>
    ''' Exposes the strip's protected mouse handlers so a test can click an item.
    ''' </summary>
    Private Class TestToolStrip
        Inherits ToolStripEx
        Public Sub Click(ByVal item As ToolStripItem)
            ' The centre of the item's bounds in strip coordinates: for bounds at X 4 that are 23
            ' wide, X = 4 + 23 \ 2 = 15. Only down and up are sent, since the strip item raises
            ' its Click from the mouse up.
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, item.Bounds.X + item.Width \ 2, item.Bounds.Y + item.Height \ 2, 0)
            OnMouseDown(e)
            OnMouseUp(e)
        End Sub
    End Class

    <Fact>
    Public Sub ToolStripEx_ClicksAButtonOfAWindowThatHasNotTheFocus()
        ' A strip on the main form, and another shown form that takes the focus, so the strip's
        ' window is not the active one when it is clicked.
        Dim strip As New TestToolStrip
        Dim button As New ToolStripButton("Stampa")
        strip.Items.Add(button)
        _form.Controls.Add(strip)
        Dim clicks As Integer = 0
        AddHandler button.Click, Sub(sender, e) clicks += 1
        Using other As New Form
            Dim box As New TextBox
            other.Controls.Add(box)
            other.Show()
            box.Focus()
            Application.DoEvents()
            ' Confirms the main form has lost the focus before the click is sent.
            Assert.False(_form.ContainsFocus)

            ' The click is sent while the other form still has the focus, inside the Using block.
            strip.Click(button)
        End Using
        ' One click reached the button even though its window did not have the focus.
        Assert.Equal(1, clicks)
    End Sub

    <Fact>
    Public Sub ExportToCSV_WritesHeaderAndRows()
        _table.Columns.Add("Codice")
        _table.Columns.Add("Importo", GetType(Decimal))
        ' The code contains the separator ; so it must be written inside quotes; the second row's
        ' amount is DBNull.
        _table.Rows.Add("A;1", 12.5D)
        _table.Rows.Add("B", DBNull.Value)
        _grid.DataSource = _table
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "librocassa-export.csv")
        ' Any earlier file is deleted, so the read at the end can only see what this run wrote.
        If File.Exists(path) Then File.Delete(path)
        Using driver As New DialogDriver
            ' The queued file name is the path the export writes to, as the read at the end
            ' confirms.
            driver.FileNames.Enqueue(path)
            _grid.ExportDataGridViewToCSV()
            Assert.Contains(driver.Messages, Function(m) m.Contains("eseguito correttamente"))
        End Using
        ' The header has no trailing separator, but each row has one. Row one is the quoted code
        ' and 12,5 with the Italian comma; in row two the DBNull amount becomes an empty field.
        Assert.Equal({"Codice;Importo", """A;1"";12,5;", "B;;"}, File.ReadAllLines(path))
    End Sub

    <Fact>
    Public Sub ExportToExcel_WritesTheTableThroughJet()
        ' The table's name is the sheet name that is queried below as [Movimenti].
        _table.TableName = "Movimenti"
        _table.Columns.Add("Codice")
        _table.Columns.Add("Importo", GetType(Decimal))
        _table.Rows.Add("A", 12.5D)
        _table.Rows.Add("B", DBNull.Value)
        _grid.DataSource = _table
        ' A new GUID name for each run, so no earlier workbook is opened.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
        Using driver As New DialogDriver
            driver.FileNames.Enqueue(path)
            _grid.ExportDataGridViewToExcel()
            Assert.Contains(driver.Messages, Function(m) m.Contains("eseguito correttamente"))
        End Using
        Dim foglio As New DataTable
        ' Reads the written sheet back through the Jet OLE DB provider; HDR=YES takes the first
        ' row as column names.
        Using conn As New OleDb.OleDbConnection(String.Format("provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';Extended Properties='Excel 8.0;HDR=YES;'", path))
            Dim adapter As New OleDb.OleDbDataAdapter With {.SelectCommand = New OleDb.OleDbCommand("SELECT Codice, Importo FROM [Movimenti]", conn)}
            adapter.Fill(foglio)
        End Using
        ' Each row is joined with a bar. The amount reads back as 12,5 under it-IT, and the empty
        ' cell comes back as DBNull, which joins as nothing and gives B|.
        Assert.Equal({"A|12,5", "B|"}, From r As DataRow In foglio.Rows Select r(0) & "|" & r(1))
    End Sub

End Class
