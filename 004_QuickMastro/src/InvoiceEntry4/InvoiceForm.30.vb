' Loads one stored invoice into the entry form by seeking its number in a table chosen by
' OperationMode, then walking the consecutive records that share the invoice number. Each record
' fills the header controls and a block of detail-grid rows. After that, separate lookups add the
' payment description, the customer attachment, per-row data for column 11 values above 500, and
' destination-agent text. Installment percentages and the order grids are filled last.
' SkipDateValidation is forced to True for the whole load and restored on both exit paths, so the
' caller's setting survives.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills controls, the _invoiceRows/_rowAmounts/_rowPackageCounts buffers and several totals
    ''' fields. Every table it opens is closed again with sx_Close before the next one is opened.
    ''' </summary>
    Private Sub LoadInvoice()
        chkNoScadAliq.Checked = False

        ' The saved flag also marks a silent load: when it was already True, a failed seek exits
        ' without a message box.
        Dim mSaveSkipDateValidation As Boolean = SkipDateValidation
        ' Held True while control texts are assigned, and reset only after every lookup below has
        ' run.
        SkipDateValidation = True
        Dim mNOME_ANAGRAFICA_PRINCIPALE As String = ""
        ' Values other than 1 to 4 open no table here, so the seek below runs against whatever is
        ' currently selected.
        Select Case OperationMode
            Case 1
                Data.BatchRunner.OpenReportExtraColumnAETable("", True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnAATable("", True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnASTable("", True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnATTable("", True)
        End Select

        ' A return value of 0 means no record was found; the table is closed and the flag restored
        ' before leaving, because the code at the end of the method is skipped.
        If sx_Seek(InvoiceNumberTextBox.Text) = 0 Then
            sx_Close()
            If mSaveSkipDateValidation = False Then
                MsgBox("Documento nr." & InvoiceNumberTextBox.Text, MsgBoxStyle.Exclamation, "Errore")
                InvoiceNumberTextBox.Focus()
            End If
            SkipDateValidation = mSaveSkipDateValidation
            Exit Sub
        End If
        ' indice is the first grid row for the current record and grows by 15 per record. The loop
        ' also stops once it reaches 1465.
        Dim indice As Integer = 0
        Dim nRecord As Integer = 0
        Dim mGet_VPESCONTO As Decimal = 0
        Dim mAliqText As String = Nothing
        Dim mPrezzo_Finale As String = Nothing
        Dim mmmm As String = Nothing
        Do
            Dim g_CODICE_CONTO As String
            g_CODICE_CONTO = Trim(sx_GetString("CODICE_CONTO"))
            ' The loop stops at the first record whose account code differs. This relies on all
            ' records of one invoice following each other after the seek.
            If g_CODICE_CONTO = InvoiceNumber And indice < 1465 Then
                ' Header fields are reassigned on every matching record, so values from the last
                ' record read are the ones left in the controls.
                txtChange_Val.Text = Str(sx_GetDouble("CHANGE_VAL"))
                ' A zero or non-numeric exchange value is replaced by 1.
                If Val(txtChange_Val.Text) = 0 Then txtChange_Val.Text = 1
                txtCliente.Text = sx_GetString("NOME_CONTO").Trim

                mNOME_ANAGRAFICA_PRINCIPALE = sx_GetString("NOME_PRINCIPALE").Trim

                mskDeskConto.Text = sx_GetString("DESK_CONTO").Trim

                mskDeskContoExtra.Text = sx_GetString("DESK_EXTRA").Trim
                _txtIndirizzo_0.Text = sx_GetString("INDIRIZZO_0").Trim
                _txtIndirizzo_1.Text = sx_GetString("INDIRIZZO_1").Trim
                _txtIndirizzo_2.Text = sx_GetString("INDIRIZZO_2").Trim
                _attachmentFile = sx_GetString("ALLEGATO_ANAGRAFICA").Trim

                Dim mTIPO_RITENUTA As String = Trim$(sx_GetString("TIPO_RITENUTA")).Trim
                CeeCodeBox.Text = sx_GetString("CEE").Trim
                txtDestina0.Text = sx_GetString("DESTINA_0").Trim
                txtDestina1.Text = sx_GetString("DESTINA_1").Trim
                txtIndirizzoDesti0.Text = sx_GetString("DESTIN_IND0").Trim
                txtIndirizzoDesti1.Text = sx_GetString("DESTIN_IND1").Trim
                txtIndirizzoDesti2.Text = sx_GetString("DESTIN_IND2").Trim
                txtID_Desti.Text = sx_GetString("ID_DESTI").Trim
                cmbPagamento.Text = sx_GetString("PAGAMENTO").Trim
                txtCodPagamento.Text = sx_GetString("COD_PAGAMENTO").Trim

                cmbVettore.Text = sx_GetString("VETTORE").Trim
                txtDataSped.Text = sx_GetString("DATA_SPEDIZION").Trim

                Dim mDICH_ESPIRAZ As String = sx_GetString("DICH_ESPIRAZ").Trim
                Dim mDICH_INTENTO As String = sx_GetString("DICH_INTENTO").Trim
                Dim mDICH_IMPORTO As String = sx_GetString("DICH_IMPORTO").Trim
                Dim mDICH_UTILIZZ As String = sx_GetString("DICH_UTILIZZ").Trim
                Dim mDICH_LETTERA As String = sx_GetString("DICH_LETTERA").Trim
                Dim mDESTINA_CAP As String = sx_GetString("DESTINA_CAP").Trim
                ' Customer type and declaration data are read only from the first record of the
                ' invoice.
                If indice = 0 Then

                    Dim mTIPO_CLIENTE As String = Trim$(sx_GetString("TIPO_CLIENTE"))
                    Dim mTIPOTIP8 As String = Trim$(sx_GetString("TIPOTIP8"))
                    Dim mPARTITA_IVA_CLIENTE As String = Trim$(sx_GetString("PARTITA_IVA"))
                    _clientCode = mTIPO_CLIENTE
                    ' Only type "S" looks up declaration records, and only the first returned
                    ' record is used. Otherwise the declaration box is unchecked, and its text
                    ' fields keep their current contents.
                    If mTIPO_CLIENTE = "S" Then
                        Dim vResultDich As List(Of ControlTheming.AppUtilities.GridRecord)
                        vResultDich = ControlTheming.AppUtilities.LoadMatchingRecords("",
                                                                                      txtCliente.Text,
                                                                                      InvoiceNumberTextBox.Text, OperationMode, SessionState.AppState.ArchiveKey)
                        If vResultDich Is Nothing = False Then
                            If vResultDich.Count > 0 Then
                                Me.txtDataDichiarazione.Text = vResultDich(0).Owner
                                Me.txtScadenzaDichiarazione.Text = vResultDich(0).Region
                                Me.txtDichiarazioneIntento.Text = vResultDich(0).Branch
                                Me.txtDichiaraImportoMax.Text = Str(vResultDich(0).Comment)
                                Me.txtDichiaraUtilizzato.Text = Str(vResultDich(0).Amount)
                                CustomerCode2 = vResultDich(0).Reference
                                Me.chkDichiarazioneIntento.Checked = True
                            End If
                        End If
                    Else
                        Me.chkDichiarazioneIntento.Checked = False
                    End If
                End If

                ' Any value other than "S", including empty, selects optContribIntegrativo.
                If mTIPO_RITENUTA = "S" Then
                    optENASARCO.Checked = True
                Else
                    optContribIntegrativo.Checked = True
                End If
                ' Four installment slots, each read from fields SCADE_1..4 and RATA_SCAD1..4. An
                ' empty date unchecks the slot and fills it with the current date text and a
                ' resource default. A stored date checks the slot and shows its amount with two
                ' decimals.
                For n = 0 To 3
                    Dim mCampoScade As String = "SCADE_" & (n + 1).ToString
                    Dim mRATA_SCAD As String = "RATA_SCAD" & (n + 1).ToString
                    Dim mScade As String = sx_GetString(mCampoScade).Trim
                    Dim mRATASCAD As Decimal = sx_GetDouble(mRATA_SCAD)
                    If mScade = "" Then
                        If n = 0 Then
                            chkScade0.Checked = False
                            txtScade0.Text = SessionState.AppState.CurrentDateTimeText
                            txtRataScad0.Text = Resources2.StringTable.GetString2(31134)
                        End If
                        If n = 1 Then
                            chkScade1.Checked = False
                            txtScade1.Text = SessionState.AppState.CurrentDateTimeText
                            txtRataScad1.Text = Resources2.StringTable.GetString2(31134)
                        End If
                        If n = 2 Then
                            chkScade2.Checked = False
                            txtScade2.Text = SessionState.AppState.CurrentDateTimeText
                            txtRataScad2.Text = Resources2.StringTable.GetString2(31134)
                        End If
                        If n = 3 Then
                            chkScade3.Checked = False
                            txtScade3.Text = SessionState.AppState.CurrentDateTimeText
                            txtRataScad3.Text = Resources2.StringTable.GetString2(31134)
                        End If
                    Else
                        If n = 0 Then
                            chkScade0.Checked = True
                            txtScade0.Text = mScade
                            txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(mRATASCAD, 2)
                        End If
                        If n = 1 Then
                            chkScade1.Checked = True
                            txtScade1.Text = mScade
                            txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(mRATASCAD, 2)
                        End If
                        If n = 2 Then
                            chkScade2.Checked = True
                            txtScade2.Text = mScade
                            txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(mRATASCAD, 2)
                        End If
                        If n = 3 Then
                            chkScade3.Checked = True
                            txtScade3.Text = mScade
                            txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(mRATASCAD, 2)
                        End If

                    End If
                Next

                Dim g_TPDOC As String = sx_GetString("TIPO_DOC")
                ' Only "FT" selects optFattura; any other value, including an empty one, selects
                ' optNota.
                If g_TPDOC = "FT" Then
                    optFattura.Checked = True
                    optNota.Checked = False
                Else
                    optFattura.Checked = False
                    optNota.Checked = True
                End If

                txtDataDoc.Text = sx_GetString("DATADOC")

                ' This untrimmed value replaces the trimmed one assigned to cmbPagamento a few
                ' steps earlier.
                cmbPagamento.Text = sx_GetString("PAGAMENTO")

                txtNOTE1.Text = sx_GetString("NOTEDOC").Trim
                txtNOTE2.Text = sx_GetString("NOTEDOC2").Trim
                txtNOTE3.Text = sx_GetString("NOTEDOC3").Trim

                txtCodFiscale.Text = sx_GetString("C_FISCALE").Trim
                txtPIVA.Text = sx_GetString("P_IVA").Trim
                cmbCausaliTrasporto.Text = sx_GetString("CAUS_TRASP").Trim
                cmbAspettoBeni.Text = sx_GetString("ASPETTO_BENI").Trim
                txtModalitaTrasporto.Text = sx_GetString("MODA_TRASPOR").Trim

                txtPesoNetto.Text = sx_GetString("PESO_NETTO").Trim
                txtPesoLordo.Text = sx_GetString("PESO_LORDO").Trim
                txtFirmaDestinatario.Text = sx_GetString("FIRMA_DESTINATARIO").Trim
                txtOraSpediz.Text = sx_GetString("ORA_SPEDIZIONE").Trim
                txtTotQta.Text = sx_GetString("TOT_QTA_FATT").Trim
                ' Writes 16 grid rows, indice to indice+15, from detail fields suffixed 1 to 16
                ' (n1). For example, the second record (indice 15) writes grid rows 15 to 30 from
                ' detail fields 1 to 16. The _invoiceRows slots 1 to 16 are reused by every
                ' record.
                For n = indice To indice + 15
                    Dim n1 As Integer = 1 + (n - indice)
                    Dim mDettaglio As String = sx_GetString(Resources2.StringTable.GetString2(29806) & n1.ToString(Resources2.StringTable.GetString2(498)))

                    With flexFatture

                        ' The detail field is fixed-width text. Characters 1-13 hold the code and
                        ' 14-83 the description; the other slices are read at fixed offsets below.
                        _invoiceRows(n1).Field1 = Trim(Mid(mDettaglio, 1, 13))
                        _invoiceRows(n1).Field2 = Trim(Mid(mDettaglio, 14, 70))
                        ' A blank code clears the row: its text fields are emptied, both flags
                        ' become "N" and the amount and package count become 0.
                        If Trim(_invoiceRows(n1).Field1) = "" Then
                            _invoiceRows(n1).Field3 = ""
                            _invoiceRows(n1).Field4 = ""
                            _invoiceRows(n1).Field12 = ""
                            _invoiceRows(n1).Field6 = ""
                            _invoiceRows(n1).Field7 = "N"
                            _invoiceRows(n1).Field8 = ""
                            _invoiceRows(n1).Field10 = ""
                            _invoiceRows(n1).Field9 = ""
                            _invoiceRows(n1).Field11 = "N"
                            _rowAmounts(n1) = 0.0
                            _rowPackageCounts(n1) = 0
                        Else
                            _rowAmounts(n1) = sx_GetDouble(Resources2.StringTable.GetString2(29994) & Str(n1).Trim)
                            ' The package count comes from a separate field with the same numeric
                            ' suffix format, parsed to an integer by ParseRoundedInt.
                            _rowPackageCounts(n1) = Formatting.AmountFormatter.ParseRoundedInt(sx_GetString(Resources2.StringTable.GetString2(29026) & n1.ToString(Resources2.StringTable.GetString2(498))))
                            _invoiceRows(n1).Field3 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(mDettaglio, 84, 16)), 2)
                            ' When the 10-character slice at 100 is numeric and non-zero, the
                            ' slice at 137 is formatted to two decimals. Otherwise it is kept as
                            ' raw text and only trimmed when copied to the grid.
                            If Val(Mid(mDettaglio, 100, 10)) <> 0 Then
                                _invoiceRows(n1).Field4 = Trim(Mid(mDettaglio, 100, 10))
                                _invoiceRows(n1).Field10 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(mDettaglio, 137, 16)), 2)
                            Else
                                _invoiceRows(n1).Field4 = Trim(Mid(mDettaglio, 100, 10))
                                _invoiceRows(n1).Field10 = Mid(mDettaglio, 137, 16)
                            End If


                            ' The 7-character slice at 161 goes to Field12, which is shown in grid
                            ' column 2.
                            _invoiceRows(n1).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(Val(Mid(mDettaglio, 161, 7)))


                            _invoiceRows(n1).Field6 = Trim(Mid(mDettaglio, 115, 5))

                            ' Character 120 is a flag: "N" stays "N", and anything else becomes
                            ' "1". The grid then shows "1" as "S".
                            If Mid(mDettaglio, 120, 1) = "N" Then
                                _invoiceRows(n1).Field7 = "N"
                            Else
                                _invoiceRows(n1).Field7 = "1"
                            End If

                            ' The number of decimals for this slice comes from
                            ' SessionState.AppState.PaymentTermsDays rather than a fixed 2.
                            _invoiceRows(n1).Field8 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(mDettaglio, 121, 16)), SessionState.AppState.PaymentTermsDays)
                            _invoiceRows(n1).Field9 = Trim(Mid(mDettaglio, 153, 7))
                            ' Character 160 is a second flag, converted the same way as the one at
                            ' 120 and shown in column 10.
                            If Mid(mDettaglio, 160, 1) = "N" Then
                                _invoiceRows(n1).Field11 = "N"
                            Else
                                _invoiceRows(n1).Field11 = "1"
                            End If
                        End If
                        ' Grid columns are filled out of field order: 0 code, 1 description, 2
                        ' Field12, 3 Field6, 4 Field8, 5 Field3, 6 Field4, 7 Field10, 8 Field9, 9
                        ' and 10 the flags.
                        .TextMatrix(n, 0) = _invoiceRows(n1).Field1
                        .TextMatrix(n, 1) = _invoiceRows(n1).Field2
                        .TextMatrix(n, 5) = Trim(_invoiceRows(n1).Field3)
                        .TextMatrix(n, 6) = Trim(_invoiceRows(n1).Field4)
                        .TextMatrix(n, 7) = Trim(_invoiceRows(n1).Field10)
                        .TextMatrix(n, 2) = Trim(_invoiceRows(n1).Field12)
                        .TextMatrix(n, 3) = _invoiceRows(n1).Field6
                        .TextMatrix(n, 4) = Trim(_invoiceRows(n1).Field8)
                        If _invoiceRows(n1).Field7 = "N" Then
                            .TextMatrix(n, 9) = "N"
                        Else
                            .TextMatrix(n, 9) = "S"
                        End If
                        If _invoiceRows(n1).Field11 = "N" Then
                            .TextMatrix(n, 10) = "N"
                        Else
                            .TextMatrix(n, 10) = "S"
                        End If
                        .TextMatrix(n, 8) = _invoiceRows(n1).Field9
                        ' Column 11 shows the row amount with two decimals, or stays blank when
                        ' the amount is 0. The later pass over the grid reads this column again.
                        If _rowAmounts(n1) <> 0 Then
                            .TextMatrix(n, 11) = Formatting.AmountFormatter.FormatDecimal(_rowAmounts(n1), 2)
                        Else
                            .TextMatrix(n, 11) = ""
                        End If
                        ' The package count is left blank for rows whose code is empty or equals a
                        ' specific resource text.
                        If Trim(.TextMatrix(n, 0)) = Trim(Resources2.StringTable.GetString2(30530)) Or Trim(.TextMatrix(n, 0)) = "" Then
                            .TextMatrix(n, 13) = ""
                        Else
                            .TextMatrix(n, 13) = Str(_rowPackageCounts(n1))
                        End If

                    End With
                Next
                ' Repaints the grid once after all 16 rows have been written, not once per cell.
                flexFatture.Invalidate()

                txtNonImponibile.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(Resources2.StringTable.GetString2(30010)), 2)
                txtIVA.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(Resources2.StringTable.GetString2(28908)), 2)
                txtImponibile.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(Resources2.StringTable.GetString2(30032)), 2)
                txtTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(Resources2.StringTable.GetString2(30056)), 2)
                txtRitenuta.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(Resources2.StringTable.GetString2(91512)), 2)
                txtContributi.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(Resources2.StringTable.GetString2(91532)), 2)
                txtRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(Resources2.StringTable.GetString2(91556)), 2)
                ' This value is kept in mGet_VPESCONTO because it is later the base for the
                ' installment percentages.
                mGet_VPESCONTO = sx_GetDouble(Resources2.StringTable.GetString2(91574))
                txtNetto.Text = Formatting.AmountFormatter.FormatDecimal(mGet_VPESCONTO, 2)

                txtAliqRitAcc.Text = sx_GetString("ALI_RITENUTA").Trim
                txtAliqRivalsa.Text = sx_GetString("ALI_RIVALSA").Trim
                txtAliqContrib.Text = sx_GetString("ALI_CONTRIBUTO").Trim
                txtAliqIVA.Text = sx_GetString("ALI_IVA").Trim
                ' The stored bank number is 1-based. A zero or non-numeric value becomes 1, and
                ' the index is set only when the list is long enough; for "3", index 2 is selected
                ' if the list has at least 3 items.
                Dim mCnSx As Integer = CInt(Val(sx_GetString("CONTO_BANCA").Trim))
                If mCnSx = 0 Then mCnSx = 1
                If cmbContoBancarioPG.Items.Count > (mCnSx - 1) Then
                    cmbContoBancarioPG.SelectedIndex = mCnSx - 1
                End If
                _grandTotal = sx_GetDouble(Resources2.StringTable.GetString2(94956))
                _totalReimbursement = sx_GetDouble(Resources2.StringTable.GetString2(94980))

                _totalWithholding = sx_GetDouble(Resources2.StringTable.GetString2(91488))
                _totalTaxable = sx_GetDouble(Resources2.StringTable.GetString2(91664))
                _totalVat = sx_GetDouble(Resources2.StringTable.GetString2(91688))

                txtImponibileRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(_totalWithholding, 2)
                _vatCodeDefault = sx_GetString("RIV_RIT")
                Dim g_CONTR_FRM As String = sx_GetString("CONTR_FRM")
                Dim g_DICH_FLAG_RIV As String = sx_GetString("DICH_FLAG_RIV")
                ' DICH_FLAG_RIV holds three one-character flags and CONTR_FRM holds two. Each flag
                ' checks its box only when it is "1"; "101" checks chkRivRit and chkRivContrib and
                ' unchecks chkRivIVA.
                Dim mVAL_RIV_RIT As Integer = CInt(Val(Mid$(g_DICH_FLAG_RIV, 1, 1)))
                Dim mVAL_RIV_IVA As Integer = CInt(Val(Mid$(g_DICH_FLAG_RIV, 2, 1)))
                Dim mVAL_RIV_CONTRIB As Integer = CInt(Val(Mid$(g_DICH_FLAG_RIV, 3, 1)))
                Dim mVAL_CON_RIT As Integer = CInt(Val(Mid$(g_CONTR_FRM, 1, 1)))
                Dim mVAL_CON_IVA As Integer = CInt(Val(Mid$(g_CONTR_FRM, 2, 1)))
                If mVAL_RIV_RIT = 1 Then
                    Me.chkRivRit.Checked = True
                Else
                    Me.chkRivRit.Checked = False
                End If
                If mVAL_RIV_IVA = 1 Then
                    Me.chkRivIVA.Checked = True
                Else
                    Me.chkRivIVA.Checked = False
                End If

                If mVAL_RIV_CONTRIB = 1 Then
                    Me.chkRivContrib.Checked = True
                Else
                    Me.chkRivContrib.Checked = False
                End If
                'QUI CONTRIB
                If mVAL_CON_RIT = 1 Then
                    Me.chkContriRit.Checked = True
                Else
                    Me.chkContriRit.Checked = False
                End If
                If mVAL_CON_IVA = 1 Then
                    Me.chkContrIVA.Checked = True
                Else
                    Me.chkContrIVA.Checked = False
                End If
                ' The same field drives two boxes: "1" checks chkIVAEsigDiff and "S" checks
                ' chkSplitPayment, so at most one of them is checked.
                Dim SPLIT_TYP_PAY_FLAG As String = sx_GetString("SPLIT_TYP_PAY_FLAG")
                If SPLIT_TYP_PAY_FLAG = "1" Then
                    Me.chkIVAEsigDiff.Checked = True
                Else
                    Me.chkIVAEsigDiff.Checked = False
                End If
                If SPLIT_TYP_PAY_FLAG = "S" Then
                    Me.chkSplitPayment.Checked = True
                Else
                    Me.chkSplitPayment.Checked = False
                End If
                Dim SPLIT_TYP_COM_FLAG As String = sx_GetString("SPLIT_TYP_COM_FLAG")
                If SPLIT_TYP_COM_FLAG = "1" Then
                    Me.chkTrattContrib.Checked = True
                Else
                    Me.chkTrattContrib.Checked = False
                End If


                Dim mbyref_ALI_RITENUTA As Decimal = sx_GetDouble(Resources2.StringTable.GetString2(77926))
                ' FormatDecimalField writes its output into mAliqText, which is reused for all
                ' three rates and copied into a textbox after each call.
                Calculation.DecimalFieldFormatter.FormatDecimalField(mbyref_ALI_RITENUTA, mAliqText, 6, 2)
                Me.txtAliqRifContrib.Text = mAliqText
                '
                Dim mbyref_ALI_RIVALSA As Decimal = sx_GetDouble(Resources2.StringTable.GetString2(77950))
                Calculation.DecimalFieldFormatter.FormatDecimalField(mbyref_ALI_RIVALSA, mAliqText, 6, 2)
                Me.txtAliqRifRivalsa.Text = mAliqText
                '
                Dim mbyref_ALI_CONTRIBUTO As Decimal = sx_GetDouble(Resources2.StringTable.GetString2(77902))
                Calculation.DecimalFieldFormatter.FormatDecimalField(mbyref_ALI_CONTRIBUTO, mAliqText, 6, 2)
                Me.txtAliqRifRitenuta.Text = mAliqText

            Else
                Exit Do
            End If
            ' Moves to the next record and exits at end of file. Otherwise the grid block advances
            ' 15 rows, and nRecord counts the records read.
            sx_Skip(1)
            If sx_Eof() Then Exit Do
            indice += 15
            nRecord += 1
        Loop
        sx_Close()

        Data.BatchRunner.OpenReportTertiaryTable("", True)
        ' The payment description is looked up by the trimmed code and cleared when the code is
        ' not found.
        If sx_Seek(Trim(txtCodPagamento.Text)) Then
            txtDeskCodPagamento.Text = sx_GetString("DESK_CONTO").Trim
        Else
            txtDeskCodPagamento.Text = ""
        End If
        sx_Close()

        _selectedNote = ""

        ' Looks up the customer by name for an attachment file name. When the customer is not
        ' found, the attachment button keeps its current visibility.
        Data.BatchRunner.RunOrderedPageBatch("", True)
        If sx_Seek(txtCliente.Text) Then
            _selectedNote = Trim$(sx_GetString("_Filename"))
            If _selectedNote <> "" Then
                _exportPath = AmountTools.AppHelpers.LookupFilePath(_selectedNote)
                btnAllegatoAnagrafica.Visible = True
            Else
                btnAllegatoAnagrafica.Visible = False
            End If
        End If
        sx_Close()
        _agentCode = ""
        ' The erase and show buttons depend on the attachment name read from the invoice records,
        ' not on the customer lookup just above.
        If Trim(_attachmentFile) = "" Then
            Me.cmdEraseAllegato.Visible = False
            Me.cmdShowAllegato.Visible = False
        Else
            Me.cmdEraseAllegato.Visible = True
            Me.cmdShowAllegato.Visible = True
        End If
        ' ClearTrailingBlock runs only after the deferred-VAT box has been set from the loaded
        ' data.
        If chkIVAEsigDiff.Checked Then ClearTrailingBlock()
        Data.BatchRunner.OpenReportExtraColumnBHTable("", True)
        ' Sets an index order by tag before the seeks below, which run against the cursor selected
        ' inside the loop.
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
        With flexFatture
            For i = 0 To .RowCount - 1
                Dim mCODART As String = Trim(.TextMatrix(i, 0))
                If mCODART <> "" Then
                    Dim mPartita As String = Trim(.TextMatrix(i, 11))
                    ' Values above 500 in column 11 are treated as a number offset by 500; a cell
                    ' reading 512 seeks number 12. The two looked-up texts replace columns 11 and
                    ' 12. When the seek fails, both columns are blanked and an error naming the
                    ' number is shown.
                    If Val(mPartita) > 500 Then
                        Dim NUM_PARTITA As Decimal = Val(mPartita) - 500
                        Dim mNumero_Partita_MX As String = Formatting.AmountFormatter.FormatDecimal(NUM_PARTITA)

                        sx_Select(Data.BatchRunner.QuaternaryCursor)
                        If sx_Seek(mNumero_Partita_MX) = 0 Then
                            MsgBox("Partita rapporto nr." & Str(NUM_PARTITA), MsgBoxStyle.Critical, "Errore")
                            mmmm = ""
                            mPrezzo_Finale = ""
                        Else
                            mPrezzo_Finale = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                            mmmm = sx_GetString(Resources2.StringTable.GetString2(30328)).Trim

                        End If

                        .TextMatrix(i, 11) = mmmm
                        .TextMatrix(i, 12) = mPrezzo_Finale

                    End If
                End If
            Next
        End With
        sx_Close()

        Dim mNOTE3 As String = Trim$(txtNOTE3.Text)

        txtNOTE3.CtlEnabled = True
        ' Padding with spaces lets Mid read a fixed slice even from short notes. Notes starting
        ' with "DESTINAZ.MERCE" lock the field. Characters 13-19 of the padded note become the
        ' key, and these include the last two characters of the prefix.
        If Mid$(mNOTE3 & Space$(40), 1, 14) = "DESTINAZ.MERCE" Then
            txtNOTE3.CtlEnabled = False
            _formatMask = Mid$(mNOTE3 & Space$(50), 13, 7)

            _intentValidity = _formatMask
            Dim k_Authcode As String = ""

            ' The first lookup maps the key to a code in CAG_DEST_. Only a non-empty code triggers
            ' the second lookup of the company name.
            Data.BatchRunner.RunPrimaryScanWithRetry("", True)
            If sx_Seek(_formatMask) Then
                k_Authcode = sx_GetString("CAG_DEST_").Trim
            End If
            sx_Close()

            If k_Authcode <> "" Then
                Data.BatchRunner.RunOrderedPageBatch("", True)
                If sx_Seek(k_Authcode) Then
                    Dim mDesAg As String = sx_GetString("RAG_SOC").Trim

                    Dim str_A As String = "CAG_DEST_"
                    Dim str_B As String = _intentValidity
                    Dim str_C As String
                    txtNOTE3.CtlEnabled = False
                    ' The note is rebuilt as the literal "CAG_DEST_" plus the key. The label adds
                    ' 50 spaces and the first 30 characters of the company name.
                    str_C = str_A + str_B
                    txtNOTE3.Text = str_C
                    lblAgente.Text = str_C & Space(50) & Mid$(mDesAg, 1, 30)
                End If
                sx_Close()

            End If
        End If
        ' Each installment amount is rounded to two decimals before it is compared and divided.
        Dim T0 As Decimal = Val(Formatting.AmountFormatter.RoundToDecimals(txtRataScad0.Text, 2))
        Dim T1 As Decimal = Val(Formatting.AmountFormatter.RoundToDecimals(txtRataScad1.Text, 2))
        Dim t2 As Decimal = Val(Formatting.AmountFormatter.RoundToDecimals(txtRataScad2.Text, 2))
        Dim t3 As Decimal = Val(Formatting.AmountFormatter.RoundToDecimals(txtRataScad3.Text, 2))

        ' Each installment is shown as a percentage of the net value, and only when both numbers
        ' are non-zero, which prevents division by zero; 250 on a net of 1000 shows 25.00.
        ' Otherwise the percentage box keeps its previous text.
        If T0 <> 0 AndAlso mGet_VPESCONTO <> 0 Then txtAliqRata0.Text = Formatting.AmountFormatter.FormatDecimal(T0 / mGet_VPESCONTO * 100, 2)
        If T1 <> 0 AndAlso mGet_VPESCONTO <> 0 Then txtAliqRata1.Text = Formatting.AmountFormatter.FormatDecimal(T1 / mGet_VPESCONTO * 100, 2)
        If t2 <> 0 AndAlso mGet_VPESCONTO <> 0 Then txtAliqRata2.Text = Formatting.AmountFormatter.FormatDecimal(t2 / mGet_VPESCONTO * 100, 2)
        If t3 <> 0 AndAlso mGet_VPESCONTO <> 0 Then txtAliqRata3.Text = Formatting.AmountFormatter.FormatDecimal(t3 / mGet_VPESCONTO * 100, 2)
        LoadRecipients()
        ' Both order grids are keyed by the invoice number followed by "ArchivioOrdini". The
        ' parentheses pass each grid as an expression, so a ByRef parameter cannot replace the
        ' form's grid reference, though the grid object itself is shared.
        Dim mTabellaOrdine As String = InvoiceNumber & "ArchivioOrdini"
        Lookup.ScheduleHelper.LoadGridRows(OperationMode, mTabellaOrdine, (flexOrdini))

        Lookup.ScheduleHelper.FillGridRows(OperationMode, mTabellaOrdine, (flexPreventivi))


        ' Shows an information message when the main account name is set and differs from a
        ' resource text, unless CancelOnEscape is True.
        If mNOME_ANAGRAFICA_PRINCIPALE <> "" And mNOME_ANAGRAFICA_PRINCIPALE <> Resources2.StringTable.GetString2(94598) Then
            If CancelOnEscape = False Then
                MsgBox(Resources2.StringTable.GetString2(113964), MsgBoxStyle.Information, "Errore")
            End If
        End If
        ' Restores the caller's validation setting only after every lookup and grid fill has
        ' finished.
        SkipDateValidation = mSaveSkipDateValidation
    End Sub


End Class
End Namespace
