' Defines the request and response types and the WCF client for one SOAP operation under a single
' XML namespace. A caller fills a datiInput and passes it to DettaglioErrori on
' DettaglioErrori730Client, which forwards it through the ClientBase channel. The XmlSerializer
' writes the request elements in the order set by each Order value. The reply is read into a
' datiOutput that holds esitoChiamata and an esitiPositivi, which wraps one dettaglioEsitoPositivo
' whose csv bytes come from base64 text. Each class with a backing field raises its own
' PropertyChanged from every setter, so a change to a nested object is not reported on its parent.
Option Strict On
Option Explicit On


Namespace WebServiceDettaglioErrori
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1586.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dettaglioerrori.p730.sanita.sogei.it/")>  _
    Partial Public Class datiInput
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Request for the error-detail call. It holds the PIN code, the protocol, and three
        ''' optional strings. This file is generated, and regenerating the service reference
        ''' overwrites any edits here.
        ''' </summary>
        Private pinCodeField As String
        
        ''' <summary>
        ''' Each backing field is reached only through its property. Code that writes a field
        ''' directly skips the PropertyChanged notification, while the serializer reads and writes
        ''' through the public properties.
        ''' </summary>
        Private protocolloField As String
        
        ''' <summary>
        ''' None of the string elements sets IsNullable, so a property left as Nothing is left out
        ''' of the request XML rather than sent as an empty or nil element.
        ''' </summary>
        Private opzionale1Field As String
        
        Private opzionale2Field As String
        
        ''' <summary>
        ''' The Order values 0 to 4 fix the element sequence as pinCode, protocollo, opzionale1,
        ''' opzionale2 and opzionale3. Changing an Order value or adding a property changes what
        ''' goes on the wire.
        ''' </summary>
        Private opzionale3Field As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property pinCode() As String
            Get
                Return Me.pinCodeField
            End Get
            Set
                Me.pinCodeField = value
                ' The event fires after the field is stored, so handlers read the new value. It
                ' also fires when the value is unchanged.
                Me.RaisePropertyChanged("pinCode")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property protocollo() As String
            Get
                Return Me.protocolloField
            End Get
            Set
                Me.protocolloField = value
                ' The string must match the property name exactly. If the property is renamed and
                ' this string is not, handlers that filter on the name stop reacting.
                Me.RaisePropertyChanged("protocollo")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property opzionale1() As String
            Get
                Return Me.opzionale1Field
            End Get
            Set
                Me.opzionale1Field = value
                Me.RaisePropertyChanged("opzionale1")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property opzionale2() As String
            Get
                Return Me.opzionale2Field
            End Get
            Set
                Me.opzionale2Field = value
                Me.RaisePropertyChanged("opzionale2")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property opzionale3() As String
            Get
                Return Me.opzionale3Field
            End Get
            Set
                Me.opzionale3Field = value
                Me.RaisePropertyChanged("opzionale3")
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with a hidden PropertyChangedEvent field, which RaisePropertyChanged
        ''' reads. It holds Nothing until a handler is added.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied to a local before the Nothing test. This way a handler
            ' removed on another thread between the test and the call cannot leave a Nothing
            ' delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the local copy is Nothing and the setter only stores the value.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1586.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dettaglioerrori.p730.sanita.sogei.it/")>  _
    Partial Public Class dettaglioEsitoNegativo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Negative outcome, made of a code and its description as sent by the service.
        ''' </summary>
        Private codiceField As String
        
        ''' <summary>
        ''' Serialized after codice, because of Order 1. Both elements are plain unqualified strings
        ''' with no length or format check on this side.
        ''' </summary>
        Private descrizioneField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property codice() As String
            Get
                Return Me.codiceField
            End Get
            Set
                Me.codiceField = value
                Me.RaisePropertyChanged("codice")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property descrizione() As String
            Get
                Return Me.descrizioneField
            End Get
            Set
                Me.descrizioneField = value
                Me.RaisePropertyChanged("descrizione")
            End Set
        End Property
        
        ''' <summary>
        ''' This event belongs to each dettaglioEsitoNegativo instance. It is separate from the
        ''' event of any object that holds the instance.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' This follows the same copy-then-test pattern as datiInput, so a class with no
            ' handlers pays only for the copy and the test.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1586.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dettaglioerrori.p730.sanita.sogei.it/")>  _
    Partial Public Class dettaglioEsitoPositivo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The XML carries this as base64Binary text, and the serializer turns it into raw bytes.
        ''' No text encoding is applied to these bytes.
        ''' </summary>
        Private csvField() As Byte
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary", Order:=0)>  _
        Public Property csv() As Byte()
            Get
                ' The array is returned by reference. A caller that changes its elements changes
                ' the stored bytes without any PropertyChanged being raised.
                Return Me.csvField
            End Get
            Set
                ' The array is stored without a copy. When the response has no csv element this
                ' stays Nothing, so callers must test for Nothing before reading the length. Every
                ' four base64 characters in the XML become three bytes here, so a 400-character
                ' payload with no padding yields 300 bytes.
                Me.csvField = value
                Me.RaisePropertyChanged("csv")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' As in the other classes, a change to csv notifies only handlers on this
            ' dettaglioEsitoPositivo, not on the esitiPositivi that contains it.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1586.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dettaglioerrori.p730.sanita.sogei.it/")>  _
    Partial Public Class esitiPositivi
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Positive outcome. It wraps a single dettaglioEsitoPositivo and stays Nothing when the
        ''' response has no dettagliEsito element.
        ''' </summary>
        Private dettagliEsitoField As dettaglioEsitoPositivo
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property dettagliEsito() As dettaglioEsitoPositivo
            Get
                Return Me.dettagliEsitoField
            End Get
            Set
                ' Replacing the whole dettaglioEsitoPositivo raises the event here. Setting csv on
                ' the existing child raises it only on the child.
                Me.dettagliEsitoField = value
                Me.RaisePropertyChanged("dettagliEsito")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' The same null-safe raise is used here. With no handlers attached, the setter just
            ' stores the reference.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dettaglioerrori.p730.sanita.sogei.it/")>  _
    Partial Public Class datiOutput
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property esitoChiamata As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property esitiPositivi As esitiPositivi
    End Class
    
    ''' <summary>
    ''' ConfigurationName must match the contract attribute of the endpoint element in the
    ''' application configuration. Otherwise the client constructor cannot find the endpoint named
    ''' by endpointConfigurationName.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute([Namespace]:="http://dettaglioerrori.p730.sanita.sogei.it/", ConfigurationName:="WebServiceDettaglioErrori.DettaglioErrori730")>  _
    Public Interface DettaglioErrori730
        
        ''' <summary>
        ''' The empty Action sends a blank SOAP action, and ReplyAction "*" accepts any reply
        ''' action. XmlSerializerFormat makes WCF use the XmlSerializer attributes above instead of
        ''' data-contract rules, and SupportFaults lets fault details be read with the same
        ''' serializer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>  _
        Function DettaglioErrori(ByVal datiInput As datiInput) As <System.ServiceModel.MessageParameterAttribute(Name:="datiOutput")> datiOutput
    End Interface
    
    Partial Public Class DettaglioErrori730Client
        Inherits System.ServiceModel.ClientBase(Of WebServiceDettaglioErrori.DettaglioErrori730)
        Implements WebServiceDettaglioErrori.DettaglioErrori730
        
        ''' <summary>
        ''' The configuration entry supplies the binding, and remoteAddress replaces the address
        ''' that entry would give. Both strings must be valid, or construction throws before any
        ''' call is made.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Function DettaglioErrori(ByVal datiInput As datiInput) As datiOutput Implements WebServiceDettaglioErrori.DettaglioErrori730.DettaglioErrori
            ' Channel is created and opened on first use. The call blocks until the reply arrives
            ' or the binding timeout elapses. Communication, timeout and fault exceptions reach
            ' the caller unchanged, and after a communication failure the client can be left
            ' faulted, so a new instance is needed.
            Return MyBase.Channel.DettaglioErrori(datiInput)
        End Function
    End Class
    
End Namespace
