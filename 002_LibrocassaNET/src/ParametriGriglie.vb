''' <summary>
''' Keeps per-user column settings for a grid (position, header label, read-only flag, visibility,
''' width and a formula text) in a table reached through a table adapter, and applies them to a
''' DataGridView. Insert, Update and Delete clear the inherited error list, record problems with
''' AddError and return Nothing or False instead of throwing. Update and Delete first read the
''' stored row and refuse to act when its TS differs from the TS the caller passes, so callers must
''' keep the TS from an earlier read or insert. SalvaDati rewrites a whole grid by deleting its rows
''' and inserting each one again. ApplicaCustomSettingsDataGridView reads settings one column at a
''' time and falls back to the "UtenteGlobale" rows when the user has none for that grid.
''' </summary>
Public Class ParametriGriglie
    Inherits BaseBusiness

    ''' <summary>
    ''' Backing field for Adapter; it stays Nothing until the property is first read.
    ''' </summary>
    Private ParametriGriglieAdapter As dsLibrocassaNETTableAdapters.ParametriGriglieTableAdapter

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the adapter on first use and then reuses it, so every data method of one instance
    ''' shares a single adapter.
    ''' </summary>
    Protected ReadOnly Property Adapter() As dsLibrocassaNETTableAdapters.ParametriGriglieTableAdapter
        Get
            If ParametriGriglieAdapter Is Nothing Then
                ParametriGriglieAdapter = New dsLibrocassaNETTableAdapters.ParametriGriglieTableAdapter()
            End If
            Return ParametriGriglieAdapter
        End Get
    End Property

    Public Function GetData() As dsLibrocassaNET.ParametriGriglieDataTable
        Return Adapter.GetData()
    End Function

    Public Function GetDataByNomeGriglia(ByVal utente As String, ByVal NomeGriglia As String) As dsLibrocassaNET.ParametriGriglieDataTable
        Return Adapter.GetDataByNomeGriglia(utente, NomeGriglia)
    End Function

    ''' <summary>
    ''' DataTable a riga singola, contenente la colonna specificata.
    ''' </summary>
    ''' <param name="Utente"></param>
    ''' <param name="NomeGriglia"></param>
    Public Function GetDataByNomeColonna(ByVal utente As String, ByVal NomeGriglia As String, ByVal nomeColonna As String) As dsLibrocassaNET.ParametriGriglieDataTable
        Return Adapter.GetDataByNomeColonna(utente, NomeGriglia, nomeColonna)
    End Function

    ''' <summary>
    ''' Inserisce un nuovo record nella tabella ParametriGriglie e lo restituisce in un DataTable a riga singola.
    ''' </summary>
    ''' <param name="Utente"></param>
    ''' <param name="NomeGriglia"></param>
    ''' <param name="NomeColonna"></param>
    ''' <param name="Posizione"></param>
    ''' <param name="EtichettaPersonalizzata"></param>
    ''' <param name="SolaLettura"></param>
    ''' <param name="Visibile"></param>
    ''' <param name="Larghezza"></param>
    ''' <param name="Formula"></param>
    Public Function Insert(ByVal Utente As System.String, ByVal NomeGriglia As System.String, ByVal NomeColonna As System.String, ByVal Posizione As System.Int32, ByVal EtichettaPersonalizzata As System.String, ByVal SolaLettura As System.Boolean, ByVal Visibile As System.Boolean, ByVal Larghezza As System.Int32, ByVal Formula As System.String) As LibrocassaNET.dsLibrocassaNET.ParametriGriglieDataTable
        Dim result As Integer

        RemoveAllErrors()
        Dim dr As dsLibrocassaNET.ParametriGriglieRow
        ' The lookup by the full key (user, grid, column) serves as a duplicate check. An existing
        ' row records an error on NomeGriglia and returns Nothing without writing anything.
        Dim dt As dsLibrocassaNET.ParametriGriglieDataTable = Adapter.GetDataByNomeColonna(Utente, NomeGriglia, NomeColonna)
        If dt.Count = 0 Then
            dr = dt.NewParametriGriglieRow
        Else
            AddError("NomeGriglia", "Campo chiave già utilizzato.", "")
            Return Nothing
        End If
        dr.Utente = Utente
        dr.NomeGriglia = NomeGriglia
        dr.NomeColonna = NomeColonna
        dr.Posizione = Posizione
        dr.EtichettaPersonalizzata = EtichettaPersonalizzata
        dr.SolaLettura = SolaLettura
        dr.Visibile = Visibile
        dr.Larghezza = Larghezza
        dr.Formula = Formula
        ' The current time becomes the row's TS. Update and Delete later compare against it, so
        ' the caller has to keep the TS from the returned table.
        dr.TS = Now
        ' CheckRules records at most one error, for the first empty key field; the result is read
        ' through HasValidationErrors.
        CheckRules(dr)
        If HasValidationErrors Then
            Return Nothing
        End If
        ' Adding the row to the local table only fills the returned single-row table; the database
        ' write is the InsertCustom call below.
        dt.AddParametriGriglieRow(dr)
        Try
            result = Adapter.InsertCustom(Utente, NomeGriglia, NomeColonna, Posizione, EtichettaPersonalizzata, SolaLettura, Visibile, Larghezza, Formula, dr.TS)

            ' Only exactly one affected row counts as success. Any other count returns Nothing
            ' without adding an error message.
            Select Case result

                Case 1
                    Return dt
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            ' Any exception from the insert becomes an error entry holding its message, and the
            ' caller gets Nothing.
            AddError("Errore generico", ex.Message, "")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Aggiorna il record della tabella ParametriGriglie e lo restituisce in un DataTable a riga singola.
    ''' </summary>
    ''' <param name="OriginalUtente"></param>
    ''' <param name="OriginalNomeGriglia"></param>
    ''' <param name="OriginalNomeColonna"></param>
    ''' <param name="Utente"></param>
    ''' <param name="NomeGriglia"></param>
    ''' <param name="NomeColonna"></param>
    ''' <param name="Posizione"></param>
    ''' <param name="EtichettaPersonalizzata"></param>
    ''' <param name="SolaLettura"></param>
    ''' <param name="Visibile"></param>
    ''' <param name="Larghezza"></param>
    ''' <param name="Formula"></param>
    Public Function Update(ByVal OriginalUtente As System.String, ByVal OriginalNomeGriglia As System.String, ByVal OriginalNomeColonna As System.String, ByVal Utente As System.String, ByVal NomeGriglia As System.String, ByVal NomeColonna As System.String, ByVal Posizione As System.Int32, ByVal EtichettaPersonalizzata As System.String, ByVal SolaLettura As System.Boolean, ByVal Visibile As System.Boolean, ByVal Larghezza As System.Int32, ByVal Formula As System.String, ByVal TS As System.DateTime) As LibrocassaNET.dsLibrocassaNET.ParametriGriglieDataTable
        Dim result As Integer
        RemoveAllErrors()
        Dim dr As dsLibrocassaNET.ParametriGriglieRow
        ' The row is found by the original key values, so the update may change the user, grid or
        ' column name. TS is the stored TS as the caller read it: a row changed since is not updated.
        Dim dt As dsLibrocassaNET.ParametriGriglieDataTable = Adapter.GetDataByNomeColonna(OriginalUtente, OriginalNomeGriglia, OriginalNomeColonna)
        If dt.Count = 0 Then
            AddError("Errore generico", "Impossibile aggiornare: record cancellato da un'altro utente.", "")
            Return Nothing
        End If
        ' Both timestamps are compared as the strings produced by FormatDataOraAccess, so two
        ' times that format the same count as unchanged. A DBNull stored TS is first converted by
        ' CheckDBNull.
        If FormatDataOraAccess(CheckDBNull(dt.Rows(0)("TS"), enumObjectType.DateTimeType)) <> FormatDataOraAccess(TS) Then
            AddError("Errore generico", "Impossibile aggiornare: record modificato da un'altro utente.", "")
            Return Nothing
        End If
        ' The fetched row is edited in place, so the returned table carries the new values and the
        ' new TS.
        dr = dt.Item(0)
        dr.Utente = Utente
        dr.NomeGriglia = NomeGriglia
        dr.NomeColonna = NomeColonna
        dr.Posizione = Posizione
        dr.EtichettaPersonalizzata = EtichettaPersonalizzata
        dr.SolaLettura = SolaLettura
        dr.Visibile = Visibile
        dr.Larghezza = Larghezza
        dr.Formula = Formula
        ' The new TS replaces the old one, so a caller that still holds the previous TS will be
        ' refused by a later Update or Delete.
        dr.TS = Now
        CheckRules(dr)
        If HasValidationErrors Then
            Return Nothing
        End If
        Try
            result = Adapter.UpdateCustom(Utente, NomeGriglia, NomeColonna, Posizione, EtichettaPersonalizzata, SolaLettura, Visibile, Larghezza, Formula, dr.TS, OriginalUtente, OriginalNomeGriglia, OriginalNomeColonna)

            ' A result of 1 returns the edited table. Zero or several affected rows return Nothing
            ' with no error recorded.
            Select Case result

                Case 1
                    Return dt

                Case Else
                    Return Nothing
            End Select
        Catch ex As DBConcurrencyException
            AddError("Errore generico", "Impossibile salvare il record perchè è stato modificato successivamente da un'altro utente.", "")
            Return Nothing
        Catch ex As Exception
            AddError("Errore generico", ex.Message, "")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' The affected-row count is converted to Boolean, so any nonzero count gives True and zero
    ''' gives False. This method does not clear or add errors.
    ''' </summary>
    Public Function DeleteByNomeGriglia(ByVal Utente As String, ByVal NomeGriglia As String) As Boolean
        Dim result As Integer = Adapter.DeleteQueryByNomeGriglia(Utente, NomeGriglia)
        Return result
    End Function

    Public Function Delete(ByVal Utente As System.String, ByVal NomeGriglia As System.String, ByVal NomeColonna As System.String, ByVal TS As System.DateTime) As Boolean
        Dim result As Integer
        RemoveAllErrors()
        ' In Visual Basic a Nothing string compares equal to "", so Nothing is rejected here as
        ' well as an empty value; the same holds for the next two checks.
        If Utente = "" Then
            AddError("Errore generico", "Impossibile eliminare il record perchè l'Utente passato per la cancellazione è null.", "")
            Return False
        End If
        If NomeGriglia = "" Then
            AddError("Errore generico", "Impossibile eliminare il record perchè il NomeGriglia passato per la cancellazione è null.", "")
            Return False
        End If
        If NomeColonna = "" Then
            AddError("Errore generico", "Impossibile eliminare il record perchè il NomeColonna passato per la cancellazione è null.", "")
            Return False
        End If

        Dim dt As dsLibrocassaNET.ParametriGriglieDataTable = Adapter.GetDataByNomeColonna(Utente, NomeGriglia, NomeColonna)
        If dt.Rows.Count = 0 Then
            AddError("Errore generico", "Impossibile eliminare il record perchè è stato eliminato precedentemente da un'altro utente.", "")
            Return False
        End If
        ' Same TS comparison as in Update: the delete goes ahead only if the row is unchanged
        ' since the caller read it.
        If FormatDataOraAccess(CheckDBNull(dt.Rows(0)("TS"), enumObjectType.DateTimeType)) <> FormatDataOraAccess(TS) Then
            AddError("Errore generico", "Impossibile eliminare il record perchè è stato modificato successivamente da un'altro utente.", "")
            Return False
        End If

        result = Adapter.DeleteQueryByNomeColonna(Utente, NomeGriglia, NomeColonna)
        ' True only when exactly one row was deleted.
        Return result = 1
    End Function

    ''' <summary>
    ''' Checks Utente, then NomeGriglia, then NomeColonna, and stops at the first empty one, so only
    ''' one error is reported per call. The row is not modified.
    ''' </summary>
    Public Sub CheckRules(ByRef dr As dsLibrocassaNET.ParametriGriglieRow)
        If dr.Utente = "" Then AddError("Utente", "Campo obbligatorio non compilato.", "") : Exit Sub
        If dr.NomeGriglia = "" Then AddError("NomeGriglia", "Campo obbligatorio non compilato.", "") : Exit Sub
        If dr.NomeColonna = "" Then AddError("NomeColonna", "Campo obbligatorio non compilato.", "") : Exit Sub
    End Sub

    Public Function ExistsNomeColonna(ByVal Utente As String, ByRef NomeGriglia As String, ByRef NomeColonna As String) As Boolean
        ' The scalar query result is treated as a count, and anything above zero means the column
        ' exists.
        If Adapter.ScalarQueryExistsNomeColonna(Utente, NomeGriglia, NomeColonna) > 0 Then Return True

        Return False
    End Function

    Public Function GetFormula(ByVal utente As String, ByVal nomeGriglia As String, ByVal nomeColonna As String) As String
        Dim str As Object = Adapter.ScalarQueryGetFormula(utente, nomeGriglia, nomeColonna)
        ' Both Nothing (no row) and DBNull (a null formula) give an empty string.
        If str Is Nothing Or str Is DBNull.Value Then
            Return ""
        Else
            Return str.ToString
        End If

    End Function

    ''' <summary>
    ''' Fixed user name whose rows serve as default settings in ApplicaCustomSettingsDataGridView.
    ''' </summary>
    Public Function GetUtenteGlobale() As String
        Return "UtenteGlobale"
    End Function

    Public Function GetEmptyDataTable() As System.Data.DataTable
        Return Adapter.GetEmptyDataTable()
    End Function

    Public Function FormatNomeGriglia(ByVal NomeGriglia As String) As String
        ' Upper-cases and then trims, e.g. " Griglia1 " becomes "GRIGLIA1". A Nothing argument
        ' throws NullReferenceException.
        Return NomeGriglia.ToUpper.Trim
    End Function

    Public Function FormatUtente(ByVal Utente As String) As String
        Return Utente.ToUpper.Trim
    End Function

    ''' <summary>
    ''' Saves every row of the given table for one user and grid. Each row's user and grid columns
    ''' are overwritten, and the same table is returned with TS filled in or RowError set.
    ''' </summary>
    Public Function SalvaDati(ByVal utente As String, ByVal NomeGriglia As String, ByVal elencoColonneSempreReadOnly As List(Of String), ByRef dtParametriGriglie As System.Data.DataTable) As System.Data.DataTable
        If dtParametriGriglie Is Nothing Then Return Nothing
        ' Deleting all rows of the grid first keeps Insert's duplicate check from rejecting
        ' columns already stored. The old settings are gone even if later inserts fail.
        DeleteByNomeGriglia(utente, NomeGriglia)
        Dim dr As DataRow
        Dim dtNew As System.Data.DataTable
        ' Rows are processed from last to first; none are removed inside the loop.
        For k As Integer = dtParametriGriglie.Rows.Count - 1 To 0 Step -1
            ' Cleared for each row so that RowError lists only that row's messages.
            ValidationErrors.Clear()
            dr = dtParametriGriglie.Rows(k)
            dr.Item("Utente") = utente
            dr.Item("NomeGriglia") = NomeGriglia
            Dim solaLettura As Boolean = CheckDBNull(dtParametriGriglie.Rows(k).Item("SolaLettura"), enumObjectType.BooleanType)
            ' Listed column names are saved read-only whatever the row says. For example, a row
            ' whose NomeColonna is in the list and whose SolaLettura is False is inserted with
            ' True.
            If elencoColonneSempreReadOnly.Contains(CheckDBNull(dtParametriGriglie.Rows(k).Item("NomeColonna"), enumObjectType.StringType)) Then
                solaLettura = True
            End If
            dtNew = Insert(CheckDBNull(dtParametriGriglie.Rows(k).Item("Utente"), enumObjectType.StringType), _
                            CheckDBNull(dtParametriGriglie.Rows(k).Item("NomeGriglia"), enumObjectType.StringType), _
                            CheckDBNull(dtParametriGriglie.Rows(k).Item("NomeColonna"), enumObjectType.StringType), _
                            CheckDBNull(dtParametriGriglie.Rows(k).Item("Posizione"), enumObjectType.IntegerType), _
                            CheckDBNull(dtParametriGriglie.Rows(k).Item("EtichettaPersonalizzata"), enumObjectType.StringType), _
                            solaLettura, _
                            CheckDBNull(dtParametriGriglie.Rows(k).Item("Visibile"), enumObjectType.BooleanType), _
                            CheckDBNull(dtParametriGriglie.Rows(k).Item("Larghezza"), enumObjectType.IntegerType), _
                            CheckDBNull(dtParametriGriglie.Rows(k).Item("Formula"), enumObjectType.StringType))
            If Not dtNew Is Nothing Then
                ' Copies the stored TS back, so the caller's table holds the value that later
                ' Update and Delete calls will compare.
                dtParametriGriglie.Rows(k).Item("TS") = dtNew.Rows(0).Item("TS")
            End If
            If HasValidationErrors Then
                Dim strErrori As String = ""
                For Each kv As KeyValuePair(Of String, String) In ValidationErrors
                    ' Each error becomes one line of the form "field - message".
                    strErrori &= kv.Key & " - " & kv.Value & Environment.NewLine
                Next
                dtParametriGriglie.Rows(k).RowError = strErrori
            End If
        Next

        ' If any row failed, TS is cleared on every row still in the Added state, including rows
        ' whose insert succeeded.
        If dtParametriGriglie.HasErrors Then
            For Each r As DataRow In dtParametriGriglie.Rows
                If r.RowState = DataRowState.Added Then
                    r.Item("TS") = DBNull.Value
                End If
            Next
        End If

        Return dtParametriGriglie
    End Function

    ''' <summary>
    ''' Ottiene i parametriGriglie dell'utente corrente alla griglia
    ''' e cerca una corrispondente nome-colonna: in caso affermativo applica i valori letti dalla tabella
    ''' alla griglia.
    ''' </summary>
    ''' <param name="utente"></param>
    ''' <param name="dg">griglia su cui applicare i parametri</param>
    ''' <param name="nomeGriglia">qualora vuoto il nomeGriglia sarà calcolato come dg.FindForm().Name + "." + dg.Name</param>
    ''' <returns>True qualora siano stati effettivamente trovati dei parametri corrispondenti a quel nome di griglia</returns>
    ''' <remarks></remarks>
    Public Function ApplicaCustomSettingsDataGridView(ByVal utente As String, ByRef dg As DataGridView, ByRef nomeGriglia As String) As Boolean
        ' Acts as a flag: it becomes 1 as soon as any column finds a setting.
        Dim parametriApplicati As Integer = 0
        If nomeGriglia = "" Then
            ' Because nomeGriglia is ByRef, the computed "FormName.GridName" value is written back
            ' to the caller.
            nomeGriglia = dg.FindForm.Name & "." & dg.Name
        End If
        Dim dt As DataTable
        For Each col As DataGridViewColumn In dg.Columns
            ' One query is made per column, looked up by the column's Name.
            dt = GetDataByNomeColonna(utente, nomeGriglia, col.Name)
            If dt.Rows.Count > 0 Then
                parametriApplicati = 1
                With dt.Rows(0)
                    col.DisplayIndex = CheckDBNull(.Item("Posizione"), enumObjectType.IntegerType)
                    ' An empty custom label leaves the existing header text.
                    If CheckDBNull(.Item("EtichettaPersonalizzata"), enumObjectType.StringType) <> "" Then
                        col.HeaderText = CheckDBNull(.Item("EtichettaPersonalizzata"), enumObjectType.StringType)
                    End If
                    col.ReadOnly = CheckDBNull(.Item("SolaLettura"), enumObjectType.BooleanType)
                    ' A read-only column is greyed only if its background is currently White, so
                    ' other custom colours survive. An editable column is always reset to White.
                    If col.ReadOnly Then
                        If col.DefaultCellStyle.BackColor = Color.White Then
                            col.DefaultCellStyle.BackColor = Color.Gainsboro
                        End If
                    Else
                        col.DefaultCellStyle.BackColor = Color.White
                    End If
                    col.Visible = CheckDBNull(.Item("Visibile"), enumObjectType.BooleanType)
                    col.Width = CheckDBNull(.Item("Larghezza"), enumObjectType.IntegerType)
                    ' The formula text is kept in the column's Tag.
                    col.Tag = CheckDBNull(.Item("Formula"), enumObjectType.StringType)
                End With
            End If
        Next

        ' The global defaults are used only when no column at all matched for this user. One user
        ' match is enough to skip them for every other column.
        If parametriApplicati = 0 Then
            'Applico la configurazione dell'utente globale sulla griglia corrente
            For Each col As DataGridViewColumn In dg.Columns
                dt = GetDataByNomeColonna(GetUtenteGlobale, nomeGriglia, col.Name)
                If dt.Rows.Count > 0 Then
                    parametriApplicati = 1
                    With dt.Rows(0)
                        col.DisplayIndex = CheckDBNull(.Item("Posizione"), enumObjectType.IntegerType)
                        If CheckDBNull(.Item("EtichettaPersonalizzata"), enumObjectType.StringType) <> "" Then
                            col.HeaderText = CheckDBNull(.Item("EtichettaPersonalizzata"), enumObjectType.StringType)
                        End If
                        col.ReadOnly = CheckDBNull(.Item("SolaLettura"), enumObjectType.BooleanType)
                        If col.ReadOnly Then
                            If col.DefaultCellStyle.BackColor = Color.White Then
                                col.DefaultCellStyle.BackColor = Color.Gainsboro
                            End If
                        Else
                            col.DefaultCellStyle.BackColor = Color.White
                        End If
                        col.Visible = CheckDBNull(.Item("Visibile"), enumObjectType.BooleanType)
                        col.Width = CheckDBNull(.Item("Larghezza"), enumObjectType.IntegerType)
                        col.Tag = CheckDBNull(.Item("Formula"), enumObjectType.StringType)
                    End With
                End If
            Next
        End If

        ' True when either the user's settings or the global settings matched at least one column.
        If parametriApplicati > 0 Then Return True

        Return False

    End Function

End Class
