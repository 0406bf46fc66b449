' Loads the company settings form from several tables and copies many of the values into AppState,
' where other code reads them. The method opens each table through BatchRunner, moves the Apollo
' cursor with sx_GoTop or sx_Go, reads fields by name and then closes the table before the next
' one is opened. The main company table stays open from its open call until sx_CloseAll. Its
' records 1 and 2 supply company data, and its records 1 to 10 also supply the bank rows. The code
' keyed on AppState.BackupPath, LogPath, TempPath and SignatureText is looked up in a later table,
' so those values must be read first. The method ends by filling the combo boxes, choosing which
' frames the current user level sees, and calling PopulateGrid.
Imports Data
Imports CodeUtils
Imports Formatting
Imports CodeValues
Imports SessionState
Imports Resources2

Namespace AccountingTools
Partial Friend Class BankDetailsForm
    Inherits Form

    ''' <summary>
    ''' Reads every stored setting into the form's controls and mirrors most flags into AppState.
    ''' Each yes/no field sets its control and its AppState flag in both branches, so no value from
    ''' an earlier load is left behind. FrameRegMarg is the exception: it is hidden at the start and
    ''' only ever made visible here.
    ''' </summary>
    Private Sub LoadCompanyData()
        ' These locals are scratch values. Several are reused for unrelated fields: Wrk_PlafondSTR
        ' holds three different encoded fields in turn, Ritol_Provv_Zona holds the rate from
        ' record 1 and then from record 2, and TmpDescri holds each of the four lookup results.
        Dim Wrk_Codice As String
        Dim Prov_Payment As String
        Dim TmpDescri As String
        Dim WkRiga As Integer
        Dim Wrk_RegForfAge As String
        Dim TmpAllegaDescr As String
        Dim Wrk_AllegaDescr As String
        Dim Wrk_AgViaggi As String
        Dim Wrk_TipoIVA As String
        Dim WkSMTPAllegato As String
        Dim WkSMTPAllegatoFmt As String
        Dim WkTipoCassaPrev As String
        Dim WkTipoRegimeFiscale As String
        Dim Wrk_PswEmail As String
        Dim Wrk_RitAcconto As String
        Dim Wrk_AnnoSolare As String
        Dim Ritol_Provv_Zona As Decimal
        Dim Wrk_Plafond_Mobile As Decimal
        Dim Wrk_TipoPlafond As String
        Dim TmpImporto As Decimal
        Dim Wrk_PlafondSTR As String
        Dim Wrk_Plafond As String
        Dim Wrk_Descri As String
        Dim Wrk_Codice1 As String
        Dim Wrk_DitoOII As String
        Dim Wrk_ScrittRagSoc As String
        Dim Wrk_Rag_Soc As String
        Dim ScrAltriDati As String
        Dim Wrk_Condizionidirif As String
        Dim Wrk_CondizioniTr As String
        Dim Wrk_Attivo As String
        Dim old_Rag_Soc1 As String
        Dim WkC As Integer
        Dim TmpNumero As Integer
        Dim CreditoIVAPrecStr As Decimal
        Dim CreditoIVADiCostoStr As Decimal
        Dim Wrk_Ass_ASVI As Decimal
        Dim WkSMTPSSL As String

        ' FrameRegMarg starts hidden, and the margin-regime checks further down only ever set it
        ' visible. It therefore ends visible if any one of those four flags is set, and hidden
        ' otherwise.
        Me.FrameRegMarg.Visible = False
        Me.FramePswAzienda.Visible = False
        ' Each caption is a localized prefix followed by AppState.DefaultFileName. The two frames
        ' share the same prefix.
        Me.lblAccessoAzienda.Text = StringTable.GetString2(453096) & AppState.DefaultFileName
        Me.FramePswAzienda.Text = StringTable.GetString2(453186) & AppState.DefaultFileName
        Me.FrameAzienda.Text = StringTable.GetString2(453186) & AppState.DefaultFileName

        ' No table handle is passed to the Apollo calls. The cursor calls that follow work on
        ' whichever table this call leaves current, and only its first record is read.
        BatchRunner.ProcessFifthQueue("", True)
        Apollo.ApolloAPI.sx_GoTop()
        txtAliqIntIVA.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(389292))
        txtAliqAccontoIVA.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(389306))
        Apollo.ApolloAPI.sx_Close()

        ' In this table, record 1 supplies the stamp amounts and the block dates. Records 2 to 5
        ' each supply one description.
        BatchRunner.OpenReportAmountColumnTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        ' These two values are copied untrimmed, while the date fields below are trimmed.
        txtImportoBollo.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453218))
        txtLimiteBollo.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453232))
        txtDataBlockLibGio.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(129660)).Trim
        txtDataBlockCO.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(129682)).Trim
        _txtDataBlockFV_0.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453254)).Trim
        _txtDataBlockFV_1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453276)).Trim
        _txtDataBlockFV_2.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453298)).Trim
        _txtDataBlockFV_3.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453320)).Trim
        _txtDataBlockFA_0.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453342)).Trim
        _txtDataBlockFA_1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453364)).Trim
        _txtDataBlockFA_2.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453386)).Trim
        _txtDataBlockFA_3.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453408)).Trim
        ' The same field is read from records 2, 3, 4 and 5, so txtDeskReg1 to txtDeskReg4 map
        ' one-to-one onto those record numbers.
        Apollo.ApolloAPI.sx_Go(2)
        txtDeskReg1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264696)).Trim
        Apollo.ApolloAPI.sx_Go(3)
        txtDeskReg2.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264696)).Trim
        Apollo.ApolloAPI.sx_Go(4)
        txtDeskReg3.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264696)).Trim
        Apollo.ApolloAPI.sx_Go(5)
        txtDeskReg4.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(264696)).Trim
        Apollo.ApolloAPI.sx_Close()

        ' The four descriptions are copied into AppState from the text boxes after the table is
        ' closed, so other code can use them without reopening the table.
        AppState.OrderNote = txtDeskReg1.Text
        AppState.ShipmentNote = txtDeskReg2.Text
        AppState.DeliveryNote = txtDeskReg3.Text
        AppState.PackingNote = txtDeskReg4.Text

        BatchRunner.OpenReportCodeColumnTable("", True)
        ' The record used for the two credit amounts depends on the active company flag. A match
        ' selects record 1, and any other value selects record 3.
        If AppState.ActiveCompanyFlag = StringTable.GetString2(16796) Then
            Apollo.ApolloAPI.sx_Go(1)
        Else
            Apollo.ApolloAPI.sx_Go(3)
        End If

        ' sx_GetDouble returns a Double, which CDec converts to Decimal before formatting.
        CreditoIVAPrecStr = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(270480)))
        CreditoIVADiCostoStr = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(270498)))
        Apollo.ApolloAPI.sx_Close()

        ' Both amounts are shown with two decimals, so a stored 1500 is displayed with its
        ' fractional part as zero.
        txtCreditoIVAPrec.Text = AmountFormatter.FormatDecimal(CreditoIVAPrecStr, 2)
        txtCreditoDiCosto.Text = AmountFormatter.FormatDecimal(CreditoIVADiCostoStr, 2)

        old_Rag_Soc1 = AppState.ActiveCompanyFlag

        ' This table stays open until sx_CloseAll. Every cursor move and read from here down to
        ' the bank-row loop refers to it.
        BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)

        ' All four boxes and their AppState flags are cleared first. Afterwards, only the records
        ' whose field matches are switched on, and a missing or different value leaves them off.
        OssRegimeCheck1.CheckState = System.Windows.Forms.CheckState.Unchecked
        AppState.IsLandscape = False
        OssRegimeCheck2.CheckState = System.Windows.Forms.CheckState.Unchecked
        AppState.ShowPageNumbers = False
        OssRegimeCheck3.CheckState = System.Windows.Forms.CheckState.Unchecked
        AppState.ShowLogo = False
        OssRegimeCheckBox4.CheckState = System.Windows.Forms.CheckState.Unchecked
        AppState.ShowDateStamp = False

        ' Records 1 to 4 each hold the same field, and record n drives checkbox n and its flag.
        ' For example, if only record 2 matches, only OssRegimeCheck2 and ShowPageNumbers end up
        ' true. These comparisons do not trim the field, so trailing spaces prevent a match.
        Apollo.ApolloAPI.sx_Go(1)
        If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453430)) = StringTable.GetString2(106) Then
            OssRegimeCheck1.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsLandscape = True
        End If
        Apollo.ApolloAPI.sx_Go(2)
        If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453430)) = StringTable.GetString2(106) Then
            OssRegimeCheck2.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.ShowPageNumbers = True
        End If
        Apollo.ApolloAPI.sx_Go(3)
        If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453430)) = StringTable.GetString2(106) Then
            OssRegimeCheck3.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.ShowLogo = True
        End If
        Apollo.ApolloAPI.sx_Go(4)
        If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453430)) = StringTable.GetString2(106) Then
            OssRegimeCheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.ShowDateStamp = True
        End If

        ' Record 3 holds the field for chkLOG_MovContabili. Unlike the four checks above, this
        ' comparison trims the value first.
        Apollo.ApolloAPI.sx_Go(3)

        If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308424)).Trim = StringTable.GetString2(106) Then
            chkLOG_MovContabili.Checked = True
            AppState.IsReadOnly = True
        Else
            chkLOG_MovContabili.Checked = False
            AppState.IsReadOnly = False
        End If

        ' Back to record 1. Every read from here down to the check on record 2 comes from this
        ' record.
        Apollo.ApolloAPI.sx_Go(1)


        ' The value is decoded with DecodeFiscalCode and trimmed. It is then copied into the
        ' second box, so both boxes start out identical.
        Me.txtPswAzienda1.Text = Trim(DataHelper.DecodeFiscalCode(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453446)), False))
        Me.txtPswAzienda2.Text = Me.txtPswAzienda1.Text

        ' By default the box is enabled and unchecked. When the stored value matches, the box is
        ' checked and disabled, so the user cannot clear it on this form.
        AppState.IsInventoryTracked = False
        chkNewRitenute.Enabled = True
        chkNewRitenute.Checked = False

        Wrk_Attivo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425406)).Trim
        If Wrk_Attivo = StringTable.GetString2(106) Then
            AppState.IsInventoryTracked = True
            chkNewRitenute.Enabled = False
            chkNewRitenute.Checked = True
        End If


        txtSigla.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)).Trim
        txtDenominazione.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
        txtCodFiscale.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
        txtPIVA.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
        txtSTATO.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(174250)).Trim
        txtIndirizzo.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
        txtNumCivico.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94020)).Trim
        txtCitta.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
        txtProvincia.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(174268)).Trim
        txtCAP.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim

        txtCCIAANum.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(174328)).Trim
        txtEmailPEC.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132338)).Trim

        txtCodiceCIAA.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415272)).Trim

        txtIscrizAlboCoop.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415292)).Trim
        txtFormaGiuridica.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415312)).Trim
        txtDenomSocDirezione.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415330)).Trim
        txtDenomSocCapoGruppo.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415350)).Trim
        txtISOCapoGruppo.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415368)).Trim

        ' Each of these three flags is checked only when it equals the same marker string. Any
        ' other value, including an empty field, unchecks it.
        Wrk_CondizioniTr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415390)).Trim
        Wrk_Condizionidirif = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415412)).Trim
        ScrAltriDati = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415432)).Trim

        If Wrk_CondizioniTr = StringTable.GetString2(106) Then
            Me.chkCapSocIntVers.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Me.chkCapSocIntVers.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If Wrk_Condizionidirif = StringTable.GetString2(106) Then
            Me.chkCoordEsterno.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Me.chkCoordEsterno.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If ScrAltriDati = StringTable.GetString2(106) Then
            Me.chkAppartGruppo.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Me.chkAppartGruppo.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        txtREA.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251374)).Trim
        txtRegImprese.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251402)).Trim
        txtProrata.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425342)).Trim
        txtCodAttivita.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314540)).Trim
        txtDescriAttivita.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251538)).Trim

        txtUbicazione.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425978)).Trim
        txtRappNome.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314550)).Trim
        txtRappCognome.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314560)).Trim
        txtRappCodFisc.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(352148)).Trim
        txtRappCittaNascita.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(450984)).Trim
        txtRappIndirizzo.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(450994)).Trim
        txtRappProvNascita.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(451016)).Trim
        txtRappDataNascita.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(451040)).Trim
        txtUnitaLocale.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425988)).Trim
        txtUbiCitta.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426006)).Trim
        txtUbiProv.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(450966)).Trim
        txtUbiCap.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426026)).Trim

        Wrk_Rag_Soc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251450)).Trim
        Wrk_ScrittRagSoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251470)).Trim

        If Wrk_Rag_Soc = StringTable.GetString2(106) Then
            Me.chk_SocioUnico.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Me.chk_SocioUnico.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If Wrk_ScrittRagSoc = StringTable.GetString2(106) Then
            Me.chk_InLiquidaz.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Me.chk_InLiquidaz.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' This value is compared untrimmed. A match selects option 0, and anything else selects
        ' option 1, so exactly one of the two options is always set.
        Wrk_DitoOII = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415258))
        If Wrk_DitoOII = StringTable.GetString2(88) Then
            Me._OptionSesso_0.Checked = True
        Else
            Me._OptionSesso_1.Checked = True
        End If

        txtCodiceCarica.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(352158)).Trim

        ' Both values are kept in locals until the end of the method. There they choose the
        ' selected entries of comboPeriodoIVA and comboTipoAzd, which are filled only after the
        ' tables are closed.
        Wrk_Codice1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314570)).Trim
        Wrk_Descri = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251364))

        ' Val parses the leading number and ignores any trailing text, so "6" gives 6 and an empty
        ' or non-numeric field gives 0. This number later decides which list of nine items
        ' comboTipoAzd receives.
        AppState.CacheMinutes = CInt(Val(Wrk_Descri))


        ' The six heading lines come from six consecutive fields and go into indexes 0 to 5 of the
        ' control array.
        Me.txtIntestazione(0).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308544)).Trim
        Me.txtIntestazione(1).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308554)).Trim
        Me.txtIntestazione(2).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308564)).Trim
        Me.txtIntestazione(3).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308574)).Trim
        Me.txtIntestazione(4).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308584)).Trim
        Me.txtIntestazione(5).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308594)).Trim

        Me.txtRappLegale(0).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308520)).Trim
        Me.txtRappLegale(1).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308532)).Trim

        txtAliqIndetra.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453462)).Trim


        txtIVADiff.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453474)).Trim

        ' The box is cleared first. It is checked, and txtIVADiff enabled for editing, only when
        ' the field matches. Otherwise txtIVADiff stays disabled while still showing its stored
        ' value.
        Wrk_Plafond = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453494)).Trim

        Me.chkAutotrasportatori.CheckState = System.Windows.Forms.CheckState.Unchecked
        If Wrk_Plafond = StringTable.GetString2(106) Then
            Me.chkAutotrasportatori.CheckState = System.Windows.Forms.CheckState.Checked
            txtIVADiff.CtlEnabled = True
        Else
            txtIVADiff.CtlEnabled = False
        End If

        txtLivelloAzienda.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(452476)).Trim
        ' RoundingMode is parsed from the text loaded into txtIVADiff above, so this line must
        ' come after that assignment. For example, "2" gives 2 and non-numeric text gives 0.
        AppState.RoundingMode = CInt(Val(txtIVADiff.Text))

        ' Three encoded fields are read in turn and each is decoded with DecodeFiscalCode. Unlike
        ' the company field above, these results are not trimmed.
        Wrk_PlafondSTR = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453518))

        Me.txtPswArchivi.Text = DataHelper.DecodeFiscalCode(Wrk_PlafondSTR, False)

        Wrk_PlafondSTR = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453534))
        Me.txtCodUtente.Text = DataHelper.DecodeFiscalCode(Wrk_PlafondSTR, False)

        Wrk_PlafondSTR = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453558))
        Me.txtCodLicenza.Text = DataHelper.DecodeFiscalCode(Wrk_PlafondSTR, False)

        ' CStr formats each Double with the current culture and no fixed decimals. For example,
        ' 1500 appears as "1500", and 12.5 appears with the culture's decimal separator.
        Me.txtProgAcqIVA(0).Text = CStr(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453582)))
        Me.txtProgAcqIVA(1).Text = CStr(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453602)))
        Me.txtProgAcqIVA(2).Text = CStr(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453622)))
        Me.txtProgAcqIVA(3).Text = CStr(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453642)))

        Me.txtProgVenIVA(0).Text = CStr(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453662)))
        Me.txtProgVenIVA(1).Text = CStr(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453682)))
        Me.txtProgVenIVA(2).Text = CStr(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453702)))
        Me.txtProgVenIVA(3).Text = CStr(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453722)))

        Me.txtProgIncassiIVA(0).Text = CStr(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(233818)))

        ' This amount goes through Decimal and is shown with two decimals, unlike the progressive
        ' totals above.
        TmpImporto = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453742)))

        Me.txtDebitoIVAMinimo.Text = AmountFormatter.FormatDecimal(TmpImporto, 2)

        ' These are two separate tests, not an If/Else. One marker checks the fixed box and the
        ' other checks the mobile box. Any third value, including an empty one, leaves both boxes
        ' and AppState.ReportFormatText as they were before this call.
        Wrk_TipoPlafond = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385382)).Trim

        If Wrk_TipoPlafond = StringTable.GetString2(330) Then
            Me.chkPlafondFisso.CheckState = System.Windows.Forms.CheckState.Checked
            Me.chkPlafondMobile.CheckState = System.Windows.Forms.CheckState.Unchecked

            AppState.ReportFormatText = StringTable.GetString2(330)

            Wrk_Ass_ASVI = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453766)))
            Wrk_Plafond_Mobile = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453788)))
        End If

        If Wrk_TipoPlafond = StringTable.GetString2(88) Then

            Me.chkPlafondMobile.CheckState = System.Windows.Forms.CheckState.Checked
            Me.chkPlafondFisso.CheckState = System.Windows.Forms.CheckState.Unchecked

            AppState.ReportFormatText = StringTable.GetString2(88)

        End If


        ' The raw trimmed field is stored in AppState.ReportOwnerText. The checkbox is checked
        ' only when that text equals the marker.
        AppState.ReportOwnerText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425704)).Trim

        If AppState.ReportOwnerText = StringTable.GetString2(106) Then
            Me.chkIVAdiCassa.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Me.chkIVAdiCassa.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' These flags are numeric and tested with Val(...) = 1. A field of "1" or " 1" checks the
        ' box, while "0", "2" or an empty field unchecks it.
        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425544))) = 1 Then
            Me.chkSemplificata.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsTaxExempt = True
        Else
            Me.chkSemplificata.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsTaxExempt = False
        End If

        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425566))) = 1 Then
            Me.chkVentilazione.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsAutoSave = True
        Else
            Me.chkVentilazione.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsAutoSave = False
        End If


        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(298678))) = 1 Then
            Me.chkScadenzario.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsPaged = True
        Else
            Me.chkScadenzario.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsPaged = False
        End If

        ' Setting this flag, or any of the three margin flags below, makes FrameRegMarg visible.
        ' None of these branches hides it again.
        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425612))) = 1 Then
            Me.chkRegAgenzieViaggio.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsSecureMode = True
            Me.FrameRegMarg.Visible = True
        Else
            Me.chkRegAgenzieViaggio.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsSecureMode = False
        End If

        ' Val always uses a period as the decimal separator, so "22.5" gives 22.5, while "10,5"
        ' stops at the comma and gives 10. The result is shown with two decimals.
        Ritol_Provv_Zona = CDec(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425636)).Trim))
        Me.txtAliqRegViaggi.Text = AmountFormatter.FormatDecimal(Ritol_Provv_Zona, 2)

        Me.txtDataAgViaggi1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425660)).Trim

        ' This block and the next one both set the visibility of txtCreditoDiCosto, LabelCredCosto
        ' and FrameAliqScorporo. If both flags are 1, the later block wins: the credit box stays
        ' visible and FrameAliqScorporo stays hidden. If neither flag is 1, those three controls
        ' keep their current visibility.
        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425788))) = 1 Then
            Me.chkRegMargForf.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsReportLocked = True
            Me.FrameRegMarg.Visible = True
            Me.txtCreditoDiCosto.Visible = False
            Me.LabelCredCosto.Visible = False
            Me.FrameAliqScorporo.Visible = True
        Else
            Me.chkRegMargForf.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsReportLocked = False
        End If

        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425808))) = 1 Then
            Me.chkRegMargGlob.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsConnected = True
            Me.FrameRegMarg.Visible = True
            Me.txtCreditoDiCosto.Visible = True
            Me.LabelCredCosto.Visible = True
            Me.FrameAliqScorporo.Visible = False
        Else
            Me.chkRegMargGlob.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsConnected = False
        End If


        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425828))) = 1 Then
            Me.chkRegMargAnalit.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsSynced = True
            Me.FrameRegMarg.Visible = True
        Else
            Me.chkRegMargAnalit.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsSynced = False
        End If


        ' The four flags of this group follow the same Val(...) = 1 rule. Each one sets its
        ' checkbox and its AppState permission in both branches.
        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425590))) = 1 Then
            Me.FarmersRegimeCheck1.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsMultiSelect = True
        Else
            Me.FarmersRegimeCheck1.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsMultiSelect = False
        End If

        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453810))) = 1 Then
            Me.FarmersRegimeCheck2.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsSearchEnabled = True
        Else
            Me.FarmersRegimeCheck2.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsSearchEnabled = False
        End If


        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453832))) = 1 Then
            Me.FarmersRegimeCheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.AllowDelete = True
        Else
            Me.FarmersRegimeCheckBox3.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.AllowDelete = False
        End If


        If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453854))) = 1 Then
            Me.FarmersRegimeCheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.AllowCreate = True
        Else
            Me.FarmersRegimeCheckBox4.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.AllowCreate = False
        End If
        Me.txtTelefono.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(154096)).Trim


        Me.txtFax.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426042)).Trim
        Me.txtInizioAnno.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425362)).Trim
        Me.txtFineAnno.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425384)).Trim

        ' The raw text is kept and copied into AppState.UnitOfMeasure further down, in addition to
        ' driving the checkbox.
        Wrk_AnnoSolare = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425242)).Trim
        If Wrk_AnnoSolare = StringTable.GetString2(106) Then
            Me.chkAnnoSolare.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Me.chkAnnoSolare.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        Wrk_RitAcconto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425502)).Trim

        If Wrk_RitAcconto = StringTable.GetString2(106) Then
            Me.chkSoggARitAcc.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsVisibleTotals = True
        Else
            Me.chkSoggARitAcc.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsVisibleTotals = False
        End If

        ' RoundingFactor holds a Double parsed by Val, which is converted to Decimal only for
        ' display with two decimals.
        AppState.RoundingFactor = Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425424)).Trim)

        Me.txtAliqRitAccFV.Text = AmountFormatter.FormatDecimal(CDec(AppState.RoundingFactor), 2)

        ' These two codes are stored in AppState, shown in the text boxes, and later used as
        ' lookup keys once the tertiary table is open.
        AppState.BackupPath = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415454)).Trim
        AppState.LogPath = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415476)).Trim

        Me.txtCodRitAccFV.Text = AppState.BackupPath
        Me.txtCodAltreRitFV.Text = AppState.LogPath

        ' These two codes follow the same path: AppState, a text box, and later a description
        ' lookup.
        AppState.TempPath = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453876)).Trim
        AppState.SignatureText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453898)).Trim

        Me.txtCodRitAccFA.Text = AppState.TempPath
        Me.txtCodAltreRitFA.Text = AppState.SignatureText

        ' CurrencyCode and CurrencySymbol take the text already loaded into the two year boxes,
        ' not a fresh read from the table.
        AppState.CurrencyCode = Me.txtInizioAnno.Text
        AppState.CurrencySymbol = Me.txtFineAnno.Text
        AppState.UnitOfMeasure = Wrk_AnnoSolare

        ' This comparison is untrimmed, like the four record checks near the top.
        If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425684)) = StringTable.GetString2(106) Then
            Me.chkIVAEsigDiff.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Me.chkIVAEsigDiff.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426134)) = StringTable.GetString2(106) Then
            Me.CheckAnagraficaComune.CheckState = System.Windows.Forms.CheckState.Checked
            AppState.IsReportPrinted = True
        Else
            Me.CheckAnagraficaComune.CheckState = System.Windows.Forms.CheckState.Unchecked
            AppState.IsReportPrinted = False
        End If


        ' The grid is set up with one column and 19 rows. Rows 0 to 9 are filled from record 1,
        ' and rows 10 to 18 are filled from record 2 only when that record exists.
        With flexCorpoEmail
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            Dim tagfont As Integer = 9

            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(StringTable.GetString2(26250), tagfont)
            .RowHeadersDefaultCellStyle.Font = New Drawing.Font(StringTable.GetString2(26250), tagfont)
            .DefaultCellStyle.Font = New Drawing.Font(StringTable.GetString2(26250), tagfont)

            .ColumnCount = 1
            .FixedRows = 0
            .Font = New System.Drawing.Font(StringTable.GetString2(26250), tagfont, FontStyle.Regular)

            .RowCount = 19

            .Cols = 1

            .Clear()
            .set_ColWidth(0, 1000)

            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)


            .Clear()
            .ClearMergeCells(-1)
            ' RowCount is set to 19 again after Clear and ClearMergeCells, so that rows 0 to 18
            ' exist when set_TextMatrix writes them below.
            .RowCount = 19


            .AllowUserToOrderColumns = False

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            ' Cells wrap their text and can be edited on a keystroke, one cell at a time, and the
            ' column cannot be sorted or reordered.
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .AllowUserToOrderColumns = False
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable


            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)

            .ExtendLastCol = True

            ' Ten consecutive fields of record 1 fill rows 0 to 9. They are stored untrimmed, so
            ' any trailing blanks stay in the cells.
            .set_TextMatrix(0, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402342)))
            .set_TextMatrix(1, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402364)))
            .set_TextMatrix(2, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402386)))
            .set_TextMatrix(3, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402408)))
            .set_TextMatrix(4, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402430)))
            .set_TextMatrix(5, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402452)))
            .set_TextMatrix(6, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402474)))
            .set_TextMatrix(7, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402496)))
            .set_TextMatrix(8, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402518)))
            .set_TextMatrix(9, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402540)))

        End With

        Me.txtEmail.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127638)).Trim
        Me.txtSMTPSVR.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426052)).Trim
        Me.txtLoginEmail.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426090)).Trim
        ' The stored value is decoded with DecodeFiscalCode and trimmed before it is shown, like
        ' the company field.
        Wrk_PswEmail = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426070))
        Me.txtPassWordEmail.Text = Trim(DataHelper.DecodeFiscalCode(Wrk_PswEmail, False))


        ' The stored code is matched against the first four characters of each combo item, and the
        ' first match is selected. If the code is empty or no item matches, SelectedIndex is left
        ' unchanged. Mid returns the whole item text when the item is shorter than four
        ' characters.
        WkTipoRegimeFiscale = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251492)).Trim
        WkTipoCassaPrev = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251516)).Trim

        If WkTipoRegimeFiscale <> "" Then
            TmpNumero = Me.cmb_RegimeFiscale.Items.Count

            For WkC = 0 To TmpNumero - 1
                If Mid(Me.cmb_RegimeFiscale.Items(WkC).ToString, 1, 4) = WkTipoRegimeFiscale Then
                    Me.cmb_RegimeFiscale.SelectedIndex = WkC
                    Exit For
                End If
            Next
        End If

        If WkTipoCassaPrev <> "" Then
            TmpNumero = Me.cmb_TipoCassaPrev.Items.Count
            For WkC = 0 To TmpNumero - 1
                If Mid(Me.cmb_TipoCassaPrev.Items(WkC).ToString, 1, 4) = WkTipoCassaPrev Then
                    Me.cmb_TipoCassaPrev.SelectedIndex = WkC
                    Exit For
                End If
            Next
        End If

        ' These defaults apply when record 2 does not exist. Inside the record-2 block they are
        ' replaced by stored values, and they are evaluated after that block.
        WkSMTPSSL = StringTable.GetString2(63552)
        WkSMTPAllegatoFmt = StringTable.GetString2(450844)
        WkSMTPAllegato = ""

        Me.txtScrittureRagione.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim
        Me.txtScrittureCodFiscale.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim
        Me.txtScrittureIndirizzo.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim

        ' Record 2 is read only when the cursor is not at end of file. It reuses some field names
        ' already read from record 1, but loads different controls. For example, the field that
        ' fills txtEmailPEC from record 1 fills txtCodDestiSDI from record 2.
        Apollo.ApolloAPI.sx_Go(2)
        If Apollo.ApolloAPI.sx_Eof = 0 Then

            Me.txtCodDestiSDI.Text = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132338)))
            Me.txtScrittureNome.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim
            Me.txtScrittureCodCarica.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(352158)).Trim
            Me.txtNomeDenominazione.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim

            ' The box is unchecked only when the value equals the marker. Any other value,
            ' including an empty field, checks it.
            Wrk_TipoIVA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251364)).Trim

            If Wrk_TipoIVA = StringTable.GetString2(360) Then
                Me.chkControlliAbbCEE.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                Me.chkControlliAbbCEE.CheckState = System.Windows.Forms.CheckState.Checked
            End If
            Me.txtNazione.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim

            Me.txtCapitaleSociale.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251538)).Trim

            Wrk_AgViaggi = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425612))

            ' DATI REGIME FORFETTARIO AGENZIE VIAGGIO
            Ritol_Provv_Zona = CDec(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425636)).Trim))
            Me.txtAliqRegViaggi2.Text = AmountFormatter.FormatDecimal(Ritol_Provv_Zona, 2)


            Me.txtPortaSMTP.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426052)).Trim
            ' These three values overwrite the defaults set before this block and are applied to
            ' the option buttons and checkboxes after it ends.
            WkSMTPSSL = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426070)).Trim
            WkSMTPAllegatoFmt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426090)).Trim
            WkSMTPAllegato = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426110)).Trim
            Me.txtOggettoEmail.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402540)).Trim


            Wrk_AllegaDescr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426134)).Trim
            ' Here the test is inverted. Any value other than the marker, including an empty one,
            ' checks the box.
            If Wrk_AllegaDescr <> StringTable.GetString2(360) Then
                Me.chkAllegaDescrizione.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                Me.chkAllegaDescrizione.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            TmpAllegaDescr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426156)).Trim
            ' Only an empty field unchecks the box. Any non-empty text checks it.
            If TmpAllegaDescr = "" Then
                Me.chkIVAFORFETTARIA.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                Me.chkIVAFORFETTARIA.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            Wrk_RegForfAge = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425828)).Trim
            If Wrk_RegForfAge = StringTable.GetString2(16796) Then
                Me.chkRegForfetarioAge.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                Me.chkRegForfetarioAge.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If


            ' Nine fields of record 2 fill rows 10 to 18, which are the last rows of the grid. The
            ' tenth field of the group fills txtOggettoEmail instead.
            With flexCorpoEmail
                .set_TextMatrix(10, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402342)))
                .set_TextMatrix(11, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402364)))
                .set_TextMatrix(12, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402386)))
                .set_TextMatrix(13, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402408)))
                .set_TextMatrix(14, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402430)))
                .set_TextMatrix(15, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402452)))
                .set_TextMatrix(16, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402474)))
                .set_TextMatrix(17, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402496)))
                .set_TextMatrix(18, 0, Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402518)))

            End With
        End If

        ' When record 2 is missing, WkSMTPAllegato keeps the value it was given before the
        ' record-2 block.
        If WkSMTPAllegato = StringTable.GetString2(16796) Then
            AppState.IsAuditEnabled = True
            Me.chkArial6.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            AppState.IsAuditEnabled = False
            Me.chkArial6.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' Exactly one of the two option buttons ends up selected. The SSL option is chosen only
        ' when the stored value matches, and TLS 1.2 is chosen otherwise.
        If WkSMTPSSL = StringTable.GetString2(450814) Then
            Me.optSmtpSSL.Checked = True
            Me.optTLS12.Checked = False
        Else
            Me.optSmtpSSL.Checked = False
            Me.optTLS12.Checked = True
        End If

        If WkSMTPAllegatoFmt = StringTable.GetString2(450824) Then
            Me.chkRicevuta.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            Me.chkRicevuta.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' Bank row n is read from record n + 1 of the same table, so rows 0 and 1 share records 1
        ' and 2 with the company data read above. When a record does not exist yet, a blank record
        ' is appended so that the reads in that iteration have a record to read from.
        For WkRiga = 0 To 9

            Apollo.ApolloAPI.sx_Go(WkRiga + 1)
            If Apollo.ApolloAPI.sx_Eof <> 0 Then
                Apollo.ApolloAPI.sx_AppendBlank()
            End If

            txtABI(WkRiga).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(9270)).Trim
            txtCAB(WkRiga).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(9280)).Trim
            txtNumCC(WkRiga).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(93864)).Trim
            ' The IBAN field is decoded with DecodeField, not DecodeFiscalCode like the other
            ' encoded fields.
            txtIBAN(WkRiga).Text = DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(9258)).Trim)
            Me.txtIstitutoFinanziario(WkRiga).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(85588)).Trim
            Me.txtABI(WkRiga).Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(93878)).Trim
        Next

        ' Closes every open table, including the one the bank rows were read from, before
        ' OpenReportTertiaryTable opens the next one.
        Apollo.ApolloAPI.sx_CloseAll()

        ' Each of the four withholding codes stored in AppState is looked up in this table. The
        ' code is passed twice, and the description comes back through TmpDescri to fill the
        ' matching description box.
        BatchRunner.OpenReportTertiaryTable("", True)


        Wrk_Codice = AppState.BackupPath
        Prov_Payment = Wrk_Codice
        RecordLookup.FindRecord(Wrk_Codice, Prov_Payment, TmpDescri, True)

        txtdskRitAccFV.Text = TmpDescri

        Wrk_Codice = AppState.LogPath
        Prov_Payment = Wrk_Codice
        RecordLookup.FindRecord(Wrk_Codice, Prov_Payment, TmpDescri, True)

        txtdskAltreRitFV.Text = TmpDescri

        Wrk_Codice = AppState.TempPath
        Prov_Payment = Wrk_Codice
        RecordLookup.FindRecord(Wrk_Codice, Prov_Payment, TmpDescri, True)

        txtdskRitAccFA.Text = TmpDescri

        Wrk_Codice = AppState.SignatureText
        Prov_Payment = Wrk_Codice
        RecordLookup.FindRecord(Wrk_Codice, Prov_Payment, TmpDescri, True)

        txtdskAltreRitFA.Text = TmpDescri

        ' This closes the lookup table. Everything after this point works only on controls and
        ' AppState.
        Apollo.ApolloAPI.sx_Close()

        ' The value parsed into CacheMinutes chooses between two lists of nine entries: one list
        ' when the value is 6 or 7, and the other list for any other value.
        comboTipoAzd.Items.Clear()

        If AppState.CacheMinutes = 6 Or AppState.CacheMinutes = 7 Then

            comboTipoAzd.Items.Add(StringTable.GetString2(453922))
            comboTipoAzd.Items.Add(StringTable.GetString2(453960))
            comboTipoAzd.Items.Add(StringTable.GetString2(453998))
            comboTipoAzd.Items.Add(StringTable.GetString2(454036))
            comboTipoAzd.Items.Add(StringTable.GetString2(454074))
            comboTipoAzd.Items.Add(StringTable.GetString2(454112))
            comboTipoAzd.Items.Add(StringTable.GetString2(454156))
            comboTipoAzd.Items.Add(StringTable.GetString2(454222))
            comboTipoAzd.Items.Add(StringTable.GetString2(454260))

        Else
            comboTipoAzd.Items.Add(StringTable.GetString2(454298))
            comboTipoAzd.Items.Add(StringTable.GetString2(454346))
            comboTipoAzd.Items.Add(StringTable.GetString2(454392))
            comboTipoAzd.Items.Add(StringTable.GetString2(454424))
            comboTipoAzd.Items.Add(StringTable.GetString2(454462))
            comboTipoAzd.Items.Add(StringTable.GetString2(454482))
            comboTipoAzd.Items.Add(StringTable.GetString2(454520))
            comboTipoAzd.Items.Add(StringTable.GetString2(423000))
            comboTipoAzd.Items.Add(StringTable.GetString2(454558))
        End If

        ' The stored number is one-based, so "3" selects index 2. Zero, an empty field or a
        ' negative value selects the first entry. Only values 1 to 9 fall within the nine items.
        If Val(Wrk_Descri) > 0 Then
            comboTipoAzd.SelectedIndex = CInt(Val(Wrk_Descri) - 1)
        Else
            comboTipoAzd.SelectedIndex = 0
        End If

        comboPeriodoIVA.Items.Clear()
        comboPeriodoIVA.Items.Add(StringTable.GetString2(219216))
        comboPeriodoIVA.Items.Add(StringTable.GetString2(423102))
        comboPeriodoIVA.Items.Add(StringTable.GetString2(423134))

        ' The same one-based rule applies to the three period entries. A stored "2" selects index
        ' 1, and zero or an empty field selects index 0.
        If Val(Wrk_Codice1) > 0 Then
            comboPeriodoIVA.SelectedIndex = CInt(Val(Wrk_Codice1) - 1)
        Else
            comboPeriodoIVA.SelectedIndex = 0
        End If


        Me.txtUser1.Text = AppState.ArchiveDocumentType
        Me.txtLivelloUser.Text = AppState.UserLevel

        ' The user level shown from AppState decides which frames appear. A match shows the
        ' company access frames and loads the users grid. Any other level shows only framePsw.
        If AppState.UserLevel = StringTable.GetString2(14904) Then

            Me.FramePswAzienda.Visible = True
            Me.FrameACCESSI.Visible = True
            Me.framePsw.Visible = False

            LoadUsersGrid()

        Else
            Me.FramePswAzienda.Visible = False
            Me.FrameACCESSI.Visible = False
            Me.framePsw.Visible = True
        End If

        ' PopulateGrid runs last for every user level, after all controls and AppState values have
        ' been loaded.
        PopulateGrid()


    End Sub

End Class
End Namespace
