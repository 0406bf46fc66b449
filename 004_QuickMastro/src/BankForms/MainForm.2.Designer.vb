Namespace BankForms
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents _txtCredito_0 As mrTextbox.mrTextbox
    Public WithEvents _txtCredito_1 As mrTextbox.mrTextbox
    Public WithEvents _txtCredito_2 As mrTextbox.mrTextbox
    Public WithEvents _txtCredito_3 As mrTextbox.mrTextbox
    Public WithEvents _txtCredito_4 As mrTextbox.mrTextbox
    Public WithEvents _txtCredito_5 As mrTextbox.mrTextbox
    Public WithEvents erarioSaldo As mrTextbox.mrTextbox
    Public WithEvents txtTotA As mrTextbox.mrTextbox
    Public WithEvents txtTotB As mrTextbox.mrTextbox
    Public WithEvents erarioCodUfficio As mrTextbox.mrTextbox
    Public WithEvents erarioCodAtto As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _inpsDebito_0 As mrTextbox.mrTextbox
    Public WithEvents _inpsCredito_0 As mrTextbox.mrTextbox
    Public WithEvents _inpsDebito_1 As mrTextbox.mrTextbox
    Public WithEvents _inpsDebito_2 As mrTextbox.mrTextbox
    Public WithEvents _inpsDebito_3 As mrTextbox.mrTextbox
    Public WithEvents _inpsCredito_1 As mrTextbox.mrTextbox
    Public WithEvents _inpsCredito_2 As mrTextbox.mrTextbox
    Public WithEvents _inpsCredito_3 As mrTextbox.mrTextbox
    Public WithEvents inpsTotD As mrTextbox.mrTextbox
    Public WithEvents inpsTotC As mrTextbox.mrTextbox
    Public WithEvents inpsSaldo As mrTextbox.mrTextbox
    Public WithEvents _InpsMatricola_0 As mrTextbox.mrTextbox
    Public WithEvents _InpsDal_0 As mrTextbox.mrTextbox
    Public WithEvents _InpsDal_1 As mrTextbox.mrTextbox
    Public WithEvents _InpsDal_2 As mrTextbox.mrTextbox
    Public WithEvents _InpsDal_3 As mrTextbox.mrTextbox
    Public WithEvents _InpsAl_0 As mrTextbox.mrTextbox
    Public WithEvents _InpsAl_1 As mrTextbox.mrTextbox
    Public WithEvents _InpsAl_2 As mrTextbox.mrTextbox
    Public WithEvents _InpsAl_3 As mrTextbox.mrTextbox
    Public WithEvents _InpsMatricola_1 As mrTextbox.mrTextbox
    Public WithEvents _InpsMatricola_2 As mrTextbox.mrTextbox
    Public WithEvents _InpsMatricola_3 As mrTextbox.mrTextbox
    Public WithEvents _InpsSede_0 As mrTextbox.mrTextbox
    Public WithEvents _InpsSede_1 As mrTextbox.mrTextbox
    Public WithEvents _InpsSede_2 As mrTextbox.mrTextbox
    Public WithEvents _InpsSede_3 As mrTextbox.mrTextbox
    Public WithEvents _InpsContributo_0 As mrTextbox.mrTextbox
    Public WithEvents _InpsContributo_1 As mrTextbox.mrTextbox
    Public WithEvents _InpsContributo_2 As mrTextbox.mrTextbox
#End Region
End Class
End Namespace
