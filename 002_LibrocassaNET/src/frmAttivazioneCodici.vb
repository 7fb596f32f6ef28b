Imports LibrocassaNET.Security
Imports LibrocassaNET.Convert
Public Class frmAttivazioneCodici

    Private _passwordWebService As String = ""
    Private _idUnivocoPc As String = ""
    Public stringaCodiciAttivazione As String = ""

    Public Sub New(passwordWebService As String, idUnivocoPC As String)

        ' La chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.StartPosition = FormStartPosition.CenterScreen
        _passwordWebService = passwordWebService
        _idUnivocoPc = idUnivocoPC


    End Sub

    Public ReadOnly Property Matricola As String
        Get
            ' An empty code returns an empty serial without decrypting.
            If Me.txtCodiceAttivazione.Text = "" Then
                Return ""
            End If

            Dim cr As New CryptHelper
            Return cr.DecryptStringToString(Me.txtCodiceAttivazione.Text)
        End Get
    End Property
    
    Private Sub btnOk_Click_1(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim cr As New CryptHelper


        ' The decrypted serial goes through a numeric conversion, because the service takes it as
        ' a Long.
        Dim strMatricola As String = StringValue.StringToLong(cr.DecryptStringToString(Me.txtCodiceAttivazione.Text)).ToString

        'Visualizza il cursore clessidra
        Utilities.CursoreClessidra()

        Dim codiciAttivazione As String
        Dim objScegliConcessionario As New ServiceReference1.UtilSoapClient

        'mentre restituisce in codiciAttivazione la stringa contenente i codici attivazione memorizzati nel db, 
        'se il nome del PC con cui si è effettuata la richiesta NON è presente nel db, 
        'associa questo codice di attivazione solo al PC corrente

        codiciAttivazione = objScegliConcessionario.GetCodiciAttivazione(_passwordWebService, CLng(strMatricola), _idUnivocoPc, Utilities.GetDomainName & "\" & Utilities.GetUserName, Utilities.GetComputerName, Windows.Forms.Application.ProductName, My.Application.Info.Version.ToString)
        'Ripristina il cursore di default
        Utilities.CursoreDefault()

        ' The service reports failures inside the returned string, so this phrase is the only
        ' error test; the dialog stays open and no codes are stored.
        If codiciAttivazione.Contains("Riscontrati i seguenti errori:") Then
            Beep()
            MsgBox(codiciAttivazione, vbInformation, Me.Text)
            Exit Sub
        End If

        stringaCodiciAttivazione = codiciAttivazione

        ' Setting DialogResult closes the modal dialog; callers read stringaCodiciAttivazione only
        ' after OK.
        Me.DialogResult = DialogResult.OK 'Per passare il risultato

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Closing a modal dialog returns Cancel, leaving stringaCodiciAttivazione empty.
        Me.Close()
    End Sub
End Class
