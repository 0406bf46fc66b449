' Validates a document-entry form by running a fixed sequence of checks over its header fields,
' the two parties' fields and a detail grid, and stops at the first check that fails. On each
' failure the result is set to False. When pubMassiva is True, a line naming the document by its
' number and date is appended to pubMessagiMassivi, so a batch run collects one reason per
' document. Otherwise a message box is shown. Several identifier, country and office-code controls
' are trimmed and uppercased in place first, so the later checks and any code that reads the form
' afterwards see the normalized text. All message text comes from
' Resources2.StringTable.GetString2 by numeric ID.
Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits Form

    ''' <summary>
    ''' Returns True only if every check passes. The result is set by assigning to the function
    ''' name, and each failing check assigns False and leaves at once, so only the first problem
    ''' found is reported per call.
    ''' </summary>
    Private Function ValidateDocument() As Boolean
        ' Default result, so reaching the end without a failed check means the document passed;
        ' the final empty-grid case in interactive mode leaves it at True.
        ValidateDocument = True

        ' The total's text goes through NormalizeDecimalText and then Val, which reads the leading
        ' number and stops at the first character it can't parse; a total reading as 400.01 or
        ' more fails, while exactly 400 passes.
        If Val(Formatting.AmountFormatter.NormalizeDecimalText(txt_DatiGen_Totale.Text)) > 400 Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(238844), vbExclamation, Resources2.StringTable.GetString2(1720))
            ValidateDocument = False
            Exit Function
        End If

        ' Only for document types whose combo text starts with the 11270 string, and only when a
        ' referenced document number was entered, the referenced date may not be later than this
        ' document's date.
        If cmb_TipoDocumento.Text.StartsWith(Resources2.StringTable.GetString2(11270)) Then
            If Trim(txtNumDoc_Rettificato.Text) <> "" Then
                Dim vData_Rettificata As String = txtDataFT_Rettificata.Text
                ' Compares the Value properties of the two date controls rather than their text,
                ' so the comparison does not depend on how the dates are displayed.
                If txtDataFT_Rettificata.Value > txt_DatiGen_DataDoc.Value Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(870170), vbExclamation, Resources2.StringTable.GetString2(1720))
                    ValidateDocument = False
                    Exit Function
                End If
            End If
        End If

        ' Normalization writes back to the controls, so validating changes what the user sees and
        ' what later code reads; the checks below compare against these uppercased, trimmed
        ' values.
        txt_Cess_CodIdentificativo.Text = UCase(txt_Cess_CodIdentificativo.Text).Trim
        txt_CedPre_CodFiscale.Text = UCase(txt_CedPre_CodFiscale.Text).Trim
        txt_CedPre_CodId.Text = UCase(txt_CedPre_CodId.Text).Trim
        txt_CedPre_IdPaese.Text = UCase(txt_CedPre_IdPaese.Text).Trim

        txt_Cess_CodPaese.Text = UCase(txt_Cess_CodPaese.Text).Trim
        txt_Cess_CodFiscale.Text = UCase(txt_Cess_CodFiscale.Text).Trim
        cmb_DatiTrasm_CodUfficioAmm.Text = UCase(cmb_DatiTrasm_CodUfficioAmm.Text).Trim
        ' Captured after normalization, so nCod is already trimmed and uppercase for the empty,
        ' character and length checks that follow.
        Dim nCod As String = cmb_DatiTrasm_CodUfficioAmm.Text

        '##############
        '
        ' CONTROLLI OBBLIGATORI
        '
        '##############
        If Trim(nCod) = "" Then  'Errore 00421
            ' Batch mode: instead of interrupting with a dialog, the reason is appended to the
            ' shared pubMessagiMassivi text, prefixed with the document number and date; every
            ' later check follows this same two-way pattern.
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(870332)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(870420), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If

        'Controllo eventuali lettere maiuscole o minuscole dell'alfabeto latino
        Dim tCod As String
        tCod = cmb_DatiTrasm_CodUfficioAmm.Text.Trim.ToUpper
        ' Scans character codes 1 to 254 and fails if the office code contains any code outside
        ' digits (48 to 57), letters (65 to 90, 97 to 122) and space (32). For example, a hyphen
        ' (45) in the code fails, while an embedded space passes; characters whose code is 0 or
        ' above 254 are not tested.
        For i As Integer = 1 To 254
            If (i >= 48 And i <= 57) Or (i >= 65 And i <= 90) Or (i >= 97 And i <= 122) Or (i = 32) Then

            Else
                If tCod.Contains(Chr(i)) Then ' presente carattere non valido
                    If pubMassiva = True Then
                        pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(870542)
                    Else
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(870654), vbCritical, Resources2.StringTable.GetString2(1720))
                    End If
                    ValidateDocument = False
                    Exit Function
                End If
            End If
        Next

        If txt_Cess_CodPaese.Text = Resources2.StringTable.GetString2(8586) Then
            ' Reached only when the country equals the 8586 value. The fiscal code is then
            ' required only if the identifier is 11 characters long and passes verificapiva.
            If Len(txt_Cess_CodIdentificativo.Text) = 11 And TaxUtilities.VatRules.verificapiva(txt_Cess_CodIdentificativo.Text) = True Then  'Errore 00416
                ' The fiscal code was already trimmed above, so a value made only of spaces also
                ' counts as empty here.
                If txt_Cess_CodFiscale.Text = "" Then
                    If pubMassiva = True Then
                        pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(870800)
                    Else
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(870910), vbCritical, Resources2.StringTable.GetString2(1720))
                    End If
                    ValidateDocument = False
                    Exit Function
                End If
            End If
        End If

        'Errore 00417
        If TaxUtilities.VatRules.verificapiva(txt_Cess_CodFiscale.Text) = True Then
            If Len(txt_Cess_CodFiscale.Text) <> 11 Then
                If pubMassiva = True Then
                    pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(871044)
                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(871154), vbCritical, Resources2.StringTable.GetString2(1720))
                End If
                ValidateDocument = False
                Exit Function
            End If
        End If

        Dim vCodPaeseValido = False
        Dim vtmp As String
        vtmp = Trim(UCase(txt_Cess_CodPaese.Text))
        ' In Visual Basic And binds tighter than Or, so this reads as (country is neither the 8586
        ' value nor empty) Or (office code equals the 871288 value And country is not the 8586
        ' value). For example, an empty country with the 871288 office code enters the block.
        If vtmp <> Resources2.StringTable.GetString2(8586) And vtmp <> "" Or (Trim(nCod) = Resources2.StringTable.GetString2(871288) And vtmp <> Resources2.StringTable.GetString2(8586)) Then  'Errore 00403
            vCodPaeseValido = True
            ' Countries other than the 871306 value then need _textValue14 filled, except when the
            ' office code is the 871288 value. Entry through the second branch always has that
            ' office code, so only the first branch can produce this failure.
            If vtmp <> Resources2.StringTable.GetString2(871306) Then  'Errore 00404
                If Trim(nCod) <> Resources2.StringTable.GetString2(871288) And Trim(_textValue14) = "" Then
                    If pubMassiva = True Then
                        pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(871314)
                    Else
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(871426), vbCritical, Resources2.StringTable.GetString2(1720))
                    End If
                    ValidateDocument = False
                    Exit Function
                End If
            End If
        End If
        'Errore  00415
        If Len(nCod) > 7 Then
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(871570)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(871720), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        Else
            If Len(nCod) < 7 Then
                If pubMassiva = True Then
                    pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(871904)
                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872056), vbCritical, Resources2.StringTable.GetString2(1720))
                End If
                ValidateDocument = False
                Exit Function
            End If
        End If
        ' Required header fields. Each message embeds the caption of a tab page of ssTabFatture so
        ' the user knows where to look; TabPages.Item is zero-based.
        If Trim(txt_DatiGen_DataDoc.Text) = "" Then  'Errore 00422
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(872240) & ssTabFatture.TabPages.Item(3).Text & Resources2.StringTable.GetString2(872294)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(2).Text & Resources2.StringTable.GetString2(872404), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        If Trim(txt_DatiGen_Divisa.Text) = "" Then  'Errore 00426
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(872240) & ssTabFatture.TabPages.Item(3).Text & Resources2.StringTable.GetString2(872444)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(2).Text & Resources2.StringTable.GetString2(872468), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        If Trim(txt_DatiGen_NumDoc.Text) = "" Then  'Errore 00423
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(872240) & ssTabFatture.TabPages.Item(3).Text & Resources2.StringTable.GetString2(872492)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(2).Text & Resources2.StringTable.GetString2(872536), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        ' Required address fields for the txt_Cess party are checked before those of the
        ' txt_CedPre party, and this order decides which message the user gets when several fields
        ' are blank.
        If Trim(txt_Cess_Indirizzo.Text) = "" Then  'Errore 00424
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(872240) & ssTabFatture.TabPages.Item(2).Text & Resources2.StringTable.GetString2(872580)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(872640), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        If Trim(txt_Cess_CAP.Text) = "" Then  'Errore 00425
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(872240) & ssTabFatture.TabPages.Item(2).Text & Resources2.StringTable.GetString2(872698)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(872744), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        If Trim(txt_Cess_Comune.Text) = "" Then  'Errore 00436
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(872240) & ssTabFatture.TabPages.Item(2).Text & Resources2.StringTable.GetString2(872790)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(872842), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        ' Same required-address rule for the txt_CedPre party, with the house number also required
        ' for this party only.
        If Trim(txt_CedPre_Indirizzo.Text) = "" Then  'Errore 00440
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(872240) & ssTabFatture.TabPages.Item(2).Text & Resources2.StringTable.GetString2(872894)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(872970), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        If Trim(txt_CedPre_NumCivico.Text) = "" Then  'Errore 00786
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(872240) & ssTabFatture.TabPages.Item(2).Text & Resources2.StringTable.GetString2(873046)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(873124), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        If Trim(txt_CedPre_CAP.Text) = "" Then  'Errore 00441
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(872240) & ssTabFatture.TabPages.Item(2).Text & Resources2.StringTable.GetString2(873202)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(873266), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        If Trim(txt_CedPre_Comune.Text) = "" Then  'Errore 00442
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(872240) & ssTabFatture.TabPages.Item(2).Text & Resources2.StringTable.GetString2(873330)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(873400), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        ' Entered when any of the three values is filled. A blank _textValue25 fails, whatever
        ' the other two hold.
        If Trim(_textValue27) <> "" Or Trim(_textValue28) <> "" Or Trim(_textValue25) <> "" Then  'Errore 00431 - 00401 Errore 00402
            If Trim(_textValue25) = "" Then
                If pubMassiva = True Then
                    pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(873470)
                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(873700), vbCritical, Resources2.StringTable.GetString2(1720))
                End If
                ValidateDocument = False
                Exit Function
            End If
            ' Once _textValue25 is present, at least one of _textValue27 and _textValue28 must be
            ' filled too. For example, 25 filled with 27 and 28 blank fails here.
            If Trim(_textValue27) = "" And Trim(_textValue28) = "" Then
                If pubMassiva = True Then
                    pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(873924)
                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(874190), vbCritical, Resources2.StringTable.GetString2(1720))
                End If
                ValidateDocument = False
                Exit Function
            End If
        End If
        ' Entered when any of the three values is filled. A blank _textValue14 fails, whatever
        ' the other two hold.
        If Trim(_textValue15) <> "" Or Trim(_textValue16) <> "" Or Trim(_textValue14) <> "" Then  'Errore 00777 - 00429 - Errore 00778
            If Trim(_textValue14) = "" Then
                If pubMassiva = True Then
                    pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(874450)
                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(874728), vbCritical, Resources2.StringTable.GetString2(1720))
                End If
                ValidateDocument = False
                Exit Function
            End If
            ' As above: with _textValue14 present, _textValue15 or _textValue16 must be filled.
            If Trim(_textValue15) = "" And Trim(_textValue16) = "" Then
                If pubMassiva = True Then
                    pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(875000)
                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(875312), vbCritical, Resources2.StringTable.GetString2(1720))
                End If
                ValidateDocument = False
                Exit Function
            End If
        End If

        ' Not a failure: when the country equals the 8586 value but no identifier was entered, the
        ' country is cleared on the form. This runs after every country-based check above, so
        ' those checks saw the original value.
        If Trim(txt_Cess_CodPaese.Text) = Resources2.StringTable.GetString2(8586) And Trim(txt_Cess_CodIdentificativo.Text) = "" Then
            txt_Cess_CodPaese.Text = ""
        End If
        'Errore 00406
        If Trim(txt_CedPre_DenominazContrib.Text) = "" And Trim(txt_CedPre_CognomeContrib.Text) = "" Then
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(875620) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(875672)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(875746), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        If Trim(txt_Cess_Denominaz.Text) = "" And Trim(txt_Cess_Cognome.Text) = "" Then
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(875820) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(875874)
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(875956), vbCritical, Resources2.StringTable.GetString2(1720))
            End If
            ValidateDocument = False
            Exit Function
        End If
        ' A surname without a first name fails only when Val(_textValue3) is 4 or 8. Val reads the
        ' leading digits, so text such as "4x" also counts as 4.
        If Trim(txt_CedPre_CognomeContrib.Text) <> "" And Trim(txt_CedPre_NomeContrib.Text) = "" Then
            If Val(_textValue3) = 4 Or Val(_textValue3) = 8 Then
                If pubMassiva = True Then
                    pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(875820) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(876038)
                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(872334) & ssTabFatture.TabPages.Item(1).Text & Resources2.StringTable.GetString2(876186), vbCritical, Resources2.StringTable.GetString2(1720))
                End If
                ValidateDocument = False
                Exit Function
            End If
        End If
        '######################
        '# FINE CONTROLLI OBBLIGATORI
        '######################

        '-----------------------------------------
        '-- Controlla descrizione di ciascuna linea di dettaglio perchè abbia il corretto formato --
        '-----------------------------------------
        Dim dValoreDaControllare As Double = 0
        Dim cod As String
        Dim Des As String
        Dim u_m As String
        Dim prz As String
        Dim Qta As String

        Dim nTot_qta_in = 0

        ' Detail-grid checks read columns 0 (code), 1 (description), 4, 5 and 6 (quantity) of
        ' every row, trimmed. Rows whose code is blank are skipped by the checks below.
        With flexIVA
            For i = 0 To .RowCount - 1

                cod = Trim(.TextMatrix(i, 0))
                Des = Trim(.TextMatrix(i, 1))
                u_m = Trim(.TextMatrix(i, 4))
                prz = Trim(.TextMatrix(i, 5))
                Qta = Trim(.TextMatrix(i, 6))
                dValoreDaControllare = dValoreDaControllare + Val(prz)
                ' For codes starting with the 342 string and longer than 2 characters, the row
                ' fails if the text after the first character begins with a positive number. For
                ' example, a remainder of "15" gives Val 15 and fails, while a remainder starting
                ' with a letter gives 0 and passes; codes of 1 or 2 characters are never tested.
                If cod.StartsWith(Resources2.StringTable.GetString2(342)) Then
                    If cod.Length > 2 Then
                        If Val(cod.Substring(1)) > 0 Then
                            If pubMassiva = True Then
                                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(876336) & cod & Resources2.StringTable.GetString2(876376)
                            Else
                                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(876590) & cod & Resources2.StringTable.GetString2(876654), vbCritical, Resources2.StringTable.GetString2(1720))
                            End If
                            ValidateDocument = False
                            Exit Function
                        End If
                    End If
                End If
                If cod <> "" Then
                    ' A row whose quantity equals the 106 string and whose description equals the
                    ' 8570 string fails. Only other rows go on to the description test below.
                    If Qta = Resources2.StringTable.GetString2(106) And Des = Resources2.StringTable.GetString2(8570) Then
                        If pubMassiva = True Then
                            ' Str leaves a leading space for the sign, and the row is reported
                            ' one-based as i + 1, so grid index 2 appears as " 3".
                            pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(876804) & ssTabFatture.TabPages.Item(3).Text & Resources2.StringTable.GetString2(876922) & Str(i + 1) & Resources2.StringTable.GetString2(876978)
                        Else
                            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(877034) & ssTabFatture.TabPages.Item(3).Text & Resources2.StringTable.GetString2(877176) & Str(i + 1) & Resources2.StringTable.GetString2(877234), vbCritical, Resources2.StringTable.GetString2(1720))
                        End If
                        ValidateDocument = False
                        Exit Function
                    Else
                        ' A non-blank description is accepted only on a row whose code equals the
                        ' 31134 string; any other code with a description fails.
                        If Des <> "" And cod <> Resources2.StringTable.GetString2(31134) Then
                            If pubMassiva = True Then
                                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(877290) & ssTabFatture.TabPages.Item(3).Text & Resources2.StringTable.GetString2(876922) & Str(i + 1) & Resources2.StringTable.GetString2(876978)
                            Else
                                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(877392) & ssTabFatture.TabPages.Item(3).Text & Resources2.StringTable.GetString2(877176) & Str(i + 1) & Resources2.StringTable.GetString2(877234), vbCritical, Resources2.StringTable.GetString2(1720))
                            End If
                            ValidateDocument = False
                            Exit Function
                        End If
                    End If
                    ' Counts rows with a non-blank code that passed every row check, so the total
                    ' is zero when the grid is empty or every code is blank.
                    nTot_qta_in = nTot_qta_in + 1
                End If

            Next
        End With

        ' With no counted rows, batch mode records the reason and returns False, while interactive
        ' mode only shows an informational OK box and the result stays True from the start of the
        ' function.
        If nTot_qta_in = 0 Then
            If pubMassiva = True Then
                pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(877518) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(877540)
                ValidateDocument = False
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(877746) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(480) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(877812), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
            End If
        End If
    End Function
End Class
End Namespace
