Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Threading
Imports LibrocassaNET

''' <summary>
''' The licence, update and help commands of the main window, against the refusing licence server
''' stand-in and a small web server on this machine.
''' </summary>
Public Class LicenceTests
    Implements IDisposable

    ''' <summary>
    ''' Licence server on this machine, running for the length of each test and stopped in Dispose.
    ''' </summary>
    Private ReadOnly _server As New LicenceServer.LicenceServer("http://127.0.0.1:8732/LicenceServer/")
    ''' <summary>
    ''' A new driver for each test; its OnForm, MessageAnswers and Messages are set and read by the
    ''' tests below.
    ''' </summary>
    Private ReadOnly _driver As New DialogDriver
    ''' <summary>
    ''' Demo mode with thirty days left. The same object is passed to the main form, so a test can
    ''' see whether a command changed it.
    ''' </summary>
    Private ReadOnly _attivazione As New ParametriAttivazione With {.IsInDemoMode = True, .ExpirationDateDemo = Today.AddDays(30)}
    Private ReadOnly _form As frmMainForm
    ' What the commands write beside the program: under this test host, beside the runner.
    Private ReadOnly _creati() As String = {"internalreports.ini", "chiave.txt", "Temp"}
    ''' <summary>
    ''' Names from _creati that were already beside the program before the test started. Dispose
    ''' keeps them and removes only what the test created.
    ''' </summary>
    Private ReadOnly _esistenti As List(Of String)

    ''' <summary>
    ''' The culture and a new database are set up before the main form is built, so the form starts
    ''' from the new database.
    ''' </summary>
    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        TestDatabase.Fresh()
        ' Recorded before the form exists, since the form and its commands may create these names.
        _esistenti = _creati.Where(Function(n) File.Exists(Accanto(n)) OrElse Directory.Exists(Accanto(n))).ToList()
        _form = New frmMainForm(New ParametriUtente With {.nomeUtente = "admin"}, _attivazione)
        _form.Show()
    End Sub

    ''' <summary>
    ''' Full path of a name in Application.StartupPath, the folder the commands write into.
    ''' </summary>
    Private Shared Function Accanto(ByVal name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function

    ''' <summary>
    ''' Disposes the driver, closes the form, then stops the server; a directory among the created
    ''' names is deleted with its contents.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _driver.Dispose()
        Chiudi(_form)
        _server.Stop()
        ' Except leaves only the names that did not exist when the test began.
        For Each name As String In _creati.Except(_esistenti)
            If File.Exists(Accanto(name)) Then File.Delete(Accanto(name))
            If Directory.Exists(Accanto(name)) Then Directory.Delete(Accanto(name), True)
        Next
    End Sub

    <Fact>
    Public Sub GestioneDatiLicenza_TheServerRefusesTheCodeAndDemoModeStays()
        Dim datiMostrati As String = Nothing
        ' One OK queued as the answer to a message box the command shows.
        _driver.MessageAnswers.Enqueue(DialogResult.OK)
        ' Each form the command opens is passed here. On the data form, its fields are read and
        ' New activation opens the codes form. There any code is sent with OK, and Cancel then
        ' closes that form.
        _driver.OnForm = Sub(f)
                             Select Case f.GetType().Name
                                 Case "frmAttivazioneDati"
                                     datiMostrati = Campo(Of TextBox)(f, "txtRagioneSociale").Text & "|" & Campo(Of TextBox)(f, "txtMatricola").Text
                                     Campo(Of Button)(f, "btnNuovaAttivazione").PerformClick()
                                 Case "frmAttivazioneCodici"
                                     Campo(Of TextBox)(f, "txtCodiceAttivazione").Text = "QUALSIASI-CODICE"
                                     Campo(Of Button)(f, "btnOk").PerformClick()
                                     Campo(Of Button)(f, "btnCancel").PerformClick()
                             End Select
                         End Sub
        _form.EseguiComando("Gestione dati licenza")
        ' An empty company name and serial 0: a demo installation has no licence data to show.
        Assert.Equal("|0", datiMostrati)
        Assert.Contains(_driver.Messages, Function(m) m.StartsWith("Riscontrati i seguenti errori: il codice di attivazione non è riconosciuto"))
        ' The refusal leaves demo mode on and writes no key file.
        Assert.True(_attivazione.IsInDemoMode)
        Assert.False(File.Exists(Accanto("chiave.txt")))
    End Sub

    <Fact>
    Public Sub GestioneDatiLicenza_CannotDeregisterWithoutALicence()
        ' Deregister is clicked as soon as the data form opens.
        _driver.OnForm = Sub(f) Campo(Of Button)(f, "btnAnnullaRegistrazione").PerformClick()
        _form.EseguiComando("Gestione dati licenza")
        ' The refusal is the only message, so no other dialog came up along the way.
        Assert.Equal({"Software non attivato, impossibile proseguire con la deregistrazione."}, _driver.Messages)
    End Sub

    <Fact>
    Public Sub AggiornaCodici_TheServerRefusalKeepsDemoMode()
        ' A licence marked as not in demo mode. The server's refusal fills errore and sets the
        ' licence back to demo mode.
        Dim licenza As New ParametriAttivazione With {.Matricola = 123, .IsInDemoMode = False}
        Dim errore As String = ""
        Assert.False(New RegistrationHelper().AggiornaCodiciAttivazione(licenza, errore))
        Assert.Equal("Il server delle licenze non riconosce questa installazione.", errore)
        Assert.True(licenza.IsInDemoMode)
    End Sub

    <Fact>
    Public Sub GetClientName_IsTheComputerAndItsVolume()
        ' The client name is the machine name, then _HDS_, then eight upper-case hexadecimal
        ' digits.
        Assert.Matches("^" & Environment.MachineName & "_HDS_[0-9A-F]{8}$", Utilities.GetClientName())
    End Sub

    <Fact>
    Public Sub AggiornamentiETeleassistenza_FindTheirSettingOnANewDatabase()
        ' A new database already holds a value for both commands, found under this client name,
        ' and each value points at this machine.
        For Each comando As String In {"Comando download aggiornamenti", "Comando teleassistenza"}
            Dim valore As String = ""
            Assert.True(New Parametri().GetValoreUtenteOGlobale(Utilities.GetClientName(), comando, valore, "", False))
            Assert.StartsWith("http://127.0.0.1:8731/", valore)
        Next
    End Sub

    ''' <summary>
    ''' A web server on this machine, answering each request through rispondi until it is disposed.
    ''' </summary>
    Private Shared Function ServerWeb(ByVal prefisso As String, ByVal rispondi As Action(Of HttpListenerContext)) As HttpListener
        ' The listener is started before returning, so a request made right after the call is
        ' accepted.
        Dim web As New HttpListener
        web.Prefixes.Add(prefisso)
        web.Start()
        ' Serves one request at a time: GetContext blocks until a request arrives, rispondi writes
        ' the answer, and Close sends it. Disposing the listener makes GetContext throw
        ' HttpListenerException, which ends the loop.
        Dim servi = Sub()
                        Try
                            Do
                                Dim context As HttpListenerContext = web.GetContext()
                                rispondi(context)
                                context.Response.Close()
                            Loop
                        Catch ex As HttpListenerException
                            ' The test is over and closed the listener.
                        End Try
                    End Sub
        ' A background thread, so it never keeps the test process alive.
        Dim server As New Thread(servi) With {.IsBackground = True}
        server.Start()
        Return web
    End Function

    ''' <summary>
    ''' Runs the program's messages until the condition holds, ten seconds at most.
    ''' </summary>
    Private Shared Sub Attendi(ByVal condizione As Func(Of Boolean))
        ' Polls every 20 milliseconds while handling the program's messages, so its forms keep
        ' handling events during the wait. After ten seconds it returns even if the condition is
        ' false, and the asserts that follow then fail.
        Dim limite As Date = Now.AddSeconds(10)
        Do While Not condizione() AndAlso Now < limite
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub ScaricaAggiornamenti_DownloadsTheParameterIntoTemp()
        Dim contenuto As Byte() = Text.Encoding.ASCII.GetBytes("aggiornamento")
        Using web As HttpListener = ServerWeb("http://127.0.0.1:8733/", Sub(context)
                                                                            ' The size is sent with this answer, unlike in the
                                                                            ' next test.
                                                                            context.Response.ContentLength64 = contenuto.Length
                                                                            context.Response.OutputStream.Write(contenuto, 0, contenuto.Length)
                                                                        End Sub)
            ' Saved as the global setting that the command reads its address from.
            Call New Parametri().Salva("UtenteGlobale", "Comando download aggiornamenti", "http://127.0.0.1:8733/setup.exe")
            _form.EseguiComando("Scarica aggiornamenti")
            ' The command opens exactly one downloader form; Single fails the test if there are
            ' none or several.
            Dim downloader As AsyncDownloader = Application.OpenForms.OfType(Of AsyncDownloader)().Single()
            ' Backslashes in the program's path are turned into this system's separator before the
            ' comparison.
            Assert.Equal(Path.Combine(Application.StartupPath, "Temp", "setup.exe"), downloader.NomeFileLocale.Replace("\"c, Path.DirectorySeparatorChar))
            ' Starting the downloaded setup closes the program first, after a message.
            Dim errori As New List(Of Exception)
            ' Exceptions raised on the UI thread go into this list and not to the default handler,
            ' which would show a dialog.
            Dim registra As ThreadExceptionEventHandler = Sub(sender, e) errori.Add(e.Exception)
            AddHandler Application.ThreadException, registra
            Try
                Campo(Of Button)(downloader, "btnStartDownload").PerformClick()
                Attendi(Function() downloader.downloadState = AsyncDownloader.downloadStates.downloadCompletato)
            Finally
                ' Removed in Finally, so a failed wait does not leave the handler attached for
                ' later tests.
                RemoveHandler Application.ThreadException, registra
            End Try
            Assert.Equal("aggiornamento", File.ReadAllText(Accanto("Temp/setup.exe")))
            Assert.Contains(_driver.Messages, Function(m) m.Contains("sarà chiusa automaticamente"))
        End Using
    End Sub

    <Fact>
    Public Sub Download_OfUntoldSizeCompletesAndAFailedOneIsInterrupted()
        Dim contenuto As Byte() = Text.Encoding.ASCII.GetBytes("aggiornamento")
        ' Each file is sent without its size; errore.exe is there when it is looked for, and the
        ' server fails when it is downloaded.
        Dim richiesteErrore As Integer = 0
        ' No size is sent in these answers.
        Using web As HttpListener = ServerWeb("http://127.0.0.1:8734/", Sub(context)
                                                                            ' Only requests for errore.exe are counted. Its
                                                                            ' first request makes the count 1 and gets the
                                                                            ' content; the second makes it 2 and gets status
                                                                            ' 500. Requests for the other file never change the
                                                                            ' count, so they always get the content.
                                                                            If context.Request.Url.AbsolutePath.EndsWith("errore.exe") Then richiesteErrore += 1
                                                                            If richiesteErrore = 2 Then
                                                                                context.Response.StatusCode = 500
                                                                            Else
                                                                                context.Response.OutputStream.Write(contenuto, 0, contenuto.Length)
                                                                            End If
                                                                        End Sub)
            Dim errori As New List(Of Exception)
            Dim registra As ThreadExceptionEventHandler = Sub(sender, e) errori.Add(e.Exception)
            AddHandler Application.ThreadException, registra
            Try
                For Each nome As String In {"senza-dimensione.exe", "errore.exe"}
                    ' A new downloader for each file, disposed once its final message has arrived.
                    Using downloader As New AsyncDownloader("http://127.0.0.1:8734/" & nome, Accanto("Temp/" & nome), True, False, False, False, _form)
                        downloader.Show()
                        ' The message count is taken before the click; the wait ends when one more
                        ' message arrives.
                        Dim messaggi As Integer = _driver.Messages.Count
                        Campo(Of Button)(downloader, "btnStartDownload").PerformClick()
                        Attendi(Function() _driver.Messages.Count > messaggi)
                    End Using
                Next
            Finally
                RemoveHandler Application.ThreadException, registra
            End Try
            ' Neither download raised an exception on the UI thread.
            Assert.Empty(errori)
            ' Exactly two messages, in order: completed for the file with no size, interrupted for
            ' the failing one.
            Assert.Equal({"Download del file 'senza-dimensione.exe' completato.", "Download del file 'errore.exe' interrotto."}, _driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Manuale_IsLookedUpBesideTheProgram()
        Dim manuale As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Manuale - LibrocassaNET.doc")
        ' The manual beside the test binaries is RTF text, though its name ends in .doc.
        Assert.StartsWith("{\rtf1", File.ReadAllText(manuale))
        ' Renamed so the command cannot find it, and renamed back in Finally even if the command
        ' throws.
        File.Move(manuale, manuale & ".nascosto")
        Try
            _form.EseguiComando("Manuale LibrocassaNET")
        Finally
            File.Move(manuale & ".nascosto", manuale)
        End Try
        Assert.Contains(_driver.Messages, Function(m) m.StartsWith("Impossibile trovare il file"))
    End Sub

End Class
