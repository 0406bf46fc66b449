' Handles the interactive side of an accounting-entry form: checking the registration and document
' dates, the OK and close flow, function-key shortcuts over the FlexConti account grid, which grid
' cells may be edited, and importing payments from a balance report. The date handlers restore
' SessionState.AppState.KeyInput whenever they reject a value. The registration date is copied
' into the document date once it parses. OK stores the accepted registration date in LastRunStamp,
' which later completes short typed dates. The flags IsAccepted, IsCancelled, IsLinked and
' IsCloseConfirmed are shared by OK, Escape and the validators to decide whether the form may
' close.
Imports QuickMastro

Namespace AccountEntry
Partial Friend Class DeferredVatForm
    Inherits System.Windows.Forms.Form

#Region "var globali"
    ''' <summary>
    ''' Public so the caller can set it; when True, OnOkClicked closes the form after its message,
    ''' even with no attachment and no cancellation.
    ''' </summary>
    Public IsLinked As Boolean
#End Region

#Region "var private"
#End Region

#Region "EventiForm"


    ''' <summary>
    ''' Only runs its checks while the form is visible. An older year is only a warning and does not
    ''' reject the date; a date rejected by IsSecondDateEarlier or that does not parse is cancelled
    ''' and restored.
    ''' </summary>
    Private Sub ValidateDocumentDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskDataDoc.Validating
        Dim f As New Dialogs.MessageDialog
        If Me.Visible Then
            Me.mskDataDoc.Text = Formatter.Format(mskDataDoc.Text, Resources2.StringTable.GetString2(1090))
            Dim dtefatt As String = mskDataDoc.Text
            Dim dtereg As String = mskDataReg.Text
            If IsDate(dtefatt) Then
                ' Characters 7-10 are compared as the year, so a text such as "15/03/2023" gives
                ' 2023, assuming the formatted text keeps the year at that position.
                If Val(Mid(dtefatt, 7, 4)) < Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Then
                    f.lblTesto.Text = Resources2.StringTable.GetString2(62644)
                    f.ShowDialog()
                End If
                Dim mymsg As Integer = 0
                ' IsSecondDateEarlier reports through the ByRef mymsg; only the value 1 rejects
                ' the document date against the registration date.
                Calculations.DateChecks.IsSecondDateEarlier(dtefatt, dtereg, mymsg)
                If mymsg = 1 Then
                    MsgBox(Resources2.StringTable.GetString2(319404), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    Me.mskDataDoc.Text = SessionState.AppState.KeyInput
                    e.Cancel = True
                    Beep()
                    Me.mskDataDoc.Focus()
                End If
            Else
                Beep()
                e.Cancel = True
                Me.mskDataDoc.Text = SessionState.AppState.KeyInput
                Me.mskDataDoc.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skipped once a close has been confirmed, so leaving the field while closing does not block
    ''' the form.
    ''' </summary>
    Private Sub ValidateRegistrationDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskDataReg.Validating
        Dim testo2 As String
        If Me.Visible And Not IsCloseConfirmed Then
            Dim ComplTesto As String
            ' controllo cosa hanno digitato (visto che la data viene dai soli numeri 2 o 5 cifre)
            Dim reply As String
            reply = Trim(mskDataReg.Text)
            ' The day is completed from LastRunStamp (the registration date saved by the last OK),
            ' not from today: with stamp "01/03/2024", Mid(…,3,10) is "/03/2024", so typing "07"
            ' gives "07/03/2024".
            If Len(reply) = 2 Then 'hanno solo digitato il giorno la data corrente)
                ComplTesto = reply & Mid(SessionState.AppState.LastRunStamp, 3, 10)
                Me.mskDataReg.Text = ComplTesto
            End If
            ' Mid(stamp,6,5) is the year part, so "07/04" with stamp "01/03/2024" becomes
            ' "07/04/2024".
            If Len(reply) = 5 Then 'hanno solo digitato il giorno e il mese (prendo l'anno della data corrente)
                ComplTesto = reply & Mid(SessionState.AppState.LastRunStamp, 6, 5)
                Me.mskDataReg.Text = ComplTesto
            End If

            Me.mskDataReg.Text = Formatter.Format(Me.mskDataReg.Text, Resources2.StringTable.GetString2(1114))
            If IsDate(Me.mskDataReg.Text) Then
                If AmountTools.AppHelpers.IsValidCode(Me.mskDataReg.Text) = False Then
                    e.Cancel = True
                    MsgBox(Resources2.StringTable.GetString2(319460), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    Me.mskDataReg.Text = SessionState.AppState.KeyInput
                Else
                    Dim cmsg As Integer
                    'controllo che la data inserita è in scadenza del periodo corrispondente
                    'altrimenti avviso e chiedo se continuare
                    cmsg = 0
                    testo2 = Me.mskDataReg.Text
                    ' CheckRemoteExpiry reports through the ByRef cmsg; only 3 causes the warning
                    ' and the cancel, and other values let the date through.
                    Calculations.DateChecks.CheckRemoteExpiry(testo2, cmsg)
                    If cmsg = 3 Then
                        MsgBox(Resources2.StringTable.GetString2(319524), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        e.Cancel = True

                    End If
                End If
                ' Runs for every date that parses, even when an inner check cancelled, so the
                ' document date always mirrors the registration field's current text.
                Me.mskDataDoc.Text = Me.mskDataReg.Text
            Else
                Beep()
                Me.mskDataReg.Text = SessionState.AppState.KeyInput
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' CanClose must pass before anything changes; then the registration date is saved for the date
    ''' completion in ValidateRegistrationDate.
    ''' </summary>
    Private Sub OnOkClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'contollo che sia tutto ok prima di accettare
        If CanClose() = False Then Exit Sub
        ExportPath = mskDataReg.Text
        SessionState.AppState.LastRunStamp = mskDataReg.Text

        ' An accepted, cancelled, linked or close-only entry may only close; any other state
        ' resets the form for a new record instead.
        If IsAccepted Or IsCancelled Or IsLinked Or AllowCloseOnly Then
            If IsCancelled Or HasAttachment Then
                IsCloseConfirmed = True
                Me.Close()
            Else
                MsgBox(Resources2.StringTable.GetString2(319840), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                If IsLinked Or AllowCloseOnly Then
                    IsCloseConfirmed = True
                    Me.Close()
                End If
                If IsAccepted = True Then Exit Sub
            End If
        Else
            ' New-record path: restores the document type prefix, clears the entry through
            ' PrepareNewRecord and puts the cursor back on the registration date.
            Me.txtTypeDoc.Text = AccountCodePrefix
            Call PrepareNewRecord()

            Me.Refresh()
            mskDataReg.Focus()
        End If

    End Sub

    ''' <summary>
    ''' GetNextNumProg_M returns either the next number or a sentinel string; the sentinel closes
    ''' the form, any other value becomes CompanyCode and is shown.
    ''' </summary>
    Public Sub LoadNextProgressNumber()
        Dim numProgStringa As String
        numProgStringa = GetNextNumProg_M()
        If numProgStringa = Resources2.StringTable.GetString2(30804) Then
            Close()
        Else
            CompanyCode = numProgStringa
            mskProgress.Text = CompanyCode
        End If
    End Sub

    Private Sub HandleKeyShortcuts(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) 'non utilizzo sempre la routine d'Aggiunta automatica Riga DataGrid
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        Dim k As Integer
        Dim ticstringa As String
        ' TASTI FUNZIONE allineamento contabilità x vendite o collegamento
        If IsAccepted Or IsCancelled Then
            'TASTO +  premendo F7
            If KeyCode = 118 And IsClosing = False Then
                If PostAccruals(True, False) = True Then
                    If SessionState.AppState.IsReadOnly = True Then
                        Dim aa1 = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
                        Dim ll6 As New List(Of DataFileTools.FileHelper.RecordEntry)
                        Dim r6 As New DataFileTools.FileHelper.RecordEntry
                        r6.Title = mskProgress.Text
                        r6.Detail = Resources2.StringTable.GetString2(58)
                        r6.Note = SessionState.AppState.ArchiveDocumentType
                        ll6.Add(r6)
                        DataFileTools.FileHelper.ExportRecords(aa1, ll6)
                    End If
                End If
                MsgBox(Resources2.StringTable.GetString2(210720), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                IsCloseConfirmed = True
                Me.Close()
                KeyCode = 0
                e.Handled = True
                Exit Sub
            End If
        End If

        ' se stiamo inserendo un valore disabilita la funzione
        If IsClosing = False Then
            ' F3 writes the balance of the current row's account into one of the two amount
            ' columns, clearing the other.
            If KeyCode = 114 And IsClosing = False Then
                Try
                    Dim a As Integer = Me.FlexConti.CurrentCell.ColumnIndex
                    Dim ss As String = Me.FlexConti.CurrentRow.Cells.Item(0).Value.ToString.Trim
                    ' The account code is padded and cut to 7 characters: "1234567890" gives
                    ' "1234567", while "12" stays "12".
                    Dim stik As String = Trim(Mid(ss & Space(7), 1, 7))
                    Dim j1 As Decimal = AmountTools.AppHelpers.CalculateBalance(stik)
                    Dim imp_pre As Decimal = Val(Me.FlexConti.CurrentRow.Cells.Item(2).Value)
                    Dim imp_pre2 As Decimal = Val(Me.FlexConti.CurrentRow.Cells.Item(3).Value)
                    ' Column 3 is chosen when it already holds an amount or the cursor is on it,
                    ' but never while the cursor is on column 2; for example, cursor on column 2
                    ' always fills column 2.
                    If (imp_pre2 <> 0 Or a = 3) And a <> 2 Then
                        Me.FlexConti.CurrentRow.Cells.Item(3).Value = Formatting.AmountFormatter.FormatDecimal(j1, 2)
                        'inverto i valori sulle colonne 2-3
                        Me.FlexConti.CurrentRow.Cells.Item(2).Value = ""
                    Else
                        Me.FlexConti.CurrentRow.Cells.Item(2).Value = Formatting.AmountFormatter.FormatDecimal(j1, 2)
                        'inverto i valori sulle colonne 2-3
                        Me.FlexConti.CurrentRow.Cells.Item(3).Value = ""
                    End If

                Catch ex As Exception
                End Try
                KeyCode = 0
                e.Handled = True
                Exit Sub
            End If
            If KeyCode = 113 And IsClosing = False Then 'ricerca di un piano di conto: la F2
                ' New search and ledger forms are created on each pass; the loop repeats until the
                ' search dialog reports Escape (27) as its exit key.
                Do
                    'istanzio le form di destinazione e ricerca
                    Dim frm As New AccountDialogs.DocumentSearchForm
                    Dim frmRicerca As New LedgerViewer.LedgerForm
                    frm._resultRecord = frmRicerca
                    frm.ShowDialog()
                    ' mon esce premendo escape proseguo nella ricerca finchè non verrà premuto escape
                    If frm.ExitKey = 27 Then Exit Do
                    If frmRicerca.HasSelection() Then frmRicerca.ShowDialog()
                Loop
                KeyCode = 0
                e.Handled = True
                Exit Sub
            End If
            ' F4 opens a separate entry form modally and does not read its result.
            If KeyCode = 115 Then
                KeyCode = 0
                Dim frmqExtra As New Invoicing2.AccountEntryForm
                frmqExtra.ShowDialog()
                e.Handled = True
                Exit Sub
            End If
            ' F5 removes the current row and appends a fresh one at the end, so the row count
            ' stays the same; removing row 3 moves the cursor to row 2, and row 0 stays at 0.
            If KeyCode = 116 Then
                Dim a As Integer = Me.FlexConti.CurrentCell.RowIndex
                FlexConti.RemoveItem(a)
                FlexConti.AddItem(Resources2.StringTable.GetString2(480), -1)
                If a > 0 Then
                    a = a - 1
                End If
                FlexConti.CurrentCell = FlexConti.Item(0, a)
                KeyCode = 0
                ' Totals are recomputed because the removed row may have held amounts.
                RecalculateTotals()
                e.Handled = True
                Exit Sub
            End If
            If KeyCode = 121 And IsClosing = False Then 'F10 salva il documento
                e.Handled = True
                cmdOK.Focus()
                ' Moving focus to cmdOK first lets the Validating handler of the field being left
                ' run before the save logic is invoked directly.
                OnOkClicked(Me.cmdOK, New System.EventArgs)
                KeyCode = 0
                Exit Sub
            End If
            'visualizzare il codice
            If KeyCode = 123 And IsClosing = False Then
                If Not Me.ActiveControl Is Nothing Then
                    If Me.ActiveControl.Name = Me.FlexConti.Name Then
                        KeyCode = 0
                        With FlexConti
                            k = Me.FlexConti.CurrentCell.RowIndex
                            ' se il conto è vuoto basta uscire...
                            ticstringa = Trim(.TextMatrix(k, 0))
                            If ticstringa <> "" Then
                                'altrimenti mostro il codice in descrizione
                                Dim mydescriz As String = ""
                                CodeUtils.RecordLookup.PromptForCode(ticstringa, mydescriz)
                                .TextMatrix(k, 4) = mydescriz
                            End If
                        End With
                        e.Handled = True
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Escape closes straight away while closing, on index 0 or after a confirmed close;
        ' otherwise it asks for OK/Cancel first.
        If KeyCode = 27 Then
            If IsClosing Or SelectedIndex = 0 Or IsCloseConfirmed Then
                Me.Close()
            Else
                If MsgBox(Resources2.StringTable.GetString2(97992), MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
                    Me.Close()
                End If
            End If
            KeyCode = 0
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Editing starts cancelled and is re-enabled only for allowed cells, so column 1 is never
    ''' editable.
    ''' </summary>
    Private Sub HandleCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        e.Cancel = True
        ' In that mode an amount cell whose color differs from the panel color is locked, and the
        ' method leaves with the edit cancelled.
        If CurrentMode = Resources2.StringTable.GetString2(30576) Then If e.ColumnIndex = 2 Or e.ColumnIndex = 3 Then If Me.FlexConti.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Style.BackColor <> SessionState.AppState.PanelBackColor Then Exit Sub 'se l'importo è bloccato esce
        Dim sommaposiz As Integer
        ' With HasAttachment2 and a non-blank AccountNumber, rows 0 to 8 are read-only except row
        ' 1.
        If HasAttachment2 Then
            sommaposiz = e.RowIndex
            If Trim(AccountNumber) <> "" Then
                For i As Integer = 0 To 8
                    If sommaposiz = i And i <> 1 Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Next
            End If
        End If
        'consento la modifica
        If e.ColumnIndex = 0 Then e.Cancel = False
        ' Amounts and description (columns 2-4) may be edited only once the row has an account
        ' code; otherwise the cursor is sent back to column 0.
        If Trim(FlexConti.TextMatrix(e.RowIndex, 0)) <> "" Then
            If e.ColumnIndex = 2 Then e.Cancel = False
            If e.ColumnIndex = 3 Then e.Cancel = False
            If e.ColumnIndex = 4 Then e.Cancel = False
        Else
            ' colonne bloccate
            If e.ColumnIndex = 2 Or e.ColumnIndex = 3 Or e.ColumnIndex = 4 Then
                FlexConti.Col = 0
            End If

        End If
    End Sub


    Private Sub OpenPaymentList(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIvaEsigDiff.Click
        cmdListaFatture.Visible = False
        Dim preLoadGrid As Boolean
        ' Static keeps its value across clicks for the lifetime of the form.
        Static ExtraFlag As Boolean
        Dim frmIncDaSaldare As New BalanceReports3.BalanceReportForm
        With frmIncDaSaldare
            If ExtraFlag = False Then
                ExtraFlag = True
            Else
                preLoadGrid = False
            End If
            .cmdIncassoPG.Visible = False
            .cmdIncPgScadute.Visible = False

            ' The Mid lengths must equal the lengths of the resource strings, or these tests never
            ' match. When nothing matches, ModuleCode keeps the form's own value; when both
            ' tests match, the second wins.
            If Mid(DisplayDocumentType, 1, 4) = Resources2.StringTable.GetString2(279902) Or Mid(DisplayDocumentType, 1, 5) = Resources2.StringTable.GetString2(282200) Then
                .ModuleCode = Resources2.StringTable.GetString2(318876)
            End If
            If Mid(DisplayDocumentType, 1, 3) = Resources2.StringTable.GetString2(317530) Or Mid(DisplayDocumentType, 1, 5) = Resources2.StringTable.GetString2(282214) Then
                .ModuleCode = Resources2.StringTable.GetString2(79058)
            End If
            ' The filters are set before LoadRegister so the register loads with them.
            .ShowZeroBalance = False
            .LoadRegistryItems()
            .chkFTSaldate.Checked = False
            .chkMostraSoloSaldate.Checked = True
            .OptDataReg.Checked = True
            .chkMostraResiduoZero.Checked = False
            .LoadRegister("", True, False, "", preLoadGrid)
            .ShowDialog()
        End With
        ' After the modal report closes, its selection is loaded into this form, and the
        ' total-income check runs on txtTotIncPg so the field reflects the loaded payments.
        LoadFromRecord(frmIncDaSaldare, -1)
        ValidateTotalIncome(txtTotIncPg, New System.ComponentModel.CancelEventArgs(True))
    End Sub

#End Region

End Class
End Namespace
