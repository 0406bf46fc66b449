' Three invoice-form routines that work through Data.BatchRunner tables and the sx_ cursor calls.
' ApplyInvoiceAdjustments rewrites grid columns from table lookups. FillRecordArray walks a range
' of archives and collects distinct document values into a caller array. ImportDocumentRows takes
' the arrays filled by LoadInvoiceRows and turns them into saved documents through the form's own
' load and ValidateAndSave routines. Each table is opened, optionally ordered, selected, read and
' then closed before the next one is opened. FillRecordArray temporarily changes
' AppState.ClientNote and ArchiveKey to switch archives and restores them at its normal end.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Invoicing11
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Works in two passes over flexFatture, each with its own table opened and then closed by
	''' sx_Close. In the second pass a row is changed only when column 0 is non-blank and column 11
	''' exceeds 500. The lookup key is that excess, so a column 11 of "512" gives d = 12 and key
	''' FormatDecimal(12). A row at exactly 500 is left untouched.
	''' </summary>
	Private Sub ApplyInvoiceAdjustments()
		Dim c, DaPagare As String
		Dim arrVal As String
		Dim vSigla As String
		Dim d As Decimal
		Dim TestoApert As String
		Dim sValore As String
		'conto quanto è aperto
		
		Data.BatchRunner.OpenReportExtraColumnAFTable("", True)
		
        Dim r As Integer
        With flexFatture
            For r = 0 To .RowCount - 1
                Dim sCodARt As String
                ' Pads or cuts the code to exactly 13 characters, so "AB12" becomes "AB12"
                ' followed by nine spaces. Seeks therefore always use a fixed-width key.
                sCodARt = Mid(Trim(.TextMatrix(r, 0)) & Space(13), 1, 13)
                TestoApert = StringTable.GetString2(16796)
                If sCodARt <> "" Then
                    If sx_Seek(sCodARt) Then
                        ' Val, then Int, then Str: "12.7" becomes 12 and then " 12", because Str
                        ' gives non-negative numbers a leading space.
                        TestoApert = Str(Int(Val(sx_GetString(StringTable.GetString2(29026)))))
                        If Trim(TestoApert) = "" Then
                            TestoApert = StringTable.GetString2(16796)
                        End If
                        sValore = sx_GetString(StringTable.GetString2(31342))
                    End If
                End If

            Next
        End With
		
		sx_Close()

		'adesso cerca quanto è stato pagato
		
		Data.BatchRunner.OpenReportExtraColumnBHTable("", True)
		' The index order is set once, before the loop, so every sx_Seek below searches on that
		' tag.
		sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
		With flexFatture
			Dim a As Integer
			For a = 0 To .RowCount - 1
				If Trim(.TextMatrix(a, 0)) <> "" Then
					DaPagare = Trim(.TextMatrix(a, 11))
					If Val(DaPagare) > 500 Then
						d = Val(DaPagare) - 500
						vSigla = Formatting.AmountFormatter.FormatDecimal(d)
						'cerca il record
                        sx_Select(Data.BatchRunner.QuaternaryCursor)
						' A seek result of 0 is the not-found case. The row then gets a fixed
						' fallback in column 11 and a blank column 12, after a message that
						' includes d.
						If sx_Seek(vSigla) = 0 Then
							MsgBoxOverrides.MsgBox(StringTable.GetString2(30088) & Str(d), MsgBoxStyle.Critical, StringTable.GetString2(1720))
							c = StringTable.GetString2(30292)
							arrVal = ""
						Else
							arrVal = sx_GetString(StringTable.GetString2(30308)).Trim()
							c = sx_GetString(StringTable.GetString2(30328)).Trim()
						End If
						
						' Column 11 held the amount that was tested above. Once it is overwritten,
						' a second run would test the looked-up value instead.
						.TextMatrix(a, 11) = c
						.TextMatrix(a, 12) = arrVal
					End If
				End If
			Next 
		End With
		
		sx_Close()
	End Sub
	
	
	''' <summary>
	''' Clears DaElaborare, then visits one archive per year offset between the two period dates,
	''' oldest first. Matching values are added to the first free array slot. The return value is
	''' Riga, the count of values added; it is 0 when nothing qualifies.
	''' </summary>
	Function FillRecordArray(ByVal TipoDoc As String, ByVal DataInizioPeriodo As String, ByVal DataFinePeriodo As String, ByRef DaElaborare As Object) As Short
		'Cerca se ci sono Fatture da accorpare all'Ordine
		Dim FineDocCa As Integer
		Dim y As Integer, FineDoc As Short
		Dim DomandaLettura As Integer
		Dim a As Integer
		Dim AccorpaOK As Boolean
		Dim X As Integer
		Dim Riga As Short
		Dim HH40, JJ40 As String
		
		
		' Slots are filled from index 1, and index 0 is never touched. An empty string marks the
		' first free slot, and the search loops below stop there.
		For a = 1 To UBound(DaElaborare)
			DaElaborare(a) = ""
		Next 
		' Characters 7–10 are read as the year, so the dates are expected in a dd?mm?yyyy layout.
		' For example, 01/01/2022 to 31/12/2024 gives X = 2.
		FineDocCa = Val(Mid(DataInizioPeriodo, 7, 4))
		FineDoc = Val(Mid(DataFinePeriodo, 7, 4))
		X = 0
		
		' If the end year is earlier than the start year, X stays 0 and only the current archive
		' is read.
		If FineDoc >= FineDocCa Then
			X = FineDoc - FineDocCa
		End If

		Dim DatiLetturaPrimaVOLTA As String
		DatiLetturaPrimaVOLTA = AppState.ClientNote
		Dim By As Boolean
		By = False
		
		Dim TempDocProAco As String
		TempDocProAco = ""
		Riga = 0
		
		' If the saved ClientNote is "10" and X = 2, the loop sets it to 8, 9 and then 10. Each
		' value is formatted and copied into ArchiveKey before rll_setfile is called. An archive
		' whose file at ReportDestinationText does not exist is skipped.
		For y = X To 0 Step -1
            AppState.ClientNote = (Val(DatiLetturaPrimaVOLTA) - y).ToString(StringTable.GetString2(498))
			AppState.ArchiveKey = AppState.ClientNote
            FileServices.FileSetup.rll_setfile()
            If IO.File.Exists(AppState.ReportDestinationText) Then

				Data.BatchRunner.RunOrderedPageBatch("", True)
				
				'Devo controllare tutti i documenti
				If TipoDoc = StringTable.GetString2(50548) Then
                    ' Each ActionKind case opens the table whose cursor is selected by the same
                    ' case inside the Do loop below, so the two Select blocks must be changed
                    ' together.
                    Select Case ActionKind
                        Case 1
                            Data.BatchRunner.RunOrderFive("", True)
                        Case 2
                            Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3
                            Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4
                            Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select
                Else
                    Select Case ActionKind
                        Case 1
                            Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                        Case 2
                            Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                        Case 3
                            Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                        Case 4
                            Data.BatchRunner.RunSenaryScanWithRetry("", True)
                    End Select
                End If
				
                HH40 = DataInizioPeriodo
                JJ40 = DataFinePeriodo

                Dim TotRecRighe, TotRecOrdine As Integer

                sx_GoTop()
                TotRecRighe = sx_Query(StringTable.GetString2(96322))
                TotRecOrdine = sx_QueryRecCount()

                ' This applies only on the pass whose ClientNote equals the saved value. If that
                ' archive is empty and nothing has been collected, the function returns 0 at once,
                ' which skips the final restore.
                If (sx_Eof() Or TotRecOrdine = 0) And AppState.ClientNote = DatiLetturaPrimaVOLTA Then
                    sx_CloseAll()
                    If Riga = 0 Then
                        Exit Function
                    End If
                Else
                    ' The client field of the first record is stored in the form-level
                    ' CurrentClientCode.
                    CurrentClientCode = sx_GetString(StringTable.GetString2(29616))

                    ' The record loop reselects the cursor on each iteration. It ends on
                    ' end-of-file, checked both before reading and after sx_Skip.
                    Do
                        'cerca solo se si sta inserendo e cliente uguale al corrente
                        If TipoDoc = StringTable.GetString2(50548) Then
                            Select Case ActionKind
                                Case 1
                                    sx_Select(Data.BatchRunner.ScanCursorFive)
                                Case 2
                                    sx_Select(Data.BatchRunner.ReportExtraColumnBBArea)
                                Case 3
                                    sx_Select(Data.BatchRunner.ReportExtraColumnBFArea)
                                Case 4
                                    sx_Select(Data.BatchRunner.ReportExtraColumnBGArea)
                            End Select
                        Else
                            Select Case ActionKind
                                Case 1
                                    sx_Select(Data.BatchRunner.Setting112)
                                Case 2
                                    sx_Select(Data.BatchRunner.FourthPassCursor)
                                Case 3
                                    sx_Select(Data.BatchRunner.FifthPassCursor)
                                Case 4
                                    sx_Select(Data.BatchRunner.Setting110)
                            End Select
                        End If

                        If sx_Eof() Then
                            Exit Do
                        End If
                        Dim cl, DtDoc, TipoDatoCode, NumeroDoc As String
                        'cliente
                        cl = sx_GetString(StringTable.GetString2(29616))
                        DtDoc = sx_GetString(StringTable.GetString2(29648)) 'data doc
                        TipoDatoCode = sx_GetString(StringTable.GetString2(29592)).Trim()
                        NumeroDoc = sx_GetString(StringTable.GetString2(29676))

                        'possibile esitono più documenti di vendita/acquisto sulla stessa data

                        AccorpaOK = True
                        ' A record whose DtDoc is already in the array is ignored. The scan ends
                        ' at the first empty slot, because values are stored without gaps.
                        For a = 1 To UBound(DaElaborare)
                            If DaElaborare(a) = DtDoc Then
                                AccorpaOK = False
                                Exit For
                            ElseIf DaElaborare(a) = "" Then
                                Exit For
                            End If
                        Next

                        If AccorpaOK Then

                            Dim cGIorno As Integer
                            Dim cMese As Integer
                            Dim cAnno As Integer

                            ' Positions 1–2, 4–5 and 7–10 are taken as day, month and year for the
                            ' period start, the period end and NumeroDoc alike.
                            cGIorno = Val(Mid(HH40, 1, 2))
                            cMese = Val(Mid(HH40, 4, 2))
                            cAnno = Val(Mid(HH40, 7, 4))


                            Dim GG As Integer
                            Dim mm As Integer
                            Dim AA As Integer
                            GG = Val(Mid(JJ40, 1, 2))
                            mm = Val(Mid(JJ40, 4, 2))
                            AA = Val(Mid(JJ40, 7, 4))


                            Dim mgIORNO, mmEsE, MnAnno As Integer

                            mgIORNO = Val(Mid(NumeroDoc, 1, 2))
                            mmEsE = Val(Mid(NumeroDoc, 4, 2))
                            MnAnno = Val(Mid(NumeroDoc, 7, 4))

                            DomandaLettura = 0
                            ' DomandaLettura is reset to 0 before the call, and the record is
                            ' accepted only when it comes back as 1. The record's year, month and
                            ' day are passed first, then the start parts, then the end parts.
                            Call Calculations.DateChecks.IsDatePartsInRange(DomandaLettura, MnAnno, mmEsE, mgIORNO, cAnno, cMese, cGIorno, AA, mm, GG)

                            If DomandaLettura = 1 And TipoDatoCode = StringTable.GetString2(94598) Then
                                ' TempDocProAco keeps the last value added, so the array scan is
                                ' skipped when consecutive records carry the same date. If no
                                ' empty slot exists, the value is dropped and Riga is not
                                ' incremented.
                                If Trim(TempDocProAco) = "" Or Trim(TempDocProAco) <> DtDoc Then
                                    TempDocProAco = sx_GetString(StringTable.GetString2(29648)) 'data doc
                                    For a = 1 To UBound(DaElaborare)
                                        If DaElaborare(a) = TempDocProAco Then
                                            Exit For
                                        ElseIf DaElaborare(a) = "" Then
                                            DaElaborare(a) = TempDocProAco
                                            Riga += 1
                                            Exit For
                                        End If
                                    Next
                                End If

                            End If
                        End If

                        sx_Skip(1)

                        If sx_Eof() Then
                            Exit Do
                        End If

                    Loop
                End If

                sx_CloseAll()

            End If
        Next

        ' Puts the archive selection back to the value saved on entry, so later file access goes
        ' to the original archive.
        AppState.ClientNote = DatiLetturaPrimaVOLTA
        AppState.ArchiveKey = AppState.ClientNote
        FileServices.FileSetup.rll_setfile()

        FillRecordArray = Riga
    End Function
	
	''' <summary>
	''' Returns 0 when the client is blank, -99 when the user declines creation, and otherwise
	''' Val(FarrayLcl(1)). With AccorpamentoCliente the loop makes one pass, loading every valid
	''' slot from 1 to 30 into a single document. Without it, each slot from 1 to 30 is loaded into
	''' its own document. NumDocSalvati counts the ValidateAndSave calls that were made.
	''' </summary>
	Public Function ImportDocumentRows(ByVal AccorpamentoCliente As Boolean, ByVal TipoDoc As String, ByVal CreaDoc As Boolean, ByVal ChiediCreazioneDOC As Boolean, ByVal ClienteDestinaz As String, ByVal TipoDocStamp As String, ByVal DataInizioPeriodo As String, ByVal DataFinePeriodo As String, ByRef ValoreIvato As Object, ByRef NumDocSalvati As Short) As Short
		
		Dim TipoDOcFattACC As String
        ' The document type defaults to the first string. It is switched only when TipoDoc equals
        ' the second string.
        TipoDOcFattACC = StringTable.GetString2(50548)
        If TipoDoc = StringTable.GetString2(50566) Then
            TipoDOcFattACC = StringTable.GetString2(50566)
        End If

        NumDocSalvati = 0
        ValoreIvato = 0
        ImportDocumentRows = 0

        Dim i As Integer

        If Trim(ClienteDestinaz) = "" Then
            Exit Function
        End If
        Dim FarrayLcl(30) As Object
        Dim DataDoc6ArrayLcl(30) As String

        Call LoadInvoiceRows(TipoDoc, ClienteDestinaz, TipoDocStamp, DataInizioPeriodo, FarrayLcl, DataDoc6ArrayLcl)
        'devo controllare il clienteDoc e la data
        'usa i vettori

        If Val(FarrayLcl(1)) > 0 Then

            i = 1
            Dim ValFArray As Integer
            Dim DtStringArray As String
            Dim ValFMaxArray As Integer

            ValFMaxArray = 30
            Dim RiCreaDOC As Boolean
            Do
                RiCreaDOC = False

                ' In per-document mode, ValFMaxArray equals i, so the inner For covers slot i
                ' alone. A slot with no positive number, or with a zero date, is skipped without
                ' reloading the form.
                If Not (AccorpamentoCliente) Then
                    ValFMaxArray = i

                    If Val(FarrayLcl(i)) < 1 Or Val(DataDoc6ArrayLcl(i)) = 0 Then
                        RiCreaDOC = True
                    End If


                End If
                'può essere che gli array siano incompatibili dovuto ad accorpamento parziale
                If Not (RiCreaDOC) Then

                    ' The form is reloaded and the client code is written into txtCliente before
                    ' LoadClientData runs, so each document starts from fresh form state.
                    LoadInvoiceData()
                    txtCliente.Text = ClienteDestinaz
                    Me.Refresh()
                    LoadClientData()

                    Dim TrovDoc As Boolean
                    TrovDoc = False
                    optFattura.Checked = True

                    For ValFArray = i To ValFMaxArray

                        Dim cfAR As Integer
                        cfAR = Val(FarrayLcl(ValFArray))
                        DtStringArray = DataDoc6ArrayLcl(ValFArray)
                        If cfAR > 0 And Val(DtStringArray) <> 0 Then
                            Dim s As Integer
                            s = 1
                            ' Records the number and date in the first blank CodeColumn slot, from
                            ' 1 to 300. LoadInvoice still runs if all 300 slots are already
                            ' filled.
                            Do
                                If Trim(CodeColumn(s)) = "" Then
                                    CodeColumn(s) = cfAR.ToString
                                    ItemBarcodes(s) = DtStringArray
                                    IsDiscountApplied = True
                                    Exit Do
                                End If
                                s = s + 1
                            Loop Until s > 300
                            LoadInvoice(cfAR, TipoDOcFattACC, StringTable.GetString2(360), DtStringArray)
                            TrovDoc = True
                        End If
                    Next


                    If TrovDoc Then
                        txtCliente.Text = ClienteDestinaz
                        Me.Refresh()

                        LoadClientData()
                        IsPaymentFlagged = False
                        ' The saved document is dated with the period end, not with the dates of
                        ' the source documents.
                        txtDataDoc.Text = DataFinePeriodo
                        DocumentDate = DataFinePeriodo
                        Me.Refresh()
                        IsPaymentFlagged = False
                        ' IsPaymentFlagged ends up True only when ChiediCreazioneDOC is set.
                        If ChiediCreazioneDOC Then
                            IsPaymentFlagged = True
                        End If

                        If CreaDoc Then
                            ' Answering No stops the whole import. NumDocSalvati keeps the count
                            ' of documents already saved in earlier passes.
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(96236), MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                ValoreIvato = 0
                                ImportDocumentRows = -99
                                Exit Function
                            End If
                        End If
                        ValidateAndSave()

                        NumDocSalvati = NumDocSalvati + 1

                    End If
                End If

                i = i + 1
                ' Per-document mode exits after slot 30 has been processed. The grouped mode exits
                ' after its single pass, because ValFMaxArray is already 30.
                If ValFMaxArray >= 30 Then
                    Exit Do
                End If
            Loop
        End If
        ' Slot 30 of FarrayLcl is read as the amount returned through ValoreIvato, whatever the
        ' mode.
        ValoreIvato = Val(FarrayLcl(30)) 'importo

        ImportDocumentRows = Val(FarrayLcl(1))

    End Function
End Class
End Namespace
