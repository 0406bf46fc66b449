' Checks the invoice form's text boxes, combo boxes and grids in one fixed sequence, and tidies
' some of them as it goes: it upper-cases and trims identifiers, left-pads or length-checks an
' office code, reformats amounts and removes empty grid rows. Validation stops at the first
' failing check. In batch mode (pubMassiva) the failure text is appended to the shared
' pubMessagiMassivi buffer, tagged with the document number and date; otherwise a message box is
' shown. The Boolean result tells the caller whether the data passed. When pubIsSemplificata is
' set, all checks here are skipped and ValidateDocument decides instead.
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only if every check passes. Checks run top to bottom and the first failure ends
    ''' the method. Failures that jump to EndControl return myPass, which has been set to False.
    ''' Failures that use Exit Function return the function's own result variable, which is never
    ''' assigned and so keeps its Boolean default of False; both exits therefore report failure.
    ''' Normalisation and row removal already done before a failure stay on the form, so a failed
    ''' call can still change what the user sees.
    ''' </summary>
    Private Function ValidateInvoiceData() As Boolean
        ' Result carried to EndControl; it starts True and is cleared by any failing check that
        ' jumps there.
        Dim myPass As Boolean
        Dim i As Integer
        ' Set while scanning flexIVA when a row's description qualifies; it gates the
        ' taxable-amount threshold check after that loop.
        Dim NewTrDatiContranto As Boolean
        ' Reused for two columns of flexLinee: column 12 for the per-line rules, then column 14
        ' for the fisTra test.
        Dim NaturaOP As String

        Dim NumLineaLinee As String
        Dim Descrizione As String
        Dim PrezzoTotale As String
        Dim AliquotaIVA As String
        Dim TipoCess As String
        Dim TipoRigaPortoDet As String
        Dim DatiSpeseAcc As String
        Dim TipoServizio As String
        Dim RiferNormativo As String

        ' FiscalDescrizione, Imponibile, Imposta and NatOP hold columns 1, 4, 5 and 6 of the
        ' current flexIVA row.
        Dim FiscalDescrizione As String
        Dim Imponibile As String
        Dim Imposta As String
        Dim NatOP As String

        ' These three names are reused for columns 0, 1 and 2 of five different grids (DDT,
        ' contract, convention, receipt, linked), not only the DDT grid.
        Dim ValDDT As String
        Dim ValRiga As String
        Dim CodDDT As String

        myPass = True
        ' Simplified documents use their own validator, and none of the later checks or
        ' normalisations run for them.
        If pubIsSemplificata Then
            myPass = ValidateDocument()
            GoTo EndControl
        End If
        ' Row cursor for flexScadenze. It only advances when a row is kept, because removing a row
        ' shifts the next one into the same index.
        Dim grd_Scadenze_Riga As Integer
        Dim StrMod As String
        Dim StrData As String

        ' Snapshot of the office code after upper-casing. Later length checks use this snapshot,
        ' not the control, so zero-padding written back to the control does not affect them.
        Dim cPx As String

        grd_Scadenze_Riga = 0
        '-----Pulizia eventuale riga vuota da flexscadenze
        If flexScadenze.RowCount > 1 Then
            ' Removes rows whose column 2 is blank or reads as zero under Val. Val also reads
            ' non-numeric text as 0, so such rows are dropped too. Example with rows [5, 0, 7] in
            ' column 2: index 0 is kept and the cursor moves to 1; row "0" is removed, "7" moves
            ' into index 1 and is checked next. Cleanup only runs when there are at least two
            ' rows, so a single zero row survives.
            Do While grd_Scadenze_Riga <= flexScadenze.RowCount - 1
                StrMod = flexScadenze.TextMatrix(grd_Scadenze_Riga, 2)
                StrData = flexScadenze.TextMatrix(grd_Scadenze_Riga, 0)
                If (StrMod.Trim() = "") Or (Val(StrMod) = 0) Then
                    flexScadenze.RemoveItem(grd_Scadenze_Riga)
                ElseIf (StrData.Trim() = "") Then
                    If pubMassiva Then
                        ' Batch messages use one shape throughout: prefix string, document number,
                        ' separator, document date, then the check-specific text, all appended to
                        ' the shared buffer with nothing else between them.
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(878018) & (grd_Scadenze_Riga + 1).ToString() & StringTable.GetString2(878140)
                    Else
                        ' MsgBox style 16 is an OK button with the critical-stop icon; string 1720
                        ' is the title used by every interactive error in this method.
                        MsgBox(StringTable.GetString2(878150) & (grd_Scadenze_Riga + 1).ToString() & StringTable.GetString2(878230), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    ' Exit Function here returns the unassigned function result (False), not
                    ' myPass.
                    Exit Function
                Else
                    grd_Scadenze_Riga = grd_Scadenze_Riga + 1
                End If
            Loop
        End If


        ' Each identifier field is upper-cased and trimmed and written back to its control. Later
        ' comparisons against StringTable values, and the text the user sees, depend on this
        ' normalised form.
        txt_Cess_CodIdentificativo.Text = UCase(txt_Cess_CodIdentificativo.Text).Trim()

        txt_CedPre_CodFiscale.Text = UCase(txt_CedPre_CodFiscale.Text).Trim()

        txt_CedPre_CodId.Text = UCase(txt_CedPre_CodId.Text).Trim()

        txt_CedPre_IdPaese.Text = UCase(txt_CedPre_IdPaese.Text).Trim()

        txt_Cess_CodPaese.Text = UCase(txt_Cess_CodPaese.Text).Trim()

        txt_Cess_CodFiscale.Text = UCase(txt_Cess_CodFiscale.Text).Trim()

        ' The office code is normalised the same way before it is captured and tested.
        cmb_DatiTrasm_CodUfficioAmm.Text = UCase(cmb_DatiTrasm_CodUfficioAmm.Text).Trim()
        cPx = cmb_DatiTrasm_CodUfficioAmm.Text
        ' A blank office code fails before the character and length checks, so those checks can
        ' assume at least one character.
        If Trim(cPx) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(870332)
            Else
                MsgBox(StringTable.GetString2(870420), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        Dim StrParte As String

        StrParte = cmb_DatiTrasm_CodUfficioAmm.Text.Trim().ToUpper

        ' Scans character codes 1 to 254 and rejects any code other than digits, A–Z, a–z and
        ' space. Because StrParte is already upper-case, in practice only digits, capitals and
        ' spaces pass. Chr maps codes 128 to 254 through the current ANSI code page, so only
        ' characters that code page can produce are tested here.
        For i = 1 To 254
            If (i >= 48 And i <= 57) Or (i >= 65 And i <= 90) Or (i >= 97 And i <= 122) Or (i = 32) Then
            Else
                If StrParte.Contains(Chr(i)) Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(870542)
                    Else
                        MsgBox(StringTable.GetString2(870654), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
            End If
        Next 'fine ciclo i carartteri non ammessi

        ' The length and digit test runs only when the recipient country equals string 8586 exactly,
        ' after the upper-casing above.
        If txt_Cess_CodPaese.Text = StringTable.GetString2(8586) Then
            ' For the country in string 8586, an identifier that is exactly 11 characters long and
            ' accepted by EsSoloNumero requires a non-blank fiscal code. Other lengths, or
            ' identifiers EsSoloNumero rejects, skip this rule.
            If Len(txt_Cess_CodIdentificativo.Text) = 11 And AmountTools.AppHelpers.EsSoloNumero(txt_Cess_CodIdentificativo.Text) Then
                If txt_Cess_CodFiscale.Text = "" Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(870800)
                    Else
                        MsgBox(StringTable.GetString2(870910), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
            End If
        End If
        ' Whatever the country, a fiscal code that EsSoloNumero accepts must be exactly 11
        ' characters long. A fiscal code it rejects may have any length.
        If AmountTools.AppHelpers.EsSoloNumero(txt_Cess_CodFiscale.Text) Then
            If Len(txt_Cess_CodFiscale.Text) = 11 Then
            Else
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(871044)
                Else
                    MsgBox(StringTable.GetString2(871154), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                Exit Function
            End If
        End If

        Dim StCess As String
        ' StIVAPresta records whether the counterparty counts as foreign. When it is set, the
        ' later checks that require an identifier or fiscal code are waived.
        Dim StIVAPresta As Boolean

        StIVAPresta = False
        ' The country is trimmed and upper-cased again here even though the control was already
        ' normalised, so StCess matches the control text.
        StCess = Trim(UCase(txt_Cess_CodPaese.Text)) 'MI SALVO IL CODICE DEL PAESE CESS PER DECIDERE SE FAR ENTRARE IN UNA DELLE SUCCESSIVE DUE RICERCHE
        ' The flag is set when the country is non-blank and differs from string 8586, or when the
        ' office code equals string 871288 and the country differs from 8586 (a blank country
        ' included). Example: blank country with office code 871288 sets the flag; blank country
        ' with any other code does not.
        If (StCess <> StringTable.GetString2(8586) And StCess <> "") Or (Trim(cPx) = StringTable.GetString2(871288) And StCess <> StringTable.GetString2(8586)) Then
            StIVAPresta = True
            ' Country 871306 is exempt from the _textValue14 requirement that applies to the other
            ' flagged countries.
            If StCess = StringTable.GetString2(871306) Then
                '--no prov
            Else
                ' Other flagged countries need _textValue14 filled, unless the office code is
                ' 871288.
                If Trim(cPx) <> StringTable.GetString2(871288) And Trim(_textValue14) = "" Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(871314)
                    Else
                        MsgBox(StringTable.GetString2(871426), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    GoTo EndControl
                End If
            End If
        End If
        ' With OptionPA checked the office code may be at most six characters. A shorter code is
        ' prefixed with string 103462 and cut to its rightmost six characters, and the result is
        ' written back to the combo box. Example: a 4-character code keeps its 4 characters plus
        ' the last 2 characters of the prefix.
        If OptionPA.Checked = True Then
            If (Len(cPx) > 6) Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(878280)
                Else
                    MsgBox(StringTable.GetString2(878430), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            ElseIf (Len(cPx) < 6) Then
                '----inserisce automaticamente gli zeri iniziali
                cmb_DatiTrasm_CodUfficioAmm.Text = DateFormatter.Right(StringTable.GetString2(103462) & cPx, 6)
            End If
        Else
            ' Without OptionPA the office code must be exactly seven characters; both longer and
            ' shorter codes fail, and no padding is applied.
            If (Len(cPx) > 7) Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(871570)
                Else
                    MsgBox(StringTable.GetString2(871720), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            ElseIf (Len(cPx) < 7) Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(871904)
                Else
                    MsgBox(StringTable.GetString2(872056), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If
        End If

        ' Document date, currency and number must each be non-blank. Each message includes the
        ' caption of a tab taken from ssTabFatture, so renaming or reordering tabs changes the
        ' text.
        If Trim(txt_DatiGen_DataDoc.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(3).Text & StringTable.GetString2(872294)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(872404), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        If Trim(txt_DatiGen_Divisa.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(3).Text & StringTable.GetString2(872444)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(872468), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        If Trim(txt_DatiGen_NumDoc.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(3).Text & StringTable.GetString2(872492)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(872536), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        ' Address, postal code and municipality of the txt_Cess_ group must be non-blank. Only
        ' blank text is tested, not its format.
        If Trim(txt_Cess_Indirizzo.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(872580)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(872640), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If
        If Trim(txt_Cess_CAP.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(872698)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(872744), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If
        If Trim(txt_Cess_Comune.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(872790)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(872842), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        ' The txt_CedPre_ group needs address, street number, postal code and municipality,
        ' checked in that order.
        If Trim(txt_CedPre_Indirizzo.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(872894)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(872970), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If
        If Trim(txt_CedPre_NumCivico.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(873046)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(873124), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        If Trim(txt_CedPre_CAP.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(873202)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(873266), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If
        If Trim(txt_CedPre_Comune.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(873330)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(873400), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If


        ' Values taken from the first row of flexDatiRitenute only. They are read before the later
        ' cleanup loop removes blank rows from that grid, so row 0 is the row as entered.
        Dim MiVal As Double
        Dim StMiVal As String
        Dim StPorto As String
        Dim NaturaPorto As String
        Dim RiferPorto As String

        MiVal = 0
        StMiVal = ""
        StPorto = ""
        NaturaPorto = ""
        RiferPorto = ""

        ' With an empty grid the defaults stay in place (MiVal 0, blank strings), so every check
        ' gated on MiVal is skipped.
        If flexDatiRitenute.RowCount > 0 Then
            StMiVal = Trim(flexDatiRitenute.TextMatrix(0, 1))
            ' Column 1 is read with Val, so text like "12,50" gives 12 and non-numeric text gives
            ' 0, which makes the row look empty to the gates below.
            MiVal = Val(StMiVal)
            StPorto = Trim(flexDatiRitenute.TextMatrix(0, 0))
            NaturaPorto = Trim(flexDatiRitenute.TextMatrix(0, 2))
            RiferPorto = Trim(flexDatiRitenute.TextMatrix(0, 3))
        End If

        ' A non-zero amount in row 0 requires column 0 to be filled and column 2 to read as
        ' non-zero under Val.
        If MiVal <> 0 Then
            If StPorto = "" Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(878614)
                Else
                    MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(878732), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            Else
                If MiVal = 0 Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(878850)
                    Else
                        MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(878894), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    GoTo EndControl
                Else
                    ' Column 2 is also parsed with Val, so a non-numeric code counts as zero and
                    ' fails.
                    If Val(NaturaPorto) = 0 Then
                        If pubMassiva Then
                            pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(878938)
                        Else
                            MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(878978), 16, StringTable.GetString2(1720))
                        End If
                        myPass = False
                        GoTo EndControl
                    End If
                End If
            End If
        End If

        'IMPOSTA BOLLO
        If chkBolloVirtuale.CheckState = CheckState.Checked And Val(txt_DatiGen_ImpBollo.Text) = 0 Then
            ' A checked virtual-stamp box needs a stamp amount that Val reads as non-zero; blank,
            ' zero and non-numeric amounts all fail.
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(879018)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(879056), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If


        ' A contribution rate that reads as non-zero makes three things required: a non-zero
        ' contribution amount, a fund type, and a nature code whenever the VAT rate is present but
        ' reads as zero. Example: rate "4", amount "10", type filled, VAT rate "0" and blank
        ' nature fails; VAT rate "22" passes.
        If Val(txt_DatiGen_AliqContrib.Text) <> 0 Then
            If Val(txt_DatiGen_ImpContrib.Text) = 0 Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(879094)
                Else
                    MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(879180), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            Else
                If Trim(cmb_DatiGen_TipoCassaPrev.Text) = "" Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(879268)
                    Else
                        MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(879366), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    GoTo EndControl
                Else
                    ' A blank VAT-rate field skips this rule even though Val of blank is 0; only a
                    ' present, zero-valued rate needs the nature code.
                    If Trim(txt_DatiGen_NaturaAliqIVA.Text) = "" And txt_DatiGen_AliqIVACon.Text <> "" And Val(txt_DatiGen_AliqIVACon.Text) = 0 Then
                        If pubMassiva Then
                            pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(872240) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(879464)
                        Else
                            MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(879532), 16, StringTable.GetString2(1720))
                        End If
                        myPass = False
                        GoTo EndControl
                    End If
                End If
            End If
        End If

        If Trim(txt_DatiGen_Totale.Text) <> "" Then
            ' Non-blank amounts are rewritten through FormatNumber in place. This only happens
            ' once every earlier check has passed, so an earlier failure leaves them as typed.
            txt_DatiGen_Totale.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiGen_Totale.Text)
        End If
        '
        If Trim(txt_DatiGen_Arrotonda.Text) <> "" Then
            txt_DatiGen_Arrotonda.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiGen_Arrotonda.Text)
        End If
        '
        If Trim(txt_DatiGen_ImpContrib.Text) <> "" Then
            txt_DatiGen_ImpContrib.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiGen_ImpContrib.Text)
        End If
        '
        If Trim(txt_DatiGen_ImponibContrib.Text) <> "" Then
            txt_DatiGen_ImponibContrib.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiGen_ImponibContrib.Text)
        End If
        '
        If Trim(cmb_TipoDocumento.Text) = "" Then
            ' A document type must be selected or typed. Its text is also matched by prefix
            ' further down to allow a blank fiscal code.
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(879600)
            Else
                MsgBox(StringTable.GetString2(879700), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        ' When row 0's amount is non-zero, its column 3 must be filled as well.
        If Trim(RiferPorto) = "" And MiVal <> 0 Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(879794)
            Else
                MsgBox(StringTable.GetString2(879916), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        ' Both nation fields must be non-blank; they are tested separately from the country-code
        ' fields normalised at the top.
        If Trim(txt_CedPre_Nazione.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(880032)
            Else
                MsgBox(StringTable.GetString2(880138), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If
        If UCase(Trim(txt_CedPre_Nazione.Text)) = StringTable.GetString2(8586) And Trim(txt_CedPre_Prov.Text) = "" Then
        End If
        If Trim(txt_Cess_Nazione.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(880240)
            Else
                MsgBox(StringTable.GetString2(880358), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If
        If UCase(Trim(txt_Cess_Nazione.Text)) = StringTable.GetString2(8586) And Trim(txt_Cess_Prov.Text) = "" Then
        End If


        ' If any of the three fields is filled, _textValue25 must be filled, and at least one of
        ' _textValue27 or _textValue28 must be filled.
        If Trim(_textValue27) <> "" Or Trim(_textValue28) <> "" Or Trim(_textValue25) <> "" Then
            ' Trimmed values are tested, so whitespace-only entries count as blank in both this
            ' rule and the trigger above it.
            If Trim(_textValue25) = "" Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(873470)
                Else
                    MsgBox(StringTable.GetString2(873700), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If
            If Trim(_textValue27) = "" And Trim(_textValue28) = "" Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(873924)
                Else
                    MsgBox(StringTable.GetString2(874190), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If
        End If

        ' Same pattern as the group above: _textValue14 must be filled, and _textValue15 or
        ' _textValue16 must be filled.
        If Trim(_textValue15) <> "" Or Trim(_textValue16) <> "" Or Trim(_textValue14) <> "" Then
            ' The message for a missing _textValue14 here differs from the foreign-country message
            ' above, which tests the same value under other conditions.
            If Trim(_textValue14) = "" Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(874450)
                Else
                    MsgBox(StringTable.GetString2(874728), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If
            If ((Trim(_textValue15) = "") And (Trim(_textValue16) = "")) Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875000)
                Else
                    MsgBox(StringTable.GetString2(875312), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If
        End If

        ' A country equal to string 8586 with a blank identifier is cleared in the control. This
        ' feeds the next checks: with the country now blank, a blank fiscal code then fails the
        ' country-or-fiscal-code test.
        If Trim(txt_Cess_CodPaese.Text) = StringTable.GetString2(8586) And Trim(txt_Cess_CodIdentificativo.Text) = "" Then
            txt_Cess_CodPaese.Text = ""
        End If
        ' Set when any flexLinee row has column 14 equal to string 30576; it then requires a
        ' non-zero amount in row 0 of flexDatiRitenute.
        Dim fisTra As Boolean

        ' Both flags start False on every call; they do not carry over from a previous validation.
        fisTra = False
        NewTrDatiContranto = False

        'ciclo sulle linee della fattura per verificare correttezza

        For i = 0 To flexLinee.RowCount - 1

            ' Columns 0, 2, 3, 4 and 7 to 12 are read for the current line, trimmed. PrezzoTotale
            ' and AliquotaIVA are read but not tested in this loop.
            NumLineaLinee = Trim(flexLinee.TextMatrix(i, 0))
            Descrizione = Trim(flexLinee.TextMatrix(i, 2))
            PrezzoTotale = Trim(flexLinee.TextMatrix(i, 3))
            AliquotaIVA = Trim(flexLinee.TextMatrix(i, 4))
            TipoCess = Trim(flexLinee.TextMatrix(i, 7))
            TipoRigaPortoDet = Trim(flexLinee.TextMatrix(i, 8))
            DatiSpeseAcc = Trim(flexLinee.TextMatrix(i, 9))
            TipoServizio = Trim(flexLinee.TextMatrix(i, 10))
            RiferNormativo = Trim(flexLinee.TextMatrix(i, 11))
            NaturaOP = Trim(flexLinee.TextMatrix(i, 12))

            ' Lines with a blank column 0 skip all per-line rules but still take part in the
            ' column-14 test below.
            If NumLineaLinee <> "" Then
                ' Each line failure reports the 1-based line number built with Str, which adds a
                ' leading space for non-negative numbers.
                If Descrizione = "" Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(880468) & Str(i + 1) & StringTable.GetString2(880532)
                    Else
                        MsgBox(StringTable.GetString2(880628) & Str(i + 1) & StringTable.GetString2(880688), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
                ' Column 7 must read as non-zero under Val unless it equals string 31134 exactly,
                ' after trimming.
                If Val(TipoCess) = 0 And TipoCess <> StringTable.GetString2(31134) Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(880784) & Str(i + 1) & StringTable.GetString2(880532)
                    Else
                        MsgBox(StringTable.GetString2(880856) & Str(i + 1) & StringTable.GetString2(880688), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
                ' Column 8 follows the same rule, but the rule is waived when column 11 or column
                ' 12 holds anything.
                If Val(TipoRigaPortoDet) = 0 And (RiferNormativo = "" And NaturaOP = "") And TipoRigaPortoDet <> StringTable.GetString2(31134) Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(880924) & Str(i + 1) & StringTable.GetString2(880992)
                    Else
                        MsgBox(StringTable.GetString2(881090) & Str(i + 1) & StringTable.GetString2(880688), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
                ' Column 9 must be non-blank; any text is accepted.
                If Trim(DatiSpeseAcc) = "" Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(881154) & Str(i + 1) & StringTable.GetString2(880532)
                    Else
                        MsgBox(StringTable.GetString2(881212) & Str(i + 1) & StringTable.GetString2(880688), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
                ' When column 11 or 12 is filled, column 10 must be filled too. Together with the
                ' column-8 rule, a line needs either a usable column 8 or a column 10 plus column
                ' 11 or 12.
                If TipoServizio = "" And (RiferNormativo <> "" Or NaturaOP <> "") Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(881266) & Str(i + 1) & StringTable.GetString2(880532)
                    Else
                        MsgBox(StringTable.GetString2(881352) & Str(i + 1) & StringTable.GetString2(880688), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
            End If

            ' Evaluated for every row, including those without a line number, so a row holding
            ' only column 14 can still set fisTra.
            NaturaOP = Trim(flexLinee.TextMatrix(i, 14))
            If NaturaOP = StringTable.GetString2(30576) Then
                fisTra = True
            End If

        Next i

        ' The fisTra rule uses MiVal from row 0, the same value as the withholding checks above.
        If fisTra = True And MiVal = 0 Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(881434)
            Else
                MsgBox(StringTable.GetString2(881620), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            Exit Function
        End If


        ' Tab 0 holds the transmission data; the unique identifier and the fiscal regime must both
        ' be filled.
        If Trim(txt_DatiTrasm_IdUni.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875820) & ssTabFatture.TabPages(0).Text & StringTable.GetString2(881830)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(0).Text & StringTable.GetString2(881920), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        If Trim(cmb_DatiTrasm_RegimeFiscale.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875820) & ssTabFatture.TabPages(0).Text & StringTable.GetString2(882010)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(0).Text & StringTable.GetString2(882050), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        ' The country code, already upper-cased, must be exactly two characters after trimming.
        ' The blank test is covered by the length test but kept for clarity of the message.
        If Trim(txt_CedPre_IdPaese.Text) = "" Or Len(Trim(txt_CedPre_IdPaese.Text)) <> 2 Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875620) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(882090)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(882142), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If


        ' A blank fiscal code in the txt_CedPre_ group is allowed only when the document-type text
        ' starts with one of the four strings 882194, 882206, 882218 or 882230.
        If Trim(txt_CedPre_CodFiscale.Text) = "" Then
            If cmb_TipoDocumento.Text.StartsWith(StringTable.GetString2(882194)) Or cmb_TipoDocumento.Text.StartsWith(StringTable.GetString2(882206)) Or cmb_TipoDocumento.Text.StartsWith(StringTable.GetString2(882218)) Or cmb_TipoDocumento.Text.StartsWith(StringTable.GetString2(882230)) Then
            Else
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875820) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(882242)
                Else
                    MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(882328), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If
        End If

        If (Trim(txt_CedPre_IdPaese.Text) = "" Or Trim(txt_CedPre_IdPaese.Text) = StringTable.GetString2(8586)) And (Trim(txt_Cess_CodPaese.Text) = "" Or Trim(txt_Cess_CodPaese.Text) = StringTable.GetString2(8586)) Then
        Else

        End If

        ' Either the country code or the fiscal code of the txt_Cess_ group must be present.
        ' Because the country may have been cleared just above, this also catches a domestic
        ' country with no identifier and no fiscal code.
        If Trim(txt_Cess_CodPaese.Text) = "" And Trim(txt_Cess_CodFiscale.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875620) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(882414)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(882478), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        ' A missing identifier together with a missing fiscal code fails only when StIVAPresta is
        ' False; counterparties flagged as foreign may leave both blank.
        If Trim(txt_Cess_CodIdentificativo.Text) = "" And Trim(txt_Cess_CodFiscale.Text) = "" Then
            If Not (StIVAPresta) Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875620) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(882542)
                Else
                    MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(882640), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If
        End If


        If Trim(txt_Cess_CodFiscale.Text) = "" And (Trim(txt_Cess_CodIdentificativo.Text) = "" And Trim(txt_Cess_CodPaese.Text) = "") Then
            If Not (StIVAPresta) Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875620) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(882738)
                Else
                    MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(882802), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If
        End If

        If OptionPA.Checked = False Then
            If Trim(txt_Cess_CodIdentificativo.Text) = "" And cmb_DatiTrasm_CodUfficioAmm.Text <> StringTable.GetString2(30486) Then
                If Trim(txt_Cess_CodPaese.Text) <> "" And UCase(Trim(txt_Cess_CodPaese.Text)) <> StringTable.GetString2(8586) And UCase(Trim(cmb_DatiTrasm_CodUfficioAmm.Text)) = StringTable.GetString2(871288) Then
                Else
                End If
            End If

        End If

        ' Each party needs either a company name or a surname. A name in either field is enough.
        If Trim(txt_CedPre_DenominazContrib.Text) = "" And Trim(txt_CedPre_CognomeContrib.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875620) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(875672)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(875746), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If
        If Trim(txt_Cess_Denominaz.Text) = "" And Trim(txt_Cess_Cognome.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875820) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(875874)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(875956), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If
        ' A surname without a first name fails only when Val(_textValue3) is exactly 4 or 8; any
        ' other value lets it through.
        If Trim(txt_CedPre_CognomeContrib.Text) <> "" And Trim(txt_CedPre_NomeContrib.Text) = "" Then
            If Val(_textValue3) = 4 Or Val(_textValue3) = 8 Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875820) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(876038)
                Else
                    MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(1).Text & StringTable.GetString2(876186), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If
        End If

        ' Impon_4 sums column 4 of qualifying VAT rows only, Imposta_4 sums column 5 of every row,
        ' and Conta_4 counts rows with a non-blank rate.
        Dim Impon_4 As Double
        Dim Imposta_4 As Double
        Dim Conta_4 As Integer

        Impon_4 = 0
        Imposta_4 = 0
        Conta_4 = 0

        'VERIFICA CONTROLLO RIGHE SUI DATI DI IVA
        For i = 0 To flexIVA.RowCount - 1

            AliquotaIVA = Trim(flexIVA.TextMatrix(i, 0))
            FiscalDescrizione = Trim(flexIVA.TextMatrix(i, 1))
            Imponibile = Trim(flexIVA.TextMatrix(i, 4))
            Imposta = Trim(flexIVA.TextMatrix(i, 5))
            NatOP = Trim(flexIVA.TextMatrix(i, 6))

            ' Added before any filtering, so rows with a blank rate still contribute tax to the
            ' threshold test.
            Imposta_4 = Imposta_4 + Val(Imposta)


            ' Rates starting with string 342 and longer than two characters are read from the
            ' second character on with Val; any positive result fails. Example: a three-character
            ' rate whose last two characters are "10" gives 10 and fails; one whose last two read
            ' as 0 or as text passes.
            If AliquotaIVA.StartsWith(StringTable.GetString2(342)) Then
                If AliquotaIVA.Length > 2 Then

                    If Val(AliquotaIVA.Substring(1)) > 0 Then
                        If pubMassiva Then
                            pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(876336) & AliquotaIVA & StringTable.GetString2(876376)
                        Else
                            MsgBox(StringTable.GetString2(876590) & AliquotaIVA & StringTable.GetString2(876654), 16, StringTable.GetString2(1720))
                        End If
                        myPass = False
                        GoTo EndControl
                    End If
                End If
            End If
            ' The remaining row rules apply only to rows with a rate; rows without one are ignored
            ' by them and not counted.
            If AliquotaIVA <> "" Then
                ' A row whose nature equals string 106 and whose description equals string 8570
                ' fails. Messages use the caption of tab 3 and the 1-based row number.
                If NatOP = StringTable.GetString2(106) And FiscalDescrizione = StringTable.GetString2(8570) Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(876804) & ssTabFatture.TabPages(3).Text & StringTable.GetString2(876922) & Str(i + 1) & StringTable.GetString2(876978)
                    Else
                        MsgBox(StringTable.GetString2(877034) & ssTabFatture.TabPages(3).Text & StringTable.GetString2(877176) & Str(i + 1) & StringTable.GetString2(877234), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    GoTo EndControl
                End If
                ' A non-blank description is accepted only when the rate equals string 31134, so
                ' any row reaching the next rule with a description has that rate.
                If FiscalDescrizione <> "" And AliquotaIVA <> StringTable.GetString2(31134) Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(877290) & ssTabFatture.TabPages(3).Text & StringTable.GetString2(876922) & Str(i + 1) & StringTable.GetString2(876978)
                    Else
                        MsgBox(StringTable.GetString2(877392) & ssTabFatture.TabPages(3).Text & StringTable.GetString2(877176) & Str(i + 1) & StringTable.GetString2(877234), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    GoTo EndControl
                End If
                ' Descriptions other than 8570 whose first character equals string 360 mark the
                ' invoice and add the row's taxable amount, read with Val, to Impon_4.
                If FiscalDescrizione <> StringTable.GetString2(8570) And Mid(FiscalDescrizione, 1, 1) = StringTable.GetString2(360) Then
                    NewTrDatiContranto = True
                    Impon_4 = Impon_4 + Val(Imponibile)
                End If
                Conta_4 = Conta_4 + 1
            End If
        Next i

        ' At least one VAT row with a non-blank rate is required. This message uses a different
        ' prefix and separator from the other checks.
        If Conta_4 = 0 Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(877518) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(877540)
            Else
                MsgBox(StringTable.GetString2(877746) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(480) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(877812), 16, StringTable.GetString2(1720))
            End If
            myPass = False
            GoTo EndControl
        End If

        ' In secure mode the taxable-amount threshold check below is always skipped.
        If SessionState.AppState.IsSecureMode Then NewTrDatiContranto = False

        ' Fires when a marked row exists, total tax is zero, the marked taxable sum exceeds
        ' SessionState.AppState.ExchangeRate and the stamp field is blank. Example: Impon_4 150
        ' with a rate of 100, Imposta_4 0 and a blank stamp triggers it. In batch mode this fails
        ' validation. Interactively it shows an information box (style 64) and validation goes on,
        ' with myPass unchanged.
        If NewTrDatiContranto = True And Imposta_4 = 0 And Impon_4 > SessionState.AppState.ExchangeRate And Trim(txt_DatiGen_ImpBollo.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(877518) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(882866)
                myPass = False
                GoTo EndControl
            Else
                MsgBox(StringTable.GetString2(877746) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(480) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(883062), 64, StringTable.GetString2(1720))
            End If
        End If

        'controlli su ddt e convenzione

        i = 0
        ' A DDT row with any of its three columns blank is either dropped or rejected. It is
        ' dropped when columns 1 and 2 are both blank, even if column 0 is filled; otherwise it
        ' fails with its 1-based row. The cursor stays put after a removal so the shifted row is
        ' checked.
        Do While i <= flexDDT.RowCount - 1
            ValDDT = CleanString(flexDDT.TextMatrix(i, 0))
            ValRiga = CleanString(flexDDT.TextMatrix(i, 1))
            CodDDT = CleanString(flexDDT.TextMatrix(i, 2))

            If ValDDT = "" Or ValRiga = "" Or CodDDT = "" Then
                If ValRiga = "" And CodDDT = "" Then
                    flexDDT.RemoveItem(i)
                Else
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(883258) & Str(i + 1) & StringTable.GetString2(876978)
                    Else
                        MsgBox(StringTable.GetString2(883350) & Str(i + 1) & StringTable.GetString2(877234), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
            Else
                i = i + 1
            End If
        Loop

        i = 0
        ' Contract rows follow the DDT rule, but removal also needs column 3 to be blank. The row
        ' number in the message is the zero-based index i.
        Do While i <= flexContratto.RowCount - 1
            ValDDT = CleanString(flexContratto.TextMatrix(i, 0))
            ValRiga = CleanString(flexContratto.TextMatrix(i, 1))
            CodDDT = CleanString(flexContratto.TextMatrix(i, 2))

            If ValDDT = "" Or ValRiga = "" Or CodDDT = "" Then
                If ValRiga = "" And CodDDT = "" And CleanString(flexContratto.TextMatrix(i, 3)) = "" Then
                    flexContratto.RemoveItem(i)
                Else
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(883468) & Str(i) & StringTable.GetString2(883554)
                    Else
                        MsgBox(StringTable.GetString2(883590) & Str(i) & StringTable.GetString2(883702), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
            Else
                i = i + 1
            End If
        Loop

        i = 0
        ' Convention rows use exactly the contract-row rule, with their own message text.
        Do While i <= flexConvenzione.RowCount - 1
            ValDDT = CleanString(flexConvenzione.TextMatrix(i, 0))
            ValRiga = CleanString(flexConvenzione.TextMatrix(i, 1))
            CodDDT = CleanString(flexConvenzione.TextMatrix(i, 2))

            If ValDDT = "" Or ValRiga = "" Or CodDDT = "" Then
                If ValRiga = "" And CodDDT = "" And CleanString(flexConvenzione.TextMatrix(i, 3)) = "" Then
                    flexConvenzione.RemoveItem(i)
                Else
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(883468) & Str(i) & StringTable.GetString2(883738)
                    Else
                        MsgBox(StringTable.GetString2(883590) & Str(i) & StringTable.GetString2(883778), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
            Else
                i = i + 1
            End If
        Loop

        i = 0
        ' Receipt rows only require columns 0 and 1; column 2 may stay blank on a kept row.
        ' Removal still needs both column 1 and column 2 blank.
        Do While i <= FlexRicezione.RowCount - 1
            ValDDT = CleanString(FlexRicezione.TextMatrix(i, 0))
            ValRiga = CleanString(FlexRicezione.TextMatrix(i, 1))
            CodDDT = CleanString(FlexRicezione.TextMatrix(i, 2))

            If ValDDT = "" Or ValRiga = "" Then
                If ValRiga = "" And CodDDT = "" Then
                    FlexRicezione.RemoveItem(i)
                Else
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(883468) & Str(i) & StringTable.GetString2(883818)
                    Else
                        MsgBox(StringTable.GetString2(883590) & Str(i) & StringTable.GetString2(883886), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
            Else
                i = i + 1
            End If
        Loop

        i = 0
        ' Linked-document rows use the contract-row rule, including the column 3 condition for
        ' removal.
        Do While i <= FlexCollegate.RowCount - 1
            ValDDT = CleanString(FlexCollegate.TextMatrix(i, 0))
            ValRiga = CleanString(FlexCollegate.TextMatrix(i, 1))
            CodDDT = CleanString(FlexCollegate.TextMatrix(i, 2))

            If ValDDT = "" Or ValRiga = "" Or CodDDT = "" Then
                If ValRiga = "" And CodDDT = "" And CleanString(FlexCollegate.TextMatrix(i, 3)) = "" Then
                    FlexCollegate.RemoveItem(i)
                Else
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(883468) & Str(i) & StringTable.GetString2(883954)
                    Else
                        MsgBox(StringTable.GetString2(883590) & Str(i) & StringTable.GetString2(884006), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    Exit Function
                End If
            Else
                i = i + 1
            End If
        Loop
        '
        'controllo sullo sconto maggiorazione..
        i = 0
        ' Discount rows with a blank column 0 are silently removed; nothing in this grid can fail
        ' validation.
        Do While i <= flexScontoMagg.RowCount - 1
            If Trim(flexScontoMagg.TextMatrix(i, 0)) = "" Then
                flexScontoMagg.RemoveItem(i)
            Else
                i = i + 1
            End If
        Loop


        i = 0
        ' Withholding rows with a blank column 0 are removed here, after MiVal and the other row-0
        ' values were already read from the grid as entered.
        Do While i <= flexDatiRitenute.RowCount - 1
            If Trim(flexDatiRitenute.TextMatrix(i, 0)) = "" Then
                flexDatiRitenute.RemoveItem(i)
            Else
                i = i + 1
            End If
        Loop

        ' If any of _textValue36, 37 or 38 is filled, _textValue37 is required and at least one of
        ' _textValue39 or _textValue40 must be filled. Messages refer to the caption of tab 6.
        If Trim(_textValue37) <> "" Or Trim(_textValue36) <> "" Or Trim(_textValue38) <> "" Then

            If Trim(_textValue37) = "" Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875620) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884058)
                Else
                    MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884144), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If

            If Trim(_textValue39) = "" And Trim(_textValue40) = "" Then
                If pubMassiva Then
                    pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875620) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884230)
                Else
                    MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884334), 16, StringTable.GetString2(1720))
                End If
                myPass = False
                GoTo EndControl
            End If

            ' Nested group: if any of _textValue53 to 56 is filled, each of _textValue53 to 57
            ' must be filled, checked in that order. _textValue57 alone does not trigger the
            ' group, and the group is only tested when the outer trigger holds.
            If Trim(_textValue53) <> "" Or Trim(_textValue54) <> "" Or Trim(_textValue55) <> "" Or Trim(_textValue56) <> "" Then

                If Trim(_textValue53) = "" Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875820) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884438)
                    Else
                        MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884484), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    GoTo EndControl
                End If

                If Trim(_textValue54) = "" Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875820) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884530)
                    Else
                        MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884578), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    GoTo EndControl
                End If

                If Trim(_textValue55) = "" Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875820) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884626)
                    Else
                        MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884660), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    GoTo EndControl
                End If

                If Trim(_textValue56) = "" Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875820) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884694)
                    Else
                        MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884734), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    GoTo EndControl
                End If

                If Trim(_textValue57) = "" Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875820) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884774)
                    Else
                        MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(6).Text & StringTable.GetString2(884816), 16, StringTable.GetString2(1720))
                    End If
                    myPass = False
                    GoTo EndControl
                End If

            End If
        End If


        ' A linked main-invoice number needs its date. This check clears myPass and then reaches
        ' EndControl by falling through, since it is the last check.
        If Trim(txt_DatiGen_NumFtPrinc.Text) <> "" And Trim(txt_DatiGen_DataFTPrinc.Text) = "" Then
            If pubMassiva Then
                pubMessagiMassivi = pubMessagiMassivi & StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & StringTable.GetString2(875620) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(884858)
            Else
                MsgBox(StringTable.GetString2(872334) & ssTabFatture.TabPages(2).Text & StringTable.GetString2(884916), 16, StringTable.GetString2(1720))
            End If
            myPass = False
        Else
        End If

' Common exit for GoTo failures and for a full pass. Paths using Exit Function never reach this
' label.
EndControl:
        Return myPass
    End Function


End Class
End Namespace
