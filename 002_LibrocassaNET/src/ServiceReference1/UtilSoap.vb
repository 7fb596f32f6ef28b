' WCF service contract for a SOAP client, with one method for each remote operation over
' installations, logs, modules, products, parameters and activation codes. A client or channel
' built from this interface serializes each call with XmlSerializer in document style and sends it
' under the operation's Action. The ConfigurationName links the contract to an endpoint entry in
' the application configuration. Parameter names and order make up the request message, so
' renaming or reordering them changes what the service receives.
Imports System
Imports System.ServiceModel


Namespace ServiceReference1
    
    ''' <summary>
    ''' This name must match the contract attribute of the endpoint in the configuration file, or
    ''' the client cannot resolve its binding and address.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute(ConfigurationName:="ServiceReference1.UtilSoap"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Interface UtilSoap
        
        ''' <summary>
        ''' Action must equal the service's SOAPAction for this operation, and ReplyAction "*"
        ''' accepts any reply action. SupportFaults makes XmlSerializer handle fault messages as
        ''' well.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCodiciAttivazione", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetCodiciAttivazione(ByVal passwordWS As String, ByVal matricola As Long, ByVal IDUnivocoPc As String, ByVal dominioUtente As String, ByVal nomeComputer As String, ByVal nomeApplicazione As String, ByVal ReleaseInstallata As String) As String
        
        ''' <summary>
        ''' The DataSet reply is carried with its schema. Unlike most operations here, this one
        ''' takes no passwordWS argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetApplicazioniInstallateMatricolaIDUnivocoPC", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetApplicazioniInstallateMatricolaIDUnivocoPC(ByVal matricola As Long, ByVal IDUnivocoPC As String) As System.Data.DataSet
        
        ''' <summary>
        ''' The reply is typed as a plain string, and this contract does not define its content.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/InstallazioneRiconosciuta", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function InstallazioneRiconosciuta(ByVal passwordWS As String, ByVal matricola As Long, ByVal IDUnivocoPC As String) As String
        
        ''' <summary>
        ''' The reply is typed String, so callers must convert it themselves if they need another
        ''' type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetNumeroApplicazioniInstallateMatricola", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetNumeroApplicazioniInstallateMatricola(ByVal passwordWS As String, ByVal matricola As Long) As String
        
        ''' <summary>
        ''' Takes only matricola, without the IDUnivocoPC argument of the operation above, and
        ''' likewise no passwordWS.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetApplicazioniInstallateMatricola", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetApplicazioniInstallateMatricola(ByVal matricola As Long) As System.Data.DataSet
        
        ''' <summary>
        ''' The only argument is passwordWS, and the result is a DataSet deserialized from the
        ''' reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAllApplicazioniInstallate", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetAllApplicazioniInstallate(ByVal passwordWS As String) As System.Data.DataSet
        
        ''' <summary>
        ''' The Boolean reply maps from xs:boolean. The parameter is spelled Matricola with a
        ''' capital letter, and under XmlSerializer that spelling is part of the request element
        ''' name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ExistsApplicazioneInstallata", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ExistsApplicazioneInstallata(ByVal Matricola As Long, ByVal IDUnivocoPC As String) As Boolean
        
        ''' <summary>
        ''' DataInstallazione travels as a string, so its format is whatever caller and service
        ''' agree on, and the contract does not check it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/InsertOrUpdateApplicazioniInstallate", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function InsertOrUpdateApplicazioniInstallate(ByVal passwordWS As String, ByVal Matricola As Long, ByVal IDUnivocoPC As String, ByVal DataInstallazione As String, ByVal DominioUtente As String, ByVal NomeComputer As String, ByVal NomeApplicazione As String, ByVal ReleaseInstallata As String) As String
        
        ''' <summary>
        ''' ID is an Integer (xs:int), while matricola elsewhere is Long (xs:long), so values above
        ''' Int32.MaxValue cannot be sent here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DeleteApplicazioneInstallataByID", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DeleteApplicazioneInstallataByID(ByVal passwordWS As String, ByVal ID As Integer) As String
        
        ''' <summary>
        ''' Takes the same seven arguments in the same order as GetCodiciAttivazione. The third one,
        ''' however, is named idunivocopc in lower case, and that spelling is what goes on the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DeleteApplicazioneInstallataByMatricola", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DeleteApplicazioneInstallataByMatricola(ByVal passwordWS As String, ByVal matricola As Long, ByVal idunivocopc As String, ByVal dominioUtente As String, ByVal nomeComputer As String, ByVal nomeApplicazione As String, ByVal ReleaseInstallata As String) As String
        
        ''' <summary>
        ''' Takes only passwordWS and returns a DataSet.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAllLog", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetAllLog(ByVal passwordWS As String) As System.Data.DataSet
        
        ''' <summary>
        ''' A write operation that takes no passwordWS. DataOperazione and TipoOperazione are free
        ''' strings as far as this contract is concerned.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/InsertLog", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function InsertLog(ByVal Matricola As Long, ByVal IDUnivocoPC As String, ByVal DataOperazione As String, ByVal TipoOperazione As String, ByVal DominioUtente As String, ByVal NomeComputer As String, ByVal NomeApplicazione As String, ByVal ReleaseInstallata As String) As String
        
        ''' <summary>
        ''' Takes only passwordWS, and the string reply is whatever the service reports.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DeleteAllLog", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DeleteAllLog(ByVal passwordWS As String) As String
        
        ''' <summary>
        ''' ID is an Integer here, as in the other delete-by-ID operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DeleteLogByID", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DeleteLogByID(ByVal passwordWS As String, ByVal ID As Integer) As String
        
        ''' <summary>
        ''' TipoProdotto is an Integer here and in the activation-code operations, so both sides
        ''' must use the same numbering.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAllModuli", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetAllModuli(ByVal TipoProdotto As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' The only operation in this contract with no arguments at all.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAllProdotti", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetAllProdotti() As System.Data.DataSet
        
        ''' <summary>
        ''' Reading takes no passwordWS, while SetValoreParametro requires it. Both parametro and
        ''' valore are plain strings.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetValoreParametro", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetValoreParametro(ByVal parametro As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SetValoreParametro", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetValoreParametro(ByVal passwordWS As String, ByVal parametro As String, ByVal valore As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ExistsParametro", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ExistsParametro(ByVal parametro As String) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAllCodiciAttivazione", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetAllCodiciAttivazione(ByVal passwordWS As String) As System.Data.DataSet
        
        ''' <summary>
        ''' This parameter is named password, not passwordWS. Under XmlSerializer the element sent
        ''' is password, so the name must stay in step with the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCodiceAttivazione", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetCodiceAttivazione(ByVal password As String, ByVal ID As Integer) As System.Data.DataSet
        
        ''' <summary>
        ''' Twenty-three parameters are sent as one wrapped request, with elements in the order of
        ''' this list. Apart from Matricola (Long), TipoProdotto and NumeroPostazioni (Integer), and
        ''' Bloccato and BSAttivo (Boolean), every field is a String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/InsertCodiceAttivazione", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function InsertCodiceAttivazione(ByVal passwordWS As String, ByVal CodAgente As String, ByVal RagAgente As String, ByVal CodCliente As String, ByVal RagCliente As String, ByVal RagioneSociale As String, ByVal PartitaIVA As String, ByVal Matricola As Long, ByVal Release As String, ByVal TipoProdotto As Integer, ByVal NumeroPostazioni As Integer, ByVal ModuliAttivi As String, ByVal User As String, ByVal Password As String, ByVal DataRilascio As String, ByVal DataScadenza As String, ByVal Bloccato As Boolean, ByVal BSAttivo As Boolean, ByVal BSDataStipula As String, ByVal BSRiferimento As String, ByVal Rivenditore As String, ByVal NoteAssistenza As String, ByVal Note As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UpdateReleaseCodiceAttivazioneAttivi", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UpdateReleaseCodiceAttivazioneAttivi(ByVal passwordWS As String, ByVal Release As String) As String
        
        ''' <summary>
        ''' Matches InsertCodiceAttivazione except that ID follows passwordWS. Keep both lists
        ''' aligned when the service changes, since each is matched element by element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UpdateCodiceAttivazione", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UpdateCodiceAttivazione(ByVal passwordWS As String, ByVal ID As Integer, ByVal CodAgente As String, ByVal RagAgente As String, ByVal CodCliente As String, ByVal RagCliente As String, ByVal RagioneSociale As String, ByVal PartitaIVA As String, ByVal Matricola As Long, ByVal Release As String, ByVal TipoProdotto As Integer, ByVal NumeroPostazioni As Integer, ByVal ModuliAttivi As String, ByVal User As String, ByVal Password As String, ByVal DataRilascio As String, ByVal DataScadenza As String, ByVal Bloccato As Boolean, ByVal BSAttivo As Boolean, ByVal BSDataStipula As String, ByVal BSRiferimento As String, ByVal Rivenditore As String, ByVal NoteAssistenza As String, ByVal Note As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DeleteCodiceAttivazione", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DeleteCodiceAttivazione(ByVal passwordWS As String, ByVal ID As Integer) As String
    End Interface
End Namespace
