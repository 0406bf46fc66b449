' Exports the account grid of the deferred-VAT form to a CSV file and writes deferred-entry rows
' to the CONTIT table. ExportClick works on a clone of FlexConti, cuts it at the first row without
' an account and marks zero amounts with "-". It then hands the grid to ExcelExport together with
' header text read from the first record of the open area by MASTRI field positions. WriteRecords
' removes the records stored under CachedCustomerName and derives the next control number from the
' last CONTIT record. It writes one record for each nine-row block of FlexRatei, then reopens the
' table to stamp that number on the rows for Conto. Both methods act through sx_ calls on
' whichever table area is currently open or selected.
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID
Imports Data
Imports AmountTools
Imports Accounting
Imports CsvSupport
Imports Formatting
Imports SessionState
Imports ApolloFormatting
Imports QuickMastro

Namespace AccountEntry
Partial Friend Class DeferredVatForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The export is built from flexappo, a clone of FlexConti; the row count read here is written
	''' back to FlexConti on both the normal and the error exit.
	''' </summary>
	Private Sub ExportClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click
		Dim maxrowtemp As Integer
		maxrowtemp = FlexConti.RowCount
		Dim flexappo As New UC_DataGridView
		flexappo.Clone(FlexConti)
		
		Dim righe As Integer
		righe = 0
        With flexappo
            ' Columns 2 and 3 are set to String so that the "-" marker can be stored in them.
            .ColDataType(2) = GetType(String)
            .ColDataType(3) = GetType(String)
            ' righe ends as the number of rows to keep: every row when no account cell is blank,
            ' otherwise only the rows above the first blank one, since righe = i also drops that
            ' row.
            For i = 0 To .RowCount - 1
                .CellBack(i, 0, i, .ColumCount - 1) = Color.White
                righe = i + 1
                Dim ccc As String = .TextMatrix(i, 0).Trim
                Dim dare, avere As String
                dare = .TextMatrix(i, 2).Trim.Replace(CULT, "")
                avere = .TextMatrix(i, 3).Trim.Replace(CULT, "")
                ' CULT is removed first so Val reads the amount. For example, debit "0" with
                ' credit "12" puts "-" in column 2; when both are zero only column 3 gets "-" and
                ' column 2 keeps its text.
                If Val(dare) = 0 And Val(avere) <> 0 Then .TextMatrix(i, 2) = "-"
                If Val(avere) = 0 Then .TextMatrix(i, 3) = "-"
                ' The blank row has already been recoloured and marked here, but the RowCount
                ' below cuts it off.
                If ccc = "" Then righe = i : Exit For
            Next
            .RowCount = righe
        End With
		
		BatchRunner.RunUnorderedBatch("", True)
		
		Dim dataregreg, numdocreg, datadocreg, regricon, desfrazione, descreg, desco, desapp, operreg, descrizione As String
		
		' Header values come from record 1 of the open area, read with MASTRI field positions, and
		' the area is closed afterwards.
		sx_Go(1)
		dataregreg = sx_GetString(MASTRI.AM1_DATAREG).Trim
		numdocreg = sx_GetString(MASTRI.AM1_NUMDOC).Trim
		datadocreg = sx_GetString(MASTRI.AM1_DATADOC).Trim
		regricon = sx_GetString(MASTRI.AM1_DESREG).Trim
		desfrazione = sx_GetString(MASTRI.AM1_DESFRA).Trim
		descreg = sx_GetString(MASTRI.AM1_DESINT).Trim
		desco = sx_GetString(MASTRI.AM1_OSSERV).Trim
		desapp = sx_GetString(MASTRI.AM1_DESINT0).Trim
		operreg = sx_GetString(MASTRI.AM1_LOGREG).Trim
		sx_Close()
		descrizione = "DATA DOC: " & datadocreg & " NUM DOC: " & numdocreg & " DESCRIZIONE " & regricon & "-" & desfrazione & "-" & descreg
        Dim descr2 As String = ""
        descr2 = ""
        Dim numreg As Integer = 1
        Dim datascad As String = ""
        Dim descrizione4 As String = ""
        Dim codcli As String = ""
        Dim desc4 As String = ""
        Dim desc5 As String = ""
        desc4 = ("DESC: " & numdocreg & "del " & datadocreg & " DESCRIZIONE " & Trim(regricon) & "-" & desfrazione)
        Dim descrizione3 As String
        descrizione3 = (mskProgress.Text.Trim)
        descrizione4 = ("DATA REG: " & mskDataReg.Text & "  COD.: " & descrizione3 & Environment.NewLine & mskDeskOp.Text.Trim)

        Dim decrsf As String
        Dim annot As String
        Dim d1, d2 As String
        Dim causale As String
        decrsf = ""
        desc4 = descr2
        d2 = ""
        d1 = ""
        ' d1 and d2 stay empty when the document date or number is blank, so those parts drop out
        ' of the annot header.
        If datadocreg.Trim <> "" Then
            d2 = ("del " & datadocreg)
        End If
        If numdocreg.Trim <> "" Then
            d1 = ("Doc. n. " & numdocreg)
        End If

        annot = (dataregreg & Environment.NewLine & d1 & d2 & " DESCRIZIONE " & Trim(regricon) & "-" & desfrazione)
        causale = ""

        Dim FileName As SaveFileDialog = New SaveFileDialog
        ' The default name joins LocationName, "REG N. ", the progress number and "-" with
        ' characters 1-2, 4-5 and 7-10 of CurrentDateTimeText. This turns text in dd/mm/yyyy form
        ' into ddmmyyyy.
        FileName.FileName = AppState.LocationName & "REG N. " & mskProgress.Text & "-" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        FileName.Filter = "Text files (*.csv)|*.csv|All files (*.*)|*.*"
        FileName.Title = "LabelCode Save"
        ' From here on, any runtime error, including one raised inside the export call, jumps to
        ' ErroreEsportazione.
        On Error GoTo ErroreEsportazione
        Dim res As DialogResult = FileName.ShowDialog
        If res = DialogResult.OK And FileName.FileName.Trim <> "" Then
            ' The file is offered for opening only when ExportGridToFile returns True. A cancelled
            ' dialog or a blank name skips the export without any message.
            If ExcelExport.ExportGridToFile(FileName.FileName, flexappo, True, (annot), (descrizione4), (causale), (desc4), (codcli), (desc5), True, 0, (decrsf), True, -1, 0) = True Then
                If MsgBoxOverrides.MsgBox("ESPORTAZIONE COMPLETATA CORRETTAMENTEI. VUOI VISUALIZZARE IL GIORNALE?", vbQuestion + vbYesNo + vbDefaultButton2, MsgTitle) = vbYes Then
                    AppHelpers.OpenFileExternally(FileName.FileName, "")
                End If
            End If

        End If
        FlexConti.RowCount = maxrowtemp
        Exit Sub
ErroreEsportazione:
        MsgBoxOverrides.MsgBox("ERRORE DURANTE L'ESPORTAZIONE: " & Err.Description, MsgBoxStyle.Critical, MsgTitle)
        FlexConti.RowCount = maxrowtemp
    End Sub

    ''' <summary>
    ''' Appends a CONTIT record for each block of nine FlexRatei rows under a new control number,
    ''' then stamps that number on the CONTIT rows that follow Conto. vetT is read at indexes 1 to
    ''' 9, CreditAmounts at the row's index plus one.
    ''' </summary>
    Private Sub WriteRecords(ByVal Conto As String, ByRef vetT() As RecordExporter.FixedCharLayoutOne)
        Dim descrizione3, descrizione0, descr2, c, datainizio, operazione As String
        Dim sottocp, cp, codcli, campodare, campoavere, liv, codB, codBB As String
        Dim decrsf, dare, avere, dareavere, desco, causale, indu, chiave, NUM As String
        Dim total As Decimal
        Dim numcont As Integer

        ' The name is trimmed once so that the blank test and the key comparison in the delete
        ' loop use the same value.
        CachedCustomerName = Trim(CachedCustomerName)

        If BatchRunner.OpenReportExtraColumnXTable("CONTIT", True) Then
            If CachedCustomerName <> "" Then
                ' The records left under the cached name are removed first. The table is packed
                ' only when the session is validated.
                If sx_Seek(CachedCustomerName) <> 0 Then
                    ' Records are deleted from the seek position onward while CNT_NUMREG0 still
                    ' matches. The test runs after each skip, so the record first found is always
                    ' deleted.
                    Do
                        sx_Delete()
                        sx_Skip(1)
                    Loop While sx_Eof() = 0 AndAlso sx_GetString(CONTIT.CNT_NUMREG0).Trim = CachedCustomerName
                    If AppState.IsValidated = True Then sx_Pack()
                End If
            End If

            ' The next number comes from the last record. When its first two characters equal
            ' ClientNote, characters 3-7 plus one are used, padded to five digits; ClientNote
            ' followed by "00041" gives "00042". Any other prefix, or an empty table, restarts at
            ' "00000".
            sx_GoBottom()
            If sx_Eof() = 0 Then
                indu = sx_GetString(CONTIT.CNT_NUMREG0)
                If Mid(indu, 1, 2) = AppState.ClientNote Then
                    numcont = CInt(Val(Mid(indu, 3, 5)))
                    NUM = (numcont + 1).ToString("00000")
                Else
                    NUM = "00000"
                End If
            Else
                NUM = "00000"
            End If
            chiave = AppState.ClientNote & NUM
            ' Seeking the new key stops reuse. If a restart at "00000" meets an existing key, the
            ' method ends here with nothing written.
            If sx_Seek(chiave) <> 0 Then
                MsgBoxOverrides.MsgBox("ERRORE NUM.CONTROLLO - REG. ESISTENTE", MsgBoxStyle.Information, MsgTitle)
                sx_CloseAll()
                Exit Sub
            End If

            ' The registration and document dates are reduced to ddmmyyyy digits by character
            ' position, in the same way as the export file name.
            c = Mid(mskDataReg.Text, 1, 2) & Mid(mskDataReg.Text, 4, 2) & Mid(mskDataReg.Text, 7, 4)
            causale = Mid(mskDataDoc.Text, 1, 2) & Mid(mskDataDoc.Text, 4, 2) & Mid(mskDataDoc.Text, 7, 4)

            ' This first record takes block 0; each later block with an account appends its own
            ' record and repeats these three header fields.
            sx_AppendBlank()

            sx_Replace(CONTIT.CNT_NUMREG0, 1024, ByteConverter.ToDefaultBytes(chiave))
            sx_Replace(CONTIT.CNT_NUMREG, 1024, ByteConverter.ToDefaultBytes(c))
            sx_Replace(CONTIT.CNT_DATADOC, 1024, ByteConverter.ToDefaultBytes(causale))
            Dim contoin As String
            Dim recordBlock As Integer = 0
            With FlexRatei
                ' Rows are read in blocks of nine. Row gg+HH-1 fills the field set whose name ends
                ' in "(HH", such as "DARE(3". Each later block that holds an account gets a record
                ' of its own under the same number and dates.
                For gg = 0 To .RowCount - 1 Step 9
                    For HH = 1 To 9
                        contoin = .TextMatrix(gg + HH - 1, 0).Trim
                        If contoin <> "" Then
                            ' recordBlock starts at 0, so the first block with an account fills
                            ' the record already appended. A block with no account appends
                            ' nothing.
                            If gg <> recordBlock Then
                                sx_AppendBlank()
                                sx_Replace(CONTIT.CNT_NUMREG0, 1024, ByteConverter.ToDefaultBytes(chiave))
                                sx_Replace(CONTIT.CNT_NUMREG, 1024, ByteConverter.ToDefaultBytes(c))
                                sx_Replace(CONTIT.CNT_DATADOC, 1024, ByteConverter.ToDefaultBytes(causale))
                                recordBlock = gg
                            End If
                            dareavere = .TextMatrix(gg + HH - 1, 3)
                            desco = .TextMatrix(gg + HH - 1, 4)
                            datainizio = Mid(dareavere, 1, 2) & Mid(dareavere, 4, 2) & Mid(dareavere, 7, 4)
                            operazione = Mid(desco, 1, 2) & Mid(desco, 4, 2) & Mid(desco, 7, 4)

                            sx_Replace(CONTIT.CNT_DESCRIZ, 1024, ByteConverter.ToDefaultBytes(AccountCodePrefix))


                            ' The account is padded or cut to seven characters, and its first
                            ' letter picks the branch below.
                            decrsf = Microsoft.VisualBasic.Mid(contoin & Space(7), 1, 7)
                            ' Part2 of vetT(HH) is trimmed, then fixed at twelve characters. The
                            ' same nine vetT entries serve every block, since only HH indexes
                            ' them.
                            descrizione3 = Trim(New String(vetT(HH).Part2)) & Space(12)
                            descrizione3 = Microsoft.VisualBasic.Mid(descrizione3, 1, 12)

                            dare = AmountFormatter.NormalizeDecimalText(.TextMatrix(gg + HH - 1, 6))
                            ' CreditAmounts is indexed one above the grid row, so row gg+HH-1
                            ' reads entry gg+HH.
                            avere = AmountFormatter.NormalizeDecimalText(CreditAmounts(gg + HH))

                            descr2 = Microsoft.VisualBasic.Mid(New String(vetT(HH).Part6), 1, 1)
                            ' The result is Val of the padded Part2 minus both amounts, rounded to
                            ' two places; Val skips the padding spaces. For example, Part2 "100",
                            ' column 6 "30" and credit "20" give 50.
                            total = CDec(Math.Round(Val(descrizione3) - ((Val(dare) + Val(avere))), 2))
                            descrizione0 = AmountFormatter.FormatDecimal(total, 2)

                            ' Each field name ends in "(" plus the slot number. Trim$ removes the
                            ' leading space that Str$ gives positive numbers, so HH 3 yields
                            ' "DAREAVERE(3".
                            sottocp = ("DAREAVERE(" & Trim$(Str$(HH)))
                            cp = ("CONTOPARTITA(" & Trim$(Str$(HH)))
                            codcli = ("CODCLIFOR(" & Trim$(Str$(HH)))
                            campodare = ("DARE(" & Trim$(Str$(HH)))
                            campoavere = ("AVERE(" & Trim$(Str$(HH)))
                            liv = ("LIVELLO(" & Trim$(Str$(HH)))
                            codB = ("COD_BENEFI(" & Trim$(Str$(HH)))
                            codBB = ("TIPO_BENE(" & Trim$(Str$(HH)))

                            ' Accounts starting with D or d fill the slot: DAREAVERE gets the
                            ' account, CONTOPARTITA the first character of Part6 and CODCLIFOR the
                            ' padded Part2. DARE gets the computed total, AVERE the column 6
                            ' amount and LIVELLO the credit amount. For other accounts those six
                            ' fields are blanked, while both dates are written in every case.
                            If Mid(decrsf, 1, 1) = "D" Or Mid(decrsf, 1, 1) = "d" Then
                                sx_Replace(sottocp, 1024, ByteConverter.ToDefaultBytes(decrsf))
                                sx_Replace(cp, 1024, ByteConverter.ToDefaultBytes(descr2))
                                sx_Replace(codcli, 1024, ByteConverter.ToDefaultBytes(descrizione3))
                                sx_Replace(campodare, 1024, ByteConverter.ToDefaultBytes(descrizione0))
                                sx_Replace(campoavere, 1024, ByteConverter.ToDefaultBytes(dare))
                                sx_Replace(liv, 1024, ByteConverter.ToDefaultBytes(avere))

                                sx_Replace(codB, 1024, ByteConverter.ToDefaultBytes(datainizio))
                                sx_Replace(codBB, 1024, ByteConverter.ToDefaultBytes(operazione))

                            Else
                                sx_Replace(sottocp, 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace(cp, 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace(codcli, 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace(campodare, 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace(campoavere, 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace(liv, 1024, ByteConverter.ToDefaultBytes(""))

                                sx_Replace(codB, 1024, ByteConverter.ToDefaultBytes(datainizio))
                                sx_Replace(codBB, 1024, ByteConverter.ToDefaultBytes(operazione))

                            End If

                        End If
                    Next
                Next
            End With

            ' The appended records are committed and this area is closed before CONTIT is opened
            ' again below.
            sx_Commit()
            sx_Select(BatchRunner.ReportExtraColumnXArea)
            sx_Close()

            ' The record found by seeking Conto is always stamped with the new key. The loop then
            ' goes on through the following records while their CNT_DESCRIZ equals Conto, and
            ' stops at end of file or at a blank or different value.
            If BatchRunner.TryOpenTable("CONTIT", True) Then
                If sx_Seek(Conto) <> 0 Then
                    Do
                        sx_Replace(CONTIT.CNT_NUMREG0, 1024, ByteConverter.ToDefaultBytes(chiave))
                        sx_Skip(1)
                        If sx_Eof() <> 0 Then Exit Do
                        Dim contoletto As String = sx_GetString(CONTIT.CNT_DESCRIZ)
                        If contoletto.Trim = "" Or contoletto.Trim <> Conto.Trim Then Exit Do
                    Loop
                    sx_Commit()
                    sx_Close()
                Else
                    ' When the seek fails, all areas are closed before the message, so no record
                    ' is stamped.
                    sx_CloseAll()
                    MsgBoxOverrides.MsgBox("Unable to find" & Conto & "record", MsgBoxStyle.Critical, MsgTitle)
                End If
            End If
        End If
    End Sub


End Class
End Namespace
