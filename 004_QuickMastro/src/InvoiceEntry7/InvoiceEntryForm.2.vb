' Invoice entry form that clears and refills its fields, labels and grids for a new entry. The
' constructor picks a rate-set pair from the account code, builds the grids and sets _isLoading,
' which UpdateProgressLabels later clears. UpdateProgressLabels resets the form only when nothing
' is pending, calling ResetForm2 before filling labels from CurrentNumber. ResetForm2 reads header
' values from a table through the sx_ calls in open, Go, read, Close order, rebuilds the grids,
' then stamps every rate row.
Imports AmountTools
Imports Apollo.ApolloAPI
Imports ControlTheming
Imports Data.BatchRunner
Imports Resources2.StringTable
Imports SessionState

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    'Indica che sto modificando o aggiungendo un record
    Public IsEditMode As Boolean = False

    Private IsEditable As Boolean = True
    Private Origin As String = "", ItemCodes(100) As String

    Private CanCancel As Boolean = False

    Private [Operator] As String = ""
    Private IsReadOnly As Boolean = False
    Private IsConfirmed As Boolean = False

    Private AttachmentPaths(100) As String
    Private AttachmentNames(3) As String
    Dim AttachmentPath As String = ""
    ''' <summary>
    ''' Defaults match the first constructor case, and in each case the base is the index plus four.
    ''' </summary>
    Dim RateSetIndex As Integer = 2
    Dim RateSetBase As Integer = 6
    Dim HasPendingChanges As Boolean = False
    Public HasAttachment As Boolean = False
    Public HasDeferredRates As Boolean = False
    Public IsCreditNote As Boolean = False
    Private AccountDescription As String = ""
    Private DeskAccountDescription As String = ""
    Private Country As String = ""
    Private ClientDescription As String = ""
    Private ClientCodeInput As String = ""

    Public Sub New(ByVal conto As String)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        AppHelpers.StyleStatusBar(StatusBar1)

        ContoText = conto

        ' The four checks are independent and need both a string match and an exact trimmed
        ' length; if none matches, the defaults 2 and 6 stay.
        If Trim(ContoText) = GetString2(507494) And Len(Trim(ContoText)) = 3 Then RateSetIndex = 2 : RateSetBase = 6
        If Trim(ContoText) = GetString2(507504) And Len(Trim(ContoText)) = 4 Then RateSetIndex = 3 : RateSetBase = 7
        If Trim(ContoText) = GetString2(507516) And Len(Trim(ContoText)) = 4 Then RateSetIndex = 4 : RateSetBase = 8
        If Trim(ContoText) = GetString2(507528) And Len(Trim(ContoText)) = 4 Then RateSetIndex = 5 : RateSetBase = 9

        ' Within this file the flag is cleared only in UpdateProgressLabels.
        _isLoading = True
        InitializeFlexGrids()
        AppUtilities.AutoForeColorControls(Me, Color.White, Nothing)
        AddHandler Resize, AddressOf OnFormResize ' joined once made: the designer's ClientSize raises Resize
    End Sub

    ''' <summary>
    ''' Both grids cancel every edit attempt, so their cells change only through TextMatrix in code.
    ''' </summary>
    Private Sub CancelCellEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexFV.CellBeginEdit
        e.Cancel = True
    End Sub

    Private Sub CancelRowEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexGC.CellBeginEdit
        e.Cancel = True
    End Sub

    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub UpdateProgressLabels()
        ' Resets only when there is no cancelable operation, no pending change and no read-only
        ' state; otherwise the form is left untouched.
        If Not CanCancel And Not HasPendingChanges And Not IsReadOnly Then

            ResetForm2()

            [Operator] = ""

            ResetFormData()

            ProgressLabel0.Text = CurrentNumber
            ' Val parses CurrentNumber, so "41" gives 41, 42 and 43 across the three labels; only
            ' the next two are formatted with NumberFormat.
            ProgressLabel12.Text = (Val(CurrentNumber) + 1).ToString(AppState.NumberFormat)
            ProgressLabel22.Text = (Val(CurrentNumber) + 2).ToString(AppState.NumberFormat)

            lblProtIVA_0.Text = ClientName
            lblProtIVA_1.Text = ClientAddress

            ' The flag is cleared before ResetForm, and IsDirty is set false afterwards so the
            ' form ends up unmodified.
            _isLoading = False
            ResetForm()
            IsDirty = False

        End If
    End Sub

    Public Sub ResetForm2()

        Origin = ""

        lblNumInv.Text = ""
        lblPeriodoIVA.Text = AppState.DisplayFooterText & GetString2(59918) & AppState.PeriodEndText

        txtCodCliente.Text = "" : txtDeskCliente.Text = ""

        mskConto.Text = "" : mskDeskConto.Text = ""

        ' If the table does not open, the Apollo fields keep their earlier values and the client
        ' code stays empty; sx_Go(1) positions the record before any read.
        If OpenReportAmountColumnTable("", True) Then
            sx_Go(1)

            ApolloUserName = sx_GetString(GetString2(320724))
            ApolloDeskName = sx_GetString(GetString2(320712))
            ApolloPartnerCode = sx_GetString(GetString2(410254))
            ApolloPartnerName = sx_GetString(GetString2(410700))
            ApolloAddress = sx_GetString(GetString2(93816))
            ApolloVatNumber = sx_GetString(GetString2(410442))

            txtCodCliente.Text = sx_GetString(GetString2(410398))
            ' The client code is also copied into the first cell of FlexGC.
            FlexGC.TextMatrix(0, 0) = txtCodCliente.Text

            sx_Close()
        End If

        AttachmentPath2 = ""
        AttachmentName = ""
        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False
        lblPartitaIVA.Text = ""

        mskNumFT.Text = "" : txtTotMaskFV.Text = "" : mskTotFattura.Text = ""
        ' The operator mask gets the table text padded with 40 spaces.
        txtAnnoFatRif.Text = "" : btnTotaleDinamico.Text = "" : mskDeskOp.Text = GetString2(483188) & Space(40)

        ' The grids are rebuilt before the loop below, so the loop covers the new row count.
        InitializeFlexGrids()

        VerifyAndClose()

        ProgressLabel0.Text = CurrentNumber

        ' Column 3 gets the registration date and column 4 the currency symbol; with zero rows
        ' nothing is written.
        For P As Integer = 0 To FlexRatei.RowCount - 1
            FlexRatei.TextMatrix(P, 3) = mskDataReg.Text
            FlexRatei.TextMatrix(P, 4) = AppState.CurrencySymbol
        Next
        chkRatei.Checked = False

    End Sub

End Class
End Namespace
