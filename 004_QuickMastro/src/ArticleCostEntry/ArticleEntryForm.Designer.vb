Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents lblHelpDecimale1 As System.Windows.Forms.Label
    Public WithEvents FrameHelp As System.Windows.Forms.GroupBox
    Public WithEvents cmbListino As System.Windows.Forms.ComboBox
    Public WithEvents txtImporto As mrTextbox.mrTextbox
    Public WithEvents txtCodConta As mrTextbox.mrTextbox
    Public WithEvents txtDeskConta As mrTextbox.mrTextbox
    Public WithEvents txtUnitaMisura As mrTextbox.mrTextbox
    Public WithEvents txtaliquota As mrTextbox.mrTextbox
    Public WithEvents txtCodEAN As mrTextbox.mrTextbox
    Public WithEvents txtCodCosto As mrTextbox.mrTextbox
    Public WithEvents txtDeskCosto As mrTextbox.mrTextbox
    Public WithEvents txtColli As mrTextbox.mrTextbox
    Public WithEvents txtPesoLordo As mrTextbox.mrTextbox
    Public WithEvents txtSottoscorta As mrTextbox.mrTextbox
    Public WithEvents txtPesoNetto As mrTextbox.mrTextbox
    Public WithEvents txtPezzi As mrTextbox.mrTextbox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents FramePrezzi As System.Windows.Forms.Panel
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents FlexInsDesk As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtCodArticolo As mrTextbox.mrTextbox
    Public WithEvents chkSoloDescrittivo As System.Windows.Forms.CheckBox
    Public WithEvents LabelDescrArticoli As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents frmDetails As System.Windows.Forms.GroupBox
    Public WithEvents chkSoloGiacNegativa As System.Windows.Forms.CheckBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdMultiAggiorna As System.Windows.Forms.Button
    Public WithEvents cmdGiacenze As System.Windows.Forms.Button
End Class
End Namespace
