Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>Address of the EU VAT-number check (QuickMastro.eu.europa.ec.checkVatService): the
        ''' stand-in stubs/ViesCheckVat on 127.0.0.1.</summary>
        <Global.System.Configuration.ApplicationScopedSetting(), Global.System.Configuration.DefaultSettingValue("http://127.0.0.1:8731/taxation_customs/vies/services/checkVatService")>
        Public ReadOnly Property QuickMastro_eu_europa_ec_checkVatService As String
            Get
                Return CStr(Me("QuickMastro_eu_europa_ec_checkVatService"))
            End Get
        End Property
    End Class
End Namespace
