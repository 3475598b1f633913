Imports System.Net
Imports System.Net.Sockets
Imports System.ServiceModel
Imports SmartCatTools.XmlTrackShipments
Imports Xunit

''' <summary>The shipment-tracking client against the stand-in service (stubs/TrackShipments) on this machine.</summary>
Public Class Part2TrackShipmentsTests

    <Fact>
    Public Sub ProvideXmlTraceServiceRoundTrip()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim url = $"http://127.0.0.1:{CType(l.LocalEndpoint, IPEndPoint).Port}/cts/"
        l.Stop()
        Using New TrackShipments.TrackShipmentsService(url)
            Dim client As New ClientReceptionClient(New BasicHttpBinding(), New EndpointAddress(url))
            Dim reply = XElement.Parse(client.provideXMLTraceService("<trace><slipNo>123456789012</slipNo><slipNo>210987654321</slipNo></trace>"))
            Assert.Equal({"123456789012", "210987654321"}, reply.Elements("trace").Select(Function(t) t.Attribute("no").Value))
            client.Close()
        End Using
    End Sub

End Class
