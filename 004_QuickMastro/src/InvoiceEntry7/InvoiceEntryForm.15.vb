' Sets up and drives an entry form for a numbered operation, covering a deletion mode, a view-only
' mode and the grid and field events. SetModCancella labels the previous/next buttons from
' CurrentNumber and resets the form flags. It then builds the grids, loads the record, recomputes
' the rows and clears _isLoading, which lets the VAT-code Validating handlers act. FlexFA's
' CellValidating and CellEndEdit handlers reformat the amount columns, cap them and choose the
' next cell to focus. The LostFocus handlers copy text into the shared ClientCodeInput.
' cmdMastrino passes the choices made in a search dialog to a ledger form and shows it.
Imports System.ComponentModel

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read with Val, so only its leading digits count; a blank value gives 0.
    ''' </summary>
    Public CurrentNumber$
    ''' <summary>
    ''' Compared with two string-table values, which pick the window title and decide whether the
    ''' import at the end of SetModCancella runs.
    ''' </summary>
    Public OperationMode$
    ''' <summary>
    ''' Copied into txtTypeDoc at the end of SetModCancella, so it must be set before that call.
    ''' </summary>
    Public ContoText$


    ''' <summary>
    ''' arrHexNumOperaz goes to LoadInvoice unchanged.
    ''' </summary>
    Public Sub SetModCancella(arrHexNumOperaz() As String)
        frameAvantiDietro.Visible = True
        btnPrecNum.Text = Resources2.StringTable.GetString2(60844)
        ' The previous button keeps its fixed label unless the number is above 1. For example,
        ' CurrentNumber "5" labels the buttons 4 and 6, while "1" labels only the next button, as
        ' 2.
        If Val(CurrentNumber) > 1 Then btnPrecNum.Text =
        (Val(CurrentNumber) - 1).ToString(SessionState.AppState._FORMATDATAESTESA)
        btnNextNum.Text = (Val(CurrentNumber) + 1).ToString(SessionState.AppState._FORMATDATAESTESA)

        ' Cleared before loading, so nothing from an earlier operation carries over.
        SessionState.AppState.ExportPath = ""
        Me.Text = Resources2.StringTable.GetString2(508862)
        cmdCancella.Visible = True
        IsAuthorized = False
        IsReadOnly = False
        HasPendingChanges = False
        CanCancel = True

        HasDeferredRates = False

        StatusBar1.Items.Item(7).Text = Resources2.StringTable.GetString2(490906)
        StatusBar1.Items.Item(7).AutoSize = True

        If OperationMode = Resources2.StringTable.GetString2(97136) Then
            Me.Text = Resources2.StringTable.GetString2(508956)
        End If
        If OperationMode = Resources2.StringTable.GetString2(97196) Then
            Me.Text = Resources2.StringTable.GetString2(509032)
        End If


        ' The grids are built before LoadInvoice so the loaded rows have a grid to fill.
        InitializeFlexGrids()
        LoadInvoice(arrHexNumOperaz)

        ' Cleared only after the load, so the Validating handlers on txtCodIVAACQ and txtCodIVAVEN
        ' skip EditVatCodes while the fields are being filled.
        _isLoading = False
        IsDirty = False
        ' Recomputes the rows with no column in focus, the same call that follows an ordinary
        ' amount edit.
        ProcessGridRows(False, -1)


        AttachmentPath2 = ""

        ' The attachment buttons depend on the AttachmentPath that the load left behind.
        If Trim(AttachmentPath) = "" Then
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        Else
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        End If

        txtTypeDoc.Text = ContoText

        'ATTIVAZIONE FE ACQUISTI
        If IsCreditNote = True And OperationMode = Resources2.StringTable.GetString2(97136) Then
            ' Reached only when IsCreditNote is True and OperationMode matches the first mode
            ' value. The three records are written only if RunImport(True) succeeds and the
            ' application state is read-only. AttachmentNames must then hold at least three
            ' entries, at indexes 0 to 2.
            If RunImport(True) = True Then
                If SessionState.AppState.IsReadOnly Then
                    ' The name is built from ArchiveKey and converted with CStr when the records
                    ' are exported.
                    Dim nomeArchivio As Object = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
                    Dim voci As New List(Of DataFileTools.FileHelper.RecordEntry)
                    Dim voce As New DataFileTools.FileHelper.RecordEntry
                    voce.Title = AttachmentNames(0)
                    voce.Detail = Resources2.StringTable.GetString2(58)
                    voce.Note = SessionState.AppState.ArchiveDocumentType
                    voci.Add(voce)
                    voce = New DataFileTools.FileHelper.RecordEntry
                    voce.Title = AttachmentNames(1)
                    voce.Detail = Resources2.StringTable.GetString2(58)
                    voce.Note = SessionState.AppState.ArchiveDocumentType
                    voci.Add(voce)
                    voce = New DataFileTools.FileHelper.RecordEntry
                    voce.Title = AttachmentNames(2)
                    voce.Detail = Resources2.StringTable.GetString2(58)
                    voce.Note = SessionState.AppState.ArchiveDocumentType
                    voci.Add(voce)
                    DataFileTools.FileHelper.ExportRecords(CStr(nomeArchivio), voci)
                End If
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Locks the inputs, grids and frames and hides the action buttons. Setting IsReadOnly also
    ''' makes UpdateStatusBar skip its editing hints.
    ''' </summary>
    Public Sub SoloVisualizza()
        TabPage1.Enabled = False
        TabPage2.Enabled = False

        mskConto.Enabled = False
        mskNumFT.Enabled = False
        mskDeskOp.Enabled = False
        mskTotFattura.Enabled = False

        FlexFA.Enabled = False
        FrameFV.Enabled = False
        FrameGC.Enabled = False
        FrameData.Enabled = False

        cmdCancella.Visible = False
        cmdOK.Visible = False
        cmdAllegaIns.Visible = False
        cmdEraseAllegato.Visible = False

        IsReadOnly = True

        FrameProtIVA.Enabled = False
    End Sub

    'Gestione evento di ridimensionamento della form per resize anche caselle griglie.
    Private Sub OnFormResize(sender As Object, e As EventArgs)
        ' The status bar is refreshed on every resize, not only when the layout changes.
        Call UpdateStatusBar()

        ' IsEditable works as a one-shot flag: it is cleared here, so the frames grow only on the
        ' first resize after it is set and later resizes do not keep enlarging them.
        If IsEditable = True Then
            IsEditable = False

            ' delta is the free height below FrameGC. It is used only above 99 and is capped at
            ' 290. For example, a delta of 200 gives delta3 = CInt(176 / 3) = 59: FrameFA and
            ' FrameFV grow by 59, FrameFV moves down 59, and FrameGC moves down 118 and grows 59.
            Dim delta = Me.Height - (FrameGC.Top + FrameGC.Height)
            If delta > 99 Then
                If delta > 290 Then delta = 290
                Dim delta3 = CInt((delta - 24) / 3)

                FrameGC.Top += delta3 * 2
                FrameGC.Height += delta3
                FrameFV.Top += delta3
                FrameFV.Height += delta3
                FrameFA.Height += delta3


            End If
            If Me.Width >= 1200 Then
                FrameFA.Width = 1100

            End If

            ' Keeps the grid at least 1050 wide whether or not the form reached 1200.
            If FlexFA.Width < 1050 Then FlexFA.Width = 1050
            UpdateProgressLabels()

        End If

        ' Every resize ends with focus and selection on mskDataReg.
        mskDataReg.SelectAll()
        mskDataReg.Focus()
    End Sub

    ''' <summary>
    ''' Works only while the form is visible, and addresses the status items by index up to 10.
    ''' </summary>
    Private Sub UpdateStatusBar()
        If Me.Visible Then
            For Each itm As ToolStripItem In StatusBar1.Items
                ' Every item is blanked first, so hints from the previous control do not remain.
                itm.Text = Space(8)
            Next
            StatusBar1.Items.Item(0).Text = Resources2.StringTable.GetString2(328686)
            If Not IsReadOnly Then

                ' The hint depends on whether mskDeskOp is blank or its first three characters
                ' match a string-table value.
                If mskDeskOp.Text.Trim() = "" Or Mid(mskDeskOp.Text, 1, 3) = Resources2.StringTable.GetString2(483188) Then
                    StatusBar1.Items.Item(6).Text = Resources2.StringTable.GetString2(483198)
                Else
                    StatusBar1.Items.Item(6).Text = Resources2.StringTable.GetString2(483234)
                End If

                ' ActiveControl or CurrentCell can be Nothing; the exception is swallowed, which
                ' skips only the per-control hints, and the items below are still set.
                Try
                    If Me.ActiveControl.Name = FlexFA.Name Then
                        Dim col_x As Integer
                        col_x = FlexFA.CurrentCell.ColumnIndex
                        If col_x = 0 Then StatusBar1.Items.Item(1).Text = Resources2.StringTable.GetString2(483326)
                        If col_x = 2 Then StatusBar1.Items.Item(3).Text = Resources2.StringTable.GetString2(483260)
                        If col_x = 3 Then StatusBar1.Items.Item(3).Text = Resources2.StringTable.GetString2(483296)
                        StatusBar1.Items.Item(5).Text = Resources2.StringTable.GetString2(483346)
                    End If
                    If Me.ActiveControl.Name = mskDataReg.Name Or Me.ActiveControl.Name = mskDataDoc.Name Then StatusBar1.Items.Item(3).Text = Resources2.StringTable.GetString2(483482)


                Catch ex As Exception

                End Try

                StatusBar1.Items.Item(2).Text = Resources2.StringTable.GetString2(483382)

                StatusBar1.Items.Item(4).Text = Resources2.StringTable.GetString2(58548)
                StatusBar1.Items.Item(10).Text = Resources2.StringTable.GetString2(232406)

            End If

            ' SetModCancella sets CanCancel, so item 7 shows this hint whenever the form was
            ' opened that way.
            If CanCancel = True Or HasPendingChanges Then
                StatusBar1.Items.Item(7).Text = Resources2.StringTable.GetString2(328902)
                StatusBar1.Items.Item(7).AutoSize = True

            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs after CellValidating, which has already reformatted the text of columns 2 and 4.
    ''' </summary>
    Private Sub OnFlexCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles FlexFA.CellEndEdit
        Dim r As Integer = e.RowIndex
        Dim c As Integer = e.ColumnIndex
        Dim rr As Integer = r
        Dim cc As Integer = c
        ' Header cells, with a negative row, are ignored.
        If r < 0 Then Exit Sub
        With FlexFA
            If c = 2 Or c = 4 Then
                ' Columns 2 and 4 are rewritten to two decimals and then capped at
                ' AppState.Increment. For example, with an Increment of 1000, an entry of 1500 is
                ' replaced by the two-decimal text of 1000.
                .TextMatrix(r, c) = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText((.TextMatrix(r, c))))), 2)
                Dim tmp_val = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText((.TextMatrix(r, c)))))
                If tmp_val > SessionState.AppState.Increment Then
                    .TextMatrix(r, c) = Formatting.AmountFormatter.FormatDecimal(SessionState.AppState.Increment, 2)
                End If

                ' A non-zero amount in column 2 overwrites column 4 with a fixed string-table
                ' value.
                If Val(.TextMatrix(r, c)) <> 0 Then
                    If c = 2 Then .TextMatrix(r, 4) = (Resources2.StringTable.GetString2(1580))
                End If
                Dim mat As String = .TextMatrix(r, 3)
                mat = mat.Trim()
                ' When column 3 already holds text, the rows are recomputed with column 2 named;
                ' otherwise a general recompute runs.
                If c = 2 And mat <> "" Then
                    ProcessGridRows(True, c)
                Else
                    ProcessGridRows(False, -1)
                End If


            End If
            ' After column 0 is edited, EditGridRow runs and focus goes to column 2 of the same
            ' row. The method then returns, bypassing the generic navigation at the end.
            If c = 0 Then
                Dim r16 As Short = r
                EditGridRow(r16, Resources2.StringTable.GetString2(59224))
                r = r16
                IsDirty = False
                .NextCurrentCol = 2
                .NextCurrentRow = rr
                Exit Sub
            End If

            ' A blank column 5 copies the value of the row above, unless that value contains a
            ' given string-table text. Row 0 never copies.
            If c = 5 Then
                Dim test1 = Trim(FlexFA.TextMatrix(r, 5))
                If r > 0 Then
                    Dim test2 = Trim(FlexFA.TextMatrix(r - 1, 5))
                    If test2 <> "" And test1 = "" And test2.Contains(Resources2.StringTable.GetString2(1474)) = False Then
                        FlexFA.TextMatrix(r, 5) = test2
                    End If
                End If
            End If
            If c = 3 Then
                ' When ProcessGridRows accepts the column 3 edit and a later row exists, focus
                ' jumps to column 0 of the next row.
                If ProcessGridRows(True, c) Then
                    If r < FlexFA.RowCount - 1 Then
                        .NextCurrentCol = 0
                        .NextCurrentRow = rr + 1
                        Exit Sub
                    End If
                End If
            End If

        End With

        With FlexFA
            ' -1 means no target has been chosen yet, so the default is the next column in the
            ' same row. The loop skips hidden or out-of-range columns and wraps to column 0 of the
            ' next row, clamped to the last row. For example, with 6 columns, an edit in column 5
            ' of row 2 leads to column 0 of row 3.
            If .OnEnterGoNextCol Then
                If .NextCurrentRow = -1 Then .NextCurrentRow = rr
                If .NextCurrentCol = -1 Then .NextCurrentCol = cc + 1
                Do
                    If .NextCurrentCol > .ColumCount - 1 OrElse Not .Columns(.NextCurrentCol).Visible Then
                        .NextCurrentCol = .NextCurrentCol + 1
                        If .NextCurrentCol > .ColumCount - 1 Then
                            .NextCurrentCol = 0
                            .NextCurrentRow = .NextCurrentRow + 1
                            If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                        End If
                    Else
                        Exit Do
                    End If
                Loop
                If .NextCurrentCol > .ColumnCount - 1 Then
                    .NextCurrentCol = 0
                    .NextCurrentRow = .NextCurrentRow + 1
                    If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                End If
            End If
        End With

    End Sub

    Private Sub OnDetailsButtonClick(sender As Object, e As EventArgs) Handles cmdMastrino.Click
        ' Nothing opens when ValidateItemCode rejects the string-table code.
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(509112)) Then Exit Sub
        Dim gruppo As String
        Dim dataDa As String = ""
        Dim dataA As String = ""
        Dim conto As String = ""
        gruppo = ""
        Dim importoDa, importoA As String
        Dim fatVen, fatAcq, corr, mov, inc, pag, protIva, dataDocumento, soloCee, soloExtra, soloRevCharge As Boolean
        Dim dataProg As String
        Dim ricerca As New AccountDialogs.DocumentSearchForm
        Dim mastrino As New LedgerViewer.LedgerForm
        ' The ledger form is handed to the search dialog before the dialog is shown.
        ricerca._resultRecord = mastrino
        ricerca._useCustomColors = True
        ' When UnitOfMeasure equals that value, the VAT protocol filter is turned off and locked.
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            ricerca.chkProtIVA.Enabled = False
            ricerca.chkProtIVA.Checked = False
        End If
        If dataDa <> "" And dataA <> "" Then
            With ricerca
                .txtDataProg.Text = dataProg
                .mskData1.Text = dataDa
                ._dateFromText = dataDa
                .mskData2.Text = dataA
                ._dateToText = dataA
                .mskConto.Text = conto
                ._accountText = conto
                ._groupText = gruppo
                .mskGruppo.Text = gruppo
                .SalesInvoiceCheck.Checked = fatVen
                .PurchaseInvoiceCheck.Checked = fatAcq
                .chkCorr.Checked = corr
                .MovementsCheck.Checked = mov
                .chkInc.Checked = inc
                .PaymentsCheck.Checked = pag
                .chkProtIVA.Checked = protIva
                .chkDataDocumento.Checked = dataDocumento
                .chkSOLOCEE.Checked = soloCee
                .chkSOLOEXTRA.Checked = soloExtra
                .chkSOLOREVCHARGE.Checked = soloRevCharge
                .mskImporto1.Text = importoDa
                .mskImporto2.Text = importoA
                ._docTypeText = ""
            End With
        End If
        ricerca.chkDataProg.Checked = False
        ricerca.ShowDialog()
        ' 27 is the Escape key code; any other way of closing the dialog applies the filters and
        ' opens the ledger.
        If ricerca.ExitKey <> 27 Then
            With ricerca
                ' Filters are cleared first so that only the values just chosen in the search
                ' apply. Categories as LedgerGridModule tests them: 1 corrections, 2/3 sales/purchase
                ' invoices, 4/6 receipts/payments, 5 other movements, 7 VAT protocols; the three
                ' "only" boxes are the cause filters A-C; document date picks the alternate order.
                mastrino.ClearFilters()
                mastrino.FilterCategory2 = ._salesInvoices
                mastrino.FilterCategory3 = ._purchaseInvoices
                mastrino.FilterCategory1 = ._corrections
                mastrino.FilterCategory5 = ._movements
                mastrino.FilterCategory4 = ._receipts
                mastrino.FilterCategory6 = ._payments
                mastrino.FilterCategory7 = ._vatProtected
                mastrino.AlternateOrder = ._documentDate
                mastrino.FirstAccount = ._groupText
                mastrino.AccountCode = ._accountText
                mastrino.FirstDate = ._dateFromText
                mastrino.LastDate = ._dateToText
                mastrino.AmountFrom = ._amountFromText
                mastrino.AmountTo = ._amountToText
                mastrino.FilterCode = ._vatRateText
                mastrino.FilterCauseA = ._eceOnly
                mastrino.FilterCauseB = ._extraOnly
                mastrino.FilterCauseC = ._reverseChargeOnly
                mastrino.FilterValue = ._docTypeText
                ' Marks the ledger as opened from this entry form.
                mastrino.ReturnedFromEntry = True
                fatVen = False
                fatAcq = False
                corr = False
                mov = False
                inc = False
                pag = False
                protIva = False
                dataDocumento = False
                soloCee = False
                soloExtra = False
                soloRevCharge = False
                importoDa = ._amountFromText
                importoA = ._amountToText
                If ._salesInvoices Then fatVen = True
                If ._purchaseInvoices Then fatAcq = True
                If ._corrections Then corr = True
                If ._movements Then mov = True
                If ._receipts Then inc = True
                If ._payments Then pag = True
                If ._vatProtected Then protIva = True
                If ._documentDate Then dataDocumento = True
                If ._eceOnly Then soloCee = True
                If ._extraOnly Then soloExtra = True
                If ._reverseChargeOnly Then soloRevCharge = True
                mastrino.ExcludeOpening = ._excludeOpening
                dataDa = ._dateFromText
                dataA = ._dateToText
                conto = ._accountText
                gruppo = ._groupText
                dataProg = .txtDataProg.Text
                ' The title is the group alone when no account was chosen; otherwise it is the
                ' account, the separator and the selected code with trailing spaces removed.
                If ._accountText.Trim() = "" Then
                    mastrino.Text = ._groupText & Resources2.StringTable.GetString2(480)
                Else
                    mastrino.Text = ._accountText & Resources2.StringTable.GetString2(480) & ._selectedCode.TrimEnd()
                End If
            End With
            mastrino.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' With no current cell, row and column stay 0.
    ''' </summary>
    Private Sub OnFlexKeyDown(sender As Object, e As KeyEventArgs) Handles FlexFA.KeyDown
        Dim col As Integer = 0
        Dim row As Integer = 0
        If FlexFA.CurrentCell IsNot Nothing Then
            col = FlexFA.CurrentCell.ColumnIndex
            row = FlexFA.CurrentCell.RowIndex
        End If
        ' Up on row 0 keeps the cursor on row 0. From column 0 it moves focus to mskTotFattura
        ' with its text selected, so the header total can be reached from the grid.
        If e.KeyCode = Keys.Up Then
            If row = 0 Then
                FlexFA.CurrentCell = FlexFA(0, row)
                If col = 0 Then
                    mskTotFattura.Focus()
                    mskTotFattura.SelectAll()
                End If
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Removes two string-table substrings from the button caption and puts what is left into the
    ''' invoice total field.
    ''' </summary>
    Private Sub SyncTotalText(sender As Object, e As EventArgs) Handles btnTotaleDinamico.Click
        Dim totale As String = btnTotaleDinamico.Text.Replace(Resources2.StringTable.GetString2(672), "").Replace(Resources2.StringTable.GetString2(678), "")
        mskTotFattura.Text = totale
    End Sub

    ''' <summary>
    ''' Only non-blank values that pass IsFormattedCode in columns 2 or 4 are reformatted to two
    ''' decimals; anything else is left for CellEndEdit.
    ''' </summary>
    Private Sub OnFlexCellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles FlexFA.CellValidating
        If e.ColumnIndex = 2 Or e.ColumnIndex = 4 Then
            With FlexFA
                Dim valore As String = Trim(.TextMatrix(e.RowIndex, e.ColumnIndex))
                If valore <> "" AndAlso AmountTools.AppHelpers.IsFormattedCode(valore) Then
                    Dim importo As Decimal
                    Dim testo As String
                    importo = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText((.TextMatrix(e.RowIndex, e.ColumnIndex)))))
                    testo = Formatting.AmountFormatter.FormatDecimal(importo, 2)
                    .TextMatrix(e.RowIndex, e.ColumnIndex) = testo
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' These LostFocus handlers share ClientCodeInput, so it holds the text of whichever field or
    ''' grid lost focus last.
    ''' </summary>
    Private Sub OnAccountTextChanged(sender As Object, e As EventArgs) Handles mskConto.LostFocus
        ClientCodeInput = mskConto.Text
    End Sub
    Private Sub OnCustomerCodeTextChanged(sender As Object, e As EventArgs) Handles txtCodCliente.LostFocus
        ClientCodeInput = txtCodCliente.Text
    End Sub

    ''' <summary>
    ''' The exception covers a missing current cell or a cell whose value is Nothing;
    ''' ClientCodeInput then keeps its previous value.
    ''' </summary>
    Private Sub OnFlexCellEnter(sender As Object, e As EventArgs) Handles FlexFA.LostFocus
        Try
            ClientCodeInput = FlexFA.CurrentCell.Value.ToString.Trim
        Catch ex As Exception

        End Try

    End Sub

    Private Sub OnFlexViewCellEnter(sender As Object, e As EventArgs) Handles FlexFV.LostFocus
        Try
            ClientCodeInput = FlexFV.CurrentCell.Value.ToString.Trim
        Catch ex As Exception

        End Try

    End Sub

    Private Sub OnFlexGcCellEnter(sender As Object, e As EventArgs) Handles FlexGC.LostFocus
        Try
            ClientCodeInput = FlexGC.CurrentCell.Value.ToString.Trim
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' EditVatCodes runs whenever the box is validated, except while _isLoading is set; each box
    ''' passes its own string-table argument.
    ''' </summary>
    Private Sub OnFormClosingPrompt(sender As Object, e As CancelEventArgs) Handles txtCodIVAACQ.Validating
        If _isLoading <> True Then
            EditVatCodes(Resources2.StringTable.GetString2(16796))
        End If

    End Sub

    'EVENTI PER RICONOSCIMENTO CORRETTO PRESENZA SPESE IVA

    Private Sub OnFormClosingCheck(sender As Object, e As CancelEventArgs) Handles txtCodIVAVEN.Validating
        ' Same guard as for txtCodIVAACQ, with a different argument.
        If _isLoading <> True Then
            EditVatCodes(Resources2.StringTable.GetString2(16802))
        End If
    End Sub


End Class
End Namespace
