''' <summary>
''' One form with the library's parts at work: a grid with its numeric, date, date-time, calendar,
''' disable-button and image-button columns (some cells disabled), its navigation toolbar, whose
''' buttons are answered, the text boxes (one with a range), and a ToolStripEx whose buttons export
''' the grid to CSV and to Excel.
''' </summary>
Public Class ExampleForm
    Inherits Form

    ''' <summary>
    ''' ClickThrough lets the click that brings this form to the front also run an export at once,
    ''' and SuppressHighlighting False keeps the buttons lighting under the mouse even while the
    ''' form is inactive.
    ''' </summary>
    Private ReadOnly tsComandi As New ToolStripEx With {.ClickThrough = True, .SuppressHighlighting = False}
    Private ReadOnly toolbar As New ToolbarDataGridView With {.Dock = DockStyle.Top, .ShowButtonImposta = True}
    ''' <summary>
    ''' With AutoGenerateColumns False only the columns added below appear, each bound to the table
    ''' column named by its DataPropertyName; the three image-button columns have none and so hold
    ''' no data.
    ''' </summary>
    Private ReadOnly grid As New DataGridViewCustom With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False}
    Private ReadOnly pannello As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34}

    Public Sub New()
        Text = "LibrocassaFW - esempio"
        Size = New Size(1000, 420)

        Dim movimenti As New DataTable("Movimenti")
        movimenti.Columns.Add("Descrizione")
        movimenti.Columns.Add("Importo", GetType(Decimal))
        movimenti.Columns.Add("Data", GetType(Date))
        movimenti.Columns.Add("Registrato", GetType(Date))
        movimenti.Columns.Add("Scadenza", GetType(Date))
        ' Descrizione and Azione are added without a type and so hold strings; Azione is the text
        ' shown on each row's button.
        movimenti.Columns.Add("Azione")
        ' The rows keep this order in the grid: index 0 is "Incasso fattura 12", 1 is "Affitto
        ' ufficio" and 2 is "Cancelleria", and grid_DataBindingComplete relies on the indexes 1
        ' and 2.
        movimenti.Rows.Add("Incasso fattura 12", 1250.5D, New Date(2026, 12, 1), New Date(2026, 12, 1, 9, 30, 0), New Date(2027, 1, 31), "Apri")
        movimenti.Rows.Add("Affitto ufficio", -800D, New Date(2026, 12, 5), New Date(2026, 12, 5, 11, 0, 0), New Date(2026, 12, 5), "Apri")
        movimenti.Rows.Add("Cancelleria", -42.9D, New Date(2026, 12, 9), New Date(2026, 12, 9, 16, 45, 0), New Date(2026, 12, 31), "Apri")

        grid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Descrizione", .DataPropertyName = "Descrizione", .Width = 180})
        grid.Columns.Add(New DataGridViewTextBoxNumericColumn With {.Name = "Importo", .DataPropertyName = "Importo", .NumeroDecimali = 2})
        grid.Columns.Add(New DataGridViewDateColumn With {.Name = "Data", .DataPropertyName = "Data"})
        grid.Columns.Add(New DataGridViewDateTimeColumn With {.Name = "Registrato", .DataPropertyName = "Registrato", .Width = 140})
        grid.Columns.Add(New CalendarColumn With {.Name = "Scadenza", .DataPropertyName = "Scadenza"})
        grid.Columns.Add(New DataGridViewDisableButtonColumn With {.Name = "Azione", .DataPropertyName = "Azione"})
        grid.Columns.Add(New DataGridViewImageButtonLookupColumn With {.Name = "Cerca"})
        grid.Columns.Add(New DataGridViewImageButtonPrintColumn With {.Name = "Stampa"})
        grid.Columns.Add(New DataGridViewImageButtonDeleteColumn With {.Name = "Elimina"})
        grid.DataSource = movimenti
        AddHandler grid.DataBindingComplete, AddressOf grid_DataBindingComplete
        AddHandler grid.CellContentClick, AddressOf grid_CellContentClick
        ' Once linked to the grid, the toolbar raises PressedControlButton with a string naming
        ' the pressed button, which toolbar_PressedControlButton compares with "Elimina".
        toolbar.DataGridViewCollegata = grid
        AddHandler toolbar.PressedControlButton, AddressOf toolbar_PressedControlButton

        tsComandi.Items.Add("Esporta CSV", Nothing, Sub(sender, e) grid.ExportDataGridViewToCSV())
        tsComandi.Items.Add("Esporta Excel", Nothing, Sub(sender, e) grid.ExportDataGridViewToExcel())

        pannello.Controls.Add(New Label With {.Text = "Importo", .AutoSize = True, .Margin = New Padding(3, 8, 3, 3)})
        pannello.Controls.Add(New TextBoxNumeric With {.TipoNumero = TextBoxNumeric.tipiNumero.Importo, .NumeroDecimali = 2, .NumericValue = 1250.5D})
        pannello.Controls.Add(New Label With {.Text = "Sconto % (0-50)", .AutoSize = True, .Margin = New Padding(3, 8, 3, 3)})
        pannello.Controls.Add(New TextBoxNumeric With {.TipoNumero = TextBoxNumeric.tipiNumero.Percentuale, .NumeroDecimali = 2, .HasRangeValue = True, .MinValue = 0D, .MaxValue = 50D, .Width = 60})
        pannello.Controls.Add(New Label With {.Text = "Data", .AutoSize = True, .Margin = New Padding(3, 8, 3, 3)})
        pannello.Controls.Add(New TextBoxDate With {.DateValue = Today})
        pannello.Controls.Add(New Label With {.Text = "Ultima modifica", .AutoSize = True, .Margin = New Padding(3, 8, 3, 3)})
        ' TextboxTS writes DateValue as dd/MM/yyyy HH:mm:ss while the TextBoxDate above uses
        ' dd/MM/yyyy, so Now keeps its time and Today shows only the day.
        pannello.Controls.Add(New TextboxTS With {.DateValue = Now, .Width = 140, .ReadOnly = True})

        ' Docked controls are laid out from the last added to the first, so tsComandi takes the
        ' top edge, the toolbar sits under it, the panel takes the bottom and the grid, added
        ' first, fills what is left.
        Controls.Add(grid)
        Controls.Add(toolbar)
        Controls.Add(tsComandi)
        Controls.Add(pannello)
    End Sub

    ''' <summary>
    ''' The second row's button and the third row's delete button are disabled, and so is the amount
    ''' of the row "Cancelleria", found through its data row.
    ''' </summary>
    Private Sub grid_DataBindingComplete(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs)
        ' Indexes 1 and 2 are the rows "Affitto ufficio" and "Cancelleria"; with fewer rows the
        ' grid indexer throws, and each cast needs that column's cell to be of the named type.
        CType(grid("Azione", 1), DataGridViewDisableButtonCell).Enabled = False
        CType(grid("Elimina", 2), DataGridViewImageButtonCell).Enabled = False
        ' The amount is found by a filter on the bound table, not by a fixed index; a negative
        ' result leaves every amount editable.
        Dim riga As Integer = DataGridViewCustom.GetRowIndexFromDataRow("Descrizione = 'Cancelleria'", CType(grid.DataSource, DataTable), grid)
        If riga >= 0 Then grid.EnableCell(grid("Importo", riga), False)
    End Sub

    ''' <summary>
    ''' Only the button and image-button columns answer a click, and not where disabled.
    ''' </summary>
    Private Sub grid_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' Header clicks come with RowIndex -1, and the text, numeric and date columns are not
        ' button columns, so both end here.
        If e.RowIndex < 0 OrElse Not TypeOf grid.Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then Exit Sub
        Dim cella As DataGridViewCell = grid(e.ColumnIndex, e.RowIndex)
        ' Disabled cells of either kind are skipped, so no message appears for the greyed Azione
        ' button or the disabled Elimina image.
        If (TypeOf cella Is DataGridViewDisableButtonCell AndAlso Not CType(cella, DataGridViewDisableButtonCell).Enabled) OrElse
           (TypeOf cella Is DataGridViewImageButtonCell AndAlso Not CType(cella, DataGridViewImageButtonCell).Enabled) Then Exit Sub
        ' For the first row's Azione button this shows "Azione: Incasso fattura 12".
        MsgBox(String.Format("{0}: {1}", grid.Columns(e.ColumnIndex).Name, grid("Descrizione", e.RowIndex).Value), MsgBoxStyle.Information, Text)
    End Sub

    Private Sub toolbar_PressedControlButton(ByVal sender As Object, ByVal pulsante As String)
        Dim messaggio As String = "Pulsante premuto: " & pulsante
        If pulsante = "Elimina" Then
            ' The new-row placeholder is left out; the list names the rows still in the grid, e.g.
            ' "Incasso fattura 12, Cancelleria" once "Affitto ufficio" is gone.
            messaggio &= vbCrLf & "La griglia contiene ora: " & String.Join(", ", From r As DataGridViewRow In grid.Rows Where Not r.IsNewRow Select CStr(r.Cells("Descrizione").Value))
        End If
        MsgBox(messaggio, MsgBoxStyle.Information, Text)
    End Sub

End Class

Public Module ExampleMain
    Public Sub Main()
        Application.EnableVisualStyles()
        ' The Italian culture is set before the form is built, so formatting and parsing in its
        ' controls use comma decimals and day-first dates from the start.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("it-IT")
        Application.Run(New ExampleForm)
    End Sub
End Module
