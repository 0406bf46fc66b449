' Sets up an invoice form: its state flags, its fixed-size row buffers and its Load handler.
' Duplica turns an already loaded document into a new copy by giving it the number after the last
' stored record and today's date. One shared handler reads a short code from any clicked
' status-bar label and sends it to a late-bound object. On Load the form resets its flags and
' stops early while IsLoading is set. Otherwise it loads the invoice unless IsCancelMode is set,
' may show a modal currency dialog, and relabels three controls.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Shapes
Imports MigraDoc.DocumentObjectModel.Shapes.ImageSource

Imports PdfSharp.Drawing
Imports PdfSharp.Fonts

Imports GemBox.Spreadsheet

Imports Newtonsoft.Json
Imports System.IO.Compression



Namespace Invoicing9
Partial Friend Class InvoiceForm

    Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form "
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel

    Public WithEvents flexPreventivi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexOrdini As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Friend WithEvents frameBtnTools As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPageRicerca As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents btnRicercaTesto As System.Windows.Forms.Button
    Public WithEvents cmdTopRow0 As System.Windows.Forms.Button
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtTestoDaCercare As mrTextbox.mrTextbox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents txtAliqContrib As mrTextbox.mrTextbox
    Public WithEvents optContribIntegrativo As System.Windows.Forms.RadioButton
    Public WithEvents optENASARCO As System.Windows.Forms.RadioButton
    Public WithEvents txtAliqRifContrib As mrTextbox.mrTextbox
    Public WithEvents chkContriRit As System.Windows.Forms.CheckBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents chkTrattContrib As System.Windows.Forms.CheckBox
    Public WithEvents chkContrIVA As System.Windows.Forms.CheckBox
    Public WithEvents txtConsegnaPrevista As mrTextbox.mrTextbox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents txtConsegnaRichiesta As mrTextbox.mrTextbox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents txtRiferimento As mrTextbox.mrTextbox
    Friend WithEvents TabPageVettore As System.Windows.Forms.TabPage
    Friend WithEvents TabPageScadenze As System.Windows.Forms.TabPage
    Public WithEvents btnModCliente As System.Windows.Forms.Button
    Public WithEvents cmdEmptyNumero As System.Windows.Forms.Button

#End Region

    ''' <summary>
    ''' Filled from the string table when the form is constructed, before the constructor body runs.
    ''' </summary>
    Private CustomerCode As String = Resources2.StringTable.GetString2(50566)
    ''' <summary>
    ''' While True, the Load handler resets its flags and then returns before loading data, showing
    ''' the dialog or relabeling.
    ''' </summary>
    Private IsLoading As Boolean = False
    Private IsDirty As Boolean = False
    ''' <summary>
    ''' While True, the Load handler does not call LoadInvoiceData, so data already loaded is kept.
    ''' </summary>
    Private IsCancelMode As Boolean = False
    Public ActionCode As String = ""
    Private IsConfirmed As Boolean = False
    Private HasDefaultListino As Boolean = False
    Public FormattedNumber As String = ""
    Private ClientNote As String = ""
    Private IsEanMode As Boolean = False
    Private ArticleFilter As String = ""
    Private SavedInvoiceId As String = ""
    Private IsAddingRow As Boolean = False
    Private AttachmentName As String = ""
    Private CurrentRowKey As String = ""
    ''' <summary>
    ''' VB bounds are upper limits, so this holds 151 by 11 entries and PriceRows below holds 1481
    ''' by 4.
    ''' </summary>
    Private ArticleRows(150, 10) As String
    Private PriceRows(1480, 3) As String
    Public SearchMode As Integer = 1
    Private ArticleCodes(3000) As String
    Private DescriptionList(300) As String
    Private UnitList(300) As String
    Private QuantityList(300) As String
    Private DiscountList(300) As String
    Private PriceList(300) As String
    Private TaxList(300) As String
    ''' <summary>
    ''' Every array here declared with bound 1480 holds 1481 entries, indexed 0 to 1480.
    ''' </summary>
    Private _invoiceRows(1480) As Accounting.RecordExporter.StringLayoutTwo
    Private AmountList(1480) As Decimal
    Private PackageCounts(1480) As Short
    Private _paymentCodes(1480) As String
    Private ReferenceCodes(1480) As String
    Private NoteLines(3000) As String
    Private MatrixValues(6, 100) As String
    Private LastDocumentNumber As String = ""
    ''' <summary>
    ''' Starts at -1, below every valid array index.
    ''' </summary>
    Private LastRowIndex As Integer = -1
    Private LineCodes(1480) As String
    Private LineDescriptions(1480) As String
    Private LineUnits(1480) As String
    Private LineQuantities(1480) As String
    Private IsCancelledExit As Boolean = False
    Private IsClosing As Boolean = False
    Private IsSaving As Boolean = False

#Region "Operazioni di startup"

#Region "Init Form"

    ' As Invoicing10's Duplica: SetModCancella loads the document, then buttons, number (last record's + 1)
    ' and date switch to a new copy. The delete-mode flag stays set, so Load keeps the loaded copy.
    Public Function Duplica() As Boolean
        ' If SetModCancella fails, the function exits returning the Boolean default False, and
        ' nothing below runs.
        If Not SetModCancella() Then Exit Function
        cmdCancella.Visible = False
        cmdInsFattura.Visible = True
        StatusBar1.Items(7).Text = ""
        ' SearchMode picks which of four scans opens the data. Any other value runs no scan, but
        ' the lines after the Select still run.
        Select Case SearchMode
            Case 1
                Data.BatchRunner.RunTertiaryScanWithRetry("", True)
            Case 2
                Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
            Case 3
                Data.BatchRunner.RunQuinaryScanWithRetry("", True)
            Case 4
                Data.BatchRunner.RunSenaryScanWithRetry("", True)
        End Select
        ' Reads the number field of the last record and adds one. For example Val("41") gives 41,
        ' so the new number is 42, formatted with a string-table pattern. A blank or non-numeric
        ' field gives Val 0, so the number becomes 1.
        Apollo.ApolloAPI.sx_GoBottom()
        InvoiceNumberBox.Text = (Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))) + 1).ToString(StringTable.GetString2(894))
        Apollo.ApolloAPI.sx_Close()
        ' The date is built from Now's parts in day/month/year order with slash separators,
        ' whatever the machine's culture.
        txtDataDoc.Text = Now.Day.ToString(FORMATONR3) & "/" & Now.Month.ToString(FORMATONR3) & "/" & Now.Year.ToString(FORMATONR5)
        ' Reached only when SetModCancella succeeded.
        Duplica = True
    End Function
#End Region

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    ''' <summary>
    ''' One handler serves all eleven status-bar labels; the clicked label is taken from sender.
    ''' </summary>
    Private Sub StatusLabelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click, _StatusBar1_Panel11.Click
        Dim o As ToolStripStatusLabel = CType(sender, ToolStripStatusLabel)

        Dim oWIN As Object
        Dim cOPEN As Object

        oWIN = CreateObject(Resources2.StringTable.GetString2(87654))

        ' Three spaces are appended before the first three characters are taken, so short texts
        ' still give a three-character code. For example "f" becomes "F  ".
        cOPEN = UCase(Mid(o.Text.Trim & Space(3), 1, 3))
        ' An exact match calls the method named in the string table on the late-bound object, with
        ' a fixed argument.
        If cOPEN = Resources2.StringTable.GetString2(87684) Then
            CallByName(oWIN, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87714))
        End If
        ' The second test is independent of the first. It needs the first character to match a
        ' string-table entry and characters two and three to be a positive number. For example
        ' "x12" gives Val("12") = 12 and passes, while a blank tail gives 0 and fails.
        If Mid(cOPEN, 1, 1) = Resources2.StringTable.GetString2(330) And Val(Mid(cOPEN, 2, 2)) > 0 Then
            ' The argument wraps the trimmed three-character code between a string-table prefix
            ' and suffix.
            CallByName(oWIN, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87728) & Trim(cOPEN) & Resources2.StringTable.GetString2(87734))
        End If
    End Sub


#Region "FormLoaded"
    Private Sub FormLoaded(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The title ends with the SearchMode number, so each mode shows a distinct caption.
        Me.Text = Resources2.StringTable.GetString2(223566) & SearchMode.ToString
        ' These resets and the timestamp happen before the IsLoading check, so they apply even
        ' when Load returns early.
        IsEditingRow = False
        IsSplitPaymentEnabled = False


        SessionState.AppState.LastRunStamp = SessionState.AppState.CurrentDateTimeText
        HasSpecialTax = False
        If IsLoading = True Then
            Exit Sub
        End If

        If IsCancelMode = False Then
            LoadInvoiceData()
        End If


        ' ShowDialog blocks until the dialog closes. It is seeded with the current value and ISO
        ' code, and its text boxes are copied back afterwards, so any edit made there replaces the
        ' form's values.
        If IsPrintEnabled = True Then
            Dim oGestValore As New CashChangeForm.CashChangeDialog
            With oGestValore
                .ChannelIndex = SearchMode
                .EnteredValue = txtChange_Val.Text
                .txtChange_Val.Text = txtChange_Val.Text
                .txtChange_ISO.Text = txtChange_ISO.Text
                .ShowDialog()
                txtChange_Val.Text = .txtChange_Val.Text
                txtChange_ISO.Text = .txtChange_ISO.Text
                .Close()
                .Dispose()
            End With

        End If

        '-Rinomina label
        optFattura.Text = Resources2.StringTable.GetString2(223468)
        ' Relabeling happens last, after any data load or dialog, with captions taken from the
        ' string table.
        optNota.Text = Resources2.StringTable.GetString2(223456)
        cmdInsFattura.Text = Resources2.StringTable.GetString2(223630)

    End Sub


#End Region

End Class
End Namespace
