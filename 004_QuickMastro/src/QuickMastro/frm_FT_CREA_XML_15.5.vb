' Builds a reduced invoice-data form and fills it from stored settings, then normalises what the
' user types into it. HideUnusedControls cuts the form down to five item columns and removes
' several tabs and frames. It also forces the private-subject option on, which is what makes
' ValidateUfficioAmm enforce its seven-character rule. LoadFormData reads settings through
' Apollo.ApolloAPI in passes, each opened by sx_Go, and copies them into the transmission and
' seller boxes and into shared _textValue fields. It sets _flag6 so that one block runs only on
' the first load. The handlers taking CancelEventArgs rewrite field text through UpperCaseCleaned
' or number formatting and never cancel the event.
Imports System.ComponentModel

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Since OptionSoggPrivato is forced on here, running this before ValidateUfficioAmm decides
    ''' whether that method's code-length rule applies at all.
    ''' </summary>
    Private Sub HideUnusedControls()

        ' Non deve esserci piu  Split IVA, campi lunghi e nuovi tag....

        LabelArrotondamento.Visible = False
        Me.txt_DatiGen_Arrotonda.Visible = False

        Me.txt_CedPre_Telefono.Visible = False

        Me.txt_CedPre_Email.Visible = False
        Me.txt_CedPre_FAX.Visible = False

        _Label8_Tel_Cedente.Visible = False
        _Label8_Email_Ced.Visible = False
        _Label8_Fax_Ced.Visible = False
        Me.Label_Rif_CED.Visible = False
        Me.txt_CedPre_RifAmministraz.Visible = False

        Me.LabelBollo.Visible = False
        Me.txt_DatiGen_ImpBollo.Visible = False

        Me.OptionPA.Visible = False
        ' Checking the private-subject option makes every later ValidateUfficioAmm call enforce
        ' the seven-character code.
        Me.OptionSoggPrivato.Checked = True

        ' Attenzione nasconde anche i campi relativi alla emissione/invio
        ssTabFatture.TabPages.Remove(_ssTabFatture_Pagamento)
        ssTabFatture.TabPages.Remove(_ssTabFatture_DatiOrdContratti)
        ssTabFatture.TabPages.Remove(_ssTabFatture_Trasporto)

        Me.frameAnnotazioniCausale.Visible = False

        Me.FrameFattPrinc.Visible = False

        Me.FrameRitenuta.Visible = False

        Me.FrameCassaPrev.Visible = False

        Me.chkShowDatiDDT.Visible = False

        Me.chkShowScontoMagg.Visible = False

        Me.FrameTrasmittente.Visible = False

        ' These are cleared here, but LoadFormData writes the stored phone and e-mail back into
        ' these hidden boxes, so the final values depend on which method runs last.
        Me.txt_DatiTrasm_TrasmTel.Text = ""
        Me.txt_DatiTrasm_TrasmEmail.Text = ""


        ' The list is rebuilt from scratch: index 0 is an empty entry and the four string-table
        ' texts follow at indices 1 to 4.
        With Me.cmb_TipoDocumento
            .Items.Clear()
            .Items.Add("")
            .Items.Add(Resources2.StringTable.GetString2(886052))
            .Items.Add(Resources2.StringTable.GetString2(904344))
            .Items.Add(Resources2.StringTable.GetString2(869812))
            .Items.Add(Resources2.StringTable.GetString2(904398))
        End With

        With Me.flexIVA

            .set_ColHidden(2, True)                      ' Tassativamente escluso (fatt. Estero ...)
            .set_ColHidden(3, True)                      ' No reverse charge
            .set_ColHidden(6, True)                      ' No split IVA....
        End With

        With Me.flexLinee

            ' Only column 18 is renamed; it is one of the five columns left visible below.
            .HeaderTextValue(18, Resources2.StringTable.GetString2(900300))

            ' Every column is hidden first and the five wanted ones are shown again, so any column
            ' beyond these five stays hidden whatever Cols is.
            For shRig As Integer = 0 To .Cols - 1
                .set_ColHidden(shRig, True)
            Next

            .set_ColHidden(0, False) ' cod articolo
            .set_ColHidden(2, False) ' descrizione
            .set_ColHidden(8, False) ' quantita
            .set_ColHidden(9, False) ' prezzo 
            .set_ColHidden(18, False) ' iva 

        End With

    End Sub

    ''' <summary>
    ''' Reads settings in passes and copies them into the form, the _textValue fields and
    ''' _registerNumber. The passes are sx_Go(1), sx_Go(2), sx_Go(3) on the first load only, and
    ''' then sx_Go(conn). Boxes filled here can later be rewritten by the validation handlers.
    ''' </summary>
    Private Sub LoadFormData(ByVal conn As Short)

        Dim Valore As Integer
        Dim CustomCodContattoArticoliInXML As String
        Dim CustomCognomeCedPrestPA As String
        Dim CustomCodPaeseCedPrestPA As String
        Dim CustomIndirCedPrestPA As String
        Dim CustomNumCivCedPrestPA As String
        Dim CustomComuneCedPrestPA As String
        Dim CustomCapCedPrestPA As String
        Dim extraSetting1 As String
        Dim extraSetting2 As String
        Dim extraSetting3 As String
        Dim CustomTrasmTel As String
        Dim CustomTrasmEmail As String
        Dim CustomAziendaFattura As String
        Dim extraSetting4 As String
        Dim extraSetting5 As String
        Dim extraSetting6 As String
        Dim extraSetting7 As String
        Dim CustomDenRegImp As String
        Dim CustomNumRegImp As String
        Dim extraSetting8 As String
        Dim extraSetting9 As String
        Dim extraSetting10 As String
        Dim CustomSocioUnico As String
        Dim CustomInLiquidaz As String
        Dim Custom_RegimeFiscale As String
        Dim CustomTipoCassaPrev As String
        Dim GestioneBollo As String
        Dim indiceCassaPrev As String
        Dim customNome As String
        Dim CustomCapitaleSocCedPrestPA1 As String
        Dim CognomeCedPrestPA As String
        Dim nomeCedPrestPA As String

        ' The caller's conn is kept for the rest of the form and is also the source chosen for the
        ' last read pass below.
        _registerNumber = conn
        Global.Data.BatchRunner.RunUnorderedBatch("", True)

        ' Each sx_GetString reads from whatever sx_Go last selected. The order 1, 2, optionally 3,
        ' then conn, then sx_Close must stay as it is for each group of values to keep coming from
        ' the same source.
        Call Apollo.ApolloAPI.sx_Go(1)

        CustomCodContattoArticoliInXML = Trim(Apollo.ApolloAPI.sx_GetString("Settings.ContoSost.CodiceArticoliSeparati"))
        ' Only the exact trimmed text "Si" checks the option; any other value, including empty,
        ' unchecks it.
        If CustomCodContattoArticoliInXML = "Si" Then
            Me.RB_CodContoArticoliInXML.Checked = True
        Else
            Me.RB_CodContoArticoliInXML.Checked = False
        End If

        CustomCognomeCedPrestPA = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)))
        ' Stored uppercased and cleaned. It feeds both txt_DatiTrasm_IdUni and
        ' txt_CedPre_CodFiscale later, and an empty result makes IdUni fall back to _textValue2.
        _textValue1 = UpperCaseCleaned(Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080))))
        CustomCodPaeseCedPrestPA = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174250)))
        _textValue2 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)))
        CustomIndirCedPrestPA = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)))
        CustomNumCivCedPrestPA = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94020)))
        CustomComuneCedPrestPA = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)))
        CustomCapCedPrestPA = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)))
        extraSetting1 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104120)))
        extraSetting2 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104130)))
        extraSetting3 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104140)))
        CustomTrasmTel = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(154096)))
        CustomTrasmEmail = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127638)))
        CustomAziendaFattura = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251364)))
        _textValue3 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251364)))
        extraSetting4 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174328)))
        extraSetting5 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174336)))
        extraSetting6 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174346)))
        extraSetting7 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174356)))
        CustomDenRegImp = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174268)))
        CustomNumRegImp = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251374)))
        extraSetting8 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251384)))
        extraSetting9 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251402)))
        extraSetting10 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251426)))
        CustomSocioUnico = Trim(Apollo.ApolloAPI.sx_GetString("Settings.XmlRitGrav6.CausalePagamentoRitenuta"))
        CustomInLiquidaz = Trim(Apollo.ApolloAPI.sx_GetString("Settings.XmlRitGrav6.DenominazioneRitenuta"))
        _textValue67 = Trim(Apollo.ApolloAPI.sx_GetString("Settings.DatiCedente.CodiceProvinciaUffREA"))

        ' Both checkboxes are reset before testing, so a reload with a value other than "Si"
        ' clears an earlier check.
        Me.chk_CedPre_SocioUnico.CheckState = CheckState.Unchecked

        If CustomSocioUnico = "Si" Then
            Me.chk_CedPre_SocioUnico.CheckState = CheckState.Checked
        End If

        Me.chk_CedPre_InLiquidaz.CheckState = CheckState.Unchecked

        If CustomInLiquidaz = "Si" Then
            Me.chk_CedPre_InLiquidaz.CheckState = CheckState.Checked
        End If

        Custom_RegimeFiscale = Trim(Apollo.ApolloAPI.sx_GetString("Settings.NodiDatiTrasmissione.Codice_RegimeFiscale"))
        CustomTipoCassaPrev = Trim(Apollo.ApolloAPI.sx_GetString("ChiavePagBuoniServOmaggioCassa"))
        GestioneBollo = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(885422)))

        ' An empty setting leaves cell (0,0) of flexDatiRitenute as it was.
        If GestioneBollo <> "" Then

            flexDatiRitenute.TextMatrix(0, 0) = GestioneBollo

        End If

        indiceCassaPrev = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(885444)))

        ' Val gives 0 for empty or non-numeric text such as "" or "abc", so the string-table
        ' default is used instead. A value like " 2x" gives 2 and selects _textArray3(2). The
        ' index must lie within _textArray3's bounds.
        If Val(indiceCassaPrev) = 0 Then
            indiceCassaPrev = Resources2.StringTable.GetString2(16796)
        End If

        ' Cell (0,3) is written only when the chosen array entry has non-blank text.
        If _textArray3(CInt(Val(indiceCassaPrev))).Trim() <> "" Then

            flexDatiRitenute.TextMatrix(0, 3) = _textArray3(CInt(Val(indiceCassaPrev)))

        End If


        Call Apollo.ApolloAPI.sx_Go(2)

        If Trim(Apollo.ApolloAPI.sx_GetString("Settings.ContoSost.CodiceArticoliSeparati")) = "Si" Then
            Me.RB_CodArticoliInXML.Checked = True
        Else
            Me.RB_CodArticoliInXML.Checked = False
        End If


        _textValue68 = Trim(Apollo.ApolloAPI.sx_GetString("Settings.DatiCedente.CodiceProvinciaUffREA"))
        customNome = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)))
        CustomCapitaleSocCedPrestPA1 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251538)))
        CustomCapitaleSocCedPrestPA1 = AmountTools.AppHelpers.NormalizeNumericText(CustomCapitaleSocCedPrestPA1)

        ' _flag6 stays False only until the end of the first call, so this pass and the
        ' chkAccorpaDescrizioni setting happen once. Later reloads keep whatever the user chose.
        If Not _flag6 Then
            Call Apollo.ApolloAPI.sx_Go(3)
            ' The test is inverted: any value other than the string-table text, including empty,
            ' checks the box.
            If Trim(Apollo.ApolloAPI.sx_GetString("Settings.ContoSost.CodiceArticoliSeparati")) <> Resources2.StringTable.GetString2(360) Then
                Me.chkAccorpaDescrizioni.Checked = True
            Else
                Me.chkAccorpaDescrizioni.Checked = False
            End If
        End If

        ' The last pass reads from the caller's source. After sx_Close, this method makes no
        ' further sx_GetString call.
        Call Apollo.ApolloAPI.sx_Go(conn)
        _textValue61 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270)))
        _textValue63 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280)))
        _textValue64 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93878)))
        _textValue62 = CodeValues.DataHelper.DecodeField(Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258))))
        _textValue60 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85588)))
        Call Apollo.ApolloAPI.sx_Close()

        ' Items are matched on their first four characters, and appending four spaces keeps
        ' Substring(0, 4) from failing on shorter items. For example, an item starting "RF01"
        ' matches a setting of "RF01". The first match wins, and if none matches the current
        ' selection is kept.
        If Custom_RegimeFiscale <> "" Then
            For Valore = 0 To cmb_DatiTrasm_RegimeFiscale.Items.Count - 1
                Dim sWork As String = cmb_DatiTrasm_RegimeFiscale.Items(Valore).ToString
                If (sWork & Space(4)).Substring(0, 4) = Custom_RegimeFiscale Then
                    Me.cmb_DatiTrasm_RegimeFiscale.SelectedIndex = Valore
                    Exit For
                End If
            Next
        End If

        ' Uses the same four-character prefix match as above, on the other combo.
        If CustomTipoCassaPrev <> "" Then
            For Valore = 0 To Me.cmb_DatiGen_TipoCassaPrev.Items.Count - 1
                Dim sWork As String = cmb_DatiGen_TipoCassaPrev.Items(Valore).ToString
                If (sWork & Space(4)).Substring(0, 4) = CustomTipoCassaPrev Then
                    Me.cmb_DatiGen_TipoCassaPrev.SelectedIndex = Valore
                    Exit For
                End If
            Next
        End If


        ' The progressive number is reset to "00001" on every load.
        Me.txt_DatiTrasm_Progressivo.Text = "00001"

        Me.txt_DatiTrasm_CodicePaese.Text = CustomCodPaeseCedPrestPA

        ' An empty stored country code falls back to "IT".
        If Trim(Me.txt_DatiTrasm_CodicePaese.Text) = "" Then
            Me.txt_DatiTrasm_CodicePaese.Text = "IT"
        End If

        Me.txt_DatiTrasm_IdUni.Text = _textValue1


        ' When the cleaned code is empty the box takes _textValue2 instead, which is trimmed but
        ' not uppercased or cleaned.
        If _textValue1 = "" Then
            Me.txt_DatiTrasm_IdUni.Text = _textValue2


        End If

        Me.txt_DatiTrasm_TrasmTel.Text = CustomTrasmTel
        Me.txt_DatiTrasm_TrasmEmail.Text = CustomTrasmEmail

        ' Two string-table values choose the person layout, with surname and first name in
        ' separate boxes; any other value uses a single denomination. _textValue65 receives the
        ' name form used in each branch.
        If CustomAziendaFattura = Resources2.StringTable.GetString2(44972) Or CustomAziendaFattura = Resources2.StringTable.GetString2(45960) Then

            CognomeCedPrestPA = CustomCognomeCedPrestPA
            nomeCedPrestPA = customNome

            ' With no first name, the surname alone goes into the denomination and the person
            ' boxes are cleared. For example, surname "ALFA" with name "BETA" gives _textValue65 =
            ' "ALFA BETA", while an empty name gives "ALFA".
            If Trim(nomeCedPrestPA) = "" Then
                Me.txt_CedPre_DenominazContrib.Text = CustomCognomeCedPrestPA
                Me.txt_CedPre_CognomeContrib.Text = ""
                Me.txt_CedPre_NomeContrib.Text = ""
                _textValue65 = Trim(CognomeCedPrestPA)
            Else
                Me.txt_CedPre_CognomeContrib.Text = CognomeCedPrestPA
                Me.txt_CedPre_NomeContrib.Text = nomeCedPrestPA
                _textValue65 = Trim(CognomeCedPrestPA) & " " & Trim(nomeCedPrestPA)
            End If

        Else

            Me.txt_CedPre_DenominazContrib.Text = CustomCognomeCedPrestPA

            ' For two further values the first name is appended and the whole is trimmed, so an
            ' empty name leaves no trailing space. _textValue65 still keeps only the surname.
            If CustomAziendaFattura = Resources2.StringTable.GetString2(45954) Or CustomAziendaFattura = Resources2.StringTable.GetString2(16802) Then

                Me.txt_CedPre_DenominazContrib.Text = Trim(Trim(CustomCognomeCedPrestPA) & " " & customNome)
            End If

            _textValue65 = CustomCognomeCedPrestPA

        End If

        ' An empty postal code is replaced by a string-table default before it is copied into the
        ' box.
        If Trim(CustomCapCedPrestPA) = "" Then
            CustomCapCedPrestPA = Resources2.StringTable.GetString2(894)
        End If

        Me.txt_CedPre_CodFiscale.Text = _textValue1
        Me.txt_CedPre_CodId.Text = _textValue2
        Me.txt_CedPre_NumREA.Text = CustomNumRegImp
        Me.txt_CedPre_CapitaleSociale.Text = CustomCapitaleSocCedPrestPA1

        ' Both province boxes get the same value. The REA one is cleared below when no REA number
        ' is present, so this assignment must come first.
        Me.txt_CedPre_ProvREA.Text = CustomDenRegImp
        Me.txt_CedPre_Prov.Text = CustomDenRegImp

        Me.txt_CedPre_Nazione.Text = CustomCodPaeseCedPrestPA

        Me.txt_CedPre_Indirizzo.Text = CustomIndirCedPrestPA

        Me.txt_CedPre_NumCivico.Text = CustomNumCivCedPrestPA

        Me.txt_CedPre_Comune.Text = CustomComuneCedPrestPA
        Me.txt_CedPre_CAP.Text = CustomCapCedPrestPA

        ' For example, a NumREA of "  " empties ProvREA while Prov keeps its value.
        If Trim(Me.txt_CedPre_NumREA.Text) = "" Then
            Me.txt_CedPre_ProvREA.Text = ""
        End If

        ' This method never sets txt_CedPre_IdPaese, so it keeps its current text and only an
        ' empty one becomes "IT".
        If Trim(Me.txt_CedPre_IdPaese.Text) = "" Then
            Me.txt_CedPre_IdPaese.Text = "IT"


        End If
        If Trim(Me.txt_CedPre_Nazione.Text) = "" Then
            Me.txt_CedPre_Nazione.Text = "IT"


        End If

        ' Marks the first load as done, so the sx_Go(3) block is skipped from now on.
        _flag6 = True

    End Sub

    ''' <summary>
    ''' Text is uppercased before CleanText, so CleanText always sees uppercase input. Used both
    ''' when loading the fiscal code and by the UpperCase handlers below.
    ''' </summary>
    Private Function UpperCaseCleaned(ByVal ArgOriginale As String) As String
        Dim Argomento As String

        Argomento = UCase(ArgOriginale)
        Argomento = AmountTools.AppHelpers.CleanText(Argomento)
        UpperCaseCleaned = Argomento


    End Function

    ''' <summary>
    ''' Cancel is copied out and written back unchanged, so this handler never cancels. Its only
    ''' effect is the rewrite done by ValidateUfficioAmm, and ValidateOnFormClosingAgain has the
    ''' same body.
    ''' </summary>
    Private Sub ValidateOnFormClosing(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        ValidateUfficioAmm()

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub ValidateOnFormClosingAgain(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        ValidateUfficioAmm()

        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Acts only while OptionSoggPrivato is checked. A blank code, or one whose length is not
    ''' exactly 7, is silently replaced by a string-table value: "ABC12" (5 characters) is replaced,
    ''' while "ABCDEFG" is kept. Len counts the untrimmed text, so leading or trailing spaces count
    ''' toward the seven.
    ''' </summary>
    Private Sub ValidateUfficioAmm()

        If Me.OptionSoggPrivato.Checked Then
            If Trim(Me.cmb_DatiTrasm_CodUfficioAmm.Text) = "" Or Not (Len(Me.cmb_DatiTrasm_CodUfficioAmm.Text) = 7) Then
                Me.cmb_DatiTrasm_CodUfficioAmm.Text = Resources2.StringTable.GetString2(30486)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Val reads digits up to the first character it cannot parse, so "", "abc" and "0,00" all give
    ''' 0 and empty the box. A non-zero value is reformatted through
    ''' AmountTools.AppHelpers.FormatNumber, and the event is never cancelled.
    ''' </summary>
    Private Sub ValidateCapitaleSociale(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        If Val(Trim(Me.txt_CedPre_CapitaleSociale.Text)) = 0 Then
            Me.txt_CedPre_CapitaleSociale.Text = ""
        End If

        If Trim(Me.txt_CedPre_CapitaleSociale.Text) <> "" Then
            Me.txt_CedPre_CapitaleSociale.Text = AmountTools.AppHelpers.FormatNumber(Me.txt_CedPre_CapitaleSociale.Text)
        End If

        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' This handler and each one below rewrite a single seller text box through UpperCaseCleaned
    ''' and pass Cancel back unchanged, so none of them ever cancels the event.
    ''' </summary>
    Private Sub UpperCaseCodFiscale(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        Me.txt_CedPre_CodFiscale.Text = UpperCaseCleaned(Me.txt_CedPre_CodFiscale.Text)

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub UpperCaseCognome(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        Me.txt_CedPre_CognomeContrib.Text = UpperCaseCleaned(Me.txt_CedPre_CognomeContrib.Text)

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub UpperCaseComune(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        Me.txt_CedPre_Comune.Text = UpperCaseCleaned(Me.txt_CedPre_Comune.Text)

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub UpperCaseDenominazione(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        Me.txt_CedPre_DenominazContrib.Text = UpperCaseCleaned(Me.txt_CedPre_DenominazContrib.Text)

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub UpperCaseIdPaese(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        Me.txt_CedPre_IdPaese.Text = UpperCaseCleaned(Me.txt_CedPre_IdPaese.Text)

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub UpperCaseIndirizzo(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        Me.txt_CedPre_Indirizzo.Text = UpperCaseCleaned(Me.txt_CedPre_Indirizzo.Text)

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub UpperCaseNazione(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        Me.txt_CedPre_Nazione.Text = UpperCaseCleaned(Me.txt_CedPre_Nazione.Text)

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub UpperCaseNome(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel

        Me.txt_CedPre_NomeContrib.Text = UpperCaseCleaned(Me.txt_CedPre_NomeContrib.Text)

        eventArgs.Cancel = Cancel
    End Sub

End Class
End Namespace
