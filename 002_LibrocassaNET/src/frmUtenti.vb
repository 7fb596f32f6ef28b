''' <summary>
''' Edits one user record in a dialog, either creating a new user or changing an existing one. The
''' form starts in new-record mode. Calling CaricaDati before showing the form fills the fields from
''' the stored row and switches statoForm to edit mode. On confirm, CheckRules validates the fields,
''' then statoForm picks between an insert and an update, and DialogResult tells the caller which
''' button closed the form.
''' </summary>
Public Class frmUtenti
    Private parametri As ParametriUtente
    Private utenti As New Utenti
    Public statoForm As Utilities.statiForm = Utilities.statiForm.nuovoCodice


    Public Sub New(ByVal parametri As ParametriUtente)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.parametri = parametri

        ' Item order matters: index 0 is a standard user and 1 an administrator, and the selected
        ' index is what gets stored as IndTipologia.
        With cbIndTipologia
            .Items.Add("Utenti standard")
            .Items.Add("Amministratori")
        End With
        cbIndTipologia.SelectedIndex = 0
    End Sub

    Public Function CaricaDati(ByVal utente As String) As Boolean


        Dim ris As DataTable = utenti.GetDataByCampiRicerca(utente, "")

        ' With no matching row the form is left untouched and stays in its current mode; otherwise
        ' only the first row is used.
        If ris.Rows.Count = 0 Then
            Return False
        End If
        Dim r As dsLibrocassaNET.UtentiRow = ris.Rows(0)

        txtUtente.Text = r.Utente
        If r.IsNomeCompletoNull Then
            txtDescrizioneUtente.Text = ""
        Else
            txtDescrizioneUtente.Text = r.NomeCompleto
        End If

        If r.IsPasswordNull Then
            txtPassword.Text = ""
        Else
            txtPassword.Text = r.Password
        End If
        If r.IsIndTipologiaNull Then
            cbIndTipologia.SelectedIndex = -1
        Else
            ' The stored number is used directly as the combo index, so only 0 or 1 match an item.
            cbIndTipologia.SelectedIndex = r.IndTipologia
        End If

        If r.IsTSNull Then
            txtTS.DateValue = Nothing
        Else
            ' The timestamp is kept so the update can send it back with the edited values.
            txtTS.DateValue = r.TS
        End If
        ' The code cannot be renamed, and the password stays editable only when the loaded user
        ' matches parametri.nomeUtente.
        txtUtente.Enabled = False
        If parametri.nomeUtente <> txtUtente.Text Then
            txtPassword.Enabled = False
        End If

        statoForm = Utilities.statiForm.modificaCodice

        Return True
    End Function

    Private Function CheckRules() As Boolean


        If txtUtente.Text = "" Then
            MsgBox("Campo obbligatorio.", MsgBoxStyle.Information, Me.Text)
            txtUtente.Focus()
            Return False
        ElseIf statoForm = Utilities.statiForm.nuovoCodice AndAlso utenti.ExistsUtente(txtUtente.Text) Then
            MsgBox("Codice utente già utilizzato", MsgBoxStyle.Information, Me.Text)
            txtUtente.Focus()
            Return False
        End If
        If txtDescrizioneUtente.Text = "" Then
            MsgBox("Campo obbligatorio.", MsgBoxStyle.Information, Me.Text)
            txtDescrizioneUtente.Focus()
            Return False
        End If
        If cbIndTipologia.SelectedIndex = -1 Then
            Beep()
            MsgBox("Indicare il tipo di utente.", MsgBoxStyle.Information, Me.Text)
            Return False
        End If
        ' The 'admin' user must keep index 1, the administrator entry.
        If txtUtente.Text = "admin" AndAlso cbIndTipologia.SelectedIndex <> 1 Then
            Beep()
            MsgBox("L'utente 'admin' deve essere impostato obbligatoriamente come amministratore.", MsgBoxStyle.Information, Me.Text)
            Return False
        End If

        Return True
    End Function


    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub bntConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntConferma.Click
        If CheckRules() = False Then
            Exit Sub
        End If

        Select Case statoForm
            Case Utilities.statiForm.nuovoCodice
                utenti.Insert(txtUtente.Text, txtPassword.Text, txtDescrizioneUtente.Text, cbIndTipologia.SelectedIndex)

            Case Utilities.statiForm.modificaCodice
                ' The code goes in as both new and current key, because it cannot change in edit
                ' mode.
                utenti.Update(txtUtente.Text, txtUtente.Text, txtPassword.Text, txtDescrizioneUtente.Text, cbIndTipologia.SelectedIndex, CDate(txtTS.DateValue))
        End Select
        ' Setting DialogResult closes the form when it was shown with ShowDialog.
        Me.DialogResult = DialogResult.OK
    End Sub


    Private Sub frmutenti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
