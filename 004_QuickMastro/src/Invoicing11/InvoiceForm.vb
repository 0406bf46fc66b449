' Windows Forms invoice editor whose load, duplicate, close and status-bar actions all depend on
' the ActionKind, IsDirty and IsReadOnly state. On load, the title is built from ActionKind and
' several flags are reset; when IsDirty is clear, the invoice data is loaded unless the form is
' read-only, and an exchange-rate dialog may edit the currency fields. Duplica reuses a loaded
' document as a new copy: it picks a table by ActionKind, takes the last record's number plus one
' and stamps today's date. Closing reports DialogResultCode to the caller, 27 when IsDirty is set
' and -1 otherwise.
Imports Resources2

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents flexPreventivi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexOrdini As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Friend WithEvents frameBtnTools As System.Windows.Forms.GroupBox
    Friend WithEvents TabPageRicerca As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents btnRicercaTesto As System.Windows.Forms.Button
    Public WithEvents cmdTopRow0 As System.Windows.Forms.Button
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtTestoDaCercare As mrTextbox.mrTextbox
    Public WithEvents txtConsegnaPrevista As mrTextbox.mrTextbox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents txtConsegnaRichiesta As mrTextbox.mrTextbox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents txtRiferimento As mrTextbox.mrTextbox
    Friend WithEvents TabPagScade As System.Windows.Forms.TabPage
    Friend WithEvents TabPageVettore As System.Windows.Forms.TabPage
    Public WithEvents btnAllegatoTesto As System.Windows.Forms.Button
    Public WithEvents btnModCliente As System.Windows.Forms.Button
    Public WithEvents cmdEmptyNumero As System.Windows.Forms.Button

    ''' <summary>
    ''' Selects the table that Duplica opens (cases 1 to 4) and is appended to the form title on
    ''' load.
    ''' </summary>
    Public ActionKind As Short = 1
    Public DocumentType As String = StringTable.GetString2(50548)
    Private IsDirty As Boolean = False
    Private IsLocked As Boolean = False
    Private IsReadOnly As Boolean = False
    Public AuxiliaryText As String = ""
    Public IsConfirmed As Boolean = False
    Private InternalFlag As Boolean = False
    Public DocumentType2 As String = ""
    Private LastSearchText As String = ""
    Private _attachmentPath As String = ""
    Private PreviousValue As String = ""
    Private IsSplitVat As Boolean = False
    Private TemporaryNote As String = ""
    Private IsPrinted As Boolean = False
    Private SearchResult As String = ""
    ''' <summary>
    ''' Visual Basic array bounds are inclusive upper indexes, so this holds 151 by 11 strings; the
    ''' other arrays follow the same rule.
    ''' </summary>
    Private DetailMatrix(150, 10) As String
    Private RateTable(1480, 3) As String
    Private ItemCodes(3000) As String
    Private ItemDescriptions(300) As String
    Private ItemUnits(300) As String
    Private CodeColumn(300) As String
    Private ItemBarcodes(300) As String
    Private ItemLots(300) As String
    Private ItemNotes(300) As String
    Private Items(1480) As Accounting.RecordExporter.StringLayoutTwo
    Private ItemQuantities(1480) As Decimal
    Private ItemFlags(1480) As Short
    Private _paymentCodes(1480) As String
    Private _paymentNames(1480) As String
    Private ItemCosts(3000) As String
    Private PriceMatrix(6, 100) As String
    Public CurrentClientCode As String = ""
    ''' <summary>
    ''' Stays -1 unless the cancel button sets it to 27 while IsDirty is set.
    ''' </summary>
    Public DialogResultCode As Integer = -1
    Private ItemTitles(1480) As String
    Private ItemSizes(1480) As String
    Private ItemColors(1480) As String
    Private ItemWeights(1480) As String
    Private _exitRequested As Boolean = False
    Private IsLoaded As Boolean = False
    Private PendingNote As String = ""
    Private ExtraFlag As Boolean = False

    Public WithEvents CeeCode As mrTextbox.mrTextbox

    ' As Invoicing10's Duplica: SetModCancella loads the document, then buttons, number (last record's + 1)
    ' and date switch to a new copy. The delete-mode flag stays set, so Load keeps the loaded copy.
    Public Function Duplica() As Boolean
        ' On failure the function exits with its default result of False, leaving the buttons and
        ' fields untouched.
        If Not SetModCancella() Then Exit Function
        cmdCancella.Visible = False
        cmdInsFattura.Visible = True
        StatusBar1.Items(7).Text = ""
        Select Case ActionKind
            Case 1
                Data.BatchRunner.RunOrderFive("", True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
        End Select
        ' Moves to the last record of the opened table so the number read next is the highest
        ' stored one.
        Apollo.ApolloAPI.sx_GoBottom()
        ' Val parses the leading numeric part of the field, so a stored "41" gives 42, formatted
        ' back to text with the given format string.
        InvoiceNumberTextBox.Text = (Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))) + 1).ToString(StringTable.GetString2(894))
        Apollo.ApolloAPI.sx_Close()
        ' Builds today's date as day/month/year, padding each part with the FORMATONR format
        ' strings.
        txtDataDoc.Text = Now.Day.ToString(FORMATONR3) & "/" & Now.Month.ToString(FORMATONR3) & "/" & Now.Year.ToString(FORMATONR5)
        Duplica = True
    End Function

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because StatusBar1 does not exist before the designer
        ' code creates it.
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    Private Sub OnStatusLabelClick(sender As Object, e As EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _
        _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _
        _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click, _
        _StatusBar1_Panel11.Click
        Dim label As System.Windows.Forms.ToolStripStatusLabel = CType(sender, System.Windows.Forms.ToolStripStatusLabel)
        Dim statusKey As Object
        ' Late-bound object; its methods are invoked by name through CallByName, so nothing is
        ' checked at compile time.
        Dim shell As Object = CreateObject(StringTable.GetString2(87654), "")
        ' Padding with three spaces before taking three characters keeps the key three long even
        ' for short text, so "f2" becomes "F2 ".
        statusKey = UCase(Mid(label.Text.Trim() & Space(3), 1, 3))
        If statusKey = StringTable.GetString2(87684) Then CallByName(shell, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87714))
        ' Needs a matching first character and characters two and three whose Val is positive, so
        ' a key ending in "05" passes while one ending in "00" or in blanks does not.
        If Mid(CStr(statusKey), 1, 1) = StringTable.GetString2(330) And Val(Mid(CStr(statusKey), 2, 2)) > 0 Then CallByName(shell, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87728) & Trim(CStr(statusKey)) & StringTable.GetString2(87734))
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles Me.Load
        Text = StringTable.GetString2(216216) & ActionKind.ToString()
        IsSplitPayment = False
        AllowMultipleMatches = False
        SessionState.AppState.LastRunStamp = SessionState.AppState.CurrentDateTimeText
        IsTaxExempt = False
        ' A dirty form skips data loading, the exchange dialog and the caption setup entirely.
        If IsDirty Then
        Else
            ' Read-only mode skips loading but still allows the exchange dialog below.
            If Not IsReadOnly Then LoadInvoiceData()
            If IsDueDatesChanged Then
                ' Values are copied into the modal dialog and read back after ShowDialog returns,
                ' so any edits there replace the form's exchange value and ISO code.
                Dim dialog As New CashChangeForm.CashChangeDialog()
                With dialog
                    .ChannelIndex = ActionKind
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
            optFattura.Text = StringTable.GetString2(216068)
            optNota.Text = StringTable.GetString2(216036)
            cmdInsFattura.Text = StringTable.GetString2(216272)
        End If
    End Sub

    Private Sub OnPriceListChanged(sender As Object, e As EventArgs) Handles cmbListino.SelectedIndexChanged
        ' Keeps CurrencyIso equal to the text of the selected price list after each selection
        ' change.
        CurrencyIso = cmbListino.Text
    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles cmdArrotonda.Click
        ' All the rounding work happens in RebalanceRoundingRow; this handler only forwards the
        ' click to it.
        RebalanceRoundingRow()
    End Sub

    Private Sub OnCloseClick(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' The exit flag and code 27 tell the caller that a dirty form was cancelled; otherwise
        ' both reset to their neutral values.
        If IsDirty Then
            DialogResultCode = 27
            _exitRequested = True
            Close()
        Else
            DialogResultCode = -1
            _exitRequested = False
            Close()
        End If
    End Sub

    Private Sub OnToggleMaskClick(sender As Object, e As EventArgs) Handles cmdIOSS.Click
        ' Any text other than the first value becomes that value, so a blank or unexpected entry
        ' switches to it rather than to the second value.
        If CeeCode.Text <> StringTable.GetString2(360) Then
            CeeCode.Text = StringTable.GetString2(360)
        Else
            CeeCode.Text = StringTable.GetString2(342)
        End If
    End Sub
End Class
End Namespace
