' Adds invoice-entry behaviour to the form: loading earlier documents for the current customer
' from a span of archives, checking a declaration of intent before an invoice is accepted,
' recalculating totals when rate fields change, and reacting when the customer field is validated.
' LoadInvoiceRows changes the shared AppState.ClientNote and ArchiveKey and calls
' FileSetup.rll_setfile for each archive it scans. It puts them back on both normal and error
' exits, so later code sees the starting archive again. The rate handlers and ValidateCustomer run
' from control events and take part in the form's recalculation and loading paths.
Imports QuickMastro.MsgBoxOverrides
Imports Apollo.ApolloAPI
Imports Data
Imports Resources2
Imports SessionState
Imports Formatting
Imports Calculations
Imports FileServices


Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits Form

#Region "Variabili Locali"

#End Region


    ''' <summary>
    ''' Fills ListaCodifiche_FE and ListaNomi_FE from index 1 with up to 30 matching documents,
    ''' taking each document code and the archive key it was found in. As a side effect it sets
    ''' SecondTextPrefix, InvoiceKind, ConsigneeName, the invoice/credit-note options and txtDataDoc
    ''' from what it reads. Both date arguments are read as day in characters 1-2, month in 4-5 and
    ''' year in 7-10.
    ''' </summary>
    Public Sub LoadInvoiceRows(ByVal COD_TIPO_FATT As String, ByVal Facquisto As String, DA_Dataord As String, A_DatAord As String, ByRef ListaCodifiche_FE As Object, ByRef ListaNomi_FE As Object)
        On Error GoTo errHandler
        Dim Dfattura As String
        Dim DNote As String
        Dim i As Integer
        ' Clears slots 1 to 30 first, so entries left from an earlier call cannot survive past the
        ' new count n.
        i = 1
        Do
            ListaCodifiche_FE(i) = ""
            ListaNomi_FE(i) = ""
            i = i + 1
        Loop Until i > 30 'max 30 fatture

        ' Reads settings from the record at OperationMode; when the type matches either of two
        ' codes it also reads the record at OperationMode + 8 before taking InvoiceKind.
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        sx_Go(OperationMode)
        Dim PARTIVA_INT As String
        If COD_TIPO_FATT = StringTable.GetString2(50548) Or COD_TIPO_FATT = StringTable.GetString2(50566) Then
            Dim Cerca_code As Integer
            Cerca_code = OperationMode + 8
            sx_Go(Val(Cerca_code))
            SecondTextPrefix = sx_GetString(StringTable.GetString2(90972)).Trim
            PARTIVA_INT = sx_GetString(StringTable.GetString2(77052)).Trim
        End If
        Dim NewInvoiceKind As Integer = sx_GetInteger(StringTable.GetString2(60746))
        InvoiceKind = NewInvoiceKind
        sx_Close()
        ' The year difference sets how many earlier archives are scanned. For example,
        ' "01/03/2022" to "31/01/2024" gives AnniArray 2, and a reversed range gives 0, so only
        ' the current archive is scanned.
        Dim Arraystart As Object = Val(Mid(DA_Dataord, 7, 4))
        Dim arrayDuration As Short = Val(Mid(A_DatAord, 7, 4))
        Dim AnniArray As Object = 0
        If arrayDuration >= Arraystart Then
            AnniArray = arrayDuration - Arraystart
        End If
        ' Holds the current archive number so it can be restored; it stays Nothing if an error
        ' happens before this line, and the handler checks for that.
        Dim ProgressivoSalvato As String = AppState.ClientNote
        Dim n As Short = 0
        Dim trovatoARRETR As Boolean = False
        ' Walks from the oldest archive to the current one. With a saved number of 5 and AnniArray
        ' 2, it visits 3, 4 and then 5, so n counts matches in that order.
        For i = AnniArray To 0 Step -1
            AppState.ClientNote = (Val(ProgressivoSalvato) - i).ToString(StringTable.GetString2(498))
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            ' Archives with no file at the computed destination are skipped without opening any
            ' table.
            If System.IO.File.Exists(AppState.ReportDestinationText) Then

                ' The invoice type chooses between two families of tables and OperationMode picks
                ' one of four in each; the cursors selected inside the loop below must follow the
                ' same pairing.
                If COD_TIPO_FATT = StringTable.GetString2(50548) Then
                    Select Case OperationMode
                        Case 1
                            BatchRunner.RunOrderFive("", True)
                        Case 2
                            BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3
                            BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4
                            BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select
                Else
                    Select Case OperationMode
                        Case 1
                            BatchRunner.RunTertiaryScanWithRetry("", True)
                        Case 2
                            BatchRunner.RunQuaternaryScanWithRetry("", True)
                        Case 3
                            BatchRunner.RunQuinaryScanWithRetry("", True)
                        Case 4
                            BatchRunner.RunSenaryScanWithRetry("", True)
                    End Select
                End If
                Dim Dfatt_Iniziale As String
                Dim Dfatt_Finale As String
                Dfatt_Iniziale = DA_Dataord
                Dfatt_Finale = A_DatAord
                Dim esitoQuery As Integer
                esitoQuery = sx_Query(StringTable.GetString2(96322))
                Dim numRecord As Integer
                numRecord = sx_QueryRecCount()
                sx_GoTop()
                ' And binds tighter than Or, so this branch runs when the current archive's query
                ' is empty or whenever OperationMode is 0; with nothing collected yet it returns
                ' at once on the current archive.
                If sx_Eof() And AppState.ClientNote = ProgressivoSalvato Or OperationMode = 0 Then
                    sx_CloseAll()
                    ' Leaving here does not undo anything, because the current archive already is
                    ' the saved one and rll_setfile has been called for it.
                    If n = 0 And AppState.ClientNote = ProgressivoSalvato Then Exit Sub


                Else

                    Dim Vecchio_ndoc As String
                    Vecchio_ndoc = ""
                    ConsigneeName = sx_GetString(StringTable.GetString2(29616))
                    ' Ends only through the Exit Do lines, which are reached at end of file or
                    ' once 30 entries are stored.
                    Do While 1 > 0
                        ' The work area is selected again on every pass, because other calls in
                        ' the body may change which area is current.
                        If COD_TIPO_FATT = StringTable.GetString2(50548) Then
                            Select Case OperationMode
                                Case 1
                                    sx_Select(BatchRunner.ScanCursorFive)
                                Case 2
                                    sx_Select(BatchRunner.ReportExtraColumnBBArea)
                                Case 3
                                    sx_Select(BatchRunner.ReportExtraColumnBFArea)
                                Case 4
                                    sx_Select(BatchRunner.ReportExtraColumnBGArea)
                            End Select
                        Else
                            Select Case OperationMode
                                Case 1
                                    sx_Select(BatchRunner.Setting112)
                                Case 2
                                    sx_Select(BatchRunner.FourthPassCursor)
                                Case 3
                                    sx_Select(BatchRunner.FifthPassCursor)
                                Case 4
                                    sx_Select(BatchRunner.Setting110)
                            End Select
                        End If
                        If sx_Eof() Or n = 30 Then Exit Do
                        Dim Dfattura_Iniziale As String
                        Dim Dfattura_Finale As String
                        Dim Dnumero_fatt As String
                        Dfattura = sx_GetString(StringTable.GetString2(29616))
                        Dnumero_fatt = sx_GetString(StringTable.GetString2(29648))
                        Dfattura_Iniziale = sx_GetString(StringTable.GetString2(29592)).Trim
                        Dfattura_Finale = sx_GetString(StringTable.GetString2(29676))

                        Dim Dday As Integer
                        Dim Dmonth As Integer
                        ' The lower bound of the range comes from DA_Dataord and the upper bound
                        ' from A_DatAord; the document date comes from its own date field in the
                        ' same layout.
                        Dday = Val(Mid(Dfatt_Iniziale, 1, 2))
                        Dmonth = Val(Mid(Dfatt_Iniziale, 4, 2))
                        Dim Dyear_da_par As Integer
                        Dyear_da_par = Val(Mid(Dfatt_Iniziale, 7, 4))

                        Dim Dday_par As Integer
                        Dim Dmonth_par As Integer
                        Dim DYear_par As Integer
                        Dday_par = Val(Mid(Dfatt_Finale, 1, 2))
                        Dmonth_par = Val(Mid(Dfatt_Finale, 4, 2))
                        DYear_par = Val(Mid(Dfatt_Finale, 7, 4))
                        Dim Dday_doc As Integer
                        Dim Dmonth_doc As Integer
                        Dim DYear_doc As Integer
                        Dday_doc = Val(Mid(Dfattura_Finale, 1, 2))
                        Dmonth_doc = Val(Mid(Dfattura_Finale, 4, 2))
                        DYear_doc = Val(Mid(Dfattura_Finale, 7, 4))
                        Dim Data_Ok As Integer = 0
                        ' Data_Ok starts at 0 and only a value of 1 after this call lets the
                        ' record through.
                        DateChecks.IsDatePartsInRange(Data_Ok, DYear_doc, Dmonth_doc, Dday_doc, Dyear_da_par, Dmonth, Dday, DYear_par, Dmonth_par, Dday_par)
                        If Data_Ok = 1 And Dfattura_Iniziale = StringTable.GetString2(94598) Then
                            ' A document is taken only when its number equals the trimmed
                            ' Facquisto, on top of the date check and the fixed code test.
                            If Trim(Facquisto) = Dnumero_fatt Then
                                Dim DINUM_SALVATO As String
                                DINUM_SALVATO = Dnumero_fatt
                                'solo se nuovo documento

                                If Dfattura = ConsigneeName And Vecchio_ndoc <> Dfattura Then
                                    ' Records only the first of consecutive records that share a
                                    ' document code. For example, codes A, A, B store A at n=1,
                                    ' skip the second A, then store B at n=2.
                                    Vecchio_ndoc = Dfattura
                                    trovatoARRETR = True
                                    Dnumero_fatt = sx_GetString(StringTable.GetString2(29648))
                                    If sx_GetString(StringTable.GetString2(61138)) = StringTable.GetString2(54286) Then
                                        ' The options and document date are overwritten by every
                                        ' match, so the last matching document in the scan decides
                                        ' what the form shows.
                                        optFattura.Checked = True
                                        optNota.Checked = False
                                    Else
                                        optFattura.Checked = False
                                        optNota.Checked = True
                                    End If
                                    txtDataDoc.Text = sx_GetString(StringTable.GetString2(29676))
                                    DNote = sx_GetString(StringTable.GetString2(59848))
                                    n = n + 1
                                    ListaCodifiche_FE(n) = Dfattura
                                    ListaNomi_FE(n) = AppState.ClientNote
                                Else
                                    ' When the code differs, ConsigneeName takes the new code and
                                    ' the loop restarts without skipping. The same record is then
                                    ' tested again and can be stored as a new document.
                                    If Dfattura <> ConsigneeName Then
                                        ConsigneeName = sx_GetString(StringTable.GetString2(29616))
                                    Else
                                        sx_Skip(1)
                                    End If
                                    Continue Do
                                End If
                            End If
                        End If
                        ' Matched records and records that fail the filters both advance here;
                        ' only the duplicate case above advances on its own.
                        sx_Skip(1)
                        If sx_Eof() Then
                            Exit Do
                        End If

                    Loop 'fine ciclo DO
                End If
                sx_CloseAll()
            End If
        Next
        ' Restores the starting archive after the scan so the rest of the form works on the same
        ' file it started with.
        AppState.ClientNote = ProgressivoSalvato
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()
        Exit Sub
' Shows the error and closes all tables, then restores the saved archive only if it was captured
' before the failure.
errHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        sx_CloseAll()
        If ProgressivoSalvato IsNot Nothing Then
            AppState.ClientNote = ProgressivoSalvato
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
        End If
    End Sub

#Region "Funzioni Locali"

    ''' <summary>
    ''' Returns False after showing a message when the declaration of intent is expired, incomplete
    ''' or exhausted. The first three checks stop at the first failure; the grid check reports every
    ''' offending row.
    ''' </summary>
    Private Function ValidateInvoice(ByVal Importo As Double) As Boolean
        Dim Valida As Boolean = True
        Dim Dimporto_max As String
        Dim Dutilizzato As String
        Dim Dimporto_utilizzare As Decimal
        Dim DAlfaIVA As String, DDataIVA As String
        Dim DdataFine As String
        Dim key As Integer
        Dim IMPSaldoC As Decimal, GiaUti As Decimal
        Dim k As Integer
        DAlfaIVA = Trim(txtDichiarazioneIntento.Text)
        DDataIVA = Trim(txtDataDichiarazione.Text)
        Dimporto_max = AmountFormatter.NormalizeDecimalText(txtDichiaraImportoMax.Text)
        Dimporto_utilizzare = CType(Val(Dimporto_max), Decimal)
        Dutilizzato = AmountFormatter.NormalizeDecimalText(txtDichiaraUtilizzato.Text)
        GiaUti = CType(Val(Dutilizzato), Decimal)
        ' The remaining amount is the declared maximum minus what has been used. For example,
        ' 10000 - 7500 leaves 2500, so an Importo of 3000 is rejected below unless CanRepeatLast
        ' is set.
        IMPSaldoC = CType(Dimporto_utilizzare - GiaUti, Decimal) 'massimo importo sforabile
        DdataFine = Trim(txtScadenzaDichiarazione.Text)
        ' The expiry check runs only when the expiry field holds a valid date, and it compares
        ' that date with the document date.
        If IsDate(DdataFine) Then
            Dim DDFinePar As Date
            Dim Dnow As Date
            DDFinePar = DdataFine
            Dnow = Trim(txtDataDoc.Text)
            If Dnow > DDFinePar Then
                MsgBox(StringTable.GetString2(111018), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Valida = False
                Return Valida
            End If
        End If
        ' A declaration identifier shorter than 17 characters after trimming, or an empty one, is
        ' refused.
        If Len(DAlfaIVA) < 17 Then
            MsgBox(StringTable.GetString2(103248), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Valida = False
            Return Valida
        End If
        If Len(DDataIVA) < 10 Or Not IsDate(DDataIVA) Then
            MsgBox(StringTable.GetString2(111256), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Valida = False
            Return Valida
        End If
        If CanRepeatLast = False Then
            If IMPSaldoC <= 0 Or CDbl(IMPSaldoC) < Importo Then
                MsgBox(StringTable.GetString2(111414), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Valida = False
                Return Valida
            End If
        End If

        ' Checks every grid row that has both a column 0 value and a column 6 code against the
        ' rate table. A row fails when the matched entry's column 6 text lacks the required
        ' marker.
        For k = 0 To flexFatture.RowCount - 1
            Dim DAQNTUL As String
            Dim Dnumero_fatt As String
            Dim Dnumfatt_da_abb As String
            Dim Dcod_contr As String
            DAQNTUL = Trim(flexFatture.TextMatrix(k, 0))
            Dnumero_fatt = Trim(flexFatture.TextMatrix(k, 1))
            Dnumfatt_da_abb = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(k, 5), 2)
            Dcod_contr = Trim(flexFatture.TextMatrix(k, 6))
            If Dcod_contr <> "" And DAQNTUL <> "" Then
                ' Only keys 1 to 100 of row 1 are searched, and blank entries are ignored, so a
                ' code not found in that range lets the row pass.
                For key = 1 To 100
                    If Trim(_vatRateTable(1, key)) <> "" And Trim(_vatRateTable(1, key)) = Dcod_contr Then
                        If _vatRateTable(6, key).Contains(StringTable.GetString2(110200)) = False Then
                            MsgBox(StringTable.GetString2(111616) & DAQNTUL & StringTable.GetString2(2238) & Dnumero_fatt & StringTable.GetString2(2238) & Dnumfatt_da_abb & StringTable.GetString2(480) & Dcod_contr & StringTable.GetString2(111822), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            Valida = False
                            ' Leaves only the key search for this row; the outer loop carries on,
                            ' so later rows can add their own messages.
                            Exit For ' non considero la riga
                        End If
                    End If
                Next
            End If
        Next
        Return Valida
    End Function
    ''' <summary>
    ''' Every rate field recalculates totals only while the form is visible, so filling these fields
    ''' while the form is hidden does not start a recalculation for each change.
    ''' </summary>
    Private Sub HideFormOnClickA(sender As Object, e As EventArgs) Handles txtAliqIVA.TextChanged
        If Me.Visible = True Then
            RecalculateInvoiceTotals(False)
        End If
    End Sub
    Private Sub HideFormOnClickB(sender As Object, e As EventArgs) Handles txtAliqRifContrib.TextChanged
        If Me.Visible = True Then
            RecalculateInvoiceTotals(False)
        End If
    End Sub
    Private Sub HideFormOnClickC(sender As Object, e As EventArgs) Handles txtAliqRifRitenuta.TextChanged
        If Me.Visible = True Then
            RecalculateInvoiceTotals(False)
        End If
    End Sub
    Private Sub HideFormOnClickD(sender As Object, e As EventArgs) Handles txtAliqRifRivalsa.TextChanged
        If Me.Visible = True Then
            RecalculateInvoiceTotals(False)
        End If
    End Sub
    ''' <summary>
    ''' Builds the label by placing the typed rate between two fixed strings, then recalculates so
    ''' the label and totals stay in step.
    ''' </summary>
    Private Sub UpdateWithholdingRateLabel(sender As Object, e As EventArgs) Handles txtAliqRitAcc.TextChanged
        If Me.Visible = True Then
            lblRitAcc.Text = StringTable.GetString2(672) & txtAliqRitAcc.Text & StringTable.GetString2(93468)
            RecalculateInvoiceTotals(False)
        End If
    End Sub
    Private Sub UpdateRecoveryRateLabel(sender As Object, e As EventArgs) Handles txtAliqRivalsa.TextChanged
        If Me.Visible = True Then
            lblRivalsa.Text = StringTable.GetString2(672) & txtAliqRivalsa.Text & StringTable.GetString2(93468)
            RecalculateInvoiceTotals(False)
        End If
    End Sub
    Private Sub UpdateContributionRateLabel(sender As Object, e As EventArgs) Handles txtAliqContrib.TextChanged
        If Me.Visible = True Then
            lblContributi.Text = StringTable.GetString2(672) & txtAliqContrib.Text & StringTable.GetString2(93468)
            RecalculateInvoiceTotals(False)
        End If
    End Sub
    ''' <summary>
    ''' Never sets e.Cancel, so focus always leaves the field. It does nothing while CancelOnEscape
    ''' or SkipDateValidation is set.
    ''' </summary>
    Private Sub ValidateCustomer(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        If CancelOnEscape = True Then Exit Sub
        If SkipDateValidation = True Then Exit Sub
        If Trim(txtCliente.Text) <> "" Then
            SyncGridArticle()
            ' With the repeat option checked, the customer's invoices are loaded only when
            ' CanRepeatLast is False. Otherwise the invoice type may turn on deferred VAT or split
            ' payment.
            If chkRiprendeLastFT.Checked = True Then 'riprende l'ultimo documento su cliente
                If CanRepeatLast = False Then LoadCustomerInvoices(True)
            Else
                If _invoiceType = StringTable.GetString2(16796) Then chkIVAEsigDiff.Checked = True
                If _invoiceType = StringTable.GetString2(106) Then chkSplitPayment.Checked = True
            End If
            ' Waits 250 ms on the UI thread before moving focus to the invoice grid.
            Threading.Thread.Sleep(250)
            flexFatture.Focus()
        Else
            ' An empty customer clears the account, address and tax-code fields so none of them
            ' stay from the previous customer.
            mskDeskConto.Text = ""
            mskDeskContoExtra.Text = ""
            _txtIndirizzo_0.Text = ""
            _txtIndirizzo_1.Text = ""
            _txtIndirizzo_2.Text = ""
            txtCodFiscale.Text = ""
            txtPIVA.Text = ""
        End If
    End Sub

#End Region

End Class
End Namespace
