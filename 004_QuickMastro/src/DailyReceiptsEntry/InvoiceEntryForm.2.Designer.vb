Namespace DailyReceiptsEntry
    Partial Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        Public WithEvents cmdAllegaIns As System.Windows.Forms.Button
        Public WithEvents frameAllegati As System.Windows.Forms.GroupBox
        Public WithEvents mskDeskConto As mrTextbox.mrTextbox
        Public WithEvents mskConto As mrTextbox.mrTextbox
        Public WithEvents lblConto As System.Windows.Forms.Label
        Public WithEvents frameClifornitore As System.Windows.Forms.GroupBox
        Public WithEvents lblPeriodoIVA As System.Windows.Forms.Label
        Public WithEvents Frame5 As System.Windows.Forms.GroupBox
        Public WithEvents Label23 As System.Windows.Forms.Label
        Public WithEvents lblTipoDoc As System.Windows.Forms.Label
        Public WithEvents Frame2 As System.Windows.Forms.GroupBox
        Public WithEvents mskProgress As System.Windows.Forms.Label
        Public WithEvents txtTypeDoc As System.Windows.Forms.Label
        Public WithEvents Label1 As System.Windows.Forms.Label
        Public WithEvents Label2 As System.Windows.Forms.Label
        Public WithEvents FrameNumProg As System.Windows.Forms.GroupBox
        Public WithEvents FrameDataIVA As System.Windows.Forms.GroupBox
        Public WithEvents cmdOK As System.Windows.Forms.Button
        Public WithEvents cmdCancel As System.Windows.Forms.Button
        Public WithEvents frameSalva As System.Windows.Forms.GroupBox
        Public WithEvents cmdAnnotazioni As System.Windows.Forms.Button
        Public WithEvents lblRegIVA As System.Windows.Forms.Label
        Public WithEvents lblReg As System.Windows.Forms.Label
        Public WithEvents lblProt As System.Windows.Forms.Label
        Public WithEvents lblProtIVA As System.Windows.Forms.Label
        Public WithEvents FrameProtIVA As System.Windows.Forms.GroupBox
    End Class
End Namespace
