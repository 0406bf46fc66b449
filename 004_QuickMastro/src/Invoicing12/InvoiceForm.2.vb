' Sets up and resets an invoice entry form. The constructor builds the grids and, when the table
' opens, reads string settings from positions 1 and 2 through the Apollo API into fields before
' closing it. The reset button saves the account and three date fields, then calls
' ResetEntryState. ResetEntryState clears the form through ClearFormFields only when no blocking
' flag is set. The handler then restores the saved values, opens the account selection and focuses
' the first cell of the main grid.
Imports GemBox.Spreadsheet
Imports GemBox.Email
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers

Namespace Invoicing12
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents btnReset As System.Windows.Forms.Button
    Public WithEvents ProgressLabel4 As System.Windows.Forms.Label
    Public WithEvents ProgressLabel3 As System.Windows.Forms.Label
    Public WithEvents ProgressLabel2 As System.Windows.Forms.Label
    Public WithEvents txtDeskIVAACQ As mrTextbox.mrTextbox
    Public WithEvents txtCodIVAACQ As mrTextbox.mrTextbox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents txtDeskIVAACQ2 As mrTextbox.mrTextbox
    Public WithEvents txtCodIVAACQ2 As mrTextbox.mrTextbox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents txtDeskIVAVEN As mrTextbox.mrTextbox
    Public WithEvents txtCodIVAVEN As mrTextbox.mrTextbox
    Public WithEvents Label11 As System.Windows.Forms.Label

#Region "VARIABILI"
    '------------------------------------------------------------------------------------------------------------------
    ' Dichiarazione delle variabili del form
    '------------------------------------------------------------------------------------------------------------------
    Public SuppressSave As Boolean = False
    Private _isFirstLoad As Boolean = True
    Private CategoryName As String = ""
    Private _currencyCode As String = "" ' variabile che conserva il codice del cliente
    Private DefaultFaCode As String = ""
    ''' <summary>
    ''' An upper bound of 100 gives 101 slots, indices 0 through 100.
    ''' </summary>
    Private _rowDescriptions(100) As String
    Private SkipContoSync As Boolean = False
    Private _attachmentPath As String = ""
    Private IsLocked As Boolean = False
    Private _isConfirmed As Boolean = False
    Private _rateCodes(100) As String
    ''' <summary>
    ''' An upper bound of 4 gives five slots, indices 0 through 4.
    ''' </summary>
    Private DocumentKeys(4) As String
    Private SourceFile As String = ""
    ''' <summary>
    ''' The constructor assigns these same three values again, so a new form always starts with 2, 3
    ''' and 7.
    ''' </summary>
    Private _pageIndex As Integer = 2, _pageCount As Integer = 3, _maxRowCount As Integer = 7
    Private _canHideOnExit As Boolean = False
    Public Aborted As Boolean = False
    Public IsSilent As Boolean = False
    Private _ivaNote As String = "", _customerName As String = "", _supplierName As String = "", _documentReference As String = "", _paymentTerms As String = ""
#End Region

#Region "COSTRUTTORI"
    '------------------------------------------------------------------------------------------------------------------
    ' Costruttore
    '------------------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal context As String)
        InitializeComponent()
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)

        '-------------------------------------------------------------------------------
        ' Inizializzazione Variabili
        '-------------------------------------------------------------------------------
        ContextCode = context.Trim
        _pageIndex = 2
        _pageCount = 3
        _maxRowCount = 7
        '-------------------------------------------------------------------------------
        _isLoading = True
        InitializeGrids()

        ' The Apollo reads and the close run only when this returns True; otherwise each field
        ' keeps its prior value, so _currencyCode stays an empty string.
        If Data.BatchRunner.OpenReportAmountColumnTable("", True) = True Then
            ' Position 1 supplies seven values, and position 2 below supplies only DefaultFaCode,
            ' so the order of moves and reads matters.
            Apollo.ApolloAPI.sx_Go(1)
            DefaultSalesVatCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320724))
            DefaultVatCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320712))
            FallbackDescription = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410254))
            SourceKey = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410700))
            _currencyCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410482))
            _currencySymbol = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))
            BlankCellValue = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410504))

            Apollo.ApolloAPI.sx_Go(2)
            DefaultFaCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410266))

            'chiude transazione dati Apollo
            Apollo.ApolloAPI.sx_Close()
        End If
    End Sub
    '------------------------------------------------------------------------------------------------------------------
#End Region

#Region "FUNZIONI"
    Public Sub ResetEntryState()
        ' All three flags must be False before anything is cleared. If any flag is True, the only
        ' change is the reset of _isLoading below.
        If SkipContoSync = False And _canHideOnExit = False And IsLocked = False Then
            ClearFormFields()
            _attachmentPath = ""
            ResetScreenAndLoadCodes()
            mskProgress_1.Text = ExitStatus
            LabelVatProtocol.Text = CustomerName
            ResetForm()
            _isAnnualRef = False
        End If
        ' Runs whether or not clearing happened, so loading ends after every call.
        _isLoading = False
    End Sub

    Public Sub ClearFormFields()
        TargetFile = ""
        _exportPath = ""

        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False

        lblPartitaIVA.Text = ""
        txtCodCliente.Text = ""
        txtDeskCliente.Text = ""
        'sbianca valore relativo al numero fattura
        mskNumFT.Text = ""
        'sbiana valore conto su campo mskconto
        mskConto.Text = ""
        'sbianca valore desk conto su campo mskdeskconto
        mskDeskConto.Text = ""
        'sbianca valore relativo al totale fattura numerico
        txtTotFV.Text = ""
        'sbianca valore relativo al totale fattura alfabetico
        mskTotFattura.Text = ""
        'sbianca valore relativo all'anno di una possibile fattura di riferimento
        txtAnnoFatRif.Text = ""
        'sbianca valore relativo al calcolo dinamico del totale fattura
        btnTotaleDinamico.Text = ""
        ' Space(40) appends 40 blanks after the resource text.
        mskDeskOp.Text = Resources2.StringTable.GetString2(483188) & Space(40)
        ' Grids are rebuilt before the accrual loop below, which writes into the rows of
        ' FlexRatei.
        InitializeGrids()
        LoadFromApolloAndClose()
        mskProgress_1.Text = ExitStatus
        'carica il conto cliente sul formulario
        txtCodCliente.Text = _currencyCode
        ' Writes the registration date into column 3 and the session currency symbol into column 4
        ' of every row; an empty grid makes this a no-op.
        For i As Integer = 0 To FlexRatei.RowCount - 1
            FlexRatei.TextMatrix(i, 3) = mskDataReg.Text
            FlexRatei.TextMatrix(i, 4) = SessionState.AppState.CurrencySymbol
        Next i
        ' The checkbox is unchecked even though the rows were just refilled.
        chkRatei.Checked = False
    End Sub
#End Region

#Region "EVENTI"

    ''' <summary>
    ''' Clears the entry but keeps the account and dates, so the next invoice can reuse them.
    ''' </summary>
    Private Sub OnResetClicked(sender As Object, e As EventArgs) Handles btnReset.Click

        '-------------------------------------------------------------------------------
        ' Inizializzazione Variabili
        '-------------------------------------------------------------------------------
        Dim contoText As String = mskConto.Text
        ' These values are captured first because ClearFormFields blanks mskConto and may change
        ' the date fields through the calls it makes.
        Dim dataDocText As String = mskDataDoc.Text
        Dim dataRegText As String = mskDataReg.Text
        Dim dataIvaText As String = txtDataIVA.Text

        '-------------------------------------------------------------------------------
        ' Refresh pulsante reset form
        '-------------------------------------------------------------------------------
        ResetEntryState()

        '-------------------------------------------------------------------------------
        ' Reinserimento conto e date
        '-------------------------------------------------------------------------------
        mskConto.Text = contoText
        ' The saved values are written back even when ResetEntryState skipped clearing, so in that
        ' case they simply overwrite themselves.
        mskDataDoc.Text = dataDocText
        mskDataReg.Text = dataRegText
        txtDataIVA.Text = dataIvaText

        ' Runs after mskConto is restored, so the selection starts from the account that was
        ' entered before the reset.
        SelectContoFromDialog()

        ' Moves the current cell to row 0, column 0 before focusing, so typing starts at the
        ' grid's first cell.
        FlexFA.CurrentCell = FlexFA.Item(0, 0)

        '-------------------------------------------------------------------------------
        ' Fine
        '-------------------------------------------------------------------------------
        FlexFA.Focus()
    End Sub

#End Region

End Class
End Namespace
