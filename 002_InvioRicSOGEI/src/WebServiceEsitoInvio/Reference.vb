' Service-reference code of the outcome service: only the members the forms use.
Namespace WebServiceEsitoInvio
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://esitoinvio.p730.sanita.sogei.it/")>  _
    Partial Public Class datiInput
        ''' <summary>
        ''' These are the request fields of EsitoInvii, all strings. Unqualified elements carry no
        ''' namespace prefix, and Order fixes their sequence, 0 to 4, in the serialized XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> Public Property pinCode As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> Public Property protocollo As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)> Public Property dataInizio As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)> Public Property dataFine As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)> Public Property opzionale1 As String
    End Class
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://esitoinvio.p730.sanita.sogei.it/")>  _
    Partial Public Class datiOutput
        ''' <summary>
        ''' esitoChiamata is the call-level result. The per-submission details arrive in the two
        ''' arrays below.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> Public Property esitoChiamata As String
        ''' <summary>
        ''' XmlArray with XmlArrayItem expects a wrapper element holding repeated dettagliEsito
        ''' items. Both arrays use the same item name, so the wrapper element alone tells positive
        ''' from negative. IsNullable False means null entries are not written as nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1),  _
         System.Xml.Serialization.XmlArrayItemAttribute("dettagliEsito", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=False)>  _
        Public Property esitiPositivi As dettaglioEsitoPositivo()
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2),  _
         System.Xml.Serialization.XmlArrayItemAttribute("dettagliEsito", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=False)>  _
        Public Property esitiNegativi As dettaglioEsitoNegativo()
    End Class
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://esitoinvio.p730.sanita.sogei.it/")>  _
    Partial Public Class dettaglioEsitoPositivo
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> Public Property protocollo As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> Public Property dataInvio As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)> Public Property descrizione As String
        ''' <summary>
        ''' The four counts are Integer, so an element missing from the reply leaves 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)> Public Property nInviati As Integer
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)> Public Property nAccolti As Integer
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)> Public Property nErrori As Integer
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)> Public Property nWarnings As Integer
    End Class
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://esitoinvio.p730.sanita.sogei.it/")>  _
    Partial Public Class dettaglioEsitoNegativo
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> Public Property codice As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> Public Property descrizione As String
    End Class
    
    ''' <summary>
    ''' ConfigurationName must match the contract attribute of the client endpoint in the
    ''' configuration file. Namespace places the operation's elements in the service's namespace.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute([Namespace]:="http://esitoinvio.p730.sanita.sogei.it/", ConfigurationName:="WebServiceEsitoInvio.EsitoInvioDatiSpesa730")>  _
    Public Interface EsitoInvioDatiSpesa730
        ''' <summary>
        ''' The empty Action sends an empty SOAP action, and "*" accepts any reply action.
        ''' XmlSerializerFormat makes the XmlSerializer attributes above govern the message shape.
        ''' SupportFaults lets SOAP faults deserialize with that serializer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>  _
        Function EsitoInvii(ByVal datiInput As datiInput) As <System.ServiceModel.MessageParameterAttribute(Name:="datiOutput")> datiOutput
    End Interface
    
    Partial Public Class EsitoInvioDatiSpesa730Client
        Inherits System.ServiceModel.ClientBase(Of WebServiceEsitoInvio.EsitoInvioDatiSpesa730)
        Implements WebServiceEsitoInvio.EsitoInvioDatiSpesa730
        
        ''' <summary>
        ''' The configuration name selects binding and endpoint settings, and remoteAddress replaces
        ''' the address configured there.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Function EsitoInvii(ByVal datiInput As datiInput) As datiOutput Implements WebServiceEsitoInvio.EsitoInvioDatiSpesa730.EsitoInvii
            ' ClientBase opens the channel on first use. The call blocks until the reply arrives,
            ' and a SOAP fault surfaces as an exception.
            Return MyBase.Channel.EsitoInvii(datiInput)
        End Function
    End Class
    
End Namespace
