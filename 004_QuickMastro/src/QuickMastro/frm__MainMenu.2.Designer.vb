Namespace QuickMastro
Partial Class frm__MainMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents miniToolStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents _BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents _MenuStripTOP As System.Windows.Forms.MenuStrip
    Friend WithEvents InizioEsercizioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BilanciToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PianoDeiContiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CambioDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_CreazioneEsercizioPrecedente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AperturaContabileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnullareLeScrittureContabiliDiAperturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents INSERIMENTOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InserimentoDeiSaldiDiAperturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsGestioneFattnonIncassatepagateNegliAnniPrecedentiPROFESSIONISTIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrganizzazioneArchiviindiciToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreazioneAziendaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SostituzioneCodiciIVAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AzzeramentoArchiviContabiliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AzzeramentoContiClientiEFornitoriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlloDiCassaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaAziendaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _TableLayout_TOP As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnHomeMENU As CButtonLib.CButton
    Friend WithEvents _TableLayoutPanel_BottoniSx As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCompensiTerzi As CButtonLib.CButton
    Friend WithEvents btnETS As CButtonLib.CButton
    Friend WithEvents CButtonSepara2 As CButtonLib.CButton
    Friend WithEvents btnFornitori As CButtonLib.CButton
    Friend WithEvents btnUtilitaFT As CButtonLib.CButton
    Friend WithEvents btnFornitoriMagazzino As CButtonLib.CButton
    Friend WithEvents btnDocVendita As CButtonLib.CButton
    Friend WithEvents btnOrdiniPrev As CButtonLib.CButton
End Class
End Namespace
