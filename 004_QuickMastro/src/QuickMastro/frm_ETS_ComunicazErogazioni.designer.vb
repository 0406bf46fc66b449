Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_ETS_ComunicazErogazioni
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TP_INTESTAZIONE As System.Windows.Forms.TabPage
    Friend WithEvents TP_EROGAZIONI As System.Windows.Forms.TabPage
    Friend WithEvents TP_RIMBORSI As System.Windows.Forms.TabPage
    Friend WithEvents txtDenominazioneContrib As mrTextbox.mrTextbox
    Friend WithEvents txtCodFiscaleContrib As mrTextbox.mrTextbox
    Friend WithEvents txtComuneDocFiscale As mrTextbox.mrTextbox
    Friend WithEvents _Label8_9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents _Label8_1 As System.Windows.Forms.Label
    Friend WithEvents cmdFileEntratel As System.Windows.Forms.Button
    Friend WithEvents btnUscita As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtProtDaSostituire As mrTextbox.mrTextbox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProdocolloDaAnnullare As mrTextbox.mrTextbox
    Friend WithEvents OptInvioAnnulla As System.Windows.Forms.RadioButton
    Friend WithEvents OptInvioSosti As System.Windows.Forms.RadioButton
    Friend WithEvents OptInvioOrdi As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_TIPOLOGIA_7 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_TIPOLOGIA_6 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_TIPOLOGIA_5 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_TIPOLOGIA_4 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_TIPOLOGIA_3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_TIPOLOGIA_1 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_TIPOLOGIA_0 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Requisiti_SI As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Requisiti_NO As System.Windows.Forms.RadioButton
    Friend WithEvents txtProvDom As mrTextbox.mrTextbox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_PredDaChiInvia As System.Windows.Forms.RadioButton
    Friend WithEvents RB_PredContrib As System.Windows.Forms.RadioButton
    Friend WithEvents txtCodFiscaleIntermediario As mrTextbox.mrTextbox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FrameSel As System.Windows.Forms.GroupBox
    Friend WithEvents btnMaggioreRimborsi As System.Windows.Forms.Button
    Friend WithEvents btnMinoreRimborsi As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnDeSelezTuttiRimborsi As System.Windows.Forms.Button
    Friend WithEvents btnSelezTuttiRimborsi As System.Windows.Forms.Button
    Friend WithEvents btnDeSelezTuttiErogazioni As System.Windows.Forms.Button
    Friend WithEvents btnSelezTuttiErogazioni As System.Windows.Forms.Button
    Friend WithEvents btnDelErogazioni As System.Windows.Forms.Button
    Friend WithEvents btnRegistraErogazioni As System.Windows.Forms.Button
    Friend WithEvents btnCancellaRimborsi As System.Windows.Forms.Button
    Friend WithEvents btrRegistraRimborsi As System.Windows.Forms.Button
    Friend WithEvents btnAddRowsRimborsi As System.Windows.Forms.Button
    Friend WithEvents btnAddRowsErogati As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnMaggioreErogati As System.Windows.Forms.Button
    Friend WithEvents btnMinoreErogati As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents RB_TIPOLOGIA_2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtEmailComunicazioni As mrTextbox.mrTextbox
    Friend WithEvents Label10 As Label

    Private _erogazioniFilter As String
    Private _rimborsiFilter As String
    Private _textValue3 As String
    Private _textValue4 As String
    Private _textValue5 As String
    Private _textValue6 As String
End Class
End Namespace
