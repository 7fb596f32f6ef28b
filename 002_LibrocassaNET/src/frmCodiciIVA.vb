''' <summary>
''' Lets the user create or edit one IVA code record with code, description and rate fields. The
''' form starts in new-code mode. Calling CaricaDati with an existing code before showing it fills
''' the fields from the stored row, locks the code box and switches statoForm to edit mode. On
''' confirm, CheckRules runs first, then statoForm chooses between Insert and Update through the
''' shared codiciIVA object. The DialogResult then tells the caller whether anything was saved.
''' </summary>
Public Class frmCodiciIVA
    Private codiciIVA As New CodiciIVA
    Public statoForm As Utilities.statiForm = Utilities.statiForm.nuovoCodice

    Public Function CaricaDati(ByVal CodiceIVA As String) As Boolean
        Dim ROCodiciIVA As dsLibrocassaNET.CodiciIVARow

        ' Only the first returned row is used to fill the form, and an empty result returns False
        ' with statoForm left unchanged.
        Dim DT As DataTable = codiciIVA.GetDataByCampiRicerca(CodiceIVA, "")
        If DT.Rows.Count = 0 Then
            Return False
        Else
            ROCodiciIVA = DT.Rows(0)

            txtCodiceIVA.Text = ROCodiciIVA.CodiceIVA
            If ROCodiciIVA.IsDescrizioneIVANull Then
                txtDescrizioneIVA.Text = ""
            Else
                txtDescrizioneIVA.Text = ROCodiciIVA.DescrizioneIVA
            End If
            ' A null rate is shown as 0, and a null TS clears the date box.
            If ROCodiciIVA.IsAliquotaIVANull Then
                txtAliquotaIVA.NumericValue = 0
            Else
                txtAliquotaIVA.NumericValue = ROCodiciIVA.AliquotaIVA
            End If

            If ROCodiciIVA.IsTSNull Then
                txtTS.DateValue = Nothing
            Else
                txtTS.DateValue = ROCodiciIVA.TS
            End If

            ' Update receives this same text as both of its first two arguments, so the code stays
            ' read-only once a record is loaded.
            txtCodiceIVA.Enabled = False
            statoForm = Utilities.statiForm.modificaCodice

            Return True
        End If
    End Function

    Private Function CheckRules() As Boolean
        If txtCodiceIVA.Text = "" Then
            MsgBox("Campo obbligatorio.", MsgBoxStyle.Information, Me.Text)
            txtCodiceIVA.Focus()
            Return False
        End If

        ' The duplicate check runs only for new codes, because in edit mode the code already
        ' belongs to the loaded record.
        If statoForm = Utilities.statiForm.nuovoCodice AndAlso codiciIVA.ExistsCodiceIVA(txtCodiceIVA.Text) Then
            MsgBox("Codice già utilizzato", MsgBoxStyle.Information, Me.Text)
            txtCodiceIVA.Focus()
            Return False
        End If

        If txtDescrizioneIVA.Text = "" Then
            MsgBox("Campo obbligatorio.", MsgBoxStyle.Information, Me.Text)
            txtDescrizioneIVA.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub btnAnnulla_Click(sender As System.Object, e As System.EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub bntConferma_Click(sender As System.Object, e As System.EventArgs) Handles bntConferma.Click

        If Not CheckRules() Then
            Exit Sub
        End If

        Select Case statoForm
            Case Utilities.statiForm.nuovoCodice
                codiciIVA.Insert(txtCodiceIVA.Text, txtDescrizioneIVA.Text, txtAliquotaIVA.NumericValue)
            Case Utilities.statiForm.modificaCodice
                ' The TS value read in CaricaDati is passed back with the update.
                codiciIVA.Update(txtCodiceIVA.Text, txtCodiceIVA.Text, txtDescrizioneIVA.Text, txtAliquotaIVA.NumericValue, txtTS.DateValue)
        End Select

        ' Setting DialogResult closes the form when it is shown with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmCodiciIVA_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Sub New(_parametriUtente As ParametriUtente)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        txtAliquotaIVA.NumeroDecimali = 3

    End Sub
End Class
