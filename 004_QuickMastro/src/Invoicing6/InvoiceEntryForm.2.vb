' Builds the invoice entry form for a given document type and fills the progress counters on
' request. The constructor picks a starting row index from the document type, sets up the grids
' and theme, then reads one record from the report amount column table into the form's reference,
' VAT, document, customs and address fields. RefreshProgressDisplay resets the form and shows the
' current number and the next two, unless one of three blocking flags is set.
Imports AmountTools
Imports ControlTheming
Imports Data
Imports SessionState

Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
	Inherits Form
	Public WithEvents StatusBar1 As StatusStrip
	Public WithEvents txtNumBolla As mrTextbox.mrTextbox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents frameAvantiDietro As System.Windows.Forms.GroupBox
	Public WithEvents btnPrecNum As System.Windows.Forms.Button
	Public WithEvents btnNextNum As System.Windows.Forms.Button
    Public WithEvents btnTotaleDinamico As System.Windows.Forms.Button
    Public WithEvents btnTotDogana As System.Windows.Forms.Button
    Public WithEvents chkIVADifferita As System.Windows.Forms.CheckBox
    Public WithEvents txtDeskIVAACQ As mrTextbox.mrTextbox
    Public WithEvents txtCodIVAACQ As mrTextbox.mrTextbox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents txtCodIVAACQ2 As mrTextbox.mrTextbox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents txtDeskIVAACQ2 As mrTextbox.mrTextbox
    Public WithEvents txtCodIVAACQ3 As mrTextbox.mrTextbox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents txtDeskIVAACQ3 As mrTextbox.mrTextbox
    Public SkipLedgerPrint As Boolean = False
    Dim _isFirstPass As Boolean = True
    ''' <summary>
    ''' VB arrays declared with an upper bound of 100 have 101 slots, indexed 0 to 100; the same
    ''' holds for _customsCodes.
    ''' </summary>
    Dim _aliquotaByRow(100) As String
    Dim SkipValidation2 As Boolean = False
    Dim _formatMask As String = ""
    Dim _readOnlyMode As Boolean = False
    Dim IsClosing As Boolean = False
    Dim _customsCodes(100) As String
    ''' <summary>
    ''' Four slots, indexed 0 to 3.
    ''' </summary>
    Dim ItemCodes(3) As String
    Dim AttachmentName As String = ""
    ''' <summary>
    ''' Stays 2 unless the constructor matches the document type to one of the other three
    ''' string-table entries, which give 3, 4 or 5.
    ''' </summary>
    Dim _currentRowIndex As Integer = 2
    Dim AllowOverwrite As Boolean = False
    Public HasFailed As Boolean = False
    Public IsSaveEnabled As Boolean = False
    Dim _dateFormat As String = ""
    Dim _draftDate As String = ""
    Public _isClosing As Boolean = False
    Dim _hasChanges As Boolean = True
    Dim _decimalSeparator As String = ""
    Dim _lastStatus As String = ""
    Dim LastCode As String = ""

    Public Sub New(docType As String)
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)
        DocumentType = docType
        ' Each match needs both equality and the exact trimmed length, so a type of another length
        ' keeps the current value; this first case re-sets the default of 2.
        If Trim(DocumentType) = Resources2.StringTable.GetString2(495526) And Len(Trim(DocumentType)) = 3 Then _currentRowIndex = 2
        If Trim(DocumentType) = Resources2.StringTable.GetString2(495536) And Len(Trim(DocumentType)) = 4 Then _currentRowIndex = 3
        If Trim(DocumentType) = Resources2.StringTable.GetString2(495548) And Len(Trim(DocumentType)) = 4 Then _currentRowIndex = 4
        If Trim(DocumentType) = Resources2.StringTable.GetString2(495560) And Len(Trim(DocumentType)) = 4 Then _currentRowIndex = 5
        ' Set before ConfigureGrids, so validation is suppressed while the grids are being built.
        SkipValidation = True
        ConfigureGrids()
        AppUtilities.ApplyDefaultTheme(Me, Color.White, Nothing)
        ' Only when the table opens are the fields read; otherwise they keep their declared
        ' values. sx_Go(1) positions on the first record, and sx_Close runs after the last read.
        If BatchRunner.OpenReportAmountColumnTable("", True) Then
            Apollo.ApolloAPI.sx_Go(1)
            _reference = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320724))
            _defaultVatCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320712))
            _docTypeCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410254))
            _docSeries = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410700))
            _docStatus = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))
            ' Only the two customs codes are trimmed; the other values keep any padding.
            _customsCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410420)).Trim()
            _shipmentCustomsCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410462)).Trim()
            _address = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(233752))
            _city = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320724))
            Apollo.ApolloAPI.sx_Close()
        End If
        ' The deferred-VAT checkbox stays visible only when ReportOwnerText equals the
        ' string-table entry.
        If AppState.ReportOwnerText <> Resources2.StringTable.GetString2(106) Then chkIVADifferita.Visible = False
    End Sub

    Public Sub RefreshProgressDisplay()
        ' If any of the three flags is true, the empty branch leaves the display unchanged.
        If SkipValidation2 Or AllowOverwrite Or _readOnlyMode Then
        Else
            ResetInvoiceForm()
            _formatMask = ""
            InitializeGrids()
            mskProgress_0.Text = CurrentNumber
            ' Val gives 0 for non-numeric text, so "41" shows 42 and 43 here, while an empty
            ' number shows 1 and 2, each in AppState.NumberFormat.
            mskProgress_1.Text = (Val(CurrentNumber) + 1).ToString(AppState.NumberFormat)
            mskProgress_2.Text = (Val(CurrentNumber) + 2).ToString(AppState.NumberFormat)
            VatProtocolLabel0.Text = CounterPlusOne
            VatProtocolLabel1.Text = CounterPlusTwo
            ResetInvoiceFields()
            ' Cleared last, after every field has been reset.
            IsLoading = False
        End If
    End Sub
End Class
End Namespace
