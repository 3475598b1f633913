' Defines the request and response message types for the SOAP operation provideXMLTraceService,
' each wrapping one string as its body. The request carries the XML query in requestXML, and the
' reply returns its XML text in provideXMLTraceServiceReturn.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.ServiceModel

Namespace XmlTrackShipments

    ''' <remarks/>
    <DebuggerStepThrough()>
    <GeneratedCode("System.ServiceModel", "4.0.0.0")>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <MessageContractAttribute(WrapperName:="provideXMLTraceService", WrapperNamespace:="http://ct", IsWrapped:=True)>
    Public Class provideXMLTraceServiceRequest
        Inherits Object

        ''' <remarks/>
        <MessageBodyMemberAttribute([Namespace]:="", Order:=0)>
        Public requestXML As String

        ''' <summary>
        ''' The empty constructor lets serialization build the object before filling the field.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Sets the XML string that is sent as the single wrapped body element.
        ''' </summary>
        Public Sub New(ByVal requestXML As String)
            MyBase.New()
            Me.requestXML = requestXML
        End Sub
    End Class

    ''' <remarks/>
    <DebuggerStepThrough()>
    <GeneratedCode("System.ServiceModel", "4.0.0.0")>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <MessageContractAttribute(WrapperName:="provideXMLTraceServiceResponse", WrapperNamespace:="http://10.208.22.160/consistent2/cts", IsWrapped:=True)>
    Public Class provideXMLTraceServiceResponse
        Inherits Object

        ''' <remarks/>
        <MessageBodyMemberAttribute([Namespace]:="", Order:=0)>
        Public provideXMLTraceServiceReturn As String

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Sets the returned XML string directly, which is useful when building a reply by hand.
        ''' </summary>
        Public Sub New(ByVal provideXMLTraceServiceReturn As String)
            MyBase.New()
            Me.provideXMLTraceServiceReturn = provideXMLTraceServiceReturn
        End Sub
    End Class

End Namespace
