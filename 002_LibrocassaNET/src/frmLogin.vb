''' <summary>
''' Login: OK closes the form only for a user of the Utenti table with that password.
''' </summary>
Public Class frmLogin

    Private utenti As New Utenti

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If Not utenti.ExistsUtente(txtUtente.Text) OrElse Not utenti.VerificaPassword(txtUtente.Text, txtPassword.Text) Then
            Beep()
            MsgBox("Utente o password non validi.", vbOKOnly + vbInformation, Text)
            txtPassword.Focus()
            Return
        End If

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
