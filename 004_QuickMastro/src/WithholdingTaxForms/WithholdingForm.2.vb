' Drives a withholding-tax entry dialog. The constructor themes the controls, clears the form and
' fills the payee list. Callers then choose a mode through ShowNewRecord, ShowRecord or
' ShowMultipleLookup; each one sets FormMode, calls ResetForm and then fills the fields. The
' reason combo holds 27 fixed entries plus codes read row by row from a table, walked with the sx_
' cursor calls between AcquireDatabaseLock and sx_Close. SaveCausale writes to that table and
' cmdAzzera empties it, and both then rebuild the combo through LoadCausali.
Namespace WithholdingTaxForms
Partial Friend Class WithholdingForm
    Inherits System.Windows.Forms.Form

    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip

    ''' <summary>
    ''' ShowNewRecord copies this into the payee combo's text, so callers set it before making that
    ''' call.
    ''' </summary>
    Public PayeeName As String = ""
    ''' <summary>
    ''' Starts with the same string that ShowNewRecord assigns; ShowRecord and ShowMultipleLookup
    ''' each replace it with their own mode string.
    ''' </summary>
    Public FormMode As String = Resources2.StringTable.GetString2(135300)
    Private _irpefExempt As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run before theming and status-bar styling, because both work on
    ''' controls it creates. ExemptAmount, ExitCode and AccessCode are set before ResetForm and the
    ''' payee load run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ControlTheming.AppUtilities.FC_AutoForeColorsubControls(Me, Nothing, Nothing)
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
        ExemptAmount = 0
        ExitCode = 0
        AccessCode = Resources2.StringTable.GetString2(63552)
        ResetForm()
        LoadPercipienti(Resources2.StringTable.GetString2(1580))
    End Sub

    ''' <summary>
    ''' Fires on every check-state change. Checking locks the three withholding fields and
    ''' overwrites them along with the regional and municipal surcharge fields. Unchecking only
    ''' unlocks the fields and leaves their overwritten text in place.
    ''' </summary>
    Private Sub chkRegimiNoIrpef_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRegimiNoIrpef.CheckStateChanged
        If chkRegimiNoIrpef.Checked Then
            txtCompensoSoggRit.Enabled = False
            txtRitAcconto.Enabled = False
            txtRitImposta.Enabled = False
            txtCompensoSoggRit.Text = Resources2.StringTable.GetString2(31134)
            txtRitAcconto.Text = Resources2.StringTable.GetString2(31134)
            txtRitImposta.Text = Resources2.StringTable.GetString2(31134)

            txtCodiceP6.Text = Resources2.StringTable.GetString2(349052)
            ' The P6 code is set first and then replaced only when ArchiveKey is 24 or higher.
            ' Below that, the first value stays.
            If SessionState.AppState.ArchiveKey >= 24 Then txtCodiceP6.Text = Resources2.StringTable.GetString2(349060)

            txtCodiceP6_2.Text = ""
            txtCodiceP6_3.Text = ""

            txtAddRegRit.Text = Resources2.StringTable.GetString2(31134)
            txtAddRegImp.Text = Resources2.StringTable.GetString2(31134)
            txtAddRegSos.Text = Resources2.StringTable.GetString2(31134)
            txtAddComRit.Text = Resources2.StringTable.GetString2(31134)
            txtAddComImp.Text = Resources2.StringTable.GetString2(31134)
            ' The whole gross amount moves into the first not-subject sums field, while the second
            ' and third sums fields are blanked.
            txtSommeNonSogg.Text = txtAmmontareLordo.Text
            _txtSommeNonSoggSecond.Text = ""
            _txtSommeNonSoggThird.Text = ""

            ' Totals are recomputed only in the checked branch, so unchecking leaves the totals as
            ' they were until something else recalculates.
            RecalculateTotals() 'ritenuta
        Else
            txtCompensoSoggRit.Enabled = True
            txtRitAcconto.Enabled = True
            txtRitImposta.Enabled = True
        End If
    End Sub

    Private Sub cmdAggiornaAnagrafica_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAggiornaAnagrafica.Click

        ' After the import, the payee list is reloaded so rows it added appear in the combo.
        PriceListImport.PriceListModule.ImportPriceList(False, False)

        LoadPercipienti(Resources2.StringTable.GetString2(1580))

        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(108348), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

    End Sub

    Private Sub cmdAzzera_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAzzera.Click

        ' Any answer other than Yes returns before the table is touched.
        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(709436), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) <> MsgBoxResult.Yes Then Exit Sub

        Data.BatchRunner.AcquireDatabaseLock(Resources2.StringTable.GetString2(70))
        ' sx_Zap empties the table opened just above, and sx_Close releases it before LoadCausali
        ' opens a table again for reading.
        Apollo.ApolloAPI.sx_Zap()
        Apollo.ApolloAPI.sx_Close()

        LoadCausali()

        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(108348), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' The constructor starts ExitCode at 0, so 27 lets the caller tell a cancel apart from
        ' other exits.
        ExitCode = 27
        Me.Close()
    End Sub

    Public Sub ShowNewRecord()  'visualizza il dialog in modalita DEFAULT (nuovo record)
        FormMode = Resources2.StringTable.GetString2(135300)
        ' ResetForm runs first so values left from an earlier display are cleared before the
        ' properties are copied in.
        ResetForm()
        txtDataDoc.Text = PayeeCode
        txtImponibile.Text = Formatting.AmountFormatter.FormatDecimalPlaces(GrossAmount, 2)
        txtIVA.Text = Formatting.AmountFormatter.FormatDecimalPlaces(TaxableAmount, 2)
        txtNumDoc.Text = InvoiceNumber
        cmbPercipiente.Text = PayeeName
        txtTotFatt.Text = Formatting.AmountFormatter.FormatDecimalPlaces(TotalAmount, 2)

        ' ExemptAmount always fills the advance-withholding field. The taxable compensation gets
        ' GrossAmount only when ExemptAmount is above zero; at 0 it keeps whatever ResetForm left.
        txtRitAcconto.Text = Formatting.AmountFormatter.FormatDecimalPlaces(ExemptAmount, 2)
        If ExemptAmount > 0 Then
            txtCompensoSoggRit.Text = Formatting.AmountFormatter.FormatDecimalPlaces(GrossAmount, 2)
        End If

        RecalculateTotals()

        ' Only when AccessCode equals this string are status items 2 and 3 blanked; the strip then
        ' needs at least four items.
        If AccessCode <> Resources2.StringTable.GetString2(30576) Then

        Else
            StatusBar1.Items(2).Text = ""
            StatusBar1.Items(3).Text = ""
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Rebuilds the reason combo from scratch: the fixed entries first, then one entry per stored
    ''' row.
    ''' </summary>
    Private Sub LoadCausali()
        Dim l_COD_ALFA, l_COD_NUM As String
        Dim i As Integer

        comboCausale.Items.Clear()
        comboCausale.Text = ""

        With comboCausale
            .Items.Add(Resources2.StringTable.GetString2(709576))
            .Items.Add(Resources2.StringTable.GetString2(709766))
            .Items.Add(Resources2.StringTable.GetString2(710238))
            .Items.Add(Resources2.StringTable.GetString2(710592))
            .Items.Add(Resources2.StringTable.GetString2(710768))
            .Items.Add(Resources2.StringTable.GetString2(710902))
            .Items.Add(Resources2.StringTable.GetString2(711066))
            .Items.Add(Resources2.StringTable.GetString2(711554))
            .Items.Add(Resources2.StringTable.GetString2(711690))
            .Items.Add(Resources2.StringTable.GetString2(712342))
            .Items.Add(Resources2.StringTable.GetString2(712992))
            .Items.Add(Resources2.StringTable.GetString2(713124))
            .Items.Add(Resources2.StringTable.GetString2(713298))
            .Items.Add(Resources2.StringTable.GetString2(714186))
            .Items.Add(Resources2.StringTable.GetString2(714516))
            .Items.Add(Resources2.StringTable.GetString2(714888))
            .Items.Add(Resources2.StringTable.GetString2(715858))
            .Items.Add(Resources2.StringTable.GetString2(716030))
            .Items.Add(Resources2.StringTable.GetString2(716204))
            .Items.Add(Resources2.StringTable.GetString2(716300))
            .Items.Add(Resources2.StringTable.GetString2(716386))
            .Items.Add(Resources2.StringTable.GetString2(716500))
            .Items.Add(Resources2.StringTable.GetString2(716958))
            .Items.Add(Resources2.StringTable.GetString2(717474))
            .Items.Add(Resources2.StringTable.GetString2(717868))
            .Items.Add(Resources2.StringTable.GetString2(718918))
            .Items.Add(Resources2.StringTable.GetString2(720040))
        End With

        Dim ind As Integer = 0
        Data.BatchRunner.AcquireDatabaseLock("")
        Apollo.ApolloAPI.sx_GoTop()
        ' The cursor walks from the top until sx_Eof returns nonzero. Rows whose alphanumeric code
        ' is blank after trimming are skipped.
        Do While Apollo.ApolloAPI.sx_Eof() = 0
            l_COD_ALFA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(720114)).Trim()
            l_COD_NUM = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(416714)).Trim()
            If l_COD_ALFA <> "" Then
                ' Stored codes are shown with a fixed prefix in front, which separates them from
                ' the fixed entries listed above.
                comboCausale.Items.Add(Resources2.StringTable.GetString2(720126) & l_COD_ALFA)
                ind += 1
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()

        'POSIZIONAMENTO OBBLIGATORIO
        comboCausale.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The key is the trimmed, upper-cased combo text. If it is empty, nothing is written, but the
    ''' combo is still reloaded.
    ''' </summary>
    Private Sub SaveCausale()
        Dim l_COD_NUM, l_VAL As String
        Dim riusc As Boolean
        Dim l_codice_causale, l_COD_TRIB As String

        l_codice_causale = UCase(Trim(comboCausale.Text))
        l_COD_TRIB = Trim(txtCodTributo.Text)
        If l_codice_causale <> "" Then

            riusc = False

            Data.BatchRunner.AcquireDatabaseLock(Resources2.StringTable.GetString2(70))
            Apollo.ApolloAPI.sx_GoTop()
            ' The scan compares codes case-insensitively. On a match it exits with the cursor
            ' still on that row, so the replaces below overwrite it instead of adding a duplicate.
            Do While Apollo.ApolloAPI.sx_Eof() = 0
                l_VAL = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(720114)).Trim()
                l_COD_NUM = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(416714)).Trim()

                If UCase(l_codice_causale) = UCase(l_VAL) Then
                    riusc = True
                    Exit Do
                End If

                Apollo.ApolloAPI.sx_Skip(1)
            Loop

            If riusc = False Then
                ' With no match, a blank row is appended and becomes the current row, so the
                ' replaces fill the new record.
                Apollo.ApolloAPI.sx_AppendBlank()
            End If

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(720114), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(l_codice_causale))  ' causale
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(416714), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(l_COD_TRIB))  ' codice ritenuta
            ' Commit comes before Close so both replaced fields are stored before the table is
            ' released.
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Close()

        End If

        LoadCausali()
    End Sub


    Public Sub ShowMultipleLookup(ByVal Seleziona_primo_abbinato_RINV_arch As Short)
        ' The main frame is disabled before loading, which leaves the loaded document view-only in
        ' this mode.
        FrameMain.Enabled = False

        FormMode = Resources2.StringTable.GetString2(97196)

        ResetForm()
        LoadDocument(Seleziona_primo_abbinato_RINV_arch)
    End Sub

    ''' <summary>
    ''' The argument is ByRef but is only read here: it is stored in RecordNumber and passed on to
    ''' LoadDocument.
    ''' </summary>
    Public Sub ShowRecord(ByRef Seleziona_primo_abbinato_RINV_arch As Short)

        FormMode = Resources2.StringTable.GetString2(493574)

        ResetForm()
        Me.RecordNumber = Seleziona_primo_abbinato_RINV_arch

        LoadDocument(Seleziona_primo_abbinato_RINV_arch)

        ' The title is set after LoadDocument, so it holds whatever value LoadDocument leaves.
        Me.Text = Resources2.StringTable.GetString2(720142)
    End Sub

End Class
End Namespace
