' Builds one fixed-length text record of exactly 1900 characters for a person chosen from the
' flexAnagrafica grid, and stores it in _taxCodeText. CompileDeclarationRecord first finds the
' grid row matching the given value and loads it with FillFieldsFromGridRow, then reads the form's
' text boxes, option buttons and check boxes in a fixed order. It writes a header of identifiers
' and a progressive number, then appends optional fields, each one a code string from StringTable
' followed by a 16-character value. Long texts are split across continuation fields. The record is
' then padded to a fixed total length and a constant tail is added. _rowCount and _countTypeTwo
' are shared form counters that go up once for each record built.
Imports Resources2

Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Produces its result only through _taxCodeText and the two counters. If no grid row matches,
    ''' the user sees an error, _taxCodeText becomes 1900 spaces and neither counter changes, so
    ''' callers always receive a string of full length.
    ''' </summary>
    Private Sub CompileDeclarationRecord(ByVal valore As String)

        Dim lRetIndex As Integer
        Dim sData As String
        Dim sData2 As String
        Dim sData3 As String
        Dim sCHAR_RID As String
        ' Used only to format the office code (codice sede) further down.
        Dim mclass As QuickMastro.DateFormatter

        With flexAnagrafica
            ' Looks up valore in column 0 of the grid. A negative index means no row matched.
            lRetIndex = .FindRow(valore, -1, 0, False, True)
            If lRetIndex >= 0 Then
                ' Every field read after this point comes from form controls, so the matched row
                ' is loaded before any of them is read.
                FillFieldsFromGridRow(lRetIndex)
            Else
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(354148) & valore & StringTable.GetString2(354212), MsgBoxStyle.Critical, StringTable.GetString2(2244))
                ' A blank record of full length replaces any earlier content, so a failed lookup
                ' cannot leave a previous person's record in place.
                _taxCodeText = Space(1900)
                Exit Sub
            End If
        End With
        ' The counters go up only after a row has been found. _rowCount is incremented before it
        ' is written into the header, so the first record built carries 1.
        _rowCount += 1
        _countTypeTwo += 1

        'Identificativo Record
        sCHAR_RID = StringTable.GetString2(64)

        ' The Mid$(Trim(x) & Space(16), 1, 16) pattern pads or truncates a value to exactly 16
        ' characters. An 11-character code gains 5 trailing spaces, and a 20-character one keeps
        ' only its first 16 characters.
        sCHAR_RID = sCHAR_RID & Mid$(Trim(txtCodFiscaleSosti.Text) & Space(16), 1, 16)
        ' The constant 1 is formatted with a format string taken from StringTable, which gives it
        ' a fixed width in the header.
        sCHAR_RID = sCHAR_RID & (1).ToString(StringTable.GetString2(354128))
        sCHAR_RID = sCHAR_RID & Mid$(Trim(txtCodFisc_Dipende.Text) & Space(16), 1, 16)
        ' The progressive number of this record in the run, formatted to a fixed width with a
        ' format string taken from StringTable.
        sCHAR_RID = sCHAR_RID & _rowCount.ToString(StringTable.GetString2(894))

        'protocollo documento da sostituire
        sData = Space(17)
        sData2 = Space(6)

        ' For a substitution or an annulment, the protocol numbers come from the text boxes and
        ' are left-padded with zeros to 17 and 6 characters. For example, "123" becomes fourteen
        ' zeros followed by 123. PadLeft never truncates, so longer input makes the header longer
        ' and shifts every later position.
        If OptTipologiaSost.Checked Or OptTipologiaAnnulla.Checked Then
            sData = txtProtSostituire.Text.Trim
            sData2 = Trim(txtProtocolloDocumento.Text)

            'forza a 17 la lung. del protocollo doc. da sostituire(spazi iniziali sostituiti con zeri)
            sCHAR_RID = sCHAR_RID & sData.PadLeft(17, "0"c)
            sCHAR_RID = sCHAR_RID & sData2.PadLeft(6, "0"c)
        Else
            ' With neither option selected, fixed strings from StringTable take the place of the
            ' two protocol numbers.
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354274)
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(103462)
        End If

        ' Fourteen blanks separate the protocol area from the type indicator.
        sCHAR_RID = sCHAR_RID & Space(14)

        ' A one-character indicator: one table string for substitution, a different one for
        ' annulment, and a single space when neither option is selected.
        If OptTipologiaSost.Checked Or OptTipologiaAnnulla.Checked Then
            If OptTipologiaSost.Checked Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(106)
            Else
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(46)
            End If
        Else
            sCHAR_RID = sCHAR_RID & Space(1)
        End If

        'campo non usato
        sCHAR_RID = sCHAR_RID & Space(4)

        'anomalia
        If chkConfermaAnomalie.CheckState = CheckState.Checked Then
            ' The anomaly-confirmation position gets one table string when the box is checked and
            ' a different one otherwise, so this position is never left out.
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(16796)
        Else
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(1580)
        End If

        'cod fiscale dichiarante
        sData = Trim(txtCodFisc_DatLav.Text)
        ' The variable part starts here, and each field is a code followed by a 16-character
        ' value. The declarant's tax code is written even when the box is empty, as 16 blanks.
        ' Most later fields are skipped when empty.
        sCHAR_RID = sCHAR_RID & StringTable.GetString2(354312)
        sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)

        sData = Trim(txtCognome_DatLav.Text)
        ' Long texts are split into chunks. The first 16 characters go into the main field, and
        ' each continuation field repeats the code, adds the 88796 prefix and carries 15 more
        ' characters. A 40-character surname gives chunks 1–16, 17–31 and 32–40 padded with
        ' spaces. Anything past character 61 is dropped.
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354332)    'cognome
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354332)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                If Len(sData) > 31 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354332)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 32, 15)
                End If
                If Len(sData) > 46 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354332)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 47, 15)
                End If
            End If
        End If

        ' First names get at most one continuation field, so only 31 characters survive.
        sData = Trim(txtNome_DatLav.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354352)    'nome
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354352)    'nome
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
            End If
        End If

        ' The municipality also stops after one continuation field, at 31 characters.
        sData = Trim(txtComune_DatLav.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354372)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354372)    'comune
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
            End If
        End If

        If Trim(txtProv_DatLav.Text) <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354392)  ' provincia
            ' The province and postal code are tested trimmed but written untrimmed, so any
            ' leading spaces stay in the value.
            sCHAR_RID = sCHAR_RID & Mid$(txtProv_DatLav.Text & Space(16), 1, 16)
        End If

        'cap
        If Trim(txtCAP_DatLav.Text) <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354412)
            sCHAR_RID = sCHAR_RID & Mid$(txtCAP_DatLav.Text & Space(16), 1, 16)
        End If

        'domicilio fiscale
        sData = Trim(txtIndirizzo_DatLav.Text)
        ' The fiscal address allows two continuation fields, keeping up to 46 characters.
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354432)  ' Domicilio fiscale
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354432)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                If Len(sData) > 31 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354432)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 32, 15)
                End If
            End If
        End If

        If Trim(txtTelefono_DatLav.Text) <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354452)
            ' The phone number is written untrimmed, like the province and postal code.
            sCHAR_RID = sCHAR_RID & Mid$(txtTelefono_DatLav.Text & Space(16), 1, 16)
        End If

        sData = Trim(txtEmail_DatLav.Text)
        ' The e-mail uses the four-chunk split, keeping up to 61 characters.
        If sData <> "" Then

            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354472)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354472)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                If Len(sData) > 31 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354472)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 32, 15)
                End If
                If Len(sData) > 46 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354472)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 47, 15)
                End If
            End If
        End If
        mclass = New QuickMastro.DateFormatter
        'codice attività
        If Trim(txtCodAttiv_DatLav.Text) <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354492)
            sCHAR_RID = sCHAR_RID & Mid$(txtCodAttiv_DatLav.Text & Space(16), 1, 16)
        End If

        'codice sede
        If Trim(txtCodSede_DatLav.Text) <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354512)
            ' The office code goes through DateFormatter.Format with a format string from
            ' StringTable before it is fitted to 16 characters.
            sCHAR_RID = sCHAR_RID & Mid$(mclass.Format(txtCodSede_DatLav.Text, StringTable.GetString2(36966)) & Space(16), 1, 16)
        End If

        'cod fiscale soggetto subentrante
        If Trim(txtCodFiscSubentrante.Text) <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354532)
            ' The successor's tax code is written untrimmed after a trimmed emptiness test.
            sCHAR_RID = sCHAR_RID & Mid$(txtCodFiscSubentrante.Text & Space(16), 1, 16)
        End If

        'codice fiscale dipendente
        If Trim(txtCodFisc_Dipende.Text) <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354552)
            ' The employee's tax code appears again here as a coded field, in addition to its
            ' fixed position in the header.
            sCHAR_RID = sCHAR_RID & Mid$(txtCodFisc_Dipende.Text & Space(16), 1, 16)
        End If

        'cognome e nome dipendente
        sData = Trim(txtCognome_Dipende.Text)
        If sData <> "" Then
            ' The employee's surname uses the four-chunk split, keeping up to 61 characters.
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354572)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354572)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                If Len(sData) > 31 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354572)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 32, 15)
                End If
                If Len(sData) > 46 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354572)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 47, 15)
                End If
            End If
        End If

        sData = Trim(txtNome_Dipende.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354592)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354592)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
            End If
        End If

        ' Sex, birth date, birth municipality and birth province are written only when the trimmed
        ' employee tax code has at least 16 characters. Shorter codes skip all four fields.
        If Len(Trim(txtCodFisc_Dipende.Text)) >= 16 Then

            'sesso
            If OptionMaschio_Dipende.Checked = True Then
                ' The male option selects one table string, and every other state, including the
                ' female option, selects the other.
                sData = StringTable.GetString2(88)
            Else
                sData = StringTable.GetString2(330)
            End If

            If sData <> "" Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354612)    ' sesso
                sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            End If

            'data di nascita
            sData3 = Trim(txtNatoIl_Dipende.Text)
            If sData3 <> "" Then
                ' The date is taken apart by position, using characters 1–2, 4–5 and 7–10, which
                ' drops the separators. For example, "05/03/1980" becomes "05031980", which is
                ' then brought to width 16 by PadLeftToWidth.
                sData = Mid$(sData3, 1, 2) & Mid$(sData3, 4, 2) & Mid$(sData3, 7, 4)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354632)
                sCHAR_RID = sCHAR_RID & PadLeftToWidth(sData, 16)
            End If

            'comune di nascita
            sData = Trim(txtComuneNasc_Dipende.Text)
            If sData <> "" Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354652)
                sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
                If Len(sData) > 16 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354652)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                End If
            End If

            'provincia di nascita
            sData = Trim(txtProvNasc_Dipende.Text)
            If sData <> "" Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354672)
                sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            End If

        End If
        'categorie particolari
        sData = Trim(txtCatParticolari.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354692)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
        End If

        'eventi eccezionali
        sData = Trim(txtEventiEcc.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354712)
            ' Only the first character of the text is kept, placed after 15 spaces, so the value
            ' sits at the right of its 16-character slot. For example, "A12" becomes 15 spaces and
            ' "A".
            sCHAR_RID = sCHAR_RID & Space(15) & Mid$(sData, 1, 1)
        End If

        'situazione di esclusione
        sData = Trim(txtCasiEsclusione.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354732)
            ' The same one-character, right-placed layout is used for the exclusion case.
            sCHAR_RID = sCHAR_RID & Space(15) & Mid$(sData, 1, 1)
        End If

        'stato estero
        sData = Trim(txtStatoEstero.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354752)
            ' The foreign-state flag also keeps only the first character, right-placed.
            sCHAR_RID = sCHAR_RID & Space(15) & Mid$(sData, 1, 1)
        End If

        'comune fiscale
        sData = Trim(txtComuneFiscalePre_Dipende.Text)
        If sData <> "" Then
            ' The fiscal municipality before the change uses the four-chunk split, up to 61
            ' characters.
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354772)  ' Comune domicilio fiscale
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354772)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                If Len(sData) > 31 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354772)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 32, 15)
                End If
                If Len(sData) > 46 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354772)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 47, 15)
                End If
            End If
        End If

        'provincia fiscale
        sData = Trim(txtProvFiscPre_Dipende.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354792)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
        End If

        'codice comune fiscale
        sData = Trim(txtCodComunePre_Dipende.Text)
        If sData <> "" Then
            ' The municipality code is fitted to 16 characters with no continuation field.
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354812)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
        End If

        'comune fiscale fusione operazione straordinaria
        sData = Trim(txtFusioneComFiscalePre_Dipende.Text)
        If sData <> "" Then
            ' The merged municipality before the change uses the four-chunk split, with its own
            ' field code.
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354832)    ' comune fusione
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354832)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                If Len(sData) > 31 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354832)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 32, 15)
                End If
                If Len(sData) > 46 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354832)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 47, 15)
                End If
            End If
        End If

        'comune fiscale
        sData = Trim(txtComuneFiscalePost_Dipende.Text)
        If sData <> "" Then
            ' The "post" group repeats the "pre" layout with different field codes: municipality,
            ' province, code and merged municipality.
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354852)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354852)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                If Len(sData) > 31 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354852)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 32, 15)
                End If
                If Len(sData) > 46 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354852)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 47, 15)
                End If
            End If
        End If

        'provincia fiscale
        sData = Trim(txtProvFiscPost_Dipende.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354872)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
        End If

        'codice comune fiscale
        sData = Trim(txtCodComunePost_Dipende.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354892)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
        End If

        'comune fiscale fusione operazione straordinaria
        sData = Trim(txtFusioneComFiscalePost_Dipende.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354912)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354912)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                If Len(sData) > 31 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354912)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 32, 15)
                End If
                If Len(sData) > 46 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354912)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 47, 15)
                End If
            End If
        End If

        'cod_fiscale rappresentante
        sData = Trim(txtCodFiscale_Rapp_ANA.Text)
        If sData <> "" Then
            ' The representative's tax code is written only when present and is truncated to 16
            ' characters.
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354932)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
        End If

        'cod_ident_fisc_estero
        sData = Trim(txtCodIdentFiscEstero.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354952)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354952)
                ' The foreign tax identifier allows one continuation field, keeping up to 31
                ' characters.
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 17, 15)
            End If
        End If

        'localita estera
        sData = Trim(txtLocalitaEstera.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354972)
            ' The foreign locality uses the four-chunk split, up to 61 characters.
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(354972)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                If Len(sData) > 31 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354972)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 32, 15)
                End If
                If Len(sData) > 46 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(354972)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 47, 15)
                End If
            End If
        End If

        'luogo attinenza
        If chkLuogoAttinenza.Checked Then
            ' A checked box writes a table string right-aligned to 16 characters. An unchecked box
            ' sets sData to "", so the whole field, code included, is left out.
            sData = StringTable.GetString2(16796)
        Else
            sData = ""
        End If
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(354992)
            sCHAR_RID = sCHAR_RID & RightAlignFixedWidth(sData, 16)
        End If

        'indirizzo estero
        sData = Trim(txtIndirizzoEstero.Text)
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(355012)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
            If Len(sData) > 16 Then
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(355012)
                sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(16), 17, 15)
                If Len(sData) > 31 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(355012)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 32, 15)
                End If
                If Len(sData) > 46 Then
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(355012)
                    sCHAR_RID = sCHAR_RID & StringTable.GetString2(88796) & Mid$(sData & Space(60), 47, 15)
                End If
            End If
        End If

        'non residente Schumacker
        If chkNonResidShumacker.Checked Then
            ' The same flag pattern applies here: the field appears only when the box is checked.
            sData = StringTable.GetString2(16796)
        Else
            sData = ""
        End If
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(355032)
            sCHAR_RID = sCHAR_RID & RightAlignFixedWidth(sData, 16)
        End If

        'stato estero
        sData = Trim(txtCodStatoEstero.Text)
        If sData <> "" Then
            ' The foreign state code is fitted to 16 characters with no continuation field.
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(355052)
            sCHAR_RID = sCHAR_RID & Mid$(sData & Space(16), 1, 16)
        End If
        ' frontalieri
        If chkFrontaliere.Checked Then
            ' The cross-border worker flag follows the same rule: written only when checked.
            sData = StringTable.GetString2(16796)
        Else
            sData = ""
        End If
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(355072)
            sCHAR_RID = sCHAR_RID & RightAlignFixedWidth(sData, 16)
        End If

        sData2 = Trim(txtData_ANA.Text)
        If sData2 <> "" Then
            ' The date from txtData_ANA is rearranged by position just like the birth date, so it
            ' must be typed with separators at positions 3 and 6.
            sData = Mid$(sData2, 1, 2) & Mid$(sData2, 4, 2) & Mid$(sData2, 7, 4)
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(355092)
            sCHAR_RID = sCHAR_RID & PadLeftToWidth(sData, 16)
        End If

        If chkFirmaSostImposta.CheckState = CheckState.Checked Then
            ' Both branches assign a table string, so this field is written in either state. The
            ' test below skips it only if the chosen string is empty.
            sData = StringTable.GetString2(16796)
        Else
            sData = StringTable.GetString2(1580)
        End If
        If sData <> "" Then
            sCHAR_RID = sCHAR_RID & StringTable.GetString2(355112)
            sCHAR_RID = sCHAR_RID & RightAlignFixedWidth(sData, 16)
        End If

        ' The variable part is padded with spaces to 1889 characters, reusing lRetIndex to hold
        ' the number of spaces. A body of 1200 characters gets 689 spaces. A body of 1889
        ' characters or more is left as it is.
        If Len(sCHAR_RID) < 1889 Then
            lRetIndex = 1889 - Len(sCHAR_RID)
            sCHAR_RID = sCHAR_RID & Space(lRetIndex)
        End If

        ' The tail starts with eight blanks followed by two fixed strings from StringTable.
        sCHAR_RID = sCHAR_RID & Space(8)
        sCHAR_RID = sCHAR_RID & StringTable.GetString2(46)

        sCHAR_RID = sCHAR_RID & StringTable.GetString2(13780)
        ' The record is cut or padded to exactly 1900 characters. If the variable fields went past
        ' 1889, part of the tail, or even of the fields, is cut off here.
        _taxCodeText = Mid$(sCHAR_RID & Space(1900), 1, 1900)

    End Sub

End Class
End Namespace
