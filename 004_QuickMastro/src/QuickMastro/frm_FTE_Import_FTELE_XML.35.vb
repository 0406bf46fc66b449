' Turns one entry of listaCORRISPETTIVI, together with its consecutive rows in the DGWLista grid,
' into accounting records written through the Apollo table API. BuildReceiptRecord checks the grid
' totals against the entry total, picks payment and revenue accounts from the register chosen in
' cmbNumReg and from device IDs typed on the form, then gathers the entry's grid rows into the
' form-level _vatRecordArrayTwo and _stringArrayTwo buffers. After date, account and amount checks
' it appends a header record in the LastIndexThird work area under the next document number. It
' adds a second record there when more than one payment type is present, then appends a protocol
' record in the Setting144 area. Finally it writes the document number back into the source record
' found by NOP_CORRI. Because the method shares form-level arrays and Apollo work areas, the
' sx_Select call before each append, seek or replace decides which table receives the fields.
Imports Apollo

Namespace QuickMastro
    Partial Public Class frm_FTE_Import_FTELE_XML
        Inherits Form

        Partial Class GridRowSnapshot
            ''' <summary>
            ''' Holds the code column (BaseColumn + 9) of the grid row being processed.
            ''' BuildReceiptRecord sets it for each row and defaults it for rows whose description
            ''' contains SERVIZ. It also binds the instance's Match methods as predicates for
            ''' listaCodIVA.Find, so the value must be set before those lookups run.
            ''' </summary>
            Public CodeValue As String

        End Class

        '██████████████████████████████████████CARICA CO████████████████████████████████████████
        Private Function BuildReceiptRecord(ByVal j As Long, ByVal i As Long) As String
            Dim rowSnapshot As GridRowSnapshot
            Dim t As String = ""
            ' When this box is checked, grid rows whose two amounts are both zero are still copied
            ' into the row buffers; otherwise the row loop skips them.
            Dim impaZero As Boolean = chkImportiZero.Checked
            Dim errData As Integer = 0
            ' Every amount is read from grid row i with Val, which stops at the first character it
            ' cannot parse and always uses a period as the decimal separator. For example, "12,50"
            ' yields 12.
            Dim impMerc As Double = Val(DGWLista.TextMatrix(i, BaseColumn + 21))
            Dim impNoIva = Val(DGWLista.TextMatrix(i, BaseColumn + 22))
            Dim imponibiliSuTot = Val(DGWLista.TextMatrix(i, BaseColumn + 12))
            Dim impTot As Double = Math.Round(listaCORRISPETTIVI(j).dTOTALE, 2)

            Dim impBuoni = Val(DGWLista.TextMatrix(i, BaseColumn + 23))
            Dim impFid = Val(DGWLista.TextMatrix(i, BaseColumn + 24))
            Dim impAbb = Val(DGWLista.TextMatrix(i, BaseColumn + 25))

            ' Counts how many of the three extra amounts are non-zero, from 0 to 3. The count
            ' lowers the row limit checked after the loop to 9 minus numIncassi, and a value above
            ' 1 triggers the second document.
            Dim numIncassi As Integer = 0   'numero dei tipi di pagamento
            If impAbb <> 0 Then numIncassi = numIncassi + 1
            If impFid <> 0 Then numIncassi = numIncassi + 1
            If impBuoni <> 0 Then numIncassi = numIncassi + 1

            ' imponibiliSuTot is compared unrounded against the entry total rounded to two
            ' decimals. For example, 120.5 against 120.50 passes, while 120.49 against 120.5 shows
            ' the message and returns "NO" before anything is written.
            If imponibiliSuTot <> impTot Then
                MsgBoxOverrides.MsgBox("TOTALE CORRISPETTIVO " & impTot.ToString & " DIVERSO DA IMPONIBILI " & imponibiliSuTot.ToString &
                    vbCrLf & "Impossibile effettuare l'importazione", vbCritical, "ERRORE")
                Return "NO"
            End If

            Dim ImponibiliEstraDi As Double = imponibiliSuTot
            Dim impEuro As String = txtCodIvaCorrispettivi.Text
            Dim Dc As String = Resources2.StringTable.GetString2(64)
            Dim Cr As String = Resources2.StringTable.GetString2(46)
            Dim codPag As String = Resources2.StringTable.GetString2(342)
            Dim dataReg, dataRegIniziale As String
            Dim DataFT As String = ""
            Dim incasso As String = ""
            Dim desksocio As String = ""
            ' I_CASSA is cleared in the same loop that is bounded by UBound(_vatRecordArrayTwo),
            ' so that array's upper bound must not exceed 50.
            Dim I_CASSA(50) As String
            Dim maxrighe As Integer = 9
            Dim tipoRegistro As String = Resources2.StringTable.GetString2(233792)
            ' SelectedIndex is zero-based, so the first register gives numCassa 1 and selects the
            ' txt...1 controls. With no selection, numCassa becomes 0, no block below matches, and
            ' every code stays empty. PAGNET turns numCassa 2 into "00002".
            Dim numCassa As Integer = cmbNumReg.SelectedIndex
            Dim progressivo As Integer = 0
            ModeRouting.ModeRouter.ParseModeCode(tipoRegistro, progressivo)
            numCassa = numCassa + 1
            Dim wdeskIncasso As String = ""
            Dim PAGNET As String = numCassa.ToString("00000")
            Dim wCodiceElettr As String = ""
            Dim wdeskElettr As String = ""
            Dim wCodiceTicket As String = ""
            Dim wdeskTicket As String = ""

            ' Only values 1 to 4 fill the account codes. An empty code surfaces later only through
            ' the length checks for non-zero amounts and through the first-row account check.
            If numCassa = 1 Then
                incasso = txtCodIncasso1.Text.Trim
                wdeskIncasso = txtDeskIncasso1.Text.Trim
                wCodiceElettr = txtCodIncaElettr1.Text.Trim
                wdeskElettr = txtDeskIncasElettr1.Text.Trim
                wCodiceTicket = txtCodIncaTicket1.Text.Trim
                wdeskTicket = txtDeskIncasTicket1.Text.Trim
            End If
            If numCassa = 2 Then
                incasso = txtCodIncasso2.Text.Trim
                wdeskIncasso = txtDeskIncasso2.Text.Trim
                wCodiceElettr = txtCodIncaElettr2.Text.Trim
                wdeskElettr = txtDeskIncasElettr2.Text.Trim
                wCodiceTicket = txtCodIncaTicket2.Text.Trim
                wdeskTicket = txtDeskIncasTicket2.Text.Trim
            End If
            If numCassa = 3 Then
                incasso = txtCodIncasso3.Text.Trim
                wdeskIncasso = txtDeskIncasso3.Text.Trim
                wCodiceElettr = txtCodIncaElettr3.Text.Trim
                wdeskElettr = txtDeskIncasElettr3.Text.Trim
                wCodiceTicket = txtCodIncaTicket3.Text.Trim
                wdeskTicket = txtDeskIncasTicket3.Text.Trim
            End If
            If numCassa = 4 Then
                incasso = txtCodIncasso4.Text.Trim
                wdeskIncasso = txtDeskIncasso4.Text.Trim
                wCodiceElettr = txtCodIncaElettr4.Text.Trim
                wdeskElettr = txtDeskIncasElettr4.Text.Trim
                wCodiceTicket = txtCodIncaTicket4.Text.Trim
                wdeskTicket = txtDeskIncasTicket4.Text.Trim
            End If

            ' desc combines a resource prefix with the chosen register's description. It serves as
            ' the description field in the written records and as the suffix of most error
            ' messages.
            Dim desc As String = Resources2.StringTable.GetString2(1025676) & wdeskIncasso
            Dim IdDispos As String = ""
            Dim wOrd As String = ""
            Dim lblRem As String = ""
            Dim annoReg, dataDoc, dataRegistrazione, dataCompetenza, dataControllo, dataLimite As String
            Dim totaleIva, totaleImponibile As Double
            Dim descRiga, flagTesta, dataDocNum, dataRegNum, numDocOrig, numDocArchivio, numDoc, meseCompetenza As String
            Dim partConto, partImporto, partSegno, partRif, partFlag, partSegnoRiga, partRifRiga, nomeCampo As String
            Dim importo As Double
            Dim noteReg, numDocFormattato, contoIncasso, numDocSecondo, numProtocollo, nopCorri As String

            Dim FTELE_CO As clsCO_XML = listaCORRISPETTIVI(j).FTE_CO

            IdDispos = FTELE_CO.Trasmissione.Dispositivo.Tipo

            Dim IdDisposF As String = ""
            Dim IdDisposF0 As String = ""

            ' IdDisposF is trimmed and upper-cased, but String.Contains is an ordinal,
            ' case-sensitive substring test on the untouched textbox text. The configured IDs must
            ' therefore be typed in upper case. A short ID such as "12" also matches a textbox
            ' holding "A123".
            If Not FTELE_CO.Trasmissione.Dispositivo.IdDispositivo Is Nothing Then
                IdDisposF = FTELE_CO.Trasmissione.Dispositivo.IdDispositivo.Trim.ToUpper
            End If

            If txtIdDispositivoPrinc.Text.Trim <> "" And IdDisposF <> "" Then
                ' An empty device ID from the file would make Contains return True, so the checks
                ' run only when the file gives one. Because the four checks run in order and each match
                ' overwrites, the last matching device wins both the cash account and the revenue
                ' account, replacing the choice made from cmbNumReg.
                If txtIdDispositivoPrinc.Text.Contains(IdDisposF) Then
                    incasso = txtCodIncasso1.Text.Trim
                    IdDisposF0 = txtCodRicavoPred_CO1.Text.Trim
                End If
            End If

            If txtIdDispositivo1.Text.Trim <> "" And IdDisposF <> "" Then
                If txtIdDispositivo1.Text.Contains(IdDisposF) Then
                    incasso = txtCodIncasso2.Text.Trim
                    IdDisposF0 = txtCodRicavoPred_CO2.Text.Trim
                End If
            End If

            If txtIdDispositivo2.Text.Trim <> "" And IdDisposF <> "" Then
                If txtIdDispositivo2.Text.Contains(IdDisposF) Then
                    incasso = txtCodIncasso3.Text.Trim
                    IdDisposF0 = txtCodRicavoPred_CO3.Text.Trim
                End If
            End If

            If txtIdDispositivo3.Text.Trim <> "" And IdDisposF <> "" Then
                If txtIdDispositivo3.Text.Contains(IdDisposF) Then
                    incasso = txtCodIncasso4.Text.Trim
                    IdDisposF0 = txtCodRicavoPred_CO4.Text.Trim
                End If
            End If

            ' This second pass fills only the values still blank, taking each from the first
            ' matching device in textbox order. For example, if the file's ID appears in both
            ' txtIdDispositivo1 and txtIdDispositivo3, the first pass takes slot 4's values. If
            ' txtCodRicavoPred_CO4 is empty, this pass then fills the revenue code from
            ' txtCodRicavoPred_CO2.
            If IdDisposF <> "" And (incasso = "" Or IdDisposF0 = "") Then
                If txtIdDispositivoPrinc.Text.Trim <> "" Then
                    If txtIdDispositivoPrinc.Text.Contains(IdDisposF) Then
                        If incasso = "" Then incasso = txtCodIncasso1.Text.Trim
                        If IdDisposF0 = "" Then IdDisposF0 = txtCodRicavoPred_CO1.Text.Trim
                    End If
                End If

                If txtIdDispositivo1.Text.Trim <> "" Then
                    If txtIdDispositivo1.Text.Contains(IdDisposF) Then
                        If incasso = "" Then incasso = txtCodIncasso2.Text.Trim
                        If IdDisposF0 = "" Then IdDisposF0 = txtCodRicavoPred_CO2.Text.Trim
                    End If
                End If

                If txtIdDispositivo2.Text.Trim <> "" Then
                    If txtIdDispositivo2.Text.Contains(IdDisposF) Then
                        If incasso = "" Then incasso = txtCodIncasso3.Text.Trim
                        If IdDisposF0 = "" Then IdDisposF0 = txtCodRicavoPred_CO3.Text.Trim
                    End If
                End If

                If txtIdDispositivo3.Text.Trim <> "" Then
                    If txtIdDispositivo3.Text.Contains(IdDisposF) Then
                        If incasso = "" Then incasso = txtCodIncasso4.Text.Trim
                        If IdDisposF0 = "" Then IdDisposF0 = txtCodRicavoPred_CO4.Text.Trim
                    End If
                End If
            End If

            Cr = Resources2.StringTable.GetString2(46)
            Dc = Resources2.StringTable.GetString2(64)

            Dim Mis, numRigHHHHH As Integer

            ' Both buffer arrays are reset to blank fixed-width fields from index 0. The row loop
            ' writes from index 1 upward, because Mis is incremented before use, so index 0 stays
            ' blank. Only _vatRecordArrayTwo and _stringArrayTwo are refilled below.
            For ix As Integer = 0 To UBound(_vatRecordArrayTwo)
                _vatRecordArrayTwo(ix).bytCODCON = Space(7)
                _vatRecordArrayTwo(ix).bytDESCRI = Space(20)
                _vatRecordArrayTwo(ix).bytNATIVA = Resources2.StringTable.GetString2(360)
                _vatRecordArrayTwo(ix).bytIMPON = Space(10)
                _vatRecordArrayTwo(ix).bytIVA = Space(10)
                _vatRecordArrayTwo(ix).bytTIPREG = Space(6)
                _vatRecordArrayTwo(ix).bytPROTPR = Cr
                I_CASSA(ix) = Space(10)
                _stringArrayTwo(ix) = Space(6)

                _vatRecordArrayOne(ix).bytCODCON = Space(7)
                _vatRecordArrayOne(ix).bytDESCRI = Space(20)
                _vatRecordArrayOne(ix).bytNATIVA = Resources2.StringTable.GetString2(360)
                _vatRecordArrayOne(ix).bytIMPON = Space(10)
                _vatRecordArrayOne(ix).bytIVA = Space(10)
                _vatRecordArrayOne(ix).bytTIPREG = Space(6)
                _vatRecordArrayOne(ix).bytPROTPR = Cr

                _stringArrayOne(ix) = Space(6)
            Next

            ' The document date comes from column 3 of the starting row only. The later rows of
            ' the same entry are not read for a date.
            DataFT = DGWLista.TextMatrix(i, BaseColumn + 3)

            Mis = 0
            codPag = ""

            ' Walks rows from i while column 17 parses to j and is not blank, stopping at the end
            ' of the grid. An entry's rows must therefore be consecutive. For example, with j = 3
            ' and rows 5 to 7 holding "3" and row 8 holding "4", rows 5 to 7 are processed.
            With DGWLista
                Dim indRigaFattura As Long = i
                Do
                    rowSnapshot = New GridRowSnapshot(rowSnapshot)
                    If indRigaFattura > .RowCount - 1 Then
                        Exit Do
                    End If
                    If Val(.TextMatrix(indRigaFattura, BaseColumn + 17)) <> j Or .TextMatrix(indRigaFattura, BaseColumn + 17).Trim = "" Then
                        Exit Do
                    End If

                    desksocio = .TextMatrix(indRigaFattura, BaseColumn + 4).Trim
                    Dim marcaIncasso As String = .TextMatrix(indRigaFattura, BaseColumn + 10).Trim
                    Dim impIncasso As String = .TextMatrix(indRigaFattura, BaseColumn + 11).Trim
                    Dim tabnum As String = .TextMatrix(indRigaFattura, BaseColumn + 13).Trim
                    Dim DesRiga As String = .TextMatrix(indRigaFattura, BaseColumn + 8).Trim
                    rowSnapshot.CodeValue = .TextMatrix(indRigaFattura, BaseColumn + 9).Trim

                    Dim cpF0 As String = Resources2.StringTable.GetString2(360)

                    ' A revenue code found through the device ID replaces the grid's column 13
                    ' value for every row of the entry.
                    If IdDisposF0.Trim <> "" Then tabnum = IdDisposF0

                    ' Rows whose description contains SERVIZ get "*" as their flag instead of the
                    ' resource default. When they have no code, they also get the fixed code
                    ' "050101".
                    If DesRiga.Contains("SERVIZ") Then
                        cpF0 = "*"
                        If rowSnapshot.CodeValue.Trim = "" Then
                            rowSnapshot.CodeValue = "050101"
                        End If
                    End If

                    Dim idDisp As String = .TextMatrix(indRigaFattura, BaseColumn + 18).Trim
                    ' The file's device ID fills in only while no row has been kept yet (Mis = 0).
                    ' A later row with a blank column 18 keeps an empty reference.
                    If Mis = 0 And idDisp = "" Then
                        idDisp = IdDisposF
                    End If

                    ' A row is kept unless both amounts parse to zero and the zero-amount box is
                    ' unchecked. Mis counts the kept rows and is also their index in the buffers.
                    If Val(marcaIncasso) = 0 And Val(impIncasso) = 0 And impaZero = False Then
                    Else

                        Mis = Mis + 1
                        _vatRecordArrayTwo(Mis).bytCODCON = tabnum
                        _vatRecordArrayTwo(Mis).bytDESCRI = idDisp
                        I_CASSA(Mis) = idDisp
                        _vatRecordArrayTwo(Mis).bytNATIVA = cpF0
                        ' Str puts a leading space before non-negative numbers, so "12.5" is
                        ' stored as " 12.5". Mid pads or cuts the code to six characters, so "22"
                        ' becomes "22" followed by four spaces.
                        _vatRecordArrayTwo(Mis).bytIMPON = Str(Val(marcaIncasso))
                        _vatRecordArrayTwo(Mis).bytIVA = Str(Val(impIncasso))
                        _vatRecordArrayTwo(Mis).bytTIPREG = Mid(rowSnapshot.CodeValue & Space(6), 1, 6)
                        _vatRecordArrayTwo(Mis).bytPROTPR = Cr

                        ' Codes that IsFormattedCode rejects, or that parse to zero, are looked up
                        ' with MatchesCodeValue. A hit replaces both the code and the amount field
                        ' with the entry's VatCode and deskIVA. Other codes are looked up with
                        ' MatchesNumericCodeValue. Without a hit they fall back to the numeric
                        ' text, so "0022" becomes "22". A result whose VatCode is Nothing counts
                        ' as no match.
                        If Not AmountTools.AppHelpers.IsFormattedCode(rowSnapshot.CodeValue) Or Val(rowSnapshot.CodeValue) = 0 Then
                            Dim objcodIVA As VatCodeEntry = listaCodIVA.Find(AddressOf rowSnapshot.MatchesCodeValue)
                            If Not objcodIVA.VatCode Is Nothing Then
                                _vatRecordArrayTwo(Mis).bytTIPREG = objcodIVA.VatCode
                                _vatRecordArrayTwo(Mis).bytIVA = objcodIVA.deskIVA
                            End If
                        Else
                            Dim objcodIVAF As VatCodeEntry = listaCodIVA.Find(AddressOf rowSnapshot.MatchesNumericCodeValue)
                            If Not objcodIVAF.VatCode Is Nothing Then
                                _vatRecordArrayTwo(Mis).bytTIPREG = objcodIVAF.VatCode
                            Else
                                _vatRecordArrayTwo(Mis).bytTIPREG = Str(Val(rowSnapshot.CodeValue)).Trim
                            End If
                        End If

                        ' _stringArrayTwo keeps each row's final code. The totals loop tests it to
                        ' decide whether the row's amount counts as tax, and the protocol record
                        ' writes it as a six-character field.
                        _stringArrayTwo(Mis) = _vatRecordArrayTwo(Mis).bytTIPREG
                        _vatRecordArrayTwo(Mis).bytPROTPR = Cr
                    End If

                    indRigaFattura = indRigaFattura + 1
                Loop
            End With

            If codPag = "" Then codPag = Resources2.StringTable.GetString2(342)

            ' numRigHHHHH is the highest index from 1 upward with a non-blank account, not a count
            ' of kept rows. With two payment types, more than 7 filled rows abort with the
            ' message. With none at all, the method returns "NO" silently.
            numRigHHHHH = 0
            For c As Integer = 1 To UBound(_vatRecordArrayTwo)
                If Trim(_vatRecordArrayTwo(c).bytCODCON) <> "" Then
                    numRigHHHHH = c
                End If
            Next

            If numRigHHHHH > 9 - numIncassi Then
                Dim wTestResp As String = desksocio & Resources2.StringTable.GetString2(480) & incasso
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(902724) & wTestResp & Resources2.StringTable.GetString2(1008404), vbCritical, "ERRORE")
                Return "NO"
            End If
            If numRigHHHHH = 0 Then
                Return "NO"
            End If

            FTELE_CO = Nothing

            ' The registration date starts as the document date. With RB_DataRicezione it is read
            ' again from the same column 3, so it stays equal to DataFT, and only manual mode
            ' takes txtDataReg. Both the year and the competence month later slice this text at
            ' fixed positions, which assumes a dd/mm/yyyy layout.
            dataReg = DataFT
            If RB_DataManuale.Checked Then dataReg = txtDataReg.Text
            If RB_DataRicezione.Checked Then dataReg = DGWLista.TextMatrix(i, BaseColumn + 3)
            dataRegIniziale = dataReg
            annoReg = Mid(dataRegIniziale, 7, 4)

            ' If both dates are invalid, the second assignment overwrites the first, so only the
            ' document-date message is shown.
            If Not IsDate(dataReg) Or Not IsDate(DataFT) Then
                Dim dlgErrore As New Dialogs.MessageDialog
                If Not IsDate(dataReg) Then dlgErrore.lblTesto.Text = Resources2.StringTable.GetString2(1018828) & desc
                If Not IsDate(DataFT) Then dlgErrore.lblTesto.Text = Resources2.StringTable.GetString2(1018958) & desc
                dlgErrore.ShowDialog(Me)
                Return "NO"
            End If

            ' After these assignments, dataDoc is DataFT and dataRegistrazione equals dataReg in
            ' both branches. In manual mode dataReg is the trimmed textbox text; otherwise it is
            ' unchanged from dataRegIniziale.
            dataDoc = DataFT
            dataRegistrazione = dataReg
            dataCompetenza = ""
            If RB_DataManuale.Checked Then
                dataReg = txtDataReg.Text.Trim
                dataCompetenza = dataReg
            Else
                dataRegistrazione = DataFT
                dataCompetenza = dataReg
            End If
            dataDoc = DataFT
            dataRegistrazione = dataReg

            ' The same errData variable is reused by every following date check. Here the value 3
            ' aborts with the configured period shown in the message.
            Calculations.DateChecks.CheckAgainstConfiguredDates(dataRegistrazione, errData)
            If errData = 3 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1009600) & dataReg & Resources2.StringTable.GetString2(1009782) &
                    SessionState.AppState.DisplayFooterText & Resources2.StringTable.GetString2(480) &
                    SessionState.AppState.PeriodEndText & Resources2.StringTable.GetString2(1009816), vbExclamation, "ERRORE")
                Return Resources2.StringTable.GetString2(1002764)
            End If

            ' For this check, answering Yes (No is the default button) aborts. For the _textFour
            ' check below, answering No aborts.
            Calculations.DateChecks.IsSecondDateEarlier(dataDoc, dataRegistrazione, errData)
            If errData = 1 Then
                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1009884), vbYesNo + vbCritical + vbQuestion + vbDefaultButton2, "ERRORE") = MsgBoxResult.Yes Then
                    Return Resources2.StringTable.GetString2(1002764)
                End If
            End If

            If Trim(_textFour) <> "" Then
                Calculations.DateChecks.IsSecondDateEarlier(_textFour, dataRegistrazione, errData)
                If errData = 1 Then
                    If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(492236) & dataRegistrazione & Resources2.StringTable.GetString2(492278) &
                        _textFour & Resources2.StringTable.GetString2(492344), vbYesNo + vbQuestion + vbDefaultButton2, "ERRORE") = MsgBoxResult.No Then
                        Return Resources2.StringTable.GetString2(1002764)
                    End If
                End If
            End If

            ' Each non-zero amount needs its own account of at least seven characters after
            ' trimming. impBuoni is checked against incasso, impFid against wCodiceElettr, and
            ' impAbb against wCodiceTicket, matching how the counterpart account is chosen below.
            If impBuoni <> 0 And (Trim(incasso) = "" Or Len(Trim(incasso)) < 7) Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1025698) & incasso, vbExclamation, "ERRORE")
                Return Resources2.StringTable.GetString2(1002764)
            End If

            If impFid <> 0 And (Trim(wCodiceElettr) = "" Or Len(Trim(wCodiceElettr)) < 7) Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1025788) & wCodiceElettr, vbExclamation, "ERRORE")
                Return Resources2.StringTable.GetString2(1002764)
            End If

            If impAbb <> 0 And (Trim(wCodiceTicket) = "" Or Len(Trim(wCodiceTicket)) < 7) Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1025884) & wCodiceTicket, vbExclamation, "ERRORE")
                Return Resources2.StringTable.GetString2(1002764)
            End If

            ' The first kept row's account must have at least seven characters, because every
            ' account field written later is cut to seven characters.
            If Trim(_vatRecordArrayTwo(1).bytCODCON) = "" Or Len(Trim(_vatRecordArrayTwo(1).bytCODCON)) < 7 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1019174) & desc, vbExclamation, "ERRORE")
                Return Resources2.StringTable.GetString2(1002764)
            End If

            dataControllo = dataReg
            dataLimite = dataRegIniziale
            Calculations.DateChecks.IsSecondDateEarlier(dataControllo, dataLimite, errData)
            If errData = 1 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1010218) & desc, vbExclamation, "ERRORE")
                Return Resources2.StringTable.GetString2(1002764)
            End If

            totaleIva = 0
            totaleImponibile = 0
            ' All nine slots are scanned, and blank slots parse to zero, so they add nothing. A
            ' row's amount counts toward totaleIva only when its code parses non-zero. For
            ' example, rows (100, 22, code 22) and (50, 11, code N2) give totaleIva 22 and
            ' totaleImponibile 150.
            For cql As Integer = 1 To 9
                If Math.Round(Val(_vatRecordArrayTwo(cql).bytIMPON), 2) > Convert.ToDouble(SessionState.AppState.Increment) Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & CStr(SessionState.AppState.Increment) &
                        Resources2.StringTable.GetString2(1866) & desc, vbExclamation, "ERRORE")
                    Return Resources2.StringTable.GetString2(1002764)
                End If
                If Val(_stringArrayTwo(cql)) <> 0 Then
                    Dim impostaRiga As Double = Math.Round(Val(_vatRecordArrayTwo(cql).bytIVA), 2)
                    totaleIva = Math.Round(totaleIva + impostaRiga, 2)
                End If
                totaleImponibile += Math.Round(Val(_vatRecordArrayTwo(cql).bytIMPON), 2)
            Next

            ' The grid's column 12 total is checked against the same limit as each row. It is then
            ' replaced by the recomputed tax plus taxable sum, so later uses see the buffer
            ' totals.
            If ImponibiliEstraDi > Convert.ToDouble(SessionState.AppState.Increment) Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & CStr(SessionState.AppState.Increment) &
                    Resources2.StringTable.GetString2(1866) & desc, vbExclamation, "ERRORE")
                Return Resources2.StringTable.GetString2(1002764)
            End If

            ImponibiliEstraDi = Math.Round(totaleIva + totaleImponibile, 2)
            descRiga = ""
            flagTesta = Resources2.StringTable.GetString2(360)
            numDoc = Resources2.StringTable.GetString2(894)
            importo = 0
            noteReg = ""
            numDocFormattato = ""

            ' The next document number is the last one under the index tag plus one. On an empty
            ' table, the resource default is incremented instead. The GetString2(30804) result
            ' means no number can be allocated.
            ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            ApolloAPI.sx_GoBottom()
            Dim ultimoNumero As String
            If ApolloAPI.sx_Eof() = 0 Then
                ultimoNumero = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                numDoc = Formatting.AmountFormatter.NormalizeTextSafe(ultimoNumero)
            End If
            numDoc = Formatting.AmountFormatter.IncrementWithLimits(numDoc)
            If numDoc = Resources2.StringTable.GetString2(30804) Then Return Resources2.StringTable.GetString2(1002764)
            ' When a second document is needed, its number is checked here as well, so that the
            ' first record is never appended without room for the second.
            If numIncassi > 1 AndAlso Formatting.AmountFormatter.IncrementWithLimits(numDoc) = Resources2.StringTable.GetString2(30804) Then Return Resources2.StringTable.GetString2(1002764)

            numDocOrig = numDoc
            numDocArchivio = numDoc
            numDocFormattato = Formatting.AmountFormatter.FormatNumberText(numDoc)
            ' sx_AppendBlank adds a record in the selected area, and each following sx_Replace
            ' fills one of its fields by name. Dates go from dd/mm/yyyy to ddmmyyyy by taking
            ' characters 1–2, 4–5 and 7–10.
            ApolloAPI.sx_AppendBlank()
            dataDocNum = Mid(dataDoc, 1, 2) & Mid(dataDoc, 4, 2) & Mid(dataDoc, 7, 4)
            dataRegNum = Mid(dataRegistrazione, 1, 2) & Mid(dataRegistrazione, 4, 2) & Mid(dataRegistrazione, 7, 4)
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numDocFormattato))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dataDocNum))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dataRegNum))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(desc))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tipoRegistro))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flagTesta))

            contoIncasso = ""
            ' Only one counterpart line is written, using the first account that applies: incasso
            ' when impBuoni is non-zero or both other amounts are zero, otherwise wCodiceElettr,
            ' otherwise wCodiceTicket. contoIncasso remembers the choice for the second document
            ' and the protocol record. The field is the account (7 characters), then the total (9
            ' characters, padded), then one sign character.
            If impBuoni <> 0 Or (impFid = 0 And impAbb = 0) Then
                contoIncasso = incasso
                partConto = Mid(incasso, 1, 7)
                importo = Math.Round(totaleIva + totaleImponibile, 2)
                partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importo), 9)) & Space(9), 1, 9)
                partSegno = Mid(Dc, 1, 1)
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno))
            End If
            If impFid <> 0 And contoIncasso = "" Then
                contoIncasso = wCodiceElettr
                partConto = Mid(wCodiceElettr, 1, 7)
                importo = Math.Round(totaleIva + totaleImponibile, 2)
                partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importo), 9)) & Space(9), 1, 9)
                partSegno = Mid(Dc, 1, 1)
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno))
            End If
            If impAbb <> 0 And contoIncasso = "" Then
                contoIncasso = wCodiceTicket
                partConto = Mid(wCodiceTicket, 1, 7)
                importo = Math.Round(totaleIva + totaleImponibile, 2)
                partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importo), 9)) & Space(9), 1, 9)
                partSegno = Mid(Dc, 1, 1)
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno))
            End If

            Dim imponibileRiga, nomeCampoCassa As String
            ' Writes all nine row fields, whose names end in 1 to 9, including slots past the last
            ' kept row, which still hold blanks. Each field is account (7) + amount (9) + sign (1)
            ' + reference (14) + flag (1) = 32 characters, with the row's cash reference stored in
            ' a parallel field.
            For cqw As Integer = 1 To 9
                imponibileRiga = _vatRecordArrayTwo(cqw).bytIMPON
                partConto = Mid(_vatRecordArrayTwo(cqw).bytCODCON, 1, 7)
                partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(_vatRecordArrayTwo(cqw).bytIMPON, 9)) & Space(9), 1, 9)
                partSegno = Mid(_vatRecordArrayTwo(cqw).bytPROTPR, 1, 1)
                partRif = Mid(_vatRecordArrayTwo(cqw).bytDESCRI, 1, 14)
                partFlag = Mid(_vatRecordArrayTwo(cqw).bytNATIVA, 1, 1)
                nomeCampo = Resources2.StringTable.GetString2(134930) & Trim(Str(cqw))
                ApolloAPI.sx_Replace(nomeCampo, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno & partRif & partFlag))
                nomeCampoCassa = Resources2.StringTable.GetString2(134940) & Trim(Str(cqw))
                ApolloAPI.sx_Replace(nomeCampoCassa, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(I_CASSA(cqw)))
            Next

            ' The tax line uses the account from txtCodIvaCorrispettivi, the summed totaleIva and
            ' the sign held in Cr. Its reference is the first 14 characters of desc.
            partConto = Mid(impEuro, 1, 7)
            partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(totaleIva), 9)) & Space(9), 1, 9)
            partSegno = Mid(Cr, 1, 1)
            partRif = Mid(desc, 1, 14)
            partFlag = Resources2.StringTable.GetString2(360)
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134958), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno & partRif & partFlag))
            ' Stores progressivo, as left by ParseModeCode, minus HeaderRowHeight.
            ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), CDbl(progressivo - SessionState.AppState.HeaderRowHeight))
            ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)

            numDocSecondo = ""
            Dim numDocSecondoFormattato As String
            Dim rigaExtra As Integer
            Dim campoCassaElettr, campoCassaTicket As String
            ' The second document takes the number after numDoc and gets a prefixed description.
            ' For each of impFid and impAbb whose account differs from contoIncasso, it writes two
            ' lines for the same amount. The first is on contoIncasso with the sign opposite to
            ' Dc; the second is on the specific account with Dc.
            If numIncassi > 1 Then
                numDocSecondo = Formatting.AmountFormatter.IncrementWithLimits(numDoc)
                If numDocSecondo = Resources2.StringTable.GetString2(30804) Then Return t
                numDocSecondoFormattato = Formatting.AmountFormatter.FormatNumberText(numDocSecondo)
                ApolloAPI.sx_AppendBlank()
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numDocSecondoFormattato))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dataDocNum))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dataRegNum))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1025970) & desc))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(88)))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
                rigaExtra = 0

                If impFid <> 0 And contoIncasso <> wCodiceElettr Then
                    partConto = Mid(contoIncasso, 1, 7)
                    importo = Math.Round(impFid, 2)
                    partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importo), 9)) & Space(9), 1, 9)
                    If Dc = Resources2.StringTable.GetString2(64) Then
                        partSegno = Resources2.StringTable.GetString2(46)
                    Else
                        partSegno = Resources2.StringTable.GetString2(64)
                    End If
                    partRif = Mid(Resources2.StringTable.GetString2(1025996) & Space(14), 1, 14)
                    partFlag = Space(1)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & rigaExtra.ToString.Trim, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno & partRif & partFlag))
                    campoCassaElettr = Resources2.StringTable.GetString2(134940) & rigaExtra.ToString.Trim
                    ApolloAPI.sx_Replace(campoCassaElettr, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partRif))
                    rigaExtra = rigaExtra + 1
                    partConto = Mid(wCodiceElettr, 1, 7)
                    partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importo), 9)) & Space(9), 1, 9)
                    partSegno = Mid(Dc, 1, 1)
                    partRif = Mid(_vatRecordArrayTwo(rigaExtra).bytDESCRI, 1, 14)
                    partFlag = Resources2.StringTable.GetString2(360)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & rigaExtra.ToString.Trim, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno & partRif & partFlag))
                    campoCassaElettr = Resources2.StringTable.GetString2(134940) & rigaExtra.ToString.Trim
                    ApolloAPI.sx_Replace(campoCassaElettr, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(I_CASSA(rigaExtra)))
                    ' CDbl("00000") evaluates to 0, so this field is set to zero for the second
                    ' document.
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), CDbl("00000"))
                    rigaExtra = rigaExtra + 1
                End If

                If impAbb <> 0 And contoIncasso <> wCodiceTicket Then
                    partConto = Mid(contoIncasso, 1, 7)
                    importo = Math.Round(impAbb, 2)
                    partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importo), 9)) & Space(9), 1, 9)
                    If Dc = Resources2.StringTable.GetString2(64) Then
                        partSegno = Resources2.StringTable.GetString2(46)
                    Else
                        partSegno = Resources2.StringTable.GetString2(64)
                    End If
                    partRif = Mid(Resources2.StringTable.GetString2(1026028) & Space(14), 1, 14)
                    partFlag = Space(1)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & rigaExtra.ToString.Trim, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno & partRif & partFlag))
                    campoCassaTicket = Resources2.StringTable.GetString2(134940) & rigaExtra.ToString.Trim
                    ApolloAPI.sx_Replace(campoCassaTicket, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partRif))
                    rigaExtra = rigaExtra + 1
                    partConto = Mid(wCodiceTicket, 1, 7)
                    partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importo), 9)) & Space(9), 1, 9)
                    partSegno = Mid(Dc, 1, 1)
                    partRif = Mid(_vatRecordArrayTwo(rigaExtra).bytDESCRI, 1, 14)
                    partFlag = Resources2.StringTable.GetString2(360)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & rigaExtra.ToString.Trim, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno & partRif & partFlag))
                    campoCassaTicket = Resources2.StringTable.GetString2(134940) & rigaExtra.ToString.Trim
                    ApolloAPI.sx_Replace(campoCassaTicket, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(I_CASSA(rigaExtra)))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), CDbl("00000"))
                    rigaExtra = rigaExtra + 1
                End If
            End If

            ' On an empty protocol table, the starting value comes from record 1 of the area
            ' opened by RunUnorderedBatch: its integer part minus one, so 120 yields "119". That
            ' area is closed before Setting144 is reselected. Either way, one is added below, so
            ' the example gives 120.
            numProtocollo = ""
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_GoBottom()
            Dim ultimoProtocollo As String
            If ApolloAPI.sx_Eof() <> 0 Then
                Data.BatchRunner.RunUnorderedBatch("", True)
                ApolloAPI.sx_Go(1)
                numProtocollo = Trim(CStr(Int(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(233818))) - 1))
                ApolloAPI.sx_Close()
                ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Else
                ultimoProtocollo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135010))
                numProtocollo = Formatting.AmountFormatter.NormalizeText(ultimoProtocollo)
            End If
            numProtocollo = Str(Val(numProtocollo) + 1).Trim

            ' When the initial registration year is later than dataReg's year, 12 is added to the
            ' month, so month 02 becomes 14. Outside manual mode the two years are equal and the
            ' month is taken as is.
            If Val(Mid(dataRegIniziale, 7, 4)) > Val(Mid(dataReg, 7, 4)) Then
                meseCompetenza = (Val(Mid(dataRegIniziale, 4, 2)) + 12).ToString(Resources2.StringTable.GetString2(498))
            Else
                meseCompetenza = Mid(dataRegIniziale, 4, 2)
            End If

            ' The protocol record carries the first document's number, the last processed row's
            ' column 4 text (desksocio), and dates built from dataRegIniziale rather than
            ' dataRegistrazione.
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_AppendBlank()
            dataDocNum = Mid(dataDoc, 1, 2) & Mid(dataDoc, 4, 2) & Mid(dataDoc, 7, 4)
            dataRegNum = Mid(dataRegIniziale, 1, 2) & Mid(dataRegIniziale, 4, 2) & Mid(dataRegIniziale, 7, 4)
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumber(numProtocollo)))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numDocFormattato))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135022), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(desksocio))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dataDocNum))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dataRegNum))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(desc))
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135036), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(meseCompetenza))

            partConto = Mid(contoIncasso, 1, 7)
            importo = Math.Round(totaleIva + totaleImponibile, 2)
            partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importo), 9)) & Space(9), 1, 9)
            partSegno = Mid(Dc, 1, 1)
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno))

            ' Each row field here is account (7) + amount (9) + code (3) + tax (9) + flag (1) +
            ' sign (1) + reference (14) characters. When both the code and the tax text parse to
            ' zero, the tax text is kept raw, such as a deskIVA description from the lookup.
            ' Otherwise it is formatted as an amount.
            For crn As Integer = 1 To 9
                partConto = Mid(_vatRecordArrayTwo(crn).bytCODCON, 1, 7)
                partImporto = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(_vatRecordArrayTwo(crn).bytIMPON, 9)) & Space(9), 1, 9)
                partSegno = Mid(Trim(_vatRecordArrayTwo(crn).bytTIPREG) & Space(3), 1, 3)
                If Val(_stringArrayTwo(crn)) = 0 And Val(_vatRecordArrayTwo(crn).bytIVA) = 0 Then
                    partRif = Mid(Trim(_vatRecordArrayTwo(crn).bytIVA) & Space(9), 1, 9)
                Else
                    partRif = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(_vatRecordArrayTwo(crn).bytIVA, 9)) & Space(9), 1, 9)
                End If
                partFlag = Mid(_vatRecordArrayTwo(crn).bytNATIVA, 1, 1)
                partSegnoRiga = Mid(_vatRecordArrayTwo(crn).bytPROTPR, 1, 1)
                partRifRiga = Mid(_vatRecordArrayTwo(crn).bytDESCRI, 1, 14)
                nomeCampo = Resources2.StringTable.GetString2(134930) & Trim(Str(crn))
                ApolloAPI.sx_Replace(nomeCampo, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(partConto & partImporto & partSegno & partRif & partFlag & partSegnoRiga & partRifRiga))
                Dim campoIva As String = Resources2.StringTable.GetString2(135162) & Trim(Str(crn))
                Dim codIvaRiga As String = Mid(Trim(_stringArrayTwo(crn)) & Space(6), 1, 6)
                ApolloAPI.sx_Replace(campoIva, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codIvaRiga))
            Next

            ApolloAPI.sx_Commit()
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)

            ' When IsReadOnly is set, the records are not only written but also queued in
            ' PendingRecords: one entry for the first document number and one for the second when
            ' it exists.
            If SessionState.AppState.IsReadOnly Then
                Dim recordArchivio As New DataFileTools.FileHelper.RecordEntry
                recordArchivio.Title = numDocArchivio
                recordArchivio.Detail = Resources2.StringTable.GetString2(342)
                recordArchivio.Note = SessionState.AppState.ArchiveDocumentType
                PendingRecords.Add(recordArchivio)
                If numIncassi > 1 Then
                    recordArchivio = New DataFileTools.FileHelper.RecordEntry
                    recordArchivio.Title = numDocSecondo
                    recordArchivio.Detail = Resources2.StringTable.GetString2(342)
                    recordArchivio.Note = SessionState.AppState.ArchiveDocumentType
                    PendingRecords.Add(recordArchivio)
                End If
            End If

            ' The source record is located by NOP_CORRI under the same tag name, in the
            ' TertiaryResult area, and gets the first document number. If the seek fails, only a
            ' message is shown and the method still returns an empty string.
            nopCorri = listaCORRISPETTIVI(j).NOP_CORRI
            ApolloAPI.sx_Select(CShort(Data.BatchRunner.TertiaryResult))
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            If ApolloAPI.sx_Seek(nopCorri) <> 0 Then
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numDocFormattato))
                ApolloAPI.sx_Commit()
            Else
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1019810) & nopCorri & Resources2.StringTable.GetString2(1866) & desksocio, vbCritical, "ERRORE")
            End If

            t = ""
            Return t
        End Function

    End Class
End Namespace
