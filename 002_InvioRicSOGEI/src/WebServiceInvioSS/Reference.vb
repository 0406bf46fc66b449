' Service-reference code of the upload service (MTOM): only the members the forms use.
Namespace WebServiceInvioSS
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://inviotelematicoss730p.p730.sanita.sogei.it/")>  _
    Partial Public Class proprietario
        ''' <summary>
        ''' The owner data sent with each upload. The four strings are serialized in Order 0 to 3 as
        ''' unqualified elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> Public Property cfProprietario As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> Public Property codiceRegione As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)> Public Property codiceAsl As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)> Public Property codiceSSA As String
    End Class
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://inviotelematicoss730p.p730.sanita.sogei.it/")>  _
    Partial Public Class ricevutaInvio
        ''' <summary>
        ''' Every field of the upload receipt is a string, the acceptance date included, so no
        ''' conversion happens on deserialization.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)> Public Property codiceEsito As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)> Public Property descrizioneEsito As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)> Public Property dataAccoglienza As String
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)> Public Property protocollo As String
    End Class
    
    ''' <summary>
    ''' The contract itself does not select MTOM. The encoding comes from the binding of the
    ''' endpoint the configuration name points to.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute([Namespace]:="http://inviotelematicoss730p.p730.sanita.sogei.it/", ConfigurationName:="WebServiceInvioSS.InvioTelematicoSS730pMtom")>  _
    Public Interface InvioTelematicoSS730pMtom
        ''' <summary>
        ''' The seven parameters become the request's parts in this order. documento carries the
        ''' file bytes, and the ciphered pin code is passed through unchanged.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>  _
        Function inviaFileMtom(ByVal nomeFileAllegato As String, ByVal pincodeInvianteCifrato As String, ByVal datiProprietario As proprietario, ByVal opzionale1 As String, ByVal opzionale2 As String, ByVal opzionale3 As String, ByVal documento() As Byte) As <System.ServiceModel.MessageParameterAttribute(Name:="ricevutaInvio")> ricevutaInvio
    End Interface
    
    Partial Public Class InvioTelematicoSS730pMtomClient
        Inherits System.ServiceModel.ClientBase(Of WebServiceInvioSS.InvioTelematicoSS730pMtom)
        Implements WebServiceInvioSS.InvioTelematicoSS730pMtom
        
        ''' <summary>
        ''' The configuration name selects the endpoint settings, MTOM binding included, and
        ''' remoteAddress replaces the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Function inviaFileMtom(ByVal nomeFileAllegato As String, ByVal pincodeInvianteCifrato As String, ByVal datiProprietario As proprietario, ByVal opzionale1 As String, ByVal opzionale2 As String, ByVal opzionale3 As String, ByVal documento() As Byte) As ricevutaInvio Implements WebServiceInvioSS.InvioTelematicoSS730pMtom.inviaFileMtom
            ' Forwards all seven arguments to the channel. Faults and transport failures surface
            ' as exceptions from this call.
            Return MyBase.Channel.inviaFileMtom(nomeFileAllegato, pincodeInvianteCifrato, datiProprietario, opzionale1, opzionale2, opzionale3, documento)
        End Function
    End Class
    
End Namespace
