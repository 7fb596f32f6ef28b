Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports LibrocassaFW
Imports LibrocassaNET

''' <summary>
''' Data entry in the main window's grid as frmMainForm sets it up, with the keys and commands a
''' user gives it, on a database with the accounts CASSA and BANCA.
''' </summary>
Public Class GridTests
    Implements IDisposable

    ''' <summary>
    ''' A driver is built for each test, so any message box the form opens is answered by its timer
    ''' instead of blocking the test.
    ''' </summary>
    Private ReadOnly _driver As New DialogDriver
    Private _form As frmMainForm

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        TestDatabase.Fresh()
        Call New Sottoconti().Insert("CASSA", "Cassa contanti")
        Call New Sottoconti().Insert("BANCA", "Banca conto corrente")
    End Sub

    ''' <summary>
    ''' The driver goes first, so that it disposes the dialogs it answered while the form that owns
    ''' them still exists.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _driver.Dispose()
        If _form IsNot Nothing Then Chiudi(_form)
    End Sub

    ''' <summary>
    ''' The form opens as admin with an active demo. Show followed by DoEvents lets the form's
    ''' pending messages run before the grid is read.
    ''' </summary>
    Private Function Apri() As DataGridViewCustom
        _form = New frmMainForm(New ParametriUtente With {.nomeUtente = "admin", .password = ""},
                                New ParametriAttivazione With {.IsInDemoMode = True, .ExpirationDateDemo = Today.AddDays(30)})
        _form.Show()
        Application.DoEvents()
        Return Campo(Of DataGridViewCustom)(_form, "dgDati")
    End Function

    Private Shared Sub Registra(ByVal id As Integer, ByVal sottoconto As String, ByVal entrate As Decimal)
        ' Rows are dated today, the month that Salvate reads.
        Assert.NotNull(New FlussiCassa().Insert(id, Today, sottoconto, "Movimento " & id, entrate, 0D, "", Nothing, 0D, "", "", "admin"))
    End Sub

    ''' <summary>
    ''' Each saved row of the current month becomes "account in out" with two decimals in the
    ''' current culture, ordered by ID. An account of CASSA with 10 in gives "CASSA 10,00 0,00", and
    ''' an empty account leaves a leading space.
    ''' </summary>
    Private Function Salvate() As String()
        Return (From r As dsLibrocassaNET.FlussiCassaRow In New FlussiCassa().GetDataByCampiRicerca(Today.Year, Today.Month, "").Rows
                Order By r.ID Select String.Format("{0} {1:0.00} {2:0.00}", r.Sottoconto, r.Entrate, r.Uscite)).ToArray()
    End Function

    ''' <summary>
    ''' A key as the keyboard gives it: WM_KEYDOWN and, for a character, WM_CHAR, to the control.
    ''' </summary>
    Private Shared Sub Tasto(ByVal control As Control, ByVal key As Keys, Optional ByVal carattere As Char = Nothing)
        ' WndProc is protected, so it is called through reflection. Reading Handle creates the
        ' window handle if it does not exist yet.
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
        wndProc.Invoke(control, New Object() {Message.Create(control.Handle, &H100, New IntPtr(key), IntPtr.Zero)})
        ' A Char left as Nothing is Chr(0), so keys without a character send only WM_KEYDOWN.
        If carattere <> Nothing Then wndProc.Invoke(control, New Object() {Message.Create(control.Handle, &H102, New IntPtr(AscW(carattere)), IntPtr.Zero)})
    End Sub

    ''' <summary>
    ''' Digits typed on the current cell: the first one to the grid, the others to the box it edits with.
    ''' </summary>
    Private Shared Sub Digita(ByVal grid As DataGridView, ByVal cifre As String)
        For Each c As Char In cifre
            ' Each digit maps to its key: '5' gives Keys.D0 plus 5, that is Keys.D5. The target is
            ' checked for every digit, because the first one puts the cell into edit mode.
            Tasto(If(grid.IsCurrentCellInEditMode, grid.EditingControl, CType(grid, Control)), CType(Keys.D0 + AscW(c) - AscW("0"c), Keys), c)
        Next
    End Sub

    <Fact>
    Public Sub Importi_AreTakenAsTypedWithOrWithoutF2()
        Registra(1, "CASSA", 0D)
        Dim grid As DataGridViewCustom = Apri()
        grid.CurrentCell = grid("Entrate", 0)
        ' The digits go straight onto the cell without F2, while the Uscite cell below is entered
        ' with F2 first.
        Digita(grid, "150")
        grid.EndEdit()
        grid.CurrentCell = grid("Uscite", 0)
        Tasto(grid, Keys.F2)
        Digita(grid, "20")
        grid.EndEdit()
        Assert.Equal({150D, 20D}, {grid("Entrate", 0).Value, grid("Uscite", 0).Value})
    End Sub

    <Fact>
    Public Sub Conti_ShowTheDescriptionAndStoreTheCode()
        Registra(1, "CASSA", 10D)
        Dim grid As DataGridViewCustom = Apri()
        ' The cell's value is the code, while its formatted value is the account's description.
        Assert.Equal("Cassa contanti", grid("Sottoconto", 0).FormattedValue)
        grid.CurrentCell = grid("Sottoconto", 0)
        Application.DoEvents()
        Assert.True(grid.BeginEdit(True))
        Dim elenco As ComboBox = CType(grid.EditingControl, ComboBox)
        elenco.SelectedIndex = elenco.FindStringExact("Banca conto corrente")
        ' The cell is marked dirty so that the grid takes the combo's new selection as a change
        ' before EndEdit commits it.
        grid.NotifyCurrentCellDirty(True)
        grid.EndEdit()
        _form.EseguiComando("SALVA")
        Assert.Equal({"BANCA 10,00 0,00"}, Salvate())
        ' Filtering the form on BANCA is expected to bring the month's total in to the 10 just
        ' moved there.
        Campo(Of ToolStripComboBox)(_form, "tscSottoconto").ComboBox.SelectedValue = "BANCA"
        Assert.Equal(10D, CDec(Campo(Of TextBoxNumeric)(_form, "txtEntrateMese").NumericValue))
    End Sub

    <Fact>
    Public Sub ColonneGenerate_KeepTheirSettingsAcrossReloads()
        Dim grid As DataGridViewCustom = Apri()
        _form.EseguiComando("AGGIORNA")
        ' AGGIORNA reloads the data, and the generated columns must still carry their headers and
        ' read-only settings.
        Assert.Equal({"Descrizione operazione", "Doc. rifer.", "Ultima modifica"}, {grid.Columns("Operazione").HeaderText, grid.Columns("NumeroDoc").HeaderText, grid.Columns("TS").HeaderText})
        Assert.True(grid.Columns("ID").ReadOnly AndAlso grid.Columns("Utente").ReadOnly)
    End Sub

    <Fact>
    Public Sub TastoCanc_DeletesTheSelectedRowAndEnablesSalva()
        Registra(1, "CASSA", 10D)
        Registra(2, "BANCA", 5D)
        Dim grid As DataGridViewCustom = Apri()
        ' Clearing first leaves only row 0 selected for the Delete key.
        grid.ClearSelection()
        grid.Rows(0).Selected = True
        Tasto(grid, Keys.Delete)
        Assert.True(Campo(Of ToolStripButton)(_form, "tsbSalva").Enabled)
        ' The month's total already leaves out the deleted 10 before anything is saved.
        Assert.Equal(5D, CDec(Campo(Of TextBoxNumeric)(_form, "txtEntrateMese").NumericValue))
        _form.EseguiComando("SALVA")
        Assert.Equal({"BANCA 5,00 0,00"}, Salvate())
    End Sub

    <Fact>
    Public Sub Elimina_DeletesTheSelectedRow()
        Registra(1, "CASSA", 10D)
        Registra(2, "BANCA", 5D)
        Dim grid As DataGridViewCustom = Apri()
        grid.ClearSelection()
        grid.Rows(1).Selected = True
        Campo(Of ToolbarDataGridView)(_form, "tdgvDati").EseguiComando("Elimina")
        Assert.True(Campo(Of ToolStripButton)(_form, "tsbSalva").Enabled)
        _form.EseguiComando("SALVA")
        Assert.Equal({"CASSA 10,00 0,00"}, Salvate())
    End Sub

    <Fact>
    Public Sub NuovaRiga_KeepsTheRowWhoseDateIsRefused()
        Dim grid As DataGridViewCustom = Apri()
        grid.CurrentCell = grid("DataReg", grid.NewRowIndex)
        Application.DoEvents()
        grid.CurrentCell = grid("DataReg", 0)
        ' "50" is typed into a date cell and is not a date.
        Digita(grid, "50")
        ' Tab as the keyboard gives it, through the form's key preprocessing.
        Dim tab As Message = Message.Create(grid.EditingControl.Handle, &H100, New IntPtr(Keys.Tab), IntPtr.Zero)
        grid.EditingControl.PreProcessMessage(tab)
        Application.DoEvents()
        ' After Tab the current cell is still in the grid, and the text typed in it is kept for
        ' correction.
        Assert.Same(grid, grid.CurrentCell.DataGridView)
        Assert.Equal("50", grid.EditingControl.Text)
    End Sub

    <Fact>
    Public Sub NuovaRiga_LeavesNothingUntypedAndSavesWhatIsTypedWithTheCaretInIt()
        Registra(1, "CASSA", 10D)
        Dim grid As DataGridViewCustom = Apri()
        ' Entered and left with nothing typed.
        grid.CurrentCell = grid("Operazione", grid.NewRowIndex)
        grid.CurrentCell = grid("Operazione", 0)
        Application.DoEvents()
        ' Entering the new row and leaving it untyped adds no row: the one saved row plus the
        ' new-row placeholder make 2.
        Assert.Equal(2, grid.Rows.Count)
        ' Typed, and saved with the caret still in it.
        grid.CurrentCell = grid("Entrate", grid.NewRowIndex)
        Application.DoEvents()
        Digita(grid, "20")
        ' Validate commits the cell still being edited, so the save sees the 20 typed into it.
        _form.Validate()
        _form.EseguiComando("SALVA")
        Application.DoEvents()
        Assert.Equal({"CASSA 10,00 0,00", " 20,00 0,00"}, Salvate())
        ' Two data rows plus the new-row placeholder make 3.
        Assert.Equal(3, grid.Rows.Count)
    End Sub

End Class
