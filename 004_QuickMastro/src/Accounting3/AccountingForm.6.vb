' Handles the buttons, keys and grid events of an accounting form that lists rows in FlexConti,
' where the user ticks rows in column 0 to post them or to build proformas. RefreshInputs copies
' the filter fields into form fields and then calls LoadSelections. Ticking rows keeps
' lblSelezioni and lblTotaleSel current, and the posting and proforma handlers read lblSelezioni
' back as the count of ticked rows. The _isLoaded flag makes the tick handler ignore clicks while
' it is changing cells itself. Function keys open invoice, search and ledger dialogs, sort the
' grid, or lead to posting.
Imports System.ComponentModel
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports AccountLookup
Imports AccountDialogs
Imports LedgerViewer
Imports PaymentSchedules
Imports Formatting
Imports DataMaintenance
Imports DatabaseMaintenance2

Namespace Accounting3
Partial Friend Class AccountingForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each run of RefreshInputs sets EndDate from mskData2 and StartDate from mskData1, just
    ''' before LoadSelections is called.
    ''' </summary>
    Public EndDate As String
    Public StartDate As String

    ''' <summary>
    ''' Posting needs at least one ticked row. Every ticked row must also share the first seven
    ''' characters of column 5, and no more than eight rows may be ticked; only then is Contabilizza
    ''' called. For example, ticked rows with "ABC1234X" and "ABC1234Y" in column 5 pass, while
    ''' "ABC1234X" with "ABD1234X" is refused.
    ''' </summary>
    Private Sub ValidateAndPost(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdElabora.Click
        Dim riga As Integer
        Dim DB_ As String

        ' lblSelezioni holds the count that UpdateSelectionTotals writes with Str, for example "
        ' 3"; Val skips the leading space and reads 3.
        If Val(lblSelezioni.Text) < 1 Then
            MsgBox(StringTable.GetString2(680086), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        With FlexConti
            DB_ = ""
            If .RowCount > 0 Then
                For riga = 0 To .RowCount - 1
                    ' A row counts as ticked when Val of its column 0 is -1, the same test
                    ' UpdateSelectionTotals uses.
                    If Val(.TextMatrix(riga, 0)) = -1 Then
                        ' The first ticked row sets the reference prefix. Mid$ returns the whole
                        ' text when column 5 is shorter than seven characters.
                        If DB_ = "" Then DB_ = Mid$(.TextMatrix(riga, 5), 1, 7)
                        If Mid$(.TextMatrix(riga, 5), 1, 7) <> DB_ Then
                            MsgBox(StringTable.GetString2(688040), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            Exit Sub
                        End If
                    End If
                Next
            End If
        End With
        ' The limit of eight is checked after the prefix check, so a mixed-prefix selection shows
        ' its message first.
        If Val(lblSelezioni.Text) > 8 Then
            MsgBox(StringTable.GetString2(688244), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        Contabilizza()
    End Sub

    ''' <summary>
    ''' Shared by the load button, by EditSelectedRow and by ConfirmAndDelete, which call it with
    ''' Nothing arguments after their changes.
    ''' </summary>
    Private Sub RefreshInputs(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoadDati.Click
        StartDate = mskData1.Text
        EndDate = mskData2.Text
        AccountText = mskConto.Text
        InvoiceNumber = txtNumFattura.Text
        DateFrom = txtTipoPagamento.Text
        ' The form caption is shown with its first character kept as is and the rest lowercased,
        ' so "LEDGER" becomes "Ledger". Substring throws if the caption is empty.
        labeltop.Text = Text.Substring(0, 1) + Text.ToLower.Substring(1)
        labelfondo.Text = StringTable.GetString2(688380)
        ' Called last, after every filter field holds the value just typed.
        LoadSelections()
    End Sub

    Private Sub ApplyAutomaticDueDate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContaMultipla.Click

        ' Uses the same minimum-selection rule as ValidateAndPost, but without the prefix or
        ' count-of-eight checks.
        If Val(lblSelezioni.Text) < 1 Then
            MsgBox(StringTable.GetString2(680086), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The checkbox state is passed straight to GenerateProforma. The confirmation message that
        ' follows is shown whatever GenerateProforma did.
        If chkScadeAutomatico.Checked Then
            GenerateProforma(True)
        Else
            GenerateProforma(False)
        End If
        MsgBox(StringTable.GetString2(688434), MsgBoxStyle.Information, StringTable.GetString2(1720))
    End Sub

    ''' <summary>
    ''' Needs a current row whose trimmed column-0 text equals one string-table value. The
    ''' PaymentScheduleForm is filled from columns 8, 15, 12, 16, 23 and 13 of that row. The dialog
    ''' is shown, and the grid is rebuilt and reloaded, only when LoadInvoiceData returns True.
    ''' </summary>
    Private Sub EditSelectedRow(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSplit.Click
        Dim Valore, Cod As String
        Dim Dr6 As Integer

        With FlexConti
            Dr6 = -1
            ' Dr6 stays -1 when the grid has no current cell.
            If FlexConti.CurrentCell IsNot Nothing Then Dr6 = FlexConti.CurrentCell.RowIndex
            If .RowCount < 1 Then
                MsgBox(StringTable.GetString2(258550), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If
            If Dr6 <> -1 Then Cod = .TextMatrix(Dr6, 0).Trim
            ' OrElse keeps Cod from being compared when no row is current, since Cod is assigned
            ' only when Dr6 is not -1.
            If Dr6 = -1 OrElse Cod <> StringTable.GetString2(8578) Then
                MsgBox(StringTable.GetString2(688480), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If
            Valore = .TextMatrix(FlexConti.CurrentCell.RowIndex, 12)


            Dim xFrm As New PaymentScheduleForm


            Dim riga1 As Integer
            riga1 = FlexConti.CurrentCell.RowIndex
            With xFrm
                ' Column 8 is parsed with CDbl, rounded to two decimals and formatted with two
                ' places, so "1234.567" becomes 1234.57. Text that is not numeric makes CDbl
                ' throw.
                .ClientDescription = AmountFormatter.FormatDecimalPlaces(Math.Round(CDbl(FlexConti.TextMatrix(riga1, 8)), 2), 2)
                .DocumentNumber = FlexConti.TextMatrix(riga1, 15)
                .CompanyCode = AmountFormatter.FormatNumberText(Trim(FlexConti.TextMatrix(riga1, 12)))
                .DocumentType = FlexConti.TextMatrix(riga1, 16)
                .ReferenceCode = FlexConti.TextMatrix(riga1, 23)
                .CodePrefix = FlexConti.TextMatrix(riga1, 13)
            End With
            If xFrm.LoadInvoiceData() Then
                xFrm.ShowDialog()
                ' After the dialog closes, the grid is rebuilt and RefreshInputs reloads it with
                ' the current filter values.
                InitializeFlexGrid()
                RefreshInputs(Nothing, Nothing)
            End If

        End With
    End Sub

    Private Sub ExitForm(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ' 27 is the same code the Escape key sets in OnKeyDownShortcut, so the button and Escape
        ' leave the same ExitCode.
        ExitCode = 27
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs only when the account box is not blank, and it never sets Cancel, so focus always moves
    ''' on. The eight AppState WIN_TP fields are set by which of three string-table values
    ''' OperationMode matches. The typed code then goes to LookupItemCode, and the resulting
    ''' AppState.CurrentCode is written back into mskConto and AccountText.
    ''' </summary>
    Private Sub ChooseAccount(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating
        Dim DB_ As String
        Dim Risp As String
        Dim Frm As New AccountLookupForm

        If Trim(mskConto.Text) <> "" Then
            If OperationMode = StringTable.GetString2(88) Then
                AppState.WIN_TP_PRIMAC = StringTable.GetString2(16796)
                AppState.WIN_TP_SECONDC = StringTable.GetString2(16802)
                AppState.WIN_TP_CERCO = StringTable.GetString2(46092)
                AppState.WIN_TP_CERCO1 = StringTable.GetString2(44972)
                AppState.WIN_TP_CERCO2 = StringTable.GetString2(45954)
                AppState.WIN_TP_CERCO3 = StringTable.GetString2(46104)
                AppState.WIN_TP_CERCO4 = StringTable.GetString2(46098)
                AppState.WIN_TP_CERCO5 = StringTable.GetString2(45960)
                Frm.ActionCode = ""
                AppState.WIN_PR_CLIFOR = True
            End If
            If OperationMode = StringTable.GetString2(330) Then
                AppState.WIN_TP_PRIMAC = StringTable.GetString2(16802)
                AppState.WIN_TP_SECONDC = StringTable.GetString2(16802)
                AppState.WIN_TP_CERCO = StringTable.GetString2(16802)
                AppState.WIN_TP_CERCO1 = StringTable.GetString2(16802)
                AppState.WIN_TP_CERCO2 = StringTable.GetString2(16802)
                AppState.WIN_TP_CERCO3 = StringTable.GetString2(16802)
                AppState.WIN_TP_CERCO4 = StringTable.GetString2(16802)
                AppState.WIN_TP_CERCO5 = StringTable.GetString2(16802)
                Frm.ActionCode = StringTable.GetString2(330)
            End If
            If OperationMode = StringTable.GetString2(58) Then
                AppState.WIN_TP_PRIMAC = StringTable.GetString2(16796)
                AppState.WIN_TP_SECONDC = StringTable.GetString2(16796)
                AppState.WIN_TP_CERCO = StringTable.GetString2(16796)
                AppState.WIN_TP_CERCO1 = StringTable.GetString2(16796)
                AppState.WIN_TP_CERCO2 = StringTable.GetString2(16796)
                AppState.WIN_TP_CERCO3 = StringTable.GetString2(16796)
                AppState.WIN_TP_CERCO4 = StringTable.GetString2(16796)
                AppState.WIN_TP_CERCO5 = StringTable.GetString2(16796)
                Frm.ActionCode = StringTable.GetString2(58)
            End If

            ' CurrentDescription is cleared before the lookup so that any value read afterwards
            ' comes from this lookup.
            AppState.CurrentCode = Trim(mskConto.Text)
            AppState.CurrentDescription = ""
            ' This line runs after the mode blocks above, so it decides the final WIN_PR_CLIFOR
            ' value.
            If OperationMode = StringTable.GetString2(61580) Then AppState.WIN_PR_CLIFOR = True Else AppState.WIN_PR_CLIFOR = False

            ' The lookup dialog opens modally only when LookupItemCode returns an empty result and
            ' CurrentDescription equals a particular string-table value.
            If Frm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    Frm.ShowDialog(Me)
                End If
            End If

            Risp = AppState.CurrentDescription
            DB_ = CStr(AppState.LastKeyCode)

            ' CurrentCode may have been changed by the lookup or the dialog, so the box shows the
            ' resolved code.
            mskConto.Text = AppState.CurrentCode
            AccountText = AppState.CurrentCode
        End If

    End Sub

    Private Sub OnGridCellClick2(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick
        ' A row index of -1 is the header, so only double-clicks on real rows outside the tick
        ' column open a row.
        If e.ColumnIndex <> 0 And e.RowIndex >= 0 Then OpenSelectedRow()
    End Sub

    Private Sub CancelCellEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        ' Only the tick column can be edited; an edit in any other column is cancelled.
        If e.ColumnIndex <> 0 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub RefreshOnActivated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' Runs on every activation, so the layout is fitted to the screen each time the form
        ' regains focus.
        ResizeToScreen()
        If MdiParent IsNot Nothing Then MdiParent.Refresh()
    End Sub

    Private Sub OnKeyDownShortcut(eventSender As Object, eventArgs As KeyEventArgs) Handles MyBase.KeyDown
        ' ExitCode records the code of every key pressed, not only the keys handled below.
        ExitCode = CShort(eventArgs.KeyCode)
        Select Case eventArgs.KeyCode

            Case Keys.Escape
                ExitCode = 27
                Me.Close() : eventArgs.Handled = True
            Case Keys.F2
                ' The form is hidden while the modal invoice form runs and shown again afterwards,
                ' then the grid is rebuilt.
                Me.Visible = False
                Dim XFrm As New InvoiceForms.InvoiceEntryForm(StringTable.GetString2(59224) & Space(3))
                XFrm.DocTypeCode = StringTable.GetString2(59224) & Space(3)
                XFrm.ActionCode = StringTable.GetString2(135300)
                XFrm.ShowDialog()
                Me.Visible = True
                InitializeFlexGrid() : eventArgs.Handled = True
            Case Keys.F3
                Me.Visible = False
                Dim XFrm As New InvoiceEntry3.InvoiceEntryForm(StringTable.GetString2(132828) & Space(3))
                XFrm.DocumentType2 = StringTable.GetString2(132828) & Space(3)
                XFrm.DocumentType = StringTable.GetString2(135300)
                XFrm.ShowDialog()
                Me.Visible = True
                InitializeFlexGrid() : eventArgs.Handled = True
            Case Keys.F4
                With FlexConti
                    ' Each sort checks the column count before sorting by column index. F4 and F9
                    ' both sort by column 2.
                    If .RowCount > 0 And .ColumnCount > 2 Then
                        .Sort_Manuale(New Integer() {2}, ListSortDirection.Ascending, 0)
                    End If
                End With
            Case Keys.F5
                With FlexConti
                    If .RowCount > 0 And .ColumnCount > 5 Then
                        .Sort_Manuale(New Integer() {5}, ListSortDirection.Ascending, 0)
                    End If
                End With
            Case Keys.F6
                Me.Visible = False
                ' Each pass makes a new search and ledger form pair and disposes both on either
                ' path. The ledger opens only if LoadLedger returns True, and the loop ends when
                ' the search form returns ExitKey 27.
                Do
                    Dim SearchFrm As New DocumentSearchForm
                    Dim LedgerFrm As New LedgerForm
                    SearchFrm._resultRecord = LedgerFrm
                    SearchFrm.ShowDialog(Me)
                    If SearchFrm.ExitKey <> 27 Then
                        If LedgerFrm.LoadLedger() Then LedgerFrm.ShowDialog(Me)
                    Else
                        LedgerFrm.Dispose() : SearchFrm.Dispose()
                        Exit Do
                    End If
                    LedgerFrm.Dispose() : SearchFrm.Dispose()
                Loop
                ' Makes the form visible again after the whole search loop has run hidden.
                MyBase.Show()
                FlexConti.Focus()
                eventArgs.Handled = True

            Case Keys.F7

                With FlexConti
                    If .RowCount > 0 And .ColumnCount > 14 Then
                        .Sort_Manuale(New Integer() {14}, ListSortDirection.Ascending, 0)
                    End If
                End With

            Case Keys.F8

                eventArgs.Handled = True

                Dim auth_ As String = StringTable.GetString2(480)

                ' The value read from storage replaces the initial one. If it matches a particular
                ' string-table value, a message is shown instead of posting. Otherwise F8 runs the
                ' same validation as clicking cmdElabora.
                auth_ = DatabaseMaintenance.ReadStoredValue()

                If auth_ = StringTable.GetString2(106) Then
                    MsgBox(StringTable.GetString2(611158), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Else
                    ValidateAndPost(cmdElabora, New System.EventArgs())
                End If

            Case Keys.F9
                With FlexConti
                    If .RowCount > 0 And .ColumnCount > 2 Then
                        .Sort_Manuale(New Integer() {2}, ListSortDirection.Ascending, 0)
                    End If
                End With
        End Select
    End Sub

    Private Sub OnEnterKeyPressed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles FlexConti.KeyDown
        ' Keys.Return has the value 13, so both tests match the same Enter key.
        If eventArgs.KeyCode = 13 Or eventArgs.KeyCode = Keys.Return Then
            OpenSelectedRow()
        End If
    End Sub

    Private Sub ConfirmAndDelete(sender As Object, e As EventArgs) Handles btnRipresaScad.Click
        ' The confirmation text ends with _lastResumeCode. On Yes, the purge runs with a counter
        ' that starts at 0, then the grid is reloaded and a completion message is shown.
        If MsgBox(StringTable.GetString2(688662) & _lastResumeCode, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = vbYes Then
            Dim XxC As Short = 0
            DbaseMaintenanceTasks.PurgeExpiredRecords(_lastResumeCode, XxC, True)
            RefreshInputs(Nothing, Nothing)
            MsgBox(StringTable.GetString2(37076), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
    End Sub

    Private Sub UpdateSelectionTotals(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellContentClick
        ' Reacts only to clicks in the tick column, while no earlier run is still changing cells
        ' and the form is visible. Each click recounts all ticked rows from scratch and sums
        ' column 8. For example, ticked rows holding 100.50 and 20 give a count of 2 and a total
        ' of 120.50.
        If e.ColumnIndex = 0 And _isLoaded = False Then

            If Me.Visible Then

                Dim riga1 As Integer
                Dim Valore As Decimal = 0
                Dim Tipo, Cod As String
                Dim nSele As Integer = 0
                Dim TotSele As Decimal = 0
                Cod = ""
                Dim VB6 As New DateFormatter

                With FlexConti

                    If e.ColumnIndex = 0 Then

                        For riga1 = 0 To .RowCount - 1
                            Select Case Val(FlexConti.TextMatrix(riga1, 0))
                                Case -1
                                    ' When CacheMinutes is 4, only one row may be selected. On
                                    ' reaching a second checked row, the totals of the row that
                                    ' stays checked are shown, the clicked row is unchecked, and
                                    ' the current cell moves off column 0.
                                    If AppState.CacheMinutes = 4 And nSele > 0 Then
                                        ' _isLoaded stays True while this branch changes cells,
                                        ' and the check at the top of the handler ignores clicks
                                        ' meanwhile.
                                        _isLoaded = True
                                        ' With rows 2 (40) and 5 (60) ticked and row 2 just
                                        ' clicked, the loop reaches row 5 with nSele 1, so the
                                        ' total becomes 60. If row 5 was the one clicked, the
                                        ' total stays at 40. In both cases the count shows 1.
                                        If riga1 <> e.RowIndex Then TotSele = CDec(CDbl(.TextMatrix(riga1, 8)))
                                        lblTotaleSel.Text = VB6.Format(TotSele, StringTable.GetString2(60400))
                                        lblSelezioni.Text = Str(nSele)
                                        MsgBox(StringTable.GetString2(688756), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                        ' Clears the tick on the row just clicked, and then moves
                                        ' the current cell to column 1 of that row.
                                        FlexConti.TextMatrix(e.RowIndex, 0) = StringTable.GetString2(1580)
                                        FlexConti.CurrentCell = FlexConti(1, e.RowIndex)
                                        _isLoaded = False
                                        Exit Sub
                                    End If
                                    nSele += 1
                                    Tipo = Trim$(.TextMatrix(riga1, 11))
                                    Valore = CDec(CDbl(.TextMatrix(riga1, 8)))

                                    If OperationMode = StringTable.GetString2(330) And Tipo = StringTable.GetString2(64) Then
                                    End If
                                    If OperationMode = StringTable.GetString2(58) And Tipo = StringTable.GetString2(46) Then
                                    End If
                                    TotSele = TotSele + Valore
                            End Select
                        Next
                        ' Str puts a leading space before a count that is not negative, such as "
                        ' 2"; the Val calls in the other handlers read it back as 2.
                        lblSelezioni.Text = Str(nSele)
                        lblTotaleSel.Text = VB6.Format(TotSele, StringTable.GetString2(60400))
                    End If
                End With
            End If
        End If
    End Sub

End Class
End Namespace
