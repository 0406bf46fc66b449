' Service-reference code of the receipt service: only the members the forms use.
Namespace WebServiceRicevutePDF
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ricevutapdf.p730.sanita.sogei.it/")>  _
    Partial Public Class datiInput
        ''' <summary>
        ''' This datiInput is a separate type from the outcome service's, in its own namespace. It
        ''' sends pin code, protocol and an optional field in Order 0 to 2.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> Public Property pinCode As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> Public Property protocollo As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)> Public Property opzionale1 As String
    End Class
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ricevutapdf.p730.sanita.sogei.it/")>  _
    Partial Public Class datiOutput
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> Public Property esitoChiamata As String
        ''' <summary>
        ''' Here esitiPositivi is a single object holding one detail, not an array as in the outcome
        ''' service.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> Public Property esitiPositivi As esitiPositivi
    End Class
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ricevutapdf.p730.sanita.sogei.it/")>  _
    Partial Public Class esitiPositivi
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> Public Property dettagliEsito As dettaglioEsitoPositivo
    End Class
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ricevutapdf.p730.sanita.sogei.it/")>  _
    Partial Public Class dettaglioEsitoPositivo
        ''' <summary>
        ''' base64Binary means the receipt arrives as Base64 text in the XML and is decoded into raw
        ''' PDF bytes, ready to be written to a file.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary", Order:=0)> Public Property pdf As Byte()
    End Class
    
    ''' <summary>
    ''' ConfigurationName must match the contract named by the client endpoint in the configuration
    ''' file.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute([Namespace]:="http://ricevutapdf.p730.sanita.sogei.it/", ConfigurationName:="WebServiceRicevutePDF.RicevutaPdf730")>  _
    Public Interface RicevutaPdf730
        ''' <summary>
        ''' An empty SOAP action is sent and any reply action is accepted. XmlSerializer attributes
        ''' drive serialization, and faults deserialize with it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>  _
        Function RicevutaPdf(ByVal datiInput As datiInput) As <System.ServiceModel.MessageParameterAttribute(Name:="datiOutput")> datiOutput
    End Interface
    
    Partial Public Class RicevutaPdf730Client
        Inherits System.ServiceModel.ClientBase(Of WebServiceRicevutePDF.RicevutaPdf730)
        Implements WebServiceRicevutePDF.RicevutaPdf730
        
        ''' <summary>
        ''' The configuration name chooses binding and endpoint settings, and remoteAddress
        ''' overrides the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Function RicevutaPdf(ByVal datiInput As datiInput) As datiOutput Implements WebServiceRicevutePDF.RicevutaPdf730.RicevutaPdf
            ' The call blocks until the reply arrives. A SOAP fault surfaces as an exception
            ' rather than in datiOutput.
            Return MyBase.Channel.RicevutaPdf(datiInput)
        End Function
    End Class
    
End Namespace
