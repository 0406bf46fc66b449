' Two routines of the invoice form keep Apollo table rows and totals in step with the grid and
' with the entered invoice number. SaveInvoiceRows deletes and packs the stored rows for a client,
' document kind and number, and hands the ST_RSIGLA values it removed to AmountReconciliation. It
' then reads the "IVA al" lines of the grid block around the current row, writes one row per VAT
' code and runs the distinct-value report. DeductFromBalances walks the document records that
' match the invoice number and subtracts each line amount from a total in the ReportExtraColumnAF
' table; ActionMode chooses the table area and the field suffix. Both depend on Apollo's single
' current work area, so every seek, read and write acts on whichever area was opened or selected
' last.
Imports mrTextbox
Imports Apollo
Imports UC_FLEXGRID

Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form


    'Dichiarazione per verificare se vengono inserite fatture dai documenti: la variabile deve essere valorizzata: =1 se a FATTURE, =2 se a NOTE ACCREDITO, =3 se a PROFORMA, =4 se a DESTINAZIONE SPECIALE TMP


#Region "GENERA FATTURA DA PF"
    ''' <summary>
    ''' Clears and rebuilds the rows for one document, identified by client code codcl, kind tipo
    ''' and number numdoc; the rows written carry tipodoc, which comes from the invoice option
    ''' button.
    ''' </summary>
    Private Sub SaveInvoiceRows(ByVal codcl As String, ByVal tipo As String, ByVal numdoc As String)

        Dim j As Integer
        Dim tmp, tipodoc As String
        ' Holds the ST_RSIGLA values of the deleted rows in the order they are met; an empty V(0)
        ' means no rows were found.
        Dim V(10000) As String
        V(0) = ""

        'verifico se è presente riga per fatture in doc 
        Call Data.BatchRunner.OpenNextNumeroLockFileTable(NOME_ARCHIVIO, True)
        'apro doc e file di appoggio x la strutt di stampa

        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("34"))
        ' Filter expression on the three key fields; the same text serves as both the filter and
        ' the query.
        tmp = "ST_COD=""" & codcl & """AND ST_TIPODOC=""" & tipo & """AND ST_NUMDOC=""" & numdoc & """"
        ApolloAPI.sx_SetFilter(tmp)
        Dim k As Integer = ApolloAPI.sx_Query(tmp)
        Dim rec As Integer = ApolloAPI.sx_QueryRecCount

        If rec > 0 Then
            Dim rig As Integer = 0
            Do
                If ApolloAPI.sx_Eof <> 0 Then Exit Do
                Dim STS_codice As String = ApolloAPI.sx_GetString("ST_COD").Trim
                Dim STST_codice As String = ApolloAPI.sx_GetString("ST_RTIPODOC").Trim
                Dim STSN_codice As String = ApolloAPI.sx_GetString("ST_RNUMDOC").Trim
                Dim STSS_codice As String = ApolloAPI.sx_GetString("ST_RSIGLA")
                ' A new slot is used only when the value differs from the previous one, so runs of
                ' equal values collapse into one entry, e.g. A, A, B, A gives V = A, B, A.
                If V(rig) = "" Then
                    V(rig) = STSS_codice
                Else
                    If V(rig) <> STSS_codice Then
                        rig = rig + 1
                        V(rig) = STSS_codice
                    End If
                End If
                ' Each matched row is marked deleted before the cursor moves on, and sx_Pack then
                ' removes them for good, so the rows below are rebuilt rather than updated.
                ApolloAPI.sx_Delete()
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_Pack()
        End If

        ApolloAPI.sx_Close()
        ' tipodoc sets the kind that is written and, further down, whether amounts go to ST_QTA or
        ' ST_PREZZO.
        If optFattura.Checked = True Then
            tipodoc = Fdoc_D
        Else
            tipodoc = Fdoc_M
        End If
        Call AmountReconciliation.DistinctValueReports.LoadDistinctValues(tipodoc, tipo, numdoc, codcl, V)
        ' The balance import runs only when at least one old row was found.
        If Trim(V(0)) <> "" Then Call AmountReconciliation.DistinctValueReports.Mondo_ImportaSaldo_sub(V)


        'genera fatture dai documenti
        'variabile di selezione riga x riga

        Dim mTMP(1000, 4) As String
        With flexFatture
            ' The current grid row chooses which document block is summarised; with no row
            ' selected nothing is written.
            Dim Numrec = .Row
            If Numrec > 0 Then
                Dim rr As Integer
                Dim u As Integer = 0
                Dim r = Numrec
                Dim ver As String
                ' Walks up from the current row to the nearest row whose first column is neither
                ' blank nor Fdoc_B nor Fdoc_ACCOPPA; that row, u, starts the block.
                For rr = r To 1 Step -1
                    ver = .TextMatrix(rr, 0)
                    If ver <> "" And ver <> Fdoc_B And ver <> Fdoc_ACCOPPA Then
                        u = rr
                        Exit For
                    End If
                Next
                If u > 0 Then
                    Dim righe = u + 1
                    Dim CK As Integer = 0
                    ' Walks down from the row after u; r ends on the last of the consecutive
                    ' Fdoc_B or Fdoc_ACCOPPA rows, so rows u to r are the header and its detail
                    ' rows.
                    For CK = righe To 100000
                        Dim rgh = .TextMatrix(CK, 0)
                        If rgh <> Fdoc_B And rgh <> Fdoc_ACCOPPA Then
                            r = CK - 1
                            Exit For
                        End If
                    Next CK
                    Dim nIva As Integer = 0
                    For rr = u To r
                        Dim dm = .TextMatrix(rr, 1)
                        Dim Iva_prezzo = InStr(1, dm, "IVA al")
                        If Iva_prezzo > 0 Then
                            ' Takes up to 15 characters after "IVA al" as the VAT key and column 2
                            ' as its amount; e.g. "IVA al 22%" yields " 22%", which is trimmed
                            ' later.
                            mTMP(nIva, 0) = Mid(dm, Iva_prezzo + Len("IVA al"), 15)
                            mTMP(nIva, 1) = .TextMatrix(rr, 2)
                            nIva = nIva + 1
                        End If
                    Next

                    Dim importo As Decimal
                    Dim COD_IVA As String
                    ' The table was closed above, so it is opened again before the seeks.
                    Call Data.BatchRunner.OpenNextNumeroLockFileTable(NOME_ARCHIVIO, True)

                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("34"))
                    For j = 0 To nIva - 1
                        ' Trims and then pads to exactly 15 characters so the key lines up with
                        ' the index, e.g. "22%" becomes "22%" followed by 12 spaces.
                        COD_IVA = Mid(Trim(mTMP(j, 0)) & Space(15), 1, 15)
                        ' The amount text is normalised first because Val reads only a leading
                        ' numeric prefix.
                        importo = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(mTMP(j, 1))))
                        ' A VAT code is used only if a row keyed by it plus Fdoc_ACCOPPA exists;
                        ' otherwise an error is shown and that code is skipped.
                        If ApolloAPI.sx_Seek(COD_IVA & Fdoc_ACCOPPA) = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox("Errore: Codice Iva " & COD_IVA, MsgBoxStyle.Critical, LETTERE_SUONI)
                        Else
                            Call DatabaseAccess.LedgerDatabase.TransferRecord(Fdoc_A)
                            ' The first row for this VAT code and kind is reused only when it belongs to
                            ' this document; otherwise a new row is appended.
                            If ApolloAPI.sx_Seek(COD_IVA & tipodoc) = 0 OrElse ApolloAPI.sx_GetString("ST_COD").Trim <> Trim(codcl) OrElse ApolloAPI.sx_GetString("ST_RTIPODOC").Trim <> Trim(tipo) OrElse ApolloAPI.sx_GetString("ST_RNUMDOC").Trim <> Trim(numdoc) Then ApolloAPI.sx_AppendBlank()
                            Call DatabaseAccess.LedgerDatabase.TransferRecord(Fdoc_B)
                            ' All five key fields are rewritten, so an appended blank row and a
                            ' reused row end up with the same contents.
                            ApolloAPI.sx_Replace("ST_RSIGLA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(COD_IVA))
                            ApolloAPI.sx_Replace("ST_RDENOM", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tipodoc))
                            ApolloAPI.sx_Replace("ST_RTIPODOC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tipo))
                            ApolloAPI.sx_Replace("ST_COD", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codcl))
                            ApolloAPI.sx_Replace("ST_RNUMDOC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numdoc))
                            ' With the invoice option the amount is stored as a quantity;
                            ' otherwise it is stored as a price.
                            If optFattura.Checked = True Then
                                ApolloAPI.sx_PutDouble("ST_QTA", CDbl(importo))
                            Else
                                ApolloAPI.sx_PutDouble("ST_PREZZO", CDbl(importo))
                            End If
                            ApolloAPI.sx_Commit()
                        End If
                    Next
                    ApolloAPI.sx_Close()

                    ' Runs once, after every VAT row is committed and the table is closed.
                    Call AmountReconciliation.DistinctValueReports.RunDistinctReport(tipodoc, tipo, numdoc, codcl)

                End If
            End If
        End With

    End Sub
#End Region


    ''' <summary>
    ''' Subtracts the per-line amounts of the document numbered in InvoiceNumberBox from the totals
    ''' in the AF table.
    ''' </summary>
    Private Sub DeductFromBalances()

        Call Data.BatchRunner.OpenReportExtraColumnAFTable(NOME_ARCHIVIO, True)
        ' A blank invoice number skips all the work, and only the final CloseAll runs.
        Dim NUMF As String = Trim(CType(InvoiceNumberBox, TextBox).Text)
        If NUMF <> "" Then
            ' ActionMode picks the document table, and the same value later picks the area to
            ' reselect and the suffix of the total fields.
            Select Case ActionMode
                Case 1 'a FATTURE
                    Call Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                Case 2 'a N.C.
                    Call Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                Case 3 'a PF
                    Call Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                Case 4 'a DESTINAZIONE SPECIALE TMP
                    Call Data.BatchRunner.OpenReportExtraColumnATTable("", True)
            End Select
            ' The seek positions on the first record for the number; if there is none, all tables
            ' are closed and a warning is shown unless warnings are suppressed.
            If ApolloAPI.sx_Seek(NUMF) = 0 Then
                ApolloAPI.sx_CloseAll()
                If _suppressWarnings = False Then QuickMastro.MsgBoxOverrides.MsgBox("Numero fattura inesistente: " & NUMF, MsgBoxStyle.Exclamation, LETTERE_SUONI)
                Exit Sub
            End If

            Dim mNUMF As String
            Dim QUELLA As String
            Dim pos As Integer
            ' k grows by 15 per record and the loop stops once k reaches 1465, so at most 98
            ' records are processed (k = 1, 16, …, 1456).
            Dim k As Integer = 1
            Do
                mNUMF = ApolloAPI.sx_GetString("ST_COD").Trim
                ' Records are read in index order, so the loop ends at the first record whose
                ' ST_COD differs from the number.
                If mNUMF = NUMF And k < 1465 Then
                    'recupera elementi dai documenti
                    Dim mtiposcelto As String
                    mtiposcelto = ApolloAPI.sx_GetString("ST_NOTE")
                    ' Sixteen passes, with pos running from k to k+15, read fields ST_RSIGLA1 to
                    ' ST_RSIGLA16 of the current record.
                    For pos = k To k + 15
                        Select Case ActionMode
                            Case 1 'a FATTURE
                                ' The area is selected again on every pass because the seek below
                                ' switches to the AF area.
                                ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                            Case 2 'a N.C.
                                ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                            Case 3 'a PF
                                ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                            Case 4 'a DESTINAZIONE SPECIALE TMP
                                ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                        End Select
                        Dim MB = 1 + (pos - k)
                        QUELLA = ApolloAPI.sx_GetString("ST_RSIGLA" & MB.ToString)
                        ' The first 13 characters form the AF key; blank codes and codes equal to
                        ' Fdoc_ACCOPPA or Fdoc_B are ignored.
                        Dim mCODE As String = Mid(QUELLA & Space(13), 1, 13)
                        If Trim(mCODE) <> "" And Trim(mCODE) <> Trim(Fdoc_ACCOPPA) And Trim(mCODE) <> Trim(Fdoc_B) Then
                            ' The amount is read from characters 161 to 167 of the same field; Val
                            ' gives 0 when no leading digits are present.
                            Dim str As Decimal = Val(Mid(QUELLA, 161, 7))
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                            ' Codes that have no AF record are skipped without any message.
                            If ApolloAPI.sx_Seek(mCODE) <> 0 Then
                                Dim cmpo As String
                                ' An ST_NOTE equal to Fdoc_D selects the FT_IMPORTOTOT field, and
                                ' any other value selects FT_DABONARE; both names end in the
                                ' ActionMode digit, e.g. FT_DABONARE3 for mode 3.
                                If mtiposcelto = Fdoc_D Then
                                    cmpo = "FT_IMPORTOTOT" & Trim(ActionMode.ToString)
                                    Dim tmptot As Decimal = ApolloAPI.sx_GetDouble(cmpo)
                                    Call ApolloAPI.sx_PutDouble(cmpo, tmptot - str)
                                Else
                                    cmpo = "FT_DABONARE" & Trim(ActionMode.ToString)
                                    Dim Totalecommessa As Decimal = ApolloAPI.sx_GetDouble(cmpo)
                                    Call ApolloAPI.sx_PutDouble(cmpo, Totalecommessa - str)
                                End If
                                Call ApolloAPI.sx_Commit()
                            End If
                        End If
                    Next
                Else
                    Exit Do
                End If
                ' The document area must be selected again because the inner seek left
                ' ReportExtraColumnAFArea selected.
                Select Case ActionMode
                    Case 1 'a FATTURE
                        Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                    Case 2 'a N.C.
                        Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                    Case 3 'a PF
                        Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                    Case 4 'a DESTINAZIONE SPECIALE TMP
                        Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                End Select
                ' Moves to the next document record, which is checked against NUMF at the top of
                ' the loop.
                ApolloAPI.sx_Skip(1)

                If ApolloAPI.sx_Eof <> 0 Then Exit Do
                k = k + 15
            Loop
        End If
        ' Closes every open table, including the AF table opened at the start.
        ApolloAPI.sx_CloseAll()
    End Sub

End Class
End Namespace
