' Fills the customer-account and payment-method lists, decides whether the currency-change fields
' can be edited, and handles the Validating events of the rate and account-code boxes. The Apollo
' calls work on one open table at a time, so each open is followed by reading records and then
' sx_Close before the next table is opened. The rate handlers normalise the typed number with Val
' and Str, and they keep the contribution rate and the rivalsa rate from both holding a value. The
' code and VAT boxes pass their value to a lookup dialog, directly or through the shared AppState,
' and read the chosen value back once the dialog closes.
Imports System.ComponentModel
Imports Data
Imports SessionState
Imports AccountLookup
Imports App.VatDetails
Imports Resources2


Namespace Invoicing8
Partial Friend Class InvoiceSettingsForm
    Inherits Form

#Region "*** DICHIARAZIONE VARIABILI CLASSE ***"
#End Region

    Public Sub ResetView()

    End Sub


#Region "***** ROUTINES PER TABELLINE APOLLO *****"

    ''' <summary>
    ''' For the current _printerIndex, opens three tables one after another and counts the records
    ''' in each. If any count is above zero, the change fields and chkAttivaValuta are locked;
    ''' otherwise the fields become editable and the checkbox is enabled. For example, counts 0, 2
    ''' and 0 give tot 2, so the fields are locked.
    ''' </summary>
    Private Sub UpdateChangeFieldState()
        'verifico se il cambio della valuta è consentito 

        Dim conta1 As Integer
        Dim conta2 As Integer
        Dim conta3 As Integer
        Dim tot As Integer


        ' _printerIndex is zero-based, hence the +1. For index 2, the third case of each of the
        ' three Select blocks runs.
        Select Case _printerIndex + 1
            Case 1
                BatchRunner.OpenReportExtraColumnAETable("", True)
            Case 2
                BatchRunner.OpenReportExtraColumnAATable("", True)
            Case 3
                BatchRunner.OpenReportExtraColumnASTable("", True)
            Case 4
                BatchRunner.OpenReportExtraColumnATTable("", True)
        End Select
        ' sx_RecCount reads the table that was just opened, so it has to come before sx_Close.
        conta1 = Apollo.ApolloAPI.sx_RecCount()
        Apollo.ApolloAPI.sx_Close()

        Select Case _printerIndex + 1
            Case 1
                BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                BatchRunner.AcquireOrderLock("")
            Case 3
                BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                BatchRunner.RunScanSequence("", True)
        End Select
        conta2 = Apollo.ApolloAPI.sx_RecCount()
        Apollo.ApolloAPI.sx_Close()

        Select Case _printerIndex + 1
            Case 1
                BatchRunner.RunOrderFive("", True)
            Case 2
                BatchRunner.OpenReportExtraColumnBBTable("", True)
            Case 3
                BatchRunner.OpenReportExtraColumnBFTable("", True)
            Case 4
                BatchRunner.OpenReportExtraColumnBGTable("", True)
        End Select
        conta3 = Apollo.ApolloAPI.sx_RecCount()
        Apollo.ApolloAPI.sx_Close()

        ' The fields are unlocked first so that the final state depends only on tot. Running this
        ' again after the records are gone unlocks them.
        Me.txtChange_Dsk.CtlEnabled = True
        Me.txtChange_ISO.CtlEnabled = True
        Me.txtChange_Dsk.ReadOnly = False
        Me.txtChange_ISO.ReadOnly = False

        tot = 0
        tot = conta1 + conta2 + conta3

        If tot > 0 Then
            'se c'è almeno una registrazione chiudo il cambio
            Me.txtChange_Dsk.CtlEnabled = False
            Me.txtChange_ISO.CtlEnabled = False
            Me.txtChange_Dsk.ReadOnly = True
            Me.txtChange_ISO.ReadOnly = True
            Me.chkAttivaValuta.Enabled = False
        Else
            'se non ci sono registrazioni riattivo
            Me.chkAttivaValuta.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Builds comboMastroClienti from a leading blank entry plus one line for each record whose
    ''' account field equals the filter string. Each line is the code, two spaces, the name padded
    ''' or cut to 30 characters, two spaces, then the account. After LoadInvoiceSettings runs, the
    ''' entry that matches the combo text is selected again.
    ''' </summary>
    Private Sub LoadCustomerList()
        Dim Pos As Integer, tmpRaz As String, tmpAlias As String, strConto As String, tmpContoRaz As String
        UpdateChangeFieldState()

        Me.comboMastroClienti.Items.Clear()
        ' Five spaces, a 30-character label and two spaces line this entry up with the columns of
        ' the record lines added below.
        Me.comboMastroClienti.Items.Add(Space(3) + Space(2) + Mid$(StringTable.GetString2(79002) + Space(30), 1, 30) + Space(2))


        BatchRunner.OpenReportOutputTextTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        ' sx_Eof returns 0 while records remain, so the loop walks the whole table from sx_GoTop.
        While Apollo.ApolloAPI.sx_Eof = 0
            tmpContoRaz = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
            tmpRaz = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim
            strConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050))
            If strConto = StringTable.GetString2(58) Then
                ' Mid$(name + Space(30), 1, 30) pads short names and cuts long ones, so "ABC"
                ' becomes "ABC" followed by 27 spaces.
                Me.comboMastroClienti.Items.Add(tmpContoRaz + Space(2) + Mid$(tmpRaz + Space(30), 1, 30) + Space(2) + strConto)
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        End While
        Apollo.ApolloAPI.sx_Close()

        ' Index 0 is the blank entry added above, so the combo starts on it.
        If Me.comboMastroClienti.Items.Count > 0 Then Me.comboMastroClienti.SelectedIndex = 0

        ' The four PDF-name options are cleared before LoadInvoiceSettings runs, so no option
        ' stays checked from an earlier load.
        Me._OptNomePDF1_0.Checked = False
        Me._OptNomePDF1_1.Checked = False
        Me._OptNomePDF1_2.Checked = False
        Me._OptNomePDF1_3.Checked = False

        Me.LoadInvoiceSettings()

        ' Only the first three characters are compared, padded with spaces. A text of "A01xyz"
        ' selects the first item starting with "A01", and an empty text matches the blank entry at
        ' index 0.
        tmpAlias = Me.comboMastroClienti.Text
        For Pos = 0 To Me.comboMastroClienti.Items.Count - 1
            If Mid$(Me.comboMastroClienti.Items.Item(Pos).ToString & Space(3), 1, 3) = Mid$(tmpAlias + Space(3), 1, 3) Then
                Me.comboMastroClienti.SelectedIndex = Pos
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Seeks the first record with the key and adds the trimmed field of each record until the end
    ''' of the table or until the key field changes. This only collects every match if matching
    ''' records sit next to each other in key order. If the seek fails, the list stays empty, and
    ''' the table is closed in both cases.
    ''' </summary>
    Private Sub LoadPaymentMethods()
        Dim tmpRec As Object
        Me.cmbPagamento.Items.Clear()
        BatchRunner.OpenReportExtraColumnAMTable("", True)

        If Apollo.ApolloAPI.sx_Seek(StringTable.GetString2(79058)) <> 0 Then
            tmpRec = 0
            Do Until Apollo.ApolloAPI.sx_Eof Or Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31266)).Trim <> StringTable.GetString2(79058)

                Me.cmbPagamento.Items.Add(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79066)).Trim)

                Apollo.ApolloAPI.sx_Skip(1)

            Loop
        End If
        Apollo.ApolloAPI.sx_Close()

    End Sub

#End Region

#Region "*** GESTIONE LABEL ***"
    ''' <summary>
    ''' Takes the current text from the box named by fieldKey and passes it to VatRateForm as
    ''' SelectedCode, with the description set to a marker string. The returned code is written back
    ''' to that same box.
    ''' </summary>
    Private Sub EditTaxRate(fieldKey As String)

        'do il valore corrente al nuovo dialogo
        'e quando torna indietro mi aspetto lo stesso valore più quelli aggiunti nel nuovo
        'dialogo
        'visualizzo il dialogo
        'SE C'è UN SOLO RECORD LO IMPOSTO


        Dim Target As String, ValoreA As String
        ' For any key other than the two below, the text of the active control is the starting
        ' value.
        Dim tmpVAlore As String = Trim(ActiveControl.Text)


        If fieldKey = StringTable.GetString2(16796) Then
            tmpVAlore = Trim(Me.txtAliqIVA.Text)
        End If
        If fieldKey = StringTable.GetString2(16802) Then
            tmpVAlore = Trim(Me.txtEsenzRivalsa.Text)
        End If

        '8759-Inizio
        tmpVAlore = Replace(tmpVAlore, StringTable.GetString2(1308), StringTable.GetString2(480))
        '8759-Fine

        Dim o_VatRateForm = New VatRateForm
        o_VatRateForm.IsClosing = False
        o_VatRateForm.SelectedCode = Trim(tmpVAlore)
        o_VatRateForm.SelectedDescription = StringTable.GetString2(30560)

        o_VatRateForm.PopulateForm()

        ' If PopulateForm changed the marker description, the code it settled on is taken without
        ' showing the dialog, as the comment above says about a single record.
        If o_VatRateForm.SelectedDescription = StringTable.GetString2(30560) Then o_VatRateForm.ShowDialog()

        ValoreA = o_VatRateForm.SelectedCode
        Target = o_VatRateForm.SelectedDescription

        If fieldKey = StringTable.GetString2(16796) Then Me.txtAliqIVA.Text = ValoreA
        If fieldKey = StringTable.GetString2(16802) Then Me.txtEsenzRivalsa.Text = ValoreA

        ' A new dialog is created on each call, so it is closed and disposed here.
        o_VatRateForm.Close()
        o_VatRateForm.Dispose()

    End Sub
#End Region

#Region "*** Handles txtiva_Validating, txtRivalsa_Validating e aliquote ***"

    Private Sub HandleResetRequested(sender As Object, e As EventArgs)
        ResetView()
    End Sub

    ''' <summary>
    ''' A non-zero contribution rate clears txtAliqRivalsa. e.Cancel is given back its incoming
    ''' value, so this handler does not hold focus in the box.
    ''' </summary>
    Private Sub ValidateContribRate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtAliqContrib.Validating
        Dim Cancel As Boolean = e.Cancel

        ' Val stops at the first non-numeric character, so a decimal comma is read as a point first;
        ' Str puts a space before non-negative numbers. For example, "4,5" becomes " 4.5" and "abc" " 0".
        Me.txtAliqContrib.Text = Str(Val(Replace(Me.txtAliqContrib.Text, ",", ".")))

        ' Val(" 0") is 0, so a zero or non-numeric entry leaves the rivalsa rate as it is.
        If Val(Me.txtAliqContrib.Text) = 0 Then GoTo esci
        Me.txtAliqRivalsa.Text = ""


esci:
        e.Cancel = Cancel


    End Sub

    Private Sub OnVatRateValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtAliqIVA.Validating
        Dim Cancel As Boolean = e.Cancel

        EditTaxRate(StringTable.GetString2(16796))

        e.Cancel = Cancel


    End Sub

    ''' <summary>
    ''' Uses the same normalisation with no effect on other boxes: "20,0" becomes " 20".
    ''' </summary>
    Private Sub FormatRitAccRate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtAliqRitAcc.Validating
        Dim Cancel As Boolean = e.Cancel

        Me.txtAliqRitAcc.Text = Str(Val(Replace(Me.txtAliqRitAcc.Text, ",", ".")))

        e.Cancel = Cancel

    End Sub

    Private Sub ValidateRivalsaRate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtAliqRivalsa.Validating
        Dim Cancel As Boolean = e.Cancel

        ' Normalised like the contribution rate.
        Me.txtAliqRivalsa.Text = Str(Val(Replace(Me.txtAliqRivalsa.Text, ",", ".")))

        ' Any non-zero rivalsa rate empties the contribution rate; for example "4" here makes
        ' txtAliqContrib "".
        If Val(Me.txtAliqRivalsa.Text) = 0 Then GoTo esci
        Me.txtAliqContrib.Text = ""


esci:


        e.Cancel = Cancel


    End Sub

    ''' <summary>
    ''' A zero or non-numeric value becomes 1, so "" ends as " 1". Commas are not replaced here, so
    ''' Val reads "1,5" as 1.
    ''' </summary>
    Private Sub ValidateChangeValue(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtChange_Val.Validating
        Dim Cancel As Boolean = e.Cancel
        Dim valore As Object = Val(Me.txtChange_Val.Text)

        If valore = 0 Then
            valore = 1
        End If

        Me.txtChange_Val.Text = Str(valore)

        e.Cancel = Cancel
    End Sub

    Private Sub OnCostCodeValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodCostoArticoli.Validating

        Dim Cancel As Boolean = e.Cancel

        SelectCostCode()

        e.Cancel = Cancel

    End Sub

    ''' <summary>
    ''' Sets AppState, which AccountLookupForm reads, to the typed code, the marker description and
    ''' a single filter string in every filter slot, then calls LookupItemCode. AppState must be set
    ''' before that call. The code and description are read back from AppState after the dialog is
    ''' disposed.
    ''' </summary>
    Private Sub SelectCostCode()
        Dim tmpCod As String = Me.txtCodCostoArticoli.Text

        '8759-Inizio
        tmpCod = Replace(tmpCod, StringTable.GetString2(1308), StringTable.GetString2(480))
        '8759-Fine


        Dim FindForm = New AccountLookupForm
        AppState.CurrentCode = tmpCod
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.ZOOMGRID = False
        '8559inizio
        AppState.DESKGRID = StringTable.GetString2(46092)
        AppState.FORMFILTER = StringTable.GetString2(46092)
        AppState.DESKGRIDCONTO = StringTable.GetString2(46092)
        AppState.FORMFILTERCONTO = StringTable.GetString2(46092)
        AppState.LICENZA = StringTable.GetString2(46092)
        AppState.LICENSED = StringTable.GetString2(46092)
        AppState.SELEZIONE = StringTable.GetString2(46092)
        AppState.FILTROCONTO = StringTable.GetString2(46092)
        '8559fine

        FindForm.ActionCode = ""

        ' A non-empty result from LookupItemCode, or a changed description, means the code was
        ' resolved without showing the dialog.
        If FindForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then FindForm.ShowDialog(Me)
        End If
        FindForm.Close()
        FindForm.Dispose()
        AppState.CurrentDescription = Trim(AppState.CurrentDescription)
        Me.txtCodCostoArticoli.Text = AppState.CurrentCode
        Me.txtDeskCodCostoArticoli.Text = AppState.CurrentDescription

    End Sub

    Private Sub OnContribCodeValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodRicContributi.Validating

        Dim Cancel As Boolean = e.Cancel
        PickAccountCode(2)

        e.Cancel = Cancel


    End Sub

    Private Sub OnDefaultCodeValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodRicDefault.Validating

        Dim Cancel As Boolean = e.Cancel
        PickAccountCode(1)

        e.Cancel = Cancel

    End Sub
    Private Sub OnWithholdingCodeValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodRitenute.Validating

        Dim Cancel As Boolean = e.Cancel
        PickAccountCode(3)

        e.Cancel = Cancel

    End Sub

    Private Sub OnVatCodeValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodRicRivalsa.Validating

        Dim Cancel As Boolean = e.Cancel
        PickAccountCode(4)

        e.Cancel = Cancel

    End Sub

    Private Sub OnDeductionCodeValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodTrattenute.Validating

        Dim Cancel As Boolean = e.Cancel
        PickAccountCode(5)

        e.Cancel = Cancel


    End Sub

    ''' <summary>
    ''' The number picks which box gives the starting code and which code and description boxes get
    ''' the result. The numbers are 1 for default, 2 for contributions, 3 for withholdings, 4 for
    ''' rivalsa and 5 for deductions. Each of the five Validating handlers above passes its own
    ''' number.
    ''' </summary>
    Private Sub PickAccountCode(ByRef tipo As Short)

        Dim tmpcodiCo As String

        Dim tmpShortcut As Short = _printerIndex


        Dim tmpCod As String


        If tipo = 1 Then tmpCod = Me.txtCodRicDefault.Text
        If tipo = 2 Then tmpCod = Me.txtCodRicContributi.Text
        If tipo = 3 Then tmpCod = Me.txtCodRitenute.Text
        If tipo = 4 Then tmpCod = Me.txtCodRicRivalsa.Text
        If tipo = 5 Then tmpCod = Me.txtCodTrattenute.Text

        '8759-Inizio
        tmpCod = Replace(tmpCod, StringTable.GetString2(1308), StringTable.GetString2(480))
        '8759-Fine


        Dim FindForm = New AccountLookupForm
        AppState.CurrentCode = tmpCod
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.ZOOMGRID = False
        '8559inizio
        AppState.DESKGRID = StringTable.GetString2(44972)
        AppState.FORMFILTER = StringTable.GetString2(45954)
        AppState.DESKGRIDCONTO = StringTable.GetString2(45960)
        AppState.FORMFILTERCONTO = StringTable.GetString2(16802)
        AppState.LICENZA = StringTable.GetString2(16796)
        AppState.LICENSED = StringTable.GetString2(44972)
        AppState.SELEZIONE = StringTable.GetString2(44972)
        AppState.FILTROCONTO = StringTable.GetString2(44972)

        '8559fine

        FindForm.ActionCode = ""

        If FindForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then FindForm.ShowDialog(Me)
        End If
        FindForm.Close()
        FindForm.Dispose()

        tmpcodiCo = AppState.CurrentCode
        ' The description is trimmed before it is copied into the matching description box below.
        AppState.CurrentDescription = Trim(AppState.CurrentDescription)

        If tipo = 1 Then
            Me.txtCodRicDefault.Text = AppState.CurrentCode
            Me.txtDeskCodRic.Text = AppState.CurrentDescription
        End If
        If tipo = 2 Then
            Me.txtCodRicContributi.Text = AppState.CurrentCode
            Me.txtDeskCodRicContrib.Text = AppState.CurrentDescription
        End If
        If tipo = 3 Then
            Me.txtCodRitenute.Text = AppState.CurrentCode
            Me.txtDeskDebitoRit.Text = AppState.CurrentDescription
        End If
        If tipo = 4 Then
            Me.txtCodRicRivalsa.Text = AppState.CurrentCode
            Me.txtDeskCodRicRiv.Text = AppState.CurrentDescription
        End If

        If tipo = 5 Then
            Me.txtCodTrattenute.Text = AppState.CurrentCode
            Me.txtDeskCreditoTratt.Text = AppState.CurrentDescription
        End If

    End Sub

    ''' <summary>
    ''' Runs the tax-rate dialog first and then checks the result. A non-zero value shows a message
    ''' and sets Cancel, which keeps focus in the box. Among the handlers here, this is the only one
    ''' that can cancel validation.
    ''' </summary>
    Private Sub ValidateExemptionAmount(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtEsenzRivalsa.Validating

        Dim Cancel As Boolean = e.Cancel
        EditTaxRate(StringTable.GetString2(16802))

        Dim tmpVAlore As Object = txtEsenzRivalsa.Text
        If Val(tmpVAlore) <> 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(79078), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Cancel = True
        End If
        e.Cancel = Cancel


    End Sub

    ''' <summary>
    ''' Any value above 4 is replaced on every text change. Setting Text inside this handler raises
    ''' TextChanged again, and this same check runs on it.
    ''' </summary>
    Private Sub LimitDecimalPlaces(ByVal sender As Object, ByVal e As EventArgs) Handles txtNumDecimali.TextChanged

        If Val(Me.txtNumDecimali.Text) > 4 Then
            Me.txtNumDecimali.Text = StringTable.GetString2(44972)
        End If


    End Sub

#End Region


End Class
End Namespace
