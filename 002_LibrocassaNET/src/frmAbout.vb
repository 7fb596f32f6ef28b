''' <summary>
''' Shows an about dialog that fills its labels once, at construction, from the assembly's info and
''' from the activation parameters it is given. The closing picture box closes the form.
''' </summary>
Public Class frmAbout
    Private _parametriAttivazione As ParametriAttivazione

    Public Sub New(ByVal parametriAttivazione As ParametriAttivazione)
        InitializeComponent()
        _parametriAttivazione = parametriAttivazione
        ' Labels exist only after InitializeComponent, and SetInfoProdotto reads the stored
        ' parameters, so this call must come after both lines above.
        SetInfoProdotto()
    End Sub

    Private Sub pbChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbChiudi.Click
        Me.Close()
    End Sub
    Private Sub SetInfoProdotto()
        Dim appName As String
        ' An empty Title falls back to the assembly name without its extension.
        If My.Application.Info.Title <> "" Then
            appName = My.Application.Info.Title
        Else
            appName = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("Informazioni su {0}", appName)

        Me.lblCopyright.Text = My.Application.Info.Copyright
        Me.lblVersione.Text = String.Format(Me.lblVersione.Text, _
                                            My.Application.Info.Version.Major, _
                                            My.Application.Info.Version.Minor, _
                                            My.Application.Info.Version.Build, _
                                            My.Application.Info.Version.Revision)

        Me.lblRagioneSocialeLicenza.Text = _parametriAttivazione.RagioneSocialeLicenza
        Me.lblPartitaIVALicenza.Text = "Partita IVA: " & _parametriAttivazione.PartitaIVALicenza
        ' IsDate guards CDate, so a missing or unparsable value shows "non specificata" instead of
        ' throwing.
        If IsDate(_parametriAttivazione.DataRilascio) Then
            Me.lblDataRilascio.Text = "Data di rilascio: " & _
                                        Format(CDate(_parametriAttivazione.DataRilascio), "dd/MM/yyyy")
        Else
            Me.lblDataRilascio.Text = "Data di rilascio: non specificata"
        End If

        Me.lblVersione.Text = String.Format(Me.lblVersione.Text, _
                                            My.Application.Info.Version.Major, _
                                            My.Application.Info.Version.Minor, _
                                            My.Application.Info.Version.Build, _
                                            My.Application.Info.Version.Revision)
    End Sub
End Class
