' Holds the invoice editing form's controls and state, and handles its startup and toolbar
' buttons. When the form is shown it resizes itself and stamps the session's last-run time. Unless
' it is in cancel-only mode, it then loads the invoice and may open a currency dialog whose
' exchange value and ISO code are copied back into the form. The Exit button reports its outcome
' through DialogResultCode and HasUnsavedChanges. LoadRows fills _exemptionTable from a table read
' with the sx_ cursor calls. The remaining handlers toggle the total-quantity box and open a modal
' article entry dialog.
Imports Apollo.ApolloAPI

Namespace Invoicing7
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel 'Statusbar
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel 'Statusbar
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel 'Statusbar
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel 'Statusbar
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
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents txtDataSpedizione As mrTextbox.mrTextbox
    Public WithEvents cmdMultiValuta As System.Windows.Forms.Button
    Public WithEvents txtChange_Val As mrTextbox.mrTextbox
    Public WithEvents txtChange_ISO As mrTextbox.mrTextbox
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents FrameAnnota As System.Windows.Forms.Panel
    Public WithEvents txtRiferimento As mrTextbox.mrTextbox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents txtNOTE1 As mrTextbox.mrTextbox
    Public WithEvents txtNOTE2 As mrTextbox.mrTextbox
    Public WithEvents txtNOTE3 As mrTextbox.mrTextbox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents cmdStampa As System.Windows.Forms.Button
    Public WithEvents btnModCliente As System.Windows.Forms.Button

    'Variabili interne form
    Public StatusCode As String = Resources2.StringTable.GetString2(55270)
    ''' <summary>
    ''' When True, the Shown handler loads nothing and Exit returns code 27 with HasUnsavedChanges
    ''' set to True.
    ''' </summary>
    Dim _isCancelOnly As Boolean = False
    Dim _isEditing As Boolean = False
    Dim _cancelMode As Boolean = False
    Dim _actionType As String = ""
    Dim _insertMode As Boolean = False
    Dim _isDirty As Boolean = False
    Public InvoiceNumber As String = ""
    Public LastCode As String = ""

    Dim _hasImported As Boolean = False


    '19/04/2018
    Dim _destinationRows(150, 10) As String
    Dim _cellMatrix(1480, 3) As String
    Public BranchId As Integer = 1


    Dim _customerNames(3000) As String
    Dim _pendingQuantities(300) As String
    Dim _clientNames(300) As String
    Dim _hasPending As Boolean = False
    Dim _clientOrders(300) As String
    Dim _documentValues(300) As String
    Dim _carrierNames(300) As String
    Dim _discountLabels(300) As String
    ''' <summary>
    ''' Rows, RowAmounts, RowVatCodes, _taxCodes and _rowNotes all share the upper bound 1480, so
    ''' one row index reaches the same slot in each array.
    ''' </summary>
    Public Rows(1480) As Accounting.RecordExporter.StringLayoutTwo
    Public RowAmounts(1480) As Decimal
    Public RowVatCodes(1480) As Short
    Dim _taxCodes(1480) As String
    Dim _rowNotes(1480) As String
    Dim _hasChanges As Boolean = False
    Dim _isCopy As Boolean = False


    ''' <summary>
    ''' The first index selects the field: 1 code, 2 sysVar, 3 prcVar, 4 valVar, 5 descVar, 6
    ''' noteVar. The second index is the record number, from 1 to 100. LoadRows never uses index 0
    ''' in either dimension.
    ''' </summary>
    Dim _exemptionTable(6, 100) As String
    Public CurrentStatus As String = ""
    ''' <summary>
    ''' Stays at -1 unless Exit runs in cancel-only mode, which sets it to 27.
    ''' </summary>
    Public DialogResultCode As Integer = -1
    Public HasUnsavedChanges As Boolean = False
    Dim _isInitialized As Boolean = False
    Dim _pendingText As String = ""
    Dim _hasPendingEdits As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Field initializers run before this line, so BranchId is still 1 here. Changing BranchId
        ' later does not update the title.
        Me.Text = Resources2.StringTable.GetString2(87740) & BranchId.ToString()
    End Sub

    Private Sub OnFormShown(ByVal a As System.Object, ByVal c As System.EventArgs) Handles MyBase.Shown

        ResizeToScreen()

        _isReadOnly = False

        ' Runs on every Shown event, so LastRunStamp records when the form was displayed.
        SessionState.AppState.LastRunStamp = SessionState.AppState.CurrentDateTimeText

        If _isCancelOnly = True Then

        Else

            ' The currency dialog below runs even when _cancelMode skips LoadInvoice, because it
            ' depends only on _isFiltered.
            If _cancelMode = False Then LoadInvoice()
            If _isFiltered = True Then
                Dim Valuta As New CashChangeForm.CashChangeDialog
                Valuta.ChannelIndex = BranchId
                Valuta.EnteredValue = Me.txtChange_Val.Text
                Valuta.txtChange_Val.Text = Me.txtChange_Val.Text
                Valuta.txtChange_ISO.Text = Me.txtChange_ISO.Text
                ' The values are copied back after ShowDialog returns, whatever way the user
                ' closed the dialog.
                Valuta.ShowDialog()
                Me.txtChange_Val.Text = Valuta.txtChange_Val.Text
                Me.txtChange_ISO.Text = Valuta.txtChange_ISO.Text
                Valuta.Close()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' explicitly here.
                Valuta.Dispose()
                Valuta = Nothing
            End If
            Me.optFattura.Text = Resources2.StringTable.GetString2(86362)
            Me.cmdInsFattura.Text = Resources2.StringTable.GetString2(87828)
        End If

    End Sub

    Private Sub OnRefreshClick(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdArrotonda.Click

        AddRoundingAdjustment()

    End Sub

    Private Sub OnExitClick(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdCancel.Click


        If _isCancelOnly = True Then
            DialogResultCode = 27
            HasUnsavedChanges = True
            Me.Close()
        Else

            DialogResultCode = -1


            HasUnsavedChanges = False
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds _exemptionTable from scratch each time it is called.
    ''' </summary>
    Private Sub LoadRows()

        Dim row As Integer
        Dim i As Integer

        Dim prcVar As String
        Dim sysVar As String
        Dim noteVar As String
        Dim valVar As String
        Dim descVar As String
        Dim sxCode6 As String

        ' Blanking all 100 records first makes sure entries left over from a larger earlier load
        ' do not survive a shorter one.
        For row = 1 To 100
            _exemptionTable(1, row) = ""
            _exemptionTable(2, row) = ""
            _exemptionTable(3, row) = ""
            _exemptionTable(4, row) = ""
            _exemptionTable(5, row) = ""
            _exemptionTable(6, row) = ""

        Next


        ' i is the next free record slot, and it advances only when a record has a non-blank code.
        ' For example, if the third record's code is blank, the fourth record is stored in slot 3.
        i = 1
        Data.BatchRunner.OpenReportDateColumnTable("", True)
        sx_GoTop()
        Do While sx_Eof() = 0
            ' Once 100 entries are stored, i becomes 101 and reading stops, even if more records
            ' remain.
            If i > 100 Then Exit Do

            sxCode6 = sx_GetString(Resources2.StringTable.GetString2(30350)).Trim
            If sxCode6 <> "" Then
                valVar = Trim(sx_GetString(Resources2.StringTable.GetString2(30358)))
                descVar = Trim(sx_GetString(Resources2.StringTable.GetString2(30378)))
                sysVar = Trim(sx_GetString(Resources2.StringTable.GetString2(30402)))
                prcVar = Trim(sx_GetString(Resources2.StringTable.GetString2(30422)))
                noteVar = Trim(sx_GetString(Resources2.StringTable.GetString2(88096)))
                _exemptionTable(1, i) = sxCode6
                _exemptionTable(2, i) = sysVar
                _exemptionTable(3, i) = prcVar
                _exemptionTable(4, i) = valVar
                _exemptionTable(5, i) = descVar
                _exemptionTable(6, i) = noteVar
                i = i + 1
            End If
            ' The cursor advances whether or not the record was stored; without this the loop
            ' would reread the same record forever.
            sx_Skip(1)
        Loop

        ' The table is closed only after the loop ends, whether it stopped at end-of-file or at
        ' the 100-entry cap.
        Apollo.ApolloAPI.sx_Close()

    End Sub

    Private Sub OnColliCheckedChanged(ByVal a As System.Object, ByVal c As System.EventArgs) Handles chkColli.CheckStateChanged

        ' CtlEnabled and ReadOnly are always switched together, so the box is either editable and
        ' enabled or locked and disabled.
        If Me.chkColli.Checked = True Then
            Me.TotalQuantityBox.CtlEnabled = True
            Me.TotalQuantityBox.ReadOnly = False
        Else
            Me.TotalQuantityBox.CtlEnabled = False
            Me.TotalQuantityBox.ReadOnly = True
        End If

    End Sub

    Private Sub OnShowDetailsClick(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdAddArticolo.Click

        Dim entryForm As New ArticleCostEntry.ArticleEntryForm
        entryForm.SelectedCode = Resources2.StringTable.GetString2(28628)
        ' BranchId is passed to the dialog as its DecimalPlaces value.
        entryForm.DecimalPlaces = BranchId

        entryForm.HideSelectButton()

        entryForm.ShowDialog()
        ' Focus returns to the invoice grid once the modal dialog ends, before the dialog is
        ' released.
        Me.flexFatture.Focus()
        entryForm.Close()
        entryForm.Dispose()


    End Sub


End Class
End Namespace
