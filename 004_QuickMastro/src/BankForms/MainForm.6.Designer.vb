Namespace BankForms
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents inailCodice As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents inailCredito As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents inailDebito As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents inailNumero As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents inailRiferimento As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents inpsCredito As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents inpsDebito As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents regioniAnno As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents regioniCodice As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents regioniCredito As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents regioniDebito As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents regioniRateazione As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents regioniTributo As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtAnno As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtCodTrib As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtCredito As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtDebito As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtRate As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
End Class
End Namespace
