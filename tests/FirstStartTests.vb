Imports System.Globalization
Imports System.IO
Imports LibrocassaNET

''' <summary>
''' ModMain.Main as the program starts: this test assembly, copied with the program into a folder of
''' its own, runs as a process whose Main drives the trial prompt, the login and the main window.
''' The first start makes DB\ and librocassanet.ini there; the second reads the ini.
''' </summary>
Public Class FirstStartTests

    Private Shared _driver As DialogDriver
    Private Shared WithEvents _mainWatcher As Timer
    Private Shared _esito As String = ""
    Private Shared _manualeChiesto As Boolean

    ''' <summary>
    ''' The program's start, answering the trial prompt with the demo button, logging in as admin,
    ''' and closing the main window once it is shown, after noting what it was given.
    ''' </summary>
    Public Shared Sub Main()
        _driver = New DialogDriver With {.OnForm = Sub(f)
                                                       If TypeOf f Is frmAttivazioneRichiesta Then Campo(Of Button)(f, "btnAvvia").PerformClick()
                                                       If TypeOf f Is frmLogin Then
                                                           Campo(Of TextBox)(f, "txtUtente").Text = "admin"
                                                           Campo(Of Button)(f, "OK").PerformClick()
                                                       End If
                                                   End Sub}
        _mainWatcher = New Timer With {.Interval = 100}
        _mainWatcher.Start()
        ModMain.Main()
        Console.WriteLine("esito=" & _esito)
    End Sub

    Private Shared Sub MainWatcher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _mainWatcher.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf f Is frmMainForm AndAlso f.Visible AndAlso _driver.Messages.Count = 0 Then
                ' The manual, a document, is handed to no program under Mono: a command of the
                ' running program that fails so.
                If _manualeChiesto Then Continue For
                _manualeChiesto = True
                Try
                    CType(f, frmMainForm).EseguiComando("Manuale LibrocassaNET")
                Catch ex As Exception
                    ' What Windows Forms does with an exception that a command leaves unhandled.
                    Application.OnThreadException(ex)
                End Try
            ElseIf TypeOf f Is frmMainForm AndAlso f.Visible Then
                Dim attivazione As ParametriAttivazione = Campo(Of ParametriAttivazione)(f, "_parametriAttivazione")
                Dim righe As DataTable = CType(Campo(Of DataGridView)(f, "dgDati").DataSource, DataTable)
                _esito = String.Format("{0};{1:yyyy-MM-dd};{2};{3}", attivazione.IsInDemoMode, attivazione.ExpirationDateDemo, righe.Rows.Count, _driver.Messages(0))
                f.Close()
            End If
        Next
    End Sub

    Private Shared Function Avvia(ByVal cartella As String) As String()
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(cartella, "LibrocassaTests.exe") & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = cartella}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using avvio As Process = Process.Start(info)
            Dim output As String = avvio.StandardOutput.ReadToEnd()
            Assert.True(avvio.WaitForExit(60000))
            Return output.Split({vbLf}, StringSplitOptions.None).Last(Function(l) l.StartsWith("esito=")).Substring(6).Trim().Split(";"c)
        End Using
    End Function

    <Fact>
    Public Sub Main_FirstStartMakesTheDatabaseAndLaterStartsReadTheIni()
        Dim cartella As String = Path.Combine(Path.GetTempPath(), "librocassa-avvio-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cartella)
        For Each file As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            IO.File.Copy(file, Path.Combine(cartella, Path.GetFileName(file)))
        Next

        Dim esito() As String = Avvia(cartella)
        Assert.Equal("True", esito(0))
        ' The failure is told, and the program goes on.
        Assert.Equal("Access denied", esito(3))
        Assert.InRange(Date.ParseExact(esito(1), "yyyy-MM-dd", CultureInfo.InvariantCulture), Today, Today.AddDays(30))
        Assert.True(File.Exists(Path.Combine(cartella, "internalreports.ini")))
        Assert.True(File.Exists(Path.Combine(cartella, "DB", "LibrocassaNET.mdb")))
        Dim ini As New IniHelper
        ini.Load(Path.Combine(cartella, "librocassanet.ini"))
        Dim connectionString As String = ini.GetKeyValue("PARAMETRI GENERALI", "ConnectionString")
        Assert.Contains("LibrocassaNET.mdb", connectionString)

        ' A row saved in the database of the ini is there at the next start.
        Call New ConnectionHelper().SetConnectionString(connectionString)
        Assert.NotNull(New FlussiCassa().Insert(1, Today, "", "Dopo il riavvio", 5D, 0D, "", Nothing, 0D, "", "", "admin"))
        Assert.Equal("1", Avvia(cartella)(2))
    End Sub

End Class
