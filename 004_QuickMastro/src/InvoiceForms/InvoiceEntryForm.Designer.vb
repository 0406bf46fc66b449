Namespace InvoiceForms
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents cmdShowFTE As System.Windows.Forms.Button
    Public WithEvents chkIVADiCassa As System.Windows.Forms.CheckBox
    Public WithEvents mskTotFattura As mrTextbox.mrTextbox
    Public WithEvents mskDeskOp As mrTextbox.mrTextbox
    Public WithEvents mskCee As mrTextbox.mrTextbox
    Public WithEvents mskNumFT As mrTextbox.mrTextbox
    Public WithEvents txtRitAcconto As mrTextbox.mrTextbox
    Public WithEvents txtAltreRitenute As mrTextbox.mrTextbox
    Public WithEvents txtImpSoggRitenuta As mrTextbox.mrTextbox
    Public WithEvents lblImpSoggRit As System.Windows.Forms.Label
    Public WithEvents lblAltreRitenute As System.Windows.Forms.Label
    Public WithEvents lblRitAcconto As System.Windows.Forms.Label
    Public WithEvents lblCee As System.Windows.Forms.Label
    Public WithEvents lblNFat As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents lblTotale As System.Windows.Forms.Label
    Public WithEvents frameTotFattura As System.Windows.Forms.GroupBox
    Public WithEvents cmdEraseAllegato As System.Windows.Forms.Button
    Public WithEvents cmdShowAllegato As System.Windows.Forms.Button
    Public WithEvents cmdAllegaIns As System.Windows.Forms.Button
    Public WithEvents frameAllegati As System.Windows.Forms.GroupBox
    Public WithEvents cmdLastConto As System.Windows.Forms.Button
    Public WithEvents cmdNewCliente As System.Windows.Forms.Button
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox
    Public WithEvents mskConto As mrTextbox.mrTextbox
    Public WithEvents lblPrecFT As System.Windows.Forms.Label
    Public WithEvents lblPartitaIVA As System.Windows.Forms.Label
    Public WithEvents lblConto As System.Windows.Forms.Label
    Public WithEvents frameClifornitore As System.Windows.Forms.GroupBox
    Public WithEvents mskDataDoc As mrTextbox.mrTextbox
    Public WithEvents mskDataReg As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents FrameData As System.Windows.Forms.GroupBox
    Public WithEvents lblPeriodoIVA As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents lblTipoDoc As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdAddRecord As System.Windows.Forms.Button
    Public WithEvents mskProgress As System.Windows.Forms.Label
    Public WithEvents txtTypeDoc As System.Windows.Forms.Label
End Class
End Namespace
