Namespace AccountingTools
Partial Friend Class BankDetailsForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _Label77_95 As Label
    Public WithEvents _Label77_96 As Label
    Public WithEvents _Label88_57 As Label
    Public WithEvents _Label88_92 As Label
    Public WithEvents _Label88_93 As Label
    Public WithEvents _Label88_94 As Label
    Public WithEvents _Label88_95 As Label
    Public WithEvents _Label88_96 As Label
    Public WithEvents _Label99_57 As Label
    Public WithEvents _Label99_92 As Label
    Public WithEvents _Label99_93 As Label
    Public WithEvents _Label99_94 As Label
    Public WithEvents _Label99_95 As Label
    Public WithEvents _Label99_96 As Label
    Public WithEvents _txtCAB_1 As mrTextbox.mrTextbox
    Public WithEvents _txtABI_1 As mrTextbox.mrTextbox
    Public WithEvents _txtNumCC_1 As mrTextbox.mrTextbox
    Public WithEvents _txtIBAN_1 As mrTextbox.mrTextbox
    Public WithEvents _txtBIC_1 As mrTextbox.mrTextbox
    Public WithEvents _txtIstitutoFinanziario_1 As mrTextbox.mrTextbox
    Public WithEvents _Label8_58 As Label
    Public WithEvents _Label8_107 As Label
    Public WithEvents _Label8_106 As Label
    Public WithEvents _Label8_105 As Label
    Public WithEvents _Label8_104 As Label
    Public WithEvents _Label8_103 As Label
    Public WithEvents _FrameBanca_1 As GroupBox
    Public WithEvents _ssTabBanche_TabPage1 As TabPage
    Public WithEvents _txtCAB_2 As mrTextbox.mrTextbox
    Public WithEvents _txtABI_2 As mrTextbox.mrTextbox
    Public WithEvents _txtNumCC_2 As mrTextbox.mrTextbox
    Public WithEvents _txtIBAN_2 As mrTextbox.mrTextbox
    Public WithEvents _txtBIC_2 As mrTextbox.mrTextbox
    Public WithEvents _txtIstitutoFinanziario_2 As mrTextbox.mrTextbox
    Public WithEvents _Label8_59 As Label
    Public WithEvents _Label8_112 As Label
    Public WithEvents _Label8_111 As Label
    Public WithEvents _Label8_110 As Label
    Public WithEvents _Label8_109 As Label
    Public WithEvents _Label8_108 As Label
    Public WithEvents _FrameBanca_2 As GroupBox
    Public WithEvents _ssTabBanche_TabPage2 As TabPage
    Public WithEvents _txtCAB_3 As mrTextbox.mrTextbox
    Public WithEvents _txtABI_3 As mrTextbox.mrTextbox
    Public WithEvents _txtNumCC_3 As mrTextbox.mrTextbox
    Public WithEvents _txtIBAN_3 As mrTextbox.mrTextbox
    Public WithEvents _txtBIC_3 As mrTextbox.mrTextbox
    Public WithEvents _txtIstitutoFinanziario_3 As mrTextbox.mrTextbox
    Public WithEvents _Label8_71 As Label
    Public WithEvents _Label8_117 As Label
    Public WithEvents _Label8_116 As Label
    Public WithEvents _Label8_115 As Label
End Class
End Namespace
