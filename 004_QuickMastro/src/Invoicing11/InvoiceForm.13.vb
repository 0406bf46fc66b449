' Fills the invoice form from the data tables reached through the sx_ cursor calls, where each
' call acts on the currently selected work area and so depends on the sx_Select, sx_Seek or open
' call just before it. LoadDocumentRows walks a run of archive files, switching
' AppState.ClientNote, AppState.ArchiveKey and FileSetup.rll_setfile for each pass and restoring
' them at the end or on error, and returns the protocol and archive keys of matching documents.
' AdjustBalances subtracts document line quantities from numeric fields of item records.
' LoadRecipients fills Codicezzz and the recipient combo, which RecipientSelected then reads by
' index. RebalanceRoundingRow replaces a rounding row in flexFatture and recalculates totals
' around it.
Imports System.IO
Imports Apollo.ApolloAPI
Imports Calculations
Imports Data
Imports FileServices
Imports Formatting
Imports Lookup
Imports Resources2
Imports SessionState

Namespace Invoicing11
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' Recipient data shared by LoadRecipients and RecipientSelected; rows from 1 hold one
        ''' recipient each in columns 1 to 7, and row 0 is never filled, so a row number equals the
        ''' recipient's index in cmbSelDestinatario once the header entry sits at index 0.
        ''' </summary>
        Private Codicezzz(150, 10) As String

        ''' <summary>
        ''' Scans archives from the oldest to the current one, collecting up to 30 documents whose
        ''' date lies between datada and dataa and that belong to cliente. It stores them in slots 1
        ''' to 30 of vettoreDocu and vettoreProtocollo and leaves the form options and date box
        ''' showing the last document taken.
        ''' </summary>
        Public Sub LoadDocumentRows(ByVal cliente As String, ByVal datada As String, ByVal dataa As String, ByRef vettoreDocu As Object, ByRef vettoreProtocollo As Object, ByVal SoloFatturabili As Boolean)
            'VettoreDocu viene caricato con i numeri dei documenti generati (per ristampare, saperne il numero va caricato poi nella lista seleziona-documento)

            On Error GoTo gesterr

            Dim totaledocumento As Decimal
            Dim protox As String
            Dim varttipodocu As String
            Dim dodo, cnno, Cmese, [CDate], banno, bmese, bdate, aanno, amese, adate As Integer
            Dim DataB, fatturaxdb, Tipodocu, Qnumeroprot, precUltimo As String
            Dim totrec, tra As Integer
            Dim datoC, DataIniz As String
            Dim ilm As Integer
            Dim laa As String
            Dim ULTIMA_RIGA_USATA_DDT As Integer
            Dim aaa As Short

            'Richiesta numeri documenti generati e numeri protocolli
            For indice As Integer = 1 To 30
                ' Only slots 1 to 30 are cleared, matching the 30-document cap in the scan; slot 0
                ' is left as it is.
                vettoreDocu(indice) = "" 'numero protocollo chiamante
                vettoreProtocollo(indice) = "" 'numero archivio chiamante (visualizzato nella maschera di lista archivio)
            Next indice

            aaa = 0
            BatchRunner.OpenReportExtraColumnAGTable("", True)

            ' Positions the record from which the integer field is read into ColumnCount; when
            ' DocumentType matches the table value the record ActionKind + 4 is used instead.
            sx_Go(ActionKind)

            If DocumentType = StringTable.GetString2(54286) Then
                sx_Go(ActionKind + 4)
            End If

            ULTIMA_RIGA_USATA_DDT = sx_GetInteger(StringTable.GetString2(60746))
            ColumnCount = CShort(ULTIMA_RIGA_USATA_DDT)

            sx_Close()

            Dim giornia As Integer
            ' Characters 7 to 10 of a dd/mm/yyyy string are the year, so "15/03/2022" gives 2022;
            ' Val turns text that is not numeric into 0.
            Dim giorni As Integer = CInt(Val(Mid(datada, 7, 4)))
            Dim giorniFine As Short = CShort(Val(Mid(dataa, 7, 4)))
            giornia = 0
            ' giornia is the number of extra archive passes, 0 when the end year comes before the
            ' start year; for 01/01/2022 to 31/12/2024 it is 2.
            If Not giorniFine < giorni Then giornia = giorniFine - giorni

            laa = AppState.ClientNote
            Dim seleziona As Boolean = False
            Dim val_DataCinque As String
            Dim CC As Boolean

            ' Passes run from ilm = giornia down to 0, so with ClientNote "2024" and giornia 2 the
            ' archive keys are 2022, 2023 and then the original value; the last pass always uses
            ' the original key.
            For ilm = giornia To 0 Step -1

                AppState.ClientNote = (Val(laa) - ilm).ToString(StringTable.GetString2(498))
                AppState.ArchiveKey = AppState.ClientNote

                ' rll_setfile re-points the data files to the new key; an archive whose file does
                ' not exist is skipped without error.
                FileSetup.rll_setfile()

                If File.Exists(AppState.ReportDestinationText) Then

                    Select Case ActionKind
                        Case 1
                            BatchRunner.OpenReportExtraColumnADTable("", True)
                        Case 2
                            BatchRunner.AcquireOrderLock("")
                        Case 3
                            BatchRunner.OpenReportExtraColumnAPTable("", True)
                        Case 4
                            BatchRunner.RunScanSequence("", True)
                    End Select

                    DataIniz = datada
                    datoC = dataa

                    val_DataCinque = StringTable.GetString2(96322)

                    tra = sx_Query(val_DataCinque)
                    totrec = sx_QueryRecCount()

                    Call sx_GoTop()

                    ' Nothing is read when the current archive is empty or ActionKind is 0. With
                    ' ActionKind 0 the reading branch never runs, so aaa stays 0 and the first
                    ' existing archive ends the scan.
                    If (sx_Eof() And (AppState.ClientNote = laa)) Or (ActionKind = 0) Then

                        Call sx_CloseAll()
                        ' Ending the For still reaches the restore of ClientNote after the loop.
                        If aaa = 0 Then Exit For

                    Else

                        precUltimo = ""
                        ' Seeds the running protocol with the first row, so the first document of
                        ' the archive can be taken without the reset step below.
                        CurrentClientCode = sx_GetString(StringTable.GetString2(29616))

                        Do While 1

                            Select Case ActionKind
                                Case 1
                                    sx_Select(BatchRunner.ReportExtraColumnADArea)
                                Case 2
                                    sx_Select(BatchRunner.Setting68)
                                Case 3
                                    sx_Select(BatchRunner.ReportExtraColumnAEArea)
                                Case 4
                                    sx_Select(BatchRunner.ScanCursor)
                            End Select
                            ' The work area is re-selected each turn because sx_GetString and
                            ' sx_Skip act on whatever area is current.
                            If sx_Eof() Or aaa = 30 Then Exit Do

                            Qnumeroprot = sx_GetString(StringTable.GetString2(29616))
                            Tipodocu = sx_GetString(StringTable.GetString2(29648)) 'chiave documenti
                            fatturaxdb = sx_GetString(StringTable.GetString2(29592)).Trim 'Fattura da Generare/Generata
                            DataB = sx_GetString(StringTable.GetString2(29676))

                            ' Start, end and row dates are split into day, month and year by fixed
                            ' positions, so every date is expected as dd/mm/yyyy.
                            adate = CInt(Val(Mid(DataIniz, 1, 2)))
                            amese = CInt(Val(Mid(DataIniz, 4, 2)))
                            aanno = CInt(Val(Mid(DataIniz, 7, 4)))

                            bdate = CInt(Val(Mid(datoC, 1, 2)))
                            bmese = CInt(Val(Mid(datoC, 4, 2)))
                            banno = CInt(Val(Mid(datoC, 7, 4)))

                            [CDate] = CInt(Val(Mid(DataB, 1, 2)))
                            Cmese = CInt(Val(Mid(DataB, 4, 2)))
                            cnno = CInt(Val(Mid(DataB, 7, 4)))

                            ' Reset before each call; a row is taken only when IsDatePartsInRange leaves
                            ' dodo at 1.
                            dodo = 0

                            DateChecks.IsDatePartsInRange(dodo, cnno, Cmese, [CDate], aanno, amese, adate, banno, bmese, bdate)

                            ' A row is considered only if its date is in range and its status
                            ' field equals the table value; any other row falls through to sx_Skip
                            ' at the end of the loop.
                            If dodo = 1 And fatturaxdb = StringTable.GetString2(94598) Then

                                ' The trimmed cliente must equal the untrimmed field exactly.
                                If Trim(cliente) = Tipodocu Then

                                    varttipodocu = Tipodocu

                                    ' Only the first of consecutive rows sharing a protocol is
                                    ' taken. With protocols A, A, B and CurrentClientCode A, the
                                    ' first A is taken, the second is skipped by the Else branch,
                                    ' and B first updates CurrentClientCode, then is read again
                                    ' and taken.
                                    If Qnumeroprot = CurrentClientCode And precUltimo <> Qnumeroprot Then
                                        precUltimo = Qnumeroprot
                                        seleziona = True
                                        Tipodocu = sx_GetString(StringTable.GetString2(29648)) 'CLIENTE

                                        ' These controls are overwritten for each document taken,
                                        ' even one excluded by SoloFatturabili, so they end up
                                        ' showing the last match.
                                        If sx_GetString(StringTable.GetString2(61138)) = StringTable.GetString2(54286) Then
                                            optFattura.Checked = True : optNota.Checked = False
                                        Else
                                            optFattura.Checked = False : optNota.Checked = True
                                        End If

                                        txtDataDoc.Text = sx_GetString(StringTable.GetString2(29676)) 'DATA
                                        protox = sx_GetString(StringTable.GetString2(59848))
                                        totaledocumento = sx_GetDouble(StringTable.GetString2(30056))

                                        CC = True

                                        ' With SoloFatturabili set, a document whose total is
                                        ' exactly 0 is not returned, though it still updates the
                                        ' form and the duplicate tracking.
                                        If SoloFatturabili And totaledocumento = 0 Then
                                            'corpo documento vuoto non visualizzabile
                                            CC = False
                                        End If

                                        If CC Then
                                            aaa = aaa + 1
                                            vettoreDocu(aaa) = Qnumeroprot
                                            ' Records which archive key the document came from, so
                                            ' the caller can reopen the right file.
                                            vettoreProtocollo(aaa) = AppState.ClientNote
                                        End If

                                    Else

                                        ' Continue Do skips the sx_Skip at the end of the loop: a
                                        ' new protocol is read again on the next turn without
                                        ' moving, while a repeated protocol is moved past here.
                                        If Qnumeroprot <> CurrentClientCode Then
                                            CurrentClientCode = sx_GetString(StringTable.GetString2(29616))
                                        Else
                                            sx_Skip(1)
                                        End If
                                        Continue Do
                                    End If

                                End If

                            End If

                            ' Rows failing the date, status or client checks are passed over here.
                            sx_Skip(1)
                            If sx_Eof() Then Exit Do

                        Loop

                    End If

                    sx_CloseAll()

                End If

            Next ilm


            'DEVE ESSERE  AGGIUNTO IL GIORNO ZERO
            AppState.ClientNote = laa
            ' Restoring the key and calling rll_setfile again leaves the form pointing at the
            ' archive it had before the scan.
            AppState.ArchiveKey = AppState.ClientNote

            FileSetup.rll_setfile()

            Exit Sub
' On any error the message is shown, all areas are closed and, if the original key was already
' saved, it is restored.
gesterr:
            QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, CType(CDbl(StringTable.GetString2(1720)), MsgBoxStyle), "")
            sx_CloseAll()
            ' laa is still Nothing if the error came before it was read, and then nothing is
            ' restored.
            If laa IsNot Nothing Then
                AppState.ClientNote = laa
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()
            End If
        End Sub

        ''' <summary>
        ''' For each code slot whose barcode entry equals the current ClientNote, seeks its
        ''' document, reads each record of the same protocol and, for each line code found in the
        ''' item table, subtracts the line quantity from a field whose name joins a prefix chosen by
        ''' the document's type field and ActionKind.
        ''' </summary>
        Private Sub AdjustBalances()

            Dim ppri$
            Dim qcod As String
            Dim gg$
            Dim ordineprima As Integer
            Dim zzz As Integer
            Dim document$
            Dim ordinea As Integer
            Dim precu$
            Dim gestmagazz As String
            Dim uuu As Integer
            Dim qdet As Decimal
            Dim NETTOPRIMAv As Decimal
            Dim Opsum As String
            Dim tenercuradoPrimaOrig As Boolean = False

            BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
            ' gioco is the work area resolved for this action, or -1 when none resolves, in which
            ' case nothing is changed.
            Dim gioco As Short = ScheduleHelper.ResolveActionCode(StringTable.GetString2(50548), ActionKind, StringTable.GetString2(390))

            If gioco = -1 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(96376), MsgBoxStyle.Critical, StringTable.GetString2(2244))
            Else

                For uuu = 1 To 300
                    gestmagazz = Val(CodeColumn(uuu)).ToString(StringTable.GetString2(894))

                    ' Slots belonging to another ClientNote are not processed; the information
                    ' message is shown at most once per call.
                    If gestmagazz <> "" And ItemBarcodes(uuu) <> AppState.ClientNote Then
                        If Not tenercuradoPrimaOrig Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(96464), MsgBoxStyle.Information, StringTable.GetString2(1720))
                            tenercuradoPrimaOrig = True
                        End If
                    End If


                    If gestmagazz <> "" And ItemBarcodes(uuu) = AppState.ClientNote Then
                        sx_Select(gioco)

                        ' A document that cannot be found stops the whole method, so later slots
                        ' are left unadjusted and every area is closed first.
                        If sx_Seek(gestmagazz) = 0 Then
                            sx_CloseAll()
                            If Not _suppressWarnings Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(95302) + gestmagazz + StringTable.GetString2(45662), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            End If
                            Exit Sub
                        End If

                        precu$ = sx_GetString(StringTable.GetString2(29616)) 'numero protocollo

                        ordinea = 1
                        Do While 1
                            document$ = sx_GetString(StringTable.GetString2(29616))

                            ' ordinea grows by 15 per record, taking the values 1, 16, 31 and so
                            ' on, so the 1465 limit allows at most 98 records of one protocol (the
                            ' 98th has ordinea 1456).
                            If document$ = precu$ And ordinea < 1465 Then

                                Opsum = sx_GetString(StringTable.GetString2(61138))

                                ' Each record holds line fields numbered 1 to 16, because
                                ' ordineprima restarts at 1 for every record whatever ordinea is.
                                For zzz = ordinea To ordinea + 15
                                    sx_Select(gioco)
                                    ordineprima = 1 + (zzz - ordinea)
                                    qcod = sx_GetString(StringTable.GetString2(29806) + Val(ordineprima).ToString(StringTable.GetString2(498))) 'codice
                                    ' The item key is the first 13 characters, padded with spaces
                                    ' so short codes still give a 13-character key.
                                    gg$ = Mid(qcod + Space(13), 1, 13)

                                    If Trim(gg$) <> "" And Trim(gg$) <> Trim(StringTable.GetString2(31160)) And Trim(gg$) <> Trim(StringTable.GetString2(30530)) Then

                                        ' The quantity is read from characters 161 to 167 of the
                                        ' line text.
                                        qdet = Val(Mid(qcod, 161, 7))

                                        sx_Select(BatchRunner.ReportExtraColumnAFArea)

                                        If sx_Seek(gg$) Then

                                            ' Both branches subtract the same quantity; only the
                                            ' field prefix differs.
                                            If Opsum = StringTable.GetString2(50548) Then

                                                ppri$ = StringTable.GetString2(96678) + Trim(Str(ActionKind))
                                                NETTOPRIMAv = sx_GetDouble(ppri$)
                                                sx_PutDouble(ppri$, NETTOPRIMAv - qdet)

                                            Else

                                                ppri$ = StringTable.GetString2(96696) + Trim(Str(ActionKind))
                                                NETTOPRIMAv = sx_GetDouble(ppri$)
                                                sx_PutDouble(ppri$, NETTOPRIMAv - qdet)

                                            End If

                                            ' Each item update is committed on its own, so an
                                            ' early exit keeps the changes already made.
                                            sx_Commit()

                                        End If
                                    End If
                                Next
                            Else
                                Exit Do
                            End If

                            ' The item area was selected for the seek, so the document area must
                            ' be selected again before moving to the next record.
                            sx_Select(gioco)

                            sx_Skip(1)
                            If sx_Eof() Then Exit Do
                            ordinea = ordinea + 15
                        Loop
                    End If
                Next

                sx_CloseAll()

            End If

        End Sub

        ''' <summary>
        ''' Rebuilds the recipient list for the client in txtCliente and leaves the combo enabled
        ''' only when at least one recipient was found.
        ''' </summary>
        Private Sub LoadRecipients()

            cmbSelDestinatario.Items.Clear()

            cmbSelDestinatario.Enabled = False

            ' pulizia vettore e indici
            Dim ragsoc$
            Dim cccx As String
            Dim aa As Integer
            Dim bb As Integer
            ' Rows and columns from 1 are cleared, matching how they are filled and read.
            For aa = 1 To 150
                For bb = 1 To 10
                    Codicezzz(aa, bb) = ""
                Next
            Next
            'controlla ogni volta se il cliente presenta piu' destinazioni:

            cccx = txtCliente.Text.Trim

            BatchRunner.RunOrderedItemBatch("", True)
            aa = 1
            ' Reading stops at the first record with another client code, so all of a client's
            ' recipients must follow each other in the key order of this table.
            If sx_Seek(cccx) Then 'dovrebbe sempre trovare il codice cliente
                ' At most 119 recipients are loaded, below the 150 rows of Codicezzz.
                Do While aa < 120
                    If sx_Eof() Then Exit Do 'non dovrebbe succedere
                    ragsoc$ = sx_GetString(StringTable.GetString2(94358)).Trim 'codice cliente
                    If ragsoc$ <> cccx Then Exit Do
                    Codicezzz(aa, 1) = sx_GetString(StringTable.GetString2(96712)).Trim 'destinatario
                    Codicezzz(aa, 2) = sx_GetString(StringTable.GetString2(91178)).Trim
                    Codicezzz(aa, 3) = sx_GetString(StringTable.GetString2(91198)).Trim
                    Codicezzz(aa, 4) = sx_GetString(StringTable.GetString2(94042)).Trim
                    Codicezzz(aa, 5) = sx_GetString(StringTable.GetString2(94084)).Trim
                    Codicezzz(aa, 6) = sx_GetString(StringTable.GetString2(94108)).Trim
                    Codicezzz(aa, 7) = sx_GetString(StringTable.GetString2(94064)).Trim

                    ' The entry shows column 1 cut or padded to exactly 15 characters, then the
                    ' separator and column 2.
                    cmbSelDestinatario.Items.Add(Mid(Codicezzz(aa, 1) + Space(15), 1, 15) + StringTable.GetString2(480) + Codicezzz(aa, 2))
                    aa = aa + 1 'prossima destinazione
                    sx_Skip(1)
                Loop
            End If
            sx_Close()

            If cmbSelDestinatario.Items.Count > 0 Then
                ' Putting the header at index 0 makes combo index n match Codicezzz row n.
                cmbSelDestinatario.Items.Insert(0, StringTable.GetString2(96732))
                ' This raises SelectedIndexChanged while the combo is still disabled, so
                ' RecipientSelected leaves the destination boxes untouched for the header.
                cmbSelDestinatario.SelectedIndex = 0
                cmbSelDestinatario.Enabled = True
            Else
                cmbSelDestinatario.Enabled = False
            End If
        End Sub

        ''' <summary>
        ''' When the combo is enabled, clears the five destination boxes and fills them from the
        ''' Codicezzz row at the selected index, unless the header or an empty entry is chosen.
        ''' </summary>
        Private Sub RecipientSelected(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSelDestinatario.SelectedIndexChanged

            Dim indice As Integer
            Dim selezione As String = Nothing

            If cmbSelDestinatario.Enabled Then
                selezione = Trim(cmbSelDestinatario.Text)
                txtDestina0.Text = ""
                txtDestina1.Text = ""
                txtIndirizzoDesti0.Text = ""
                txtIndirizzoDesti1.Text = ""
                txtIndirizzoDesti2.Text = ""
            End If

            ' When the combo is disabled selezione stays Nothing, which VB compares as equal to
            ' "", so nothing is filled.
            If selezione <> StringTable.GetString2(96732) And selezione <> "" Then
                indice = cmbSelDestinatario.SelectedIndex
                txtDestina0.Text = Codicezzz(indice, 2)
                txtDestina1.Text = Codicezzz(indice, 3)
                txtIndirizzoDesti0.Text = Codicezzz(indice, 4)
                txtIndirizzoDesti1.Text = Codicezzz(indice, 5)
                ' The last address line joins column 6, trimmed, and column 7 with the table
                ' separator.
                txtIndirizzoDesti2.Text = Trim(Codicezzz(indice, 6)) + StringTable.GetString2(480) + Codicezzz(indice, 7)
            End If

        End Sub

        ''' <summary>
        ''' Brings txtNetto to a whole amount by writing a row holding the difference between the
        ''' rounded and the unrounded net, and removes any earlier rounding row first so its value
        ''' is not rounded again.
        ''' </summary>
        Private Sub RebalanceRoundingRow()

            Dim resNormale As Decimal
            Dim resAbb As Decimal
            Dim diffABB As Decimal
            Dim prez As Decimal

            With flexFatture

                For i As Integer = 0 To .RowCount - 1

                    If Trim(.TextMatrix(i, 0)) = Trim(StringTable.GetString2(31160)) And Trim(.TextMatrix(i, 1)) = Trim(StringTable.GetString2(96780)) Then


                        ' Totals are recalculated right after the removal, so txtNetto below is
                        ' the net without the old adjustment; Exit For avoids walking indexes
                        ' shifted by RemoveItem.
                        .RemoveItem(i)

                        Call RecalculateTotals(False)

                        Exit For

                    End If
                Next

                resNormale = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))
                ' Math.Round on a Decimal rounds halves to the even number: a net of 123.45 gives
                ' 123 and a difference of -0.45, 123.60 gives 0.40, and 122.50 gives 122 and
                ' -0.50.
                resAbb = Math.Round(resNormale, 0)
                diffABB = Math.Round(resAbb - resNormale, 2)


                Dim ripRiga As Short = 0
                Dim valo As Decimal = 0
                Dim ULTISTOSTORE As Decimal = -1

                For i As Integer = 0 To .RowCount - 1

                    ' The new row goes into the first row whose code column is blank.
                    If Trim(.TextMatrix(i, 0)) = "" Then ripRiga = CShort(i) : Exit For

                    valo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(i, 5), 2))
                    prez = Val(.TextMatrix(i, 9))
                    If valo > ULTISTOSTORE And prez = 0 Then ULTISTOSTORE = valo

                Next


                ' Code and description are the same pair the removal loop looks for, so the next
                ' call finds and replaces this row.
                .TextMatrix(ripRiga, 0) = StringTable.GetString2(31160) ' CODICE INSERITO
                .TextMatrix(ripRiga, 1) = StringTable.GetString2(96780)
                .TextMatrix(ripRiga, 2) = StringTable.GetString2(16796)
                .TextMatrix(ripRiga, 3) = ""  'Codice iva
                .TextMatrix(ripRiga, 13) = 1
                .TextMatrix(ripRiga, 4) = AmountFormatter.NormalizeDecimalText(diffABB) 'quantita
                .TextMatrix(ripRiga, 5) = AmountFormatter.NormalizeDecimalText(diffABB)
                .TextMatrix(ripRiga, 6) = StringTable.GetString2(96822)

            End With

            ' Recalculating with the new row makes the net equal the rounded amount.
            RecalculateTotals(False)


        End Sub
    End Class
End Namespace
