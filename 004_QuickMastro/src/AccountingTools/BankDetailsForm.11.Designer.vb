Namespace AccountingTools
Partial Class BankDetailsForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtRappLegale As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtNumCC As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtIstitutoFinanziario As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtProgAcqIVA As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtProgIncassiIVA As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtProgVenIVA As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
End Class
End Namespace
