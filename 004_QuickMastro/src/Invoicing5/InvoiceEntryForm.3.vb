' Prepares and resets the invoice entry form. The constructor styles the status bar, picks a
' period column range from the current user, builds the grids, applies the theme, reads
' configuration fields from the first record of a table, and then hooks the resize handler. Two
' CellBeginEdit handlers decide which grid cells the user may edit. RefreshProgress clears the
' form through ClearForm, reloads register numbers, fills the progress and protocol fields from
' CurrentNumber and the next sales and purchase numbers, unlocks the form, and then calls
' ResetForm.
#Region " IMPORT "

Imports Microsoft.VisualBasic.Compatibility

Imports System.Web.Services.Protocols
Imports System.Data.SqlClient

#End Region

Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

#Region " VARIABILI "

    Public IsProcessing As Boolean = False
    Private IsModified As Boolean
    Private CanEdit As Boolean = True
    Private DefaultCustomerCode As String = ""
    ''' <summary>
    ''' DetailLines holds 101 slots, indexes 0 to 100, as VB array bounds are inclusive.
    ''' </summary>
    Private DetailLines(100) As String
    Private AbortOnFailure As Boolean = False
    Private PendingText As String = ""
    Private _isLocked As Boolean = False
    Private IsClosing As Boolean = False
    Private InterestAmounts(100) As String
    Private Keys(3) As String
    Private PreviousAttachmentPath As String = ""
    ''' <summary>
    ''' The default range is columns 2 to 6. The constructor shifts it by one for each matched user
    ''' string entry, up to columns 5 to 9.
    ''' </summary>
    Private PeriodMinColumn As Integer = 2
    Private PeriodMaxColumn As Integer = 6
    Private HideOnClose As Boolean = False
    Public HasFailed As Boolean = False
    Public AllowAttachments As Boolean = False
    Private SelectedAccount As String = ""
    Private SelectedAccountName As String = ""
    Public IsCustomerLocked As Boolean = False
    Private DescriptionText As String = ""
    Private NotesText As String = ""
    Private ReferenceText As String = ""

    Public WithEvents StatusBar1 As StatusStrip

#End Region

    Public Sub New(ByVal user As String)

        InitializeComponent()

        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)

        CurrentUser = user

        ' Each check needs the trimmed name to equal a table entry and to have the stated length.
        ' For example, a five-character name equal to entry 332406 gives columns 4 to 8. A name
        ' that matches none keeps columns 2 to 6.
        If Trim(CurrentUser) = Resources2.StringTable.GetString2(499734) And Len(Trim(CurrentUser)) = 4 Then
            PeriodMinColumn = 2
            PeriodMaxColumn = 6
        End If

        If Trim(CurrentUser) = Resources2.StringTable.GetString2(332392) And Len(Trim(CurrentUser)) = 5 Then
            PeriodMinColumn = 3
            PeriodMaxColumn = 7
        End If

        If Trim(CurrentUser) = Resources2.StringTable.GetString2(332406) And Len(Trim(CurrentUser)) = 5 Then
            PeriodMinColumn = 4
            PeriodMaxColumn = 8
        End If

        If Trim(CurrentUser) = Resources2.StringTable.GetString2(332420) And Len(Trim(CurrentUser)) = 5 Then
            PeriodMinColumn = 5
            PeriodMaxColumn = 9
        End If

        FilterText = ""
        IsLocked = True

        ConfigureGrids()

        ControlTheming.AppUtilities.ApplyDefaultTheme(Me, Color.White, Nothing)

        ' The fields are read only when the table opens. sx_Go(1) moves to record 1 before the
        ' reads. If the open fails, DefaultCustomerCode stays empty.
        If Global.Data.BatchRunner.OpenReportAmountColumnTable("", True) Then
            Apollo.ApolloAPI.sx_Go(1)
            ConfigValue1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320724))
            ConfigValue2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320712))
            ConfigValue3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410254))
            ConfigValue4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410700))
            DefaultCustomerCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410482))
            ConfigValue5 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))
            ConfigValue6 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410504))
            Apollo.ApolloAPI.sx_Close()
        End If

        AddHandler Resize, AddressOf OnFormResize ' joined once made: the designer's ClientSize raises Resize
    End Sub

#Region " FUNZIONI - FUNZIONI GESTIONE FLEX "

    ''' <summary>
    ''' Every edit is cancelled first and then allowed case by case. Column 0 is always editable.
    ''' Columns 2 to 7 are editable only when column 0 of the row is not blank. Column 1 and columns
    ''' past 7 never are.
    ''' </summary>
    Private Sub OnGridCellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles FlexFV.CellBeginEdit

        e.Cancel = True

        If e.ColumnIndex = 0 Then e.Cancel = False

        If Trim(FlexFV.TextMatrix(e.RowIndex, 0)) <> "" Then
            If e.ColumnIndex = 2 Then e.Cancel = False
            If e.ColumnIndex = 3 Then e.Cancel = False
            If e.ColumnIndex = 4 Then e.Cancel = False
            If e.ColumnIndex = 5 Then e.Cancel = False
            If e.ColumnIndex = 6 Then e.Cancel = False
            If e.ColumnIndex = 7 Then e.Cancel = False

            ' Column 4 also needs column 3 to pass IsFormattedCode. If it fails, the edit is
            ' refused and focus moves on to column 5.
            If e.ColumnIndex = 4 And Not AmountTools.AppHelpers.IsFormattedCode(FlexFV.TextMatrix(e.RowIndex, 3)) Then
                e.Cancel = True
                FlexFV.NextCurrentCol = 5
            End If
        Else
            ' A row with a blank first cell sends the cursor back to column 0.
            FlexFV.NextCurrentCol = 0
        End If

    End Sub

    ''' <summary>
    ''' Every cell of FlexGC refuses user edits.
    ''' </summary>
    Private Sub OnGridEditBlocked(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles FlexGC.CellBeginEdit
        e.Cancel = True
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblPeriodoIVA.Text = SessionState.AppState.DisplayFooterText & Resources2.StringTable.GetString2(59918) & SessionState.AppState.PeriodLabel
    End Sub

    Public Sub RefreshProgress()

        ' Any one of these flags being set skips the whole refresh.
        If AbortOnFailure = True Or HideOnClose = True Or _isLocked = True Then Exit Sub

        ClearForm()
        PendingText = ""

        LoadRegisterNumbers()

        ' CurrentNumber is read again after LoadRegisterNumbers. If it is "12", the three fields
        ' show 12, 13 and 14 in NumberFormat. Text that Val cannot read counts as 0.
        mskProgress_0.Text = CurrentNumber

        mskProgress_1.Text = (Val(CurrentNumber) + 1).ToString(SessionState.AppState.NumberFormat)

        mskProgress_2.Text = (Val(CurrentNumber) + 2).ToString(SessionState.AppState.NumberFormat)

        lblProtIVA_0.Text = NextSalesNumber
        lblProtIVA_1.Text = NextPurchaseNumber

        IsLocked = False

        ResetForm()

        ' IsModified is cleared last, so the values just filled in are not treated as user
        ' changes.
        IsModified = False

    End Sub


    Public Sub ClearForm()

        lblPeriodoIVA.Text = SessionState.AppState.DisplayFooterText & Resources2.StringTable.GetString2(59918) & SessionState.AppState.PeriodLabel
        AttachmentPath = ""
        LastAttachmentPath = ""

        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False
        lblPartitaIVA.Text = ""

        txtCodCliente.Text = ""
        txtDeskCliente.Text = ""

        mskNumFT.Text = ""

        mskConto.Text = ""
        mskDeskConto.Text = ""

        txtTotMaskFV.Text = ""
        mskTotFattura.Text = ""

        txtAnnoFatRif.Text = ""

        btnTotaleDinamico.Text = ""

        ' The label text is padded with 40 spaces.
        mskDeskOp.Text = Resources2.StringTable.GetString2(483188) & Space(40)

        ' The grids are rebuilt before the accrual loop below, so the loop fills the rows the new
        ' layout has.
        ConfigureGrids()

        ReadStatusAndClose()

        mskProgress_0.Text = CurrentNumber

        ' The customer code cleared above is set again to the default read by the constructor,
        ' which may be empty.
        txtCodCliente.Text = DefaultCustomerCode

        ' Each accrual row gets the registration date in column 3 and the currency symbol in
        ' column 4.
        For K = 0 To FlexRatei.RowCount - 1
            FlexRatei.TextMatrix(K, 3) = mskDataReg.Text
            FlexRatei.TextMatrix(K, 4) = SessionState.AppState.CurrencySymbol
        Next K

        chkRatei.Checked = False
    End Sub

#End Region

End Class
End Namespace
