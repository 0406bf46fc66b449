' Keeps payment due dates, the payment code and generated invoices on the invoice form in step
' with the data tables. Due-date labels are recomputed against the document date. A payment code
' is resolved by filling shared AppState fields, running the account lookup form and copying its
' AppState results back into the text boxes. ComputeInstallments asks LoadDocumentRows for up to
' 30 numbered slots and turns them into one or several saved invoices. ScanPeriodRecords walks
' per-year archives by temporarily rewriting AppState.ClientNote and ArchiveKey, collecting
' distinct document numbers into a caller array. Both data paths read through the sx_ routines on
' whatever table the preceding BatchRunner call opened.
Imports Apollo.ApolloAPI
Imports Resources2
Imports SessionState

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' Set by ComputeInstallments to the same end date it writes into txtDataDoc, so it mirrors the
    ''' document date of the most recent invoice built there.
    ''' </summary>
    Public DocumentDate As String

#Region "Codice relativo alle scadenze pagamenti"

    ''' <summary>
    ''' Refreshes the day-count label for due-date row k (0 to 3; other values change nothing) and
    ''' keeps that due date from falling before the document date. Both boxes must parse as dates,
    ''' or the row is left untouched. Example: a document date of 10/01 and a due date of 05/01 give
    ''' a difference of -5, so the due box is reset to the document date and the label is rebuilt
    ''' showing 0 days.
    ''' </summary>
    Private Sub UpdateDueDays(ByRef k As Short)
        If k = 0 Then
            If IsDate(txtScade0.Text) And IsDate(txtDataDoc.Text) Then
                lblGiorni0.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & "gg"
                If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)) < 0 Then
                    txtScade0.Text = txtDataDoc.Text
                    lblGiorni0.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & "gg"
                End If
            End If
        End If
        ' Rows 1 to 3 repeat the same check against their own text box and label.
        If k = 1 Then
            If IsDate(txtScade1.Text) And IsDate(txtDataDoc.Text) Then
                lblGiorni1.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & "gg"
                If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)) < 0 Then
                    txtScade1.Text = txtDataDoc.Text
                    lblGiorni1.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & "gg"
                End If
            End If
        End If
        If k = 2 Then
            If IsDate(txtScade2.Text) And IsDate(txtDataDoc.Text) Then
                lblGiorni2.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & "gg"
                If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)) < 0 Then
                    txtScade2.Text = txtDataDoc.Text
                    lblGiorni2.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & "gg"
                End If
            End If
        End If
        If k = 3 Then
            If IsDate(txtScade3.Text) And IsDate(txtDataDoc.Text) Then
                lblGiorni3.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & "gg"
                If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)) < 0 Then
                    txtScade3.Text = txtDataDoc.Text
                    lblGiorni3.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & "gg"
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Runs when the payment code box is validated, not when the form closes. Unless
    ''' _suppressWarnings is set, it resolves the code through SelectPaymentCode. e.Cancel is
    ''' captured first and written back unchanged, so this handler itself never blocks focus from
    ''' leaving the box.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodPagamento.Validating
        Dim Cancel As Boolean = e.Cancel
        If _suppressWarnings = False Then Call SelectPaymentCode()
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Resolves the typed payment code into a code and description through the account lookup form,
    ''' which reads its inputs from AppState and writes its result there.
    ''' </summary>
    Private Sub SelectPaymentCode()

        Dim varCodPagamento, eta, tiporec As String
        Dim f, quale As Integer
        Dim Descrpag(15) As String

        Data.BatchRunner.OpenReportOutputTextTable("", True)

        ' quale is the 1-based counter passed to sx_Go for each record, and f is the next free
        ' description slot.
        quale = 1
        f = 1
        ' Slots 1 to 10 start with a placeholder so that unfilled descriptions still show text;
        ' only slots 1 to 8 are passed on below.
        For f = 1 To 10
            Descrpag(f) = "Non disponibile"
        Next

        f = 1

        Do
            sx_Go(quale)
            If sx_Eof <> 0 Then Exit Do
            eta = sx_GetString("DESCRPAG").Trim
            tiporec = sx_GetString("TIPOREC").Trim
            ' Only records whose TIPOREC is N supply a description. f reaching 9 means eight have
            ' been gathered, which matches the eight AppState description fields.
            If tiporec = "N" Then
                Descrpag(f) = eta
                f = f + 1
                If f >= 9 Then Exit Do
            End If
            quale = quale + 1
        Loop
        sx_Close()

        varCodPagamento = Trim(txtCodPagamento.Text)

        Dim Desk As AccountLookup.AccountLookupForm
        Desk = New AccountLookup.AccountLookupForm()

        ' Underscores in the typed code are replaced with string 480 before the code becomes the
        ' lookup key.
        varCodPagamento = Replace(varCodPagamento, "_", StringTable.GetString2(480))

        AppState.CurrentCode = varCodPagamento
        ' CurrentDescription is primed with string 30560. If LookupItemCode returns an empty
        ' string and the description still holds that value, the dialog is shown so the user can
        ' choose.
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.AppoggiRiferimento = False
        AppState.Descrizione1 = Descrpag(1)
        AppState.Descrizione2 = Descrpag(2)
        AppState.Descrizione3 = Descrpag(3)
        AppState.Descrizione4 = Descrpag(4)
        AppState.Descrizione5 = Descrpag(5)
        AppState.Descrizione6 = Descrpag(6)
        AppState.Descrizione7 = Descrpag(7)
        AppState.Descrizione8 = Descrpag(8)

        Desk.ActionCode = ""

        If Desk.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                Desk.ShowDialog(Me)
            End If
        End If
        Desk.Close()
        Desk.Dispose()

        ' Whatever the lookup left in AppState, whether or not the dialog was shown, becomes the
        ' new code and description on the form.
        varCodPagamento = AppState.CurrentCode

        txtCodPagamento.Text = AppState.CurrentCode
        txtDeskCodPagamento.Text = Trim(AppState.CurrentDescription)


    End Sub

    ''' <summary>
    ''' Builds and saves invoices from slots 1 to 30 of two buffers filled by LoadDocumentRows:
    ''' bufferinclude holds a number passed to LoadInvoice, and bufferincludestring holds its value.
    ''' With forza_aree True, one pass gathers every valid slot into a single invoice; with it
    ''' False, each valid slot becomes its own invoice. fat_tr counts saved invoices, and -99 means
    ''' the user declined at the confirmation prompt.
    ''' </summary>
    Public Function ComputeInstallments(ByVal forza_aree As Boolean, ByVal chiediConferma As Boolean, ByVal solo_occasionali As Boolean, ByVal scegliCliente As String, ByVal importo_cliMavDesk As String, ByVal data_inizio As String, ByVal data_fine As String, ByRef fatture_estratte As Object, ByRef fat_tr As Short, ByVal SenzaPopupRefreshCanc As Boolean) As Short


        Dim selezione, completo, sconto As String
        Dim uguale, primav As Boolean
        Dim valcom As String
        Dim ipi, ipip, idi, o1 As Integer
        Dim ipip2 As Integer


        fat_tr = 0
        fatture_estratte = 0

        ComputeInstallments = 0
        ' A blank client returns 0, with both ByRef outputs already reset.
        If Trim(scegliCliente) = "" Then Exit Function

        'Dimensiona gli array dove verranno memorizzate scadenze pagamento
        Dim bufferinclude(30) As String
        Dim bufferincludestring(30) As String

        selezione = scegliCliente
        completo = importo_cliMavDesk
        sconto = data_inizio

        ' data_inizio reaches LoadDocumentRows in the third position, through the variable named
        ' sconto.
        LoadDocumentRows(selezione, completo, sconto, bufferinclude, bufferincludestring, SenzaPopupRefreshCanc)

        If Val(bufferinclude(1)) > 0 Then
            ipip = 1
            ' o1 is the last slot a pass takes. It stays 30 when forza_aree is True, so the Loop
            ' While test ends the loop after one pass.
            o1 = 30
            Do
                uguale = False
                If forza_aree = False Then
                    ' Without forza_aree, each pass covers only slot ipip, and a slot with no
                    ' positive number or a zero value is skipped. Example: if only slots 1 and 3
                    ' are filled, invoices are made on passes 1 and 3, and fat_tr ends at 2 once
                    ' the pass for slot 30 finishes.
                    o1 = ipip
                    If Val(bufferinclude(ipip)) < 1 Or Val(bufferincludestring(ipip)) = 0 Then
                        uguale = True

                    End If
                End If
                If uguale = False Then
                    LoadInvoiceData()

                    txtCliente.Text = scegliCliente
                    Me.Refresh()

                    LoadClientData()

                    primav = False

                    optFattura.Checked = True

                    For ipi = ipip To o1
                        ipip2 = CInt(Val(bufferinclude(ipi)))

                        valcom = bufferincludestring(ipi)
                        If ipip2 > 0 And Val(valcom) <> 0 Then
                            ' The slot's number and value go into the first blank entry among
                            ' ItemDescriptions/ItemUnits 1 to 300. If no entry is blank, nothing
                            ' is recorded there, but LoadInvoice still runs.
                            For idi = 1 To 300
                                If Trim(ItemDescriptions(idi)) = "" Then
                                    ItemDescriptions(idi) = ipip2.ToString
                                    ItemUnits(idi) = valcom
                                    IsTotalsValid = True
                                    Exit For
                                End If
                            Next

                            LoadInvoice(ipip2, "DATADOC", "SCADENZA", valcom)
                            primav = True
                        End If
                    Next

                    ' primav is set only when at least one slot was loaded, so a pass with nothing
                    ' valid saves no invoice.
                    If primav Then

                        txtCliente.Text = scegliCliente


                        Me.Refresh()
                        LoadClientData()

                        ' IsPaymentFlagged ends False unless solo_occasionali is True.
                        IsPaymentFlagged = False

                        txtDataDoc.Text = data_fine
                        DocumentDate = data_fine

                        Me.Refresh()

                        IsPaymentFlagged = False

                        If solo_occasionali Then IsPaymentFlagged = True
                        If chiediConferma = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox("Continuare con la creazione di una NUOVA Fattura ?", MsgBoxStyle.YesNo, "Attenzione") = MsgBoxResult.No Then
                                fatture_estratte = 0
                                ' Leaving here skips saving this invoice and all later passes;
                                ' fat_tr keeps the count of invoices already saved.
                                Return -99
                            End If
                        End If

                        ValidateAndSave()

                        fat_tr = fat_tr + 1
                    End If
                End If
                ipip = ipip + 1
            Loop While o1 < 30
        End If

        ' Reached only if the user never declines; slot 30's number is reported as the extracted
        ' count.
        fatture_estratte = Val(bufferinclude(30))

        ' Returns slot 1's number, limited to the Short range.
        Return CShort(Math.Max(Math.Min(Val(bufferinclude(1)), Short.MaxValue), Short.MinValue))
    End Function

    ''' <summary>
    ''' Fills larr from index 1 with the distinct document numbers of records whose date lies
    ''' between da and a and whose type matches string 94598. It scans one archive per year and
    ''' returns how many numbers were added. Dates are read as dd/mm/yyyy by fixed character
    ''' positions.
    ''' </summary>
    Function ScanPeriodRecords(ByVal da As String, ByVal a As String, ByRef larr As Object) As Short

        Dim q_inc As Integer
        Dim k As Integer
        Dim anni, primoAnno As Integer
        Dim ultimoAnno, trovati As Short
        Dim anno_iniz, mese_iniz, giorno_iniz As Integer
        Dim anno_fine, mese_fine, giorno_fine As Integer
        Dim anno_attuale, mese_attuale, giorno_attuale As Integer
        Dim esito, numRecord, esitoQuery As Integer
        Dim nuovo, attivabufin As Boolean
        Dim inizio, fine, salvaNota, ultimoDoc, nomecodeunico As String
        Dim codRec, numRec, tipoRec, dataRec As String


        ScanPeriodRecords = 0

        ' larr is cleared first. An empty entry marks the end of the filled part, which both
        ' search loops below rely on.
        For q_inc = 1 To UBound(larr)

            larr(q_inc) = ""

        Next


        ' Characters 7 to 10 of each bound give the year; for example, 01/01/2021 to 31/12/2023
        ' gives anni 2. A reversed range gives 0, so only one archive is scanned.
        primoAnno = CInt(Val(Mid(da, 7, 4)))
        ultimoAnno = CShort(Val(Mid(a, 7, 4)))

        anni = 0
        If Not (ultimoAnno < primoAnno) Then anni = ultimoAnno - primoAnno

        salvaNota = AppState.ClientNote
        ultimoDoc = ""
        trovati = 0
        attivabufin = False


        ' k counts down, so archives are visited oldest first. With ClientNote holding 2023 and
        ' anni 2, the notes tried are 2021, 2022 and 2023, formatted with string 498, and each is
        ' made current through ArchiveKey and rll_setfile.
        For k = anni To 0 Step -1

            AppState.ClientNote = (Val(salvaNota) - k).ToString(StringTable.GetString2(498))
            AppState.ArchiveKey = AppState.ClientNote
            FileServices.FileSetup.rll_setfile()

            ' A year whose file at ReportDestinationText is missing is skipped.
            If System.IO.File.Exists(AppState.ReportDestinationText) Then

                Data.BatchRunner.RunOrderedPageBatch("", True)
                ' ActionKind picks which table is opened here and which area is selected in the
                ' loop below; values outside 1 to 4 open and select nothing.
                Select Case ActionKind
                    Case 1
                        Data.BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2
                        Data.BatchRunner.AcquireOrderLock("")
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4
                        Data.BatchRunner.RunScanSequence("", True)
                End Select

                inizio = da
                fine = a

                sx_GoTop()

                nomecodeunico = StringTable.GetString2(96322)
                esitoQuery = sx_Query(nomecodeunico)
                numRecord = sx_QueryRecCount

                ' An empty result ends the scan only on the archive whose note equals the saved
                ' one. If nothing has been found yet, the function returns 0 at once, before
                ' ClientNote, ArchiveKey and rll_setfile are restored at the end.
                If (sx_Eof Or numRecord = 0) And AppState.ClientNote = salvaNota Then
                    sx_CloseAll()
                    If trovati = 0 Then Exit Function
                Else
                    ' CurrentClientCode takes field 29616 of the first record returned by the
                    ' query.
                    CurrentClientCode = sx_GetString(StringTable.GetString2(29616))

                    Do
                        Select Case ActionKind
                            Case 1
                                sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                            Case 2
                                sx_Select(Data.BatchRunner.Setting68)
                            Case 3
                                sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                            Case 4
                                sx_Select(Data.BatchRunner.ScanCursor)
                        End Select

                        If sx_Eof <> 0 Then Exit Do

                        codRec = sx_GetString(StringTable.GetString2(29616))
                        numRec = sx_GetString(StringTable.GetString2(29648))
                        tipoRec = sx_GetString(StringTable.GetString2(29592)).Trim
                        dataRec = sx_GetString(StringTable.GetString2(29676))

                        nuovo = True
                        ' A number already in larr is ignored; the search stops at the first empty
                        ' entry.
                        For q_inc = 1 To UBound(larr)
                            If larr(q_inc) = numRec Then
                                nuovo = False
                                Exit For
                            End If
                            If larr(q_inc) = "" Then
                                Exit For
                            End If
                        Next

                        If nuovo Then
                            ' Example: 15/03/2023 splits into day 15, month 3 and year 2023. The
                            ' same split is applied to both bounds and to the record date.
                            giorno_iniz = CInt(Val(Mid(inizio, 1, 2)))
                            mese_iniz = CInt(Val(Mid(inizio, 4, 2)))
                            anno_iniz = CInt(Val(Mid(inizio, 7, 4)))

                            giorno_fine = CInt(Val(Mid(fine, 1, 2)))
                            mese_fine = CInt(Val(Mid(fine, 4, 2)))
                            anno_fine = CInt(Val(Mid(fine, 7, 4)))

                            giorno_attuale = CInt(Val(Mid(dataRec, 1, 2)))
                            mese_attuale = CInt(Val(Mid(dataRec, 4, 2)))
                            anno_attuale = CInt(Val(Mid(dataRec, 7, 4)))

                            esito = 0
                            Calculations.DateChecks.IsDatePartsInRange(esito, anno_attuale, mese_attuale, giorno_attuale, anno_iniz, mese_iniz, giorno_iniz, anno_fine, mese_fine, giorno_fine)

                            ' Only records that IsDatePartsInRange marks with esito 1 and whose type
                            ' matches string 94598 are collected.
                            If esito = 1 And tipoRec = StringTable.GetString2(94598) Then
                                ' ultimoDoc skips consecutive records that carry the same number.
                                ' The loop below adds a number to the first empty entry and counts
                                ' it, and adds nothing when larr is full.
                                If Trim(ultimoDoc) = "" Or Trim(ultimoDoc) <> numRec Then
                                    ultimoDoc = sx_GetString(StringTable.GetString2(29648))
                                    For q_inc = 1 To UBound(larr)
                                        'esce se trova la variabile gia presente nel buffer
                                        If larr(q_inc) = ultimoDoc Then
                                            Exit For
                                        End If

                                        If larr(q_inc) = "" Then
                                            larr(q_inc) = ultimoDoc
                                            trovati = trovati + 1
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        sx_Skip(1)

                        If sx_Eof <> 0 Then
                            Exit Do

                        End If

                    Loop
                End If

                sx_CloseAll()
            End If
        Next

        ' The caller's note and archive key are restored, and rll_setfile is rerun so the original
        ' archive is current again.
        AppState.ClientNote = salvaNota
        AppState.ArchiveKey = AppState.ClientNote
        FileServices.FileSetup.rll_setfile()

        ScanPeriodRecords = trovati

    End Function

End Class
End Namespace
