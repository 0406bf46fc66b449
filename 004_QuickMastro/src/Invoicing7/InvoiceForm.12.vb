' Gathers invoice documents across several yearly archive files into client lists, fills the
' destination picker for the current customer, and appends a rounding line to the invoice grid.
' LoadInvoiceRows changes AppState.ClientNote and AppState.ArchiveKey for each pass and calls
' FileSetup.rll_setfile after each change, then restores both. LoadDestinations fills
' _destinationRows and cmbSelDestinatario together. The selection handler relies on that shared
' indexing. AddRoundingAdjustment works only on flexFatture and ends with RecalculateTotals.
Imports Apollo.ApolloAPI
Imports Calculations
Imports Data
Imports FileServices
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set in LoadInvoiceRows from the Numero_Pagina field; a value above the Short range raises an
    ''' error that goes to that method's handler.
    ''' </summary>
    Dim PageNumber As Short

    ''' <summary>
    ''' Fills clienti and panoramici from index 1, up to 30 entries, each client paired with the
    ''' ClientNote value of the pass that found it. Slots that are not used are left as "".
    ''' </summary>
    Public Sub LoadInvoiceRows(ByVal codiceDocumento As String, ByVal dataDa As String,
                          ByVal dataA As String, ByRef clienti As Object, ByRef panoramici As Object, ByVal escludiImportoZero As Boolean)

        ' Any runtime error jumps to GestioneErrore, which shows the message, closes all cursors
        ' and puts ClientNote back.
        On Error GoTo GestioneErrore

        Dim importoDocumento As Decimal
        Dim clienteFatturare, codiceTrovato As String
        Dim esitoData, annoDoc, meseDoc, giornoDoc, annoFine, meseFine, giornoFine,
            annoInizio, meseInizio, giornoInizio As Integer
        Dim dataVariazione, statoDocumento, codice, cliente, ultimoCliente As String
        Dim numeroRecord, risultatoQuery As Integer
        Dim dataFine, dataInizio As String
        Dim passo As Integer
        Dim panoramicoOriginale As String
        Dim numeroPagina As Integer
        Dim k As Integer

        ' Both arrays must accept indexes 1 to 30, the same cap the read loop enforces.
        For k = 1 To 30
            clienti(k) = ""
            panoramici(k) = ""
        Next k

        Call BatchRunner.OpenReportExtraColumnAGTable("", True)
        sx_Go(BranchId)
        ' When StatusCode equals that marker, the page number comes from the record at BranchId +
        ' 4 rather than BranchId.
        If StatusCode = "Nuovo_IMMMM::::::::::::::" Then
            sx_Go(BranchId + 4)
        End If
        numeroPagina = sx_GetInteger("Numero_Pagina")
        PageNumber = numeroPagina
        sx_Close()

        Dim annoPrimo, annoUltimo, anniDaLeggere As Integer
        ' Dates are read as dd/mm/yyyy, so the year is characters 7 to 10. For example,
        ' "01/03/2022" to "15/06/2024" gives 2022 and 2024, so anniDaLeggere is 2. A reversed
        ' range gives 0.
        annoPrimo = Val(Mid$(dataDa, 7, 4))
        annoUltimo = Val(Mid$(dataA, 7, 4))

        If annoUltimo >= annoPrimo Then
            anniDaLeggere = annoUltimo - annoPrimo
        Else
            anniDaLeggere = 0
        End If

        ' Saved so every exit path can restore the archive selection.
        panoramicoOriginale = AppState.ClientNote

        Dim contatore As Short = 0
        Dim trovato As Boolean = False
        Dim n_Query As String
        Dim daAggiungere As Boolean

        ' Runs the oldest pass first. With anniDaLeggere = 2 there are three passes: the saved
        ' value minus 2, minus 1, then the saved value itself. A pass whose ReportDestinationText
        ' file is missing is skipped.
        For passo = anniDaLeggere To 0 Step -1
            AppState.ClientNote = (Val(panoramicoOriginale) - passo).ToString(StringTable.GetString2(498))
            AppState.ArchiveKey = AppState.ClientNote

            Call FileSetup.rll_setfile()

            If System.IO.File.Exists(AppState.ReportDestinationText) Then

                Select Case BranchId
                    Case 1
                        Call BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2
                        Call BatchRunner.AcquireOrderLock("")
                    Case 3
                        Call BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4
                        Call BatchRunner.RunScanSequence("", True)
                End Select


                dataInizio = dataDa
                dataFine = dataA
                n_Query = "Select * From tabFGT Where Tipo_Doc='FC' Order By Data_Documento"
                risultatoQuery = sx_Query(n_Query)
                numeroRecord = sx_QueryRecCount()

                sx_GoTop()

                ' And binds tighter than Or, so this branch runs when BranchId is 0, or when the
                ' final pass has no rows. The early exit happens only if nothing was collected;
                ' ClientNote already equals the saved value there.
                If sx_Eof() And AppState.ClientNote = panoramicoOriginale Or BranchId = 0 Then
                    sx_CloseAll()
                    If contatore = 0 And AppState.ClientNote = panoramicoOriginale Then Exit Sub
                Else

                    ultimoCliente = ""

                    ' Seeds the current client from the first row, which the client-change logic
                    ' below compares against.
                    CurrentStatus = sx_GetString("Cliente_ID")

                    Do
                        Select Case BranchId
                            Case 1
                                sx_Select(BatchRunner.ReportExtraColumnADArea)
                            Case 2
                                sx_Select(BatchRunner.Setting68)
                            Case 3
                                sx_Select(BatchRunner.ReportExtraColumnAEArea)
                            Case 4
                                sx_Select(BatchRunner.ScanCursor)
                        End Select

                        ' Stops at 30 entries, the size the arrays are cleared to.
                        If sx_Eof() Or contatore = 30 Then Exit Do

                        cliente = sx_GetString("Cliente_ID")
                        codice = sx_GetString("Codice_Documento")

                        statoDocumento = sx_GetString(StringTable.GetString2(29592)).Trim

                        dataVariazione = sx_GetString("Data_Ultima_Variazione")
                        giornoInizio = Val(Mid(dataInizio, 1, 2))
                        meseInizio = Val(Mid(dataInizio, 4, 2))
                        annoInizio = Val(Mid(dataInizio, 7, 4))
                        giornoFine = Val(Mid(dataFine, 1, 2))
                        meseFine = Val(Mid(dataFine, 4, 2))
                        annoFine = Val(Mid(dataFine, 7, 4))
                        giornoDoc = Val(Mid(dataVariazione, 1, 2))
                        meseDoc = Val(Mid(dataVariazione, 4, 2))
                        annoDoc = Val(Mid(dataVariazione, 7, 4))
                        esitoData = 0

                        ' esitoData starts at 0 and only a value of 1 set by IsDatePartsInRange
                        ' admits the row. The check uses Data_Ultima_Variazione, not the document
                        ' date.
                        DateChecks.IsDatePartsInRange(esitoData, annoDoc, meseDoc, giornoDoc, annoInizio,
                                 meseInizio, giornoInizio, annoFine, meseFine, giornoFine)

                        ' A row counts only when IsDatePartsInRange sets esitoData to 1 and the trimmed
                        ' state field holds the open state.
                        If esitoData = 1 And statoDocumento = StringTable.GetString2(94598) Then
                            ' Rows with another document code fall through to the skip at the end
                            ' of the loop.
                            If Trim(codiceDocumento) <> codice Then

                            Else
                                codiceTrovato = codice

                                ' Records a client only on its first qualifying row while it is
                                ' the current client. For rows A, A, B, the second A is skipped. B
                                ' first updates CurrentStatus without moving the cursor, then is
                                ' recorded on the next iteration. A client that reappears after
                                ' another one is recorded again.
                                If cliente = CurrentStatus And ultimoCliente <> cliente Then

                                    ultimoCliente = cliente

                                    trovato = True

                                    codice = sx_GetString("Codice_Documento")
                                    txtDataDoc.Text = sx_GetString("Data_Documento")
                                    clienteFatturare = sx_GetString("Cliente_ID_Da_Fatturare")
                                    importoDocumento = sx_GetDouble("Importo_Documento")

                                    daAggiungere = True
                                    ' A zero amount is left out when escludiImportoZero is set,
                                    ' but the client still counts as seen, so its later rows in
                                    ' the same run are skipped too.
                                    If escludiImportoZero = True And importoDocumento = 0 Then
                                        daAggiungere = False
                                    End If
                                    If daAggiungere = True Then
                                        contatore += 1
                                        clienti(contatore) = cliente
                                        panoramici(contatore) = AppState.ClientNote
                                    End If
                                Else
                                    ' No skip here, so the same row is evaluated again with the
                                    ' new CurrentStatus.
                                    If cliente <> CurrentStatus Then
                                        CurrentStatus = sx_GetString("Cliente_ID")
                                    Else
                                        sx_Skip(1)
                                    End If
                                    Continue Do
                                End If
                            End If
                        End If

                        sx_Skip(1)
                        If sx_Eof() Then Exit Do
                    Loop
                End If

                Call sx_CloseAll()
            End If

        Next passo

        ' Restores the archive selection after the last pass.
        AppState.ClientNote = panoramicoOriginale
        AppState.ArchiveKey = AppState.ClientNote

        Call FileSetup.rll_setfile()

        Exit Sub

GestioneErrore:


        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, vbCritical, "")
        Call sx_CloseAll()

        ' Restores only if the saved value was captured before the error.
        If panoramicoOriginale IsNot Nothing Then
            AppState.ClientNote = panoramicoOriginale
            AppState.ArchiveKey = AppState.ClientNote
            Call FileSetup.rll_setfile()
        End If

    End Sub
    ''' <summary>
    ''' Loads the customer's destinations into _destinationRows from row 1. Only columns 1 to 7 are
    ''' filled.
    ''' </summary>
    Private Sub LoadDestinations()

        Dim ip, iy As Integer
        Dim clienteRiga, codiceCliente As String

        txtID_Desti.Text = ""
        cmbSelDestinatario.Items.Clear()
        cmbSelDestinatario.Enabled = False

        For iy = 1 To 150
            For ip = 1 To 10
                _destinationRows(iy, ip) = ""
            Next ip
        Next iy

        codiceCliente = txtCliente.Text.Trim

        Call BatchRunner.RunOrderedItemBatch("", True)

        iy = 1

        ' The loop assumes the seek lands on the customer's first record and that its records
        ' follow one another. It ends at the first record for a different client.
        If sx_Seek(codiceCliente) Then

            Do

                ' At most 119 destinations are loaded, since iy starts at 1 and stops at 120.
                If iy >= 120 Then Exit Do


                If sx_Eof() Then Exit Do

                clienteRiga = sx_GetString("Cliente_ID").Trim
                If clienteRiga <> codiceCliente Then Exit Do

                _destinationRows(iy, 1) = sx_GetString("Codice_Destinatario").Trim
                _destinationRows(iy, 2) = sx_GetString("Destinatario_Ragione_Sociale").Trim
                _destinationRows(iy, 3) = sx_GetString("Destinatario_Ragione_Sociale1").Trim
                _destinationRows(iy, 4) = sx_GetString("Destinatario_Indirizzo").Trim
                _destinationRows(iy, 5) = sx_GetString("Destinatario_Indirizzo1").Trim
                _destinationRows(iy, 6) = sx_GetString("Destinatario_Citta").Trim
                _destinationRows(iy, 7) = sx_GetString("Destinatario_CAP").Trim

                ' The code is padded or cut to exactly 15 characters so the names line up in the
                ' list.
                cmbSelDestinatario.Items.Add(Mid(_destinationRows(iy, 1) & Space(15), 1, 15) & " " & _destinationRows(iy, 2))

                iy += 1

                sx_Skip(1)

            Loop

        End If

        sx_Close()

        If cmbSelDestinatario.Items.Count > 0 Then
            ' Putting the placeholder at index 0 makes each combo index equal its _destinationRows
            ' row, because data rows start at 1.
            cmbSelDestinatario.Items.Insert(0, StringTable.GetString2(96732))
            cmbSelDestinatario.SelectedIndex = 0
            cmbSelDestinatario.Enabled = True
        Else
            cmbSelDestinatario.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' When the combo is disabled, selezione stays Nothing, which VB compares equal to "". This is
    ''' the case when LoadDestinations sets SelectedIndex before enabling it, so nothing is copied.
    ''' </summary>
    Private Sub cmbSelDestinatario_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSelDestinatario.SelectedIndexChanged

        Dim ln As Integer
        Dim selezione As String

        If cmbSelDestinatario.Enabled Then
            selezione = Trim$(cmbSelDestinatario.Text)
            txtID_Desti.Text = ""
            txtDestina0.Text = ""
            txtDestina1.Text = ""
            txtIndirizzoDesti0.Text = ""
            txtIndirizzoDesti1.Text = ""
            txtIndirizzoDesti2.Text = ""
        End If

        ' Choosing the placeholder clears the fields and copies nothing.
        If selezione <> StringTable.GetString2(96732) And selezione <> "" Then

            ' The combo index is used directly as the array row, relying on the placeholder
            ' sitting at index 0.
            ln = cmbSelDestinatario.SelectedIndex

            txtID_Desti.Text = _destinationRows(ln, 1)
            txtDestina0.Text = _destinationRows(ln, 2)
            txtDestina1.Text = _destinationRows(ln, 3)
            txtIndirizzoDesti0.Text = _destinationRows(ln, 4)
            txtIndirizzoDesti1.Text = _destinationRows(ln, 5)
            ' City and postal code share one box, separated by a space.
            txtIndirizzoDesti2.Text = Trim(_destinationRows(ln, 6)) & " " & _destinationRows(ln, 7)
        End If

    End Sub

    ''' <summary>
    ''' Replaces any earlier rounding line with one that moves the net amount to a whole number.
    ''' </summary>
    Private Sub AddRoundingAdjustment()

        Dim w6 As Integer
        Dim rigaNuova As Short


        With flexFatture
            For w6 = 0 To .RowCount - 1
                ' A rounding line is identified by the two marker strings in columns 0 and 1. Exit
                ' For removes only the first match and avoids walking indexes that RemoveItem has
                ' shifted.
                If Trim$(.TextMatrix(w6, 0)) = Trim(StringTable.GetString2(31160)) And
                   Trim$(.TextMatrix(w6, 1)) = Trim$(StringTable.GetString2(96780)) Then
                    .RemoveItem(w6)
                    RecalculateTotals(False)
                    Exit For
                End If
            Next w6

            Dim netto, nettoArrotondato, differenza, importoRiga, scontoRiga, importoMassimo As Decimal

            netto = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))
            ' Math.Round on a Decimal rounds halves to even. For example, 123.46 gives a
            ' difference of -0.46, 100.50 gives -0.50, and 99.50 gives +0.50.
            nettoArrotondato = Math.Round(netto, 0)
            differenza = Math.Round(nettoArrotondato - netto, 2)

            rigaNuova = 0
            importoRiga = 0
            importoMassimo = -1

            ' Looks for the first row whose column 0 is blank to hold the new line. If none is
            ' found, rigaNuova stays 0.
            For w6 = 0 To .RowCount - 1
                If Trim$(.TextMatrix(w6, 0)) = "" Then
                    rigaNuova = w6
                    Exit For
                End If

                importoRiga = Val(AmountFormatter.RoundToDecimals(.TextMatrix(w6, 5), 2))
                scontoRiga = Val(.TextMatrix(w6, 9))
                If importoRiga > importoMassimo And scontoRiga = 0 Then
                    importoMassimo = importoRiga
                End If

            Next w6

            .TextMatrix(rigaNuova, 0) = StringTable.GetString2(31160)
            .TextMatrix(rigaNuova, 1) = StringTable.GetString2(96780)
            .TextMatrix(rigaNuova, 2) = StringTable.GetString2(16796)
            .TextMatrix(rigaNuova, 3) = ""
            .TextMatrix(rigaNuova, 13) = 1
            ' The difference goes into both columns 4 and 5 of the new line.
            .TextMatrix(rigaNuova, 4) = AmountFormatter.NormalizeDecimalText(differenza)
            .TextMatrix(rigaNuova, 5) = AmountFormatter.NormalizeDecimalText(differenza)
            .TextMatrix(rigaNuova, 6) = "-"

        End With

        ' Recalculates so the totals include the new rounding line.
        Call RecalculateTotals(False)

    End Sub

End Class
End Namespace
