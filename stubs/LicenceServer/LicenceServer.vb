' Stand-in for the licence web service (SOAP 1.1, contract ServiceReference1.UtilSoap), which
' cannot be had: a plain server on this machine that refuses every request. It answers the
' operations LibrocassaNET calls with a refusal the program already recognizes, so the program
' stays in demo mode; any other operation gets a SOAP fault. It stands in for the vendor's
' download site too: GET download/SetupLibrocassaNET.exe and download/Teleassistenza.exe give the
' stand-in of the update installer and of the remote-assistance program (stubs/Downloads).
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml.Linq

Public Class LicenceServer

    Public Const DefaultAddress As String = "http://127.0.0.1:8731/LicenceServer/"

    Private Shared ReadOnly Rifiuti As New Dictionary(Of String, String) From {
        {"GetCodiciAttivazione", "Riscontrati i seguenti errori: il codice di attivazione non è riconosciuto dal server delle licenze."},
        {"InsertOrUpdateApplicazioniInstallate", "Il server delle licenze non riconosce questa installazione."},
        {"DeleteApplicazioneInstallataByMatricola", "Il server delle licenze non riconosce questa installazione."}}

    Private ReadOnly _listener As New HttpListener

    ''' <summary>
    ''' Starts answering at the address, for example http://127.0.0.1:8731/LicenceServer/.
    ''' </summary>
    Public Sub New(ByVal address As String)
        _listener.Prefixes.Add(address)
        _listener.Start()
        _listener.BeginGetContext(AddressOf Rispondi, Nothing)
    End Sub

    Public Sub [Stop]()
        _listener.Close()
    End Sub

    Private Sub Rispondi(ByVal result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = _listener.EndGetContext(result)
        Catch ex As Exception
            Exit Sub ' stopped
        End Try
        _listener.BeginGetContext(AddressOf Rispondi, Nothing)

        If context.Request.HttpMethod = "GET" Then
            Scarica(context)
            Exit Sub
        End If
        Dim action As String = If(context.Request.Headers("SOAPAction"), "").Trim(""""c)
        Dim operazione As String = action.Substring(action.LastIndexOf("/"c) + 1)
        Dim soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Dim tempuri As XNamespace = "http://tempuri.org/"
        Dim corpo As XElement
        If Rifiuti.ContainsKey(operazione) Then
            corpo = New XElement(tempuri + (operazione & "Response"), New XElement(tempuri + (operazione & "Result"), Rifiuti(operazione)))
            context.Response.StatusCode = 200
        Else
            corpo = New XElement(soap + "Fault", New XElement("faultcode", "soap:Client"), New XElement("faultstring", "Operazione non gestita: " & operazione))
            context.Response.StatusCode = 500
        End If
        Dim risposta As Byte() = Encoding.UTF8.GetBytes(New XElement(soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", soap), New XElement(soap + "Body", corpo)).ToString())
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.OutputStream.Write(risposta, 0, risposta.Length)
        context.Response.Close()
        Console.WriteLine("{0:HH:mm:ss} {1}: refused", Now, operazione)
    End Sub

    Private Shared ReadOnly Scaricabili As String() = {"SetupLibrocassaNET.exe", "Teleassistenza.exe"}

    ''' <summary>
    ''' Sends DownloadStandIn.exe, built beside this server, for each of the downloads it stands for.
    ''' </summary>
    Private Sub Scarica(ByVal context As HttpListenerContext)
        Dim nome As String = context.Request.Url.Segments.Last()
        If context.Request.Url.Segments.Reverse().Skip(1).FirstOrDefault() = "download/" AndAlso Scaricabili.Contains(nome) Then
            Dim contenuto As Byte() = File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DownloadStandIn.exe"))
            context.Response.ContentType = "application/octet-stream"
            context.Response.ContentLength64 = contenuto.Length
            context.Response.OutputStream.Write(contenuto, 0, contenuto.Length)
        Else
            context.Response.StatusCode = 404
        End If
        context.Response.Close()
        Console.WriteLine("{0:HH:mm:ss} GET {1}: {2}", Now, context.Request.Url.AbsolutePath, context.Response.StatusCode)
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Dim address As String = If(args.Length > 0, args(0), DefaultAddress)
        Dim server As New LicenceServer(address)
        Console.WriteLine("Licence server stand-in at {0}, refusing every request and serving {0}download/{1}. Ctrl+C ends it.", address, String.Join(", ", Scaricabili))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Class
