' Saves the settings for one register slot, chosen by _printerIndex (0 to 3), from the form's
' controls into Apollo tables, and mirrors many of the values into SessionState.AppState. The
' method first checks the required fields. It then reads the last stored invoice number from that
' slot's own table and closes it. Next it opens the shared settings table and writes fields record
' by record, committing in stages. Records are addressed by slot offsets: ID+1, ID+5 and ID+9, all
' of records 1 to 4, and record 5. Because the sx_ calls take no record argument, each write
' depends on the sx_Go that came before it. Finally the table is reopened so that the currency
' values of records 1 to 4 can be loaded back into session state.
Namespace Invoicing8
Partial Friend Class InvoiceSettingsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when nothing was rejected and no inconsistency warning was raised. Every
    ''' validation failure leaves through Exit Function, so Resp stays False in those cases.
    ''' </summary>
    Private Function SaveInvoiceData() As Boolean
        Dim Resp As Boolean = False

        ' ID is the zero-based slot. Messages and record numbers use ID+1 because both are
        ' one-based.
        Dim ID As Int16 = _printerIndex

        ' Both codes are required for every slot. The error message appends the one-based slot
        ' number, so index 2 shows 3.
        If Trim(txtCodRitenute.Text) = "" Or Trim(txtCodRicRivalsa.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(78040) & CStr(ID + 1), vbCritical, Resources2.StringTable.GetString2(1720))
            Exit Function
        End If

        ' Only slot 0 checks the item cost code and the register value. The shared loop further
        ' down writes these controls to all four records.
        If ID = 0 Then
            If Trim(txtCodCostoArticoli.Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(78156), vbCritical, Resources2.StringTable.GetString2(1720))
                Exit Function
            End If
            ' Val returns 0 for empty or non-numeric text, so empty text also lands in this
            ' branch. Empty text gets a default from the string table. Any other value outside 2
            ' to 4, such as "1" or "5", is rejected. Val reads only the leading number, so "3x"
            ' passes as 3.
            If Val(txtRegistro234.Text) < 2 Or Val(txtRegistro234.Text) > 4 Then
                If txtRegistro234.Text = "" Then
                    txtRegistro234.Text = Resources2.StringTable.GetString2(16802)
                Else
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(78238), vbCritical, Resources2.StringTable.GetString2(1720))
                    Exit Function
                End If
            End If
        End If

        ' Each slot has its own table, and it is opened here only to read the last invoice number.
        ' Reading happens before the settings table is opened.
        Select Case ID
            Case 0
                Global.Data.BatchRunner.OpenReportExtraColumnAETable("", True)
            Case 1
                Global.Data.BatchRunner.OpenReportExtraColumnAATable("", True)
            Case 2
                Global.Data.BatchRunner.OpenReportExtraColumnASTable("", True)
            Case 3
                Global.Data.BatchRunner.OpenReportExtraColumnATTable("", True)
        End Select

        ' On an empty table NumFC stays 0. That value later switches off both consistency checks
        ' on the invoice number and the serial.
        Apollo.ApolloAPI.sx_GoBottom()
        Dim NumFC As Integer
        If Apollo.ApolloAPI.sx_RecCount() = 0 Then
            NumFC = 0
        Else
            ' The value comes from the last record. Text that is not numeric gives 0, which is
            ' treated the same as having no invoices.
            NumFC = Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)).Trim)
        End If
        ' The sx_ calls take no table handle, so this table must be closed before the settings
        ' table is opened and used in the same way.
        Apollo.ApolloAPI.sx_Close()

        Global.Data.BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True)

        Apollo.ApolloAPI.sx_Go(1)
        ' Records 1 to 4 each hold one slot's main fields. The register name goes into the slot's
        ' own record.
        Apollo.ApolloAPI.sx_Go(ID + 1)

        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77014), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNomeRegistro.Text))
        Apollo.ApolloAPI.sx_Go(ID + 1)
        ' Copy counts for the three document kinds share a single field name but sit in three
        ' record bands, ID+1, ID+5 and ID+9. Slot 2, for example, writes records 3, 7 and 11.
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77032), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCopieFT.Text))
        Apollo.ApolloAPI.sx_Go(ID + 5)
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77032), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCopieDDT.Text))
        Apollo.ApolloAPI.sx_Go(ID + 9)
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77032), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCopieORD.Text))

        '43.3.6
        Apollo.ApolloAPI.sx_Go(ID + 9)
        ' The order count and the order serial go into record ID+9, the same record that holds the
        ' order copy count. The count is formatted with a format string taken from the string
        ' table.
        Dim NumOrdiniStr As String = Val(txtNumOrdini.Text).ToString(Resources2.StringTable.GetString2(894))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77072), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NumOrdiniStr))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77052), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtOrdiniSeriale.Text))

        ' Commits the pending replacements before the pointer moves back to the slot's main
        ' record. Every write after this, up to the next commit, lands in record ID+1.
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_Go(ID + 1)
        ' The quantity decimals are kept in session state under the one-based slot index and
        ' stored as a short integer.
        Dim NumDec As Integer = Val(txtNumDecimali_QTY.Text)
        SessionState.AppState.ColumnWeights(ID + 1) = NumDec
        Apollo.ApolloAPI.sx_PutInteger(Resources2.StringTable.GetString2(77638), CShort(NumDec))

        ' Both values are read before any write to these fields. The later checks therefore
        ' compare the form against the values that were already stored.
        Dim FatturaSerialeDB As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77974)).Trim
        Dim FatturaDB As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77616)).Trim

        ' _pageSizeCode is stored as a double in the table and as its integer text in RecentFiles.
        ' CInt rounds to even, so 2.5 is stored as "2".
        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(60746), _pageSizeCode)
        SessionState.AppState.RecentFiles(ID + 1) = CStr(CInt(_pageSizeCode))

        ' Each checkbox is saved as one of two string-table values. The same pair is used for most
        ' of the flags below.
        If EanCodeCheckBox.CheckState = CheckState.Checked Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(47106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(47106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If

        '11.5.1
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77094), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbPrinters1.Text))
        ' The printer combo texts are saved exactly as shown, with no check against the installed
        ' printers.
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77114), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbPrinters2.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77134), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbPrinters3.Text))

        '17.7.1 Qta a Capo
        If RB_NEWLINE.Checked = True Then
            ' Newline mode resets RowLimits to 0 and stores that value. The two radio checks that
            ' follow can overwrite the same field with 2 or with 4 or 5, so the last checked
            ' option in this order wins.
            SessionState.AppState.RowSelectionFlags(ID + 1) = True
            SessionState.AppState.RowLimits(ID + 1) = 0
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77244), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.RowLimits(ID + 1).ToString(Resources2.StringTable.GetString2(1580))))
        Else
            SessionState.AppState.RowSelectionFlags(ID + 1) = False
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If

        If RB_COLQTA.Checked = True Then
            SessionState.AppState.RowLimits(ID + 1) = 2
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77244), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.RowLimits(ID + 1).ToString(Resources2.StringTable.GetString2(1580))))
        End If

        If RB_COLPREZZO.Checked = True Then
            SessionState.AppState.RowLimits(ID + 1) = 4
            ' The price-column limit becomes 5 instead of 4 when the page size code just stored in
            ' RecentFiles is 0 or 4. For example, _pageSizeCode 4 is stored as "4", which gives a
            ' limit of 5.
            If Val(SessionState.AppState.RecentFiles(ID + 1)) = 0 Or Val(SessionState.AppState.RecentFiles(ID + 1)) = 4 Then
                SessionState.AppState.RowLimits(ID + 1) = 5
            End If
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77244), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.RowLimits(ID + 1).ToString(Resources2.StringTable.GetString2(1580))))
        End If

        ' Each slot puts the same three controls and the PDF option into its own AppState
        ' properties. All four cases write the same four table fields on the current record ID+1.
        Select Case ID + 1
            Case 1
                SessionState.AppState.DepartmentName = Trim(txtDeskCONTRIBUTI.Text)
                SessionState.AppState.Regola1_RI = Trim(txtDeskRIVALSA.Text)
                ' The text is padded with three spaces and cut to its first three characters, so
                ' the result is always exactly three characters long. "AB" becomes "AB ".
                SessionState.AppState.TaxCode = Mid(comboMastroClienti.Text & Space(3), 1, 3)
                SessionState.AppState.TaxRegistration = Resources2.StringTable.GetString2(1580)
                ' The index of the first selected PDF option from 0 to 5 is stored. If none is
                ' selected, the string-table default set just above stays in place.
                For z As Integer = 0 To 5
                    If GetNomePdfOption(z) Then
                        SessionState.AppState.TaxRegistration = z.ToString(Resources2.StringTable.GetString2(1580))
                        Exit For
                    End If
                Next
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.DepartmentName))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.Regola1_RI))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77224), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.TaxRegistration))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77202), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.TaxCode))
                ' Commits this slot's description fields before the number and serial checks run.
                Apollo.ApolloAPI.sx_Commit()
            Case 2
                SessionState.AppState.EmployeeName = Trim(txtDeskCONTRIBUTI.Text)
                SessionState.AppState.ManagerName = Trim(txtDeskRIVALSA.Text)
                SessionState.AppState.VatNumber = Mid(comboMastroClienti.Text & Space(3), 1, 3)
                SessionState.AppState.LicenseTag = Resources2.StringTable.GetString2(1580)
                For z As Integer = 0 To 5
                    If GetNomePdfOption(z) Then
                        SessionState.AppState.LicenseTag = z.ToString(Resources2.StringTable.GetString2(1580))
                        Exit For
                    End If
                Next
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.EmployeeName))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.ManagerName))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77224), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.LicenseTag))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77202), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.VatNumber))
                Apollo.ApolloAPI.sx_Commit()
            Case 3
                SessionState.AppState.Regola3_CO = Trim(txtDeskCONTRIBUTI.Text)
                SessionState.AppState.RegionName = Trim(txtDeskRIVALSA.Text)
                SessionState.AppState.Regola3_CL = Mid(comboMastroClienti.Text & Space(3), 1, 3)
                SessionState.AppState.SerialNumber = Resources2.StringTable.GetString2(1580)
                For z As Integer = 0 To 5
                    If GetNomePdfOption(z) Then
                        SessionState.AppState.SerialNumber = z.ToString(Resources2.StringTable.GetString2(1580))
                        Exit For
                    End If
                Next
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.Regola3_CO))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.RegionName))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77224), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.SerialNumber))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77202), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.Regola3_CL))
                Apollo.ApolloAPI.sx_Commit()
            Case 4
                SessionState.AppState.Regola4_CO = Trim(txtDeskCONTRIBUTI.Text)
                SessionState.AppState.PayGrade = Trim(txtDeskRIVALSA.Text)
                SessionState.AppState.Regola4_CL = Mid(comboMastroClienti.Text & Space(3), 1, 3)
                SessionState.AppState.ExpiryText = Resources2.StringTable.GetString2(1580)
                For z As Integer = 0 To 5
                    If GetNomePdfOption(z) Then
                        SessionState.AppState.ExpiryText = z.ToString(Resources2.StringTable.GetString2(1580))
                        Exit For
                    End If
                Next
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.Regola4_CO))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.PayGrade))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77224), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.ExpiryText))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77202), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.Regola4_CL))
                Apollo.ApolloAPI.sx_Commit()
        End Select

        ' The invoice number text is converted through Val and a format string, then stored in an
        ' Integer. "12" becomes 12.
        Dim NumFC_Scrivi As Integer = Val(txtNumFatture.Text).ToString(Resources2.StringTable.GetString2(894))

        Dim WarningNumIncoh As Boolean = False
        ' Once invoices exist, the stored number cannot be changed from here. If the form's number
        ' differs from the stored one, the form reverts to the stored value, a warning is raised
        ' and nothing is written. When there are no invoices, any number is written.
        If NumFC > 0 And NumFC_Scrivi <> Val(FatturaDB) Then
            WarningNumIncoh = True
            txtNumFatture.Text = FatturaDB
        Else
            WarningNumIncoh = False
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str(NumFC_Scrivi).Trim))
        End If

        Dim WarningSerialeIncoh As Boolean = False
        ' When invoices exist, the serial can be changed only if the variation checkbox is ticked.
        ' Otherwise the form reverts to the stored serial and a warning is raised.
        If NumFC > 0 And FatturaSerialeDB <> Trim(txtFTSeriale.Text) And chkVariazioneSeriale.CheckState = CheckState.Unchecked Then
            WarningSerialeIncoh = True
            txtFTSeriale.Text = FatturaSerialeDB
        Else
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77974), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtFTSeriale.Text))
        End If

        ' SIOE starts as one string-table value and switches to another when the checkbox is
        ' ticked.
        Dim SIOE As String = Resources2.StringTable.GetString2(360)
        If chkMastroFornitori.CheckState = CheckState.Checked Then
            SIOE = Resources2.StringTable.GetString2(106)
        End If
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77336), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SIOE))

        ' This field takes three values. The deferred VAT checkbox takes precedence over split
        ' payment, and the third value is used when neither box is ticked.
        If chkIVAEsigDiff.CheckState = CheckState.Checked Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            If chkSplitPayment.CheckState = CheckState.Checked Then
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
            Else
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
            End If
        End If

        Dim SIOD As String = Resources2.StringTable.GetString2(360)
        ' SIOD follows the same two-value pattern as SIOE and is driven by the option button.
        If OptENASARCO.Checked Then SIOD = Resources2.StringTable.GetString2(106)
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(73486), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SIOD))

        ' Exemption, payment and rate texts are stored as entered. Only the reference rates
        ' further down are parsed.
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77594), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtEsenzRivalsa.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77766), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(cmbPagamento.Text)))

        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77522), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRivalsa.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77546), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqContrib.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77570), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRitAcc.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(60770), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqIVA.Text))

        If RivalsaVatCheck.CheckState = CheckState.Checked Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77380), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77380), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If

        If chkRivContrib.CheckState = CheckState.Checked Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77402), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77402), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If
        If RivalsaWithholdingCheck.CheckState = CheckState.Checked Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77426), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77426), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If


        If chkContrIVA.CheckState = CheckState.Checked Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77450), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77450), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If

        If chkContriRit.CheckState = CheckState.Checked Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77474), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77474), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If

        If chkTrattContrib.CheckState = CheckState.Checked Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77498), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77498), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If

        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77656), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRicDefault.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77678), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRicContributi.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77722), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRitenute.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77700), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRicRivalsa.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77744), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodTrattenute.Text))

        ' Reference rates are normalized, parsed with Val and rounded to two decimals before being
        ' stored as doubles. "20.456" becomes 20.46.
        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(77902), Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifRitenuta.Text)), 2))
        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(77926), Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifContrib.Text)), 2))
        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(77950), Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifRivalsa.Text)), 2))

        ' The delivery-note count and serial use the same field names as the order count and
        ' serial. They land in record ID+1, where the pointer still stands, while the order values
        ' went to record ID+9.
        Dim NumDDT As String = Val(DeliveryNoteCountTextBox.Text).ToString(Resources2.StringTable.GetString2(894))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77072), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NumDDT))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77052), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDTSeriale.Text))

        '45.4
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77288), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtDeskIVADIFFERITA.Text)))
        ' Both descriptions are trimmed before storing.
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77312), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtDeskAvvFattura.Text)))

        '46.3
        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(56436), Val(txtChange_Val.Text))
        ' The exchange value, ISO code and description go into the slot's record. They are read
        ' back at the end of the method into session state.
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtChange_ISO.Text)))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77878), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtChange_Dsk.Text)))

        ' The "off" value written here differs from the one the other checkboxes use. The reload
        ' loop checks only for the "on" value, so anything else counts as off.
        If chkAttivaValuta.CheckState = CheckState.Checked Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(78322), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(78322), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
        End If

        ' Commits every field written to record ID+1 since the previous commit.
        Apollo.ApolloAPI.sx_Commit()

        ' These settings are shared, so the same values are written to each of records 1 to 4. The
        ' matching AppState fields receive the same value four times.
        For GruppoAliq As Integer = 1 To 4
            Apollo.ApolloAPI.sx_Go(GruppoAliq)
            ' The text is parsed again on each pass, which gives the same value every time.
            Dim NumDecWORK As Integer = Val(txtNumDecimali.Text)
            Apollo.ApolloAPI.sx_PutInteger(Resources2.StringTable.GetString2(45150), CShort(NumDecWORK))
            SessionState.AppState.PaymentTermsDays = NumDecWORK
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77994), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRegistro234.Text.Trim))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(44780), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodCostoArticoli.Text))
            If chkDettaglioIVA.CheckState = CheckState.Checked Then
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(78016), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                SessionState.AppState.IsBusy = True
            Else
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(78016), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
                SessionState.AppState.IsBusy = False
            End If
            ' Each record is committed before the pointer moves to the next one.
            Apollo.ApolloAPI.sx_Commit()
        Next
        ' For slot 0 an empty register value was replaced by the default earlier, so Val reads
        ' that default here.
        SessionState.AppState.RetentionDays = Val(txtRegistro234.Text)

        ' Record 5 is written only if it exists. The field name is the one that holds the register
        ' value in records 1 to 4, but here it stores the chkInvertiColli flag, and BatchNote gets
        ' the matching text.
        Apollo.ApolloAPI.sx_Go(5) '43.1.59
        If Not Apollo.ApolloAPI.sx_Eof() Then
            Dim xINVERTICOLLI As String = Resources2.StringTable.GetString2(360)
            SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(63552)
            If chkInvertiColli.CheckState = CheckState.Checked Then
                xINVERTICOLLI = Resources2.StringTable.GetString2(106)
                SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576)
            End If
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77994), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xINVERTICOLLI))
        End If

        ' The settings table is closed before any message box is shown.
        Apollo.ApolloAPI.sx_Close()

        ' Both warnings can appear together. They report values that the form has already put back
        ' from the stored data.
        If WarningSerialeIncoh Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(78346) & CStr(ID + 1) & Resources2.StringTable.GetString2(78422), vbInformation, Resources2.StringTable.GetString2(1720))
        End If

        If WarningNumIncoh Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(78632) & CStr(ID + 1) & Resources2.StringTable.GetString2(78758), vbInformation, Resources2.StringTable.GetString2(1720))
        End If

        ' A warning makes the method return False, even though every other field has already been
        ' saved.
        If Not WarningSerialeIncoh And Not WarningNumIncoh Then
            Resp = True
        End If

        '56.3
        Global.Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        ' Reloads the currency settings of records 1 to 4 into session state. The loop stops at
        ' the first missing record, and the AppState fields for later records keep their previous
        ' values.
        For ff As Integer = 1 To 4
            Apollo.ApolloAPI.sx_Go(ff)
            ' sx_Eof returns nonzero once the pointer is past the last record.
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Exit For
            End If

            Dim NumSeg As Double = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(56436))
            Dim ISO As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77854)).Trim
            Dim Desk As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(78322)).Trim

            Dim OV_Temp As Boolean = False
            ' OV_Temp is True only when the stored flag equals the "on" value exactly.
            If Desk = Resources2.StringTable.GetString2(16796) Then OV_Temp = True

            ' A stored factor of 0 is loaded as 1.
            If NumSeg = 0 Then NumSeg = 1

            ' The record number decides which group of AppState properties receives that record's
            ' factor, label and flag.
            Select Case ff
                Case 1
                    SessionState.AppState.ScaleFactorY = NumSeg
                    SessionState.AppState.HeaderLabel = ISO
                    SessionState.AppState.ShowTotals = OV_Temp
                Case 2
                    SessionState.AppState.ScaleFactorX = NumSeg
                    SessionState.AppState.FooterLabel = ISO
                    SessionState.AppState.ShowPrices = OV_Temp
                Case 3
                    SessionState.AppState.ZoomLevel = NumSeg
                    SessionState.AppState.SubtotalLabel = ISO
                    SessionState.AppState.IsCompact = OV_Temp
                Case 4
                    SessionState.AppState.PrintScale = NumSeg
                    SessionState.AppState.TotalLabel = ISO
                    SessionState.AppState.ShowFooter = OV_Temp
            End Select
        Next
        ' The reopened table is closed before the result is returned.
        Apollo.ApolloAPI.sx_Close()

        Return Resp

    End Function

End Class
End Namespace
