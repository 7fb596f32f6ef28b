Option Strict On
Option Explicit On


Namespace ServiceReference1
    
    ''' <summary>
    ''' The attributes mark the class as produced by the System.ServiceModel tooling and make the
    ''' debugger step over these members instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UtilSoapClient
        Inherits System.ServiceModel.ClientBase(Of LibrocassaNET.ServiceReference1.UtilSoap)
        Implements LibrocassaNET.ServiceReference1.UtilSoap
        
        ''' <summary>
        ''' Each constructor only forwards to ClientBase. This one uses the client endpoint
        ''' configured for the UtilSoap contract in the application configuration, and ClientBase
        ''' throws if that contract has no endpoint or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the client endpoint element with this name from the configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes binding and behaviours from the named endpoint, but sends requests to the given
        ''' address string instead.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration at all, because the binding and address are both supplied in
        ''' code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Every operation passes its arguments unchanged and in order to the channel that
        ''' ClientBase opens on first use. Each call is a blocking SOAP request, and transport
        ''' errors, timeouts and service faults reach the caller as exceptions. Six of these seven
        ''' parameters are strings, so passing two of them in the wrong order still compiles.
        ''' </summary>
        Public Function GetCodiciAttivazione(ByVal passwordWS As String, ByVal matricola As Long, ByVal IDUnivocoPc As String, ByVal dominioUtente As String, ByVal nomeComputer As String, ByVal nomeApplicazione As String, ByVal ReleaseInstallata As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.GetCodiciAttivazione
            Return MyBase.Channel.GetCodiciAttivazione(passwordWS, matricola, IDUnivocoPc, dominioUtente, nomeComputer, nomeApplicazione, ReleaseInstallata)
        End Function
        
        ''' <summary>
        ''' Sends no passwordWS. The DataSet is rebuilt from the SOAP response, so changes made to
        ''' it by the caller stay local.
        ''' </summary>
        Public Function GetApplicazioniInstallateMatricolaIDUnivocoPC(ByVal matricola As Long, ByVal IDUnivocoPC As String) As System.Data.DataSet Implements LibrocassaNET.ServiceReference1.UtilSoap.GetApplicazioniInstallateMatricolaIDUnivocoPC
            Return MyBase.Channel.GetApplicazioniInstallateMatricolaIDUnivocoPC(matricola, IDUnivocoPC)
        End Function
        
        ''' <summary>
        ''' The returned string is the service's answer, passed back as-is. The proxy neither checks
        ''' nor interprets it.
        ''' </summary>
        Public Function InstallazioneRiconosciuta(ByVal passwordWS As String, ByVal matricola As Long, ByVal IDUnivocoPC As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.InstallazioneRiconosciuta
            Return MyBase.Channel.InstallazioneRiconosciuta(passwordWS, matricola, IDUnivocoPC)
        End Function
        
        ''' <summary>
        ''' The contract types the result as String, so any numeric use needs parsing by the caller.
        ''' </summary>
        Public Function GetNumeroApplicazioniInstallateMatricola(ByVal passwordWS As String, ByVal matricola As Long) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.GetNumeroApplicazioniInstallateMatricola
            Return MyBase.Channel.GetNumeroApplicazioniInstallateMatricola(passwordWS, matricola)
        End Function
        
        ''' <summary>
        ''' Like the overload above it, this call sends no passwordWS and returns a DataSet filtered
        ''' only by matricola.
        ''' </summary>
        Public Function GetApplicazioniInstallateMatricola(ByVal matricola As Long) As System.Data.DataSet Implements LibrocassaNET.ServiceReference1.UtilSoap.GetApplicazioniInstallateMatricola
            Return MyBase.Channel.GetApplicazioniInstallateMatricola(matricola)
        End Function
        
        ''' <summary>
        ''' Sends only passwordWS and returns whatever DataSet the service builds.
        ''' </summary>
        Public Function GetAllApplicazioniInstallate(ByVal passwordWS As String) As System.Data.DataSet Implements LibrocassaNET.ServiceReference1.UtilSoap.GetAllApplicazioniInstallate
            Return MyBase.Channel.GetAllApplicazioniInstallate(passwordWS)
        End Function
        
        ''' <summary>
        ''' The Boolean is decided by the service, and this call sends no password.
        ''' </summary>
        Public Function ExistsApplicazioneInstallata(ByVal Matricola As Long, ByVal IDUnivocoPC As String) As Boolean Implements LibrocassaNET.ServiceReference1.UtilSoap.ExistsApplicazioneInstallata
            Return MyBase.Channel.ExistsApplicazioneInstallata(Matricola, IDUnivocoPC)
        End Function
        
        ''' <summary>
        ''' DataInstallazione travels as text, so the proxy does no date conversion. Whatever string
        ''' the caller builds is what the service receives.
        ''' </summary>
        Public Function InsertOrUpdateApplicazioniInstallate(ByVal passwordWS As String, ByVal Matricola As Long, ByVal IDUnivocoPC As String, ByVal DataInstallazione As String, ByVal DominioUtente As String, ByVal NomeComputer As String, ByVal NomeApplicazione As String, ByVal ReleaseInstallata As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.InsertOrUpdateApplicazioniInstallate
            Return MyBase.Channel.InsertOrUpdateApplicazioniInstallate(passwordWS, Matricola, IDUnivocoPC, DataInstallazione, DominioUtente, NomeComputer, NomeApplicazione, ReleaseInstallata)
        End Function
        
        ''' <summary>
        ''' Unlike the Long matricola used by other operations, the record key here is an Integer.
        ''' </summary>
        Public Function DeleteApplicazioneInstallataByID(ByVal passwordWS As String, ByVal ID As Integer) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.DeleteApplicazioneInstallataByID
            Return MyBase.Channel.DeleteApplicazioneInstallataByID(passwordWS, ID)
        End Function
        
        ''' <summary>
        ''' Takes the same seven arguments, in the same order, as GetCodiciAttivazione.
        ''' </summary>
        Public Function DeleteApplicazioneInstallataByMatricola(ByVal passwordWS As String, ByVal matricola As Long, ByVal idunivocopc As String, ByVal dominioUtente As String, ByVal nomeComputer As String, ByVal nomeApplicazione As String, ByVal ReleaseInstallata As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.DeleteApplicazioneInstallataByMatricola
            Return MyBase.Channel.DeleteApplicazioneInstallataByMatricola(passwordWS, matricola, idunivocopc, dominioUtente, nomeComputer, nomeApplicazione, ReleaseInstallata)
        End Function
        
        Public Function GetAllLog(ByVal passwordWS As String) As System.Data.DataSet Implements LibrocassaNET.ServiceReference1.UtilSoap.GetAllLog
            Return MyBase.Channel.GetAllLog(passwordWS)
        End Function
        
        ''' <summary>
        ''' Unlike the other log operations, InsertLog sends no passwordWS. DataOperazione and
        ''' TipoOperazione are plain strings built by the caller.
        ''' </summary>
        Public Function InsertLog(ByVal Matricola As Long, ByVal IDUnivocoPC As String, ByVal DataOperazione As String, ByVal TipoOperazione As String, ByVal DominioUtente As String, ByVal NomeComputer As String, ByVal NomeApplicazione As String, ByVal ReleaseInstallata As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.InsertLog
            Return MyBase.Channel.InsertLog(Matricola, IDUnivocoPC, DataOperazione, TipoOperazione, DominioUtente, NomeComputer, NomeApplicazione, ReleaseInstallata)
        End Function
        
        Public Function DeleteAllLog(ByVal passwordWS As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.DeleteAllLog
            Return MyBase.Channel.DeleteAllLog(passwordWS)
        End Function
        
        Public Function DeleteLogByID(ByVal passwordWS As String, ByVal ID As Integer) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.DeleteLogByID
            Return MyBase.Channel.DeleteLogByID(passwordWS, ID)
        End Function
        
        ''' <summary>
        ''' TipoProdotto is sent as an Integer, as in InsertCodiceAttivazione and
        ''' UpdateCodiceAttivazione.
        ''' </summary>
        Public Function GetAllModuli(ByVal TipoProdotto As Integer) As System.Data.DataSet Implements LibrocassaNET.ServiceReference1.UtilSoap.GetAllModuli
            Return MyBase.Channel.GetAllModuli(TipoProdotto)
        End Function
        
        Public Function GetAllProdotti() As System.Data.DataSet Implements LibrocassaNET.ServiceReference1.UtilSoap.GetAllProdotti
            ' The parameterless channel call is written without parentheses, which Visual Basic
            ' accepts.
            Return MyBase.Channel.GetAllProdotti
        End Function
        
        ''' <summary>
        ''' Of the three parameter operations, only SetValoreParametro sends passwordWS.
        ''' </summary>
        Public Function GetValoreParametro(ByVal parametro As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.GetValoreParametro
            Return MyBase.Channel.GetValoreParametro(parametro)
        End Function
        
        Public Function SetValoreParametro(ByVal passwordWS As String, ByVal parametro As String, ByVal valore As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.SetValoreParametro
            Return MyBase.Channel.SetValoreParametro(passwordWS, parametro, valore)
        End Function
        
        Public Function ExistsParametro(ByVal parametro As String) As Boolean Implements LibrocassaNET.ServiceReference1.UtilSoap.ExistsParametro
            Return MyBase.Channel.ExistsParametro(parametro)
        End Function
        
        Public Function GetAllCodiciAttivazione(ByVal passwordWS As String) As System.Data.DataSet Implements LibrocassaNET.ServiceReference1.UtilSoap.GetAllCodiciAttivazione
            Return MyBase.Channel.GetAllCodiciAttivazione(passwordWS)
        End Function
        
        ''' <summary>
        ''' Here the credential parameter is named password rather than passwordWS, but it is
        ''' forwarded in the same first position.
        ''' </summary>
        Public Function GetCodiceAttivazione(ByVal password As String, ByVal ID As Integer) As System.Data.DataSet Implements LibrocassaNET.ServiceReference1.UtilSoap.GetCodiceAttivazione
            Return MyBase.Channel.GetCodiceAttivazione(password, ID)
        End Function
        
        ''' <summary>
        ''' Forwards 23 positional arguments. Most are strings; Matricola is a Long, TipoProdotto
        ''' and NumeroPostazioni are Integers, and Bloccato and BSAttivo are Booleans. The order
        ''' must match the contract exactly, and DataRilascio, DataScadenza and BSDataStipula are
        ''' sent as text.
        ''' </summary>
        Public Function InsertCodiceAttivazione(ByVal passwordWS As String, ByVal CodAgente As String, ByVal RagAgente As String, ByVal CodCliente As String, ByVal RagCliente As String, ByVal RagioneSociale As String, ByVal PartitaIVA As String, ByVal Matricola As Long, ByVal Release As String, ByVal TipoProdotto As Integer, ByVal NumeroPostazioni As Integer, ByVal ModuliAttivi As String, ByVal User As String, ByVal Password As String, ByVal DataRilascio As String, ByVal DataScadenza As String, ByVal Bloccato As Boolean, ByVal BSAttivo As Boolean, ByVal BSDataStipula As String, ByVal BSRiferimento As String, ByVal Rivenditore As String, ByVal NoteAssistenza As String, ByVal Note As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.InsertCodiceAttivazione
            Return MyBase.Channel.InsertCodiceAttivazione(passwordWS, CodAgente, RagAgente, CodCliente, RagCliente, RagioneSociale, PartitaIVA, Matricola, Release, TipoProdotto, NumeroPostazioni, ModuliAttivi, User, Password, DataRilascio, DataScadenza, Bloccato, BSAttivo, BSDataStipula, BSRiferimento, Rivenditore, NoteAssistenza, Note)
        End Function
        
        ''' <summary>
        ''' Sends only the password and the release string. The proxy does not decide which records
        ''' are affected.
        ''' </summary>
        Public Function UpdateReleaseCodiceAttivazioneAttivi(ByVal passwordWS As String, ByVal Release As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.UpdateReleaseCodiceAttivazioneAttivi
            Return MyBase.Channel.UpdateReleaseCodiceAttivazioneAttivi(passwordWS, Release)
        End Function
        
        ''' <summary>
        ''' Uses the same argument list as InsertCodiceAttivazione, with ID added after passwordWS,
        ''' for 24 in all.
        ''' </summary>
        Public Function UpdateCodiceAttivazione(ByVal passwordWS As String, ByVal ID As Integer, ByVal CodAgente As String, ByVal RagAgente As String, ByVal CodCliente As String, ByVal RagCliente As String, ByVal RagioneSociale As String, ByVal PartitaIVA As String, ByVal Matricola As Long, ByVal Release As String, ByVal TipoProdotto As Integer, ByVal NumeroPostazioni As Integer, ByVal ModuliAttivi As String, ByVal User As String, ByVal Password As String, ByVal DataRilascio As String, ByVal DataScadenza As String, ByVal Bloccato As Boolean, ByVal BSAttivo As Boolean, ByVal BSDataStipula As String, ByVal BSRiferimento As String, ByVal Rivenditore As String, ByVal NoteAssistenza As String, ByVal Note As String) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.UpdateCodiceAttivazione
            Return MyBase.Channel.UpdateCodiceAttivazione(passwordWS, ID, CodAgente, RagAgente, CodCliente, RagCliente, RagioneSociale, PartitaIVA, Matricola, Release, TipoProdotto, NumeroPostazioni, ModuliAttivi, User, Password, DataRilascio, DataScadenza, Bloccato, BSAttivo, BSDataStipula, BSRiferimento, Rivenditore, NoteAssistenza, Note)
        End Function
        
        ''' <summary>
        ''' Like the other delete operations, this returns the service's string answer unchanged.
        ''' </summary>
        Public Function DeleteCodiceAttivazione(ByVal passwordWS As String, ByVal ID As Integer) As String Implements LibrocassaNET.ServiceReference1.UtilSoap.DeleteCodiceAttivazione
            Return MyBase.Channel.DeleteCodiceAttivazione(passwordWS, ID)
        End Function
    End Class
End Namespace
