' Works out a late-payment penalty rate, interest day counts and resulting amounts for one tax
' item, then returns the confirmed values to the caller through public fields. OkClear resets the
' inputs and fills the section and code combos on load and on Clear. CalcolaRavvedimento turns the
' due and payment dates into day counts, interest-start texts and a penalty percentage, all
' written into text boxes. CalcolaImporti reads those boxes back to compute penalty, interest and
' the total due. The confirm button runs both calculations in that order, then Controlli, and only
' a passing check fills the output fields and sets Confirmed.
Namespace PenaltyReductionForms
Partial Friend Class RavvedimentoForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Output flag for the caller. It is set True only after Controlli passes in cmdAggRavv_Click,
    ''' and False on exit or Clear.
    ''' </summary>
    Public Confirmed As Boolean
    ''' <summary>
    ''' First four characters of the chosen tax-code combo item, trimmed.
    ''' </summary>
    Public CodiceTributo As String
    ''' <summary>
    ''' Empty when no penalty code was chosen, because the placeholder's prefix has a Val of zero.
    ''' </summary>
    Public CodiceSanzione As String
    Public CodiceInteressi As String
    Public Sezione As String
    Public AnnoRiferimento As String
    Public Aliquota As Object
    Public AliquotaSanzione As Object
    Public AliquotaInteressi As String
    Public ImportoDebito As Object
    Public ImportoSanzione As Object
    Public ImportoInteressi As Double
    ''' <summary>
    ''' Copied from txtCodRegCom. Controlli empties that box when the section is the first one, so
    ''' this is then empty.
    ''' </summary>
    Public CodiceRegioneComune As String

    Public Sub New()
        InitializeComponent()
        ' Applies the shared foreground-colour theming to this form and its child controls once
        ' the designer controls exist.
        ControlTheming.AppUtilities.FC_AutoForeColorsubControls(Me, Nothing, Nothing)
    End Sub

    Private Sub btnUscita_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnUscita.Click
        Confirmed = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' For any section other than the first, the region/municipality code box and its label are
    ''' shown, and the label text is reused in Controlli's error message.
    ''' </summary>
    Private Sub cmbSezione_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSezione.SelectedIndexChanged
        If Trim(cmbSezione.Text) <> "Erario" Then
            lblCodRegComune.Visible = True
            txtCodRegCom.Visible = True
            lblCodRegComune.Text = "Cod. Regione/Cod.Com.(" & cmbSezione.Text
        Else
            lblCodRegComune.Visible = False
            txtCodRegCom.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Both calculations run before Controlli, so the check sees a freshly computed rate, penalty,
    ''' interest and total rather than stale box contents.
    ''' </summary>
    Private Sub cmdAggRavv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAggRavv.Click
        CalcolaRavvedimento()
        CalcolaImporti()
        If Controlli() = True Then
            Sezione = Trim(cmbSezione.Text)


            ' Combo items begin with a four-digit code, so Mid(…,1,4) extracts the code. The
            ' placeholder yields letters here.
            CodiceTributo = Trim(Mid(cmbCodTrib.Text, 1, 4))
            CodiceSanzione = Trim(Mid(cmbCodSanz.Text, 1, 4))
            CodiceInteressi = Trim(Mid(cmbCodInt.Text, 1, 4))
            AnnoRiferimento = Trim(txtAnnoRif.Text)
            Aliquota = Trim(txtRate.Text)
            AliquotaSanzione = Trim(txtRateSanz.Text)
            AliquotaInteressi = Trim(txtRateInt.Text)
            ' Val parses the leading number of the text that CalcolaImporti wrote with Str,
            ' ignoring its leading space.
            ImportoDebito = Val(txtDebito.Text)
            ImportoSanzione = Val(txtImportoSanz.Text)
            ImportoInteressi = Val(txtImportoInt.Text)
            ' A placeholder or non-numeric item gives Val zero, and the code is blanked so the
            ' caller gets no penalty code.
            If Val(CodiceSanzione) = 0 Then CodiceSanzione = "" 'cod.tr. sanzione
            If Val(CodiceInteressi) = 0 Then CodiceInteressi = "" 'cod.tr. interessi

            CodiceRegioneComune = txtCodRegCom.Text 'cod.comune/regione se local tax
            Confirmed = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first failing rule after showing its message, so only one problem is
    ''' reported per attempt. It returns True only after every rule passes.
    ''' </summary>
    Private Function Controlli() As Boolean
        Controlli = False
        If Trim(cmbSezione.Text) <> "Erario" Then
            If Trim(txtCodRegCom.Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox("Inserire il " & lblCodRegComune.Text & "!", MsgBoxStyle.Critical, Me.Text) 'cod regione e cod comune
                Exit Function
            End If
        Else
            ' For the first section any leftover region/municipality code is wiped, so a hidden
            ' value never reaches CodiceRegioneComune.
            txtCodRegCom.Text = ""
        End If

        ' A zero penalty rate blocks confirmation. This includes the zero rate set when the day
        ' count is zero and the rate cleared when the dates are refused.
        If Val(txtAliqSanz.Text) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Verificare la % di sanzione!", MsgBoxStyle.Information, Me.Text)
            Exit Function
        End If

        ' Or evaluates both sides, and either a zero amount to regularise or a zero total owed
        ' blocks confirmation.
        If Val(txtImportoDaRavvedere.Text) = 0 Or Val(txtDebito.Text) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Manca l'ammontare o il codice del tributo da ravvedere" & Chr(13) & vbCrLf & "Verificare gli importi e/o i codici tributo!", MsgBoxStyle.Information, Me.Text)
            Exit Function
        End If

        ' An empty year or one below the hard-coded floor is refused. Val of non-numeric text is
        ' zero, so it fails the floor as well.
        If Trim(txtAnnoRif.Text) = "" Or Val(txtAnnoRif.Text) < 2010 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Inserire un anno di riferimento!", MsgBoxStyle.Information, Me.Text)
            Exit Function
        End If

        If Val(Mid(cmbCodTrib.Text, 1, 4)) <= 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Inserire il codice tributo!", MsgBoxStyle.Information, Me.Text)
            Exit Function
        End If

        ' A penalty code is demanded only when a penalty amount remains. When the placeholder is
        ' left, CalcolaImporti folds the penalty into the total and empties this box, so the rule
        ' passes.
        If Val(Mid(cmbCodSanz.Text, 1, 4)) <= 0 And Val(txtImportoSanz.Text) <> 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Inserire il codice tributo per la sanzione scelta!", MsgBoxStyle.Information, Me.Text)
            Exit Function
        End If

        ' Same rule for interest. The two last interest items have no numeric prefix, so they
        ' count as no code when interest is shown.
        If Val(Mid(cmbCodInt.Text, 1, 4)) <= 0 And Val(txtImportoInt.Text) <> 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Inserire il codice tributo per gli interessi!", MsgBoxStyle.Information, Me.Text)
            Exit Function
        End If
        Controlli = True

    End Function

    ''' <summary>
    ''' Resets the form without closing it. Confirmed goes back to False so a later close without
    ''' confirming reports nothing.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClear.Click
        Confirmed = False
        OkClear()
    End Sub

    ''' <summary>
    ''' Runs on Load and on Clear. It rebuilds every combo from scratch with Items.Clear first, so
    ''' repeated calls never duplicate entries.
    ''' </summary>
    Private Sub OkClear()
        txtCodRegCom.Text = ""
        ' Hidden explicitly because setting SelectedIndex to 0 below raises no
        ' SelectedIndexChanged when the index is already 0.
        txtCodRegCom.Visible = False
        lblCodRegComune.Visible = False
        ' Both dates start at the session's current date text, giving a zero-day gap until the
        ' user edits one of them.
        txtDataRavv.Text = SessionState.AppState.CurrentDateTimeText
        txtDataScadenza.Text = SessionState.AppState.CurrentDateTimeText
        txtAliqSanz.Text = ""
        txtAnnoRif.Text = ""
        txtDebito.Text = ""
        txtGiorniRavv1.Text = ""
        txtGiorniRavv2.Text = ""
        txtImportoDaRavvedere.Text = ""
        txtImportoInt.Text = ""
        txtImportoSanz.Text = ""
        txtInter1.Text = ""
        txtInter2.Text = ""
        txtRate.Text = ""
        txtRateSanz.Text = ""
        txtRateInt.Text = ""
        'popola combo
        With cmbSezione
            .Items.Clear()
            .Items.Add("Erario")
            .Items.Add("Regioni")
            .Items.Add("Comuni")
            ' Index 0 is the section that needs no region/municipality code.
            .SelectedIndex = 0
        End With

        With cmbCodTrib
            .Items.Clear()
            ' The placeholder stays at index 0. Its text is compared literally in CalcolaImporti
            ' and its four-letter prefix gives Val zero in Controlli.
            .Items.Add("Scegli un codice tributo")
            .Items.Add("1001 - Imposta sul reddito delle persone fisiche - Ritenute sui redditi di lavoro " & _
                       "dipendente ed assimilati" & _
                       "")
            .Items.Add("1002 - Imposta sul reddito delle persone fisiche - Ritenute sui redditi di lavoro " & _
                       "autonomo" & _
                       "")
            .Items.Add("1004 - Imposta sul reddito delle persone fisiche - Ritenute sui premi in denaro " & _
                       "corrisposti dalla P.A. in indicazione per beneficenza ad associazioni sportive" & _
                       "")
            .Items.Add("4001 - Imposta sul reddito delle società/enti - Acconto IRES dovuto dalle società " & _
                       "semplici equiparate ai sensi dell’art.5 Tuir e dalle società di capitali" & _
                       "")
            .Items.Add("4033 - Imposta sul reddito delle società/enti - Acconto IRES - Società con esercizio " & _
                       "sociale non coincidente con l'anno solare – Art.82 D.P.R. 917/86 (TUIR)" & _
                       "")
            .Items.Add("4035 - Imposta sul reddito delle società/enti - Saldo IRES - Società con esercizio " & _
                       "sociale non coincidente con l'anno solare – Art.82 D.P.R. 917/86 (TUIR)" & _
                       "")
            .Items.Add("4051 - Imposta sul reddito delle società/enti - Addizionale IRES quota imputata alle " & _
                       "Regioni del saldo" & _
                       "")
            .Items.Add("4107  - Imposta sul reddito delle società/enti - Acconto contributo addizionale IRES " & _
                       "- Società che svolgono attività assicurative art.3 Comma 1 D.L.201/2011" & _
                       "")
            .Items.Add("4150 - Imposta sul reddito delle società/enti - Ritenuta alla fonte mesi precedenti " & _
                       "sugli utili distribuiti per i quali non si è fruito dell’esclusione della ritenuta (LO.SC.)" & _
                       "")
            .Items.Add("4780 - Imposta sul reddito delle società/enti - Saldo addizionale IRES - Società che " & _
                       "svolgono attività assicurative art. 3 Comma 1 D.L.201/2011" & _
                       "")
            .Items.Add("4944 - Imposta sul reddito delle società/enti - Acconto trattenuto dagli enti gestori " & _
                       "per contratti di affitto d'azienda" & _
                       "")
            .Items.Add("6001 - Imposta sul valore aggiunto - Versamento periodico")
            .Items.Add("6002 - Imposta sul valore aggiunto - Acconto dovuto dagli enti non commerciali e " & _
                       "dalle altre organizzazioni non lucrative di utilità sociale (ONLUS)" & _
                       "")
            .Items.Add("6003 - Imposta sul valore aggiunto - Saldo dovuto dagli enti non commerciali e " & _
                       "dalle altre organizzazioni non lucrative di utilità sociale (ONLUS)" & _
                       "")
            .Items.Add("6631 - Imposta sul valore aggiunto - Versamento periodico commercianti al minuto e " & _
                       "soggetti assimilati con opzione sulla tenuta dei registri o per autofattura c.d. " & _
                       "Rottamazione" & _
                       "")
            .Items.Add("6651 - Imposta sul valore aggiunto - Versamento periodico commercianti al minuto e " & _
                       "soggetti assimilati senza opzione sulla tenuta dei registri" & _
                       "")
            .Items.Add("6652 - Imposta sul valore aggiunto - Versamento periodico degli agricoltori in " & _
                       "regime speciale Iva risultante da dichiarazione (art. 34, comma 6, D.P.R. n.633/72)" & _
                       "")
            .Items.Add("6653 - Imposta sul valore aggiunto - Versamento periodico degli agricoltori in " & _
                       "regime speciale Iva - cessione energia elettrica prodotta da fonti eolica e solare" & _
                       "")
            ' Extra codes are offered only when the session due-date text equals one of two exact
            ' strings. Any other value leaves the base list.
            If SessionState.AppState.DataScadenza = "30/06/2013" Then
                .Items.Add("2001 - Imposta sul valore aggiunto - Acconto IVA")
                .Items.Add("2002 - Imposta sul valore aggiunto - Saldo IVA")
                .Items.Add("2003 - Imposta sul valore aggiunto - Saldo IVA Enti Pubblici Territoriali delle " & _
                           "Province autonome di Trento e Bolzano" & _
                           "")
                .Items.Add("2004 - Imposta sul valore aggiunto - Versamento dell'IVA dovuta dai soggetti per i " & _
                           "quali ricorrono i requisiti soggettivi di cui al D.L.185/2008 per aderire al nuovo regime " & _
                           "iva per cassa – art.32-bis del DL 83/2012" & _
                           "")

            End If
            If SessionState.AppState.DataScadenza = "30/09/2013" Then
                .Items.Add("6654 - Imposta sul valore aggiunto – Versamento periodico - autotrasportatori di cose " & _
                           "conto terzi - minimi forfetarizzati-art. 21, D.L. 331/1993 – art.1 comma 398, L.266/2005" & _
                           "")
                .Items.Add("6655 - Imposta sul valore aggiunto – Versamento obbligatorio periodico IVA-" & _
                           "RIMBORSI")
                .Items.Add("6740 - Imposta sul valore aggiunto - Versamento trimestrale Liquidazione IVA di Gruppo" & _
                           "")
                .Items.Add("6741 - Imposta sul valore aggiunto - Versamento trimestrale Liquidazione IVA di Gruppo" & _
                           "")
                .Items.Add("6742 - Imposta sul valore aggiunto - Versamento trimestrale Liquidazione IVA di Gruppo" & _
                           "")
                .Items.Add("6743 - Imposta sul valore aggiunto - Versamento trimestrale Liquidazione IVA di Gruppo" & _
                           "")
                .Items.Add("6644 - Imposta sul valore aggiunto - Versamento mensile")
                .Items.Add("2440 - Imposta sul valore aggiunto – versamento trimestrale – minimi forfetarizzati" & _
                           "– art. 21, D.L. 331/1993 – art.1 comma 398, L.266/2005" & _
                           "")
                .Items.Add("2445 – Imposta sul valore aggiunto – Saldo – Liquidazione IVA ordinaria (codice " & _
                           "airone 7775)" & _
                           "")
                .Items.Add("2447 – Imposta sul valore aggiunto – Saldo – Organizzazioni non lucrative di " & _
                           "utilità sociale (ONLUS) art. 30 legge n. 398/91 (codice airone 7776)" & _
                           "")
                .Items.Add("2448 – Imposta sul valore aggiunto - Versamento dell'IVA dovuta dai soggetti per i " & _
                           "quali ricorrono i requisiti soggettivi di cui al D.L.185/2008 per aderire al nuovo regime " & _
                           "Iva per cassa – art.32-bis del DL. 83/2012 - cod. rata 51 (codice airone 7777)" & _
                           "")
                .Items.Add("2449 – Imposta sul valore aggiunto - Versamento dell'IVA dovuta dai soggetti per i " & _
                           "quali ricorrono i requisiti soggettivi di cui al D.L.185/2008 per aderire al nuovo regime " & _
                           "Iva per cassa – art.32-bis del DL. 83/2012 - cod. rata 52 (codice airone 7777)" & _
                           "")
            End If

            .Items.Add("2790 - Imposta sul valore aggiunto - Acconto da parte delle concessionarie per la " & _
                       "riscossione" & _
                       "")
            .Items.Add("2791 - Imposta sul valore aggiunto - Saldo da parte delle concessionarie per la " & _
                       "riscossione" & _
                       "")
            ' Selecting the placeholder forces the user to pick a real code before Controlli
            ' accepts the form.
            .SelectedIndex = 0
        End With


        With cmbCodSanz
            .Items.Clear()
            ' CalcolaImporti checks for this exact placeholder text to decide whether the penalty
            ' is added to the total.
            .Items.Add("Scegli un codice tributo")
            .Items.Add("8000 - Sanz. amm.ve per omesse o insufficienti ritenute alla fonte sui redditi da " & _
                       "lavoro dipendente, assimilati e autonomo, compresi i compensi soggetti a " & _
                       "tassazione separata ed ai premi in denaro" & _
                       "")
            .Items.Add("8001 - Imposta sul reddito delle persone fisiche - sanzione amministrativa")
            .Items.Add("8004 - Imposta sul reddito delle società/enti - sanzione amministrativa")
            .Items.Add("8006 - Imposta sul valore aggiunto - sanzione amministrativa")
            .Items.Add("8016 - Imposta sulle successioni - sanzione amministrativa")
            .Items.Add("8055 - Imposta sui giochi e sulla pubblica connessa al giuoco del lotto, alle lotterie " & _
                       "nazionali e ai prodotti   similari - sanzione amministrativa")
            .Items.Add("8056 - Imposta addizionale all’imposta unica sulle assicurazioni ramo R.C. Auto " & _
                       "sanzione amministrativa")
            .Items.Add("8057 - Imposta sui tabacchi e lavorazioni " & _
                       "Tabacchi sanzione amministrativa")
            .Items.Add("8058 - Imposta sugli oli minerali ed affini e sul gas metano - sanzione amministrativa")
            .Items.Add("8072 - Imposta sugli spiriti" & _
                       "sanzione amministrativa")
            .Items.Add("8074 - Imposta sui fabbricati - sanzione amministrativa")
            .Items.Add("8112 - Sanzione amministrativa per false dichiarazioni relative all'applicazione di " & _
                       "imposte agevolate fiscalmente" & _
                       "")
            .Items.Add("8100 - Sanz. civili previste dalla L. 08.02.39, n. 107, ripristinate ed estese dalla legge " & _
                       "08.10.62, n. 1459 per infrazioni alla tariffa notarile" & _
                       "")
            .Items.Add("8080 – Sanzione amministrativa conseguenti ad adesioni ai fini IVA di Gruppo" & _
                       "")
            .Items.Add("8901 - Contributi per assistenza malattia lavoratori dipendenti (I.N.A.M.) " & _
                       "Codice ente 771")
            .SelectedIndex = 0

        End With
        With cmbCodInt
            .Items.Clear()
            ' The interest placeholder works the same way as the penalty one, controlling whether
            ' interest joins the total.
            .Items.Add("Scegli un codice tributo")
            .Items.Add("1989 - INTERESSI SU RATEAZIONI IMPOSTE DIRETTE - art.20 DPR 602/73")
            .Items.Add("1990 - Interessi sui maggiori importi dovuti a seguito di attività di accertamento - " & _
                       "Imposte sul valore aggiunto")
            .Items.Add("1991 - INTERESSI DA RIMBORSI PER CREDITI TREDICESIMA MENSILITA’" & _
                       "")
            .Items.Add("1992 - INTERESSI SU RIMBORSI DI IMPOSTE DIRETTE - art.44 DPR 602/73")
            .Items.Add("1993 - INTERESSI SU RIMBORSI DI IMPOSTE INDIRETTE - art.10 DPR 43/88")
            .Items.Add("1994 - ALTRI INTERESSI " & _
                       "")
            .Items.Add("1995 - INTERESSI SU EMPTIO-VENDITIO (TRIBUTI NON ERARIALI) - art.10 comma 2 DPR " & _
                       "43/88" & _
                       "")
            .Items.Add("1996 - INTERESSI RIMBORSI IMPOSTE PROVINCIA AUTONOME – art.10 DPR  43/88" & _
                       "")
            .Items.Add("1997 – INTERESSI AD ALTRIENTI PUBBLICI (TRIBUTI NON ERARIALI DOVUTI A " & _
                       "REGIONI/PROVINCE/COMUNI)" & _
                       "")
            .Items.Add("Altro codice interessi")
            .Items.Add("Codice interessi non elencato")
            .SelectedIndex = 0

        End With

    End Sub

    ''' <summary>
    ''' Opens a modal in-app browser form on a fixed address. Nothing is read back from it.
    ''' </summary>
    Private Sub cmdCodiciTributo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCodiciTributo.Click
        Dim domanda As String = "http://www.agenziaentrate.gov.it/wps/content/Nsilib/Nsi/Documentazione/Riferimenti+normativi/Codici+tributo/"
        Dim frmNew As New QuickMastro.frm_ShowWebBrowser
        frmNew.SetURL(domanda)
        frmNew.ShowDialog()
    End Sub

    ''' <summary>
    ''' Recalculates and shows the amounts without validating or closing, so the user can preview
    ''' the figures.
    ''' </summary>
    Private Sub cmdElaboraRavv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdElaboraRavv.Click
        CalcolaRavvedimento()
        CalcolaImporti()
    End Sub

    Private Sub RavvedimentoForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        OkClear()

    End Sub

    ''' <summary>
    ''' The incoming Cancel value is restored after recalculating, so refusing or resetting a date
    ''' here never keeps focus in the box.
    ''' </summary>
    Private Sub txtDataRavv_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataRavv.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        CalcolaRavvedimento()
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtDataScadenza_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataScadenza.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        CalcolaRavvedimento()

        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Builds the day counts, the interest-start texts and the penalty rate from the two date
    ''' boxes. It reports nothing back except through the form's text boxes.
    ''' </summary>
    Private Sub CalcolaRavvedimento()
        Dim mDataScadenza, mDataRavv As Object
        Dim mPenale As Decimal
        Dim mDataInizInteressi As String, dataInizInteressi As Object
        Dim mDataInizInteressi2 As String, data3 As String, data01 As Object
        Dim data1 As Object, data2 As Object
        Dim gg1, gg2, gg3 As Integer
        Dim msett As Integer, Aaa As Integer
        Dim mMese As Integer, mGiorno As Integer


        mDataScadenza = txtDataScadenza.Text
        mDataRavv = txtDataRavv.Text
        ' Day counts are zeroed first, so an early exit on bad dates leaves zero days for
        ' CalcolaImporti.
        txtGiorniRavv1.Text = "0"
        txtGiorniRavv2.Text = "0"

        'controlla date
        If IsDate(mDataScadenza) = False Then
            QuickMastro.MsgBoxOverrides.MsgBox("Errata data di scadenza" & (" " + mDataScadenza), MsgBoxStyle.Critical, Me.Text)
            txtDataScadenza.Text = SessionState.AppState.CurrentDateTimeText
            Exit Sub
        End If

        If IsDate(mDataRavv) = False Then
            QuickMastro.MsgBoxOverrides.MsgBox("Errata data di scadenza" & (" " + mDataRavv), MsgBoxStyle.Critical, Me.Text)
            txtDataRavv.Text = SessionState.AppState.CurrentDateTimeText
            Exit Sub
        End If

        ' Inclusive day count from the due date to the payment date. A payment on the due date
        ' gives 1, and the day before gives 0.
        gg3 = DateDiff(DateInterval.Day, CDate(mDataScadenza), CDate(mDataRavv)) + 1

        'verifica anno in formulario
        Aaa = Val(Mid(mDataScadenza, 7, 4))
        msett = Val(Mid(mDataRavv, 7, 4))
        ' Due or payment years before 2012 are rejected, and so is a payment date that falls more
        ' than one day before the due date. The penalty rate is then cleared, so no earlier rate
        ' is confirmed.
        If gg3 < 0 Or Aaa < 2012 Or msett < 2012 Then
            QuickMastro.MsgBoxOverrides.MsgBox("VERIFICARE LA DATA DI RAVVEDIMENTO E LA DATA DI SCADENZA", MsgBoxStyle.Information, Me.Text)
            txtAliqSanz.Text = ""
            Exit Sub
        End If

        ' A payment year two or more years after the due year is refused. One year later is
        ' allowed.
        If msett - Aaa > 1 Then
            QuickMastro.MsgBoxOverrides.MsgBox("VERIFICARE LA DATA DI RAVVEDIMENTO: NON E' AMMESSO IL RAVVEDIMENTO ESTERNO DEL SECONDO ANNO SUCCESSIVO", MsgBoxStyle.Information, Me.Text)
            txtAliqSanz.Text = ""
            Exit Sub
        End If

        data1 = CDate(mDataScadenza)
        data2 = CDate(mDataRavv)

        mDataInizInteressi = vbNullString
        mDataInizInteressi2 = vbNullString
        ' gg1 starts as the overall inclusive span and is replaced below once the interest period
        ' is known.
        gg1 = gg3 'nr. gg tra le date in generale
        gg2 = 0

        ' Each band maps the due date's year to an interest-start text and a period end. The year
        ' check above ensures the due date falls into one of them.
        If CDate(data1) >= CDate("01/01/2012") And CDate(data1) <= CDate("31/12/2012") Then
            mDataInizInteressi = "01/01/2012"
            dataInizInteressi = "31/12/2012"
        End If
        If CDate(data1) >= CDate("01/01/2013") And CDate(data1) <= CDate("31/12/2013") Then
            mDataInizInteressi = "01/01/2013"
            dataInizInteressi = "31/12/2013"
        End If
        If CDate(data1) >= CDate("01/01/2014") And CDate(data1) <= CDate("31/12/2014") Then
            mDataInizInteressi = "01/01/2012"
            dataInizInteressi = "31/12/2014"
        End If

        If CDate(data1) >= CDate("31/12/2014") Then
            mDataInizInteressi = "01/01/2015"
            ' In the last band the period end is the payment date itself, so the single-period
            ' branch below is taken and gg2 stays zero.
            dataInizInteressi = data2
        End If

        ' data01 is the day after the first period's end. It starts the second interest period
        ' when payment falls past that end.
        data01 = CStr(DateAdd(DateInterval.Day, 1, CDate(dataInizInteressi)))

        ' If payment falls within the first period, all days go to gg1. Example: a payment 10 days
        ' after the due date gives gg1 = 10 + 1 = 11 and gg2 = 0.
        If CDate(data2) <= CDate(dataInizInteressi) Then
            data3 = CStr(data01)
            mDataInizInteressi2 = mDataInizInteressi
            gg1 = DateDiff(DateInterval.Day, CDate(data1), CDate(data2), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
            gg2 = "0"
        Else
            'gg interessi in anno di scadenza
            gg1 = DateDiff(DateInterval.Day, CDate(data1), CDate(dataInizInteressi), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
            gg2 = DateDiff(DateInterval.Day, CDate(data01), CDate(data2), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
            data3 = CStr(data2)
            ' The second interest-start text is chosen from the band containing data01, using the
            ' same bands as the first.
            If CDate(data01) >= CDate("01/01/2012") And CDate(data01) <= CDate("31/12/2012") Then mDataInizInteressi2 = "01/01/2012"
            If CDate(data01) >= CDate("01/01/2013") And CDate(data01) <= CDate("31/12/2013") Then mDataInizInteressi2 = "01/01/2013"
            If CDate(data01) >= CDate("01/01/2014") And CDate(data01) <= CDate("31/12/2014") Then mDataInizInteressi2 = "01/01/2012"
            If CDate(data01) >= CDate("31/12/2014") Then mDataInizInteressi2 = "01/01/2015"
        End If

        ' CalcolaImporti later reads these boxes back as the day counts for each interest period.
        txtGiorniRavv1.Text = gg1
        txtGiorniRavv2.Text = gg2

        'calcolo % sanzione ed interessi
        If gg1 + gg2 < 15 Then mPenale = 0.2 * (gg1 + gg2)
        If gg1 + gg2 >= 15 And gg1 + gg2 <= 30 Then mPenale = 1.5D
        If gg1 + gg2 > 30 And gg1 + gg2 <= 90 Then mPenale = 1.67D
        If gg1 + gg2 > 90 And gg1 + gg2 <= 364 Then mPenale = 3.75D
        ' Beyond 364 days the payment month, read from characters 4–5 of the payment text, chooses
        ' the rate: month 9 or earlier gives 4.2857, later gives 5.
        If gg1 + gg2 > 364 Then
            mMese = Val(Mid(txtDataRavv.Text, 4, 2))
            mGiorno = Val(Mid(txtDataRavv.Text, 1, 2))
            If mMese <= 9 Then
                mPenale = 4.2857D
            Else
                mPenale = 5
            End If
        End If
        ' Checked after the 364-day rule, so above 700 days the rate is 5 whatever the month.
        If gg1 + gg2 > 700 Then
            mPenale = 5
        End If

        ' Zero days means a zero rate, which Controlli then refuses.
        If gg1 + gg2 = 0 Then mPenale = 0

        ' Labels show each interest period's range. When there is a single period, the second
        ' label's start and end are both the day after the first period's end.
        LabelInt1.Text = "interessi dal " + mDataScadenza + " al " + CStr(dataInizInteressi)
        LabelInt2.Text = "interessi dal " + data01 + " al " + data3

        Dim oMisc As New QuickMastro.DateFormatter

        ' With the manual box ticked, the interest texts and penalty rate keep what the user
        ' typed, and CalcolaImporti uses those values instead.
        If Me.chkChangeManual.Checked = False Then
            txtInter1.Text = mDataInizInteressi
            txtInter2.Text = mDataInizInteressi2
            ' The rate is written with four decimals and passed through the shared decimal-text
            ' normaliser, so CalcolaImporti's Val can read it.
            txtAliqSanz.Text = Formatting.AmountFormatter.NormalizeDecimalText(oMisc.Format(mPenale, "0.0000"))
        End If

    End Sub

    ''' <summary>
    ''' Turns the amount to regularise, the rates and the day counts in the text boxes into penalty,
    ''' interest and total. It depends on CalcolaRavvedimento having filled those boxes first.
    ''' </summary>
    Private Sub CalcolaImporti()
        Dim decImporto As Decimal = CDec(Val(txtImportoDaRavvedere.Text))

        ' A zero or negative amount stops here and leaves the previous penalty, interest and total
        ' boxes unchanged. Controlli still refuses a zero amount.
        If decImporto <= 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Manca l'ammontare o il codice del tributo da ravvedere" & Chr(13) & vbCrLf & "Verificare gli importi e/o i codici tributo!", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        'get legal interest rate
        Dim PercSan As Decimal = CDec(Val(txtAliqSanz.Text))
        ' The interest percentages are whatever Val reads from the two interest-start boxes filled
        ' by CalcolaRavvedimento or typed by hand.
        Dim PercInt1 As Decimal = CDec(Val(txtInter1.Text))
        Dim PercInt2 As Decimal = CDec(Val(txtInter2.Text))
        Dim giorni1 As Integer = CInt(Val(txtGiorniRavv1.Text))
        Dim giorni2 As Integer = CInt(Val(txtGiorniRavv2.Text))

        'sanzione ravv.
        Dim intSANZ As Decimal = (decImporto * PercSan) / 100
        ' Math.Round on a Decimal with no mode rounds halves to even.
        intSANZ = Math.Round(intSANZ, 2)

        Dim intRavv As Decimal
        ' Simple daily interest on a 365-day year. At 1 percent for 11 days, 1000 gives about
        ' 0.3014, which rounds to 0.30.
        intRavv = decImporto * (PercInt1 / 100) * giorni1 / 365
        intRavv = Math.Round(intRavv, 2)

        Dim intRavv2 As Decimal = 0
        ' A nonzero day count converts to True, so second-period interest is computed only when
        ' gg2 was set.
        If giorni2 Then
            intRavv2 = decImporto * (PercInt2 / 100) * giorni2 / 365
            intRavv2 = Math.Round(intRavv2, 2)
        End If

        ' Str puts a leading space before non-negative numbers. Val and Trim, which read these
        ' boxes later, ignore it.
        txtImportoSanz.Text = Str(intSANZ)
        txtImportoInt.Text = Str(intRavv + intRavv2)

        'Importo da versare
        Dim impDaVers As Decimal = CDec(Val(txtImportoDaRavvedere.Text))
        ' With no penalty code chosen, the penalty is paid within the total and its own box is
        ' emptied. This keeps Controlli's penalty-code rule from firing.
        If Trim(cmbCodSanz.Text) = "Scegli un codice tributo" Then
            'voglio versare anche le sanzioni
            impDaVers += intSANZ
            txtImportoSanz.Text = ""
        End If
        ' The same folding applies to interest. The separate interest box is emptied so that
        ' interest is not counted twice.
        If Trim(cmbCodInt.Text) = "Scegli un codice tributo" Then
            'voglio versare gli interessi
            impDaVers += (intRavv + intRavv2)
            txtImportoInt.Text = ""
        End If
        ' Example: amount 1000, penalty 22.00, interest 0.30, both placeholders left → total
        ' 1022.30, and both separate boxes are empty.
        txtDebito.Text = Str(impDaVers)

    End Sub

End Class
End Namespace
