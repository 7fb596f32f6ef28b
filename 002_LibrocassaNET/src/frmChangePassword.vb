''' <summary>
''' Checks a password change against the ParametriUtente given to the constructor: the old password
''' must match the stored one and the new one must be typed identically twice. Only then does OK set
''' DialogResult to OK; the form itself does not store the new password.
''' </summary>
Public Class frmChangePassword

#Region "Private Fields"
    ''' <summary>
    ''' Set by the constructor and read by OK_Click, so it must not be Nothing.
    ''' </summary>
    Private parametri As ParametriUtente
#End Region

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        'Verifica caratteri immessi dall'utente 
        If parametri.password <> txtOldPassword.Text Then
            Beep()
            MsgBox("La vecchia password non coincide con quella digitata, impossibile proseguire.", vbOKOnly + vbInformation, Text)
            ' Returning early leaves DialogResult unchanged by this handler.
            Return
        End If
        If txtNewPassword.Text <> txtNewPasswordRepeat.Text Then
            Beep()
            MsgBox("La nuova password non coincide la nuova password ripetuta, impossibile proseguire.", vbOKOnly + vbInformation, Text)
            Return
        End If

        ' Reached only when both checks have passed.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Sub New(ByVal parametri As ParametriUtente)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.parametri = parametri

        Text = "LibrocassaNET - Modifica password per l'utente: " & parametri.nomeUtente
    End Sub
End Class
