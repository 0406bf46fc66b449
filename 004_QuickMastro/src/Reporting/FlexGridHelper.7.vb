' Saves one record of invoice and expense amounts to an Apollo table, then appends a sectioned
' report of the same figures to a grid control, followed by a summary block. WriteReport converts
' each amount once for the table (Str text) and once for display (formatted text), and closes the
' table before it adds any grid row. AddHeadingRow and AddSubheadingRow add the spacer and label
' rows that open each section and style them. Each of them then hands the grid to
' PassGridReference. Rows are only ever appended to the caller's grid; none are removed or edited.
Imports Newtonsoft.Json
Imports System.IO.Ports
Imports Apollo
Imports Resources2

Namespace Reporting
Partial Module FlexGridHelper

    ''' <summary>
    ''' The grid report draws on the parameters and also on FirstAmount and SecondAmount, which are
    ''' not parameters and must be set before the call. recordIndex is zero-based: the write goes to
    ''' record recordIndex + 1, so 0 fills record 1.
    ''' </summary>
    Sub WriteReport(ByVal recordIndex As Integer, ByVal titleText As String,
                     ByVal firstText As String,
                      ByVal secondText As String,
                      amount1 As Decimal,
                      amount2 As Decimal,
                      ByVal baseAmount As Decimal,
                      ByVal noteText As String,
                      ByVal amount3 As Decimal,
                      amount4 As Decimal,
                      amount5 As Decimal,
                      ByVal estimatedText As String,
                      ByVal actualText As String,
                       ByVal differenceText As String, ByVal amount6 As Decimal, ByRef grid As UC_FLEXGRID.UC_DataGridView, ByVal extra1 As Decimal, ByVal extra2 As Decimal, amountDue As Decimal, extra3 As Decimal)
        Dim endRow, startRow As Integer
        Dim riga As String
        Dim importoPrimo, importoSecondo, strpTotFattura, strpDiff, strpTotDocumento, strpSpProvv, strpTotSpSpSCnt, strpIvaContributi, strpPubDem, strpTotIVA, strpTotOneriPrev, strpImportoDaPagare As String
        Dim inAcconto, valorePrimo, valoreSecondo, impDaPagare, diff, tDocProforma, ivaOneri, oneriPrevid, ivaContributi, totaleFatura As String
        Dim cont2, totaleIvate, lordo, totImponibileProforma, pesoPrevEst, spesePrevEst, oroSpese, ben As String

        ' Str gives invariant-culture text with a leading space for non-negative values. For
        ' example, 15.5 becomes " 15.5", and that is the form stored in the table fields.
        inAcconto = Str(baseAmount)
        ' Values that arrive as text are parsed with ParseAmount before going through Str, so they
        ' are stored the same way as the Decimal parameters.
        valorePrimo = Str(Formatting.AmountFormatter.ParseAmount(firstText))
        valoreSecondo = Str(Formatting.AmountFormatter.ParseAmount(secondText))
        impDaPagare = Str(amountDue)
        diff = Str(SecondAmount)
        tDocProforma = Str(amount5)
        ivaOneri = Str(amount3)
        oneriPrevid = Str(amount4)
        ivaContributi = Str(amount2)
        totaleFatura = Str(FirstAmount)
        cont2 = ""
        totaleIvate = ""
        lordo = ""
        totImponibileProforma = ""
        pesoPrevEst = Str(Formatting.AmountFormatter.ParseAmount(estimatedText))
        spesePrevEst = Str(Formatting.AmountFormatter.ParseAmount(actualText))

        ' The sign of the parsed difference, not the estimated and actual figures, decides which
        ' of oroSpese and ben gets a value; the other is stored as an empty string.
        Dim differenza As Decimal = CDec(Formatting.AmountFormatter.ParseAmount(differenceText))
        ' Worked example: differenceText "-20", estimatedText "100", actualText "120" gives
        ' differenza -20, so oroSpese = Format(100 - 120) = Format(-20) and ben is empty. With
        ' "15", "100" and "115", ben = Format(115 - 100) = Format(15) instead.
        If differenza < 0 Then
            oroSpese = QuickMastro.DateFormatter.Format(Val(pesoPrevEst) - Val(spesePrevEst), StringTable.GetString2(1197314))
            ben = ""
        Else
            oroSpese = ""
            ben = QuickMastro.DateFormatter.Format(Val(spesePrevEst) - Val(pesoPrevEst), StringTable.GetString2(1197314))
        End If

        ' ISU formats every displayed amount with the format string under key 554766, so all grid
        ' amounts share one style.
        Dim ISU As New QuickMastro.DateFormatter
        ' The table has to be open before any sx_ call below, because those calls act on that open
        ' table.
        Call Global.Data.BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)
        Dim ev As Integer
        ' Pads the table to at least 13 records so that sx_Go has a row to land on for recordIndex
        ' 0 through 12. Example: with 5 records, 8 blanks are appended; with 13 or more, none are.
        Dim dApollo As Integer = ApolloAPI.sx_RecCount()
        If dApollo < 13 Then
            For ev = 1 To 13 - dApollo
                ApolloAPI.sx_AppendBlank()
            Next
        End If
        ApolloAPI.sx_Go(recordIndex + 1)
        ' Each field is named by a table string and gets its value as bytes. The constant 1024 is
        ' passed the same way for every field.
        ApolloAPI.sx_Replace(StringTable.GetString2(753214), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(inAcconto))
        ApolloAPI.sx_Replace(StringTable.GetString2(753228), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(valorePrimo))
        ApolloAPI.sx_Replace(StringTable.GetString2(753242), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(valoreSecondo))
        ApolloAPI.sx_Replace(StringTable.GetString2(753256), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(impDaPagare))
        ApolloAPI.sx_Replace(StringTable.GetString2(753270), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(diff))
        ApolloAPI.sx_Replace(StringTable.GetString2(753284), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tDocProforma))
        ApolloAPI.sx_Replace(StringTable.GetString2(753298), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ivaOneri))
        ApolloAPI.sx_Replace(StringTable.GetString2(753312), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(oneriPrevid))
        ApolloAPI.sx_Replace(StringTable.GetString2(753326), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ivaContributi))
        ApolloAPI.sx_Replace(StringTable.GetString2(753340), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(totaleFatura))
        ApolloAPI.sx_Replace(StringTable.GetString2(753354), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(pesoPrevEst))
        ApolloAPI.sx_Replace(StringTable.GetString2(753368), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(spesePrevEst))
        ApolloAPI.sx_Replace(StringTable.GetString2(753382), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(oroSpese))
        ApolloAPI.sx_Replace(StringTable.GetString2(753396), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ben))

        ' Commit comes before Close so the replaced fields are saved. After Close, the rest of the
        ' method works only on the grid.
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_Close()

        ' Each display string is formatted once here and reused both in the detail sections and in
        ' the summary rows further down.
        strpImportoDaPagare = ISU.Format(amountDue, StringTable.GetString2(554766))
        strpTotOneriPrev = ISU.Format(amount4, StringTable.GetString2(554766))
        strpTotIVA = ISU.Format(amount5, StringTable.GetString2(554766))
        strpPubDem = ISU.Format(amount1, StringTable.GetString2(554766))
        strpIvaContributi = ISU.Format(amount2, StringTable.GetString2(554766))
        strpTotSpSpSCnt = ISU.Format(amount3, StringTable.GetString2(554766))
        strpSpProvv = ISU.Format(amount6, StringTable.GetString2(554766))
        strpTotDocumento = ISU.Format(baseAmount, StringTable.GetString2(554766))
        strpDiff = ISU.Format(SecondAmount, StringTable.GetString2(554766))
        strpTotFattura = ISU.Format(FirstAmount, StringTable.GetString2(554766))

        ' The heading label is a table string followed by the session's ClientNote text.
        riga = StringTable.GetString2(1197336) & SessionState.AppState.ClientNote
        Call AddHeadingRow(riga, grid)

        riga = StringTable.GetString2(1197406)
        Call AddSubheadingRow(riga, grid)
        With grid
            riga = StringTable.GetString2(1197444)
            ' Each detail row is one string: four copies of the label joined by the key 11550
            ' string, then the value. That makes five parts, the same width as a subheading row.
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & titleText, -1)
            riga = StringTable.GetString2(1197580)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & firstText, -1)
            riga = StringTable.GetString2(1197638)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & secondText, -1)
            riga = StringTable.GetString2(1197682)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & strpImportoDaPagare, -1)
            riga = StringTable.GetString2(1197756)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & strpSpProvv, -1)
            riga = StringTable.GetString2(1197890)
            ' This row, and the invoice-total row in the next section, join the value with the key
            ' 386766 string instead of the key 11550 one.
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(386766) & strpDiff, -1)
        End With
        riga = StringTable.GetString2(1197958)
        ' Added outside the With block but to the same grid, so it still ends the first section
        ' after the difference row.
        grid.AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & strpTotDocumento, -1)

        riga = StringTable.GetString2(1198010)
        Call AddSubheadingRow(riga, grid)
        With grid
            riga = StringTable.GetString2(1198050)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & noteText, -1)
            riga = StringTable.GetString2(1198142)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & strpIvaContributi, -1)
            riga = StringTable.GetString2(1198218)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & strpTotSpSpSCnt, -1)
            riga = StringTable.GetString2(1198272)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & strpTotOneriPrev, -1)
            riga = StringTable.GetString2(1198310)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & strpPubDem, -1)
            riga = StringTable.GetString2(1198382)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(386766) & strpTotFattura, -1)
        End With
        ' The total-VAT row follows the invoice-total row directly, with no subheading, so it
        ' stays inside the second section.
        With grid
            riga = StringTable.GetString2(1198450)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & strpTotIVA, -1)
        End With

        riga = StringTable.GetString2(1198504)
        Call AddSubheadingRow(riga, grid)
        With grid
            riga = StringTable.GetString2(1198548)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & estimatedText, -1)
            riga = StringTable.GetString2(1198580)
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & actualText, -1)
        End With
        With grid
            ' The label for the difference row depends on whether the first non-blank character of
            ' differenceText matches the key 684 string. The value itself is shown as the caller
            ' passed it.
            If Mid(Trim(differenceText), 1, 1) = StringTable.GetString2(684) Then
                riga = StringTable.GetString2(1198610)
            Else
                riga = StringTable.GetString2(1198634)
            End If
            .AddItem(riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & differenceText, -1)
        End With

        ' These repeat the formatting already done for strpDiff and strpTotFattura, with the same
        ' inputs and format, so they give the same text.
        importoSecondo = ISU.Format(SecondAmount, StringTable.GetString2(554766))
        importoPrimo = ISU.Format(FirstAmount, StringTable.GetString2(554766))
        With grid
            ' startRow is the index of the second-to-last row before the summary block. The block
            ' always adds 16 rows. Example: with 30 rows, startRow is 28, the count rises to 46
            ' and endRow is 45, the last row.
            startRow = .RowCount - 2
            .AddItem(StringTable.GetString2(788330), -1)
            .AddItem(StringTable.GetString2(1198664) & strpTotDocumento, -1)
            .AddItem(StringTable.GetString2(1198682) & firstText, -1)
            .AddItem(StringTable.GetString2(1198706) & secondText, -1)
            .AddItem(StringTable.GetString2(1198730) & strpImportoDaPagare, -1)
            .AddItem(StringTable.GetString2(1198754) & importoSecondo, -1)
            .AddItem(StringTable.GetString2(1198778) & strpTotIVA, -1)
            .AddItem(StringTable.GetString2(1198796) & strpTotSpSpSCnt, -1)
            .AddItem(StringTable.GetString2(1198820) & strpTotOneriPrev, -1)
            .AddItem(StringTable.GetString2(1198844) & strpIvaContributi, -1)
            .AddItem(StringTable.GetString2(1198868) & importoPrimo, -1)
            ' The estimated and actual values are passed here as the Str text built earlier, not
            ' as the parsed Decimal.
            .AddItem(StringTable.GetString2(1198892) & ISU.Format(pesoPrevEst, StringTable.GetString2(554766)), -1)
            .AddItem(StringTable.GetString2(1198910) & ISU.Format(spesePrevEst, StringTable.GetString2(554766)), -1)
            ' Only one of the two difference rows carries an amount; the other is its label alone.
            ' A negative difference is shown as a positive number: -20 appears as Format(20) on
            ' the first row.
            If differenza < 0 Then
                .AddItem(StringTable.GetString2(1198928) & ISU.Format(differenza * -1, StringTable.GetString2(554766)), -1)
                .AddItem(StringTable.GetString2(1198952), -1)
            Else
                .AddItem(StringTable.GetString2(1198928), -1)
                .AddItem(StringTable.GetString2(1198952) & ISU.Format(differenza, StringTable.GetString2(554766)), -1)
            End If
            .AddItem(StringTable.GetString2(1198976), -1)
            endRow = .RowCount - 1
        End With

    End Sub

    ''' <summary>
    ''' Adds two rows from the key 480 string, then a label row with seven copies of rowText. It
    ''' then styles columns 0 through 6 of that last row, which matches the seven copies.
    ''' </summary>
    Sub AddHeadingRow(ByVal rowText As String, ByRef grid As UC_FLEXGRID.UC_DataGridView)
        With grid
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(rowText & StringTable.GetString2(11550) & rowText & StringTable.GetString2(11550) & rowText & StringTable.GetString2(11550) & rowText & StringTable.GetString2(11550) & rowText & StringTable.GetString2(11550) & rowText & StringTable.GetString2(11550) & rowText, -1)
            ' RowCount - 1 is read after the label row is added, so only that row is styled, from
            ' column 0 to column 6.
            AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 6, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
        End With
        ' Runs after the rows are added and styled, so PassGridReference receives the grid with
        ' the heading in place.
        PassGridReference(grid)
    End Sub

    ''' <summary>
    ''' Adds an empty spacer row, then a label row with five copies of rowText, the same five-part
    ''' width as the detail rows. It then styles columns 0 through 4 of that label row.
    ''' </summary>
    Sub AddSubheadingRow(ByVal rowText As String, ByRef grid As UC_FLEXGRID.UC_DataGridView)
        With grid
            .AddItem("", -1)
            .AddItem(rowText & StringTable.GetString2(11550) & rowText & StringTable.GetString2(11550) & rowText & StringTable.GetString2(11550) & rowText & StringTable.GetString2(11550) & rowText, -1)
            ' Only the label row just added is styled, not the empty spacer row above it.
            AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 4, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
        End With
        PassGridReference(grid)
    End Sub
End Module
End Namespace
