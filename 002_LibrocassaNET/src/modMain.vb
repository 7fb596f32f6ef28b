' Starts the application by setting visual styles, the Italian culture and a handler for unhandled
' UI-thread exceptions, then checks product registration. It makes sure the ini file beside the
' executable holds a connection string, creating the DB folder and a database copy when it does
' not. The connection string goes to ConnectionHelper before the login form appears. Only a
' confirmed login opens the main form, which receives the user credentials and the activation
' parameters filled by the registration check.
Imports LibrocassaNET.ConnectionHelper
Imports LibrocassaNET.RegistrationHelper
Imports LibrocassaNET.Utilities
Imports System.IO


Public Module ModMain

    Public Sub Main()


        ' Applica stili e temi visuali all'applicazione
        ' Imposta la cultura italiana per l'intera applicazione
        Application.EnableVisualStyles()     ' Implementati gli stili visuali definiti dal sistema
        ' The Italian culture supplies the decimal comma and the thousands dot used by the grid
        ' format strings in MyDataGridViewStyles.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("it-IT")

        ' Mono ends the program, or takes its windows, at an exception that a command leaves
        ' unhandled (for example Process.Start of a document, which it hands to no program): the
        ' user gets the usual message instead and goes on where they were.
        AddHandler Application.ThreadException, Sub(sender, e) MsgBox(e.Exception.Message, MsgBoxStyle.Information, "LibrocassaNET")

        Dim connectionHelper As ConnectionHelper

        Dim loginForm As frmLogin
        Dim str_ini As String

        Dim iniFileHelper As IniHelper

        Dim parametriUtente As New ParametriUtente
        Dim parametriAttivazione As New ParametriAttivazione

        ' Gestione attivazione prodotto e assegnazione limitazioni ' ===========================================================
        Dim RegistrationHelper As New RegistrationHelper

        ' Fills parametriAttivazione, which is later passed to the main form. The helper is
        ' released right after because it is not used again.
        RegistrationHelper.CheckRegistrazioneProdotto(parametriAttivazione)

        RegistrationHelper = Nothing

        'Getstione caricamento informazioni di stato del software
        str_ini = Application.StartupPath & "\librocassanet.ini"
        iniFileHelper = New IniHelper

        ' The database is prepared either when the ini file is missing or when the loaded file has
        ' an empty ConnectionString value.
        If Not File.Exists(str_ini) Then
            MakeDB(iniFileHelper, str_ini)


        Else


            iniFileHelper.Load(str_ini, False)
            If iniFileHelper.GetKeyValue("PARAMETRI GENERALI", "ConnectionString") = "" Then
                MakeDB(iniFileHelper, str_ini)
            End If

        End If

        connectionHelper = New ConnectionHelper
        ' If the connection string is rejected, End terminates the process at once, with no
        ' message and no login form.
        If connectionHelper.IsValidConnection(iniFileHelper.GetKeyValue("PARAMETRI GENERALI", "ConnectionString")) Then
            connectionHelper.SetConnectionString(iniFileHelper.GetKeyValue("PARAMETRI GENERALI", "ConnectionString"))


        Else
            End

        End If

        loginForm = New frmLogin

        If loginForm.ShowDialog = DialogResult.OK Then
            With parametriUtente
                ' The user name and password are copied before Dispose, because the form's
                ' controls are released with it.
                .nomeUtente = loginForm.txtUtente.Text
                .password = loginForm.txtPassword.Text
                loginForm.Dispose()

                ' Run blocks until the main form closes. Cancelling the login skips it, and Main
                ' returns, ending the program.
                Application.Run(New frmMainForm(parametriUtente, parametriAttivazione))

            End With

        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Creates the DB folder if needed and copies the template LibrocassaNET.mdb from the startup
    ''' folder only when DB\LibrocassaNET.mdb does not exist, so an existing database is kept. It
    ''' then writes a Jet OLE DB connection string pointing at that file into the ini file and saves
    ''' it.
    ''' </summary>
    Private Sub MakeDB(ByRef iniHelper As IniHelper, ByVal iniFileName As String)

        Dim db_directory As String = Utilities.PathCombine(Application.StartupPath, "DB")

        If Not Directory.Exists(db_directory) Then
            Directory.CreateDirectory(db_directory)

        End If

        Dim db_path_file As String = Utilities.PathCombine(Application.StartupPath, "DB\LibrocassaNET.mdb")
        If Not File.Exists(db_path_file) Then
            File.Copy(Utilities.PathCombine(Application.StartupPath, "LibrocassaNET.mdb"), db_path_file)
        End If

        iniHelper.SetKeyValue("PARAMETRI GENERALI", "ConnectionString", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + db_path_file + ";Persist Security Info=True")
        iniHelper.Save(iniFileName)

    End Sub

    ''' <summary>
    ''' Follows the same steps as the ini overload, but stores the connection string in
    ''' ApplicationSettings, which is saved and then reloaded.
    ''' </summary>
    Private Sub MakeDB(ByRef applicationSettings As ApplicationSettings)

        Dim db_directory As String = Utilities.PathCombine(Application.StartupPath, "DB")

        If Not Directory.Exists(db_directory) Then
            Directory.CreateDirectory(db_directory)

        End If

        Dim db_path_file As String = Utilities.PathCombine(Application.StartupPath, "DB\LibrocassaNET.mdb")
        If Not File.Exists(db_path_file) Then
            File.Copy(Utilities.PathCombine(Application.StartupPath, "LibrocassaNET.mdb"), db_path_file)
        End If

        applicationSettings.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + db_path_file + ";Persist Security Info=True"
        applicationSettings.SaveAppSettings()
        applicationSettings.ReloadAppSettings()


    End Sub
End Module
