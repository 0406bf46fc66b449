' The SOAP client of the EU VAT-number check (checkVat) that this web reference lacked. Its address
' comes from the setting QuickMastro_eu_europa_ec_checkVatService (127.0.0.1, where stubs/ViesCheckVat answers).
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace QuickMastro.eu.europa.ec

    <WebServiceBinding(Name:="checkVatBinding", [Namespace]:="urn:ec.europa.eu:taxud:vies:services:checkVat")>
    Public Class checkVatService
        Inherits SoapHttpClientProtocol

        Public Sub New()
            Url = My.MySettings.Default.QuickMastro_eu_europa_ec_checkVatService
        End Sub

        ''' <summary>Asks whether countryCode+vatNumber is a registered VAT number; returns the date of the
        ''' answer, with the trader's name and address.</summary>
        <SoapDocumentMethod("", RequestNamespace:="urn:ec.europa.eu:taxud:vies:services:checkVat:types", ResponseNamespace:="urn:ec.europa.eu:taxud:vies:services:checkVat:types", Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function checkVat(ByRef countryCode As String, ByRef vatNumber As String, <Runtime.InteropServices.Out()> ByRef valid As Boolean, <Runtime.InteropServices.Out()> ByRef name As String, <Runtime.InteropServices.Out()> ByRef address As String) As <XmlElement("requestDate", DataType:="date")> Date
            Dim results() As Object = Invoke("checkVat", New Object() {countryCode, vatNumber})
            countryCode = CStr(results(1))
            vatNumber = CStr(results(2))
            valid = CBool(results(3))
            name = CStr(results(4))
            address = CStr(results(5))
            Return CDate(results(0))
        End Function
    End Class

    Public Class checkVatCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(e As Exception, cancelled As Boolean, state As Object)
            MyBase.New(e, cancelled, state)
        End Sub
    End Class

    Public Class checkVatApproxCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(e As Exception, cancelled As Boolean, state As Object)
            MyBase.New(e, cancelled, state)
        End Sub
    End Class
End Namespace
