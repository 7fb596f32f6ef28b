Public Class frmAttivazioneRichiesta


#Region "Costructor"
    Public Sub New(ByVal dataScadenza As DateTime?)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.StartPosition = FormStartPosition.CenterScreen

        ' Both designer texts end with "al ", so the demo end date finishes each sentence.
        lblMessaggio3.Text &= Format$(dataScadenza, "dd/MM/yyyy")
        btnAvvia.Text &= Format$(dataScadenza, "dd/MM/yyyy")
    End Sub
#End Region

    Private Sub btnSi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSi.Click
        ' Yes asks the caller for an activation code. The demo button's Close returns Cancel from
        ' ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub btnAvvia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvvia.Click
        Me.Close()
    End Sub
End Class
