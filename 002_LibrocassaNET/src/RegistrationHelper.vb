Imports LibrocassaNET.Convert
Imports LibrocassaNET.Security
Imports Microsoft.Win32

Public Class RegistrationHelper
    Private passwordWebService As String = "YOUR_WEB_SERVICE_PASSWORD"

    'Path registry per memorizzare il valore della data di scadenza della trial
    Private keyPathRegistry As String = "SOFTWARE\\Adobe\\RedHat\\1.0"

    Public Sub MostraCodiciAttivazione(ByRef parametriAttivazione As ParametriAttivazione)
        'Mostra Codici di attivazione/ Richiesta/ Deregistra/ Cancella
        Dim nomeFileChiave As String = System.IO.Path.Combine(Application.StartupPath, "chiave.txt")
        Dim nomeFileDateExpires As String = System.IO.Path.Combine(Application.StartupPath, "internalreports.ini")

        Dim IdUnivocoPc As String = IdPcHelper.ValoreInChiaro
        Dim dataScadenzaTrial As DateTime = GetDataScadenzaTrialMakeIfNeed(keyPathRegistry, nomeFileDateExpires)

        'Mostro il form dei dati
        Dim frm As New frmAttivazioneDati(parametriAttivazione, True, True, "")
        Dim result As Windows.Forms.DialogResult = frm.ShowDialog()
        frm.Dispose()

        Select Case result
            Case Windows.Forms.DialogResult.Retry
                RichiediCodiciAttivazione(parametriAttivazione, nomeFileDateExpires, IdUnivocoPc, nomeFileChiave, dataScadenzaTrial, passwordWebService)
            Case Windows.Forms.DialogResult.Abort
                If parametriAttivazione.Matricola = 0 Then
                    Beep()
                    MsgBox("Software non attivato, impossibile proseguire con la deregistrazione.", MsgBoxStyle.Information, "Metodo MostraCodiciAttivazione")
                Else
                    AnnullaCodiciAttivazione(parametriAttivazione, nomeFileDateExpires, IdUnivocoPc, nomeFileChiave, dataScadenzaTrial, passwordWebService)
                End If
        End Select

    End Sub

    Public Sub CheckRegistrazioneProdotto(ByRef parametriAttivazione As ParametriAttivazione)
        'Verifica la presenza di un file con il codice di attivazione
        Dim nomeFileChiave As String = System.IO.Path.Combine(Application.StartupPath, "chiave.txt")
        Dim nomeFileDateExpires As String = System.IO.Path.Combine(Application.StartupPath, "internalreports.ini")

        'ID Univoco del Pc, codice senza carattere " " o "-"
        Dim IdUnivocoPc As String = IdPcHelper.ValoreInChiaro

        'Data scadenza della trial
        Dim dataScadenzaTrial As DateTime = GetDataScadenzaTrialMakeIfNeed(keyPathRegistry, nomeFileDateExpires)

        If System.IO.File.Exists(nomeFileChiave) = True Then
            'Leggo il file
            Dim chiave As New System.IO.StreamReader(nomeFileChiave)
            Dim stringaChiave As String = chiave.ReadToEnd
            chiave.Close()

            parametriAttivazione.LoadStringCodiciAttivazione(stringaChiave)

            VerificaCodiciAttivazione(parametriAttivazione, nomeFileDateExpires, IdUnivocoPc)
        Else
            'Non esiste quindi provo a vedere se puo' essere attivata subito.
            'Mostro se richiedere le chiavi di attivazione.
            Dim frm As New frmAttivazioneRichiesta(dataScadenzaTrial)
            Dim result As Windows.Forms.DialogResult = frm.ShowDialog()
            frm.Dispose()
            If result = Windows.Forms.DialogResult.Yes Then
                'Ha risposto di si al messaggio, allora tento di mostrare la form di richiesta
                RichiediCodiciAttivazione(parametriAttivazione, nomeFileDateExpires, IdUnivocoPc, nomeFileChiave, dataScadenzaTrial, passwordWebService)
            Else
                parametriAttivazione.IsInDemoMode = True
                parametriAttivazione.ExpirationDateDemo = dataScadenzaTrial
            End If
        End If
    End Sub

    Private Sub AnnullaCodiciAttivazione(ByRef parametriAttivazione As ParametriAttivazione, ByVal nomeFileDateExpires As String, ByVal IdUnivocoPc As String, ByVal nomeFileChiave As String, ByVal dataScadenza As Date, ByVal passwordWebService As String)
        'Verifica se desidera annullare (deregistrare) i codici di attivazione
        Dim MsgResult As MsgBoxResult = MsgBox("Proseguendo con questa procedura saranno rimossi i codici di attivazione, si desidera continuare?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Metodo AnnullaCodiciAttivazione")
        If MsgResult = MsgBoxResult.Yes Then
            'Cancella
            Try
                Utilities.CursoreClessidra()
                'ELIMINO IL FILE CON I CODICI DI ATTIVAZIONE
                If System.IO.File.Exists(nomeFileChiave) Then System.IO.File.Delete(nomeFileChiave)

                'Cancello le informazioni sul WebService
                Dim serviceUtil As New ServiceReference1.UtilSoapClient
                Dim risposta As String
                risposta = serviceUtil.DeleteApplicazioneInstallataByMatricola(passwordWebService, parametriAttivazione.Matricola, IdUnivocoPc, Utilities.GetDomainName() & "\" & Utilities.GetUserName(), Utilities.GetComputerName(),
                                                                               Application.ProductName, My.Application.Info.Version.ToString)
                'Cancellato o non cancellato
                parametriAttivazione.ClearDatiAttivazione()
                parametriAttivazione.IsInDemoMode = True
                parametriAttivazione.ExpirationDateDemo = dataScadenza

                Utilities.CursoreDefault()
                If risposta <> "True" Then
                    Beep()
                    MsgBox(risposta, MsgBoxStyle.Information, "Metodo AnnullaCodiciAttivazione")
                Else
                    Beep()
                    MsgBox("Operazione completata con successo.", MsgBoxStyle.Information, "Metodo AnnullaCodiciAttivazione")
                End If
            Catch ex As Exception
                Utilities.CursoreDefault()
                Beep()
                MsgBox(ex.Message, MsgBoxStyle.Information, "Metodo AnnullaCodiciAttivazione")
            End Try
        End If
    End Sub

    Public Sub RichiediCodiciAttivazione(ByRef parametriAttivazione As ParametriAttivazione, ByVal nomeFileDateExpires As String, ByVal IdUnivocoPc As String, ByVal nomeFileChiave As String, ByVal dataScadenza As Date, ByVal passwordWebService As String)
        'Mostro se richiedere le chiavi di attivazione.
        Dim frm As New frmAttivazioneCodici(passwordWebService, IdUnivocoPc)
        Dim result As Windows.Forms.DialogResult = frm.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            Dim errorMessage As String = ""
            If CaricaNuoviCodiciAttivazione(parametriAttivazione, frm.Matricola, frm.stringaCodiciAttivazione, nomeFileDateExpires, IdUnivocoPc, nomeFileChiave, dataScadenza, passwordWebService, errorMessage, "") = False Then
                'Mostro l'errore e continuo nella modalita' demo
                Utilities.CursoreDefault()
                Beep()
                MsgBox(errorMessage, MsgBoxStyle.Information, "Metodo RichiediCodiciAttivazione")
            End If
        Else
            parametriAttivazione.IsInDemoMode = True
            parametriAttivazione.ExpirationDateDemo = dataScadenza
        End If
        frm.Dispose()
    End Sub

    Public Function AggiornaCodiciAttivazione(ByRef parametriAttivazione As ParametriAttivazione, ByRef errorMessage As String) As Boolean
        'Aggiorna i codici di attivazione se il pc è connesso (viene visualizzata la clessidra)

        'Verifica la presenza di un file con il codice di attivazione
        Dim nomeFileChiave As String = System.IO.Path.Combine(Application.StartupPath, "chiave.txt")
        Dim nomeFileDateExpires As String = System.IO.Path.Combine(Application.StartupPath, "internalreports.ini")

        'ID Univoco del Pc, codice senza carattere " " o "-"
        Dim IdUnivocoPc As String = IdPcHelper.ValoreInChiaro

        'Data scadenza della trial
        Dim dataScadenzaTrial As DateTime = GetDataScadenzaTrialMakeIfNeed(keyPathRegistry, nomeFileDateExpires)

        Dim result As Boolean = False
        Dim matricola As String = CStr(parametriAttivazione.Matricola)

        Dim risposta As String
        Utilities.CursoreClessidra()
        Dim serviceUtil As New ServiceReference1.UtilSoapClient
        risposta = serviceUtil.GetCodiciAttivazione(passwordWebService, CLng(matricola), IdUnivocoPc, Utilities.GetDomainName() & "\" & Utilities.GetUserName(), Utilities.GetComputerName(), Application.ProductName,
                                                    My.Application.Info.Version.ToString)
        Utilities.CursoreDefault()
        If risposta.Contains("Riscontrati i seguenti errori in fase di aggiornamento dei codici di attivazione:") Then
            errorMessage = risposta
            result = False
        Else
            errorMessage = ""
            result = CaricaNuoviCodiciAttivazione(parametriAttivazione, matricola, risposta, nomeFileDateExpires, IdUnivocoPc, nomeFileChiave, dataScadenzaTrial, passwordWebService, errorMessage, "ESEGUITO L'AGGIORNAMENTO DEI DATI DELLA LICENZA")
        End If
        Return result
    End Function

    Private Function CaricaNuoviCodiciAttivazione(ByRef parametriAttivazione As ParametriAttivazione, ByVal matricola As String, ByRef stringaCodiciAttivazione As String, ByVal nomeFileDateExpires As String, ByVal IdUnivocoPc As String, ByVal nomeFileChiave As String, ByVal dataScadenza As Date, ByVal passwordWebService As String, ByRef errorMessage As String, ByVal titoloFormCodiciAttivazione As String) As Boolean
        Dim result As Boolean = False
        Utilities.CursoreClessidra()
        'Aggiorno il server
        Dim serviceUtil As New ServiceReference1.UtilSoapClient
        Dim risposta As String = serviceUtil.InsertOrUpdateApplicazioniInstallate(passwordWebService, StringValue.StringToLong(matricola), IdUnivocoPc, Format(Date.Now, "dd/MM/yyyy HH:mm"), Utilities.GetDomainName() & "\" & Utilities.GetUserName(), Utilities.GetComputerName(), Application.ProductName, My.Application.Info.Version.ToString)
        'Controllo se ha ricevuto l'ok
        If risposta <> "True" Then
            parametriAttivazione.IsInDemoMode = True
            parametriAttivazione.ExpirationDateDemo = dataScadenza
            errorMessage = risposta
            result = False
        Else
            'Salvo il valore nel file codice di attivazione
            'Visualizzo la clessidra
            Utilities.CursoreClessidra()
            Dim chiaveWriter As New System.IO.StreamWriter(nomeFileChiave)
            chiaveWriter.Write(stringaCodiciAttivazione & vbTab & CryptHelper.getMD5Hash(stringaCodiciAttivazione))
            chiaveWriter.Close()
            'Visualizzo il default
            Utilities.CursoreDefault()
            'Leggo le chiavi di attivazione
            Dim chiave As New System.IO.StreamReader(nomeFileChiave)
            Dim stringaChiave As String = chiave.ReadToEnd
            chiave.Close()

            parametriAttivazione.LoadStringCodiciAttivazione(stringaChiave)

            Dim frm As New frmAttivazioneDati(parametriAttivazione, False, False, titoloFormCodiciAttivazione)
            frm.ShowDialog()
            frm.Dispose()

            'Verifica dei codici
            VerificaCodiciAttivazione(parametriAttivazione, nomeFileDateExpires, IdUnivocoPc)
            errorMessage = ""
            result = True
        End If

        Return result
    End Function

    Private Function VerificaCodiciAttivazione(ByRef parametriAttivazione As ParametriAttivazione, ByVal nomeFileDateExpires As String, ByVal IdUnivocoPc As String) As Boolean
        Dim codiciValidi As Boolean = False
        'Inseriti degli ok tra i controlli
        Dim ok_VerificaIntegritaCodiciAttivazioni As Boolean = False
        Dim ok_VerificaCodiciScadutiPerDate As Boolean = False
        Dim ok_VerificaVersion As Boolean = False
        Dim ok_VerificaTipoProdotto As Boolean = False
        Dim ok_VerificaIDUnivoco As Boolean = False

        'Verifico l'integrità dei codici di attivazione
        Dim chiaveStringa As String = parametriAttivazione.Matricola.ToString & vbTab & parametriAttivazione.RagioneSociale & vbTab & parametriAttivazione.PartitaIVA & vbTab & parametriAttivazione.Release & vbTab & parametriAttivazione.TipoProdotto.ToString & vbTab & parametriAttivazione.NumeroPostazioni.ToString & vbTab & parametriAttivazione.ModuliAttivi & vbTab & parametriAttivazione.DataRilascio & vbTab & parametriAttivazione.DataScadenza & vbTab & parametriAttivazione.IDUnivocoPC
        If CryptHelper.getMD5Hash(chiaveStringa) <> parametriAttivazione.HashCode Then
            parametriAttivazione.IsInDemoMode = True
            parametriAttivazione.ExpirationDateDemo = GetDataScadenzaTrialMakeIfNeed(keyPathRegistry, nomeFileDateExpires)
            ok_VerificaIntegritaCodiciAttivazioni = True
        End If
        'Verifico i codici rispetto la release
        Dim release As String = parametriAttivazione.Release
        'Confronto release
        ok_VerificaVersion = False
        Dim vn As Integer = MyCInt(Mid(release, 1, 2))
        Dim vm As Integer = MyCInt(Mid(release, 3, 2))
        Select Case vn
            Case Is < My.Application.Info.Version.Major
                ok_VerificaVersion = True
            Case My.Application.Info.Version.Major
                'Il mio è un minor uguale
                'Se è maggiore OK altrimenti prova il minor
                If My.Application.Info.Version.Minor <= vm Then
                    ok_VerificaVersion = False
                Else
                    ok_VerificaVersion = True
                End If
            Case Is > My.Application.Info.Version.Major
                'OK
                ok_VerificaVersion = False
        End Select

        ' Verifico la scadenza dei codici

        ok_VerificaCodiciScadutiPerDate = False
        If IsDate(parametriAttivazione.DataScadenza) Then
            Dim nowDate As DateTime = Now
            If nowDate.Date > DateValue(parametriAttivazione.DataScadenza) Then
                ok_VerificaCodiciScadutiPerDate = True
            End If
        End If

        'Verifico il tipo prodotto
        ok_VerificaTipoProdotto = False
        'Mod. confronto con "1"
        If 1 <> parametriAttivazione.TipoProdotto Then ok_VerificaTipoProdotto = True

        'Verifico gli ID al Pc
        ok_VerificaIDUnivoco = False
        If parametriAttivazione.IDUnivocoPC <> IdUnivocoPc Then ok_VerificaIDUnivoco = True

        'Visualizzo messagggio sulla base dell'errore
        '0) Integrita' invalide
        '1) Release del software scaduto
        '2) Data scadenza Raggiunta
        '3) Tipo prodotto errato
        '4) IDUnivoco errato
        If ok_VerificaIntegritaCodiciAttivazioni Then
            Beep()
            MsgBox("Attenzione i codici di attivazione memorizzati risultano non validi (o alterati), richiedere dei codici di attivazione validi." & ControlChars.NewLine & "Il software verrà avviato in modalità dimostrativa.", MsgBoxStyle.Information, "Metodo VerificaCodiciAttivazione")
        Else
            If ok_VerificaVersion Then
                Beep()
                MsgBox(System.String.Format("I codici di attivazione attualmente inseriti (riferiti alla versione {0}.{1}) non possono attivare la versione {2}.{3} del software. Il software verrà avviato in modalità dimostrativa", vn, vm, My.Application.Info.Version.Major, My.Application.Info.Version.Minor), MsgBoxStyle.Information, "Metodo VerificaCodiciAttivazione")
            Else
                If ok_VerificaCodiciScadutiPerDate Then
                    Beep()
                    MsgBox("Attenzione i codici di attivazione sono scaduti alla data " & System.String.Format("{0}.", parametriAttivazione.DataScadenza) & ControlChars.NewLine & "Il software verrà avviato in modalità dimostrativa.", MsgBoxStyle.Information, "Metodo VerificaCodiciAttivazione")
                Else
                    If ok_VerificaTipoProdotto Then
                        Beep()
                        MsgBox(System.String.Format("Attenzione i codici di attivazione inseriti sono relativi ad un prodotto diverso.", parametriAttivazione.DataScadenza) & ControlChars.NewLine & "Il software verrà avviato in modalità dimostrativa.", MsgBoxStyle.Information, "Metodo VerificaCodiciAttivazione")
                    Else
                        If ok_VerificaIDUnivoco Then
                            Beep()
                            MsgBox(System.String.Format("Attenzione l'hardware su cui è utilizzata la chiave è cambiato significativamente, occorre richiedere una nuova chiave di attivazione.", parametriAttivazione.DataScadenza) & ControlChars.NewLine & "Il software verrà avviato in modalità dimostrativa.", MsgBoxStyle.Information, "Metodo VerificaCodiciAttivazione")
                        Else
                            'Nessun errore sui controlli della chiave di attivazione, il programma può funzionare in modalità Attivazione
                            codiciValidi = True
                        End If
                    End If
                End If
            End If
        End If

        If Not codiciValidi Then
            parametriAttivazione.IsInDemoMode = True
            parametriAttivazione.ExpirationDateDemo = GetDataScadenzaTrialMakeIfNeed(keyPathRegistry, nomeFileDateExpires)
        ElseIf (codiciValidi = True) Then
            parametriAttivazione.IsInDemoMode = False
            'Carico nuovamente la variabile globale
            parametriAttivazione.ExpirationDateDemo = GetDataScadenzaTrialMakeIfNeed(keyPathRegistry, nomeFileDateExpires)
        End If

        Return codiciValidi
    End Function

    Private Function MyCInt(ByVal numero As Object) As Integer
        If Not IsNumeric(numero) Then
            numero = 0
        End If
        Return CInt(numero)
    End Function

    Private Function GetDataScadenzaTrialMakeIfNeed(ByVal keyPathRegistry As String, ByVal nomeFileDateExpires As String) As DateTime
        Dim today As DateTime = Now
        Dim nuovaData As Date = today.Date.AddDays(30)

        'Uso le chiave di registro ed un file per controllare se l'utente torna indietro di data 
        Dim cr As New CryptHelper

        'Registro (Salvo Data 1 di registro)
        Dim temp As String = ""
        'Formato "dd/MM/yyyy" 
        If Not GetKeyValue(keyPathRegistry, "svalue", temp) Then
            temp = cr.EncryptStringToString(Format(nuovaData, "dd/MM/yyyy"))
            'Carico nel registry
            CreateKeyAndSetValue(keyPathRegistry, "svalue", temp)
        End If
        Dim dataRegistro As String = cr.DecryptStringToString(temp)

        'File (Salvo Data 2)
        Dim dataFile As String = ""
        If System.IO.File.Exists(nomeFileDateExpires) Then
            Dim reader As New System.IO.StreamReader(nomeFileDateExpires)
            dataFile = reader.ReadToEnd
            reader.Close()
        Else
            dataFile = cr.EncryptStringToString(Format(nuovaData, "dd/MM/yyyy"))
            Dim writer As New System.IO.StreamWriter(nomeFileDateExpires)
            writer.Write(dataFile)
            writer.Close()
        End If
        dataFile = cr.DecryptStringToString(dataFile)

        'Confronto le date e prendo la data minima (Include anche il caso in cui l'utente ha 
        'fatto partire il programma in modalita' demo senza connessione internet
        If IsDate(dataRegistro) Then
            'confronto le date e se la dataRegistro e' minore della nuovaData assegno la DataRegistro
            If DateValue(dataRegistro) < nuovaData Then
                nuovaData = DateValue(dataRegistro)
            End If
        End If

        If IsDate(dataFile) Then
            'confronto le date e se la dataFile e' minore della nuovaData assegno la datafile
            If DateValue(dataFile) < nuovaData Then
                nuovaData = DateValue(dataFile)
            End If
        End If

        cr = Nothing
        Return nuovaData
    End Function

    Private Function CreateKeyAndSetValue(ByVal pathSubKey As String, ByVal nameKeyValue As String, ByVal stringValue As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim myKey As RegistryKey
            myKey = Registry.CurrentUser.OpenSubKey(pathSubKey, True)
            If Not myKey Is Nothing Then
                myKey.SetValue(nameKeyValue, stringValue)
                myKey.Close()
            Else
                'Devo creare il path
                myKey = Registry.CurrentUser.CreateSubKey(pathSubKey)

                myKey.SetValue(nameKeyValue, stringValue)
                myKey.Close()
            End If
            result = True
        Catch ex As Exception

        End Try

        Return result
    End Function

    Private Function GetKeyValue(ByVal pathSubKey As String, ByVal nameKeyValue As String, ByRef stringValue As String) As Boolean
        Dim result As Boolean = False
        Dim myKey As RegistryKey = Registry.CurrentUser.OpenSubKey(pathSubKey)
        'Vede se esiste la chiave
        If Not myKey Is Nothing Then
            'Carico il valore
            stringValue = CStr(myKey.GetValue(nameKeyValue))
            result = True
        Else
            stringValue = ""
            result = False
        End If
        Return result
    End Function

End Class
