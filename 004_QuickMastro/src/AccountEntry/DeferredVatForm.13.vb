' Fills the FlexConti grid with the accounts and amounts of a deferred-VAT entry, and handles the
' form's help, read-only, previous and next buttons. LoadDeferredVatRows first clears grid rows 0
' to 8 and _rowDescriptions. It then seeks an Apollo index with a composite key and uses the first
' matching record to write account codes and amounts into rows 0 to 3. Next it resolves each
' non-empty account code through RecordLookup to fill column 1 and the row descriptions. When the
' seek finds nothing, it hides frameIVADIFF and hands over to ResetAndLoadRecords.
Namespace AccountEntry
Partial Friend Class DeferredVatForm
    Inherits System.Windows.Forms.Form

    ' **************************************
    Private Sub LoadDeferredVatRows()


        ' NumTotSpese, Cptr and DareAvere are handed to LoadRecordBatch for each grid row; Cptr
        ' and DareAvere are read back after the call into column 1 and _rowDescriptions.
        Dim NumTotSpese As Integer = 0

        Dim qCtSpesa As String = ""
        Dim wCtSpesa As String = ""
        Dim DareAvere As String = ""
        Dim Cptr As String
        ' Set only while filling row 1 on the non-matching document-type branch, when
        ' AccountNumber starts with one particular character; it is checked after the loop to show
        ' an information message.
        Dim TrovataMozzabileInFatture As Boolean = False

        '-- Reset spese accessorie
        For i As Integer = 0 To 8
            ' Columns 0 to 4 of rows 0 to 8 and the matching descriptions are cleared before the
            ' early exit below, so no row from an earlier load survives even when no VAT code is
            ' active.
            With FlexConti
                .TextMatrix(i, 0) = Resources2.StringTable.GetString2(480)
                .TextMatrix(i, 1) = Resources2.StringTable.GetString2(480)
                .TextMatrix(i, 2) = Resources2.StringTable.GetString2(480)
                .TextMatrix(i, 3) = Resources2.StringTable.GetString2(480)
                .TextMatrix(i, 4) = Resources2.StringTable.GetString2(480)
            End With
            _rowDescriptions(i) = ""
        Next

        ' With no active VAT code the method stops after clearing, leaving frameIVADIFF's
        ' visibility as it was.
        If ActiveVatCode = "" Then Exit Sub

        frameIVADIFF.Visible = True

        Dim CtFatt As String = Beneficiary
        ' Only qCtFatt is read below, as the account code written to row 3.
        Dim qCtFatt As String = ContractNumber
        Dim CtRitenuta As String = CostCenter
        Dim qCtRitenuta As String = Period

        '* Prima le eventuali spese accessorie se ci sono
        If Data.BatchRunner.ScanBetaTags("", True) Then
            With FlexConti
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                ' The key joins a prefix, the VAT code, the account number and five spaces; when
                ' AuxiliaryCode starts with the marker character, the auxiliary code takes the
                ' place of those spaces.
                wCtSpesa = _keyPrefixes(0) & ActiveVatCode & AccountNumber & Space(5)
                If Mid(AuxiliaryCode, 1, 1) = Resources2.StringTable.GetString2(1474) Then
                    wCtSpesa = _keyPrefixes(0) & ActiveVatCode & AccountNumber & AuxiliaryCode
                End If
                ' A non-zero result means the seek found a record; the zero case goes to the Else
                ' branch, which closes the table and reloads.
                If Apollo.ApolloAPI.sx_Seek(wCtSpesa) <> 0 Then
                    Do
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                        Dim cpsFatturaTestata As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135150))
                        Dim cpsStatoFatt As String = Mid(cpsFatturaTestata, 1, 7)
                        Dim cpsAnnoDoc As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135200))
                        Dim cpsNumDoc As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135182))
                        Dim cpsRegNum As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                        ' The record's key is rebuilt from its own fields so the walk stops at the
                        ' first record whose combined fields no longer equal the sought key.
                        Dim cKeyFatt As String = cpsAnnoDoc & cpsNumDoc & cpsStatoFatt & cpsRegNum
                        If wCtSpesa <> cKeyFatt Then
                            Exit Do
                        End If
                        Dim cStatoRegInAutomatico As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320926)).Trim
                        ' Only a record with an empty automatic-state field, or a registration
                        ' number starting with the marker, fills the grid; any other record is
                        ' skipped with sx_Skip.
                        If cStatoRegInAutomatico = "" Or Mid(cpsRegNum, 1, 1) = Resources2.StringTable.GetString2(1474) Then ' numero protocollo vuoto o non in automatico
                            Dim cpsFatturaRiga As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134958))
                            Dim cStato As String = Mid(cpsFatturaRiga, 1, 7)
                            ProtocolDate = cStato
                            ' The character at position 17 of the row field decides, for each of
                            ' rows 0 to 3, whether the amount lands in column 2 or column 3.
                            Dim cpsTipoDoc As String = Mid(cpsFatturaRiga, 17, 1)
                            With FlexConti
                                .TextMatrix(0, 0) = AccountNumber
                                ' The amount is rounded to two places and then formatted with two
                                ' decimals, so 12.346 becomes 12.35.
                                Dim TotSpesa = Formatting.AmountFormatter.FormatDecimal(Math.Round(RoundingAmount, 2), 2)
                                ' Rows 0 and 3 test one type code and rows 1 and 2 test another,
                                ' so a type matching neither puts all four amounts in column 3.
                                If cpsTipoDoc = Resources2.StringTable.GetString2(64) Then
                                    .TextMatrix(0, 2) = TotSpesa
                                    .TextMatrix(0, 3) = Resources2.StringTable.GetString2(480)
                                Else
                                    .TextMatrix(0, 2) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(0, 3) = TotSpesa
                                End If
                                .TextMatrix(1, 0) = PaymentCode
                                Dim TotSpesaIVA = Formatting.AmountFormatter.FormatDecimal(Math.Round(RoundingAmount, 2), 2)
                                If cpsTipoDoc = Resources2.StringTable.GetString2(46) Then
                                    .TextMatrix(1, 2) = TotSpesaIVA
                                    .TextMatrix(1, 3) = Resources2.StringTable.GetString2(480)
                                Else
                                    If Mid(AccountNumber, 1, 1) = Resources2.StringTable.GetString2(16796) Then
                                        TrovataMozzabileInFatture = True
                                    End If
                                    .TextMatrix(1, 2) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(1, 3) = TotSpesaIVA
                                    ' When ReportOwnerText differs from this value, rows 0 and 1
                                    ' are overwritten with a formatted zero, replacing the amounts
                                    ' written just above.
                                    If SessionState.AppState.ReportOwnerText <> Resources2.StringTable.GetString2(106) Then
                                        Dim IvaMozzabileSpesa = Formatting.AmountFormatter.FormatDecimal(Math.Round(0D, 2), 2)
                                        If cpsTipoDoc = Resources2.StringTable.GetString2(64) Then
                                            .TextMatrix(0, 2) = IvaMozzabileSpesa
                                            .TextMatrix(0, 3) = Resources2.StringTable.GetString2(480)
                                        Else
                                            .TextMatrix(0, 2) = Resources2.StringTable.GetString2(480)
                                            .TextMatrix(0, 3) = IvaMozzabileSpesa
                                        End If
                                        .TextMatrix(1, 2) = Resources2.StringTable.GetString2(480)
                                        .TextMatrix(1, 3) = IvaMozzabileSpesa
                                    End If
                                End If
                                .TextMatrix(2, 0) = cStato
                                Dim ImportoTotDoc = Formatting.AmountFormatter.FormatDecimal(TotalAmount, 2)
                                If cpsTipoDoc = Resources2.StringTable.GetString2(46) Then
                                    .TextMatrix(2, 2) = ImportoTotDoc
                                    .TextMatrix(2, 3) = Resources2.StringTable.GetString2(480)
                                Else
                                    .TextMatrix(2, 2) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(2, 3) = ImportoTotDoc
                                End If
                                .TextMatrix(3, 0) = qCtFatt
                                Dim ImportoTotaleNETTO = Formatting.AmountFormatter.FormatDecimal(TotalAmount, 2)
                                If cpsTipoDoc = Resources2.StringTable.GetString2(64) Then
                                    .TextMatrix(3, 2) = ImportoTotaleNETTO
                                    .TextMatrix(3, 3) = Resources2.StringTable.GetString2(480)
                                Else
                                    .TextMatrix(3, 2) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(3, 3) = ImportoTotaleNETTO
                                End If
                                ' Account lookups run only when this second table opens; otherwise
                                ' column 1 and the descriptions stay blank from the reset.
                                If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
                                    'Carica CONTI ASSOCIATI ALLE SPESE
                                    For i As Integer = 0 To 8
                                        qCtSpesa = Trim(.TextMatrix(i, 0))
                                        If qCtSpesa <> "" Then
                                            ' Both outputs are reset before each lookup so a row
                                            ' cannot inherit the previous row's count or
                                            ' description.
                                            NumTotSpese = 0
                                            Cptr = qCtSpesa
                                            DareAvere = ""
                                            CodeUtils.RecordLookup.LoadRecordBatch(qCtSpesa, Cptr, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), NumTotSpese, DareAvere, True)
                                            ' Column 1 receives whatever LoadRecordBatch left in
                                            ' Cptr, which starts out as the row's own account
                                            ' code.
                                            .TextMatrix(i, 1) = Cptr
                                            _rowDescriptions(i) = DareAvere
                                        End If
                                    Next
                                    Apollo.ApolloAPI.sx_Close()
                                End If
                            End With
                            ' Only the first qualifying record is used; the loop ends without
                            ' advancing.
                            Exit Do
                        End If
                        Apollo.ApolloAPI.sx_Skip(1)
                    Loop
                    ' The label and message appear at most once, after the walk, and only under
                    ' the same ReportOwnerText condition that zeroed rows 0 and 1.
                    If SessionState.AppState.ReportOwnerText <> Resources2.StringTable.GetString2(106) Then
                        If TrovataMozzabileInFatture Then
                            lblTotIncPg.Text = Resources2.StringTable.GetString2(320944)
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(321276), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        End If
                    End If
                Else
                    ' On a failed seek the table is closed here and the method exits, so the close
                    ' after the If is never reached on this path.
                    Apollo.ApolloAPI.sx_Close()
                    frameIVADIFF.Visible = False
                    ResetAndLoadRecords()
                    Exit Sub
                End If
                ' Closes the table positioned by sx_SetOrder after the matching-record walk.
                Apollo.ApolloAPI.sx_Close()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Shows a fixed informational message with the same caption string used for the deferred-VAT
    ''' notice.
    ''' </summary>
    Private Sub ShowHelpMessage(sender As Object, e As EventArgs) Handles HelpButton2.Click
        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(321548), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
    End Sub
    ''' <summary>
    ''' Public entry point that only forwards to SetModCancella.
    ''' </summary>
    Public Sub RequestCancellation()
        SetModCancella()
    End Sub
    ''' <summary>
    ''' Switches the form to view-only by disabling input frames and fields, hiding the confirm,
    ''' delete, attachment and deferred-VAT buttons, making the grid read-only and setting
    ''' IsClosing.
    ''' </summary>
    Public Sub SoloVisualizza()
        '-- Disabilitazione campi
        TabPage2.Enabled = False

        FrameNumProg.Enabled = False
        cmdCancella.Visible = False
        cmdOK.Visible = False
        frameListaFT.Visible = False
        mskDeskOp.ReadOnly = True
        chkSuReddito.Enabled = False
        chkCompensoTerzi.Enabled = False
        chkScadenzario.Enabled = False
        txtTotIncPg.Enabled = False
        cmdIvaEsigDiff.Visible = False
        FrameData.Enabled = False
        cmdAllegaIns.Visible = False
        cmdEraseAllegato.Visible = False
        IsClosing = True
        FlexConti.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Sets IsCloseConfirmed and stores this button's caption in AppState.ExportPath before hiding
    ''' the form rather than closing it.
    ''' </summary>
    Private Sub OnPreviousClicked(sender As Object, e As EventArgs) Handles btnPrecNum.Click
        IsCloseConfirmed = True
        SessionState.AppState.ExportPath = btnPrecNum.Text
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Same as the previous-number handler, but stores the next-number button's caption.
    ''' </summary>
    Private Sub OnNextClicked(sender As Object, e As EventArgs) Handles btnNextNum.Click
        IsCloseConfirmed = True
        SessionState.AppState.ExportPath = btnNextNum.Text
        Me.Hide()
    End Sub
End Class
End Namespace
