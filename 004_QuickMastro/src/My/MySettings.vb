Namespace My
    ''' <summary>The program's settings; no setting is read or written, so it holds none.</summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
    End Class

    ''' <summary>Number masks of the receipt export: the integer part it joins with its decimals
    ''' ("0" &amp; ".00"), and the culture's decimal separator it turns into ".".</summary>
    <HideModuleName>
    Friend Module NumberMasks
        Friend ReadOnly number_galnoza As String = "0"
        Friend ReadOnly numdec As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    End Module
End Namespace
