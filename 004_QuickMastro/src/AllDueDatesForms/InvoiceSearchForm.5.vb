' Runs the due-date search form around the FlexConti grid. Filter fields are copied into form
' state and PopulateGrid rebuilds the grid. Column 16 of each row holds a two-state marker, set by
' single clicks or by the select-all box. Marked rows drive a batch deletion through ApolloAPI
' work areas with a progress bar. Rows whose column 0 evaluates to -1 drive PrintReport, which
' builds a note and opens a DeferredVatForm for each such row. Both batch paths end with
' PopulateGrid so the grid matches the files again.
Imports QuickMastro
Imports Apollo
Imports Data
Imports AccountEntry
Imports CodeUtils
Imports Formatting
Imports SessionState
Imports RecordMaintenance
Imports Resources2

Namespace AllDueDatesForms
Partial Friend Class InvoiceSearchForm
    Inherits Form

    '***************************************************
    '***************************************************

    Private Sub ApplyFilters(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplica.Click

        ' Shows the print button and copies each filter input into form-level fields before the
        ' grid is rebuilt, so the rebuild sees the values from this click.
        cmdPrint.Visible = True

        DateFromText = mskData1.Text
        DateToText = mskData2.Text
        AccountText = mskConto.Text
        InvoiceNumberText = txtNumFattura.Text
        FilterRegister = txtTipoPagamento.Text

        ' Same effect as assigning chkShowSaldate.Checked to ShowSettled directly.
        If Me.chkShowSaldate.Checked = True Then
            ShowSettled = True
        Else
            ShowSettled = False
        End If

        ' The grid stays hidden while PopulateGrid refills it. It is shown and focused again
        ' afterwards so keyboard input reaches it at once.
        Me.FlexConti.Visible = False

        PopulateGrid()
        Me.btnTotali.Visible = True
        Me.FlexConti.Visible = True
        Me.FlexConti.Focus()

    End Sub

    ''' <summary>
    ''' Removes the records behind every row whose column 16 holds the GetString2(8578) marker.
    ''' Column 10 of each row carries the record number used with sx_Go.
    ''' </summary>
    Private Sub DeleteMarkedRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultiDelete.Click

        Dim I As Integer
        Dim MastroRiga As String
        Dim SottoContoRiga As String
        Dim CodPartitaRiga As String
        Dim numDocRiga As String
        Dim statoRiga As String
        Dim importoRiga As String
        Dim itemDaPagareRiga As String
        Dim esitoApertura As Integer
        Dim righeOK As Integer

        ' First pass only counts marked rows, so the user is warned and nothing is opened when
        ' none are marked.
        righeOK = 0
        With FlexConti
            If .RowCount >= 1 Then
                For I = 0 To .RowCount - 1
                    MastroRiga = .TextMatrix(I, 16)
                    If MastroRiga = StringTable.GetString2(8578) Then
                        righeOK = righeOK + 1
                    End If
                Next

            End If
        End With
        If righeOK = 0 Then
            MsgBoxOverrides.MsgBox("Non è stato selezionato nessun elemento.", MsgBoxStyle.Information, "Attenzione...")
            Exit Sub
        End If

        ' DefaultButton2 makes No the default answer to the confirmation.
        If MsgBoxOverrides.MsgBox("Si vuole procedere la Chiusura dei conti selezionati ?", (MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2), "Attenzione") = MsgBoxResult.Yes Then
            Me.FlexConti.Visible = False

            BatchRunner.OpenWorkArea(StringTable.GetString2(70), True)

            With Me.FlexConti
                labeltop.Visible = True
                labelfondo.Visible = True
                Me.ProgressBar.Visible = True
                Me.labeltop.Text = "Aggiornamento in Corso"

                ' PROGRESS BAR ---------------------------------------------------------------------------
                Me.ProgressBar.Value = 1
                ' Str keeps a leading space for the sign, so the label reads like " 1%" when
                ' Maximum is 100.
                Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & "%"
                Me.Refresh()
                Dim valu As Integer = 0
                ' Progress is Min/Max with Min starting at 2. For 11 rows, Max is 10: the first
                ' row shows 20%, each row adds 10, the ninth reaches 100%, and later values are
                ' capped at 100. The bar is redrawn only when the percentage changes. With a
                ' single row Max is 0 and no step update happens.
                Dim Max As Integer = .RowCount - 1
                Dim Min As Integer = 2
                Dim lvalu As Integer = 100
                ' PROGRESS BAR -------------------------------------------------------------------
                For I = 0 To .RowCount - 1
                    ' Min is never below 2 here, so the update runs whenever Max is positive.
                    If Max > 0 And (Min > 1 Or lvalu <> valu) Then
                        valu = Int(Min / Max * 100)
                        If valu = 0 Then valu = 1
                        If valu > 100 Then valu = 100
                        If Not lvalu = valu Then
                            Me.ProgressBar.Maximum = 100
                            Me.ProgressBar.Value = valu
                            Me.labeltop.Text = "Aggiornamento in Corso"
                            Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & "%"
                            Me.labelfondo.Refresh()
                            lvalu = valu
                            Me.ProgressBar.Refresh()
                        End If
                    End If
                    Min = Min + 1
                    '-------------------------
                    MastroRiga = .TextMatrix(I, 16)
                    ' Rows with a blank column 10 are skipped even when marked, since there is no
                    ' record number to go to.
                    itemDaPagareRiga = Trim(FlexConti.TextMatrix(I, 10))
                    If MastroRiga = StringTable.GetString2(8578) And itemDaPagareRiga <> "" Then

                        ' Re-selected on every row because the previous row may have left another
                        ' work area current after opening and closing the earlier file.
                        ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)
                        ApolloAPI.sx_Go(CInt(Val(itemDaPagareRiga)))
                        ' All needed fields are read before sx_Delete, because the later lookup in
                        ' the previous file is keyed on them.
                        SottoContoRiga = ApolloAPI.sx_GetString(StringTable.GetString2(135394))
                        numDocRiga = ApolloAPI.sx_GetString(StringTable.GetString2(678292))
                        importoRiga = ApolloAPI.sx_GetString(StringTable.GetString2(135310))
                        CodPartitaRiga = ApolloAPI.sx_GetString(StringTable.GetString2(135322)).Trim
                        Dim NumFattura As String = ApolloAPI.sx_GetString(StringTable.GetString2(135450))
                        statoRiga = ApolloAPI.sx_GetString(StringTable.GetString2(678310))
                        ApolloAPI.sx_Delete()

                        '----------------------------
                        If Val(Mid(NumFattura, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then
                            ' Str(Val(ClientNote) - 1) turns "24" into " 23", leading space
                            ' included. esitoApertura = 0 is taken as a successful open.
                            BatchRunner.LocateAndOpenFile(esitoApertura, Str(Val(AppState.ClientNote) - 1))
                            If esitoApertura = 0 Then
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))
                                ' Seek key is sub-account, document number, state padded or cut to
                                ' exactly three characters, then the trimmed code. For example,
                                ' state "A" contributes "A  ". The record is deleted, committed
                                ' and packed only when the seek reports a match.
                                If ApolloAPI.sx_Seek(SottoContoRiga & numDocRiga & Mid(statoRiga & Space(3), 1, 3) & Trim(CodPartitaRiga)) <> 0 Then
                                    ApolloAPI.sx_Delete()
                                    ApolloAPI.sx_Commit()
                                    ApolloAPI.sx_Pack()
                                End If
                                ApolloAPI.sx_Close()
                            End If

                        End If
                    End If
                Next
                ' Pack of the main area waits until after the loop. Packing drops deleted records
                ' and renumbers the rest, which would break the record numbers still waiting in
                ' column 10 for later rows.
                ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)
                ApolloAPI.sx_Pack()
                ApolloAPI.sx_Close()

            End With
            ' Rebuilt because the deleted records are still listed in the grid.
            PopulateGrid()
            Me.FlexConti.Visible = True
        End If

    End Sub

    Private Sub CancelAndClose(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' ExitCode is set to 27 before the form closes.
        ExitCode = 27
        Me.Close()
    End Sub

    ''' <summary>
    ''' For each grid row whose column 0 evaluates to -1, builds a note string and a date, then
    ''' shows a DeferredVatForm. The form uses OpenPaymentRecord when matching records exist and
    ''' LoadInvoiceRows or LoadDocumentRows otherwise. pDaFattura is passed to the form as
    ''' HasAttachment.
    ''' </summary>
    Private Sub PrintReport(Optional ByVal pDaFattura As Boolean = False)

        Dim cParCatalogo As String = Nothing
        Dim TipoModulo As String
        Dim ModuloPag As String
        Dim strdataAppoggio As String
        Dim DataScadenzaVerifica As String
        Dim strdata As String
        Dim sFilename As String
        Dim SottoContoRiga As String
        Dim NumeroApertura As String
        Dim DataVeriApperto As String
        Dim DataVeriChiuso As String
        Dim StrDtApe As String
        Dim stringaVuota As String
        Dim IS_ApertoSel As String() = New String(10) {}
        Dim NomeSoggetto As String() = New String(10) {}
        Dim numFatturaRiga As String
        Dim CodSoggetto As String() = New String(10) {}
        Dim DescChiusoDoc As String() = New String(10) {}
        Dim StatoRiga As String() = New String(10) {}
        Dim numDocRiga As String() = New String(10) {}
        Dim IS_Note As String() = New String(10) {}
        Dim codconto_aperto As String() = New String(10) {}
        Dim importoApagare As Decimal
        Dim importoRiga As Decimal() = New Decimal(10) {}
        Dim importoApagareRiga_A As Decimal() = New Decimal(10) {}
        Dim RowAperto As Integer
        Dim I As Integer
        Dim cap As Integer
        Dim k As Integer
        Dim MastroRigaTmp As String
        Dim StringaNota As String
        Dim DescDocAppoggio As String
        Dim CodPartitaRiga As String
        Dim CodPartitaRiga_A As String
        Dim IScodiceabbinato As String() = New String(10) {}
        Dim PCA_Numero_A As String() = New String(10) {}
        Dim TipoDoc As String() = New String(10) {}
        Dim Cod_Impianto As String() = New String(10) {}
        Dim ScadenzaContratto As String() = New String(10) {}
        Dim strCodiceVer As String
        Dim DescContoApe As String
        Dim descAccountRiga As String

        StringaNota = ""
        importoApagare = 0
        DescDocAppoggio = ""

        ' Caches the field from records 1 to 4 of the extra-column table. These serve rows whose
        ' sub-account equals ClientNote without reopening a catalog file for each row.
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        ApolloAPI.sx_Go(1)
        stringaVuota = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(77974)))
        ApolloAPI.sx_Go(2)
        StrDtApe = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(77974)))
        ApolloAPI.sx_Go(3)
        DataVeriChiuso = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(77974)))
        ApolloAPI.sx_Go(4)
        DataVeriApperto = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(77974)))

        ApolloAPI.sx_Close()

        With FlexConti
            If .RowCount >= 1 Then
                For I = 0 To .RowCount - 1

                    If Val(.TextMatrix(I, 0)) = -1 Then
                        ' RowAperto is reset to 0 for every row, so only slot 0 of each
                        ' eleven-element array is filled. The per-row total importoApagare
                        ' restarts at zero.
                        RowAperto = 0
                        importoApagare = 0
                        StringaNota = ""
                        numFatturaRiga = Mid(.TextMatrix(I, 5), 1, 7)
                        DescChiusoDoc(RowAperto) = .TextMatrix(I, 1)
                        StatoRiga(RowAperto) = .TextMatrix(I, 7)
                        numDocRiga(RowAperto) = Trim(.TextMatrix(I, 8))
                        ' importoRiga keeps the absolute amount, while importoApagare keeps the
                        ' signed column 9 value.
                        importoRiga(RowAperto) = Math.Abs(CDbl(.TextMatrix(I, 9)))
                        importoApagare = importoApagare + .TextMatrix(I, 9)
                        importoApagareRiga_A(RowAperto) = CDbl(.TextMatrix(I, 10))
                        CodSoggetto(RowAperto) = Trim(.TextMatrix(I, 12))
                        NomeSoggetto(RowAperto) = Trim(.TextMatrix(I, 19))
                        IS_Note(RowAperto) = .TextMatrix(I, 11)
                        NumeroApertura = Trim(.TextMatrix(I, 17))
                        ScadenzaContratto(RowAperto) = Trim(.TextMatrix(I, 22))
                        CodPartitaRiga = Trim(.TextMatrix(I, 3))
                        ' Characters 7 to 10 of trimmed column 2. SottoContoRiga below takes
                        ' characters 3 and 4 of that slice, which are characters 9 and 10 of
                        ' column 2.
                        CodPartitaRiga_A = Mid(Trim(.TextMatrix(I, 2)), 7, 4)
                        PCA_Numero_A(RowAperto) = Trim(.TextMatrix(I, 15))
                        IS_ApertoSel(RowAperto) = Trim(.TextMatrix(I, 3))
                        IScodiceabbinato(RowAperto) = AmountFormatter.FormatNumberText(Trim(.TextMatrix(I, 10)))
                        codconto_aperto(RowAperto) = Trim(.TextMatrix(I, 4))
                        Cod_Impianto(RowAperto) = Trim(.TextMatrix(I, 25))
                        TipoDoc(RowAperto) = Trim(.TextMatrix(I, 26))

                        MastroRigaTmp = Trim(Mid(codconto_aperto(RowAperto), 1, 2))

                        If ExportPath = StringTable.GetString2(58) Then

                            SottoContoRiga = Mid(CodPartitaRiga_A, 3, 2)

                            ' A different sub-account needs its own catalog file, with a name
                            ' built from the client fields plus the sub-account. The file is
                            ' checked with Dir before opening, and its record number comes from
                            ' column 17.
                            If SottoContoRiga <> AppState.ClientNote Then

                                cParCatalogo = ""
                                sFilename = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.CatalogPrefix & SottoContoRiga

                                If Dir(sFilename & StringTable.GetString2(90252)) = "" Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(90896) & sFilename, MsgBoxStyle.Critical, "Attenzione...")

                                Else

                                    BatchRunner.ScanOffsetTertiary = CShort(BatchRunner.TryOpenUniqueFile(sFilename, "", StringTable.GetString2(396)))
                                    ApolloAPI.sx_Go(CInt(Val(NumeroApertura)))
                                    cParCatalogo = ApolloAPI.sx_GetString(StringTable.GetString2(77974)).Trim

                                    ApolloAPI.sx_Close()

                                End If

                            Else

                                ' The current sub-account uses the values cached at the start. A
                                ' code matching none of the four cases leaves cParCatalogo empty,
                                ' as set above.
                                Select Case NumeroApertura
                                    Case StringTable.GetString2(16796)
                                        cParCatalogo = stringaVuota
                                    Case StringTable.GetString2(16802)
                                        cParCatalogo = StrDtApe
                                    Case StringTable.GetString2(46092)
                                        cParCatalogo = DataVeriChiuso
                                    Case StringTable.GetString2(44972)
                                        cParCatalogo = DataVeriApperto
                                End Select

                            End If

                            ' A found value becomes the GetString2(37208) prefix plus exactly five
                            ' characters: "AB" becomes the prefix followed by "AB   ". An empty
                            ' value becomes six spaces.
                            If cParCatalogo <> "" Then
                                cParCatalogo = StringTable.GetString2(37208) & Mid(cParCatalogo & Space(5), 1, 5)
                            Else
                                cParCatalogo = Space(6)
                            End If
                        Else
                            cParCatalogo = ""
                        End If

                        If CodPartitaRiga <> "" And CodPartitaRiga <> StringTable.GetString2(680504) Then
                            ' Column 3 content is added only when it is neither blank nor
                            ' GetString2(680504).
                            StringaNota = StringaNota & StringTable.GetString2(480) & MastroRigaTmp & StringTable.GetString2(480) & CodPartitaRiga & Trim(cParCatalogo) & StringTable.GetString2(480) & CodPartitaRiga_A
                        End If

                        ' The count of matching records decides the path below: positive opens a
                        ' single payment record, zero loads full row arrays.
                        cap = LedgerUtilities.CountMatchingRecords(numFatturaRiga, IScodiceabbinato(0))

                        ' Both description variables are seeded with the first seven characters of
                        ' column 5. Their values after FindRecord are appended to the note.
                        strCodiceVer = numFatturaRiga
                        DescContoApe = strCodiceVer
                        descAccountRiga = strCodiceVer

                        ' The tertiary table is open only for the lookup and is selected again
                        ' before closing, since the lookup may change the current area.
                        BatchRunner.OpenReportTertiaryTable("", True)
                        RecordLookup.FindRecord(strCodiceVer, DescContoApe, descAccountRiga, True)
                        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        ApolloAPI.sx_Close()

                        StringaNota = StringaNota & StringTable.GetString2(480) & descAccountRiga & StringTable.GetString2(480) & DescContoApe

                        Dim xx As New DateFormatter

                        ' The date always comes from slot 0, which holds this row's column 1
                        ' because RowAperto is 0.
                        strdata = xx.Format(DescChiusoDoc(0), StringTable.GetString2(1090))

                        DataScadenzaVerifica = strdata
                        strdataAppoggio = AppState.CurrentDateTimeText

                        ' With the due-date box checked, characters 9 and 10 of the formatted date
                        ' must match ClientNote numerically. Otherwise the current date text
                        ' replaces it.
                        If (chkDataScadenza.CheckState = CheckState.Checked) Then
                            If Val(Mid(strdata, 9, 2)) <> Val(AppState.ClientNote) Then
                                strdata = AppState.CurrentDateTimeText
                            End If
                        End If

                        If (cap > 0) Then

                            Dim dsxcs As DeferredVatForm = New DeferredVatForm(Me)

                            dsxcs.PrepareNewRecord()
                            ' The module choice here tests ExportPath against GetString2(330),
                            ' while the zero-count branch tests it against GetString2(58).
                            If ExportPath = StringTable.GetString2(330) Then
                                dsxcs.mskDeskOp.Text = StringaNota
                                ModuloPag = StringTable.GetString2(282214)
                            Else
                                dsxcs.mskDeskOp.Text = StringaNota
                                ModuloPag = StringTable.GetString2(282200)
                            End If

                            dsxcs.OpenPaymentRecord(CInt(importoApagareRiga_A(RowAperto)), IScodiceabbinato(RowAperto), PCA_Numero_A(RowAperto), numFatturaRiga, strdata, ModuloPag, importoRiga(RowAperto))
                            dsxcs.ShowDialog()
                            dsxcs.Dispose()

                        Else

                            Dim dsxcs As DeferredVatForm = New DeferredVatForm(Me)
                            dsxcs.PrepareNewRecord()
                            If ExportPath = StringTable.GetString2(58) Then
                                dsxcs.mskDeskOp.Text = StringTable.GetString2(318322) & StringaNota
                                TipoModulo = StringTable.GetString2(282200)
                            Else
                                TipoModulo = StringTable.GetString2(282214)
                                dsxcs.mskDeskOp.Text = StringaNota
                            End If

                            ' For this subject value the module type switches, and the account
                            ' code from column 4 replaces the note. Every CodSoggetto slot, all
                            ' 11, is overwritten.
                            If NomeSoggetto(RowAperto) = StringTable.GetString2(88) Then
                                TipoModulo = StringTable.GetString2(320808)
                                dsxcs.mskDeskOp.Text = codconto_aperto(0)
                                For k = 0 To UBound(CodSoggetto)
                                    CodSoggetto(k) = StringTable.GetString2(64)
                                Next
                            End If

                            ' Only this branch swaps in today's date when the box is unchecked.
                            ' The payment-record branch keeps the row's date.
                            If chkDataScadenza.CheckState = CheckState.Unchecked Then
                                strdata = xx.Format(DateAndTime.Today, StringTable.GetString2(1090))
                            End If

                            ' Column 3 chooses the loader. LoadInvoiceRows also receives document
                            ' type, plant code and contract expiry.
                            If IS_ApertoSel(0) <> StringTable.GetString2(680504) Then

                                dsxcs.LoadInvoiceRows(TipoModulo, importoApagareRiga_A, IScodiceabbinato, PCA_Numero_A, numFatturaRiga, strdata, IS_Note, CodSoggetto, importoRiga, numDocRiga, CDbl(importoApagare), codconto_aperto, TipoDoc, Cod_Impianto, ScadenzaContratto)

                            Else
                                dsxcs.LoadDocumentRows(TipoModulo, importoApagareRiga_A, IScodiceabbinato, PCA_Numero_A, numFatturaRiga, strdata, IS_Note, CodSoggetto, importoRiga, numDocRiga, CDbl(importoApagare), codconto_aperto)

                            End If

                            dsxcs.HasAttachment = pDaFattura

                            dsxcs.ShowDialog()
                            ' IsAutomatic is read before Dispose. Answering Yes then stops the
                            ' remaining rows, but the grid is still rebuilt below.
                            Dim automatico As Boolean = dsxcs.IsAutomatic
                            dsxcs.Dispose()

                            If automatico Then

                                If MsgBoxOverrides.MsgBox("Preparazione Avvisi Terminata." & vbNewLine & vbNewLine & "Si desidera uscire ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Attenzione...") = MsgBoxResult.Yes Then
                                    Exit For
                                End If

                            End If

                        End If

                    End If
                Next

            End If
        End With

        PopulateGrid()

    End Sub

    ''' <summary>
    ''' Enter on the grid validates the current row, matching a double-click on a data cell.
    ''' </summary>
    Private Sub OnGridKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlexConti.KeyPress
        If e.KeyChar = Chr(13) Then
            If FlexConti.Row >= 0 Then
                ValidateSelectedRow()
            End If
        End If
    End Sub

    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick
        Dim Y As Integer
        Dim X As Integer

        X = e.RowIndex
        If X >= 0 Then
            ' Column 16 is left out because single clicks on it toggle the marker.
            If e.ColumnIndex >= 0 And e.ColumnIndex <> 16 Then
                ValidateSelectedRow()
            End If
        Else
            ' Header double-clicks on column 0 are ignored.
            If e.ColumnIndex > 0 Then
                Y = e.ColumnIndex
                With FlexConti
                    .Visible = False
                    ' A double-click on any header except the first sorts by the clicked column in
                    ' ascending order.
                    .Sort(.Columns(Y), System.ComponentModel.ListSortDirection.Ascending)
                    .Visible = True
                End With
            End If
        End If
    End Sub

    Private Sub OnGridCellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellClick

        Dim RiCli As Integer
        Dim ClcCli As Integer
        If e.RowIndex >= 0 Then
            RiCli = e.RowIndex
            ClcCli = e.ColumnIndex

            ' Flips column 16 between the GetString2(8578) and GetString2(1580) values. EndEdit
            ' commits the new text so later reads of the cell see it.
            If e.ColumnIndex = 16 Then

                Dim valCaricato As String
                valCaricato = FlexConti.TextMatrix(RiCli, 16)

                Dim ValNuovo As String = StringTable.GetString2(8578)

                If valCaricato = StringTable.GetString2(8578) Then
                    ValNuovo = StringTable.GetString2(1580)
                Else
                    ValNuovo = StringTable.GetString2(8578)
                End If

                FlexConti.TextMatrix(RiCli, 16) = ValNuovo
                FlexConti.EndEdit(CType(-1, DataGridViewDataErrorContexts))

            End If

            If Trim(FlexConti.TextMatrix(e.RowIndex, 16)) = StringTable.GetString2(8578) Then

                If e.ColumnIndex = 16 Then

                    ' This test reads column 0 of FlexConti.Row, the current row, not e.RowIndex.
                    ' The message does not undo the marker just set.
                    If Trim(FlexConti.TextMatrix(FlexConti.Row, 0)) = StringTable.GetString2(680072) Then
                        MsgBoxOverrides.MsgBox("Prima salvare la registrazione sulla Prima Nota", MsgBoxStyle.Information, "Attenzione...")
                    End If

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes the same marker to column 16 of every row directly, so the save warning shown on
    ''' single clicks is not raised here.
    ''' </summary>
    Private Sub OnSelectAllChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelAll.CheckedChanged
        Dim i As Integer
        Dim valNew As String
        If chkSelAll.Checked Then
            valNew = StringTable.GetString2(8578)
        Else
            valNew = StringTable.GetString2(1580)
        End If
        With FlexConti
            If .RowCount > 0 Then
                For i = 0 To .RowCount - 1
                    .TextMatrix(i, 16) = valNew
                Next
            End If
        End With

    End Sub
End Class
End Namespace
