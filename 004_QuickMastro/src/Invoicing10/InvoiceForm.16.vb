' Loads article lines from an import form into the invoice grid flexFatture, then fills in details
' and recalculates totals. LoadInvoiceRows gets fixed-width records and reference codes through
' CopyLoadedData. It can write one reference line built from the document type, InvoiceKind and
' prefix settings, then cuts each record into grid columns starting at the first empty row. It
' then calls RefreshGridDetails, which fills blank descriptions from one table and turns column 11
' values above 500 into a subclass and progressive number taken from another, before
' RecalculateTotals runs. Tables opened through the sx_ calls are closed with sx_Close on the
' normal path and with sx_CloseAll on the early exits.
Imports Apollo.ApolloAPI
Imports QuickMastro


Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits Form

#Region "CARICAMENTO DA XML PASSIVO IDOCS"
    ''' <summary>
    ''' Appends the imported lines after the rows already in the grid. tipoF defaults to "S", which
    ''' skips the reference line unless ConfirmOnExit is set. numRow only goes into the reference
    ''' text.
    ''' </summary>
    Private Sub LoadInvoiceRows(ByRef myXml As ConversionImport.ImportForm, numRow As Integer, _
                         ByVal tipoDoc As String, Optional ByVal tipoF As String = "S", Optional ByVal linkFile As String = "")
        Dim i As Integer
        Dim d9Pr4 As Integer
        Dim ops2 As String
        Dim sottoCod As String
        Dim descrizio As String
        Dim decrAlt As String
        Dim qta As String
        Dim prezzo As String
        Dim Riga As Short
        Dim rigaGrid As Object
        Dim punto As String
        Dim listinoIva As Integer
        Dim tempStr As String
        Dim valStr As String
        Dim tempNum As Decimal
        Dim uMis As String
        Dim codCM As String
        Dim descCM As String
        Dim quant As String
        Dim prez As String
        Dim cg As String
        Dim cs As String
        Dim segno As String
        Dim contaRK As Integer
        ' Row cap for the grid fill, equal to the upper bound of the record arrays below.
        Const dimRK As Short = 1480
        Dim ultimaRiga As Integer
        Dim conv As String
        Dim R As String
        Dim t As String
        Dim aP9 As String
        Dim dP9 As String
        Dim iP1 As String
        Dim dP1 As String
        Dim aP7 As String
        Dim dP7 As String
        Dim iP8 As String
        Dim dP8 As String
        Dim valIvaS As String
        Dim rkArtCli(1480) As String
        Dim rkDescrCli() As String
        Dim rkQtaUMCli(1480) As Integer
        Dim rkCodIvaCli(1480) As Decimal
        Dim ret11 As Short
        Dim CodKRif As String
        Dim CodKOrd As String
        Dim CodKBol As String

        ' The return value is the number of records copied. The loop below reads them from index
        ' 1, so slot 0 of each array is never used.
        ret11 = myXml.CopyLoadedData(CodKRif, CodKOrd, CodKBol, rkArtCli, rkCodIvaCli, rkQtaUMCli)
        R = CodKRif
        ' Whole-number text of numRow, e.g. 7 gives "7", used as the number in every reference
        ' line.
        conv = numRow.ToString("0")
        punto = conv
        With flexFatture
            ' New lines go in from the first row whose code column is blank, so lines already in
            ' the grid are kept. With no blank row the import stops as it does at the row cap.
            Riga = -1S
            For rigaGrid = 0 To .RowCount - 1
                If Trim(.TextMatrix(rigaGrid, 0)) = "" Then
                    Riga = rigaGrid
                    Exit For
                End If
            Next
            ' Exiting here also skips RefreshGridDetails, RecalculateTotals and the cursor
            ' placement at the end.
            If Riga < 0 Then
                MsgBoxOverrides.MsgBox("ATTENZIONE" & vbCr & "Numero massimo di righe pari a: " & dimRK.ToString & vbCr & "VERRANNO CONSIDERATE SOLO LE PRIME ", vbInformation, mUtent)
                sx_CloseAll()
                Exit Sub
            End If
            If tipoF = "N" Or SessionState.AppState.ConfirmOnExit = True Then
                ' Fifteen zeros make this reference row non-blank, so the blank-row scans here and
                ' at the end never choose it.
                .TextMatrix(Riga, 0) = "000000000000000"
                If tipoDoc = "C" Then
                    If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                        If SessionState.AppState.ConfirmOnExit = True Then
                            .TextMatrix(Riga, 1) = "#rx " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                            .TextMatrix(Riga, 3) = "2"
                        End If
                    Else
                        If SessionState.AppState.ConfirmOnExit = True Then
                            .TextMatrix(Riga, 1) = "#rifo: " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                            .TextMatrix(Riga, 3) = "2"
                        End If
                    End If
                    ' A non-blank prefix replaces whatever text the InvoiceKind branch above wrote
                    ' into column 1.
                    If Trim(PrimaryPrefix) <> "" Then
                        .TextMatrix(Riga, 1) = PrimaryPrefix & t & "#rif. " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                        .TextMatrix(Riga, 3) = "2"
                    End If
                End If
                If tipoDoc = "R" Then
                    If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                        If SessionState.AppState.ConfirmOnExit = True Then
                            ' Padding R with spaces keeps Mid working when R is shorter than four
                            ' characters. For R = "C.K.12345", characters 5 to 9 give "12345".
                            If Mid(R & Space(4), 1, 4) = "C.K." Then
                                .TextMatrix(Riga, 1) = "RitornoNS: " & Mid((R & Space(10)), 5, 5)
                            Else
                                .TextMatrix(Riga, 1) = "#rif. " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                            End If
                        End If
                    Else
                        If SessionState.AppState.ConfirmOnExit = True Then
                            If Mid(R & Space(4), 1, 4) = "C.K." Then
                                .TextMatrix(Riga, 1) = "Reso N.S.: " & Mid((R & Space(10)), 5, 5)
                            Else
                                .TextMatrix(Riga, 1) = "#rif: " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                            End If
                        End If
                    End If
                    ' Same override for returns, with SecondaryPrefix and the C.K. test kept.
                    If Trim(SecondaryPrefix) <> "" Then
                        If Mid(R & Space(4), 1, 4) = "C.K." Then
                            .TextMatrix(Riga, 1) = SecondaryPrefix & t & "Reso N.S.: " & Mid((R & Space(10)), 5, 5)
                        Else
                            .TextMatrix(Riga, 1) = SecondaryPrefix & t & "#rif. " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                        End If
                    End If
                End If
                If tipoDoc = "O" Then
                    If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                        If SessionState.AppState.ConfirmOnExit = True Then
                            If Mid(R & Space(4), 1, 4) = "C.K." Then
                                .TextMatrix(Riga, 1) = "AccrN.S.: " & Mid((R & Space(10)), 5, 5)
                            Else
                                .TextMatrix(Riga, 1) = "#accr. " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                            End If
                        End If
                    Else
                        If SessionState.AppState.ConfirmOnExit = True Then
                            If Mid(R & Space(4), 1, 4) = "C.K." Then
                                .TextMatrix(Riga, 1) = "AccrN.S.: " & Mid((R & Space(10)), 5, 5)
                            Else
                                .TextMatrix(Riga, 1) = "#accred. " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                            End If
                        End If
                    End If
                    If Trim(QuaternaryPrefix) <> "" Then
                        If Mid(R & Space(4), 1, 4) = "C.K." Then
                            .TextMatrix(Riga, 1) = QuaternaryPrefix & t & "Reso N.S.: " & Mid((R & Space(10)), 5, 5)
                        Else
                            .TextMatrix(Riga, 1) = QuaternaryPrefix & t & "#rif. " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                        End If
                    End If
                End If
                ' For type "E" the text does not depend on InvoiceKind or ConfirmOnExit.
                If tipoDoc = "E" Then
                    If Trim(TertiaryPrefix) <> "" Then
                        .TextMatrix(Riga, 1) = TertiaryPrefix & t & "#rif. " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                    Else
                        .TextMatrix(Riga, 1) = "#rif. " & punto & CodKOrd & Resources2.StringTable.GetString2(59834) & CodKBol
                    End If
                End If
                ' Column 3 is set to "2" for every reference row, and the numeric columns are
                ' cleared so the row carries only text. Riga then moves past it.
                .TextMatrix(Riga, 3) = "2"
                .TextMatrix(Riga, 5) = ""
                .TextMatrix(Riga, 6) = ""
                .TextMatrix(Riga, 7) = ""
                .TextMatrix(Riga, 2) = ""
                .TextMatrix(Riga, 4) = ""
                .TextMatrix(Riga, 9) = ""
                .TextMatrix(Riga, 11) = ""
                .TextMatrix(Riga, 12) = ""
                .TextMatrix(Riga, 13) = ""
                Riga = Riga + 1
            End If
            ' contaRK stays 1, so the multiplication on the unit field leaves its value unchanged.
            contaRK = 1
            For d9Pr4 = 1 To ret11

                ' Each record is fixed width: code 1-13, description 14-83, value 84-99, quantity
                ' 100-109, column 3 text 115-119, sign 120, price 121-136, second price 137-152,
                ' field 153-159, sign 160, unit field 161-167.
                ops2 = rkArtCli(d9Pr4)
                sottoCod = Trim(Mid(ops2, 1, 13))
                descrizio = Trim(Mid(ops2, 14, 70))
                descCM = ""
                quant = ""
                uMis = ""
                cs = ""
                valIvaS = "-"
                prezzo = ""
                prez = ""
                cg = ""
                segno = "-"
                Dim aliqIva As Decimal = 0

                ' Records with a blank code are skipped and use up no grid row.
                If sottoCod <> "" Then
                    aliqIva = rkCodIvaCli(d9Pr4)
                    descCM = Formatting.AmountFormatter.FormatDecimal(Val(Mid(ops2, 84, 16)), 2)
                    ' A quantity field of "12.5" gives Val 12.5 and quant "12", with the 137 price
                    ' formatted to 2 decimals. A zero field such as "0.000" is copied as its
                    ' trimmed text, and the price is copied raw, untrimmed.
                    If Val(Mid(ops2, 100, 10)) <> 0 Then
                        quant = Int(Val(Mid(ops2, 100, 10)))
                        prez = Formatting.AmountFormatter.FormatDecimal(Val(Mid(ops2, 137, 16)), 2)
                    Else
                        quant = Trim(Mid(ops2, 100, 10))
                        prez = Mid(ops2, 137, 16)
                    End If
                    uMis = Formatting.AmountFormatter.NormalizeDecimalText(Val(Mid(ops2, 161, 7)) * contaRK)
                    cs = Trim(Mid(ops2, 115, 5))
                    ' Only a literal "-" at position 120 gives "-". Any other character, including
                    ' a space, becomes "*". Position 160 works the same way for column 10.
                    If Mid(ops2, 120, 1) = "-" Then valIvaS = "-" Else valIvaS = "*"
                    ' The decimal count for this price comes from
                    ' SessionState.AppState.PaymentTermsDays, not a fixed 2.
                    prezzo = Formatting.AmountFormatter.FormatDecimal(Val(Mid(ops2, 121, 16)), SessionState.AppState.PaymentTermsDays)
                    cg = Trim(Mid(ops2, 153, 7))
                    If Mid(ops2, 160, 1) = "-" Then segno = "-" Else segno = "*"

                    .TextMatrix(Riga, 0) = sottoCod
                    .TextMatrix(Riga, 1) = descrizio
                    .TextMatrix(Riga, 5) = descCM
                    .TextMatrix(Riga, 6) = quant
                    .TextMatrix(Riga, 7) = prez
                    .TextMatrix(Riga, 2) = uMis
                    .TextMatrix(Riga, 3) = cs
                    .TextMatrix(Riga, 4) = prezzo
                    .TextMatrix(Riga, 9) = valIvaS
                    .TextMatrix(Riga, 10) = segno
                    ' A zero rate leaves column 11 blank rather than showing 0.
                    If aliqIva <> 0 Then
                        .TextMatrix(Riga, 11) = Formatting.AmountFormatter.FormatDecimal(aliqIva, 2)
                    Else
                        .TextMatrix(Riga, 11) = ""
                    End If
                    ' Column 13 is filled only when the unit value in column 2 is nonzero. Str
                    ' adds a leading space to non-negative numbers.
                    If Val(.TextMatrix(Riga, 2)) <> 0 Then
                        .TextMatrix(Riga, 13) = Str(rkQtaUMCli(d9Pr4))
                    Else
                        .TextMatrix(Riga, 13) = ""
                    End If
                    Riga = Riga + 1
                    ' Checked after each written row, so at most 1480 rows are filled. Hitting the
                    ' cap closes all tables and skips the refresh and totals.
                    If Riga >= dimRK Then
                        MsgBoxOverrides.MsgBox("ATTENZIONE" & vbCr & "Numero massimo di righe pari a: " & dimRK.ToString & vbCr & "VERRANNO CONSIDERATE SOLO LE PRIME ", vbInformation, mUtent)
                        sx_CloseAll()
                        Exit Sub
                    End If
                End If
            Next
        End With
        ' Normal completion closes the table here, before RefreshGridDetails opens its own.
        sx_Close()
        ultimaRiga = Riga - 1
        RefreshGridDetails()
        RecalculateTotals(False)
        Dim i9 As Integer

        ' Puts the cursor on the first blank-code row. If every row is filled, i stays 0 and the
        ' cursor goes to the top row.
        i = 0
        For i9 = 0 To flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(i9, 0)) = "" Then
                i = i9
                Exit For
            End If
        Next i9
        flexFatture.Row = i
        flexFatture.Col = 0

    End Sub

    ''' <summary>
    ''' Runs in two passes, each opening, scanning and closing its own table. The first pass fills
    ''' descriptions. The second rewrites columns 11 and 12 for coded rows whose column 11 value
    ''' exceeds 500.
    ''' </summary>
    Private Sub RefreshGridDetails()
        Dim codArt As String
        Dim prezzo As Decimal
        Dim dataCon As String
        Dim uM As String
        Dim descr As String
        Dim decrAlt As String
        Dim sc As Integer, c7 As String
        Dim Codac As String
        Dim i As Integer
        Dim k As Integer
        Dim chiaveR As Decimal
        Dim sChiave As String
        Dim newO As String
        Dim d1 As Integer
        Dim sottoCod As String
        Data.BatchRunner.OpenReportExtraColumnAFTable("", True)

        With flexFatture
            For d1 = 0 To .RowCount - 1
                ' The code is trimmed, then padded or cut to exactly 13 characters to form the
                ' seek key.
                sottoCod = Mid(Trim(.TextMatrix(d1, 0)) & Space(13), 1, 13)
                c7 = "*"
                If sottoCod <> "" Then
                    If sx_Seek(sottoCod) Then
                        c7 = Str(Int(Val(sx_GetString("W0")))) '  N°pezzi x U.m.  W0
                        If Trim(c7) = "" Then c7 = "*"
                        newO = sx_GetString("ARDES") '  Descriz. prodotto
                        ' Only an empty column 8 gets ARDES, so descriptions already in the grid
                        ' are kept.
                        If Trim(.TextMatrix(d1, 8)) = "" Then
                            .TextMatrix(d1, 8) = newO
                        End If
                    End If
                End If
            Next d1
        End With
        sx_Close()
        'TROVA NUMERI PROGRESSIVI SUCCESSIVI
        Dim numSucc As Decimal
        Dim prgSucc As String
        Dim sucChiave As String

        Data.BatchRunner.OpenReportExtraColumnBHTable("", True)
        ' The index order is set before the seek so sucChiave is matched against that tag.
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))

        With flexFatture
            For d1 = 0 To .RowCount - 1
                If Trim(.TextMatrix(d1, 0)) <> "" Then
                    newO = Trim(.TextMatrix(d1, 11)) 'aliquota iva
                    ' Values above 500 are treated as lookup codes. A column 11 value of 503 gives
                    ' numSucc 3, which is formatted and sought on QuaternaryCursor.
                    If Val(newO) > 500 Then
                        numSucc = Val(newO) - 500
                        sucChiave = Formatting.AmountFormatter.FormatDecimal(numSucc)
                        sx_Select(Data.BatchRunner.QuaternaryCursor)
                        If sx_Seek(sucChiave) Then
                            prgSucc = sx_GetString("XAuse").Trim '  Numero progressivo successivo
                            sottoCod = sx_GetString("XAsse").Trim   '  Sottoclasse
                        Else
                            ' On a failed lookup the row still gets written: "000" in column 11
                            ' and an empty progressive in column 12, so the scan goes on with the
                            ' next row.
                            MsgBoxOverrides.MsgBox("IMPOSSIBILE TROVARE IL CODICE NUMERO SUCCESSIVO PER QTA IVA NsOrd = " & Str(numSucc), vbCritical, mUtent)
                            sottoCod = "000"
                            prgSucc = ""
                        End If
                        .TextMatrix(d1, 11) = sottoCod
                        .TextMatrix(d1, 12) = prgSucc
                    End If
                End If
            Next d1
        End With
        ' Closes the second table. The caller then recalculates totals from the updated grid.
        sx_Close()


    End Sub
#End Region


End Class
End Namespace
