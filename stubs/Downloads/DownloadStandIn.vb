' Stand-in for the programs that LibrocassaNET downloads and starts, which cannot be had here: the
' update installer (SetupLibrocassaNET.exe) and the remote-assistance program (Teleassistenza.exe).
' The download site's stand-in (stubs/LicenceServer) serves this program under both names; started,
' it shows a window naming itself and the path it was started from, and nothing more.
Imports System.IO
Imports System.Windows.Forms

Public Module DownloadStandIn

    Public Sub Main()
        Dim percorso As String = Application.ExecutablePath
        Dim finestra As New Form With {.Text = Path.GetFileName(percorso), .Width = 560, .Height = 140}
        finestra.Controls.Add(New Label With {.Dock = DockStyle.Fill,
                                              .Text = String.Format("{0}: stand-in for a program that LibrocassaNET downloads and starts." & vbCrLf & "Started from {1}", Path.GetFileNameWithoutExtension(percorso), percorso)})
        Console.WriteLine("{0} started from {1}", Path.GetFileName(percorso), percorso)
        Application.Run(finestra)
    End Sub

End Module
