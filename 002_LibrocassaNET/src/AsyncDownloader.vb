Imports System.IO
Imports System.Net
Imports System.ComponentModel
Imports LibrocassaNET.IOHelper
Public Class AsyncDownloader

    ''' <summary>
    ''' URL of the file to download; CheckRules tests that it exists on the web before each start,
    ''' and it is passed to a Uri, so it must be an absolute address.
    ''' </summary>
    Private _nomeFileRemoto As String = ""
    Public Property NomeFileRemoto() As String
        Get
            Return _nomeFileRemoto
        End Get
        Set(ByVal value As String)
            _nomeFileRemoto = value
        End Set
    End Property

    Private _nomeFileLocale As String = ""
    Public Property NomeFileLocale() As String
        Get
            Return _nomeFileLocale
        End Get
        Set(ByVal value As String)
            ' The target folder is created first, so the download never fails for a missing
            ' directory.
            Dim cartellaTemporanea As String = Path.GetDirectoryName(value)
            PathHelper.ForceExistsPath(cartellaTemporanea)
            ' OverrideLocalFile must already be set before this setter runs; the constructor sets
            ' it first for this reason.
            If OverrideLocalFile Then
                ' The file tested and deleted here is the path stored before this assignment, not
                ' the new value.
                If File.Exists(_nomeFileLocale) Then
                    File.Delete(_nomeFileLocale)
                End If
                _nomeFileLocale = value
            Else
                ' With override off, the stored path is whatever
                ' PathHelper.GetFileNameVerifingIfExists returns for the value, so it may differ
                ' from the value passed.
                _nomeFileLocale = PathHelper.GetFileNameVerifingIfExists(value)

            End If
            ' The label shows the name actually used, and the completion and interruption messages
            ' read it back.
            lblNomeFile.Text = Path.GetFileName(_nomeFileLocale)

        End Set
    End Property

    ''' <summary>
    ''' Returns False after telling the user why, so callers only need to abort.
    ''' </summary>
    Private Function CheckRules() As Boolean
        'CONTROLLI PRELIMINARI
        If Not PathHelper.WebFileExists(_nomeFileRemoto) Then
            Beep()
            MsgBox(String.Format("Impossibile localizzare il file remoto '{0}', verificare che la connessione internet è attiva e che il nome del file richiesto è corretto.", _
                                         _nomeFileRemoto), MsgBoxStyle.Information, "Download interrotto")
            Return False
        End If
        ' The in-use check matters only when an existing file will be overwritten.
        If OverrideLocalFile Then
            If IOHelper.PathHelper.IsFileInUse(_nomeFileLocale) Then
                Beep()
                MsgBox(String.Format("Impossibile sovrascrivere il file {0} perchè è in uso.", _
                             _nomeFileLocale), MsgBoxStyle.Information, "Download interrotto")
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub UpdateTitolo(percentualeDownload As Integer)
        ' For example, at 24% of a local file named setup.exe the caption reads "24% di setup.exe
        ' completato.".
        Me.Text = String.Format("{0}% di {1} completato.", percentualeDownload, Path.GetFileName(_nomeFileLocale))
    End Sub

    ''' <summary>
    ''' Places this window near the top right of the parent: for a parent at Top 100, Left 100,
    ''' Width 800 and this window 300 wide, Top becomes 150 and Left becomes 100 + 800 - 300 - 40 =
    ''' 560.
    ''' </summary>
    Private Sub PosizionaForm(parentForm As Form)
        Try
            Me.Top = parentForm.Top + 50
            Me.Left = parentForm.Left + parentForm.Width - Me.Width - 40
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' nonDefinito holds from a start until the first progress event, downloadInProgresso after it,
    ''' downloadCompletato after a normal end, and downloadBloccato after a stop or an error.
    ''' </summary>
    Public Enum downloadStates
        nonDefinito = 0
        downloadInProgresso
        downloadCompletato
        downloadBloccato
    End Enum
    Public Property downloadState() As downloadStates
        Get
            Return _downloadState
        End Get
        Set(ByVal value As downloadStates)
            _downloadState = value
        End Set
    End Property
    Private _downloadState As downloadStates
    ''' <summary>
    ''' Created on each start; it stays Nothing until a start passes CheckRules, which the Load
    ''' handler relies on.
    ''' </summary>
    Private client As WebClient = Nothing

    Public Property TitoloDownload() As String
        Get
            Return _titoloDownload
        End Get
        Set(ByVal value As String)
            _titoloDownload = value
        End Set
    End Property
    Public Property AutoRunParameter() As String
        Get
            Return _autorunParameter
        End Get
        Set(ByVal value As String)
            _autorunParameter = value
        End Set
    End Property
    Public Property CloseApplicationBeforeStart() As Boolean
        Get
            Return _closeApplicationBeforeStart
        End Get
        Set(ByVal value As Boolean)
            _closeApplicationBeforeStart = value
        End Set
    End Property

    Public Property AutoStart() As Boolean
        Get
            Return _autoStart
        End Get
        Set(ByVal value As Boolean)
            _autoStart = value
        End Set
    End Property
    Public Property AutoRun() As Boolean
        Get
            Return _autorun
        End Get
        Set(ByVal value As Boolean)
            _autorun = value
        End Set
    End Property
    Public Property AutoCloseAfterDownload() As Boolean
        Get
            Return _autoCloseAfterDownload
        End Get
        Set(ByVal value As Boolean)
            _autoCloseAfterDownload = value
        End Set
    End Property
    Public Property OverrideLocalFile() As Boolean
        Get
            Return _overrideLocalFile
        End Get
        Set(ByVal value As Boolean)
            _overrideLocalFile = value
        End Set
    End Property
    Private _autorunParameter As String = ""
    Private _autoStart As Boolean = False
    Private _autorun As Boolean = False
    Private _autoCloseAfterDownload As Boolean = False
    Private _overrideLocalFile As Boolean = False
    Private _closeApplicationBeforeStart As Boolean = False
    Private _titoloDownload As String = ""

    ''' <summary>
    ''' Closes every open form, asks the application to exit, and then starts the downloaded file.
    ''' </summary>
    Private Sub CloseAndStartProcess()
        Beep()
        MsgBox("Attenzione: per proseguire con l'operazione l'applicazione CogeNET sarà chiusa automaticamente.", _
                MsgBoxStyle.Information, TitoloDownload)
        ' Loops backwards because closing a form removes it from OpenForms, and a forward loop
        ' would skip entries.
        For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
            Application.OpenForms(i).Close()
        Next
        ' Application.Exit returns to its caller, so Process.Start on the next line still runs.
        Application.Exit()
        Process.Start(NomeFileLocale)
    End Sub
    Private Sub btnEsegui_Click(sender As System.Object, e As System.EventArgs) Handles btnEsegui.Click
        If CloseApplicationBeforeStart Then
            CloseAndStartProcess()
        Else
            Process.Start(NomeFileLocale)
        End If
    End Sub

    Private Sub btnApriCartella_Click(sender As System.Object, e As System.EventArgs) Handles btnApriCartella.Click
        Process.Start("explorer.exe", Path.GetDirectoryName(NomeFileLocale))
    End Sub

    Private Sub btnStartDownload_Click(sender As System.Object, e As System.EventArgs) Handles btnStartDownload.Click
        If Not CheckRules() Then
            Return
        End If
        ' Clears any downloadBloccato left from an earlier attempt, which would otherwise mark
        ' this one as interrupted too.
        downloadState = downloadStates.nonDefinito
        client = New WebClient()
        AddHandler client.DownloadProgressChanged, AddressOf client_ProgressChanged
        AddHandler client.DownloadFileCompleted, AddressOf client_DownloadCompleted
        ' Returns at once; progress and completion arrive through the two handlers added above.
        client.DownloadFileAsync(New Uri(NomeFileRemoto), NomeFileLocale)
        btnStartDownload.Text = "Download in esecuzione"
        btnStartDownload.Enabled = False
        ' Run and Open-folder stay hidden until the completion handler shows them after a
        ' successful download.
        btnEsegui.Visible = False
        btnApriCartella.Visible = False
    End Sub

    Private Sub client_ProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs)
        ' downloadBloccato is kept, so a late progress event after a stop cannot hide the
        ' interruption.
        If downloadState <> downloadStates.downloadBloccato Then
            downloadState = downloadStates.downloadInProgresso
        End If
        Dim bytesReceived As Double = Double.Parse(e.BytesReceived.ToString())
        Dim totalBytes As Double = Double.Parse(e.TotalBytesToReceive.ToString())
        ' A server that does not tell the size (-1) gives no percentage to show.
        If totalBytes <= 0 Then Exit Sub
        Dim percentage As Double = bytesReceived / totalBytes * 100
        ' For example, 1234 of 5000 bytes gives 24.68, truncated to 24.
        Dim percentageInt As Integer = Integer.Parse(Math.Truncate(percentage))
        Dim restoPari As Integer = percentageInt Mod 2
        ' With 24 the bar and caption update; with 25 they keep showing the last even value.
        If restoPari = 0 Then
            'aggiorniamo la progress bar solo quando il percentuale di download è pari
            pbStandard.Value = percentageInt
            UpdateTitolo(percentageInt)
        End If
    End Sub

    Private Sub client_DownloadCompleted(sender As Object, e As AsyncCompletedEventArgs)
        ' The download is over, whatever its end: its web client is released.
        CType(sender, WebClient).Dispose()
        ' A download that failed is told as interrupted: its file is neither complete nor run.
        If e.Error IsNot Nothing Then downloadState = downloadStates.downloadBloccato
        ' A stop through StopDownload already set downloadBloccato before CancelAsync, so
        ' cancelled downloads take the interrupted branch even when e.Error is Nothing.
        If downloadState <> downloadStates.downloadBloccato Then
            downloadState = downloadStates.downloadCompletato
            ' Auto-close takes priority over auto-run, so with both set the file is not started.
            If AutoCloseAfterDownload Then
                Me.Close()
                Exit Sub
            End If
            If AutoRun Then
                If CloseApplicationBeforeStart Then
                    CloseAndStartProcess()
                    Exit Sub
                Else
                    ' An empty parameter starts the file with no arguments.
                    If _autorunParameter <> "" Then
                        Process.Start(NomeFileLocale, _autorunParameter)
                    Else
                        Process.Start(NomeFileLocale)
                    End If
                    ' This point is reached only with AutoCloseAfterDownload False, because that
                    ' case exited above, so the window closes after starting the file.
                    If Not AutoCloseAfterDownload Then
                        Me.Close()
                        Exit Sub
                    End If
                End If

            End If
        End If
        ' Both branches end by re-enabling the start button, so the user can try again.
        If downloadState = downloadStates.downloadBloccato Then
            MsgBox(String.Format("Download del file '{0}' interrotto.", lblNomeFile.Text),
           MsgBoxStyle.Information, Me.Text)
            pbStandard.Value = 0
            UpdateTitolo(0)
        Else
            btnEsegui.Visible = True
            btnApriCartella.Visible = True
            MsgBox(String.Format("Download del file '{0}' completato.", lblNomeFile.Text),
                   MsgBoxStyle.Information, Me.Text)
        End If
        btnStartDownload.Text = "Inizia il download"
        btnStartDownload.Enabled = True
    End Sub

    Public Sub New(nomeFileRemoto As String, _
                   nomeFileLocale As String, _
                   overrideFileLocale As Boolean, _
                   autoStart As Boolean, _
                     autoRun As Boolean, _
                   closeApplicationBeforeStart As Boolean, _
                   ownerForm As Form, _
                   Optional titoloDownload As String = "", _
                   Optional autoRunParameter As String = "", _
                             Optional autoCloseAfterDownload As Boolean = False)
        ' This call is required by the designer.
        InitializeComponent()
        ' OverrideLocalFile is assigned before NomeFileLocale because that setter reads it, and
        ' InitializeComponent must come before both because the setter writes lblNomeFile.
        Me.OverrideLocalFile = overrideFileLocale
        Me.AutoStart = autoStart
        Me.AutoRun = autoRun
        Me.AutoRunParameter = autoRunParameter
        Me.AutoCloseAfterDownload = autoCloseAfterDownload
        Me.CloseApplicationBeforeStart = closeApplicationBeforeStart
        Me.NomeFileRemoto = nomeFileRemoto
        Me.NomeFileLocale = nomeFileLocale
        Me.TitoloDownload = titoloDownload
        ' An empty title keeps the label text set by the designer.
        If titoloDownload <> "" Then
            lblTitoloDownload.Text = titoloDownload
        End If
        Me.ShowInTaskbar = True
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen
        btnEsegui.Visible = False
        btnApriCartella.Visible = False
        ' Add any initialization after the InitializeComponent() call.

    End Sub


    Private Sub AsyncDownloader_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub AsyncDownloader_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A download whose first progress event has not arrived is still nonDefinito and is not
        ' stopped here.
        If downloadState = downloadStates.downloadInProgresso Then
            StopDownload()
        End If
    End Sub

    Private Sub AsyncDownloader_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        UpdateTitolo(0)
        If AutoStart Then
            ' The click handler is called directly, so the same checks and setup run as for a user
            ' click.
            btnStartDownload_Click(Nothing, Nothing)
            ' A download that starts by itself and cannot start (the failure is told) leaves the
            ' window nothing to show: it closes, as a window with no title bar cannot be closed
            ' otherwise.
            If client Is Nothing Then Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End If

    End Sub

    Private Sub btnStop_Click(sender As System.Object, e As System.EventArgs) Handles btnStop.Click
        StopDownload()
    End Sub

    ''' <summary>
    ''' The state is set before CancelAsync so the completion handler, which runs after
    ''' cancellation, reports the download as interrupted.
    ''' </summary>
    Public Sub StopDownload()
        If client IsNot Nothing Then
            downloadState = downloadStates.downloadBloccato
            client.CancelAsync()
        End If

    End Sub

End Class
