Namespace FinancialStatements
    Partial Friend Class XbrlExportForm
        Inherits System.Windows.Forms.Form

        Public WithEvents TabPage_IndiciOLD As System.Windows.Forms.TabPage
        Public WithEvents flexOrdinario As UC_FLEXGRID.UC_DataGridView
        Public WithEvents Label3 As System.Windows.Forms.Label
        Public WithEvents FrameCeeOrd As System.Windows.Forms.Panel
        Public WithEvents TabPage_Ordinario As System.Windows.Forms.TabPage
        Public WithEvents FlexNotaIntegrativa As UC_FLEXGRID.UC_DataGridView
        Public WithEvents TabPage_NotaIntegrativa As System.Windows.Forms.TabPage
        Public WithEvents SSTabCEE As System.Windows.Forms.TabControl
        Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
        Public WithEvents flexTarget As UC_FLEXGRID.UC_DataGridView
        Public WithEvents chkContiOrdine As System.Windows.Forms.CheckBox
        Public WithEvents imageUp As PictureBox
        Public WithEvents ImageNeutral As PictureBox
        Public WithEvents ImageDown As PictureBox
    End Class
End Namespace
