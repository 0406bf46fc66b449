' Declares the controls of the settings form as WithEvents fields, plus a few plain integer and
' string fields. The list grids hold what Registra writes to the catalogue, and each numbered
' e-mail grid pairs with the subject box of the same number as one of five templates. The mail
' text boxes and checkboxes feed the two mail-settings records. dgModelloRic is the receipt layout
' that SetGrigliaRic shapes and Registra writes out as semicolon-separated lines. The class is
' partial, and SetGrigliaRic and Registra are among its other members.
Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ETS_Configura
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control here is declared WithEvents so that Handles clauses can bind to it. Assigning
    ''' another control to one of these fields moves its handlers from the old instance to the new
    ''' one, and setting a field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents TabControlMenu As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents Label21 As Label
    Friend WithEvents txtIniAnno As mrTextbox.mrTextbox
    Friend WithEvents Label22 As Label
    Friend WithEvents txtFineAnno As mrTextbox.mrTextbox
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal held within Minimum..Maximum. Assigning a value outside
    ''' that range in code throws ArgumentOutOfRangeException rather than clamping it, and the same
    ''' applies to NumUD1 and GiorniScadenzeNUD.
    ''' </summary>
    Friend WithEvents NumUD2 As NumericUpDown
    Friend WithEvents Label24 As Label
    Friend WithEvents NumUD1 As NumericUpDown
    Friend WithEvents Label23 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtIniTessere As mrTextbox.mrTextbox
    Friend WithEvents btnSalva As CButtonLib.CButton
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Label3 As Label
    ''' <summary>
    ''' Registra reads columns 1 to 7 of this grid: code, description, amount, three further values
    ''' and, in column 7, a payment-method entry of which only the code part is kept.
    ''' </summary>
    Friend WithEvents gridListaAbbonamenti As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents Label4 As Label
    ''' <summary>
    ''' Like gridProfessioni, gridSponsor, gridAltri and gridCariche, this grid has only column 1
    ''' (code) and column 2 (description) saved, and rows with a blank description are dropped.
    ''' </summary>
    Friend WithEvents gridIstruttori As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents Label7 As Label
    Friend WithEvents gridAltri As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label6 As Label
    Friend WithEvents gridSponsor As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents gridProfessioni As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents PB_Delete As PictureBox
    Friend WithEvents Label9 As Label
    ''' <summary>
    ''' Saved with an amount from column 3 plus columns 4 and 5; the amount text goes through Amount
    ''' before it is stored.
    ''' </summary>
    Friend WithEvents gridModPagamento As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label10 As Label
    Friend WithEvents TabPageConfigEmail As TabPage
    Friend WithEvents GB_EMAIL_SETTINGS As GroupBox
    Friend WithEvents chkRicevuta As CheckBox
    ''' <summary>
    ''' Stored in mail record 2 as a string-table marker when ticked and as empty text when not;
    ''' chkRicevuta is stored the same way.
    ''' </summary>
    Friend WithEvents chkSmtpSSL As CheckBox
    Friend WithEvents Label18 As Label
    ''' <summary>
    ''' The password is the one mail value saved untrimmed, and it passes through EncodeWithMapper
    ''' before storage.
    ''' </summary>
    Friend WithEvents txtPassWordEmail As mrTextbox.mrTextbox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtLoginEmail As mrTextbox.mrTextbox
    Friend WithEvents Label16 As Label
    ''' <summary>
    ''' The port, SSL flag and receipt flag in record 2 reuse the field keys that record 1 uses for
    ''' server, password and login.
    ''' </summary>
    Friend WithEvents txtPortaSMTP As mrTextbox.mrTextbox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtSMTPSVR As mrTextbox.mrTextbox
    Friend WithEvents Label14 As Label
    ''' <summary>
    ''' Sender, server, login and password are written to mail record 1.
    ''' </summary>
    Friend WithEvents txtEmailMittente As mrTextbox.mrTextbox
    Friend WithEvents GB_EMAIL_SCADE As GroupBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents GiorniScadenzeNUD As NumericUpDown
    Friend WithEvents Label27 As Label
    Friend WithEvents tabEmailPred As TabControl
    Friend WithEvents TabPage6 As TabPage
    ''' <summary>
    ''' Template slot 1: column 0 of each row becomes one line of the body, joined with CRLF, and
    ''' txtOggEmail_1 is its subject. Grids 2 to 5 map to slots 2 to 5 in the same way.
    ''' </summary>
    Friend WithEvents gridEmail_1 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtOggEmail_1 As mrTextbox.mrTextbox
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents TabPage8 As TabPage
    Friend WithEvents TabPage9 As TabPage
    Friend WithEvents TabPage10 As TabPage
    Friend WithEvents gridEmail_2 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents txtOggEmail_2 As mrTextbox.mrTextbox
    Friend WithEvents gridEmail_3 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents txtOggEmail_3 As mrTextbox.mrTextbox
    Friend WithEvents gridEmail_4 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label32 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents txtOggEmail_4 As mrTextbox.mrTextbox
    Friend WithEvents gridEmail_5 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents txtOggEmail_5 As mrTextbox.mrTextbox
    Friend WithEvents Label37 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents txtDurataIscrizioneSoci As mrTextbox.mrTextbox
    Friend WithEvents Label38 As Label
    Friend WithEvents txtDurataIscrizioneTesserati As mrTextbox.mrTextbox
    Friend WithEvents GroupBox1 As GroupBox
    ''' <summary>
    ''' RB_ASD, rb_ODV, RB_APS and RB_ONG clear each other automatically only while they share one
    ''' parent container. If one is moved into a different GroupBox, two of them can stay checked at
    ''' the same time.
    ''' </summary>
    Friend WithEvents RB_ASD As RadioButton
    Friend WithEvents rb_ODV As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TabPageSociTes As TabPage
    Friend WithEvents Label8 As Label
    ''' <summary>
    ''' Rows of gridTesserati and gridSoci are saved with an amount from column 3 and a further
    ''' value from column 4.
    ''' </summary>
    Friend WithEvents gridTesserati As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label5 As Label
    Friend WithEvents gridSoci As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label39 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents txtSerialeRic As mrTextbox.mrTextbox
    Friend WithEvents Label42 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents txtIniRicevute As mrTextbox.mrTextbox
    Friend WithEvents Label45 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents txtHeadRicevuta4 As mrTextbox.mrTextbox
    Friend WithEvents txtHeadRicevuta3 As mrTextbox.mrTextbox
    Friend WithEvents txtHeadRicevuta2 As mrTextbox.mrTextbox
    Friend WithEvents Label41 As Label
    Friend WithEvents txtHeadRicevuta1 As mrTextbox.mrTextbox
    Friend WithEvents Label44 As Label
    ''' <summary>
    ''' Saved under the same string-table kind that frm_ETS_Cariche tests when it fills its type
    ''' combo.
    ''' </summary>
    Friend WithEvents gridCariche As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents RB_APS As RadioButton
    Friend WithEvents txtCodIdUnivocoASD As mrTextbox.mrTextbox
    Friend WithEvents Label46 As Label
    Friend WithEvents RB_ONG As RadioButton
    Friend WithEvents Label47 As Label
    ''' <summary>
    ''' SetGrigliaRic sets six columns here (field, text, X, Y, font, withholding flag). Registra
    ''' writes the header line first, then one line per row with the cells trimmed and joined by
    ''' semicolons.
    ''' </summary>
    Friend WithEvents dgModelloRic As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents cmdResetModRic As CButtonLib.CButton
    Friend WithEvents txtModRicSel As mrTextbox.mrTextbox
    Friend WithEvents btnSelImgModRic As CButtonLib.CButton
    Friend WithEvents btnExit As CButtonLib.CButton

    ''' <summary>
    ''' These plain fields carry no WithEvents, so reassigning them never hooks or unhooks any event
    ''' handler.
    ''' </summary>
    Private _pendingCount As Integer
    Private _paymentPropagateColumn As Integer
    Private _maxRows As Integer
    Private _instructorPropagateColumn As Integer
    Private _memberPropagateColumn As Integer
    Private _pageSize As Integer
    Private _cardholderPropagateColumn As Integer
    Private _otherPropagateColumn As Integer
    Private _chargePropagateColumn As String
End Class
End Namespace
