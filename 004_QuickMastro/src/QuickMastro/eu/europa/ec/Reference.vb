Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace QuickMastro.eu.europa.ec

    '''<remarks/>
    <System.Serializable(),
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:ec.europa.eu:taxud:vies:services:checkVat:types"),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")>  _
    Public Enum matchCode

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("1")>  _
        Item1 = 0

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("2")>  _
        Item2 = 1

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("3")>  _
        Item3 = 2
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub checkVatApproxCompletedEventHandler(ByVal sender As Object, ByVal e As checkVatApproxCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub checkVatCompletedEventHandler(ByVal sender As Object, ByVal e As checkVatCompletedEventArgs)

End Namespace
