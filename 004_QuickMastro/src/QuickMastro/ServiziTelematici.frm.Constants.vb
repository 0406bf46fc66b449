Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
    ' The preview pages call the Internet Explorer-only transformNode; the browser control gets the
    ' same transform through XSLTProcessor, and the outcome stylesheet is the one fetched by root name.
    Private Const xmlTN As String = "(function(){var p=new XSLTProcessor();p.importStylesheet(activeXSL);return new XMLSerializer().serializeToString(p.transformToDocument(activeXML));})();"
    Private Const xmlChristaian As String = "NotificaDecorrenzaTermini.xslt"
End Class
End Namespace
