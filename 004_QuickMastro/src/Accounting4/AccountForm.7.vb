' Turns the rows of the FlexConti grid into journal records appended to a table opened through
' BatchRunner and ApolloAPI, then posts the same lines to account balances. BuildJournalEntries
' first checks the document date, the difference label and the account codes, then rewrites the
' grid so that no single amount exceeds AppState.Increment, splitting larger amounts over several
' rows. The cleaned grid is read in groups of ten rows, and each group fills one appended record
' whose progressive number follows the one in the table's last record. Each line with a code is
' also collected as a classConti entry for LedgerDatabase.UpdateAccountBalances, and a read-only
' session also exports one record through FileHelper.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports AmountTools
Imports Formatting
Imports SessionState
Imports Data
Imports DatabaseAccess
Imports DataFileTools
Imports Accounting
Imports ApolloFormatting
Imports Resources2

Namespace Accounting4
Partial Friend Class AccountForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 from every early exit and 1 only when it reaches the end, after records were
    ''' written and balances updated.
    ''' </summary>
    Private Function BuildJournalEntries() As Short

        Dim dCreditoConti As Decimal
        Dim dDebitoConti As Decimal
        Dim Imposta As Decimal
        ' Declared As Object, so the later Add calls are late-bound; it collects one classConti
        ' per written line with a code and is handed to UpdateAccountBalances at the end.
        Dim oColorRead As Object = New List(Of classConti)

#If 1 = 1 Then

        Dim iRow, i As Integer, NumRow As Integer
        Dim xIDfld As Integer, xDare As Integer
        Dim iPos As Integer
        Dim str_Appoggio As String
        Dim sValore As String
        Dim CodEsteso As String, FID As String, descrizione As String, IDCausaleAnalitica As String

#End If

        ' The sanitized text is what str_Acc_N takes later, trimmed, as the record's description.
        mskDeskOp.Text = AppHelpers.SanitizeUpperText(mskDeskOp.Text)

        Dim sYear As String = StringTable.GetString2(279466)
        ' Appending a space means an empty DocumentType compares a single space, so sYear keeps
        ' its default instead of failing the comparison.
        If Mid$(DocumentType & Space(1), 1, 1) = StringTable.GetString2(1474) Then sYear = DocumentType

        ' Preset so that every Exit Function below returns 0.
        BuildJournalEntries = 0

        If Not IsDate(mskDataDoc.Text) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(324088), vbInformation, StringTable.GetString2(1720))
            mskDataDoc.Focus()
            Exit Function
        End If


        ' Both dates are kept as text; later only characters 1-2, 4-5 and 7-10 are used, dropping
        ' whatever sits at positions 3 and 6.
        Dim wDataInput As String = mskDataDoc.Text
        Dim wDataRegistraz As String = mskDataReg.Text

        UpdateTotals()

        ' The label is read after UpdateTotals has run; any nonzero value stops posting and sends
        ' focus back to the grid.
        sValore = Me.lblProgDiff.Text
        If Val(AmountFormatter.NormalizeDecimalText(sValore)) <> 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(324368), vbInformation, StringTable.GetString2(1720))
            Me.FlexConti.Focus()
            Exit Function
        End If

        With FlexConti
            For iRow = 0 To .RowCount - 1
                ' Codes with one to six trimmed characters are rejected; blank codes pass here and
                ' are removed below, and codes of seven or more characters are accepted.
                If Trim(.TextMatrix(iRow, 0)) <> "" And Len(Trim(.TextMatrix(iRow, 0))) < 7 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(326928) & Trim(.TextMatrix(iRow, 0)) & StringTable.GetString2(480) & Trim(.TextMatrix(iRow, 1)), vbExclamation, StringTable.GetString2(1720))
                    Exit Function
                End If
            Next
            iRow = 0
            ' Runs only with more than two rows. RemoveItem shifts the following rows up, so iRow
            ' advances only when a row is kept, and the Until test reads RowCount again on each
            ' pass.
            If .RowCount - 1 > 1 Then
                Do
                    If Trim(.TextMatrix(iRow, 0)) = "" Then .RemoveItem(iRow) Else iRow = iRow + 1
                Loop Until iRow > .RowCount - 1
            End If

            ' RowCount is set back to CurrentRowCount so the grid is not left without rows.
            If .RowCount < 1 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(327006), vbInformation, StringTable.GetString2(1720))
                .RowCount = CurrentRowCount
                Exit Function
            End If
        End With

        With FlexConti

            ' The For bound is evaluated once, so rows appended by AddItem inside the loop are not
            ' visited again; each split row is overwritten in place and dropped by the cleanup
            ' below. Example with Increment 1000 and 2500 in column 2: pieces of 1000, 1000 and
            ' 500 are appended.
            For iRow = 0 To .RowCount - 1
                sValore = .TextMatrix(iRow, 2)
                ' Only amounts whose absolute value is strictly above Increment are split; an
                ' amount equal to Increment stays on its row.
                If System.Math.Abs(Val(AmountFormatter.NormalizeDecimalText(sValore))) > AppState.Increment Then
                    CodEsteso = .TextMatrix(iRow, 0)
                    FID = .TextMatrix(iRow, 1)
                    sValore = .TextMatrix(iRow, 2)
                    Imposta = CDec(Val(AmountFormatter.NormalizeDecimalText(sValore)))

                    .TextMatrix(iRow, 0) = StringTable.GetString2(480)
                    .TextMatrix(iRow, 1) = StringTable.GetString2(480)
                    .TextMatrix(iRow, 2) = StringTable.GetString2(480)
                    .TextMatrix(iRow, 3) = StringTable.GetString2(480)
                    ' A positive amount keeps its position after the second joining string,
                    ' matching column 2 of the appended row.
                    If Imposta > 0 Then
                        Do
                            ' Trace for 2500: 1500 left, add 1000; 500 left, add 1000; 500 is not
                            ' above 1000, so the 500 remainder is added and the loop ends. For
                            ' exactly 2000 it adds 1000 then the remaining 1000.
                            Imposta = Imposta - AppState.Increment
                            .AddItem(CodEsteso & StringTable.GetString2(11550) & FID & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AppState.Increment, 2) & StringTable.GetString2(11550))
                            If Imposta <= AppState.Increment Then
                                .AddItem(CodEsteso & StringTable.GetString2(11550) & FID & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(Imposta, 2) & StringTable.GetString2(11550))
                                Exit Do
                            End If
                        Loop
                    Else
                        ' A negative column-2 amount is made positive and its pieces are placed
                        ' after the third joining string, in the other amount column.
                        Imposta = System.Math.Abs(Imposta)
                        Do
                            Imposta = Imposta - AppState.Increment
                            .AddItem(CodEsteso & StringTable.GetString2(11550) & FID & StringTable.GetString2(11550) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AppState.Increment, 2), -1)
                            If Imposta <= AppState.Increment Then
                                .AddItem(CodEsteso & StringTable.GetString2(11550) & FID & StringTable.GetString2(11550) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(Imposta, 2), -1)
                                Exit Do
                            End If
                        Loop

                    End If
                End If
                sValore = .TextMatrix(iRow, 3)
                ' Same splitting for column 3 with positions reversed: a positive amount stays in
                ' the fourth position, a negative one becomes positive in the third. If column 2
                ' was split, this reads the value written into column 3 just above.
                If System.Math.Abs(Val(AmountFormatter.NormalizeDecimalText(sValore))) > AppState.Increment Then
                    CodEsteso = .TextMatrix(iRow, 0)
                    sValore = .TextMatrix(iRow, 3)
                    Imposta = CDec(Val(AmountFormatter.NormalizeDecimalText(sValore)))
                    FID = .TextMatrix(iRow, 1)
                    .TextMatrix(iRow, 0) = StringTable.GetString2(480)
                    .TextMatrix(iRow, 1) = StringTable.GetString2(480)
                    .TextMatrix(iRow, 2) = StringTable.GetString2(480)
                    .TextMatrix(iRow, 3) = StringTable.GetString2(480)
                    If Imposta > 0 Then
                        Do
                            Imposta = Imposta - AppState.Increment
                            .AddItem(CodEsteso & StringTable.GetString2(11550) & FID & StringTable.GetString2(11550) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AppState.Increment, 2), -1)
                            If Imposta <= AppState.Increment Then
                                .AddItem(CodEsteso & StringTable.GetString2(11550) & FID & StringTable.GetString2(11550) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(Imposta, 2), -1)
                                Exit Do
                            End If
                        Loop
                    Else
                        Imposta = System.Math.Abs(Imposta)
                        Do
                            Imposta = Imposta - AppState.Increment
                            .AddItem(CodEsteso & StringTable.GetString2(11550) & FID & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AppState.Increment, 2) & StringTable.GetString2(11550))
                            If Imposta <= AppState.Increment Then
                                .AddItem(CodEsteso & StringTable.GetString2(11550) & FID & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(Imposta, 2) & StringTable.GetString2(11550))
                                Exit Do
                            End If
                        Loop
                    End If
                End If
            Next
        End With

        ' The grid changed, so codes are checked again; this cleanup has no row-count guard and
        ' the Do body runs at least once.
        With FlexConti
            For iRow = 0 To .RowCount - 1
                If Trim(.TextMatrix(iRow, 0)) <> "" And Len(Trim(.TextMatrix(iRow, 0))) < 7 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(326928) & Trim(.TextMatrix(iRow, 0)) & StringTable.GetString2(480) & Trim(.TextMatrix(iRow, 1)), vbExclamation, StringTable.GetString2(1720))
                    Exit Function
                End If
            Next
            iRow = 0
            Do
                If Trim(.TextMatrix(iRow, 0)) = "" Then .RemoveItem(iRow) Else iRow = iRow + 1
            Loop Until iRow > .RowCount - 1
        End With

        ' A progressive number is taken only when the attachment file exists; otherwise
        ' str_Appoggio stays empty.
        If Trim$(AttachmentPath) <> "" AndAlso File.Exists(AttachmentPath) Then
            str_Appoggio = AppHelpers.NextProgressiveNumber()
        Else
            str_Appoggio = ""
        End If

        Dim sbusta As String
        Dim TstrPrOGR As String = ""
        Dim sCData As String
        Dim RegCDate As String
        Dim sCodiceConto As String
        Dim sCodice2 As String
        Dim sCosto As String
        Dim lFlat() As RecordExporter.FixedCharLayoutOne
        Dim vCodeIntCodeIntero() As String
        Dim importoString() As Decimal
        Dim vCampiString() As String

        ' If the table does not open, no record is written: the tables close and the function
        ' returns 0.
        If BatchRunner.OpenTable(StringTable.GetString2(70), True) Then

            ' The next record number is the last record's number field, normalized and then
            ' incremented.
            Call ApolloAPI.sx_GoBottom()
            sbusta = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
            TstrPrOGR = AmountFormatter.NormalizeTextSafe(sbusta)
            TstrPrOGR = AmountFormatter.IncrementWithLimits(TstrPrOGR)

            ' If the incremented number equals that string table value or parses to zero, all
            ' tables and the form are closed and the function returns 0.
            If TstrPrOGR = StringTable.GetString2(30804) Or Val(TstrPrOGR) = 0 Then
                'niente da fare

                ApolloAPI.sx_CloseAll()
                Me.Close()
                Exit Function
            End If

            dDebitoConti = 0
            dCreditoConti = 0

            Dim str_Acc_N As String
            str_Acc_N = Trim$(Me.mskDeskOp.Text)

            NumRow = 0

            ' The arrays are sized to the larger of RowCount and CurrentRowCount; ReDim gives
            ' indices 0 to that count, and the loops below use only indices 1 to 10.
            xIDfld = FlexConti.RowCount
            If xIDfld < CurrentRowCount Then xIDfld = CurrentRowCount
            ReDim lFlat(xIDfld)
            ReDim vCodeIntCodeIntero(xIDfld)
            ReDim importoString(xIDfld)
            ReDim vCampiString(xIDfld)

            'comunque dimensionare un array a 10 come numconti è una stupidaggine che ci portiamo dietro dai tempi del "dos"

            With FlexConti
                ' Each pass covers ten grid rows and writes one record; with 23 rows the passes
                ' start at 0, 10 and 20, and the third record has three filled lines and seven
                ' empty ones.
                For xIDfld = 0 To .RowCount - 1 Step 10
                    For xDare = 1 To 10
                        iPos = xIDfld + xDare - 1
                        ' Positions past the last row or with a blank code become empty lines with
                        ' a zero amount and default Part5 and Part6, so every record carries ten
                        ' lines.
                        If iPos <= .RowCount - 1 AndAlso Trim$(.TextMatrix(iPos, 0)) <> "" Then
                            lFlat(xDare).Part1 = .TextMatrix(iPos, 0)
                            lFlat(xDare).Part5 = StringTable.GetString2(360)
                            lFlat(xDare).Part6 = StringTable.GetString2(64)
                            'IMPORTATNTE
                            'Adesso puo' accadere che un importo anon negativo di 0 (zero) abbia un dare Avere
                            'negativo per cui dalla versione precedente ora se l'importo e' zero devo fare il check dell'importo Dare o quello negativo
                            'Dare Avere.
                            sValore = .TextMatrix(iPos, 2)
                            ' Column 2 is used first; only when it is zero is column 3 read and
                            ' Part6 switched, so a row with both columns nonzero contributes only
                            ' column 2.
                            Imposta = CDec(Val(AmountFormatter.NormalizeDecimalText(sValore)))
                            If Imposta = 0 Then
                                sValore = .TextMatrix(iPos, 3)
                                Imposta = CDec(Val(AmountFormatter.NormalizeDecimalText(sValore)))
                                lFlat(xDare).Part6 = StringTable.GetString2(46)
                            End If
                            'sgancio importo normale
                            lFlat(xDare).Part2 = Str(Imposta)
                            lFlat(xDare).Part7 = Trim(.TextMatrix(iPos, 4))

                            vCampiString(xDare) = Trim$(.TextMatrix(iPos, 4))

                            ' The running totals are split by the Part6 value each line ends up
                            ' with.
                            If lFlat(xDare).Part6 = StringTable.GetString2(64) Then
                                dDebitoConti = dDebitoConti + Imposta
                            Else
                                dCreditoConti = dCreditoConti + Imposta
                            End If

                        Else
                            lFlat(xDare).Part1 = ""
                            lFlat(xDare).Part5 = StringTable.GetString2(360)
                            lFlat(xDare).Part6 = StringTable.GetString2(64)
                            Imposta = 0
                            lFlat(xDare).Part2 = Str(Imposta)
                            lFlat(xDare).Part7 = ""
                            vCampiString(xDare) = ""

                        End If
                    Next xDare

                    ' Codes and amounts are copied into parallel arrays for CheckLineLimit
                    ' together with the registration date and the upper bound.
                    For xDare = 1 To 10
                        vCodeIntCodeIntero(xDare) = lFlat(xDare).Part1
                        importoString(xDare) = CDec(Val(AmountFormatter.NormalizeDecimalText(lFlat(xDare).Part2)))
                    Next xDare


                    AppHelpers.CheckLineLimit(vCodeIntCodeIntero, importoString, mskDataReg.Text, UBound(importoString))


                    ' A blank record is appended to the table selected through LastIndexThird and
                    ' then filled field by field until the commit.
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ApolloAPI.sx_AppendBlank()

                    ' The flag written to the record depends on the chkSuReddito check box.
                    sbusta = If(chkSuReddito.Checked = True, StringTable.GetString2(106), StringTable.GetString2(360))

                    ApolloAPI.sx_Replace(StringTable.GetString2(318028), 1024, ByteConverter.ToDefaultBytes(sbusta))

                    ' Characters 1-2, 4-5 and 7-10 are joined, so a ten-character date in that
                    ' layout becomes eight characters without separators.
                    sCData = Mid$(wDataInput, 1, 2) & Mid$(wDataInput, 4, 2) & Mid$(wDataInput, 7, 4)
                    RegCDate = Mid$(wDataRegistraz, 1, 2) & Mid$(wDataRegistraz, 4, 2) & Mid$(wDataRegistraz, 7, 4)

                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024,
                     ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(TstrPrOGR)))  'monta numero


                    ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sCData)) 'monta data
                    ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(RegCDate)) 'monta data
                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(str_Acc_N)) 'monta descrizione

                    ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(sYear))

                    ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360) & Space(2)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(str_Appoggio))

                    For xDare = 1 To 10

                        i = xDare - 1

                        ' Each line is a fixed 32-character field: 7 for the code, 9 for the
                        ' amount, 1 for Part6, 14 for the description and 1 for Part5; padding
                        ' with spaces then Mid cuts longer values and fills shorter ones. Slot
                        ' xDare 1 to 10 is written to the field with suffix 0 to 9.
                        sCodiceConto = Mid((New String(lFlat(xDare).Part1) & Space(7)), 1, 7)

                        ' The amount is formatted by FormatCheckAmount with width 9, trimmed, then
                        ' padded back to nine characters.
                        sCodice2 = Mid((Trim$(AmountFormatter.FormatCheckAmount(New String(lFlat(xDare).Part2), 9)) & Space(9)), 1, 9)

                        sCosto = Mid((New String(lFlat(xDare).Part6) & Space(1)), 1, 1)

                        descrizione = Mid((New String(lFlat(xDare).Part7) & Space(14)), 1, 14)

                        IDCausaleAnalitica = Mid((New String(lFlat(xDare).Part5) & Space(1)), 1, 1)

                        ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim$(Str(i)), 1024, ByteConverter.ToDefaultBytes(sCodiceConto & sCodice2 & sCosto & descrizione & IDCausaleAnalitica))

                        '=======================================

                        ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim$(Str(i)), 1024, ByteConverter.ToDefaultBytes(vCampiString(xDare)))

                        'classe address per info su conto analitico
                        Dim oClassContoAddress As New classConti
                        With oClassContoAddress
                            .sCodice = sCodiceConto
                            .sDareAvere = sCosto
                            ' Part2 was produced by Str, which writes a period as decimal
                            ' separator, and Val reads a period, so this parse needs no
                            ' NormalizeDecimalText.
                            .dImporto = CDec(Val(New String(lFlat(xDare).Part2)))
                            ' Empty slots have a blank code and are not sent to the balance
                            ' update.
                            If .sCodice.Trim <> "" Then oColorRead.Add(oClassContoAddress)
                        End With

                    Next xDare

                    ' The numeric field is set to zero before the commit; NumRow counts the
                    ' records written.
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0.0R)

                    ApolloAPI.sx_Commit()
                    NumRow = NumRow + 1
                Next xIDfld


            End With

            ' The index used for appending is closed here, and CloseAll below closes whatever else
            ' is open.
            Call ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Call ApolloAPI.sx_Close()


        Else
            Call ApolloAPI.sx_CloseAll()
            Exit Function
        End If
        Call ApolloAPI.sx_CloseAll()

        If Trim$(AttachmentPath) <> "" Then


            ' str_Appoggio holds the progressive number taken earlier, which is empty when the
            ' file did not exist at that point.
            AppHelpers.SaveDocument(AttachmentPath, str_Appoggio)

        End If


        ' Balances are updated after the tables are closed, with the lines collected from all
        ' records in one call.
        LedgerDatabase.UpdateAccountBalances(oColorRead, False)

        ' Only in a read-only session is one extra entry built from mskProgress and the archive
        ' document type and exported under a stamped name.
        If AppState.IsReadOnly Then

            Dim cRowID As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)

            Dim masoRow As New List(Of FileHelper.RecordEntry)

            Dim struttura As New FileHelper.RecordEntry

            struttura.Title = mskProgress.Text
            struttura.Detail = StringTable.GetString2(46)
            struttura.Note = AppState.ArchiveDocumentType

            masoRow.Add(struttura)

            FileHelper.ExportRecords(CStr(cRowID), masoRow)
        End If

        BuildJournalEntries = 1

    End Function

End Class
End Namespace
