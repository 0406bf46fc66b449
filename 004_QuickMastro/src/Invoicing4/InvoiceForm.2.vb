' Partial invoice-entry form that holds the document's working state in fields and fixed-size
' arrays and reacts to status-bar clicks, form load, the two VAT checkboxes and the price-list
' combo. Duplica depends on SetModCancella having loaded a document. It then reads the last record
' of the table chosen by ModeIndex to number the copy. The Load handler reads IsViewOnly,
' IsDeleteMode, _hasDecimalAmounts and RecordLimit, so callers must set these before showing the
' form. The two checkbox handlers uncheck each other and both end in RecalculateTotals.
Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Public WithEvents flexPreventivi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexOrdini As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents btnRicercaTesto As System.Windows.Forms.Button
    Public WithEvents cmdTopRow0 As System.Windows.Forms.Button
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtTestoDaCercare As mrTextbox.mrTextbox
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
    Public WithEvents btnAllegatoTesto As System.Windows.Forms.Button
    Public WithEvents btnModCliente As System.Windows.Forms.Button
    Public WithEvents cmdEmptyNumero As System.Windows.Forms.Button
#End Region

    Public CurrentDocumentNumber As String = Resources2.StringTable.GetString2(54286)
    Private _isDirty As Boolean = False
    Public HasWithholding As Boolean = False
    Public IsViewOnly As Boolean = False
    Public IsInsertMode As Boolean = False
    Public ClientName As String = ""
    Public IsAttachmentPending As Boolean = False
    Public IsPriceListEnabled As Boolean = False
    Private _selectedFilter As String = ""
    Private _lastPaymentCode As String = ""
    Private _attachmentPath As String = ""
    Private _draftDate As String = ""
    Private _attachmentRemoved As Boolean = False
    Public AttachmentFile As String = ""
    ''' <summary>
    ''' VB upper bounds are inclusive, so this holds 151 rows by 11 columns; the arrays sized 1480
    ''' below hold 1481 entries each.
    ''' </summary>
    Public RecipientRows(150, 10) As String
    Private _lineDetails(1480, 3) As String
    ''' <summary>
    ''' Defaults to 1. It picks the table Duplica opens (1 to 4), is appended to the form title, and
    ''' is passed to the change dialog as ChannelIndex.
    ''' </summary>
    Public ModeIndex As Integer = 1
    Private _articleCodes(3000) As String
    Public ColumnNames(300) As String
    Private _installmentDates(300) As String
    Public ColumnValues(300) As String
    Public ColumnKeys(300) As String
    Public ReferenceNumbers(300) As String
    Public ReferenceSeries(300) As String
    Private _invoiceRows(1480) As Accounting.RecordExporter.StringLayoutTwo
    Private _amounts(1480) As Decimal
    Private _quantities(1480) As Short
    Private DatiArticoliRiga(1480, 3) As String
    Public PaymentCodes(1480) As String
    Public PaymentNames(1480) As String
    Private _lineCodes(3000) As String
    Private _vatTable(6, 100) As String
    Public CurrentRecordKey As String = ""
    Public ExitCode As Integer = -1
    Public IsCancelled As Boolean = False
    Private _isLoadingAttachments As Boolean = False
    Private _originalCellText As String = ""
    Private _isDocumentLocked As Boolean = False

    ' As Invoicing10's Duplica: SetModCancella loads the document, then buttons, number (last record's + 1)
    ' and date switch to a new copy. The delete-mode flag stays set, so Load keeps the loaded copy.
    Public Function Duplica() As Boolean
        ' On failure the function returns its default False before any control changes.
        If Not SetModCancella() Then Exit Function
        cmdCancella.Visible = False
        cmdInsFattura.Visible = True
        StatusBar1.Items(7).Text = ""
        ' A ModeIndex outside 1–4 opens no table here, yet the three Apollo calls below still run.
        Select Case ModeIndex
            Case 1
                Data.BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                Data.BatchRunner.AcquireOrderLock("")
            Case 3
                Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                Data.BatchRunner.RunScanSequence("", True)
        End Select
        ' The cursor goes to the last record before the field is read, and the table is closed
        ' right after reading.
        Apollo.ApolloAPI.sx_GoBottom()
        ' Val reads only leading digits, so a stored "00041" gives 41 and the new number is 42
        ' before formatting; text with no leading digits gives 0, so the number becomes 1.
        _txtNumFT.Text = (Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))) + 1).ToString(StringTable.GetString2(894))
        Apollo.ApolloAPI.sx_Close()
        txtDataDoc.Text = Now.Day.ToString(FORMATONR3) & "/" & Now.Month.ToString(FORMATONR3) & "/" & Now.Year.ToString(FORMATONR5)
        ' True is returned only once every step has run.
        Duplica = True
    End Function

    Public Sub New()
        InitializeComponent()
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    ''' <summary>
    ''' Shared handler for all eleven status-bar labels, which checks the label text against two
    ''' rules before making a late-bound call.
    ''' </summary>
    Private Sub OnStatusLabelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click, _StatusBar1_Panel11.Click
        Dim statusLabel As ToolStripStatusLabel = CType(sender, ToolStripStatusLabel)
        Dim keyName As Object
        ' The object is created on every click, even when neither rule below matches.
        Dim shell As Object = CreateObject(Resources2.StringTable.GetString2(87654), "")
        ' Padding with three spaces before taking three characters keeps the key three long for
        ' short text, so "ab" becomes "AB ".
        keyName = UCase(Mid(statusLabel.Text.Trim() & Space(3), 1, 3))
        If keyName = Resources2.StringTable.GetString2(87684) Then CallByName(shell, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87714))
        ' Val stops at the first non-digit, so a key such as "x12" yields 12 and passes, while "x
        ' " yields 0 and fails.
        If Mid(CStr(keyName), 1, 1) = Resources2.StringTable.GetString2(330) And Val(Mid(CStr(keyName), 2, 2)) > 0 Then CallByName(shell, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87728) & Trim(CStr(keyName)) & Resources2.StringTable.GetString2(87734))
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowAllRows = False
        SessionState.AppState.LastRunStamp = SessionState.AppState.CurrentDateTimeText
        IsReverseCharge = False
        Me.Text = Resources2.StringTable.GetString2(87740) & ModeIndex.ToString()
        ' In view-only mode the load does nothing more: no initialization, no change dialog and no
        ' caption changes.
        If IsViewOnly Then
        Else
            ' A document loaded by SetModCancella (delete mode) is not initialized again.
            If Not IsDeleteMode Then InitializeForm()
            ' The current values are copied into the dialog, it is shown modally, and the edited
            ' values are copied back after it closes. EnteredValue keeps the value from before the
            ' edit.
            If _hasDecimalAmounts Then
                Dim changeDialog As New CashChangeForm.CashChangeDialog()
                With changeDialog
                    .ChannelIndex = ModeIndex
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
            ' RecordLimit values 0, 3, 4 and 7 get one set of captions and every other value gets
            ' the second; optNota receives the same caption in both branches.
            If RecordLimit = 0 Or RecordLimit = 4 Or RecordLimit = 3 Or RecordLimit = 7 Then
                optFattura.Text = Resources2.StringTable.GetString2(87790)
                optNota.Text = Resources2.StringTable.GetString2(86324)
                cmdInsFattura.Text = Resources2.StringTable.GetString2(80770)
            Else
                optFattura.Text = Resources2.StringTable.GetString2(86362)
                optNota.Text = Resources2.StringTable.GetString2(86324)
                cmdInsFattura.Text = Resources2.StringTable.GetString2(87828)
            End If
        End If
    End Sub

    Private Sub OnIvaEsigDiffCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIVAEsigDiff.CheckStateChanged
        ' Changes made while the form is hidden, such as during loading, leave the notes and
        ' totals alone.
        If Me.Visible Then
            ' Checking this box sets Split Payment to unchecked, which fires that handler first,
            ' clearing the notes and recalculating. The note is then written here and totals are
            ' recalculated a second time.
            If chkIVAEsigDiff.Checked Then
                chkSplitPayment.CheckState = CheckState.Unchecked
                txtNOTE1.Text = Resources2.StringTable.GetString2(87860)
                txtNOTE2.Text = ""
            Else
                txtNOTE1.Text = ""
                txtNOTE2.Text = ""
            End If
            RecalculateTotals(False)
        End If
    End Sub

    Private Sub OnSplitPaymentCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSplitPayment.CheckStateChanged
        If Me.Visible Then
            ' This mirrors the handler above. Checking Split Payment clears the deferred-VAT box,
            ' whose handler empties both notes before this one writes NOTE1.
            If chkSplitPayment.Checked Then
                chkIVAEsigDiff.CheckState = CheckState.Unchecked
                txtNOTE1.Text = Resources2.StringTable.GetString2(88014)
                txtNOTE2.Text = ""
            Else
                txtNOTE1.Text = ""
                txtNOTE2.Text = ""
            End If
            RecalculateTotals(False)
        End If
    End Sub

    Private Sub OnListinoSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbListino.SelectedIndexChanged
        ' ClientCodePrefix follows the combo's displayed text on every selection change.
        ClientCodePrefix = cmbListino.Text
    End Sub
End Class
End Namespace
