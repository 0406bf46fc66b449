Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>Endpoint of the EU VAT-number check service (a local server in runs and tests).</summary>
        <Global.System.Configuration.ApplicationScopedSetting(), Global.System.Configuration.DefaultSettingValue("http://127.0.0.1:8085/taxud/vies/services/checkVatService")>
        Public ReadOnly Property VatCheckServiceUrl() As String
            Get
                Return CStr(Me("VatCheckServiceUrl"))
            End Get
        End Property
    End Class
End Namespace
