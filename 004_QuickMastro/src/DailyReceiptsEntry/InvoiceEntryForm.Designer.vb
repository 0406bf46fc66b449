Namespace DailyReceiptsEntry
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form
    #Region "Windows Form Designer generated code "
    	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
    		If Disposing Then
                If Not _components Is Nothing Then
                    _components.Dispose()
                End If
            End If
            MyBase.Dispose(Disposing)
    	End Sub
    	'Required by the Windows Form Designer
        Private _components As System.ComponentModel.IContainer
        Public _toolTip As System.Windows.Forms.ToolTip
        Public WithEvents mskTotFattura As mrTextbox.mrTextbox
        Public WithEvents mskDeskOp As mrTextbox.mrTextbox
        Public WithEvents txtAliqIVAPred As mrTextbox.mrTextbox
        Public WithEvents lblAliqIVAPred As System.Windows.Forms.Label
        Public WithEvents Label6 As System.Windows.Forms.Label
        Public WithEvents lblTotale As System.Windows.Forms.Label
        Public WithEvents frameTotFattura As System.Windows.Forms.GroupBox
        Public WithEvents cmdEraseAllegato As System.Windows.Forms.Button
        Public WithEvents cmdShowAllegato As System.Windows.Forms.Button
        Friend WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents _StatusBar1_Panel12 As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents _StatusBar1_Panel13 As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents _StatusBar1_Panel14 As System.Windows.Forms.ToolStripStatusLabel
        Friend WithEvents OptFiliale3 As System.Windows.Forms.RadioButton
        Friend WithEvents OptFiliale1 As System.Windows.Forms.RadioButton
        Friend WithEvents OptFiliale2 As System.Windows.Forms.RadioButton
        Friend WithEvents OptSedePrincipale As System.Windows.Forms.RadioButton
        Friend WithEvents chkScorporo As System.Windows.Forms.CheckBox
    #End Region 
        Public SkipPosting As Boolean
        Public ActionCode As String
        Public ProgressText As String
        Public AuxiliaryCode As String
        Public DocumentType As String
        Public ReferenceDate As String = ""
        Private _pendingText As String, _primaryVatCode As String
        Public VatCode As String
        Public AccountFlag As String
        Public AuxiliaryText As String
        Public CategoryCode As String
        Public LastKeyCode As Short
        Public HasChanges As Boolean
        Public SaveOnExit As Boolean
        Private FirstDate As String
        Private FirstColumnValue As String
        Private CurrentRow As Short
        Private IsLoading As Boolean
        Private IsBusy2 As Boolean
        Private DefaultVatCode As String
        Private DefaultCode1 As String
        Private SecondaryInfo As String
        Private PrimaryInfo As String
        Private ConfigText As String
        Private ArchivePath As String
        Private AttachmentPath As String
        Private IsEditing As Boolean
        Private AttachmentName As String
        Private _originalDate As String
        Private _sectionCode As String
        Private AccountCode As String
        Private DefaultCode2 As String
        Private _invoiceStatus As String
        Private _branch1Account As String
        Private _branch2Account As String
        Private _branch3Account As String
        Private _mainCode As String
        Private _branch1Code As String
        Private _amountText As String
        Private _branch3Code As String
        Private _mainDeskAccount As String
        Private _branch1DeskAccount As String
        Private _branch2DeskAccount As String
        Private _branch3DeskAccount As String
        Private _mainSecondaryCode As String
        Private _branch1SecondaryCode As String
        Private _branch2SecondaryCode As String
        Private _branch3SecondaryCode As String
        Private _naturaCode As String
        Private _splitPaymentText As String
        Private DeskOpCode As String
        Private LastDate As String
        Private ImportCompleted As Boolean
        Private CanDelete As Boolean
        Private IsBusy As Boolean
        Private DocumentKey As String
        Private CloseRequested As Boolean
        Private RegisterNumber As Integer
        Public _supplierName As String
        Public _supplierCode As String
        Public _issuerName As String
        Public _issuerCode As String
        Public DeskAccount As String
        Public ExemptReason As String
        Private VatRate As String
        Private ContoCode As String
    End Class
End Namespace
