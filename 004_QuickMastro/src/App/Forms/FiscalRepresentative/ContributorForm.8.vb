' Fills the contributor form's text boxes from several Apollo tables, and checks a denomination
' against a fiscal code. LoadContributorData opens each table through a Data.BatchRunner helper,
' positions the cursor with sx_GoTop or sx_Go, reads fields with sx_GetString by a field name
' taken from StringTable, then closes the table. The sx_ calls take no table argument, so every
' read depends on the order in which tables are opened and closed. ControllaDenominazione is
' independent: it returns accumulated error messages, and an empty result means no problem was
' found.
Imports UC_FLEXGRID.FlexCell
Imports Apollo
Imports Resources2
Imports SessionState
Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadContributorData()
        ' This first table only fills local variables. It is closed before the next open so that
        ' the later reads come from the newly opened table.
        Call Data.BatchRunner.ProcessFifthQueue("", True)

        Dim NomeSocieta As String
        Dim IndirizzoSocieta, Cambio, Valuta, DatoDitta, AnagraficaDitta, NomeDitta, AnnoImposta, ValoreOffset As String
        ApolloAPI.sx_GoTop()
        NomeSocieta = (ApolloAPI.sx_GetString(StringTable.GetString2(389292)))
        IndirizzoSocieta = (ApolloAPI.sx_GetString(StringTable.GetString2(389306)))
        ApolloAPI.sx_Close()
        Call Data.BatchRunner.OpenReportCodeColumnTable("", True)
        ' The record read depends on the currency: when the code matches one StringTable value,
        ' record 1 is read, otherwise record 3.
        If (AppState.CurrencyCode = StringTable.GetString2(16796)) Then
            ApolloAPI.sx_Go(1)
        Else
            ApolloAPI.sx_Go(3)
        End If
        Cambio = CStr(ApolloAPI.sx_GetDouble(StringTable.GetString2(270480)))
        ApolloAPI.sx_Close()
        Valuta = AppState.CurrencyCode

        ' These fields are filled only in some branches below, so they are cleared first to keep
        ' values from an earlier load from surviving.
        txtCodCaricaSoggCom.Text = ""
        txtCodFiscaleSoggCom.Text = ""
        txtDenominazioneContrib.Text = ""
        txtNomeContrib.Text = ""
        txtCognomeContrib.Text = ""

        Call Data.BatchRunner.RunUnorderedBatch("", True)
        ApolloAPI.sx_Go(1)
        DatoDitta = (ApolloAPI.sx_GetString(StringTable.GetString2(79034)))
        ' When _selectedPeriod matches either of the two StringTable values, the person is shown
        ' by first name and surname; otherwise the denomination is shown.
        _selectedPeriod = CStr(AppState.CacheMinutes)

        If (_selectedPeriod = StringTable.GetString2(44972) Or _selectedPeriod = StringTable.GetString2(45960)) Then
            txtNomeContrib.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(314550))).Trim
            txtCognomeContrib.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(314560))).Trim
            txtDenominazioneContrib.Text = ""
        End If
        txtCodFiscaleContrib.Text = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(104080))).Trim
        txtPartitaIVAContrib.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(104088))).Trim

        ' This is the fallback when neither denomination nor surname came from the person fields.
        ' In the two-value case, record 2 supplies the first name. The cursor then returns to
        ' record 1 so that every later read still uses record 1.
        If Trim(txtDenominazioneContrib.Text) = "" And Trim(txtCognomeContrib.Text) = "" Then
            AnagraficaDitta = (ApolloAPI.sx_GetString(StringTable.GetString2(79050)))
            txtDenominazioneContrib.Text = ""
            txtCognomeContrib.Text = ""
            txtNomeContrib.Text = ""

            If (_selectedPeriod = StringTable.GetString2(44972) Or _selectedPeriod = StringTable.GetString2(45960)) Then
                txtCognomeContrib.Text = Trim(AnagraficaDitta)
                Call ApolloAPI.sx_Go(2)
                NomeDitta = (ApolloAPI.sx_GetString(StringTable.GetString2(79050)))
                Call ApolloAPI.sx_Go(1)
                txtNomeContrib.Text = Trim(NomeDitta)
            Else
                txtDenominazioneContrib.Text = Trim(AnagraficaDitta)

            End If
        End If

        ' Val reads only leading digits, so a letter-first code gives 0 and skips this block. An
        ' 11-character numeric code passes both tests (Val > 0 and length 11 < 12), while a
        ' 16-character code fails the length test.
        If Val(txtCodFiscaleContrib.Text) > 0 And Len(Trim(txtCodFiscaleContrib.Text)) < 12 Then
            txtNomeSoggCom.Text = ""
            txtCognomeSoggCom.Text = ""
            txtRagioneSocialeSoggCom.Text = ""
            txtCodFiscaleSoggCom.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(352148))).Trim
            ' For a short numeric code, surname and first name are joined with a StringTable
            ' separator into the single company-name field. For any other code, they are split
            ' into the surname and first-name fields.
            If Val(txtCodFiscaleSoggCom.Text) > 0 And Len(Trim(txtCodFiscaleSoggCom.Text)) < 12 Then
                txtRagioneSocialeSoggCom.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(314560))).Trim & StringTable.GetString2(480) & (ApolloAPI.sx_GetString(StringTable.GetString2(314550))).Trim
            Else
                txtCognomeSoggCom.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(314560))).Trim
                txtNomeSoggCom.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(314550))).Trim
            End If
            txtCodCaricaSoggCom.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(352158))).Trim
        End If

        ' The checkbox is reset first, so a reload with an empty code leaves it unchecked.
        chkIncludeSezioneDichiarante.CheckState = CheckState.Unchecked
        If Trim(txtCodFiscaleSoggCom.Text) <> "" Then
            chkIncludeSezioneDichiarante.CheckState = CheckState.Checked
        End If


        txt_CedPre_Indirizzo.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(104096))).Trim
        txt_CedPre_Prov.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(174268))).Trim
        txt_CedPre_CAP.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(104112))).Trim
        txt_CedPre_Comune.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(104104))).Trim
        txt_CedPre_NumCivico.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(94020))).Trim
        txt_CodicePaeseContrib.Text = (ApolloAPI.sx_GetString(StringTable.GetString2(174250))).Trim
        txt_CedPre_Nazione.Text = txt_CodicePaeseContrib.Text


        AnnoImposta = ApolloAPI.sx_GetString(StringTable.GetString2(314570))
        ValoreOffset = CStr(Val(ApolloAPI.sx_GetString(StringTable.GetString2(251364))))


        ' This also closes the table opened by RunUnorderedBatch, which stayed open for all the
        ' reads above.
        Call ApolloAPI.sx_CloseAll()

    End Sub

    Private Function ControllaDenominazione(ByVal Codicefiscale As String, ByVal Descrizione As String, ByVal TipoSesso As String) As String

        Dim s As String                           'stringa supporto
        Dim p As Integer                          'indice di posizione nella stringa
        Dim ParteIniziale, ParteFinale As String  'parti iniziale e finale
        Dim ErrMsg As String                      'ritorno stringa

        ErrMsg = ""

        ' Two-part rule: both parts must be non-empty. It applies only when the code's first
        ' character matches this value and TipoSesso is 1 or 4.
        If Mid(Codicefiscale, 1, 1) = StringTable.GetString2(330) And (Val(TipoSesso) = 1 Or Val(TipoSesso) = 4) Then
            ' The first separator takes priority. The second one is searched for only if the first
            ' is absent.
            p = InStr(1, Descrizione, StringTable.GetString2(17202))
            If p < 1 Then p = InStr(1, Descrizione, StringTable.GetString2(480))
            ' Example: with the separator at position 6 of an 11-character description, characters
            ' 1–5 become the initial part and characters 7–11 the final part.
            If p > 0 Then
                ParteIniziale = Trim(Mid(Descrizione, 1, p - 1))
                ParteFinale = Trim(Mid(Descrizione, p + 1, Len(Descrizione)))
            Else
                ' ParteFinale is left unset here. Padding and trimming turn it into an empty
                ' string, so the final-part error is added.
                ParteIniziale = Descrizione
            End If
            ' Padding to 60 and then cutting keeps at most 60 characters before trimming, so
            ' over-long text is truncated, never rejected.
            ParteIniziale = Trim(Mid(ParteIniziale & Space(60), 1, 60))
            ParteFinale = Trim(Mid(ParteFinale & Space(60), 1, 60))
            If ParteIniziale = "" Then
                ErrMsg = ErrMsg & StringTable.GetString2(389324)
            End If
            If ParteFinale = "" Then
                ErrMsg = ErrMsg & StringTable.GetString2(389380)
            End If
        Else
            ' Single-part rule: after truncation to 80 characters, the description must not be
            ' blank.
            s = Trim(Mid(Descrizione & Space(80), 1, 80))
            If s = "" Then
                ErrMsg = ErrMsg & StringTable.GetString2(389430)
            End If
        End If
        ControllaDenominazione = ErrMsg
    End Function


End Class
End Namespace
