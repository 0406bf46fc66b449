Namespace VatDesk
Partial Class VatDeskForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

    Public WithEvents txtCodManPropri1 As mrTextbox.mrTextbox
    Public WithEvents txtCodManPropri2 As mrTextbox.mrTextbox
    Public WithEvents txtAliqDeduz As mrTextbox.mrTextbox
    Public WithEvents txtTotImmMat As mrTextbox.mrTextbox
    Public WithEvents txtAliqIndMan1 As mrTextbox.mrTextbox
    Public WithEvents txtAliqIndMan2 As mrTextbox.mrTextbox
    Public WithEvents lblImmobilizzazioni As System.Windows.Forms.Label
    Public WithEvents _Label2_10 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents _Label2_11 As System.Windows.Forms.Label
    Public WithEvents lblTotImmMat As System.Windows.Forms.Label
    Public WithEvents _Label5_6 As System.Windows.Forms.Label
    Public WithEvents _Label5_0 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents _Label5_1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents lblINCASSIA3 As System.Windows.Forms.TextBox
    Public WithEvents lblINCASSID3 As System.Windows.Forms.TextBox
    Public WithEvents lblINCASSIA2 As System.Windows.Forms.TextBox
    Public WithEvents lblINCASSID2 As System.Windows.Forms.TextBox
    Public WithEvents lblINCASSIA1 As System.Windows.Forms.TextBox
    Public WithEvents lblINCASSID1 As System.Windows.Forms.TextBox
    Public WithEvents lblINCASSIA As System.Windows.Forms.TextBox
    Public WithEvents lblINCASSID As System.Windows.Forms.TextBox
    Public WithEvents txtINCASSID As mrTextbox.mrTextbox
    Public WithEvents txtINCASSIA As mrTextbox.mrTextbox
    Public WithEvents txtINCASSID1 As mrTextbox.mrTextbox
    Public WithEvents txtINCASSIA1 As mrTextbox.mrTextbox
    Public WithEvents txtINCASSID2 As mrTextbox.mrTextbox
    Public WithEvents txtINCASSIA2 As mrTextbox.mrTextbox
    Public WithEvents txtINCASSID3 As mrTextbox.mrTextbox
    Public WithEvents txtINCASSIA3 As mrTextbox.mrTextbox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents _Label2_26 As System.Windows.Forms.Label
    Public WithEvents _Label2_25 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents _Label2_24 As System.Windows.Forms.Label
    Public WithEvents _Label2_23 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents _Label2_22 As System.Windows.Forms.Label
    Public WithEvents _Label2_21 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
#End Region

End Class
End Namespace
