Namespace DailyReceiptsEntry
    Partial Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
        Public WithEvents cmdCancella As System.Windows.Forms.Button
        Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
        Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents frameAvantiDietro As System.Windows.Forms.GroupBox
        Public WithEvents btnPrecNum As System.Windows.Forms.Button
        Public WithEvents btnNextNum As System.Windows.Forms.Button
        Public WithEvents txtDeskIVA As mrTextbox.mrTextbox
        Public WithEvents txtCodIVA As mrTextbox.mrTextbox
        Public WithEvents Label3 As System.Windows.Forms.Label
    End Class
End Namespace
