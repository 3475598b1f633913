' Calls a remote shipment-trace service over WCF, exposed as a ClientBase proxy for the
' ClientReception contract. The contract method forwards a request message to the base channel.
' The string overload wraps the caller's XML in that message, routes it through the contract
' method and unwraps the reply string. The constructors choose between configured endpoints and an
' explicit binding and address.
Option Strict On
Option Explicit On


Namespace XmlTrackShipments
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ClientReceptionClient
        Inherits System.ServiceModel.ClientBase(Of SmartCatTools.XmlTrackShipments.ClientReception)
        Implements SmartCatTools.XmlTrackShipments.ClientReception
        
        ''' <summary>
        ''' With no arguments, ClientBase takes the endpoint for this contract from the application
        ''' configuration.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the endpoint from code alone, so no configuration entry is needed.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Overloads Function XmlTrackShipments_ClientReception_provideXMLTraceService(ByVal request As SmartCatTools.XmlTrackShipments.provideXMLTraceServiceRequest) As SmartCatTools.XmlTrackShipments.provideXMLTraceServiceResponse Implements SmartCatTools.XmlTrackShipments.ClientReception.provideXMLTraceService
            ' The base class opens the channel when it is first used, so no explicit Open call is
            ' required.
            Return MyBase.Channel.provideXMLTraceService(request)
        End Function
        
        Public Overloads Function provideXMLTraceService(ByVal requestXML As String) As String
            Dim inValue As SmartCatTools.XmlTrackShipments.provideXMLTraceServiceRequest = New SmartCatTools.XmlTrackShipments.provideXMLTraceServiceRequest()
            inValue.requestXML = requestXML
            ' Casting to the interface sends the call through the contract method above rather
            ' than straight to the channel.
            Dim retVal As SmartCatTools.XmlTrackShipments.provideXMLTraceServiceResponse = CType(Me,SmartCatTools.XmlTrackShipments.ClientReception).provideXMLTraceService(inValue)
            Return retVal.provideXMLTraceServiceReturn
        End Function
    End Class
End Namespace
