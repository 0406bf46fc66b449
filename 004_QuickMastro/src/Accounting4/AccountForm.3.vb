' Fills the FlexConti entry grid from two selection dialogs and clears the form's attachment
' reference. The account-filter handler copies the rows marked in its dialog into the first free
' grid rows, optionally adding a counterpart row after each one. The invoice-list handler opens a
' VAT register dialog in selection mode and remembers its code, period and party option between
' openings. The first selected code decides between ImportAttachedFiles and ImportEntries.
' ImportAttachedFiles points AppState.ClientNote and ArchiveKey at each document, reads it through
' the sx_* table calls, restores the previous context, and writes a pair of balancing grid rows.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports CodeUtils
Imports Data
Imports FileServices
Imports Formatting
Imports Microsoft.VisualBasic.CompilerServices
Imports ModeRouting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Accounting4
    Partial Friend Class AccountForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Collects marked rows only if the dialog ends with key code 13 (Enter). A row counts as
        ''' marked when its first column equals a fixed table string. The stored rows are then
        ''' written into FlexConti, starting at the first row whose first column is blank. The
        ''' amount cell keeps a trailing sign character, which decides the debit or credit column.
        ''' </summary>
        Private Sub ApplyCounterpartRows(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdElencoConti.Click
            Dim amountCell As String
            Dim lastIndex As Integer
            Dim targetRow As Integer
            Dim signCode As String
            Dim amountText As String
            Dim rowCode As String
            Dim rowDescription As String
            Dim itemIndex As Integer
            Dim counterCode As String = ""
            Dim counterDescription As String = ""
            ' Holds indices 0..10000 by 0..2: column 0 is the code, 1 the description and 2 the
            ' amount text with its sign suffix. selectedCount is the number of rows filled.
            Dim selectedRows(10000, 2) As String
            Dim rowIndex As Integer
            Dim addCounterpart As Boolean
            Dim selectedCount As Integer = 0

            Dim Frm As New AccountFilterForms.AccountFilterForm
            Frm.ShowDialog()

            If AppState.LastKeyCode = 13 Then
                addCounterpart = False
                counterCode = ""
                counterDescription = ""
                ' The counterpart account and its description come from the dialog only when its
                ' check box is checked; otherwise no counterpart rows are written.
                If Frm.chkContropartita.CheckState = CheckState.Checked Then
                    addCounterpart = True
                    counterCode = Trim(Frm.mskConto.Text)
                    counterDescription = Trim(Frm.lblDeskConto.Text)
                End If
                With Frm.FlexConti
                    ' The scan runs only when the dialog grid has at least two rows, but it then
                    ' includes row 0.
                    If .RowCount - 1 > 0 Then
                        For rowIndex = 0 To .RowCount - 1
                            If Trim(.TextMatrix(rowIndex, 0)) = StringTable.GetString2(8578) Then
                                rowCode = Trim(.TextMatrix(rowIndex, 1))
                                rowDescription = Trim(.TextMatrix(rowIndex, 2))
                                amountText = Trim(.TextMatrix(rowIndex, 3))
                                selectedRows(selectedCount, 0) = rowCode
                                selectedRows(selectedCount, 1) = rowDescription
                                selectedRows(selectedCount, 2) = amountText
                                selectedCount = selectedCount + 1
                            End If
                        Next rowIndex
                    End If
                End With
            End If
            Frm.Close()

            ' Nothing is written when the dialog was not confirmed with Enter or no row was
            ' marked.
            If selectedCount > 0 Then
                lastIndex = selectedCount - 1
                With FlexConti
                    ' Starts at RowCount, so the rows are appended after the last row when no
                    ' blank first column is found.
                    targetRow = .RowCount
                    For rowIndex = 0 To .RowCount - 1
                        If Trim(.TextMatrix(rowIndex, 0)) = "" Then
                            targetRow = rowIndex
                            Exit For
                        End If
                    Next rowIndex
                    For itemIndex = 0 To lastIndex
                        ' Grows the grid by 10 rows before the current row, or its counterpart,
                        ' would fall past the end. Example: RowCount 5, targetRow 4, itemIndex 0
                        ' with a counterpart gives 5 > 4, so RowCount becomes 15.
                        If targetRow + itemIndex + If(addCounterpart, 1, 0) > .RowCount - 1 Then .RowCount = .RowCount + 10
                        signCode = UCase(DateFormatter.Right(selectedRows(itemIndex, 2), 1))
                        .TextMatrix(targetRow + itemIndex, 0) = selectedRows(itemIndex, 0)
                        .TextMatrix(targetRow + itemIndex, 1) = selectedRows(itemIndex, 1)
                        amountCell = Trim(selectedRows(itemIndex, 2))
                        ' Drops the last (sign) character. For example, "125.00X" has length 7, so
                        ' Mid(..., 1, 6) gives "125.00". The padding does not change that length.
                        amountText = Trim(Mid(amountCell & Space(10), 1, Len(amountCell) - 1))
                        ' The main row puts the amount in column 2 when the sign matches table
                        ' string 46, otherwise in column 3.
                        If signCode = StringTable.GetString2(46) Then
                            .TextMatrix(targetRow + itemIndex, 2) = amountText
                        Else
                            .TextMatrix(targetRow + itemIndex, 3) = amountText
                        End If

                        ' Incrementing targetRow shifts every later item down by one more row.
                        ' With a counterpart, item 0 goes at targetRow and its counterpart at
                        ' targetRow+1; item 1 goes at targetRow+2 and its counterpart at
                        ' targetRow+3. The counterpart column is chosen by comparing against table
                        ' string 64, not 46.
                        If addCounterpart Then
                            targetRow = targetRow + 1
                            .TextMatrix(targetRow + itemIndex, 0) = counterCode
                            .TextMatrix(targetRow + itemIndex, 1) = counterDescription
                            If signCode = StringTable.GetString2(64) Then
                                .TextMatrix(targetRow + itemIndex, 2) = amountText
                            Else
                                .TextMatrix(targetRow + itemIndex, 3) = amountText
                            End If
                        End If
                        If lastIndex > .RowCount - 1 Then lastIndex = .RowCount - 1
                    Next itemIndex
                End With

                ' Runs once, after all selected rows and counterparts have been written.
                UpdateTotals()

            End If
        End Sub

        ''' <summary>
        ''' Asks a Yes/No question with No as the default button. Only Yes clears AttachmentPath,
        ''' sets IsFiltered and hides both attachment buttons.
        ''' </summary>
        Private Sub ConfirmClearAttachment(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEraseAllegato.Click
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(88588), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                AttachmentPath = ""
                IsFiltered = True
                cmdEraseAllegato.Visible = False
                cmdShowAllegato.Visible = False
            End If
        End Sub


        ''' <summary>
        ''' UpdateTotals and the grid focus run even when the dialog selected nothing.
        ''' </summary>
        Private Sub RefreshAndFocusGrid(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListaFatture.Click
            ShowPartySelection()
            UpdateTotals()
            FlexConti.Focus()
        End Sub

        ''' <summary>
        ''' The dialog is pre-filled with the remembered code and period only when _customerCode is
        ''' not empty. The option button follows _partyKind. After the dialog closes, all three
        ''' fields are stored back, and _partyKind becomes one of two table strings depending on
        ''' which option is checked. Only the first selected row's code prefix chooses the import
        ''' routine, and both routines receive the dialog itself.
        ''' </summary>
        Private Sub ShowPartySelection()
            Dim liCod As String
            Dim liClifor As String
            Dim liTipo As String

            Dim Frm As New Billing2.VatRegisterForm
            If _customerCode <> "" Then
                Frm.mskData1.Text = _customerCode
                Frm.mskData2.Text = _periodText
            End If
            If _partyKind = StringTable.GetString2(132828) Then
                Frm.OptCliente.Checked = True
            Else
                Frm.OptFornitori.Checked = True
            End If
            Frm.IsSelectionMode = True
            Frm.ShowDialog()
            _customerCode = Frm.mskData1.Text
            _periodText = Frm.mskData2.Text

            If Frm.OptCliente.Checked Then
                _partyKind = StringTable.GetString2(132828)
            Else
                _partyKind = StringTable.GetString2(59224)
            End If

            If Frm.SelectedRows.Count > 0 Then
                liTipo = Frm.SelectedRows(0).Title
                liClifor = Frm.SelectedRows(0).Remarks
                liCod = Frm.SelectedRows(0).Code
                ' The code is padded to two characters before its first two are compared with the
                ' same table string used for the customer option. A match goes to
                ' ImportAttachedFiles; anything else goes to ImportEntries.
                If Mid(liCod & Space(2), 1, 2) = StringTable.GetString2(132828) Then
                    ImportAttachedFiles(liTipo, liClifor, Frm)
                Else
                    ImportEntries(liTipo, liClifor, Frm)
                End If
            End If
            ' Disposed only after the import routine has finished reading SelectedRows from it.
            Frm.Dispose()
        End Sub

        ''' <summary>
        ''' Processes every selected register row whose file exists. It switches the working context
        ''' to that document and reads its type, amounts and account codes from several tables. It
        ''' then restores the context and writes a main row plus one balancing row into FlexConti.
        ''' </summary>
        Private Sub ImportAttachedFiles(ByVal nTipDoc As String, ByVal nDocNum As String, ByVal TheFrm As Billing2.VatRegisterForm)
            Dim resultCode As Integer
            Dim ivdescri As String

            Dim gfldTipoDocum As String
            Dim gfldSerieDocum As String
            Dim gfldNumDocum As String
            Dim gfldDataDocum As String
            Dim gfldCodCF As String

            Dim gfldDeskContoVend As String

            Dim gfldDesk1 As String
            Dim gfldDescri1 As String

            Dim gfldDesk2 As String

            Dim gfldRif1 As String
            Dim gfldRif2 As String
            Dim lookupKey As String
            Dim nRif As String = ""
            Dim gfldRiferimento As String = ""

            Dim fieldText As String
            Dim gfldDescrizione As String
            Dim gfldCausRitAcconto As String
            Dim docTotal As Object
            Dim gfldTipoFattura As Integer
            Dim NumeroRecord As Integer

            Dim gfldDataPagamento As String
            Dim gfldScad1 As String
            Dim gfldScad2 As String
            Dim gfldImp1 As Decimal

            Dim keypath As String
            Dim searchKey As String
            Dim cdForma As String
            Dim ConoCAcc As String
            Dim ConoPost As String
            Dim amountText As String
            Dim gridContoContoTotIva As Double
            Dim wwwValore As Double
            Dim rowRefs(100) As String
            Dim grRow As Integer
            Dim grFirstRow As String
            Dim Row As Integer
            Dim Leggi As Boolean = False
            ' Saved once so that both the normal path and the early Return can put ClientNote and
            ' ArchiveKey back.
            Dim OldDirLav As String = AppState.ClientNote

            ' rowRefs is indexed by grid row and resized to the current grid row count plus
            ' (selected count + 10) * 2 + 1 entries.
            ReDim rowRefs(FlexConti.RowCount + (TheFrm.SelectedRows.Count + 10) * 2)
            For Each comIte As ControlTheming.AppUtilities.RecordRow In TheFrm.SelectedRows

                ' The passed-in nTipDoc and nDocNum are replaced by each selected row's Title and
                ' Remarks.
                nDocNum = comIte.Remarks
                nTipDoc = comIte.Title

                Dim factfile As String = nDocNum
                ' The path joins AppState parts, the document number and a fixed suffix; rows
                ' whose file is missing are skipped without a message.
                Dim percorso As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportSourceText & factfile & StringTable.GetString2(90252)

                If System.IO.File.Exists(percorso) Then

                    ' The context switch is ClientNote, then ArchiveKey, then rll_setfile. It is
                    ' undone in the same order at both exits.
                    AppState.ClientNote = nDocNum
                    AppState.ArchiveKey = AppState.ClientNote
                    FileSetup.rll_setfile()

                    ' The formatted type is the seek key for the document table and the payment
                    ' lookup, and later becomes nRif.
                    Dim wKey As String = AmountFormatter.FormatNumberText(nTipDoc)

                    ' The first record of this table gives one code that serves both as
                    ' gfldCausRitAcconto and as ConoPost. The table is closed before the document
                    ' table is opened.
                    BatchRunner.OpenReportAmountColumnTable("", True)
                    sx_Go(1)
                    gfldCausRitAcconto = sx_GetString(StringTable.GetString2(318292)).Trim
                    ConoPost = gfldCausRitAcconto
                    sx_Close()
                    BatchRunner.OpenDocumentTable("", True)

                    ' A seek result of 0 is treated as not found. All areas are closed, a message
                    ' shows the type, the context is restored, and the method returns without
                    ' processing the remaining selected rows.
                    If sx_Seek(wKey) = 0 Then
                        sx_CloseAll()
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & nTipDoc, MsgBoxStyle.Information, StringTable.GetString2(1720))
                        AppState.ClientNote = OldDirLav
                        AppState.ArchiveKey = AppState.ClientNote
                        FileSetup.rll_setfile()
                        Return
                    End If

                    gfldTipoDocum = sx_GetString(StringTable.GetString2(134900))
                    gfldNumDocum = sx_GetString(StringTable.GetString2(134866))
                    gfldSerieDocum = sx_GetString(StringTable.GetString2(134882))
                    gfldCodCF = sx_GetString(StringTable.GetString2(134916))
                    gfldTipoFattura = CInt(sx_GetDouble(StringTable.GetString2(134974)))
                    NumeroRecord = gfldTipoFattura + AppState.HeaderRowHeight
                    gfldCodCF = Mid(gfldCodCF, 1, 1)
                    ' Fixed layout: characters 1–7 are the account key, 8–16 the encoded amount,
                    ' and 17 the sign character. The field read next has the same layout and gives
                    ' gfldImp1.
                    fieldText = sx_GetString(StringTable.GetString2(135150))
                    gfldDataDocum = Mid(fieldText, 1, 7)
                    amountText = Mid(fieldText, 8, 9)
                    docTotal = Val(AmountFormatter.DecodeAmountText(amountText))
                    gfldScad1 = Mid(fieldText, 17, 1)

                    fieldText = sx_GetString(StringTable.GetString2(134958))
                    gfldDataPagamento = Mid(fieldText, 1, 7)
                    amountText = Mid(fieldText, 8, 9)
                    gfldImp1 = Val(AmountFormatter.DecodeAmountText(amountText))
                    gfldScad2 = Mid(fieldText, 17, 1)

                    gfldDescrizione = sx_GetString(StringTable.GetString2(132866)).Trim


                    ' The description prefix depends on the first field's sign character matching
                    ' table string 46.
                    If gfldScad1 = StringTable.GetString2(46) Then
                        gfldDescri1 = StringTable.GetString2(318312) & gfldDescrizione
                    Else
                        gfldDescri1 = StringTable.GetString2(318322) & gfldDescrizione
                    End If
                    nRif = wKey


                    ' The type is padded or truncated to four characters before being matched
                    ' against four table strings.
                    keypath = Mid(gfldTipoDocum & Space(4), 1, 4)

                    Select Case keypath
                        Case StringTable.GetString2(318334)
                            ivdescri = StringTable.GetString2(318382)
                        Case StringTable.GetString2(318346)
                            ivdescri = StringTable.GetString2(318390)
                        Case StringTable.GetString2(318358)
                            ivdescri = StringTable.GetString2(318398)
                        Case StringTable.GetString2(318370)
                            ivdescri = StringTable.GetString2(318406)
                    End Select

                    ' Reset for each document. It stays 0 when the seek below misses, so the full
                    ' docTotal is used.
                    gridContoContoTotIva = 0

                    sx_Select(BatchRunner.LastIndexThird)
                    ' When inventory tracking is on and that tag exists (area > 0), the seek uses
                    ' nRif plus two spaces. Otherwise it uses a key built from the description and
                    ' ivdescri.
                    If AppState.IsInventoryTracked And sx_TagArea(StringTable.GetString2(318414)) > 0 Then
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(318414)))
                        searchKey = nRif & Space(2)
                    Else
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(265860)))
                        searchKey = AppHelpers.BuildLookupKey(gfldDescrizione, ivdescri, "", "")
                    End If
                    If sx_Seek(searchKey) <> 0 Then
                        keypath = StringTable.GetString2(135150)
                        fieldText = sx_GetString(keypath)
                        amountText = Mid(fieldText, 8, 9)
                        gridContoContoTotIva = Val(AmountFormatter.DecodeAmountText(amountText))
                    Else
                        LastSearchResult = 0
                    End If
                    sx_Close()

                    ' The default is kept unless gfldTipoFattura > 0, the resultCode compared
                    ' after ApplyMode is not 3, and the seek on wKey finds a record.
                    cdForma = StringTable.GetString2(360)

                    If gfldTipoFattura > 0 Then
                        Dim PosRecorRaC As Integer = AppState.HeaderRowHeight + gfldTipoFattura
                        ModeRouter.ApplyMode(PosRecorRaC, resultCode, StringTable.GetString2(480))
                        If resultCode <> 3 Then
                            sx_Select(BatchRunner.Setting144)
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                            If sx_Seek(wKey) <> 0 Then
                                cdForma = Trim(sx_GetString(StringTable.GetString2(135128)))
                            End If
                        End If
                        ' The Setting144 area is selected and closed whichever way the seek went.
                        sx_Select(BatchRunner.Setting144)
                        sx_Close()
                    End If

                    BatchRunner.OpenReportTertiaryTable("", True)

                    ' Cleared before the three lookups that share resultCode and RifVal5.
                    resultCode = 0
                    ConoCAcc = ""
                    Dim RifVal5 As String = ""

                    ' Each lookup starts its description variable at the key value, and that
                    ' variable is what later appears in grid column 1. RifVal5 is reused, so each
                    ' gfldRif field copies it right after its own call.
                    gfldDesk1 = gfldCausRitAcconto
                    lookupKey = gfldCausRitAcconto
                    RecordLookup.LoadRecordBatch(lookupKey, gfldDesk1, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), resultCode, RifVal5, True)
                    gfldRif1 = RifVal5

                    gfldDesk2 = ConoPost
                    lookupKey = ConoPost
                    RecordLookup.LoadRecordBatch(lookupKey, gfldDesk2, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), resultCode, RifVal5, True)
                    gfldRif2 = RifVal5

                    gfldDeskContoVend = gfldDataDocum
                    lookupKey = gfldDataDocum
                    RecordLookup.LoadRecordBatch(lookupKey, gfldDeskContoVend, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), resultCode, RifVal5, True)
                    gfldRiferimento = RifVal5

                    ' All tables are closed and the context is restored before any grid writes, so
                    ' the grid code touches no table.
                    sx_CloseAll()
                    AppState.ClientNote = OldDirLav
                    AppState.ArchiveKey = AppState.ClientNote
                    FileSetup.rll_setfile()


                    ' Calls, late-bound and by a name from the string table, a Math member with
                    ' the difference and 2. Example: docTotal 1220 and a matched amount 200 pass
                    ' 1020. If cdForma equals table string 106 and gfldImp1 is 20, 1000 is passed
                    ' instead.
                    wwwValore = CDbl(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable.GetString2(61222), New Object() {docTotal - gridContoContoTotIva, 2}, Nothing, Nothing, Nothing))
                    If cdForma = StringTable.GetString2(106) Then
                        wwwValore = CDbl(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable.GetString2(61222), New Object() {docTotal - gridContoContoTotIva - gfldImp1, 2}, Nothing, Nothing, Nothing))
                    End If


                    With FlexConti
                        ' Uses the first row with a blank first column, or the index returned by
                        ' AddItem when there is none.
                        Row = -1
                        For Riga As Integer = 0 To FlexConti.RowCount - 1
                            grFirstRow = .TextMatrix(Riga, 0)
                            If Trim(grFirstRow) = "" Then
                                Row = Riga
                                Exit For
                            End If
                        Next Riga
                        If Row < 0 Then Row = .AddItem("", -1)

                        If Row >= 0 Then
                            grRow = Row
                            .TextMatrix(grRow, 1) = Trim(gfldDeskContoVend)
                            .TextMatrix(grRow, 0) = gfldDataDocum
                            ' Pads or truncates the description to exactly 25 characters.
                            .TextMatrix(grRow, 4) = Mid(gfldDescrizione & Space(25), 1, 25)
                            rowRefs(grRow) = gfldRiferimento
                            ' When the sign matches table string 64, the main row's amount goes in
                            ' column 3 and the balancing row uses gfldCausRitAcconto in column 2.
                            ' Otherwise the main amount goes in column 2 and the balancing row
                            ' uses ConoPost in column 3. Both balancing rows store gfldRif1.
                            If gfldScad1 = StringTable.GetString2(64) Then
                                .TextMatrix(grRow, 3) = AmountFormatter.FormatDecimal(wwwValore, 2)
                                Row = grRow
                                ' Walks down from the main row, adding a row whenever it passes
                                ' the end, until it reaches a blank first column. gfldCodCF is
                                ' reused only as scratch here.
                                Do
                                    Row = Row + 1
                                    If Row > .RowCount - 1 Then
                                        .AddItem("", -1)
                                    End If
                                    gfldCodCF = .TextMatrix(Row, 0)
                                    If Trim(gfldCodCF) = "" Then
                                        .TextMatrix(Row, 4) = Mid(gfldDescri1 & Space(25), 1, 25)
                                        .TextMatrix(Row, 0) = gfldCausRitAcconto
                                        .TextMatrix(Row, 1) = gfldDesk1
                                        .TextMatrix(Row, 2) = AmountFormatter.FormatDecimal(wwwValore, 2)
                                        rowRefs(Row) = gfldRif1
                                        Exit Do
                                    End If
                                Loop
                            Else
                                .TextMatrix(grRow, 2) = AmountFormatter.FormatDecimal(wwwValore, 2)
                                Row = grRow
                                Do
                                    Row = Row + 1
                                    If Row > .RowCount - 1 Then
                                        .AddItem("", -1)
                                    End If
                                    gfldCodCF = .TextMatrix(Row, 0)
                                    If Trim(gfldCodCF) = "" Then
                                        .TextMatrix(Row, 4) = Mid(gfldDescri1 & Space(25), 1, 25)
                                        .TextMatrix(Row, 0) = ConoPost
                                        .TextMatrix(Row, 1) = gfldDesk2
                                        .TextMatrix(Row, 3) = AmountFormatter.FormatDecimal(wwwValore, 2)
                                        rowRefs(Row) = gfldRif1
                                        Exit Do
                                    End If
                                Loop
                            End If
                        End If
                    End With
                End If
            Next

        End Sub

    End Class
End Namespace
