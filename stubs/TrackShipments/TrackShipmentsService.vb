' Stand-in for the shipment-tracking SOAP service (ClientReception.provideXMLTraceService), which
' can't be had here. It listens on the URL prefix it is given (this machine, e.g.
' http://127.0.0.1:18089/cts/) and answers each provideXMLTraceService call from its request: the
' request XML is parsed and every value in it is answered as one trace entry. No shipment data is
' held, so each entry reports that no tracking record exists. A request that is not XML gets a
' SOAP fault. The answer's return element takes the form the request came in: qualified by the
' reply wrapper's namespace when the request part was qualified (Mono's WCF sends the RPC/encoded
' contract as literal), unqualified with xsi:type otherwise (SOAP encoding).
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class TrackShipmentsService
    Implements IDisposable

    Private Shared ReadOnly NsSoap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Shared ReadOnly NsReply As XNamespace = "http://10.208.22.160/consistent2/cts"
    Private Shared ReadOnly NsXsi As XNamespace = "http://www.w3.org/2001/XMLSchema-instance"

    Private ReadOnly _listener As New HttpListener

    ''' <summary>Starts answering on the prefix (ends with "/").</summary>
    Public Sub New(ByVal prefix As String)
        _listener.Prefixes.Add(prefix)
        _listener.Start()
        Dim t As New Thread(AddressOf Listen) With {.IsBackground = True}
        t.Start()
    End Sub

    Shared Sub Main(ByVal args() As String)
        Dim service As New TrackShipmentsService(args(0))
        Console.WriteLine("TrackShipments stand-in on " & args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Private Sub Listen()
        While _listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = _listener.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            Dim status As Integer = 200
            Dim reply As XDocument
            Try
                Using sr As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                    reply = Answer(XDocument.Parse(sr.ReadToEnd()))
                End Using
            Catch ex As Exception
                status = 500
                reply = Envelope(New XElement(NsSoap + "Fault",
                                              New XElement("faultcode", "soap:Client"),
                                              New XElement("faultstring", ex.Message)))
            End Try
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(reply.ToString(SaveOptions.DisableFormatting))
            ctx.Response.StatusCode = status
            ctx.Response.ContentType = "text/xml; charset=utf-8"
            ctx.Response.ContentLength64 = bytes.Length
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        End While
    End Sub

    Private Shared Function Answer(ByVal request As XDocument) As XDocument
        Dim call1 As XElement = request.Root.Element(NsSoap + "Body").Elements().First()
        If call1.Name.LocalName <> "provideXMLTraceService" Then
            Throw New InvalidOperationException("unknown operation " & call1.Name.LocalName)
        End If
        Dim part As XElement = call1.Elements().First(Function(e) e.Name.LocalName = "requestXML")
        Dim traceRequest As XDocument = XDocument.Parse(part.Value)

        Dim result As New XElement("traceResult", New XAttribute("request", traceRequest.Root.Name.LocalName))
        For Each e In traceRequest.Root.Descendants().Where(Function(x) Not x.HasElements)
            result.Add(New XElement("trace", New XAttribute("item", e.Name.LocalName), New XAttribute("no", e.Value),
                                    New XElement("status", "NOT_FOUND")))
        Next

        Dim ret As XElement
        If part.Name.NamespaceName = "" Then
            ret = New XElement("provideXMLTraceServiceReturn", New XAttribute(NsXsi + "type", "xsd:string"), result.ToString())
        Else
            ret = New XElement(NsReply + "provideXMLTraceServiceReturn", result.ToString())
        End If
        Return Envelope(New XElement(NsReply + "provideXMLTraceServiceResponse", ret))
    End Function

    Private Shared Function Envelope(ByVal content As XElement) As XDocument
        Return New XDocument(New XElement(NsSoap + "Envelope",
                                          New XAttribute(XNamespace.Xmlns + "soap", NsSoap),
                                          New XAttribute(XNamespace.Xmlns + "xsi", NsXsi),
                                          New XAttribute(XNamespace.Xmlns + "xsd", "http://www.w3.org/2001/XMLSchema"),
                                          New XElement(NsSoap + "Body", content)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Close()
    End Sub
End Class
