Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents FirstLabel As System.Windows.Forms.Label
    Public WithEvents SecondLabel As System.Windows.Forms.Label
    Public WithEvents ProgressiveNumberFrame As System.Windows.Forms.GroupBox
    Public WithEvents ExcludeCompetenceCheckBox As System.Windows.Forms.CheckBox
    Public WithEvents txtDataIVA As mrTextbox.mrTextbox
    Public WithEvents VatLabel As System.Windows.Forms.Label
    Public WithEvents VatDataFrame As System.Windows.Forms.GroupBox
    Public WithEvents FirstTabPage As System.Windows.Forms.TabPage
    Public WithEvents SecondTabPage As System.Windows.Forms.TabPage
    Public WithEvents MainTabControl As System.Windows.Forms.TabControl
    Public WithEvents SaveDeliveryNoteButton As System.Windows.Forms.Button
    Public WithEvents OkButton As System.Windows.Forms.Button
    Public WithEvents CancelButton As System.Windows.Forms.Button
    Public WithEvents SaveFrame As System.Windows.Forms.GroupBox
    Public WithEvents NotesButton As System.Windows.Forms.Button
    Public WithEvents FourteenthLabel As System.Windows.Forms.Label
    Public WithEvents ThirteenthLabel As System.Windows.Forms.Label
    Public WithEvents SideFrame As System.Windows.Forms.GroupBox
    Public WithEvents ReferenceInvoiceYearText As mrTextbox.mrTextbox
    Public WithEvents ReferenceYearLabel As System.Windows.Forms.Label
    Public WithEvents ListFrame As System.Windows.Forms.GroupBox
    Public WithEvents BarcodeFileButton As System.Windows.Forms.Button
    Public WithEvents WebCamButton As System.Windows.Forms.Button
    Public WithEvents VatRegisterLabel As System.Windows.Forms.Label
    Public WithEvents RegisterLabel As System.Windows.Forms.Label
    Public WithEvents ProtocolLabel As System.Windows.Forms.Label
    Public WithEvents VatProtocolLabel As System.Windows.Forms.Label
    Public WithEvents VatProtocolFrame As System.Windows.Forms.GroupBox
    Public WithEvents MessageLabel As System.Windows.Forms.Label
End Class
End Namespace
