' Dialog for creating or editing one sottoconto record through a Sottoconti object. Calling
' CaricaDati first loads an existing record and switches statoForm to edit mode. Without that call
' the form stays in new-code mode, and confirming inserts a row. Confirming runs CheckRules, then
' inserts or updates and closes with OK.
Imports LibrocassaFW.Utilities

Public Class frmSottoconti

    Dim sottoconti As New Sottoconti
    ''' <summary>
    ''' Starts as nuovoCodice, which turns on the duplicate-code check and makes confirm insert.
    ''' </summary>
    Public statoForm As Utilities.statiForm = Utilities.statiForm.nuovoCodice

    Public Function CaricaDati(ByVal sottoconto As String) As Boolean
        Dim dt As DataTable, dr As dsLibrocassaNET.SottocontiRow

        dt = sottoconti.GetDataByCampiRicerca(sottoconto, "")

        ' On no match, the controls and statoForm stay unchanged, so the caller learns the code
        ' was not found.
        If dt.Rows.Count = 0 Then
            Return False
        End If

        dr = CType(dt.Rows(0), dsLibrocassaNET.SottocontiRow)

        txtSottoconto.Text = dr.Sottoconto
        If dr.IsDescrizioneNull Then
            txtDescrizione.Text = ""
        Else
            txtDescrizione.Text = dr.Descrizione
        End If

        If dr.IsTSNull Then
            txtTS.DateValue = Nothing
        Else
            ' The loaded TS stays in the control and is handed back to Update on confirm.
            txtTS.DateValue = dr.TS
        End If


        ' The code cannot be edited here, since Update receives the same code text as both its
        ' first and second argument.
        txtSottoconto.Enabled = False
        statoForm = Utilities.statiForm.modificaCodice


        Return True
    End Function

    Private Function CheckRules() As Boolean
        If txtSottoconto.Text = "" Then
            MsgBox("Campo obbligatorio.", MsgBoxStyle.Information, Text)
            txtSottoconto.Focus()
            Return False
        End If

        ' Only new codes are checked for duplicates, because in edit mode the code is already
        ' stored.
        If Me.statoForm = statiForm.nuovoCodice AndAlso sottoconti.ExistsSottoconto(txtSottoconto.Text) Then
            MsgBox("Codice già utilizzato", MsgBoxStyle.Information, Text)
            txtSottoconto.Focus()
            Return False
        End If

        If txtDescrizione.Text = "" Then
            MsgBox("Campo obbligatorio.", MsgBoxStyle.Information, Text)
            txtDescrizione.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub bntConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntConferma.Click
        If Not CheckRules() Then Exit Sub

        Select Case statoForm
            Case statiForm.nuovoCodice
                sottoconti.Insert(txtSottoconto.Text, txtDescrizione.Text)
            Case statiForm.modificaCodice
                sottoconti.Update(txtSottoconto.Text, txtSottoconto.Text, txtDescrizione.Text, txtTS.DateValue)
        End Select

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmsottoconti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub New(ByVal _parametriUtente As ParametriUtente)
        InitializeComponent()
    End Sub
End Class
