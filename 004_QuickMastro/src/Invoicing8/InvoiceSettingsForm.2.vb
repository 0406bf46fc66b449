' Loads the stored invoice settings of the register picked by _printerIndex into this form's
' controls and into shared AppState fields. It opens one table with BatchRunner, moves among
' positions derived from the register number with sx_Go, and reads each field through sx_GetString
' or sx_GetDouble, with field names taken from StringTable. A Select Case on the register number
' decides which register-specific AppState fields are filled. After sx_Close, a second table is
' opened and RecordLookup.FindRecord turns six account codes into descriptions. The codes are read
' from the text boxes filled earlier, so the lookups must stay after those reads.
Imports Apollo.ApolloAPI
Imports Data
Imports Calculation
Imports CodeUtils
Imports Resources2
Imports SessionState

Namespace Invoicing8
Partial Class InvoiceSettingsForm
    Inherits Form

    ''' <summary>
    ''' Fills the form from stored data with no return value; every result lands in controls,
    ''' AppState or _pageSizeCode.
    ''' </summary>
    Private Sub LoadInvoiceSettings()
        Dim REG_NO As Short
        Dim s As String
        Dim StampanteFT As String
        Dim StampanteDDT As String
        Dim StampanteORD As String
        Dim Status As Boolean
        Dim i As Integer
        Dim Aliquota As String
        Dim ListaRitorno As String
        Dim Lunghezza As String
        Dim codric As Integer
        Dim NumDecimali As String
        ' rit, contributi and rivalsa hold the three reference rates only long enough to format
        ' them; Aliquota is reused as the output text for all three.
        Dim rit, contributi, rivalsa As Decimal


        ' REG_NO is zero-based, and every register-relative position below adds to it: for
        ' _printerIndex = 0 the reads use positions 1, 5 and 9, and the Select Case takes Case 1.
        REG_NO = _printerIndex


        Status = False


        ' Clears IsBusy at the start; its final value is set again near the end from
        ' chkDettaglioIVA's field.
        AppState.IsBusy = Status

        Call LoadPaymentMethods()
        ' The table must be open before the first sx_Go below, since every read up to the first
        ' sx_Close depends on it.
        Call BatchRunner.OpenReportExtraColumnAGTable("", True)

        ' Each sx_Go picks the position that the following sx_GetString calls read from, so the
        ' order of moves and reads decides which stored value reaches which control.
        Call sx_Go(REG_NO + 1)
        Me.txtNomeRegistro.Text = Trim$(sx_GetString(StringTable.GetString2(77014)))
        Call sx_Go(REG_NO + 1)
        ' Copy counts are not trimmed, so any padding in the stored field reaches the text box as
        ' is.
        Me.txtCopieFT.Text = sx_GetString(StringTable.GetString2(77032))
        Call sx_Go(REG_NO + 5)
        Me.txtCopieDDT.Text = sx_GetString(StringTable.GetString2(77032))
        Call sx_Go(REG_NO + 9)
        Me.txtCopieORD.Text = sx_GetString(StringTable.GetString2(77032))
        Call sx_Go(REG_NO + 9)
        Me.txtOrdiniSeriale.Text = sx_GetString(StringTable.GetString2(77052)).Trim
        Me.txtNumOrdini.Text = sx_GetString(StringTable.GetString2(77072))
        Call sx_Go(REG_NO + 1)

        ' The three printer names are read after returning to REG_NO + 1, so they come from the
        ' same position as the register name.
        StampanteFT = sx_GetString(StringTable.GetString2(77094)).Trim
        StampanteDDT = sx_GetString(StringTable.GetString2(77114)).Trim
        StampanteORD = sx_GetString(StringTable.GetString2(77134)).Trim

        ' An empty saved name leaves the combo untouched; otherwise the loop looks for an item
        ' whose trimmed text equals the name.
        If StampanteFT <> "" Then
            With Me.cmbPrinters1
                ' The loop starts at index 1, so item 0 is never matched; if no item matches,
                ' SelectedIndex keeps whatever it had. Example: saved "PrinterA" and items(3) =
                ' "PrinterA " selects index 3.
                For i = 1 To .Items.Count - 1
                    If Trim(Me.cmbPrinters1.Items(i).ToString) = StampanteFT Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next i
            End With
        End If

        If StampanteDDT <> "" Then
            With Me.cmbPrinters2
                For i = 1 To .Items.Count - 1
                    If Trim(Me.cmbPrinters2.Items(i).ToString) = StampanteDDT Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next i
            End With
        End If

        If StampanteORD <> "" Then
            With Me.cmbPrinters3
                For i = 1 To .Items.Count - 1
                    If Trim(Me.cmbPrinters3.Items(i).ToString) = StampanteORD Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next i
            End With
        End If

        ' Only registers 1 to 4 have a branch; any other REG_NO + 1 skips the block, leaving these
        ' AppState fields and desk text boxes as they were.
        Select Case REG_NO + 1

            Case 1

                AppState.DepartmentName = sx_GetString(StringTable.GetString2(77154)).Trim
                AppState.RivalsaDescription1 = sx_GetString(StringTable.GetString2(77178)).Trim
                AppState.TaxCode = sx_GetString(StringTable.GetString2(77202)).Trim
                AppState.TaxRegistration = sx_GetString(StringTable.GetString2(77224)).Trim
                ' Val reads the leading number of the trimmed field, so "4" gives 4 and an empty
                ' or non-numeric field gives 0.
                AppState.RowLimits(1) = Val(sx_GetString(StringTable.GetString2(77244)).Trim)
                ' When the field equals StringTable string 16796, the row-selection flag is set
                ' and RB_NEWLINE is checked; otherwise the row limit chooses the radio button.
                If sx_GetString(StringTable.GetString2(77266)).Trim = StringTable.GetString2(16796) Then
                    AppState.RowSelectionFlags(1) = True
                    Me.RB_NEWLINE.Checked = True
                Else
                    AppState.RowSelectionFlags(1) = False
                    ' Only limits 2 and 4 check a radio button (2 gives RB_COLQTA, 4 gives
                    ' RB_COLPREZZO); any other value, such as 3, leaves the radio buttons as they
                    ' were.
                    If AppState.RowLimits(1) = 2 Then
                        Me.RB_COLQTA.Checked = True
                    End If
                    If AppState.RowLimits(1) = 4 Then
                        Me.RB_COLPREZZO.Checked = True
                    End If

                End If

                ' Val turns the stored text into a number for SetNomePdfOption, e.g. " 12" gives
                ' 12 and "" gives 0.
                codric = Val(AppState.TaxRegistration)

                Call SetNomePdfOption(codric, True)

                Me.txtDeskCONTRIBUTI.Text = AppState.DepartmentName
                Me.txtDeskRIVALSA.Text = AppState.RivalsaDescription1

                ' An empty stored value selects the first combo item; a non-empty one is written
                ' as the combo's text.
                If AppState.TaxCode = "" Then
                    Me.comboMastroClienti.SelectedIndex = 0
                Else
                    Me.comboMastroClienti.Text = AppState.TaxCode
                End If

            ' Same steps as Case 1, but for register 2, with the values stored in register 2's own
            ' AppState fields and array slots.
            Case 2

                AppState.EmployeeName = sx_GetString(StringTable.GetString2(77154)).Trim
                AppState.ManagerName = sx_GetString(StringTable.GetString2(77178)).Trim
                AppState.VatNumber = sx_GetString(StringTable.GetString2(77202)).Trim
                AppState.LicenseTag = sx_GetString(StringTable.GetString2(77224)).Trim
                AppState.RowLimits(2) = Val(sx_GetString(StringTable.GetString2(77244)).Trim)
                If sx_GetString(StringTable.GetString2(77266)).Trim = StringTable.GetString2(16796) Then
                    AppState.RowSelectionFlags(2) = True
                    Me.RB_NEWLINE.Checked = True
                Else
                    AppState.RowSelectionFlags(2) = False
                    If AppState.RowLimits(2) = 2 Then
                        Me.RB_COLQTA.Checked = True
                    End If
                    If AppState.RowLimits(2) = 4 Then
                        Me.RB_COLPREZZO.Checked = True
                    End If

                End If


                codric = Val(AppState.LicenseTag)

                Call SetNomePdfOption(codric, True)

                Me.txtDeskCONTRIBUTI.Text = AppState.EmployeeName
                Me.txtDeskRIVALSA.Text = AppState.ManagerName

                If AppState.VatNumber = "" Then
                    Me.comboMastroClienti.SelectedIndex = 0
                Else
                    Me.comboMastroClienti.Text = AppState.VatNumber
                End If


            ' Same steps for register 3, using index 3 of RowLimits and RowSelectionFlags.
            Case 3

                AppState.ContributionDescription3 = sx_GetString(StringTable.GetString2(77154)).Trim
                AppState.RegionName = sx_GetString(StringTable.GetString2(77178)).Trim
                AppState.CustomerLedger3 = sx_GetString(StringTable.GetString2(77202)).Trim
                AppState.SerialNumber = sx_GetString(StringTable.GetString2(77224)).Trim
                AppState.RowLimits(3) = Val(sx_GetString(StringTable.GetString2(77244)).Trim)
                If sx_GetString(StringTable.GetString2(77266)).Trim = StringTable.GetString2(16796) Then
                    AppState.RowSelectionFlags(3) = True
                    Me.RB_NEWLINE.Checked = True
                Else
                    AppState.RowSelectionFlags(3) = False
                    If AppState.RowLimits(3) = 2 Then
                        Me.RB_COLQTA.Checked = True
                    End If
                    If AppState.RowLimits(3) = 4 Then
                        Me.RB_COLPREZZO.Checked = True
                    End If

                End If

                codric = Val(AppState.SerialNumber)

                Call SetNomePdfOption(codric, True)

                Me.txtDeskCONTRIBUTI.Text = AppState.ContributionDescription3
                Me.txtDeskRIVALSA.Text = AppState.RegionName

                If AppState.CustomerLedger3 = "" Then
                    Me.comboMastroClienti.SelectedIndex = 0
                Else
                    Me.comboMastroClienti.Text = AppState.CustomerLedger3
                End If

            ' Same steps for register 4, using index 4 of RowLimits and RowSelectionFlags.
            Case 4

                AppState.ContributionDescription4 = sx_GetString(StringTable.GetString2(77154)).Trim
                AppState.PayGrade = sx_GetString(StringTable.GetString2(77178)).Trim
                AppState.CustomerLedger4 = sx_GetString(StringTable.GetString2(77202)).Trim
                AppState.ExpiryText = sx_GetString(StringTable.GetString2(77224)).Trim
                AppState.RowLimits(4) = Val(sx_GetString(StringTable.GetString2(77244)).Trim)
                If sx_GetString(StringTable.GetString2(77266)).Trim = StringTable.GetString2(16796) Then
                    AppState.RowSelectionFlags(4) = True
                    Me.RB_NEWLINE.Checked = True
                Else
                    AppState.RowSelectionFlags(4) = False
                    If AppState.RowLimits(4) = 2 Then
                        Me.RB_COLQTA.Checked = True
                    End If
                    If AppState.RowLimits(4) = 4 Then
                        Me.RB_COLPREZZO.Checked = True
                    End If

                End If


                codric = Val(AppState.ExpiryText)

                Call SetNomePdfOption(codric, True)

                Me.txtDeskCONTRIBUTI.Text = AppState.ContributionDescription4
                Me.txtDeskRIVALSA.Text = AppState.PayGrade

                If AppState.CustomerLedger4 = "" Then
                    Me.comboMastroClienti.SelectedIndex = 0
                Else
                    Me.comboMastroClienti.Text = AppState.CustomerLedger4
                End If


        End Select


        Me.txtDeskIVADIFFERITA.Text = sx_GetString(StringTable.GetString2(77288)).Trim
        Me.txtDeskAvvFattura.Text = sx_GetString(StringTable.GetString2(77312)).Trim

        ' The stored double is kept as text in RecentFiles at slot REG_NO + 1, then converted back
        ' into _pageSizeCode on the next line.
        AppState.RecentFiles(REG_NO + 1) = CStr(sx_GetDouble(StringTable.GetString2(60746)))

        _pageSizeCode = AppState.RecentFiles(REG_NO + 1)
        ' Out-of-range codes fall back to 0: a stored 25 or -1 both become 0, while 0 through 20
        ' are kept.
        If _pageSizeCode < 0 Or _pageSizeCode > 20 Then
            _pageSizeCode = 0
        End If

        ' Unlike most flags below, this one is compared against StringTable string 106 rather than
        ' 16796.
        If sx_GetString(StringTable.GetString2(77336)) = StringTable.GetString2(106) Then
            Me.chkMastroFornitori.CheckState = CheckState.Checked
        Else
            Me.chkMastroFornitori.CheckState = CheckState.Unchecked
        End If


        ' chkIVAEsigDiff and chkSplitPayment read the same field; each box is checked only when
        ' that field equals its own comparison string.
        If sx_GetString(StringTable.GetString2(77356)) = StringTable.GetString2(16796) Then
            Me.chkIVAEsigDiff.CheckState = CheckState.Checked
        Else
            Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
        End If


        If sx_GetString(StringTable.GetString2(77356)) = StringTable.GetString2(106) Then
            Me.chkSplitPayment.CheckState = CheckState.Checked
        Else
            Me.chkSplitPayment.CheckState = CheckState.Unchecked
        End If


        If sx_GetString(StringTable.GetString2(77380)) = StringTable.GetString2(16796) Then
            Me.RivalsaVatCheck.CheckState = CheckState.Checked
        Else
            Me.RivalsaVatCheck.CheckState = CheckState.Unchecked
        End If

        If sx_GetString(StringTable.GetString2(77402)) = StringTable.GetString2(16796) Then
            Me.chkRivContrib.CheckState = CheckState.Checked
        Else
            Me.chkRivContrib.CheckState = CheckState.Unchecked
        End If

        If sx_GetString(StringTable.GetString2(77426)) = StringTable.GetString2(16796) Then
            Me.RivalsaWithholdingCheck.CheckState = CheckState.Checked
        Else
            Me.RivalsaWithholdingCheck.CheckState = CheckState.Unchecked
        End If

        If sx_GetString(StringTable.GetString2(77450)) = StringTable.GetString2(16796) Then
            Me.chkContrIVA.CheckState = CheckState.Checked
        Else
            Me.chkContrIVA.CheckState = CheckState.Unchecked
        End If

        If sx_GetString(StringTable.GetString2(77474)) = StringTable.GetString2(16796) Then
            Me.chkContriRit.CheckState = CheckState.Checked
        Else
            Me.chkContriRit.CheckState = CheckState.Unchecked
        End If

        If sx_GetString(StringTable.GetString2(77498)) = StringTable.GetString2(16796) Then
            Me.chkTrattContrib.CheckState = CheckState.Checked
        Else
            Me.chkTrattContrib.CheckState = CheckState.Unchecked
        End If

        ' A trimmed field equal to string 106 checks OptENASARCO; any other value, an empty one
        ' included, checks OptContributiIntegrativi.
        Select Case Trim(sx_GetString(StringTable.GetString2(73486)))

            Case StringTable.GetString2(106) 'ENASARCO

                Me.OptENASARCO.Checked = True


            Case Else 'contributi integrativi

                Me.OptContributiIntegrativi.Checked = True

        End Select

        Me.txtAliqRivalsa.Text = sx_GetString(StringTable.GetString2(77522)).Trim
        Me.txtAliqContrib.Text = sx_GetString(StringTable.GetString2(77546)).Trim
        Me.txtAliqRitAcc.Text = sx_GetString(StringTable.GetString2(77570)).Trim
        Me.txtAliqIVA.Text = sx_GetString(StringTable.GetString2(60770)).Trim
        Me.txtEsenzRivalsa.Text = sx_GetString(StringTable.GetString2(77594)).Trim
        ' Not trimmed, like the copy counts above.
        Me.txtNumFatture.Text = sx_GetString(StringTable.GetString2(77616))
        Me.DeliveryNoteCountTextBox.Text = sx_GetString(StringTable.GetString2(77072))
        ' Decimal counts are read as integers and shown with CStr, so the text box always holds a
        ' whole number.
        Me.txtNumDecimali.Text = CStr(sx_GetInteger(StringTable.GetString2(45150)))
        Me.txtNumDecimali_QTY.Text = CStr(sx_GetInteger(StringTable.GetString2(77638)))
        Me.txtCodRicDefault.Text = sx_GetString(StringTable.GetString2(77656)).Trim
        Me.txtCodRicContributi.Text = sx_GetString(StringTable.GetString2(77678)).Trim
        Me.txtCodRicRivalsa.Text = sx_GetString(StringTable.GetString2(77700)).Trim
        Me.txtCodRitenute.Text = sx_GetString(StringTable.GetString2(77722)).Trim
        Me.txtCodTrattenute.Text = sx_GetString(StringTable.GetString2(77744)).Trim
        Me.cmbPagamento.Text = sx_GetString(StringTable.GetString2(77766)).Trim
        ListaRitorno = sx_GetString(StringTable.GetString2(77786)).Trim
        Lunghezza = sx_GetString(StringTable.GetString2(77808)).Trim
        NumDecimali = sx_GetString(StringTable.GetString2(77830)).Trim

        ' Str puts a leading space before non-negative numbers, so a stored 1.5 is shown as "
        ' 1.5".
        Me.txtChange_Val.Text = Str(sx_GetDouble(StringTable.GetString2(56436)))
        Me.txtChange_ISO.Text = sx_GetString(StringTable.GetString2(77854)).Trim
        Me.txtChange_Dsk.Text = sx_GetString(StringTable.GetString2(77878)).Trim

        rit = CDec(sx_GetDouble(StringTable.GetString2(77902)))
        ' The formatted text comes back through Aliquota and is copied to the text box. All three
        ' rates use the same 6 and 2 arguments, so they display alike.
        DecimalFieldFormatter.FormatDecimalField(rit, Aliquota, 6, 2)
        Me.txtAliqRifRitenuta.Text = Aliquota

        contributi = CDec(sx_GetDouble(StringTable.GetString2(77926)))
        DecimalFieldFormatter.FormatDecimalField(contributi, Aliquota, 6, 2)
        Me.txtAliqRifContrib.Text = Aliquota

        rivalsa = CDec(sx_GetDouble(StringTable.GetString2(77950)))
        DecimalFieldFormatter.FormatDecimalField(rivalsa, Aliquota, 6, 2)
        Me.txtAliqRifRivalsa.Text = Aliquota

        ' The delivery-note serial uses the same field name as the order serial read at REG_NO +
        ' 9, but the current position has changed by now, so the values can differ.
        Me.txtFTSeriale.Text = sx_GetString(StringTable.GetString2(77974)).Trim
        Me.txtDTSeriale.Text = sx_GetString(StringTable.GetString2(77052)).Trim

        ' Position 1 is used no matter which register is loaded, so these values are shared across
        ' registers.
        Call sx_Go(1)
        Me.txtRegistro234.Text = sx_GetString(StringTable.GetString2(77994)).Trim
        Me.txtCodCostoArticoli.Text = sx_GetString(StringTable.GetString2(44780)).Trim

        ' Apart from setting the check box, this flag also sets AppState.IsBusy, replacing the
        ' False set at the start.
        If sx_GetString(StringTable.GetString2(78016)).Trim = StringTable.GetString2(106) Then
            Me.chkDettaglioIVA.CheckState = CheckState.Checked
            AppState.IsBusy = True
        Else
            Me.chkDettaglioIVA.CheckState = CheckState.Unchecked
            AppState.IsBusy = False
        End If

        ' Goes back to the register's own position so that the EAN flag is read per register.
        Call sx_Go(REG_NO + 1)
        If sx_GetString(StringTable.GetString2(47106)) = StringTable.GetString2(16796) Then
            Me.EanCodeCheckBox.CheckState = CheckState.Checked
        Else
            Me.EanCodeCheckBox.CheckState = CheckState.Unchecked
        End If


        ' Position 5 is read only if sx_Eof reports it is not past the end; otherwise
        ' chkInvertiColli keeps its current state.
        Call sx_Go(5)

        If Not sx_Eof() Then

            ' Uses the same field name that gave txtRegistro234 its value at position 1, read here
            ' from position 5.
            s = sx_GetString(StringTable.GetString2(77994)).Trim

            If s = StringTable.GetString2(106) Then
                Me.chkInvertiColli.CheckState = CheckState.Checked
            Else
                Me.chkInvertiColli.CheckState = CheckState.Unchecked
            End If


        End If

        ' This ends the record reads above before OpenReportTertiaryTable. The account-code lookups run
        ' only after that call.
        Call sx_Close()


        ' The account-code descriptions come from this table, so it is opened only after the
        ' earlier reads are closed.
        Call BatchRunner.OpenReportTertiaryTable("", True)

        Dim CodiceRicostruito As String
        Dim CodiceRicostruito1 As String
        Dim Descrizione As String

        ' Both code arguments receive the same text box value, and FindRecord returns the
        ' description through Descrizione.
        CodiceRicostruito = Me.txtCodRicDefault.Text
        CodiceRicostruito1 = Me.txtCodRicDefault.Text
        Call RecordLookup.FindRecord(CodiceRicostruito, CodiceRicostruito1, Descrizione, True)
        ' The trimmed description goes into the desk field paired with the code box; the five
        ' blocks below repeat this pattern for the other codes.
        Me.txtDeskCodRic.Text = Trim$(Descrizione)

        CodiceRicostruito = Me.txtCodRicContributi.Text
        CodiceRicostruito1 = Me.txtCodRicContributi.Text
        Call RecordLookup.FindRecord(CodiceRicostruito, CodiceRicostruito1, Descrizione, True)
        Me.txtDeskCodRicContrib.Text = Trim$(Descrizione)

        CodiceRicostruito = Me.txtCodRicRivalsa.Text
        CodiceRicostruito1 = Me.txtCodRicRivalsa.Text
        Call RecordLookup.FindRecord(CodiceRicostruito, CodiceRicostruito1, Descrizione, True)
        Me.txtDeskCodRicRiv.Text = Trim$(Descrizione)

        CodiceRicostruito = Me.txtCodRitenute.Text
        CodiceRicostruito1 = Me.txtCodRitenute.Text
        Call RecordLookup.FindRecord(CodiceRicostruito, CodiceRicostruito1, Descrizione, True)
        Me.txtDeskDebitoRit.Text = Trim$(Descrizione)

        CodiceRicostruito = Me.txtCodTrattenute.Text
        CodiceRicostruito1 = Me.txtCodTrattenute.Text
        Call RecordLookup.FindRecord(CodiceRicostruito, CodiceRicostruito1, Descrizione, True)
        Me.txtDeskCreditoTratt.Text = Trim$(Descrizione)

        ' txtCodCostoArticoli was filled from position 1 above, so this lookup uses the shared
        ' code and not a per-register one.
        CodiceRicostruito = Me.txtCodCostoArticoli.Text
        CodiceRicostruito1 = Me.txtCodCostoArticoli.Text
        Call RecordLookup.FindRecord(CodiceRicostruito, CodiceRicostruito1, Descrizione, True)
        Me.txtDeskCodCostoArticoli.Text = Trim$(Descrizione)

        ' Ends the lookups, as the earlier sx_Close did for the record reads.
        Call sx_Close()
    End Sub

End Class
End Namespace
