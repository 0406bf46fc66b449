Namespace Activation
''' <summary>The company's registry codes the ASL send puts on its command line (empty until set; the caller sends "0" then).</summary>
Public Module CodiciOve
    Public CodMinisteriale As String = ""
End Module
End Namespace
