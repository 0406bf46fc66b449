Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace QuickMastro.eu.europa.ec
    ''' <summary>SOAP client of the EU VAT-number check (checkVat operation), the web-reference proxy
    ''' the registry form calls. Its endpoint comes from My.Settings.VatCheckServiceUrl.</summary>
    <WebServiceBinding(Name:="checkVatBinding", [Namespace]:="urn:ec.europa.eu:taxud:vies:services:checkVat")>
    Public Class checkVatService
        Inherits SoapHttpClientProtocol

        Private Const TypesNs As String = "urn:ec.europa.eu:taxud:vies:services:checkVat:types"

        Public Sub New()
            MyBase.New()
            Url = Global.My.MySettings.Default.VatCheckServiceUrl
        End Sub

        ''' <summary>Asks the service about a VAT number; returns the request date and fills valid, name and address.</summary>
        <SoapDocumentMethod("", RequestNamespace:=TypesNs, ResponseNamespace:=TypesNs, Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function checkVat(ByRef countryCode As String, ByRef vatNumber As String, ByRef valid As Boolean, ByRef name As String, ByRef address As String) As <XmlElement("requestDate", DataType:="date")> Date
            Dim results() As Object = Invoke("checkVat", New Object() {countryCode, vatNumber})
            countryCode = CStr(results(1))
            vatNumber = CStr(results(2))
            valid = CBool(results(3))
            name = CStr(results(4))
            address = CStr(results(5))
            Return CDate(results(0))
        End Function
    End Class
End Namespace
