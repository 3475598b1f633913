Namespace XmlTrackShipments
    
    ''' <summary>
    ''' This is a WCF service contract whose client proxy settings are looked up in the application
    ''' configuration by the ConfigurationName value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://10.208.22.160/consistent2/cts", ConfigurationName:="XmlTrackShipments.ClientReception")>  _
    Public Interface ClientReception
        
        ''' <summary>
        ''' The operation uses RPC style with SOAP encoding through XmlSerializer. The empty Action
        ''' sends an empty SOAPAction, and ReplyAction "*" accepts any reply action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc, Use:=System.ServiceModel.OperationFormatUse.Encoded)>  _
        Function provideXMLTraceService(ByVal request As provideXMLTraceServiceRequest) As provideXMLTraceServiceResponse
    End Interface
    
End Namespace
