Namespace QuickMastro
    ''' <summary>The e-invoice documents AppHelpers serialises to XML (ordinary and simplified
    ''' forms); their header and body sections come with the e-invoice screens that fill them.</summary>
    Partial Public Class clsFatturaXML_Ordinaria_Write
    End Class

    Partial Public Class clsFatturaXML_Semplificata_Write
    End Class
End Namespace
