' Puts an invoice form into either a view-only state or a delete-confirmation state and fills it
' from table records read through the sx_ cursor functions. SoloVisualizza and SetModCancella both
' reload through LoadInvoiceData2, then clear _isBusy, check the number and reset the totals
' before hiding, locking or showing controls. OnOkClick, on the delete button, asks for a document
' number in a dialog, stores it in FormattedNumber and calls SetModCancella again.
' LoadInvoiceData2 opens each table with a BatchRunner call and releases it with sx_Close before
' it opens the next one.
Imports Apollo.ApolloAPI
Imports GemBox.Spreadsheet
Imports Newtonsoft.Json

Namespace Invoicing9
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 27 on each path in OnOkClick that closes the form, so the caller can read how the
    ''' form ended.
    ''' </summary>
    Public ExitKeyCode As Integer

    ''' <summary>
    ''' Loads the invoice named by FormattedNumber and disables or hides the editing areas, so the
    ''' form only displays the document.
    ''' </summary>
    Public Sub SoloVisualizza()
        Dim itemIndex As Integer

        ' These flags are set before loading, so handlers fired while controls are filled see
        ' loading mode and no pending edits.
        IsLoading = True
        IsDirty = False
        IsCancelMode = False

        Me.Text = StringTable.GetString2(96962)
        'DETTAGLIO APERTO IN SOLA VISUALIZAZIONE A SEGUITO DI RICERCA (ANCHE IN SEGUITO A "PRIMO"")

        InvoiceNumberBox.Text = FormattedNumber

        LoadInvoiceData2()
        ' LoadInvoiceData2 sets _isBusy to True partway through and leaves it set, so it is
        ' cleared here once loading is done.
        _isBusy = False
        Call ValidateNumberInput()
        RecalculateTotals(True)  'AZZERO IL FLEX
        ArticleFilter = ""

        ' Trim makes a name made only of spaces count as no attachment, which hides the viewer
        ' button.
        If Trim(AttachmentName) = "" Then
            cmdShowAllegato.Visible = False
        Else
            cmdShowAllegato.Visible = True
        End If


        Call AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)

        ' Only items from index 1 upward are blanked, so item 0 keeps its text. Each assignment
        ' has its own Try, so one failing item does not stop the loop.
        If StatusBar1.Items.Count > 1 Then
            For itemIndex = 1 To StatusBar1.Items.Count - 1

                Try
                    StatusBar1.Items(itemIndex).Text = ""
                Catch ex As Exception

                End Try
            Next
        End If

        cmdCancella.Visible = False
        FrameMulti.Visible = False
        Me.cmdInsFattura.Visible = False
        cmdAllegaIns.Visible = False

        IsAddingRow = False
        IsConfirmed = False
        flexFatture.ReadOnly = False
        Me.frameClifornitore.Enabled = False

        cmdOK.Visible = False
        cmdEraseAllegato.Visible = False

        Me.FrameNumData.Enabled = False

        frameBtnTools.Visible = False

        flexFatture.ReadOnly = True
        cmdArrotonda.Visible = False
        FramePagamento.Enabled = False
        FramePG.Enabled = False
        FrameDestinatario.Enabled = False
        FrameScadenze.Enabled = False
        chkScadModPg.Visible = False

        chkMultiConListini.Visible = False
        FrameAnnota.Enabled = False
        FrameParametri.Enabled = False


    End Sub
    ''' <summary>
    ''' Prepares the form to confirm deletion of the invoice in FormattedNumber. It returns False
    ''' when ValidateNumberInput rejects the loaded number, and then totals, invoice validation and
    ''' the attachment buttons are left as they were. OnOkClick closes the form on False.
    ''' </summary>
    Public Function SetModCancella() As Boolean
        Dim result As Boolean
        Dim validationResult As Integer

        result = True

        ' Both tab controls go back to their first page, so the confirmation starts from the
        ' header and the start of the body.
        ssTAB_FT_HEADER.SelectTab(0)
        ssTAB_FT_CORPO.SelectTab(0)

        ' The title shows the register number from SearchMode. The two ActionCode checks below can
        ' replace it.
        Me.Text = StringTable.GetString2(97016) + SearchMode.ToString

        cmdCancella.Visible = True
        FrameMulti.Visible = False
        Me.cmdInsFattura.Visible = False
        IsLoading = False
        IsDirty = False
        IsCancelMode = True
        IsAddingRow = False
        IsConfirmed = False

        ' Index 7 assumes the status bar has at least eight items; with fewer, this line throws.
        StatusBar1.Items(7).Text = StringTable.GetString2(97100)
        StatusBar1.Items(7).AutoSize = True

        ' ActionCode is compared with two string-table entries. If neither matches, the title set
        ' above stays.
        If ActionCode = StringTable.GetString2(97136) Then Me.Text = StringTable.GetString2(97146)

        If ActionCode = StringTable.GetString2(97196) Then Me.Text = StringTable.GetString2(96962)

        InvoiceNumberBox.Text = FormattedNumber


        Call ConfigureGrid()


        ' Same load as the view-only path; _isBusy is cleared afterwards because LoadInvoiceData2
        ' leaves it True.
        LoadInvoiceData2()
        _isBusy = False

        If ValidateNumberInput() = False Then
            result = False
        Else

            RecalculateTotals(True)  'AZZERO IL FLEX

            validationResult = 0
            Call ValidateInvoice(validationResult)
            ArticleFilter = ""


            ' The erase and show buttons follow the same blank-name check, so they are always
            ' shown or hidden together.
            If Trim(AttachmentName) = "" Then
                cmdEraseAllegato.Visible = False
                cmdShowAllegato.Visible = False
            Else
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            End If
        End If

        SetModCancella = result

    End Function
    ''' <summary>
    ''' Handles the delete button. ApplyRenumbering runs first on every path. Outside cancel mode
    ''' the form closes at once with exit code 27 and IsCancelledExit set.
    ''' </summary>
    Private Sub OnOkClick(sender As Object, e As System.EventArgs) Handles cmdCancella.Click

        Dim fTemp As QuickMastro.frm_FT_AskNumSingle

        ApplyRenumbering()

        If IsCancelMode = False Then
            ExitKeyCode = 27
            IsCancelledExit = True
            Me.Close()
            Exit Sub
        End If


        ' The number dialog gets the register from SearchMode and a document type from the string
        ' table.
        fTemp = New QuickMastro.frm_FT_AskNumSingle

        fTemp.pubNUMREGISTRO = SearchMode
        fTemp.pubTipoDOC = StringTable.GetString2(50566)

        Call fTemp.ShowDialog()

        ' A pubResult of 2 ends the form the same way as the other closing paths. Any other result
        ' takes the number typed in txtNumOp as the next invoice to load.
        If fTemp.pubResult = 2 Then
            fTemp.Dispose()
            ExitKeyCode = 27
            IsCancelledExit = True

            Me.Close()

            Exit Sub

        Else
            FormattedNumber = fTemp.txtNumOp.Text
            fTemp.Dispose()
        End If

        ' Reloads the form for the new number. If the number is rejected the form closes;
        ' otherwise focus goes back to the number box.
        If SetModCancella() = False Then
            ExitKeyCode = 27
            IsCancelledExit = True

            Me.Close()

        Else
            InvoiceNumberBox.Focus()

        End If

    End Sub
    ''' <summary>
    ''' Resets the form and fills it in a fixed order: price list choices, rows, register settings,
    ''' default payment code, the last number when none is given, register flags and rates, the
    ''' payment description, due-date labels and the bank account list. It returns early when no
    ''' invoice number can be found.
    ''' </summary>
    Public Sub LoadInvoiceData2()


        Dim index As Integer
        Dim bankValue As String
        Dim masterAccount As String
        Dim managementCode As String
        Dim rowSubCode As String
        Dim rowCode As String
        Dim accountLabel As String

        Dim withholdingRate As Decimal
        Dim contribRate As Decimal
        Dim rivalsaRate As Decimal
        Dim vatText As String

        Dim vatRate As Decimal

        Dim lastNumber As String


        Call AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)

        ' The combo gets a blank entry and then "0" to "9", 11 items in all, and starts on the
        ' blank one.
        Me.cmbListino.Items.Clear()
        Me.cmbListino.Text = ""
        Me.cmbListino.Items.Add("")
        For index = 0 To 9
            cmbListino.Items.Add(index.ToString)
        Next
        cmbListino.SelectedIndex = 0

        Call LoadRowsFromFile()

        frameAllegati.Visible = False

        If SessionState.AppState.BatchNote = StringTable.GetString2(30576) Then
            QuantityLabel2.Text = StringTable.GetString2(93750)
        Else
            QuantityLabel2.Text = StringTable.GetString2(93780)
        End If


        ' The register table is positioned on the record that matches SearchMode. Val turns the
        ' Integer into the numeric argument sx_Go takes.
        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

        Dim temp As Integer = (SearchMode)
        Call sx_Go(Val(temp))

        If sx_GetString(StringTable.GetString2(77356)) = StringTable.GetString2(16796) Then
            HasDefaultListino = True
        Else
            HasDefaultListino = False
        End If

        If sx_GetString(StringTable.GetString2(47106)) = StringTable.GetString2(16796) Then
            chkRicercaEan.Checked = True
        Else
            chkRicercaEan.Checked = False
        End If

        Call sx_Close()

        ' _isBusy stays True through ConfigureGrid, FitLayout and ResetForm and is still True on
        ' return; callers clear it.
        _isBusy = True

        lblNumReg.Text = SearchMode.ToString
        ContribTypeCode = ""

        Call ConfigureGrid()


        Call FitLayout()
        Call ResetForm()


        Data.BatchRunner.OpenReportAmountColumnTable("", True)

        ' The default payment code is read from the first record of this table.
        sx_Go(1)

        _defaultPaymentCode = sx_GetString(StringTable.GetString2(93816))


        Call sx_Close()

        ' When FormattedNumber is zero or not numeric, the scan for SearchMode 1 to 4 opens a
        ' table and the number is read from its last record. Example: a stored "  42" is trimmed,
        ' Val gives 42, and it is formatted with string-table entry 894. If the result is still
        ' zero, the method ends here without reading the register flags.
        If Val(FormattedNumber) = 0 Then
            Select Case SearchMode

                Case 1

                    Data.BatchRunner.RunTertiaryScanWithRetry(StringTable.GetString2(70), True)

                Case 2

                    Data.BatchRunner.RunQuaternaryScanWithRetry(StringTable.GetString2(70), True)

                Case 3

                    Data.BatchRunner.RunQuinaryScanWithRetry(StringTable.GetString2(70), True)


                Case 4

                    Data.BatchRunner.RunSenaryScanWithRetry(StringTable.GetString2(70), True)

            End Select

            Call sx_GoBottom()

            lastNumber = Trim(sx_GetString(StringTable.GetString2(29616)))

            Call sx_Close()

            FormattedNumber = Val(lastNumber).ToString(StringTable.GetString2(894))

            InvoiceNumberBox.Text = FormattedNumber

            If Val(FormattedNumber) = 0 Then
                Exit Sub
            End If

        End If

        ' The register record is read again for its flags. Each check box is ticked only when its
        ' field equals string-table entry 16796; any other content unticks it.
        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

        Call sx_Go(SearchMode)

        HasSpecialTax = False
        If sx_GetString(StringTable.GetString2(77336)) = StringTable.GetString2(106) Then
            HasSpecialTax = True
        End If

        If sx_GetString(StringTable.GetString2(77380)) = StringTable.GetString2(16796) Then
            chkRivIVA.Checked = True
        Else
            chkRivIVA.Checked = False
        End If

        If sx_GetString(StringTable.GetString2(77402)) = StringTable.GetString2(16796) Then
            chkRivContrib.Checked = True
        Else
            chkRivContrib.Checked = False
        End If

        If sx_GetString(StringTable.GetString2(77426)) = StringTable.GetString2(16796) Then
            chkRivRit.Checked = True
        Else
            chkRivRit.Checked = False
        End If

        'CONTRIBUTI
        If sx_GetString(StringTable.GetString2(77450)) = StringTable.GetString2(16796) Then
            chkContrIVA.Checked = True
        Else
            chkContrIVA.Checked = False
        End If

        If sx_GetString(StringTable.GetString2(77474)) = StringTable.GetString2(16796) Then
            chkContriRit.Checked = True
        Else
            chkContriRit.Checked = False
        End If

        'scorporo
        If sx_GetString(StringTable.GetString2(77498)) = StringTable.GetString2(16796) Then
            chkTrattContrib.Checked = True
        Else
            chkTrattContrib.Checked = False
        End If


        ' Rates come back from sx_GetDouble, are held as Decimal and are shown with two decimals.
        rivalsaRate = sx_GetDouble(StringTable.GetString2(77522))
        contribRate = sx_GetDouble(StringTable.GetString2(77546))
        withholdingRate = sx_GetDouble(StringTable.GetString2(77546))

        vatText = (sx_GetString(StringTable.GetString2(60770))).Trim
        vatRate = Val(vatText)

        txtAliqRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(rivalsaRate, 2)
        txtAliqContrib.Text = Formatting.AmountFormatter.FormatDecimal(contribRate, 2)

        ' The withholding rate is read from its own field here, and the text box and label are
        ' built from this value.
        withholdingRate = sx_GetDouble(StringTable.GetString2(77570))
        txtAliqRitAcc.Text = Formatting.AmountFormatter.FormatDecimal(withholdingRate, 2)


        lblRitAcc.Text = StringTable.GetString2(672) + txtAliqRitAcc.Text + StringTable.GetString2(93468)


        txtAliqIVA.Text = vatText


        mskDeskContoExtra.Text = sx_GetString(StringTable.GetString2(91086))
        txtDataDoc.Text = sx_GetString(StringTable.GetString2(29676))


        txtNOTE1.Text = sx_GetString(StringTable.GetString2(29694)).Trim
        txtNOTE2.Text = sx_GetString(StringTable.GetString2(91306)).Trim
        txtNOTE3.Text = sx_GetString(StringTable.GetString2(91320)).Trim

        txtCodFiscale.Text = sx_GetString(StringTable.GetString2(29946)).Trim
        txtPIVA.Text = sx_GetString(StringTable.GetString2(29970)).Trim
        PreviousInvoiceNumber = sx_GetString(StringTable.GetString2(77656))
        txtEsenzRivalsa.Text = sx_GetString(StringTable.GetString2(77594)).Trim

        ExtraCode = sx_GetString(StringTable.GetString2(77766)).Trim
        Call sx_Close()


        ' The labels are built from the text boxes after formatting, so they show the two-decimal
        ' values.
        lblContributi.Text = StringTable.GetString2(672) + txtAliqContrib.Text + StringTable.GetString2(93468)
        lblRitAcc.Text = StringTable.GetString2(672) + txtAliqRitAcc.Text + StringTable.GetString2(93468)
        lblRivalsa.Text = StringTable.GetString2(672) + txtAliqRivalsa.Text + StringTable.GetString2(93468)

        ' The description is looked up only for a non-blank code. A nonzero sx_Seek means the code
        ' was found; otherwise the description is cleared.
        txtCodPagamento.Text = _defaultPaymentCode
        If Trim(txtCodPagamento.Text) <> "" Then

            Data.BatchRunner.OpenReportTertiaryTable("", True)

            If sx_Seek(Trim(txtCodPagamento.Text)) <> 0 Then


                txtDeskCodPagamento.Text = (sx_GetString(StringTable.GetString2(44606))).Trim
            Else
                txtDeskCodPagamento.Text = ""
            End If

            Call sx_Close()
        End If

        CeeBox2.Text = Chr(32)

        SessionState.AppState.DeliveryMode = CStr(2)

        InvoiceNumberBox.Text = FormattedNumber
        ' The document date is taken from SessionState, replacing the value read from the register
        ' record.
        txtDataDoc.Text = SessionState.AppState.LastRunStamp
        optFattura.Checked = True
        optNota.Checked = False


        chkScade0.Checked = True
        ' Each label shows the day count from the document date to a due date through DateDiff; a
        ' due date 30 days after the document date gives 30.
        lblGiorni0.Text = StringTable.GetString2(480) + DateDiff(DateInterval.Day, AmountTools.AppHelpers.ParseDate(txtDataDoc.Text), AmountTools.AppHelpers.ParseDate(txtScade0.Text)).ToString + StringTable.GetString2(93854)
        lblGiorni1.Text = StringTable.GetString2(480) + DateDiff(DateInterval.Day, AmountTools.AppHelpers.ParseDate(txtDataDoc.Text), AmountTools.AppHelpers.ParseDate(txtScade1.Text)).ToString + StringTable.GetString2(93854)
        lblGiorni2.Text = StringTable.GetString2(480) + DateDiff(DateInterval.Day, AmountTools.AppHelpers.ParseDate(txtDataDoc.Text), AmountTools.AppHelpers.ParseDate(txtScade2.Text)).ToString + StringTable.GetString2(93854)
        lblGiorni3.Text = StringTable.GetString2(480) + DateDiff(DateInterval.Day, AmountTools.AppHelpers.ParseDate(txtDataDoc.Text), AmountTools.AppHelpers.ParseDate(txtScade3.Text)).ToString + StringTable.GetString2(93854)

        cmbContoBancarioPG.Items.Clear()


        Data.BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)

        ' Records 1 to 10 are visited, and a missing record is appended blank, so the combo always
        ' gets ten entries. Each entry is numbered with format entry 498 and shows the decoded
        ' master account and the bank value.
        For index = 0 To 9
            sx_Go(index + 1)
            If sx_Eof() Then
                sx_AppendBlank()
            End If

            rowCode = sx_GetString(StringTable.GetString2(9270)).Trim
            rowSubCode = sx_GetString(StringTable.GetString2(9280)).Trim

            managementCode = sx_GetString(StringTable.GetString2(93864)).Trim

            masterAccount = CodeValues.DataHelper.DecodeField((sx_GetString(StringTable.GetString2(9258))).Trim)

            accountLabel = (sx_GetString(StringTable.GetString2(85588))).Trim


            bankValue = (sx_GetString(StringTable.GetString2(93878))).Trim

            cmbContoBancarioPG.Items.Add((index + 1).ToString(StringTable.GetString2(498)) + StringTable.GetString2(93900) + masterAccount + StringTable.GetString2(93922) + bankValue)

        Next


        Call sx_Close()

        ' The first entry always exists, because the loop above always adds ten.
        cmbContoBancarioPG.SelectedIndex = 0

    End Sub
End Class
End Namespace
