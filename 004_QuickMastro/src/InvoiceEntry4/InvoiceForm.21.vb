' Fills the invoice grid flexFatture from rows loaded by an import source, then completes those
' rows from database lookups. LoadInvoiceRows takes fixed-width records from
' ImportForm.CopyLoadedData and starts at the first grid row whose column 0 is blank. It can write
' a descriptive header row, then writes one grid row for each record that has a code. It then
' calls ResolveInvoiceLines and RecalculateInvoiceTotals(False) and selects the first free row.
' ResolveInvoiceLines opens two tables in turn through BatchRunner and the Apollo API and fills
' columns 8, 11 and 12 by seeks keyed on grid values. Both methods address grid columns by fixed
' index, and a row counts as used only when column 0 is non-blank.
Imports AmountTools
Imports ConversionImport
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' Appends imported lines after rows that already hold a code. nRiga becomes the reference
    ''' number shown in header text, and xProvenienza chooses which header text is built.
    ''' riemp_sottoc or AppState.ConfirmOnExit decides whether a header row is written at all. oDB
    ''' is passed ByRef but is only read here.
    ''' </summary>
    Private Sub LoadInvoiceRows(ByRef oDB As ImportForm, ByVal nRiga As Integer, ByVal xProvenienza As String, Optional ByVal riemp_sottoc As String = "S", Optional ByVal pRegAgenzie As String = "")
        Dim RowSelected As Integer, i As Integer, iRighe As Integer
        Dim Imp As Decimal
        Dim cQTA As String, nRicorPrez As String, sImposta As String, sImponib As String, cgs1 As String, cIVAta As String, sAliqIva As String, sconto As String, sTot As String, Des As String, cod As String, appo As String
        Dim iProg As Integer
        Dim iDocRif As String, cDes2 As String
        Dim Indice As Integer
        Dim sNumRif As String, sNumero As String
        ' The arrays are sized to the same 1480-row cap that the loop enforces. CopyLoadedData
        ' fills them and returns the record count, and the loop reads indexes 1 through that
        ' count.
        Dim appoArray(1480) As String, nSconto(1480) As Decimal, salta(1480) As Integer
        Dim cDato1 As String, cDato2 As String, cDato3 As String
        ' cDato1 to cDato3 are filled by this call, and cDato2 and cDato3 are appended to the
        ' header descriptions.
        Dim ContaRighe As Short = oDB.CopyLoadedData(cDato1, cDato2, cDato3, appoArray, nSconto, salta)
        ' sNumero is nRiga formatted with a pattern from the string table, and sNumRif is the copy
        ' used in header text.
        sNumero = nRiga.ToString(StringTable.GetString2(894))
        sNumRif = sNumero
        Dim Corrente As Short

        With flexFatture
            ' When every row has a code, no row is free, so the import stops as it does at the row
            ' cap.
            Corrente = -1S
            For Indice = 0 To .RowCount - 1
                If Trim(.TextMatrix(Indice, 0)) = "" Then
                    Corrente = CShort(Indice)
                    Exit For
                End If
            Next Indice
            ' Corrente stays -1 only when the scan found no blank column 0. The method then shows
            ' the cap message, calls sx_CloseAll and returns before writing anything.
            If Corrente < 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & 1480.ToString & StringTable.GetString2(62292), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Call Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            End If

            ' The header row is written when riemp_sottoc equals the string-table value or
            ' ConfirmOnExit is set. Otherwise imported lines start directly on the free row.
            If riemp_sottoc = StringTable.GetString2(106) Or AppState.ConfirmOnExit Then
                .TextMatrix(Corrente, 0) = StringTable.GetString2(30530)
                ' Each source branch builds column 1. InvoiceKind 0, 3, 4 and 7 take one text and
                ' every other kind takes another. A non-blank FirstTextPrefix is assigned last, so
                ' it overwrites either text.
                If xProvenienza = StringTable.GetString2(54286) Then
                    If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                        If AppState.ConfirmOnExit Then
                            .TextMatrix(Corrente, 1) = StringTable.GetString2(61662) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                            .TextMatrix(Corrente, 3) = StringTable.GetString2(61716)
                        End If
                    Else
                        If AppState.ConfirmOnExit Then
                            .TextMatrix(Corrente, 1) = StringTable.GetString2(61724) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                            .TextMatrix(Corrente, 3) = StringTable.GetString2(61716)
                        End If
                    End If
                    If Trim(FirstTextPrefix) <> "" Then
                        .TextMatrix(Corrente, 1) = FirstTextPrefix & cDes2 & StringTable.GetString2(61756) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                        .TextMatrix(Corrente, 3) = StringTable.GetString2(61716)
                    End If
                End If
                If xProvenienza = StringTable.GetString2(50548) Then
                    If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                        If AppState.ConfirmOnExit Then
                            ' The comparison uses the first four characters of iDocRif, padded
                            ' with spaces so that Mid never runs short. On a match, column 1 shows
                            ' characters 5 to 9 of iDocRif instead of the reference number and
                            ' cDato parts.
                            If Mid(iDocRif & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                .TextMatrix(Corrente, 1) = StringTable.GetString2(61786) & Mid(iDocRif & Space(10), 5, 5)
                            Else
                                .TextMatrix(Corrente, 1) = StringTable.GetString2(61862) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                            End If
                        End If
                    Else
                        If AppState.ConfirmOnExit Then
                            If Mid(iDocRif & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                .TextMatrix(Corrente, 1) = StringTable.GetString2(61916) & Mid(iDocRif & Space(10), 5, 5)
                            Else
                                .TextMatrix(Corrente, 1) = StringTable.GetString2(61968) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                            End If
                        End If
                    End If
                    If Trim(SecondTextPrefix) <> "" Then
                        If Mid(iDocRif & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                            .TextMatrix(Corrente, 1) = SecondTextPrefix & cDes2 & StringTable.GetString2(62000) & Mid(iDocRif & Space(10), 5, 5)
                        Else
                            .TextMatrix(Corrente, 1) = SecondTextPrefix & cDes2 & StringTable.GetString2(61756) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                        End If
                    End If
                End If
                If xProvenienza = StringTable.GetString2(50566) Then
                    If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                        If AppState.ConfirmOnExit Then
                            If Mid(iDocRif & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                .TextMatrix(Corrente, 1) = StringTable.GetString2(62038) & Mid(iDocRif & Space(10), 5, 5)
                            Else
                                .TextMatrix(Corrente, 1) = StringTable.GetString2(62098) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                            End If
                        End If
                    Else
                        If AppState.ConfirmOnExit Then
                            If Mid(iDocRif & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                .TextMatrix(Corrente, 1) = StringTable.GetString2(62038) & Mid(iDocRif & Space(10), 5, 5)
                            Else
                                .TextMatrix(Corrente, 1) = StringTable.GetString2(62136) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                            End If
                        End If
                    End If
                    If Trim(ThirdTextPrefix) <> "" Then
                        If Mid(iDocRif & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                            .TextMatrix(Corrente, 1) = ThirdTextPrefix & cDes2 & StringTable.GetString2(62000) & Mid(iDocRif & Space(10), 5, 5)
                        Else
                            .TextMatrix(Corrente, 1) = ThirdTextPrefix & cDes2 & StringTable.GetString2(61756) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                        End If
                    End If
                End If
                ' This source ignores InvoiceKind and ConfirmOnExit: column 1 gets either
                ' FourthTextPrefix text or a fixed default text.
                If xProvenienza = StringTable.GetString2(54278) Then
                    If Trim(FourthTextPrefix) <> "" Then
                        .TextMatrix(Corrente, 1) = FourthTextPrefix & cDes2 & StringTable.GetString2(61756) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                    Else
                        .TextMatrix(Corrente, 1) = StringTable.GetString2(62176) & sNumRif & cDato2 & StringTable.GetString2(59834) & cDato3
                    End If
                End If
                ' Column 3 is set again for every source. The amount and lookup columns are then
                ' cleared so that values left in the free row do not stay on the header. Columns 8
                ' and 10 are not touched.
                .TextMatrix(Corrente, 3) = StringTable.GetString2(61716)
                .TextMatrix(Corrente, 5) = ""
                .TextMatrix(Corrente, 6) = ""
                .TextMatrix(Corrente, 7) = ""
                .TextMatrix(Corrente, 2) = ""
                .TextMatrix(Corrente, 4) = ""
                .TextMatrix(Corrente, 9) = ""
                .TextMatrix(Corrente, 11) = ""
                .TextMatrix(Corrente, 12) = ""
                .TextMatrix(Corrente, 13) = ""
                ' The header takes the free row, so imported lines start on the next one.
                Corrente += 1S
            End If

            ' iProg stays 1, so multiplying the column 2 value by it leaves that value unchanged.
            iProg = 1
            For i = 1 To ContaRighe
                appo = appoArray(i)
                ' Records are fixed-width: code at 1–13, description at 14–83, and amounts and
                ' flags at fixed offsets further on. A short record makes Mid return shorter or
                ' empty text, and Val of empty text is 0.
                cod = Trim(Mid(appo, 1, 13))
                Des = Trim(Mid(appo, 14, 70))
                sTot = ""
                sconto = ""
                sAliqIva = ""
                cIVAta = ""
                cgs1 = StringTable.GetString2(1580)
                sImponib = ""
                sImposta = ""
                nRicorPrez = ""
                cQTA = StringTable.GetString2(1580)
                Imp = 0
                ' Records with a blank code are skipped entirely and use no grid row.
                If cod <> "" Then
                    Imp = nSconto(i)
                    sTot = AmountFormatter.FormatDecimal(Val(Mid(appo, 84, 16)), 2)
                    ' When the field at 100–109 is non-zero, column 6 gets its whole part (12.7
                    ' gives 12) and the field at 137–152 is formatted to two decimals. Otherwise
                    ' both fields are copied as raw text, so blank or non-numeric content passes
                    ' through unformatted.
                    If Val(Mid(appo, 100, 10)) <> 0 Then
                        sconto = Int(Val(Mid(appo, 100, 10)))
                        sImposta = AmountFormatter.FormatDecimal(Val(Mid(appo, 137, 16)), 2)
                    Else
                        sconto = Trim(Mid(appo, 100, 10))
                        sImposta = Mid(appo, 137, 16)
                    End If
                    ' Column 2 holds the numeric value at 161–167 times iProg, normalized by
                    ' NormalizeDecimalText.
                    sAliqIva = AmountFormatter.NormalizeDecimalText(CStr(Val(Mid(appo, 161, 7)) * iProg))
                    cIVAta = Trim(Mid(appo, 115, 5))
                    ' The one-character flag at 120, and the one at 160 below, map to the 1580
                    ' string when they equal it and to the 16796 string otherwise.
                    If Mid(appo, 120, 1) = StringTable.GetString2(1580) Then
                        cgs1 = StringTable.GetString2(1580)
                    Else
                        cgs1 = StringTable.GetString2(16796)
                    End If
                    ' The number of decimals here comes from AppState.PaymentTermsDays, not a
                    ' fixed 2.
                    sImponib = AmountFormatter.FormatDecimal(Val(Mid(appo, 121, 16)), AppState.PaymentTermsDays)
                    nRicorPrez = Trim(Mid(appo, 153, 7))
                    If Mid(appo, 160, 1) = StringTable.GetString2(1580) Then
                        cQTA = StringTable.GetString2(1580)
                    Else
                        cQTA = StringTable.GetString2(16796)
                    End If
                    .TextMatrix(Corrente, 0) = cod
                    .TextMatrix(Corrente, 1) = Des
                    .TextMatrix(Corrente, 5) = sTot
                    .TextMatrix(Corrente, 6) = sconto
                    ' A non-blank default VAT code in the text box overrides the VAT code written
                    ' to column 6.
                    If Trim(txtCodIVAPredf.Text) <> "" Then
                        .TextMatrix(Corrente, 6) = txtCodIVAPredf.Text
                    End If
                    .TextMatrix(Corrente, 7) = sImposta
                    .TextMatrix(Corrente, 2) = sAliqIva
                    .TextMatrix(Corrente, 3) = cIVAta
                    .TextMatrix(Corrente, 4) = sImponib
                    .TextMatrix(Corrente, 9) = cgs1
                    .TextMatrix(Corrente, 10) = cQTA
                    ' Column 11 holds nSconto(i) to two decimals and is blank when zero.
                    ' ResolveInvoiceLines later treats values above 500 in this column as lookup
                    ' keys.
                    If Imp <> 0 Then
                        .TextMatrix(Corrente, 11) = AmountFormatter.FormatDecimal(Imp, 2)
                    Else
                        .TextMatrix(Corrente, 11) = ""
                    End If
                    ' Column 13 gets salta(i) only when column 2 is non-zero. Str adds a leading
                    ' space for non-negative numbers, so 4 becomes " 4".
                    If Val(.TextMatrix(Corrente, 2)) <> 0 Then
                        .TextMatrix(Corrente, 13) = Str(salta(i))
                    Else
                        .TextMatrix(Corrente, 13) = ""
                    End If
                    Corrente += 1S
                    ' The cap is checked after each written row against the fixed 1480, not the
                    ' grid's RowCount. Once it is reached, later records are dropped and the
                    ' method returns before the lookups and the totals recalculation.
                    If Corrente >= 1480 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & 1480.ToString & StringTable.GetString2(62292), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Call Apollo.ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If
                End If
            Next i
            .Invalidate()
        End With
        ' On the normal path only the current area is closed, before ResolveInvoiceLines opens its
        ' own tables.
        Call Apollo.ApolloAPI.sx_Close()
        iRighe = Corrente - 1
        ' ResolveInvoiceLines scans the whole grid, so it runs after all rows are written. The
        ' totals are recalculated only after it has filled columns 8, 11 and 12.
        Call ResolveInvoiceLines()
        Call RecalculateInvoiceTotals(False)

        ' The cursor moves to the first blank row for further entry. If every row has a code, i
        ' stays 0 and the first row is selected.
        i = 0
        For RowSelected = 0 To flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(RowSelected, 0)) = "" Then
                i = RowSelected
                Exit For
            End If
        Next RowSelected
        flexFatture.Row = i
        flexFatture.Col = 0

    End Sub

    ''' <summary>
    ''' Completes every coded grid row, including rows present before this load, in two passes over
    ''' separate tables. The first pass fills blank column 8 cells. The second pass replaces column
    ''' 11 values above 500 with looked-up values in columns 11 and 12.
    ''' </summary>
    Private Sub ResolveInvoiceLines()
        Call BatchRunner.OpenReportExtraColumnAFTable("", True)
        Dim appo As String, impo As String, wcod As String
        Dim StScArt As Decimal
        Dim SconArt As String
        Dim i As Integer
        Dim aliq As String, Saldoimpo As String, chiave As String

        With flexFatture
            For i = 0 To .RowCount - 1
                ' The key is the trimmed code padded or cut to 13 characters, the same width as
                ' the code field in imported records. For example, "AB12" becomes "AB12" followed
                ' by nine spaces.
                chiave = Mid(Trim(.TextMatrix(i, 0)) & Space(13), 1, 13)
                Saldoimpo = StringTable.GetString2(16796)
                If Trim(chiave) <> "" Then
                    If Apollo.ApolloAPI.sx_Seek(chiave) Then
                        Saldoimpo = Str(Int(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29026)))))
                        If Trim(Saldoimpo) = "" Then Saldoimpo = StringTable.GetString2(16796)
                        aliq = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31342))
                        ' Existing column 8 values are kept, and only blank cells take the table
                        ' value. Rows whose key is not found stay unchanged.
                        If Trim(.TextMatrix(i, 8)) = "" Then
                            .TextMatrix(i, 8) = aliq
                        End If
                    End If
                End If
            Next i
        End With
        Call Apollo.ApolloAPI.sx_Close()

        Call BatchRunner.OpenReportExtraColumnBHTable("", True)
        ' The index order is set by tag once, before the loop, so every sx_Seek below searches by
        ' that tag.
        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
        With flexFatture
            For i = 0 To .RowCount - 1
                If Trim(.TextMatrix(i, 0)) <> "" Then
                    SconArt = Trim(.TextMatrix(i, 11))
                    ' Only values above 500 are resolved, using the value minus 500 as the key.
                    ' For example, "503.00" gives 3, which FormatDecimal turns into the key text.
                    ' Values of 500 or less stay as they are.
                    If Val(SconArt) > 500 Then
                        StScArt = (Val(SconArt) - 500)
                        wcod = Formatting.AmountFormatter.FormatDecimal(StScArt)
                        ' Each seek runs on the work area held in BatchRunner.QuaternaryCursor,
                        ' which is selected again for every row.
                        Call Apollo.ApolloAPI.sx_Select(BatchRunner.QuaternaryCursor)
                        ' On a miss, a critical message shows the key number, column 11 gets a
                        ' fixed fallback text and column 12 is cleared. On a hit, both columns
                        ' come from trimmed fields of the found record.
                        If Apollo.ApolloAPI.sx_Seek(wcod) = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30088) & Str(StScArt), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            impo = StringTable.GetString2(30292)
                            appo = ""
                        Else
                            appo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim
                            impo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30328)).Trim
                        End If
                        .TextMatrix(i, 11) = impo
                        .TextMatrix(i, 12) = appo
                    End If
                End If
            Next i
            .Invalidate()
        End With
        ' This closes the second table; the first was already closed before it was opened.
        Call Apollo.ApolloAPI.sx_Close()

    End Sub

End Class
End Namespace
