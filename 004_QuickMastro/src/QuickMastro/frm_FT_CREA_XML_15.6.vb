' A partial form class whose handlers clean up text boxes as the user leaves them. They uppercase
' text fields through UpperCaseCleaned, reformat optional amounts with FormatNumber, rewrite dates
' in fixed layouts and cut counters down to whole numbers. The VAT rate handler opens the
' frm_ListaIVA picker, reads the chosen rate's nature from the indexed table, reformats the rate
' and then calls BuildInvoiceRows. The fields _textValue7 to _textValue17 carry the extra customer
' data shared with frm_FT_EXTRACESS_XML, and UpdateFrameVisibility reads those and other
' _textValue fields to decide which frames appear.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' None of the handlers here sets e.Cancel, so leaving a box is never blocked. This one only
    ''' replaces the text with UpperCaseCleaned's result, as do the other Validate handlers below.
    ''' </summary>
    Private Sub ValidateCedentePreProv(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_CedPre_Prov.Text = UpperCaseCleaned(txt_CedPre_Prov.Text)
    End Sub

    Private Sub ValidateCedentePreProvRea(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_CedPre_ProvREA.Text = UpperCaseCleaned(txt_CedPre_ProvREA.Text)
    End Sub

    Private Sub ValidateCessCodiceFiscale(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_Cess_CodFiscale.Text = UpperCaseCleaned(txt_Cess_CodFiscale.Text)
    End Sub

    Private Sub ValidateCessCodicePaese(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_Cess_CodPaese.Text = UpperCaseCleaned(txt_Cess_CodPaese.Text)
    End Sub

    Private Sub ValidateCessCognome(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_Cess_Cognome.Text = UpperCaseCleaned(txt_Cess_Cognome.Text)
    End Sub

    Private Sub ValidateCessComune(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_Cess_Comune.Text = UpperCaseCleaned(txt_Cess_Comune.Text)
    End Sub

    Private Sub ValidateCessDenominazione(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_Cess_Denominaz.Text = UpperCaseCleaned(txt_Cess_Denominaz.Text)
    End Sub

    Private Sub ValidateCessIndirizzo(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_Cess_Indirizzo.Text = UpperCaseCleaned(txt_Cess_Indirizzo.Text)
    End Sub

    Private Sub ValidateCessNazione(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_Cess_Nazione.Text = UpperCaseCleaned(txt_Cess_Nazione.Text)
    End Sub

    Private Sub ValidateCessNome(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_Cess_Nome.Text = UpperCaseCleaned(txt_Cess_Nome.Text)
    End Sub

    Private Sub ValidateCessProvincia(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_Cess_Prov.Text = UpperCaseCleaned(txt_Cess_Prov.Text)
    End Sub

    Private Sub FormatDatiGenAliqContrib(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' A blank box is left untouched, so FormatNumber runs only on text the user actually
        ' typed.
        If Trim$(txt_DatiGen_AliqContrib.Text) <> "" Then 'Campo non obbligatorio
            txt_DatiGen_AliqContrib.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiGen_AliqContrib.Text)
        End If
    End Sub

    ''' <summary>
    ''' The steps run in order: pick a rate, write it back, read its nature, reformat the rate,
    ''' rebuild the rows. The nature box is filled only when the seek finds the code. If the seek
    ''' misses, the box keeps its previous value.
    ''' </summary>
    Private Sub LookupAliquotaIva(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Trim$(txt_DatiGen_AliqIVACon.Text) <> "" Then 'Campo non obbligatorio

            Dim AliquotaTrovata As Object

            AliquotaTrovata = SelectIvaRate(txt_DatiGen_AliqIVACon.Text)
            txt_DatiGen_AliqIVACon.Text = AliquotaTrovata

            ' This open is paired with sx_Close below, and the order, seek and read in between run
            ' while it is open.
            Call Data.BatchRunner.OpenReportDateColumnTable("", True)

            ' The order is set on the tag built from MASTRO_IVA and ANAGRAFICA_IVA_ALI_NUMERO, so
            ' sx_Seek matches the rate code and not some other key.
            Call sx_SetOrder(sx_TagArea(MASTRO_IVA & ANAGRAFICA_IVA_ALI_NUMERO))
            If sx_Seek(CStr(AliquotaTrovata)) Then
                txt_DatiGen_NaturaAliqIVA.Text = Trim(sx_GetString(MASTRO_IVA & ANAGRAFICA_IVA_ALI_NATURA))
            End If
            sx_Close()


            ' Val returns 0 for a zero rate and also for text that does not start with a number
            ' (e.g. "abc"), and both get NO_SOGGETTO_IVA. Any other value is formatted with
            ' NO_SOGGETTO_IVA as the format string and then passed through SwapCharacterPairs.
            If Val(txt_DatiGen_AliqIVACon.Text) = 0 Then
                txt_DatiGen_AliqIVACon.Text = NO_SOGGETTO_IVA
            Else
                txt_DatiGen_AliqIVACon.Text = Formatting.AmountFormatter.SwapCharacterPairs(Val(txt_DatiGen_AliqIVACon.Text).ToString(NO_SOGGETTO_IVA))
            End If

            ' The rows are rebuilt last, so they see both the new rate and its nature.
            Call BuildInvoiceRows()

        End If
    End Sub

    ''' <summary>
    ''' Each "°" is turned into a space and the result is trimmed, so "22°" is passed to the picker
    ''' as "22". The dialog opens only if Analisi_Lista leaves arrivo equal to MASTRO_IVA. Either
    ''' way, the result is whatever Index_IVA holds afterwards.
    ''' </summary>
    Private Function SelectIvaRate(valore As String) As String

        Dim a_z As Object

        Dim abc As String

        a_z = valore

        abc = Replace$(a_z, "°", " ")

        frm_ListaIVA.Tornare_Alla_Struttura_Anagrafica = False
        frm_ListaIVA.Index_IVA = Trim$(abc)
        frm_ListaIVA.arrivo = MASTRO_IVA
        Call frm_ListaIVA.Analisi_Lista()
        If frm_ListaIVA.arrivo = MASTRO_IVA Then
            frm_ListaIVA.ShowDialog(Me)
        End If

        SelectIvaRate = frm_ListaIVA.Index_IVA

        ' Index_IVA has already been copied into the return value before the picker is closed.
        frm_ListaIVA.Close()

    End Function

    Private Sub FormatDatiGenArrotonda(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Trim$(txt_DatiGen_Arrotonda.Text) <> "" Then 'Campo non obbligatorio
            txt_DatiGen_Arrotonda.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiGen_Arrotonda.Text)
        End If
    End Sub

    Private Sub ValidateDatiGenCausale(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_DatiGen_Causale.Text = UpperCaseCleaned(txt_DatiGen_Causale.Text)
    End Sub

    ''' <summary>
    ''' Day and month are each formatted with DEF_STR_SINGLE_NUM_FORMAT and the year with
    ''' DEF_STR_LONG_YEAR_FORMAT, then joined with literal "/" characters. IsDate and CDate parse
    ''' using the current culture. A blank box is left as is.
    ''' </summary>
    Private Sub FormatDataDocumento(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim mydatatmp As String = ""
        Dim ITpl As String = ""
        Dim Adate As DateTime

        ITpl = Trim$(txt_DatiGen_DataDoc.Text)
        If ITpl <> "" Then
            If IsDate(ITpl) Then
                Adate = CDate(ITpl)
                mydatatmp = Adate.Day.ToString(DEF_STR_SINGLE_NUM_FORMAT) & "/" & Adate.Month.ToString(DEF_STR_SINGLE_NUM_FORMAT) & "/" & Adate.Year.ToString(DEF_STR_LONG_YEAR_FORMAT)
            Else
                ' Text that is not a date clears the box, so an unparsable date never stays in the
                ' field.
                mydatatmp = ""
            End If

            txt_DatiGen_DataDoc.Text = mydatatmp
        End If
    End Sub

    Private Sub FormatDataFTPrincipale(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim ITpl As String
        Dim mydatatmp As String

        ITpl = Trim$(txt_DatiGen_DataFTPrinc.Text)
        If ITpl <> "" Then
            If IsDate(ITpl) Then
                ' CDate reads any layout that IsDate accepts, and the result is written back
                ' as DEF_STR_DATE_FORMAT.
                mydatatmp = CDate(ITpl).ToString(DEF_STR_DATE_FORMAT)
            Else
                mydatatmp = ""
            End If

            txt_DatiGen_DataFTPrinc.Text = mydatatmp

        End If
    End Sub

    Private Sub FormatDatiGenImpBollo(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Trim$(txt_DatiGen_ImpBollo.Text) <> "" Then 'Campo non obbligatorio
            txt_DatiGen_ImpBollo.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiGen_ImpBollo.Text)
        End If
    End Sub

    Private Sub FormatDatiGenImpContrib(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Trim$(txt_DatiGen_ImpContrib.Text) <> "" Then 'Campo non obbligatorio
            txt_DatiGen_ImpContrib.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiGen_ImpContrib.Text)
        End If
        ' BuildInvoiceRows runs even when the box is blank, so clearing the amount also refreshes
        ' the rows.
        Call BuildInvoiceRows()
    End Sub

    Private Sub FormatDatiGenImponibContrib(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Trim$(txt_DatiGen_ImponibContrib.Text) <> "" Then 'Campo non obbligatorio
            txt_DatiGen_ImponibContrib.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiGen_ImponibContrib.Text)
        End If
    End Sub

    ''' <summary>
    ''' This is the only handler in this file with a Handles clause. Editing the nature box rebuilds
    ''' the rows directly.
    ''' </summary>
    Private Sub RecalculateTotalsOnValidate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DatiGen_NaturaAliqIVA.Validating
        Call BuildInvoiceRows()
    End Sub

    Private Sub FormatDatiGenRifFaseSAL(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Trim$(txt_DatiGen_RifFaseSAL.Text) <> "" Then
            ' Val stops at the first character it cannot read and uses "." as the decimal point,
            ' and Int drops the fraction. For example "3.7" becomes 3, and "3,7" also gives 3. Str
            ' puts a leading space before non-negative numbers, giving " 3", and that space is not
            ' trimmed here.
            txt_DatiGen_RifFaseSAL.Text = Str(Int(Val(txt_DatiGen_RifFaseSAL.Text)))
        End If
    End Sub

    Private Sub FormatDatiGenTotale(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Trim$(txt_DatiGen_Totale.Text) <> "" Then 'Campo non obbligatorio
            txt_DatiGen_Totale.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiGen_Totale.Text)
        End If
    End Sub

    Private Sub FormatDataImmatricolazione(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim mydatatmp As Object

        Dim ITpl As Object

        ITpl = Trim$(txt_DatiVeicoli_DataImm.Text)
        If ITpl <> "" Then
            If IsDate(ITpl) Then
                ' A valid date is rewritten in the AAAAMMGG layout, and anything else clears the
                ' box.
                mydatatmp = CDate(ITpl).ToString(AAAAMMGG)
            Else
                mydatatmp = ""
            End If

            txt_DatiVeicoli_DataImm.Text = mydatatmp
        End If
    End Sub

    Private Sub FormatTotPercorso(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim ITpl As Object

        ITpl = Trim$(txt_DatiVeicoli_TotPercorso.Text)
        If ITpl <> "" Then
            ' Trim removes the space that Str adds. For example "120.9 km" reads as 120.9, Int
            ' makes it 120, and the box gets "120".
            txt_DatiVeicoli_TotPercorso.Text = Trim$(Str(Int(Val(ITpl))))
        End If
    End Sub

    Private Sub ValidateDatiTrasmCodicePaese(sender As Object, e As System.ComponentModel.CancelEventArgs)
        txt_DatiTrasm_CodicePaese.Text = UpperCaseCleaned(txt_DatiTrasm_CodicePaese.Text)
    End Sub

    ''' <summary>
    ''' All six frames are hidden first, so a frame whose fields were all emptied hides again. Each
    ''' frame then shows if any one of the fields it checks is not blank after trimming. Only the
    ''' listed fields count: for example, a value only in _textValue8 does not show
    ''' FrameStabileOrgCessionario.
    ''' </summary>
    Private Sub UpdateFrameVisibility()

        FrameDatiTrasporto.Visible = False
        FrameStabileOrgCessionario.Visible = False
        FrameRappFiscaleCessionario.Visible = False
        FrameRappFiscaleCedente.Visible = False
        FrameStabileOrgCedente.Visible = False
        FrameSoggEmittente.Visible = False

        If Trim(_textValue26) <> "" Or Trim(_textValue27) <> "" Or Trim(_textValue28) <> "" Then
            FrameRappFiscaleCedente.Visible = True
        End If
        If Trim(_textValue18) <> "" Or Trim(_textValue21) <> "" Or Trim(_textValue22) <> "" Then
            FrameStabileOrgCedente.Visible = True
        End If
        If Trim(_textValue14) <> "" Or Trim(_textValue15) <> "" Or Trim(_textValue16) <> "" Then
            FrameRappFiscaleCessionario.Visible = True
        End If
        If Trim(_textValue7) <> "" Or Trim(_textValue10) <> "" Or Trim(_textValue11) <> "" Then
            FrameStabileOrgCessionario.Visible = True
        End If
        If Trim(_textValue32) <> "" Or Trim(_textValue33) <> "" Or Trim(_textValue34) <> "" Then
            FrameSoggEmittente.Visible = True
        End If

        ' The transport frame is the only one that checks four fields.
        If Trim(_textValue37) <> "" Or Trim(_textValue38) <> "" Or Trim(_textValue39) <> "" Or Trim(_textValue40) <> "" Then
            FrameDatiTrasporto.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' The eleven fields are copied from frm_FT_EXTRACESS_XML into _textValue7 to _textValue17.
    ''' Then the two summary boxes are built and frame visibility is recomputed from the new values.
    ''' </summary>
    Private Sub LoadCessionarioFromExtracess()

        With frm_FT_EXTRACESS_XML

            _textValue7 = .txt_StabOrg_Indirizzo.Text
            _textValue8 = .txt_StabOrg_NumCivico.Text
            _textValue9 = .txt_StabOrg_CAP.Text
            _textValue10 = .txt_StabOrg_Comune.Text
            _textValue11 = .txt_StabOrg_Prov.Text
            _textValue12 = .txt_StabOrg_Nazione.Text

            _textValue13 = .txt_RappFisc_CodPaese.Text
            _textValue14 = .txt_RappFisc_CodId.Text
            _textValue15 = .txt_RappFisc_Denominaz.Text
            _textValue16 = .txt_RappFisc_Cognome.Text
            _textValue17 = .txt_RappFisc_Nome.Text

        End With

        ' Parts A, B, C, D, E and F give "A B,C D E,F". Blank parts leave their spaces and commas
        ' in place, so an empty address still shows separators.
        txtStabileOrganizzazioneCess.Text = _textValue7 & " " & _textValue8 & "," & _textValue9 & " " & _textValue10 & " " & _textValue11 & "," & _textValue12
        ' With code X, identifier Y, name N, surname S and first name F, the result is "Cod.
        ' Stato: X ; Id.Fiscale: Y,N,S F".
        txtRappresentanteFiscaleCess.Text = "Cod. Stato: " & _textValue13 & " ; Id.Fiscale: " & _textValue14 & "," & _textValue15 & "," & _textValue16 & " " & _textValue17

        ' Visibility is recomputed only after the fields have been reloaded, so it reflects the
        ' values just copied.
        Call UpdateFrameVisibility()

    End Sub

    ''' <summary>
    ''' Writes the same eleven fields back in the opposite direction from
    ''' LoadCessionarioFromExtracess. It does not touch the summary boxes or frame visibility.
    ''' </summary>
    Private Sub SaveCessionarioToExtracess()

        With frm_FT_EXTRACESS_XML
            .txt_StabOrg_Indirizzo.Text = _textValue7
            .txt_StabOrg_NumCivico.Text = _textValue8
            .txt_StabOrg_CAP.Text = _textValue9
            .txt_StabOrg_Comune.Text = _textValue10
            .txt_StabOrg_Prov.Text = _textValue11
            .txt_StabOrg_Nazione.Text = _textValue12
            .txt_RappFisc_CodPaese.Text = _textValue13
            .txt_RappFisc_CodId.Text = _textValue14
            .txt_RappFisc_Denominaz.Text = _textValue15
            .txt_RappFisc_Cognome.Text = _textValue16
            .txt_RappFisc_Nome.Text = _textValue17
        End With

    End Sub

End Class
End Namespace
