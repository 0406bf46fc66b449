' Loads one stored invoice into the form and the grids. ModeIndex picks the table to open, and the
' number typed in _txtNumFT is sought in it. Header fields, up to four due dates with amounts,
' line rows, totals, rates and flag checkboxes are then copied into controls and into the
' _invoiceRows, _amounts and _quantities arrays. After that table is closed, further lookups in
' other tables fill the payment description, the sub-account descriptions of grid rows and an
' agent reference held in the third note. Installment percentages are then derived from the net
' total, and the recipients, orders and quotes grids are filled. _suppressValidation is held True
' throughout and restored on both normal exit paths, and each table opened is closed before the
' next one is opened.
Imports Apollo.ApolloAPI

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every value comes from Sx_GetString or Sx_GetDouble, called on the current record by field
    ''' name. Each field name is fetched from Resources2.StringTable by numeric id. On a failed
    ''' seek, only chkNoScadAliq and the local state change before the method returns.
    ''' </summary>
    Private Sub LoadInvoiceData2()
        Dim LK_anno As String

        Dim lp_i1 As Integer
        Dim lp_i As Integer

        Dim lp_wp_newfattura As String
        Dim lp_row As Integer
        Dim lp_x As Integer
        Dim lk_articolo As String
        Dim lk_desc As String
        Dim LK_TipoContributo As String

        Dim SottoCodice As String
        Dim lp_desc_articolo As String

        Dim LK_campo_data As String
        Dim Lk_Rate As String
        Dim LK_data_scadenza As String

        Dim f2 As Decimal

        Dim LK_ListinoNumber As Integer

        Dim lp_importo_def As Decimal

        Dim Lp_Rifer_Contrib As String

        Dim Lp_AliqRifInt As Decimal
        Dim Lp_AliqRifRit As Decimal
        Dim Lp_AliqRifRiv As Decimal

        Dim LK_CodCent As String
        Dim lp_descr As String

        Dim LK_strHold As String

        Dim lp_ritorna_modifica As Boolean

        Dim LK_NOTERitorno As String

        Dim lk_correzione As String

        Dim LK_AliqText As String
        Dim LK_RivFlags As String
        Dim LK_ContribFlags As String
        Dim LP_NETTOFATTURA As Decimal
        Dim LP_SCONTINOP1 As Decimal
        Dim LP_SCONTINOP2 As Decimal
        Dim LP_SCONTINOP3 As Decimal
        Dim LP_SCONTINOP4 As Decimal
        Dim ii As Integer

        ' Cleared on every load, including the not-found path. Nothing later in this method sets
        ' it again.
        chkNoScadAliq.Checked = False

        ' The caller's flag is saved, then forced True so the many control assignments below do
        ' not trigger validation. The saved value is put back before each return.
        lp_ritorna_modifica = _suppressValidation
        _suppressValidation = True

        LK_CodCent = ""


        ' Only values 1 to 4 open a table here; any other ModeIndex opens nothing before the seek.
        Select Case ModeIndex
            Case 1
                Data.BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                Data.BatchRunner.AcquireOrderLock("")
            Case 3
                Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                Data.BatchRunner.RunScanSequence("", True)
        End Select

        ' A result of 0 means the number was not found. The table is closed and the flag restored
        ' before leaving, so a failed lookup keeps no table open.
        If Sx_Seek(_txtNumFT.Text) = 0 Then
            Sx_Close()

            ' The warning and refocus happen only when the caller had not already suppressed
            ' validation; a call made under suppression fails silently.
            If lp_ritorna_modifica = False Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(62906) & _txtNumFT.Text, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                _txtNumFT.Focus()
            End If
            _suppressValidation = lp_ritorna_modifica
            Exit Sub
        End If

        ' lp_i1 is the first grid row used by the current record. It grows by 15 for each matching
        ' record, so the second record's rows start at grid row 15.
        lp_i1 = 0
        Do
            LK_anno = Trim(Sx_GetString(Resources2.StringTable.GetString2(29616)))
            ' Records are read in sequence while their key equals the typed number. The lp_i1
            ' bound allows offsets 0 through 1455, so at most 98 records are read.
            If LK_anno = Trim(_txtNumFT.Text) And lp_i1 < 1465 Then
                txtChange_Val.Text = Str(Sx_GetDouble(Resources2.StringTable.GetString2(56436)))
                ' When the stored exchange value is zero or missing, the box receives a fixed
                ' default text instead of the "0" produced by Str.
                If Val(txtChange_Val.Text) = 0 Then
                    txtChange_Val.Text = Resources2.StringTable.GetString2(16796)
                End If
                txtCliente.Text = Sx_GetString(Resources2.StringTable.GetString2(29648)).Trim
                ' Held for the check after the grids are filled. It is not shown in any control.
                LK_CodCent = Sx_GetString(Resources2.StringTable.GetString2(97938)).Trim

                mskDeskConto.Text = Sx_GetString(Resources2.StringTable.GetString2(29926)).Trim
                mskDeskContoExtra.Text = Sx_GetString(Resources2.StringTable.GetString2(91086)).Trim

                _txtIndirizzo_0.Text = Sx_GetString(Resources2.StringTable.GetString2(91106)).Trim
                _txtIndirizzo_1.Text = Sx_GetString(Resources2.StringTable.GetString2(91130)).Trim
                _txtIndirizzo_2.Text = Sx_GetString(Resources2.StringTable.GetString2(91154)).Trim


                ' Decides later whether the attachment buttons are visible.
                AttachmentFile = Sx_GetString(Resources2.StringTable.GetString2(97532)).Trim

                LK_TipoContributo = Trim(Sx_GetString(Resources2.StringTable.GetString2(73486))).Trim

                CeeCodeBox.Text = Sx_GetString(Resources2.StringTable.GetString2(94630)).Trim


                txtDestina0.Text = Sx_GetString(Resources2.StringTable.GetString2(91178)).Trim
                txtDestina1.Text = Sx_GetString(Resources2.StringTable.GetString2(91198)).Trim

                txtIndirizzoDesti0.Text = Sx_GetString(Resources2.StringTable.GetString2(91218)).Trim
                txtIndirizzoDesti1.Text = Sx_GetString(Resources2.StringTable.GetString2(91240)).Trim
                txtIndirizzoDesti2.Text = Sx_GetString(Resources2.StringTable.GetString2(91262)).Trim
                txtID_Desti.Text = Sx_GetString(Resources2.StringTable.GetString2(91284)).Trim

                cmbPagamento.Text = Sx_GetString(Resources2.StringTable.GetString2(90406)).Trim
                txtCodPagamento.Text = Sx_GetString(Resources2.StringTable.GetString2(90428)).Trim


                cmbVettore.Text = Sx_GetString(Resources2.StringTable.GetString2(85936)).Trim

                txtDataSped.Text = Sx_GetString(Resources2.StringTable.GetString2(94650)).Trim


                ' Any stored value other than this one string, including an empty one, selects
                ' optContribIntegrativo.
                If LK_TipoContributo = Resources2.StringTable.GetString2(106) Then
                    optENASARCO.Checked = True
                Else
                    optContribIntegrativo.Checked = True
                End If

                ' There are four due-date slots. The field names are built by appending 1 to 4 to
                ' two base names, so lp_i = 2 reads the third date field and the third amount
                ' field. An empty date leaves the slot unchecked, with today's date and a default
                ' amount text. A stored date checks the slot and shows the amount rounded to 2
                ' decimals.
                For lp_i = 0 To 3
                    LK_campo_data = Resources2.StringTable.GetString2(91072) & (lp_i + 1).ToString
                    Lk_Rate = Resources2.StringTable.GetString2(91760) & (lp_i + 1).ToString
                    LK_data_scadenza = Sx_GetString(LK_campo_data).Trim
                    f2 = Sx_GetDouble(Lk_Rate)
                    If LK_data_scadenza = "" Then
                        If lp_i = 0 Then
                            chkScade0.Checked = False
                            txtScade0.Text = SessionState.AppState.CurrentDateTimeText
                            txtRataScad0.Text = Resources2.StringTable.GetString2(31134)
                        End If
                        If lp_i = 1 Then
                            chkScade1.Checked = False
                            txtScade1.Text = SessionState.AppState.CurrentDateTimeText
                            txtRataScad1.Text = Resources2.StringTable.GetString2(31134)
                        End If
                        If lp_i = 2 Then
                            chkScade2.Checked = False
                            txtScade2.Text = SessionState.AppState.CurrentDateTimeText
                            txtRataScad2.Text = Resources2.StringTable.GetString2(31134)
                        End If
                        If lp_i = 3 Then
                            chkScade3.Checked = False
                            txtScade3.Text = SessionState.AppState.CurrentDateTimeText
                            txtRataScad3.Text = Resources2.StringTable.GetString2(31134)
                        End If
                    Else
                        If lp_i = 0 Then
                            chkScade0.Checked = True
                            txtScade0.Text = LK_data_scadenza
                            txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(f2, 2)
                        End If
                        If lp_i = 1 Then
                            chkScade1.Checked = True
                            txtScade1.Text = LK_data_scadenza
                            txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(f2, 2)

                        End If
                        If lp_i = 2 Then
                            chkScade2.Checked = True
                            txtScade2.Text = LK_data_scadenza
                            txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(f2, 2)
                        End If
                        If lp_i = 3 Then
                            chkScade3.Checked = True
                            txtScade3.Text = LK_data_scadenza
                            txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(f2, 2)
                        End If
                    End If
                Next

                ' Only an exact match with this string selects optFattura; every other value,
                ' including blank, selects optNota.
                If Sx_GetString(Resources2.StringTable.GetString2(61138)) = Resources2.StringTable.GetString2(54286) Then
                    optFattura.Checked = True
                    optNota.Checked = False
                Else
                    optFattura.Checked = False
                    optNota.Checked = True
                End If

                txtDataDoc.Text = Sx_GetString(Resources2.StringTable.GetString2(29676))
                cmbPagamento.Text = Sx_GetString(Resources2.StringTable.GetString2(90406))

                txtNOTE1.Text = Sx_GetString(Resources2.StringTable.GetString2(29694)).Trim
                txtNOTE2.Text = Sx_GetString(Resources2.StringTable.GetString2(91306)).Trim
                txtNOTE3.Text = Sx_GetString(Resources2.StringTable.GetString2(91320)).Trim

                txtCodFiscale.Text = Sx_GetString(Resources2.StringTable.GetString2(29946)).Trim
                txtPIVA.Text = Sx_GetString(Resources2.StringTable.GetString2(29970)).Trim


                cmbCausaliTrasporto.Text = Sx_GetString(Resources2.StringTable.GetString2(90448)).Trim
                cmbAspettoBeni.Text = Sx_GetString(Resources2.StringTable.GetString2(90464)).Trim
                txtModalitaTrasporto.Text = Sx_GetString(Resources2.StringTable.GetString2(90482)).Trim

                txtPesoNetto.Text = Sx_GetString(Resources2.StringTable.GetString2(45670)).Trim
                txtPesoLordo.Text = Sx_GetString(Resources2.StringTable.GetString2(45692)).Trim
                txtFirmaDestinatario.Text = Sx_GetString(Resources2.StringTable.GetString2(94864)).Trim
                txtOraSpediz.Text = Sx_GetString(Resources2.StringTable.GetString2(94888)).Trim

                TotalQuantityBox.Text = Sx_GetString(Resources2.StringTable.GetString2(94822)).Trim

                ' Each record carries 16 line rows. lp_row runs from 1 to 16 and indexes the
                ' arrays, while lp_i is the matching grid row. Each row is read from one
                ' fixed-width string, with the field name suffixed by lp_row formatted with a
                ' format string from the table. Mid slices that string by position: code at 1-13,
                ' description at 14-83, price at 84-99, linked code at 100-109, order row at
                ' 115-119, flag at 120, value at 121-136, linked price at 137-152, multiplier at
                ' 153-159, flag at 160 and progressive code at 161-167.
                For lp_i = lp_i1 To lp_i1 + 15
                    lp_row = 1 + (lp_i - lp_i1)

                    lp_wp_newfattura = Sx_GetString(Resources2.StringTable.GetString2(29806) & lp_row.ToString(Resources2.StringTable.GetString2(498)))
                    _invoiceRows(lp_row).Field1 = Trim(Mid(lp_wp_newfattura, 1, 13))   '"CD_CF"     Codice Articolo
                    _invoiceRows(lp_row).Field2 = Trim(Mid(lp_wp_newfattura, 14, 70))      '"DS_R_50"  Descrizione Estesa

                    ' A blank code marks an unused row. Its text fields are emptied, both flag
                    ' fields get the same marker string, and its amount and quantity are zeroed,
                    ' so stale values from an earlier invoice are not shown.
                    If Trim(_invoiceRows(lp_row).Field1) = "" Then

                        _invoiceRows(lp_row).Field3 = ""

                        _invoiceRows(lp_row).Field4 = ""
                        _invoiceRows(lp_row).Field12 = ""
                        _invoiceRows(lp_row).Field6 = ""


                        _invoiceRows(lp_row).Field7 = Resources2.StringTable.GetString2(1580)      ' "NU_S1"  Sconto 1

                        _invoiceRows(lp_row).Field8 = ""

                        _invoiceRows(lp_row).Field10 = ""
                        _invoiceRows(lp_row).Field9 = ""                     ' "NU_MQS" Moltiplicato
                        _invoiceRows(lp_row).Field11 = Resources2.StringTable.GetString2(1580)      ' "NU_S2"  Sconto 2

                        _amounts(lp_row) = 0
                        _quantities(lp_row) = 0
                    Else
                        ' Amount and quantity come from separate per-row fields, not from the
                        ' packed string. The quantity is parsed through ParseRoundedInt.
                        _amounts(lp_row) = Sx_GetDouble(Resources2.StringTable.GetString2(29994) & Str(lp_row).Trim)  ' "VA_DX"   Importo Netto Riga DESCRIZIONE
                        _quantities(lp_row) = Formatting.AmountFormatter.ParseRoundedInt(Sx_GetString(Resources2.StringTable.GetString2(29026) & lp_row.ToString(Resources2.StringTable.GetString2(498))))
                        _invoiceRows(lp_row).Field3 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(lp_wp_newfattura, 84, 16)), 2)            '"VA_PRZ"  Prezzo Unitario
                        ' If the linked code slice is numeric and nonzero, the linked price is
                        ' formatted to 2 decimals. Otherwise the 16 raw characters are kept
                        ' unformatted, and only their spaces are trimmed when the row is shown in
                        ' the grid.
                        If Val(Mid(lp_wp_newfattura, 100, 10)) <> 0 Then
                            _invoiceRows(lp_row).Field4 = Trim(Mid(lp_wp_newfattura, 100, 10))                 '"CD_MAS"  Codice Articolo del Mastro Collegato
                            _invoiceRows(lp_row).Field10 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(lp_wp_newfattura, 137, 16)), 2)     ' prezzo articoli collegati
                        Else
                            _invoiceRows(lp_row).Field4 = Trim(Mid(lp_wp_newfattura, 100, 10))
                            _invoiceRows(lp_row).Field10 = Mid(lp_wp_newfattura, 137, 16)
                        End If

                        _invoiceRows(lp_row).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(Val(Mid(lp_wp_newfattura, 161, 7)))               '"CD_CPR"  Codice Progr.

                        _invoiceRows(lp_row).Field6 = Trim(Mid(lp_wp_newfattura, 115, 5))                  '"NU_RIG"              Numero Riga Ordine

                        ' The single character at position 120 is reduced to one of two strings.
                        ' It keeps the marker string when it matches and takes the other string
                        ' for any other character, including a space. Position 160 is handled the
                        ' same way for Field11.
                        If Mid(lp_wp_newfattura, 120, 1) = Resources2.StringTable.GetString2(1580) Then

                            _invoiceRows(lp_row).Field7 = Resources2.StringTable.GetString2(1580)

                        Else

                            _invoiceRows(lp_row).Field7 = Resources2.StringTable.GetString2(16796)

                        End If

                        _invoiceRows(lp_row).Field8 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(lp_wp_newfattura, 121, 16)), SessionState.AppState.PaymentTermsDays)

                        _invoiceRows(lp_row).Field9 = CStr(Trim(Mid(lp_wp_newfattura, 153, 7)))                      ' "NU_MQS" Moltiplicato

                        If Mid(lp_wp_newfattura, 160, 1) = Resources2.StringTable.GetString2(1580) Then
                            _invoiceRows(lp_row).Field11 = Resources2.StringTable.GetString2(1580)
                        Else
                            _invoiceRows(lp_row).Field11 = Resources2.StringTable.GetString2(16796)
                        End If

                    End If

                    ' Grid column map for this row: 0 code, 1 description, 2 Field12, 3 Field6, 4
                    ' Field8, 5 price, 6 Field4, 7 Field10, 8 Field9, 9 and 10 the two flags, 11
                    ' amount, 13 quantity. Column 12 is written only by the sub-account pass
                    ' below.
                    flexFatture.TextMatrix(lp_i, 0) = _invoiceRows(lp_row).Field1
                    flexFatture.TextMatrix(lp_i, 1) = _invoiceRows(lp_row).Field2
                    flexFatture.TextMatrix(lp_i, 5) = Trim(_invoiceRows(lp_row).Field3)
                    flexFatture.TextMatrix(lp_i, 6) = Trim(_invoiceRows(lp_row).Field4)
                    flexFatture.TextMatrix(lp_i, 7) = Trim(_invoiceRows(lp_row).Field10)
                    flexFatture.TextMatrix(lp_i, 2) = Trim(_invoiceRows(lp_row).Field12)
                    flexFatture.TextMatrix(lp_i, 3) = _invoiceRows(lp_row).Field6
                    flexFatture.TextMatrix(lp_i, 4) = Trim(_invoiceRows(lp_row).Field8)
                    ' A flag equal to the marker string is shown as that string. Any other value
                    ' is shown with a separate display string instead of its stored form.
                    If _invoiceRows(lp_row).Field7 = Resources2.StringTable.GetString2(1580) Then
                        flexFatture.TextMatrix(lp_i, 9) = Resources2.StringTable.GetString2(1580)     ' "NU_S1"  Sconto 1
                    Else
                        flexFatture.TextMatrix(lp_i, 9) = Resources2.StringTable.GetString2(8578)
                    End If
                    If _invoiceRows(lp_row).Field11 = Resources2.StringTable.GetString2(1580) Then
                        flexFatture.TextMatrix(lp_i, 10) = Resources2.StringTable.GetString2(1580)     ' "NU_S2"  Sconto 2
                    Else
                        flexFatture.TextMatrix(lp_i, 10) = Resources2.StringTable.GetString2(8578)
                    End If
                    flexFatture.TextMatrix(lp_i, 8) = _invoiceRows(lp_row).Field9

                    ' A zero amount shows an empty cell rather than a formatted zero.
                    If _amounts(lp_row) <> 0 Then
                        flexFatture.TextMatrix(lp_i, 11) = Formatting.AmountFormatter.FormatDecimal(_amounts(lp_row), 2)

                    Else
                        flexFatture.TextMatrix(lp_i, 11) = ""
                    End If


                    ' Rows with no code, or with this one fixed code, leave the quantity cell
                    ' empty; every other row shows the number produced by Str.
                    If Trim(flexFatture.TextMatrix(lp_i, 0)) = Trim(Resources2.StringTable.GetString2(30530)) Or Trim(flexFatture.TextMatrix(lp_i, 0)) = "" Then  ' RIGA MERCE
                        flexFatture.TextMatrix(lp_i, 13) = ""
                    Else
                        flexFatture.TextMatrix(lp_i, 13) = Str(_quantities(lp_row))
                    End If

                Next
                txtNonImponibile.Text = Formatting.AmountFormatter.FormatDecimal(Sx_GetDouble(Resources2.StringTable.GetString2(30010)), 2)
                txtIVA.Text = Formatting.AmountFormatter.FormatDecimal(Sx_GetDouble(Resources2.StringTable.GetString2(28908)), 2)
                txtImponibile.Text = Formatting.AmountFormatter.FormatDecimal(Sx_GetDouble(Resources2.StringTable.GetString2(30032)), 2)
                txtTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(Sx_GetDouble(Resources2.StringTable.GetString2(30056)), 2)
                txtRitenuta.Text = Formatting.AmountFormatter.FormatDecimal(Sx_GetDouble(Resources2.StringTable.GetString2(91512)), 2)
                txtContributi.Text = Formatting.AmountFormatter.FormatDecimal(Sx_GetDouble(Resources2.StringTable.GetString2(91532)), 2)
                txtRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(Sx_GetDouble(Resources2.StringTable.GetString2(91556)), 2)
                ' The net total is also kept as a number, because the installment percentages near
                ' the end divide by it.
                LP_NETTOFATTURA = Sx_GetDouble(Resources2.StringTable.GetString2(91574))
                txtNetto.Text = Formatting.AmountFormatter.FormatDecimal(LP_NETTOFATTURA, 2)


                txtAliqRitAcc.Text = Sx_GetString(Resources2.StringTable.GetString2(91588)).Trim
                txtAliqRivalsa.Text = Sx_GetString(Resources2.StringTable.GetString2(91606)).Trim
                txtAliqContrib.Text = Sx_GetString(Resources2.StringTable.GetString2(91624)).Trim
                txtAliqIVA.Text = Sx_GetString(Resources2.StringTable.GetString2(91646)).Trim

                ' Val of a blank or non-numeric value gives 0, which is treated as 1. The index is
                ' number minus 1 and is applied only when the combo has that many items; otherwise
                ' the selection is left as it was. For example, a stored "3" selects index 2 when
                ' the combo holds at least 3 items.
                LK_ListinoNumber = Val(Sx_GetString(Resources2.StringTable.GetString2(91334)).Trim)
                If LK_ListinoNumber = 0 Then
                    LK_ListinoNumber = 1
                End If
                If cmbContoBancarioPG.Items.Count > LK_ListinoNumber - 1 Then
                    cmbContoBancarioPG.SelectedIndex = LK_ListinoNumber - 1
                End If


                ' These amounts go into form-level fields rather than controls, so they survive
                ' this method.
                _discountAmount = Sx_GetDouble(Resources2.StringTable.GetString2(94956))
                _contributionAmount = Sx_GetDouble(Resources2.StringTable.GetString2(94980))

                _vatAmount = Sx_GetDouble(Resources2.StringTable.GetString2(91488))


                _totalAmount = Sx_GetDouble(Resources2.StringTable.GetString2(91664))

                _taxableAmount = Sx_GetDouble(Resources2.StringTable.GetString2(91688))


                txtImponibileRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(_vatAmount, 2)

                _lastPaymentCode = Sx_GetString(Resources2.StringTable.GetString2(59848))

                ' Each flag string is read one character per checkbox: positions 1 to 3 of
                ' LK_RivFlags and positions 1 and 2 of LK_ContribFlags. Only a "1" checks a box.
                ' For example, "101" checks chkRivRit and chkRivContrib and clears chkRivIVA. A
                ' missing character gives Val 0, which unchecks the box.
                LK_ContribFlags = Sx_GetString(Resources2.StringTable.GetString2(91712))
                LK_RivFlags = Sx_GetString(Resources2.StringTable.GetString2(91736))

                If Val(Mid(LK_RivFlags, 1, 1)) = 1 Then
                    chkRivRit.Checked = True
                Else
                    chkRivRit.Checked = False
                End If
                If Val(Mid(LK_RivFlags, 2, 1)) = 1 Then
                    chkRivIVA.Checked = True
                Else
                    chkRivIVA.Checked = False
                End If
                If Val(Mid(LK_RivFlags, 3, 1)) = 1 Then
                    chkRivContrib.Checked = True
                Else
                    chkRivContrib.Checked = False
                End If
                If Val(Mid(LK_ContribFlags, 1, 1)) = 1 Then
                    chkContriRit.Checked = True
                Else
                    chkContriRit.Checked = False
                End If
                If Val(Mid(LK_ContribFlags, 2, 1)) = 1 Then
                    chkContrIVA.Checked = True
                Else
                    chkContrIVA.Checked = False
                End If
                ' One stored field drives this checkbox and chkSplitPayment. Each is checked only
                ' when the field equals its own string, so any other value leaves both unchecked.
                If Sx_GetString(Resources2.StringTable.GetString2(77356)) = Resources2.StringTable.GetString2(16796) Then
                    chkIVAEsigDiff.Checked = True
                Else
                    chkIVAEsigDiff.Checked = False
                End If

                If Sx_GetString(Resources2.StringTable.GetString2(77356)) = Resources2.StringTable.GetString2(106) Then
                    chkSplitPayment.Checked = True
                Else
                    chkSplitPayment.Checked = False
                End If

                If Sx_GetString(Resources2.StringTable.GetString2(77498)) = Resources2.StringTable.GetString2(16796) Then
                    chkTrattContrib.Checked = True
                Else
                    chkTrattContrib.Checked = False
                End If

                ' The three reference rates are each passed to FormatDecimalField with the
                ' arguments 6 and 2. The same LK_AliqText output variable is reused and copied
                ' into its box immediately after each call.
                Lp_AliqRifInt = Sx_GetDouble(Resources2.StringTable.GetString2(77926))
                Calculation.DecimalFieldFormatter.FormatDecimalField(Lp_AliqRifInt, LK_AliqText, 6, 2)
                txtAliqRifContrib.Text = LK_AliqText

                Lp_AliqRifRiv = Sx_GetDouble(Resources2.StringTable.GetString2(77950))
                Calculation.DecimalFieldFormatter.FormatDecimalField(Lp_AliqRifRiv, LK_AliqText, 6, 2)
                txtAliqRifRivalsa.Text = LK_AliqText

                Lp_AliqRifRit = Sx_GetDouble(Resources2.StringTable.GetString2(77902))
                Calculation.DecimalFieldFormatter.FormatDecimalField(Lp_AliqRifRit, LK_AliqText, 6, 2)
                txtAliqRifRitenuta.Text = LK_AliqText

            Else
                ' The first record whose key differs from the typed number ends the loop without
                ' advancing further.
                Exit Do
            End If
            ' The end-of-file check comes after the skip, so the last matching record is still
            ' processed before the loop ends.
            Sx_Skip(1)
            If Sx_Eof() Then Exit Do
            lp_i1 = lp_i1 + 15
            ii = ii + 1
        Loop

        ' The invoice table is closed before any other table is opened for the lookups below.
        Sx_Close()

        ' The payment description is looked up only when a payment code was loaded. If the code is
        ' not found, the description box is emptied so no earlier text remains.
        If Trim(txtCodPagamento.Text) <> "" Then
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            If Sx_Seek(Trim(txtCodPagamento.Text)) <> 0 Then
                txtDeskCodPagamento.Text = Sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
            Else
                txtDeskCodPagamento.Text = ""
            End If
            Sx_Close()
        End If

        _attachmentPath = ""

        ' Both attachment buttons are shown or hidden together, based on whether the loaded
        ' attachment name is blank.
        If Trim(AttachmentFile) = "" Then
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        Else
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        End If


        ' This table is opened and ordered by a tag. Seeks inside the grid loop then go through
        ' Data.BatchRunner.QuaternaryCursor, chosen with Sx_Select before each seek.
        Data.BatchRunner.OpenReportExtraColumnBHTable("", True)

        Sx_SetOrder(Sx_TagArea(Resources2.StringTable.GetString2(30080)))

        With flexFatture
            ' Every grid row with a non-blank code is visited. At this point column 11 holds the
            ' formatted row amount written above, and Val reads that text.
            For lp_x = 0 To .RowCount - 1
                If Trim(.TextMatrix(lp_x, 0)) <> "" Then
                    lk_articolo = Trim(.TextMatrix(lp_x, 11))           'TxtCodMastro (oldiva)
                    ' Column 11 values above 500 encode a sub-account number as value minus 500;
                    ' for example, 512 gives 12, which is passed to FormatDecimal. Rows at or below
                    ' 500 keep columns 11 and 12 unchanged.
                    If (Val(lk_articolo) > 500) Then
                        lp_importo_def = (Val(lk_articolo) - 500)
                        SottoCodice = Formatting.AmountFormatter.FormatDecimal(lp_importo_def)

                        'Trovato il conto 2 riferito ad una sottovoce
                        Sx_Select(Data.BatchRunner.QuaternaryCursor)
                        ' When the sub-account is missing, a critical message shows the number,
                        ' column 11 gets a fixed placeholder and column 12 is blanked. The scan
                        ' continues with the next row.
                        If Sx_Seek(SottoCodice) = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(30088) & Str(lp_importo_def), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            lp_descr = Resources2.StringTable.GetString2(30292)
                            lk_desc = ""
                        Else
                            lk_desc = Sx_GetString(Resources2.StringTable.GetString2(30308)).Trim                 'TXCliRic
                            lp_descr = Sx_GetString(Resources2.StringTable.GetString2(30328)).Trim               'Descriz
                        End If

                        .TextMatrix(lp_x, 11) = lp_descr
                        .TextMatrix(lp_x, 12) = lk_desc
                    End If
                End If
            Next
        End With
        Sx_Close()


        ' The third note is padded with spaces before slicing, so Mid always has enough
        ' characters. When its first 13 characters equal a marker, the note is locked and the 7
        ' characters starting at position 13 become the code used for both fields.
        Lp_Rifer_Contrib = Trim(txtNOTE3.Text)
        ' The note is re-enabled on every load, so a lock set for a previous invoice does not
        ' carry over.
        txtNOTE3.CtlEnabled = True
        If Mid(Lp_Rifer_Contrib & Space(40), 1, 13) = Resources2.StringTable.GetString2(97962) Then
            txtNOTE3.CtlEnabled = False
            _bankName = Mid(Lp_Rifer_Contrib & Space(50), 13, 7)
            _agentCode = _bankName

            lp_desc_articolo = ""

            ' The lookup has two steps. The code is sought in one table for a key, and that key is
            ' then sought in a second table for a description text. If the first step finds
            ' nothing, the second table is never opened and the note text stays as loaded.
            Data.BatchRunner.RunPrimaryScanWithRetry("", True)
            If Sx_Seek(_bankName) <> 0 Then
                lp_desc_articolo = Sx_GetString(Resources2.StringTable.GetString2(94358)).Trim
            End If
            Sx_Close()
            If lp_desc_articolo <> "" Then

                Data.BatchRunner.RunOrderedPageBatch("", True)
                ' Only when both lookups succeed is the note replaced by a prefix plus the code.
                ' The label then shows that same text, a separator and at most the first 30
                ' characters of the description.
                If Sx_Seek(lp_desc_articolo) <> 0 Then
                    LK_NOTERitorno = Sx_GetString(Resources2.StringTable.GetString2(31548)).Trim
                    lk_correzione = CStr(Resources2.StringTable.GetString2(88116)) & _agentCode
                    txtNOTE3.CtlEnabled = False

                    txtNOTE3.Text = lk_correzione
                    lblAgente.Text = lk_correzione & Resources2.StringTable.GetString2(45662) & Mid(LK_NOTERitorno, 1, 30)
                End If
                Sx_Close()
            End If
        End If

        ' The installment amounts are parsed back from their text boxes, which at this point hold
        ' either the stored amounts or the default text. Each nonzero one becomes a percentage of
        ' the net total; for example, 250 against a net of 1000 gives 25.00. Zero slots leave
        ' their percentage boxes unchanged.
        LP_SCONTINOP1 = Val(Formatting.AmountFormatter.RoundToDecimals(txtRataScad0.Text, 2))
        LP_SCONTINOP2 = Val(Formatting.AmountFormatter.RoundToDecimals(txtRataScad1.Text, 2))
        LP_SCONTINOP3 = Val(Formatting.AmountFormatter.RoundToDecimals(txtRataScad2.Text, 2))
        LP_SCONTINOP4 = Val(Formatting.AmountFormatter.RoundToDecimals(txtRataScad3.Text, 2))

        If LP_SCONTINOP1 <> 0 Then
            txtAliqRata0.Text = Formatting.AmountFormatter.FormatDecimal((LP_SCONTINOP1 / LP_NETTOFATTURA) * 100, 2)
        End If
        If LP_SCONTINOP2 <> 0 Then
            txtAliqRata1.Text = Formatting.AmountFormatter.FormatDecimal((LP_SCONTINOP2 / LP_NETTOFATTURA) * 100, 2)
        End If
        If LP_SCONTINOP3 <> 0 Then
            txtAliqRata2.Text = Formatting.AmountFormatter.FormatDecimal((LP_SCONTINOP3 / LP_NETTOFATTURA) * 100, 2)
        End If
        If LP_SCONTINOP4 <> 0 Then
            txtAliqRata3.Text = Formatting.AmountFormatter.FormatDecimal((LP_SCONTINOP4 / LP_NETTOFATTURA) * 100, 2)
        End If

        ' Recipients are loaded after all invoice fields are set and before the order and quote
        ' grids are filled.
        LoadRecipients()

        ' The orders and quotes grids are keyed on the invoice number plus a fixed suffix.
        LK_strHold = Trim(_txtNumFT.Text) & Resources2.StringTable.GetString2(330)

        ' Both grids are filled from ModeIndex and the same suffixed key: orders through
        ' LoadGridRows and quotes through FillGridRows.
        Lookup.ScheduleHelper.LoadGridRows(ModeIndex, LK_strHold, flexOrdini)
        Lookup.ScheduleHelper.FillGridRows(ModeIndex, LK_strHold, flexPreventivi)
        If LK_CodCent <> "" And LK_CodCent <> Resources2.StringTable.GetString2(94598) Then
        End If

        ' Restoring the saved value, rather than setting False, keeps suppression on when the
        ' caller had it on.
        _suppressValidation = lp_ritorna_modifica
    End Sub

End Class
End Namespace
