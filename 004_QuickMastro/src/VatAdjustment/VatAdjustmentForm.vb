' Loads, recalculates and saves the VAT adjustment panel for one period of a client's archive.
' LoadFromArchive reads an interest rate from a first table, four adjustment amounts from a
' second, and the period's balances, dates and bank details from a third. It then fills the text
' boxes and calls Ricalc, which derives the amount due, the interest and the matured balance from
' those boxes. Each Validating handler reruns Ricalc, and cmdOK_Click writes the boxes back
' together with TrimmedInterest and MaturedCredit. LoadFromArchive must run first: it reads
' PeriodCode and FiscalCode, which this class never assigns, and sets CreditBalance and
' InterestRate, which Ricalc uses.
Imports System.ComponentModel
Imports System.Math
Imports Apollo
Imports ControlTheming
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState
Namespace VatAdjustment
Partial Friend Class VatAdjustmentForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Record number of the period, taken through Val, so "03" addresses record 3. Period 12 gets
    ''' the advance-payment fields and carries forward to record 13.
    ''' </summary>
    Public PeriodCode As String
    ''' <summary>
    ''' Only shown in the form title.
    ''' </summary>
    Public ReferenceCode As String
    ''' <summary>
    ''' Percentage read from the first table; Ricalc multiplies a negative amount due by
    ''' InterestRate / 100.
    ''' </summary>
    Public InterestRate As Decimal
    ''' <summary>
    ''' Balance of the period computed in LoadFromArchive, where zero or above means debit; Ricalc
    ''' starts every recalculation from it.
    ''' </summary>
    Public CreditBalance As Decimal
    ''' <summary>
    ''' Matured balance set by Ricalc; cmdOK_Click writes it as the opening balance of the following
    ''' record.
    ''' </summary>
    Public MaturedCredit As Decimal
    ''' <summary>
    ''' Interest of the period, seeded from the stored value and replaced by each Ricalc;
    ''' cmdOK_Click stores it when MotoreAttivo matches.
    ''' </summary>
    Public TrimmedInterest As Decimal
    ''' <summary>
    ''' Characters 3 to 4 pick which tables open and become the suffix of each table path.
    ''' </summary>
    Public FiscalCode As String
    ''' <summary>
    ''' True when the current period balance is a debit, that is, zero or above.
    ''' </summary>
    Private VersatoDebito As Boolean

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent so that the controls it receives already exist.
        AppUtilities.FC_AutoForeColorsubControls(Me, Nothing, Nothing)
    End Sub

	''' <summary>
	''' Called by the owner after setting PeriodCode, ReferenceCode and FiscalCode; it fills every
	''' box and ends with Ricalc, which sets the fields cmdOK_Click writes.
	''' </summary>
	Public Sub LoadFromArchive()

        ' Default advance date; it is replaced below only when the stored date is a real one.
        txtDataAcconto.Text = AppState.KeyInput

        lblTITOLO.Text = "QUADRO VA dal mese " & ReferenceCode
        Dim DebCredPeriodo As Decimal
        Dim DenoTrim As String
        Dim Riporto13 As Decimal
        Dim DescAcconto, NomeDipe, NomeBanca, DataPagamento, DataAcconto As String
        Dim RiportoDodici, SoloVera, IntCredito, DebCred, Credito1, Debito1,
            IvaVersata, SaldoPrecedente, IntRavv, Compensazioni, Interessi,
            Rettifica As Decimal
        Dim sIntRavv, sCompensazioni, sInteressi, sRettifica, Registrazione, sPath As String

        ' The same test chooses the source of each of the three tables: a file path built from
        ' AppState values plus characters 3 to 4 of FiscalCode, or a BatchRunner routine.
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(FiscalCode, 3, 2) <> AppState.ClientNote Then
            sPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonStopText & Mid(FiscalCode, 3, 2)
            BatchRunner.Setting43 = CShort(BatchRunner.TryOpenUniqueFile(sPath, "", StringTable.GetString2(396)))
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Else
            BatchRunner.ProcessFifthQueue("", True)
        End If

        ApolloAPI.sx_GoTop()
        Registrazione = ApolloAPI.sx_GetString(StringTable.GetString2(389292))
        ApolloAPI.sx_Close()

        ' Val yields 0 for non-numeric text, and a zero rate makes Ricalc compute zero interest.
        InterestRate = CDec(Val(Registrazione))

        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(FiscalCode, 3, 2) <> AppState.ClientNote Then
            sPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGoText & Mid(FiscalCode, 3, 2)
            BatchRunner.FourthCursor = CShort(BatchRunner.TryOpenUniqueFile(sPath, "", StringTable.GetString2(396)))
        Else
            BatchRunner.OpenReportExtraColumnQTable("", True)
        End If

        ' The four adjustment amounts are stored as text on the record numbered like the period.
        ApolloAPI.sx_Go(CInt(Val(PeriodCode)))
        sRettifica = ApolloAPI.sx_GetString(StringTable.GetString2(942538))
        sInteressi = ApolloAPI.sx_GetString(StringTable.GetString2(942552))
        sCompensazioni = ApolloAPI.sx_GetString(StringTable.GetString2(942566))
        sIntRavv = ApolloAPI.sx_GetString(StringTable.GetString2(942580))
        ApolloAPI.sx_Close()

        Rettifica = CDec(Val(sRettifica))
        Interessi = CDec(Val(sInteressi))
        Compensazioni = CDec(Val(sCompensazioni))
        IntRavv = CDec(Val(sIntRavv))

        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(FiscalCode, 3, 2) <> AppState.ClientNote Then
            sPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(FiscalCode, 3, 2)
            BatchRunner.LastIndexFourth = CShort(BatchRunner.TryOpenUniqueFile(sPath, "", StringTable.GetString2(396)))
        Else
            BatchRunner.OpenReportCodeColumnTable("", True)
        End If

        ApolloAPI.sx_Go(CInt(Val(PeriodCode)))
        SaldoPrecedente = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(270480)))
        IvaVersata = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(674496)))
        Debito1 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(787790)))
        Credito1 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(787806)))
        DebCred = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(787772)))
        IntCredito = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(674458)))
        SoloVera = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(674480)))
        RiportoDodici = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(753172)))
        DataAcconto = ApolloAPI.sx_GetString(StringTable.GetString2(942594))
        Dim Credito4, StornoDebito, Credito3, Credito2, Debito2, TotCrediti As Decimal
        Dim CredImposta As Decimal = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(753430)))
        Dim VersaAuto As Decimal = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(753450)))
        StornoDebito = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(787856)))
        Credito3 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(787872)))
        Credito2 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(787888)))
        Debito2 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(787908)))
        Credito4 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(787952)))
        Dim Formatter As New QuickMastro.DateFormatter()

        ' A negative opening balance whose size reaches AppState.PageMarginInches is reported and
        ' dropped to zero before it enters the period balance.
        If SaldoPrecedente < 0 Then
            If Math.Abs(SaldoPrecedente) >= AppState.PageMarginInches Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(942614) & Formatter.Format(SaldoPrecedente, StringTable.GetString2(60400)), MsgBoxStyle.Information, StringTable.GetString2(1720))
                SaldoPrecedente = 0
            End If
            CreditBalance = SaldoPrecedente
        End If

        txtBanca.Text = ApolloAPI.sx_GetString(StringTable.GetString2(942726))
        txtDipendenza.Text = ApolloAPI.sx_GetString(StringTable.GetString2(942742))

        ' Opening balance plus debits minus reversal and credits; for example -200 + 1000 - 0 -
        ' 300 = 500, which is a debit.
        CreditBalance = (SaldoPrecedente + ((Debito1 + Debito2) - StornoDebito)) - ((Credito1 + Credito2) + (Credito3 + Credito4))

        DataPagamento = ApolloAPI.sx_GetString(StringTable.GetString2(674520))
        NomeBanca = ApolloAPI.sx_GetString(StringTable.GetString2(942726))
        NomeDipe = ApolloAPI.sx_GetString(StringTable.GetString2(942742))
        DescAcconto = ApolloAPI.sx_GetString(StringTable.GetString2(942762))

        If Val(PeriodCode) = 12 Then
            ApolloAPI.sx_Go(13)

            Riporto13 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(753172)))

        End If

        ApolloAPI.sx_Select(BatchRunner.LastIndexFourth)
        ApolloAPI.sx_Close()

        ' A blank date mask, ten spaces or 01/01/1900 counts as no date and becomes
        ' AppState.KeyInput.
        If DataPagamento = "  /  /    " Or DataPagamento = Space(10) Or DataPagamento = "01/01/1900" Then DataPagamento = AppState.KeyInput
        If DataAcconto = "  /  /    " Or DataAcconto = Space(10) Or DataAcconto = "01/01/1900" Then
            DataAcconto = AppState.KeyInput
        Else
            txtDataAcconto.Text = DataAcconto
        End If

        DebCred = (SaldoPrecedente + ((Debito1 + Debito2) - StornoDebito)) - ((Credito1 + Credito2) + (Credito3 + Credito4))
        ' Builds a five-character rate label from the first four characters of the trimmed rate
        ' plus a slash, for example 1 gives "1/   " and 12.25 gives "12.2/".
        DenoTrim = Mid(Mid(Trim(Str(InterestRate) & Space(4)), 1, 4) & "/" & Space(4), 1, 5)

        lblIntTrim.Text = (StringTable.GetString2(942802) & DenoTrim & StringTable.GetString2(1202))

        lblIVAVersata.Text = StringTable.GetString2(942138)

        ' Only period 12 shows the advance fields. Elsewhere RiportoDodici is zeroed so that it
        ' stays out of TotCrediti.
        If Val(PeriodCode) = 12 Then
            lblAcconto.Text = StringTable.GetString2(941982)

            lblIVAVersata.Text = StringTable.GetString2(942836)

            txtAccontoIVA.Text = AmountFormatter.FormatDecimal(RiportoDodici, 2)
            lblAcconto.Visible = True
            txtAccontoIVA.Visible = True
            lblDataAcc.Visible = True
            txtDataAcconto.Visible = True
        Else
            lblAcconto.Visible = False
            txtAccontoIVA.Visible = False
            lblDataAcc.Visible = False
            txtDataAcconto.Visible = False
            RiportoDodici = 0
        End If

        TotCrediti = 0
        ' For example a DebCred of 500, a Rettifica of -100 and Compensazioni of -50 give 350.
        ' With SoloVera 0, IvaVersata 20 and no advance, TotCrediti becomes 370.
        DebCredPeriodo = (DebCred + Rettifica) + Compensazioni
        TotCrediti = Round(((DebCredPeriodo + SoloVera) + IvaVersata) + RiportoDodici, 2)
        ' Balance boxes show magnitudes only; the sign is carried by the label text and the
        ' colour, green for debit or zero and red for credit.
        If CreditBalance >= 0 Then

            lblIVAPERIODO.Text = StringTable.GetString2(942876)

            txtIVAPERIODO.ForeColor = Color.DarkGreen
        Else
            lblIVAPERIODO.Text = StringTable.GetString2(942932)
            txtIVAPERIODO.ForeColor = Color.Red
        End If

        If DebCredPeriodo >= 0 Then

            lblIVACredDebito.Text = StringTable.GetString2(942274)
            txtIVACredDeb.ForeColor = Color.DarkGreen
            ' VersatoDebito is set here and again by each Ricalc. cmdOK uses it to put the sign back
            ' on the displayed amount.
            VersatoDebito = True
        Else
            VersatoDebito = False
            lblIVACredDebito.Text = StringTable.GetString2(942986)
            txtIVACredDeb.ForeColor = Color.Red
        End If

        If TotCrediti >= 0 Then

            lblCredIVAMaturato.Text = StringTable.GetString2(942050)

            txtCredDebMat.ForeColor = Color.DarkGreen
        Else
            lblCredIVAMaturato.Text = StringTable.GetString2(943016)
            txtCredDebMat.ForeColor = Color.Red
        End If

        ' Math.Abs drops the sign, so code that reads these boxes back gets positive figures only.
        txtIVAPERIODO.Text = AmountFormatter.FormatDecimal(Math.Abs(CreditBalance), 2)

        txtIVACredDeb.Text = AmountFormatter.FormatDecimal(Math.Abs(DebCredPeriodo), 2)

        ' Overwritten by the Ricalc call at the end of this method.
        TrimmedInterest = SoloVera

        txtIntTrim.Text = AmountFormatter.FormatDecimal(Math.Abs(SoloVera), 2)

        txtIVAVersata.Text = AmountFormatter.FormatDecimal(IvaVersata, 2)

        txtCredDebMat.Text = AmountFormatter.FormatDecimal(Math.Abs(TotCrediti), 2)
        txtDataPagamento.Text = DataPagamento

        txtRettifica.Text = AmountFormatter.FormatDecimal(Rettifica, 2)

        txtInteressi.Text = AmountFormatter.FormatDecimal(Interessi, 2)
        txtCompensazioni.Text = AmountFormatter.FormatDecimal(Compensazioni, 2)
        txtIntRavv.Text = AmountFormatter.FormatDecimal(IntRavv, 2)

        txtCreditiImposta.Text = AmountFormatter.FormatDecimal(CredImposta, 2)
        txtVersamentiAUTOUE.Text = AmountFormatter.FormatDecimal(VersaAuto, 2)

        ' Recomputes from the boxes just filled, replacing the labels, colours and interest set
        ' above and setting MaturedCredit.
        Ricalc()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs)
        Close()

    End Sub

    ''' <summary>
    ''' Recomputes the derived amounts from the current text boxes and CreditBalance, then rewrites
    ''' the boxes, labels, colours, VersatoDebito, TrimmedInterest and MaturedCredit. Every
    ''' Validating handler and LoadFromArchive call it.
    ''' </summary>
    Private Sub Ricalc()
        Dim VerSecondaRata, SldoImp, A_Dovuto, Rettifica, CredDebMat, IvaVersata,
            VerSecondaRata1, RiportoDodici, RiportoGen, IntRavv, Interessi As Decimal

        ' Compensations, interest and late-payment interest may only be zero or negative; a
        ' positive entry is reported and reset to zero.
        Dim Compensazioni As Decimal = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtCompensazioni.Text)), 2))
        If Compensazioni > 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(943060), MsgBoxStyle.Information, StringTable.GetString2(1720))
            txtCompensazioni.Text = AmountFormatter.FormatDecimal(0, 2)
        End If

        Interessi = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtInteressi.Text)), 2))
        If Interessi > 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(943176), MsgBoxStyle.Information, StringTable.GetString2(1720))
            txtInteressi.Text = AmountFormatter.FormatDecimal(0, 2)
        End If

        IntRavv = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtIntRavv.Text)), 2))
        If IntRavv > 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(943278), MsgBoxStyle.Information, StringTable.GetString2(1720))
            txtIntRavv.Text = AmountFormatter.FormatDecimal(0, 2)
        End If

        ' The base balance comes from the field set in LoadFromArchive, not from a box, so editing
        ' boxes never changes it.
        RiportoGen = CreditBalance

        RiportoDodici = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtAccontoIVA.Text)), 2))

        VerSecondaRata1 = TrimmedInterest

        IvaVersata = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtIVAVersata.Text)), 2))

        CredDebMat = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtCredDebMat.Text)), 2))

        Rettifica = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtRettifica.Text)), 2))

        Interessi = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtInteressi.Text)), 2))

        ' This second read picks up the zero written above when a positive value was rejected.
        Compensazioni = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtCompensazioni.Text)), 2))

        IntRavv = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtIntRavv.Text)), 2))

        Dim VersaAuto As Decimal = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtVersamentiAUTOUE.Text)), 2))

        Dim CreditiImposta As Decimal = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtCreditiImposta.Text)), 2))

        ' For example a base of -1000, a Rettifica of 0 and Compensazioni of 0 give an amount due
        ' of -1000, which is a credit.
        A_Dovuto = (RiportoGen + Rettifica) + Compensazioni

        If Val(PeriodCode) <> 12 Then
            ' Interest applies only to a negative amount, and only when MotoreAttivo matches; with
            ' a rate of 1, -1000 gives -10.00. Any other case gives 0.
            If A_Dovuto < 0 And MotoreAttivo = StringTable.GetString2(16802) Then
                VerSecondaRata1 = Round(A_Dovuto * (InterestRate / 100), 2)
            Else

                VerSecondaRata1 = 0
            End If
        Else
            ' In period 12 the advance amount joins the base before the interest test, so -1000
            ' plus an advance of 400 gives -600, and -6.00 at 1 percent.
            SldoImp = A_Dovuto + RiportoDodici
            If SldoImp < 0 And MotoreAttivo = StringTable.GetString2(16802) Then
                VerSecondaRata1 = Round((SldoImp / 100) * InterestRate, 2)
                VerSecondaRata1 = Round(VerSecondaRata1, 2)
            Else
                VerSecondaRata1 = 0
            End If
        End If

        ' Continuing the example: -10 + -1000 + 0 paid + 0 advance = -1010, a matured credit.
        CredDebMat = Round(((VerSecondaRata1 + A_Dovuto) + IvaVersata) + RiportoDodici, 2)

        VerSecondaRata = Round(VerSecondaRata1 + A_Dovuto, 2)

        ' VersatoDebito records the sign that txtIVACredDeb loses when it shows
        ' Math.Abs(A_Dovuto); cmdOK_Click rebuilds the stored value from it.
        If A_Dovuto >= 0 Then
            lblIVACredDebito.Text = StringTable.GetString2(942274)
            txtIVACredDeb.ForeColor = ColorTranslator.FromOle(RGB(0, 155, 0))
            VersatoDebito = True
        Else
            VersatoDebito = False
            lblIVACredDebito.Text = StringTable.GetString2(942986)
            txtIVACredDeb.ForeColor = Color.Red
        End If

        If CredDebMat >= 0 Then
            lblCredIVAMaturato.Text = StringTable.GetString2(942050)
            txtCredDebMat.ForeColor = ColorTranslator.FromOle(RGB(0, 155, 0))
        Else
            lblCredIVAMaturato.Text = StringTable.GetString2(943016)
            txtCredDebMat.ForeColor = Color.Red
        End If

        txtIVACredDeb.Text = AmountFormatter.FormatDecimal(Math.Abs(A_Dovuto), 2)
        ' TrimmedInterest and MaturedCredit carry this calculation to cmdOK_Click, which does not
        ' call Ricalc itself.
        TrimmedInterest = VerSecondaRata1

        txtIntTrim.Text = AmountFormatter.FormatDecimal(Math.Abs(VerSecondaRata1), 2)
        ' Rewritten only for period 12, where the advance box is visible.
        If Val(PeriodCode) = 12 Then
            txtAccontoIVA.Text = AmountFormatter.FormatDecimal(RiportoDodici, 2)
        End If
        txtIVAVersata.Text = AmountFormatter.FormatDecimal(IvaVersata, 2)

        MaturedCredit = CredDebMat
        txtCredDebMat.Text = AmountFormatter.FormatDecimal(Math.Abs(CredDebMat), 2)
        txtVersamentiAUTOUE.Text = AmountFormatter.FormatDecimal(VersaAuto, 2)
        txtCreditiImposta.Text = AmountFormatter.FormatDecimal(CreditiImposta, 2)

    End Sub

    ''' <summary>
    ''' Saves without calling Ricalc, so it writes the boxes and the TrimmedInterest, MaturedCredit
    ''' and VersatoDebito values left by the last LoadFromArchive or Validating run.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim IntTrimestrale, SaldoMaturato, IvaVersata, Compensazioni, InteressiCredito, CredDebi As Decimal
        Dim sPath As String
        ' Opens the same table sources as LoadFromArchive, but passes StringTable.GetString2(70)
        ' where the load passed an empty string.
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(FiscalCode, 3, 2) <> AppState.ClientNote Then
            sPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGoText & Mid(FiscalCode, 3, 2)
            BatchRunner.FourthCursor = CShort(BatchRunner.TryOpenUniqueFile(sPath, StringTable.GetString2(70), StringTable.GetString2(396)))
        Else
            BatchRunner.OpenReportExtraColumnQTable(StringTable.GetString2(70), True)
        End If

        ApolloAPI.sx_Go(CInt(Val(PeriodCode)))
        ' The amounts are stored as the box text as displayed, matching how LoadFromArchive reads
        ' them back with Val.
        ApolloAPI.sx_Replace(StringTable.GetString2(942538), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRettifica.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(942552), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtInteressi.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(942566), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCompensazioni.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(942580), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIntRavv.Text))
        ApolloAPI.sx_Close()

        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(FiscalCode, 3, 2) <> AppState.ClientNote Then
            sPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(FiscalCode, 3, 2)
            BatchRunner.LastIndexFourth = CShort(BatchRunner.TryOpenUniqueFile(sPath, StringTable.GetString2(70), StringTable.GetString2(396)))
        Else
            BatchRunner.OpenReportCodeColumnTable(StringTable.GetString2(70), True)
        End If

        ApolloAPI.sx_Go(CInt(Val(PeriodCode)))
        CredDebi = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtAccontoIVA.Text)), 2))
        ' The box holds a magnitude. When VersatoDebito is set the value is negated, so a
        ' displayed debit of 500.00 is written as -500 and a credit of 300.00 as 300.
        InteressiCredito = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtIVACredDeb.Text)), 2))
        If VersatoDebito Then InteressiCredito = Round(InteressiCredito * -1, 2)
        ApolloAPI.sx_PutDouble(StringTable.GetString2(674458), CDbl(InteressiCredito))

        ' The same signed value goes into both fields.
        ApolloAPI.sx_PutDouble(StringTable.GetString2(787772), CDbl(InteressiCredito))
        ' Stored in the field LoadFromArchive reads as RiportoDodici.
        ApolloAPI.sx_PutDouble(StringTable.GetString2(753172), CDbl(CredDebi))
        ApolloAPI.sx_Replace(StringTable.GetString2(942594), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataAcconto.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(674520), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataPagamento.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(942726), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtBanca.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(942742), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDipendenza.Text))
        Compensazioni = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtCompensazioni.Text)), 2))
        ApolloAPI.sx_PutDouble(StringTable.GetString2(753410), CDbl(Compensazioni))
        Dim CrediImposta As Decimal = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtCreditiImposta.Text)), 2))
        Dim VersaAuto As Decimal = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtVersamentiAUTOUE.Text)), 2))
        ApolloAPI.sx_PutDouble(StringTable.GetString2(753430), CDbl(CrediImposta))
        ApolloAPI.sx_PutDouble(StringTable.GetString2(753450), CDbl(VersaAuto))

        ApolloAPI.sx_Select(BatchRunner.LastIndexFourth)
        ' Both branches move to the period record and write the paid VAT; only the order of the
        ' steps differs.
        If Val(PeriodCode) = 12 Then
            IvaVersata = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtIVAVersata.Text)), 2))
            ApolloAPI.sx_Go(CInt(Val(PeriodCode)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(674496), CDbl(IvaVersata))
        Else
            ApolloAPI.sx_Go(CInt(Val(PeriodCode)))
            IvaVersata = CDec(Round(Val(AmountFormatter.NormalizeDecimalText(txtIVAVersata.Text)), 2))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(674496), CDbl(IvaVersata))
        End If

        ' When MotoreAttivo matches, the interest is stored on the current record and the balance
        ' moves three records ahead, for example from 3 to 6. Otherwise it moves to the next
        ' record. From period 12 both routes reach record 13.
        If MotoreAttivo = StringTable.GetString2(16802) Then
            IntTrimestrale = TrimmedInterest
            ApolloAPI.sx_PutDouble(StringTable.GetString2(674480), CDbl(IntTrimestrale))

            If Val(PeriodCode) = 12 Then
                ApolloAPI.sx_Go(13)
            Else
                ApolloAPI.sx_Go(CInt(Val(PeriodCode) + 3))
            End If
        Else
            ApolloAPI.sx_Go(CInt(Val(PeriodCode) + 1))
        End If

        ' Written to the field that LoadFromArchive reads as SaldoPrecedente, so it becomes the
        ' opening balance of the later period.
        SaldoMaturato = MaturedCredit

        ApolloAPI.sx_PutDouble(StringTable.GetString2(270480), CDbl(SaldoMaturato))

        ApolloAPI.sx_Select(BatchRunner.LastIndexFourth)
        ApolloAPI.sx_Close()
        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(721836), MsgBoxStyle.Information, StringTable.GetString2(1720))
    End Sub

    ''' <summary>
    ''' Each Validating handler reruns Ricalc and restores e.Cancel, so leaving a box never blocks
    ''' focus even when Ricalc resets a value.
    ''' </summary>
    Private Sub txtAccontoIVA_Validating(sender As Object, e As CancelEventArgs) Handles txtAccontoIVA.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub

    Private Sub txtCompensazioni_Validating(sender As Object, e As CancelEventArgs) Handles txtCompensazioni.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub

    Private Sub txtCredDebMat_Validating(sender As Object, e As CancelEventArgs) Handles txtCredDebMat.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub

    Private Sub txtInteressi_Validating(sender As Object, e As CancelEventArgs) Handles txtInteressi.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub

    Private Sub txtIntRavv_Validating(sender As Object, e As CancelEventArgs) Handles txtIntRavv.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub

    Private Sub txtIntTrim_Validating(sender As Object, e As CancelEventArgs) Handles txtIntTrim.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub

    Private Sub txtIVACredDeb_Validating(sender As Object, e As CancelEventArgs) Handles txtIVACredDeb.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub

    Private Sub txtIVAVersata_Validating(sender As Object, e As CancelEventArgs) Handles txtIVAVersata.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub

    Private Sub txtRettifica_Validating(sender As Object, e As CancelEventArgs) Handles txtRettifica.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Same pattern as the other Validating handlers: the amount is reformatted by Ricalc when
    ''' focus leaves.
    ''' </summary>
    Private Sub txtVersamentiAUTOUE_Validating(sender As Object, e As CancelEventArgs) Handles txtVersamentiAUTOUE.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Closes without writing; only cmdOK_Click stores anything.
    ''' </summary>
    Private Sub cmdCancel_Click_1(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
    ''' <summary>
    ''' Same pattern as the other Validating handlers, keeping e.Cancel unchanged around Ricalc.
    ''' </summary>
    Private Sub txtCreditiImposta_Validating(sender As Object, e As CancelEventArgs) Handles txtCreditiImposta.Validating
        Dim Cancel As Boolean = e.Cancel
        Ricalc()
        e.Cancel = Cancel
    End Sub

End Class
End Namespace
