Imports System.IO
Imports System.Data.OleDb

Public Class DataGridViewCustom
    Inherits DataGridView

    Private _cellValueOnEnter As Object = Nothing
    Public ReadOnly Property CellValueOnEnter() As Object
        Get
            Return _cellValueOnEnter
        End Get
    End Property

#Region "Class level constructor"

    Public Sub New()
        MyBase.New()

        ' DoubleBuffered is protected, so it can only be set from a subclass like this one. It
        ' reduces redraw flicker.
        Me.DoubleBuffered = True
    End Sub

#End Region

#Region "Class level methods"

#Region "Overload Methods"

    Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
        Try
            If columnIndex >= 0 Then _colonnaRichiesta = columnIndex
            SetCurrentCellAddressCore = MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
        Catch ex As Exception
            ' Returning False tells the grid the current cell did not change, so a failed move is
            ' treated as refused rather than raised.
            SetCurrentCellAddressCore = False
        End Try
    End Function

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Modifier bits are masked off, so Shift+Enter or Ctrl+F3 take the same branches as the
        ' plain keys.
        Dim key As Keys = (keyData And Keys.KeyCode)

        If key = Keys.Enter Then
            ' Enter reaches this path while a cell is being edited. ProcessDataGridViewKey sends
            ' it to the same handler when no cell is being edited.
            Return ProcessRightKey(keyData)
        ElseIf key = Keys.F3 Then
            Dim cellValue As Object = Nothing

            ' While the cell is dirty, Value still holds the committed value. EditedFormattedValue
            ' holds what was typed, in its formatted form, which may not be the column's data
            ' type.
            If Me.IsCurrentCellDirty Then
                cellValue = Me.CurrentCell.EditedFormattedValue
            Else
                cellValue = Me.CurrentCell.Value
            End If

            RaiseEvent KeyDownF3(Me, cellValue, Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex)

            ' After F3, CellValueOnEnter reads Nothing until another cell is entered. The F4
            ' branch does not clear it.
            _cellValueOnEnter = Nothing

            ' Handlers run before the grid's default processing, and the key is still passed on.
            Return MyBase.ProcessDialogKey(keyData)
        ElseIf key = Keys.F4 Then
            Dim cellValue As Object = Nothing

            If Me.IsCurrentCellDirty Then
                cellValue = Me.CurrentCell.EditedFormattedValue
            Else
                cellValue = Me.CurrentCell.Value
            End If

            RaiseEvent KeyDownF4(Me, cellValue, Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex)

            Return MyBase.ProcessDialogKey(keyData)
        ElseIf key = Keys.F5 Then
            Dim cellValue As Object = Nothing

            If Me.IsCurrentCellDirty Then
                cellValue = Me.CurrentCell.EditedFormattedValue
            Else
                cellValue = Me.CurrentCell.Value
            End If

            RaiseEvent KeyDownF5(Me, cellValue, Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex)

            Return MyBase.ProcessDialogKey(keyData)
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    Protected Function ProcessRightKey(ByVal keyData As Keys) As Boolean
        Try
            Dim key As Keys = (keyData And Keys.KeyCode)

            If key = Keys.Enter Then
                Dim preRow As Integer = Me.CurrentCell.RowIndex
                Dim cellColPos As Integer = Me.CurrentCell.ColumnIndex

                Dim lastColumn As Integer = Me.ColumnCount - 1
                ' codice nuovo per la gestione dell'ultima riceca 
                If Me.Columns.Contains(_lastColumnNameOnKeyEnter) Then
                    ' The last-column name is used only when it names an existing column.
                    ' Otherwise the wrap happens after the grid's final column.
                    lastColumn = Me.Columns(_lastColumnNameOnKeyEnter).Index
                End If

                ' The body runs at least once, so Enter always moves away from the current column
                ' unless wrapping brings it back. For example, with LastColumnNameOnKeyEnter at
                ' index 3 and the cell at column 3, row 2, the next cell is
                ' FirstColumnNameOnKeyEnter's column (or column 0) on row 3. Hidden columns are
                ' skipped.
                Do
                    cellColPos += 1
                    ' Se qunado incrementato sono uscito allora va a datarow-
                    If (cellColPos = lastColumn + 1) Then
                        If _firstColumnNameOnKeyEnter <> "" Then
                            If (Me.Columns.Contains(_firstColumnNameOnKeyEnter)) Then
                                cellColPos = Me.Columns(_firstColumnNameOnKeyEnter).Index
                            Else
                                cellColPos = 0
                            End If
                        Else
                            cellColPos = 0
                        End If
                        preRow += 1
                        ' RowCount includes the new-row placeholder when users may add rows, so
                        ' Enter can land on it before wrapping back to row 0.
                        If (preRow = Me.RowCount) Then
                            preRow = 0
                        End If
                    End If
                    ' Finchè le condizioni non avvengono l'incremento continuo.
                Loop While Not Columns(cellColPos).Visible

                Me.CurrentCell = Me(cellColPos, preRow)

                ProcessRightKey = True
            Else
                ProcessRightKey = MyBase.ProcessRightKey(keyData)
            End If
        Catch ex As Exception
            ' Any failure, such as having no current cell, falls back to the grid's own
            ' right-arrow handling.
            Return MyBase.ProcessRightKey(keyData)
        End Try
    End Function

#End Region


#Region "Event Declarations"

    Public Event DataTableDisaligned(ByVal sender As Object)

    Public Event KeyDownF3(ByVal sender As Object, ByVal cellValue As Object, ByVal columnIndex As Integer, ByVal rowIndex As Integer)
    Public Event KeyDownF4(ByVal sender As Object, ByVal cellValue As Object, ByVal columnIndex As Integer, ByVal rowIndex As Integer)
    Public Event KeyDownF5(ByVal sender As Object, ByVal cellValue As Object, ByVal columnIndex As Integer, ByVal rowIndex As Integer)

#End Region

#Region "Class level variable's and property's"

    Dim _dataGridViewCellTextProperty As DataGridViewCell = Nothing
    Dim _firstColumnNameOnKeyEnter As String = ""
    Dim _lastColumnNameOnKeyEnter As String = ""

    Public Property FirstColumnNameOnKeyEnter() As String
        Get
            Return _firstColumnNameOnKeyEnter
        End Get
        Set(ByVal Value As String)
            _firstColumnNameOnKeyEnter = Value
        End Set
    End Property

    Public Property LastColumnNameOnKeyEnter() As String
        Get
            Return _lastColumnNameOnKeyEnter
        End Get
        Set(ByVal Value As String)
            _lastColumnNameOnKeyEnter = Value
        End Set
    End Property

    ''' <summary>
    ''' The Get records which cell it read. The Set writes only if that same cell is still current,
    ''' so callers must read Text before assigning it.
    ''' </summary>
    Public Overloads Property Text() As String
        Get
            _dataGridViewCellTextProperty = Me.CurrentCell

            If _dataGridViewCellTextProperty Is Nothing Then
                Return ""
            End If

            ' Cells whose formatted type is not String always read as an empty string.
            If _dataGridViewCellTextProperty.FormattedValueType Is System.Type.GetType("System.String") Then
                If Me.IsCurrentCellDirty Then
                    Return _dataGridViewCellTextProperty.EditedFormattedValue.ToString()
                Else
                    Return _dataGridViewCellTextProperty.FormattedValue.ToString()
                End If
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            If Me.CurrentCell Is Nothing Then Exit Property

            If Me.CurrentCell Is _dataGridViewCellTextProperty Then
                If Me.IsCurrentCellDirty Then
                    ' A pending edit is committed first so that it does not overwrite the value
                    ' assigned next.
                    Me.EndEdit()
                End If
                Me.CurrentCell.Value = Value
                Me.NotifyCurrentCellDirty(True)
                ' Edit mode reopens with the whole text selected, and the cell stays marked dirty.
                Me.BeginEdit(True)
            Else
                Beep()
                MsgBox("Impossibile riportare il 'codice' sulla griglia perchè è stata modificata la cella corrente.", MsgBoxStyle.Information, Me.FindForm().Text)
            End If
        End Set
    End Property

#End Region

#Region "Overload Methods"

    Protected Overloads Overrides Sub OnCellEnter(ByVal e As DataGridViewCellEventArgs)
        ' This is stored before the base raises CellEnter, so CellEnter handlers already see the
        ' committed value of the new cell.
        _cellValueOnEnter = Me.Item(e.ColumnIndex, e.RowIndex).Value
        MyBase.OnCellEnter(e)
    End Sub

    Protected Overloads Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
        Try
            MyBase.OnCellMouseDown(e)
        Catch excaor As ArgumentOutOfRangeException

            ' Un errore che credo si verifica in accoppiata con un'eccezzione non emersa in visualbasic
            ' è dovuto al fatto che la rowIndex passate rimangono associate all'indice della tabella così come si trovava quando
            ' sono state aggiunte, quando si elimina una datarow viene poi ricostruita la grid giustamente, ma l'indice della rowCorrente
            ' rimane obsoleto. 
            ' Quando succede evento.

            Me.EndEdit()
            Me.NotifyCurrentCellDirty(False)
            ' This is raised only after the edit has ended and the dirty flag is cleared. Handlers
            ' are expected to rebind or resynchronise the grid.
            RaiseEvent DataTableDisaligned(Me)
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Information, "OnCellMouseDown")
        End Try
    End Sub

    Protected Overloads Overrides Sub OnCancelRowEdit(ByVal e As System.Windows.Forms.QuestionEventArgs)
        Try
            MyBase.OnCancelRowEdit(e)
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Information, "OnCancelRowEdit")
        End Try
    End Sub

    Protected Overloads Overrides Sub OnCurrentCellChanged(ByVal e As System.EventArgs)
        Try
            MyBase.OnCurrentCellChanged(e)
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Information, "OnCurrentCellChanged")
        End Try
    End Sub

    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' The default False means a key whose handling threw is reported as not processed.
        ProcessCmdKey = False
        Try
            ProcessCmdKey = MyBase.ProcessCmdKey(msg, keyData)
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Information, "ProcessCmdKey")
        End Try
    End Function

    Protected Overloads Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
        Try
            MyBase.OnCellEndEdit(e)
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Information, "OnCellEndEdit")
        End Try
    End Sub

    Protected Overloads Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ProcessDataGridViewKey = False
        Try
            If e.KeyCode = Keys.Enter Then
                ProcessDataGridViewKey = ProcessRightKey(e.KeyData)
            ElseIf e.KeyCode = Keys.Delete Then
                ' Mono deletes the selected rows with the Delete key but raises no UserDeletingRow
                ' or UserDeletedRow (.NET does): then UserDeletedRow is raised here for each.
                Dim selezionate As List(Of DataGridViewRow) = Me.SelectedRows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
                _userDeletingRowRaised = False
                ProcessDataGridViewKey = MyBase.ProcessDataGridViewKey(e)
                If Not _userDeletingRowRaised Then
                    For Each r As DataGridViewRow In selezionate.Where(Function(x) x.DataGridView Is Nothing)
                        Me.OnUserDeletedRow(New DataGridViewRowEventArgs(r))
                    Next
                End If
            Else
                ProcessDataGridViewKey = MyBase.ProcessDataGridViewKey(e)
            End If
        Catch excaor As ArgumentOutOfRangeException
            ' ArgumentOutOfRangeException during key handling is treated like the mouse-down case:
            ' the edit ends, then DataTableDisaligned is raised.
            If Me.IsCurrentCellInEditMode Then
                Me.EndEdit()
            End If
            RaiseEvent DataTableDisaligned(Me)
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Information, "ProcessDataGridViewKey")
        End Try
    End Function

#End Region

    Private _userDeletingRowRaised As Boolean

    Protected Overrides Sub OnUserDeletingRow(ByVal e As DataGridViewRowCancelEventArgs)
        _userDeletingRowRaised = True
        MyBase.OnUserDeletingRow(e)
    End Sub

    ' Mono binds the grid anew when its handle is created or its binding context changes, and so
    ' drops the generated columns and makes them again, plain, without what was set on them (.NET
    ' keeps them). Marked as not generated through it, they stay as they are.
    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        Dim generate As List(Of DataGridViewColumn) = MarcaColonneGenerate(Nothing, False)
        MyBase.OnHandleCreated(e)
        MarcaColonneGenerate(generate, True)
    End Sub

    Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
        Dim generate As List(Of DataGridViewColumn) = MarcaColonneGenerate(Nothing, False)
        MyBase.OnBindingContextChanged(e)
        MarcaColonneGenerate(generate, True)
    End Sub

    ''' <summary>
    ''' Sets Mono's AutoGenerated of the given columns, or of the generated ones when none are
    ''' given, and returns them (none where the property is not there).
    ''' </summary>
    Private Function MarcaColonneGenerate(ByVal colonne As List(Of DataGridViewColumn), ByVal generate As Boolean) As List(Of DataGridViewColumn)
        Dim autoGenerated As System.Reflection.PropertyInfo = GetType(DataGridViewColumn).GetProperty("AutoGenerated", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic)
        If autoGenerated Is Nothing Then Return New List(Of DataGridViewColumn)
        If colonne Is Nothing Then colonne = Me.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) CBool(autoGenerated.GetValue(c, Nothing))).ToList()
        For Each c As DataGridViewColumn In colonne
            autoGenerated.SetValue(c, generate, Nothing)
        Next
        Return colonne
    End Function

    ' Mono's combo-box cell bound to a DataSource shows the stored value and stores the shown text
    ' (.NET looks both up in the DataSource, through ValueMember and DisplayMember): the grid looks
    ' them up here. Where the value is already one of the list's, nothing changes.
    Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
        Dim descrizione As Object = CercaVoceCombo(e.ColumnIndex, e.RowIndex, e.Value, True)
        If descrizione IsNot Nothing Then
            e.Value = descrizione
            e.FormattingApplied = True
        End If
        MyBase.OnCellFormatting(e)
    End Sub

    Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso CercaVoceCombo(e.ColumnIndex, e.RowIndex, Me(e.ColumnIndex, e.RowIndex).Value, True) Is Nothing Then
            Dim codice As Object = CercaVoceCombo(e.ColumnIndex, e.RowIndex, Me(e.ColumnIndex, e.RowIndex).Value, False)
            If codice IsNot Nothing Then Me(e.ColumnIndex, e.RowIndex).Value = codice
        End If
        Dim vista As DataRowView = If(e.RowIndex >= 0, TryCast(Me.Rows(e.RowIndex).DataBoundItem, DataRowView), Nothing)
        If vista IsNot Nothing AndAlso vista.Row Is _rigaProposta Then
            _rigaProposta = Nothing
            vista.EndEdit()
        End If
        MyBase.OnCellValueChanged(e)
    End Sub

    ' Mono adds the grid's new row to the list as soon as the row is entered, and enters it once
    ' more from within, which adds that row to the table with its proposed values and proposes a
    ' further one; with no new row left below the row proposed, moving within it cancels it and
    ' typing in it moves to a further new row (.NET adds the row to the table once something is
    ' typed in it, cancels it otherwise, and keeps the new row below it). Here the row is entered
    ' once, with the new row below it, added to the table as soon as something is typed in it, and
    ' taken away again if Mono adds it with nothing typed in it.
    Private _rigaProposta As DataRow
    Private _aggiungendoRiga As Boolean
    Private _colonnaRichiesta As Integer

    Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
        If _aggiungendoRiga Then Exit Sub
        Dim tabella As DataTable = TryCast(Me.DataSource, DataTable)
        Dim proposte As New List(Of DataRow)
        Dim registra As DataTableNewRowEventHandler = Sub(s, a) proposte.Add(a.Row)
        If tabella IsNot Nothing Then
            RemoveHandler tabella.RowChanged, AddressOf RigaAggiunta
            AddHandler tabella.RowChanged, AddressOf RigaAggiunta
            AddHandler tabella.TableNewRow, registra
            RemoveHandler tabella.DefaultView.ListChanged, AddressOf ElencoCambiato
            AddHandler tabella.DefaultView.ListChanged, AddressOf ElencoCambiato
        End If
        _aggiungendoRiga = True
        Try
            MyBase.OnUserAddedRow(e)
        Catch ex As ArgumentOutOfRangeException
            ' Mono moves to the row being added before it shows it.
        Finally
            _aggiungendoRiga = False
            If tabella IsNot Nothing Then RemoveHandler tabella.TableNewRow, registra
        End Try
        _rigaProposta = proposte.LastOrDefault(Function(r) r.RowState = DataRowState.Detached)
        If _rigaProposta IsNot Nothing Then
            Me.AllowUserToAddRows = False
            Me.AllowUserToAddRows = True
            ' Mono may leave current the cell of the row it took away, with no column.
            If Me.CurrentCell Is Nothing OrElse Me.CurrentCell.ColumnIndex < 0 Then
                GetType(DataGridView).GetField("currentCell", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Me, Nothing)
                Dim riga As DataGridViewRow = Me.Rows.Cast(Of DataGridViewRow)().First(Function(r) TypeOf r.DataBoundItem Is DataRowView AndAlso CType(r.DataBoundItem, DataRowView).Row Is _rigaProposta)
                Me.CurrentCell = riga.Cells(_colonnaRichiesta)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mono's grid shows one row more for each row whose addition is ended (its addition already
    ''' showed it): the rows beyond those of the list are taken from view.
    ''' </summary>
    Private Sub ElencoCambiato(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        Dim nuova As Integer = If(Me.AllowUserToAddRows, 1, 0)
        Dim riga As Integer = Me.Rows.Count - 1 - nuova
        Do While Me.Rows.Count - nuova > CType(sender, DataView).Count AndAlso riga >= 0
            If Me.CurrentCell Is Nothing OrElse Me.CurrentCell.RowIndex <> riga Then Me.Rows.RemoveAt(riga)
            riga -= 1
        Loop
    End Sub

    Private Sub RigaAggiunta(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
        If e.Action = DataRowAction.Add AndAlso e.Row Is _rigaProposta Then
            _rigaProposta = Nothing
            TogliRiga(e.Row)
        End If
    End Sub

    ''' <summary>
    ''' Deletes an added row once the grid has ended the work that added it, unless a cell is still
    ''' being typed in (a value its cell refused, such as a date that is not one): that row is the
    ''' user's, and taken away it would leave the grid a current cell of no row.
    ''' </summary>
    Private Sub TogliRiga(ByVal riga As DataRow)
        If Not Me.IsHandleCreated Then
            riga.Delete()
            Exit Sub
        End If
        Me.BeginInvoke(New MethodInvoker(Sub() If riga.RowState = DataRowState.Added AndAlso Not Me.IsCurrentCellInEditMode Then riga.Delete()))
    End Sub

    ''' <summary>
    ''' The description (perValore True) or the value of the item of a combo-box cell's DataSource
    ''' whose value (or description) is the given one; Nothing where there is none.
    ''' </summary>
    Private Function CercaVoceCombo(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal cerca As Object, ByVal perValore As Boolean) As Object
        If columnIndex < 0 OrElse rowIndex < 0 OrElse IsDBNull(cerca) OrElse cerca Is Nothing Then Return Nothing
        Dim cell As DataGridViewComboBoxCell = TryCast(Me(columnIndex, rowIndex), DataGridViewComboBoxCell)
        If cell Is Nothing OrElse cell.DataSource Is Nothing OrElse cell.ValueMember = "" OrElse cell.DisplayMember = "" Then Return Nothing
        For Each voce As Object In cell.Items
            Dim proprieta As System.ComponentModel.PropertyDescriptorCollection = System.ComponentModel.TypeDescriptor.GetProperties(voce)
            Dim valore As Object = proprieta(cell.ValueMember).GetValue(voce)
            Dim descrizione As Object = proprieta(cell.DisplayMember).GetValue(voce)
            If perValore AndAlso Object.Equals(valore, cerca) Then Return descrizione
            If Not perValore AndAlso Object.Equals(descrizione, cerca) Then Return valore
        Next
        Return Nothing
    End Function

#Region "Method Declarations"

    ''' <summary>
    ''' filterExpression uses DataTable.Select syntax.
    ''' </summary>
    Public Shared Function GetRowIndexFromDataRow(ByVal filterExpression As String, ByRef dt As DataTable, ByRef dgv As DataGridView) As Integer
        Dim rowIndex As Integer = -1
        Dim dr() As DataRow = dt.Select(filterExpression)

        For Each r As DataGridViewRow In dgv.Rows
            Dim drv As DataRowView = TryCast(r.DataBoundItem, DataRowView)
            ' Grid rows are scanned in display order and the last match wins. For example, filter
            ' matches shown at indices 2 and 5 return 5. The result is -1 when nothing matches or
            ' the rows are not bound to DataRowViews.
            If drv IsNot Nothing AndAlso Array.IndexOf(dr, drv.Row) <> -1 Then
                rowIndex = r.Index
            End If
        Next
        Return rowIndex

    End Function

    Public Shared Function GetRowIndexFromDataRow(ByRef dr() As DataRow, ByRef dgv As DataGridView) As Integer
        Dim rowIndex As Integer = -1

        For Each r As DataGridViewRow In dgv.Rows
            Dim drv As DataRowView = TryCast(r.DataBoundItem, DataRowView)
            If drv IsNot Nothing AndAlso Array.IndexOf(dr, drv.Row) <> -1 Then
                rowIndex = r.Index
            End If
        Next
        Return rowIndex
    End Function

    Public Sub ExportDataGridViewToExcel()
        Dim SFD As New SaveFileDialog
        SFD.Filter = "XLS files (*.xls)|*.xls"
        SFD.FilterIndex = 2
        SFD.RestoreDirectory = True
        If SFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim NomeFile As String = SFD.FileName
            If Me.DataSource Is Nothing Then
                Beep()
                MsgBox("Impossibile eseguire l'export DataGrid vuota.", MsgBoxStyle.Information, "Metodo ExportDataGridViewToExcel")
            Else
                Try
                    Dim ds As New System.Data.DataSet
                    ' DataSource must be a DataTable itself. A BindingSource or DataView fails the
                    ' cast, and the error is shown by the catch below. The copy exports a snapshot
                    ' of the table, not the bound table.
                    ds.Tables.Add(CType(Me.DataSource, DataTable).Copy)
                    ExportDatasetToExcel(ds, NomeFile)
                    MsgBox("Export del file '" & NomeFile & "' eseguito correttamente.", MsgBoxStyle.Information, "Metodo ExportDataGridViewToExcel")
                    ' This opens the file with the application associated with its extension.
                    System.Diagnostics.Process.Start(NomeFile)
                Catch exc As Exception
                    MsgBox(exc.Message, MsgBoxStyle.Information, "Metodo ExportDataGridViewToExcel")
                End Try
            End If
        End If
    End Sub

    Public Sub ExportDatasetToExcel(ByVal ds As DataSet, ByVal xlsFilePath As String)

        If xlsFilePath = "" Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        ' The old file is deleted first so Jet builds a new workbook instead of adding sheets to
        ' an existing one.
        If File.Exists(xlsFilePath) Then Kill(xlsFilePath)
        ' HDR=YES makes the first sheet row hold the column names. The Jet 4.0 provider is
        ' available only to 32-bit processes.
        Using conn As New _
         System.Data.OleDb.OleDbConnection(String.Format("provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';Extended Properties='Excel 8.0;HDR=YES;'", xlsFilePath))

            conn.Open()
            Dim i As Integer = 0
            Dim Creates(ds.Tables.Count) As String

            'Eseguo delle create per creare le tabelle 
            For i = 0 To ds.Tables.Count - 1
                ' Doubling ']' escapes it inside the bracketed identifier. Every column is created
                ' as text, which matches the ToString values inserted later.
                Creates(i) = "CREATE TABLE [" & ds.Tables(i).TableName.Replace("]", "]]") & "]("
                Dim j As Integer = 0
                For j = 0 To ds.Tables(i).Columns.Count - 1
                    Dim dc As Data.DataColumn = ds.Tables(i).Columns(j)
                    Creates(i) &= " [" & dc.ColumnName.Replace("]", "]]") & "] varchar(255), "
                Next
                ' This removes the trailing ", ". For example, "[A] varchar(255), [B]
                ' varchar(255), " becomes "[A] varchar(255), [B] varchar(255)".
                Creates(i) = Creates(i).Substring(0, Creates(i).Length - 2)
                Creates(i) &= ")"
                Using cmdCreate As New Data.OleDb.OleDbCommand(Creates(i), conn)
                    cmdCreate.ExecuteNonQuery()
                End Using

            Next

            Dim cmds(ds.Tables.Count - 1) As String
            For i = 0 To ds.Tables.Count - 1
                cmds(i) = "Insert Into [" & ds.Tables(i).TableName.Replace("]", "]]") & "] Values ("

                For j As Integer = 0 To ds.Tables(i).Columns.Count - 1
                    ' OleDb binds "?" placeholders by position and ignores parameter names, so
                    ' parameters must be added in column order.
                    cmds(i) &= "? , "
                Next
                cmds(i) = cmds(i).Substring(0, cmds(i).Length - 2)
                cmds(i) &= ")"

            Next

            For i = 0 To ds.Tables.Count - 1
                For j As Integer = 0 To ds.Tables(i).Rows.Count - 1
                    Using cmdData As New OleDbCommand(cmds(i), conn)
                        Dim k As Integer = 0
                        For k = 0 To ds.Tables(i).Columns.Count - 1
                            ' DBNull.ToString yields an empty string, so null fields become empty
                            ' cells.
                            cmdData.Parameters.AddWithValue("@" & ds.Tables(i).Columns(k).ColumnName.ToString, ds.Tables(i).Rows(j).Item(k).ToString)
                        Next
                        cmdData.ExecuteNonQuery()
                        cmdData.Parameters.Clear()
                    End Using
                Next
            Next
            conn.Close()

            Cursor.Current = Cursors.Default
        End Using
    End Sub

    Public Sub ExportDataGridViewToCSV()

        Dim ExportColumnHeader As Boolean = True
        Dim FieldSeparator As String = ";"

        Dim SFD As New SaveFileDialog

        SFD.Filter = "CSV files (*.csv)|*.csv"
        SFD.FilterIndex = 2
        SFD.RestoreDirectory = True

        If SFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim NomeFile As String = SFD.FileName

            If Me.DataSource Is Nothing Then
                Beep()
                MsgBox("Impossibile eseguire l'export DataGrid vuota.", MsgBoxStyle.Information, "Metodo ExportDataGridViewToCSV")
            Else
                Try

                    ' Scorrere colonne e popolare row 1 di intestazione se export header true
                    ' popolare row2...n con valori delle colonne e delle row
                    Dim dt As DataTable = CType(Me.DataSource, System.Data.DataTable)


                    ' Write the data to the .CSV file
                    Dim objWriter As StreamWriter = File.CreateText(NomeFile)
                    Dim FieldSeparatorAsString As String = FieldSeparator

                    ' Define the number of columns
                    Dim numCols As Integer = dt.Columns.Count - 1
                    Dim RighaIntestazione As String = ""


                    If ExportColumnHeader Then

                        For i As Integer = 0 To numCols
                            ' The separator is stripped from captions so the header keeps one
                            ' field per column. Caption defaults to ColumnName.
                            RighaIntestazione = RighaIntestazione + (Replace(dt.Columns(i).Caption, FieldSeparatorAsString, "") & IIf(i < numCols, FieldSeparatorAsString, ""))
                        Next i
                        objWriter.WriteLine(RighaIntestazione)

                    End If


                    ' Reset the Line to Nothing
                    Dim Riga As String, valore As String
                    For r As Integer = 0 To dt.Rows.Count - 1

                        Riga = ""
                        For ColIndex As Integer = 0 To numCols

                            valore = ""
                            ' Null fields are written as empty fields.
                            If dt.Rows(r)(ColIndex) Is DBNull.Value Or dt.Rows(r)(ColIndex) Is Nothing Then
                                valore = ""
                            Else
                                valore = dt.Rows(r)(ColIndex).ToString
                                ' A value holding the separator, a quote or a line break is quoted,
                                ' its quotes doubled, so that it stays one field.
                                If valore.Contains(FieldSeparatorAsString) OrElse valore.IndexOfAny(New Char() {""""c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                                    valore = """" & valore.Replace("""", """""") & """"
                                End If
                            End If

                            ' Every data field, including the last, is followed by the separator,
                            ' while the header has none after its last caption. For columns A and
                            ' B, the header is "A;B" and a row is "1;x;".
                            Riga = Riga + valore + FieldSeparatorAsString

                        Next

                        ' Write the output line
                        objWriter.WriteLine(Riga)
                    Next

                    objWriter.Close()
                    MsgBox("Export del file '" & NomeFile & "' eseguito correttamente.", MsgBoxStyle.Information, "Metodo ExportDataGridViewToCSV")
                    System.Diagnostics.Process.Start(NomeFile)
                Catch exc As Exception
                    MsgBox(exc.Message, MsgBoxStyle.Information, "Metodo ExportDataGridViewToCSV")
                End Try
            End If
        End If
    End Sub

    Public Sub EnableCell(ByVal dc As DataGridViewCell, ByVal enabled As Boolean)
        ' The disabled colours are set on the cell's own style. Re-enabling copies the column's
        ' default colours back onto it.
        dc.ReadOnly = Not enabled
        If enabled Then
            dc.Style.BackColor = dc.OwningColumn.DefaultCellStyle.BackColor
            dc.Style.ForeColor = dc.OwningColumn.DefaultCellStyle.ForeColor
        Else
            dc.Style.BackColor = Color.Azure
            dc.Style.ForeColor = Color.DarkGray
        End If
    End Sub

#End Region


#End Region

End Class
