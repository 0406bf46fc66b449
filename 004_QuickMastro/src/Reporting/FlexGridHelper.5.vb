' Writes one set of stock and sales figures twice: first as text fields into a record of a report
' table opened through the Apollo database API, then as labelled rows appended to a grid control.
' WriteReportSheet takes three amounts from the ReportTotals object and turns them, with its other
' arguments, into text. It also derives a shortfall or surplus from the two stock values. The
' table part must run in this order: open, pad to 13 records, position, replace fields, commit,
' close. The grid part then adds a heading, subheaded blocks of rows and a closing summary list,
' with every label looked up in StringTable.
Imports Apollo
Imports Resources2

Namespace Reporting
    Partial Module FlexGridHelper

        ''' <summary>
        ''' The grid comes in by reference and rows are only appended to it. pIndice is zero-based,
        ''' because the record written is pIndice + 1. MargineImp, RifornimentoAttuale, stkfisImp
        ''' and Stkfisapp arrive as ready-made strings and are shown in the grid exactly as given.
        ''' stkfisImp and Stkfisapp are also parsed back to numbers for the shortfall and surplus
        ''' logic.
        ''' </summary>
        Public Sub WriteReportSheet(ByVal pListino As ApolloGridReports.AllocationReport.ReportTotals, ByVal pIndice As Integer, _
                                    ByVal pTitolo As String, ByVal pTitolo1 As String, ByVal pTitolo2 As String, _
                                    ByVal UtileImp As Decimal, ByVal UtileApp As Decimal, _
                                    ByVal UtilePerc As Decimal, ByVal MargineImp As String, _
                                    ByVal VenduteImp As Decimal, ByVal VenduteApp As Decimal, _
                                    ByVal CarichiApp As Decimal, ByVal RifornimentoAttuale As String, _
                                    ByVal stkfisImp As String, ByVal Stkfisapp As String, _
                                    ByVal pgiacenzaMin As Decimal, _
                                    ByRef objUC As UC_FLEXGRID.UC_DataGridView, _
                                    ByVal PrezzoLordo As Decimal, _
                                    ByVal EuroDare As Decimal, ByVal EuroAvere As Decimal, _
                                    ByVal TotaleDocDescVal As Decimal, _
                                    ByVal PrezzoAcquistoNetto As Decimal)
            Dim cellText As String
            Dim stk_ideal_app As Decimal
            Dim stk_fis_dc As Decimal
            Dim nCurSettCarico As Decimal

            ' Only the second, third and fourth amounts of pListino are read. The FirstAmount and
            ' SecondAmount used further down are unqualified names in scope, not members of
            ' pListino.
            stk_ideal_app = pListino.SecondAmount
            stk_fis_dc = pListino.ThirdAmount
            nCurSettCarico = pListino.FourthAmount

            ' Str writes a Decimal with a leading space when it is not negative and with a period
            ' as the decimal separator, so 12.5 becomes " 12.5". Val reads such strings back the
            ' same way, so the round trip does not depend on regional settings.
            Dim bc_Letter As String = Str(stk_ideal_app)
            Dim emptyText As String = ""
            Dim stkFisText As String = Str(stk_fis_dc)
            Dim caricoText As String = Str(nCurSettCarico)
            Dim secondAmountText As String = Str(SecondAmount)
            Dim carichiAppText As String = Str(CarichiApp)
            Dim venduteImpText As String = Str(VenduteImp)
            Dim venduteAppText As String = Str(VenduteApp)
            Dim utileAppText As String = Str(UtileApp)
            Dim firstAmountText As String = Str(FirstAmount)
            ' Built from the same fourth amount as caricoText; it is the value the shortfall and
            ' surplus are measured against.
            Dim giacenzaText As String = Str(nCurSettCarico)
            ' ParseAmount turns the formatted stock strings back into numbers. stockImpText goes
            ' through Str so that Val can combine it with giacenzaText, while stockAppValue only
            ' decides which of shortfall or surplus gets filled.
            Dim stockImpText As String = Str(Formatting.AmountFormatter.ParseAmount(stkfisImp))
            Dim stockAppValue As Decimal = CDec(Formatting.AmountFormatter.ParseAmount(Stkfisapp))
            Dim shortfallText As String
            Dim surplusText As String

            ' Exactly one of the two texts is non-empty, and a value of zero falls into the
            ' surplus branch. Example: with giacenzaText " 40", stockImpText " 25" and a negative
            ' stockAppValue, the shortfall is 40 − 25 = 15 and the surplus is empty. With
            ' stockAppValue of zero or more, the surplus is 25 − 40 = −15 instead.
            If stockAppValue < 0 Then
                shortfallText = QuickMastro.DateFormatter.Format(Val(giacenzaText) - Val(stockImpText), StringTable.GetString2(1197314))
                surplusText = ""
            Else
                shortfallText = ""
                surplusText = QuickMastro.DateFormatter.Format(Val(stockImpText) - Val(giacenzaText), StringTable.GetString2(1197314))
            End If

            ' The sx_ calls below take no table handle, so they act on the table this call leaves
            ' open, up to sx_Close.
            Data.BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)

            Dim recCount As Integer = ApolloAPI.sx_RecCount()

            ' Pads the table to at least 13 records, so that sx_Go lands on an existing record for
            ' any pIndice from 0 to 12. Example: with 9 records the loop appends 4 blanks; with 13
            ' or more it appends none and leaves existing records alone.
            If recCount < 13 Then
                For blankRow As Integer = 1 To 13 - recCount
                    ApolloAPI.sx_AppendBlank()
                Next blankRow
            End If

            ' Turns the zero-based pIndice into a one-based record number. The replacements below
            ' carry no record number, so they apply wherever this leaves the cursor.
            ApolloAPI.sx_Go(pIndice + 1)

            ' Fourteen fields are overwritten in a fixed order, each field name looked up in
            ' StringTable and each value converted to bytes by ToDefaultBytes. The second field
            ' always gets an empty string. The last two get the shortfall and surplus texts, and
            ' one of those is empty.
            ApolloAPI.sx_Replace(StringTable.GetString2(753214), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(bc_Letter))
            ApolloAPI.sx_Replace(StringTable.GetString2(753228), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(emptyText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753242), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(stkFisText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753256), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(caricoText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753270), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(secondAmountText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753284), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(carichiAppText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753298), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(venduteImpText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753312), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(venduteAppText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753326), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(utileAppText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753340), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(firstAmountText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753354), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(giacenzaText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753368), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(stockImpText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753382), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(shortfallText))
            ApolloAPI.sx_Replace(StringTable.GetString2(753396), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(surplusText))

            ' Commit comes before Close so the replaced fields are written while the table is
            ' still open; nothing after this point touches the table.
            ApolloAPI.sx_Commit()
            ApolloAPI.sx_Close()

            ' One formatter instance serves every numeric cell below, all with the same
            ' StringTable pattern, so changing that pattern changes every figure in the grid.
            Dim objVB6 As New QuickMastro.DateFormatter

            Dim euroAvereFmt As String = objVB6.Format(EuroAvere, StringTable.GetString2(554766))
            Dim venduteAppFmt As String = objVB6.Format(VenduteApp, StringTable.GetString2(554766))
            Dim carichiAppFmt As String = objVB6.Format(CarichiApp, StringTable.GetString2(554766))
            Dim utileImpFmt As String = objVB6.Format(UtileImp, StringTable.GetString2(554766))
            Dim utileAppFmt As String = objVB6.Format(UtileApp, StringTable.GetString2(554766))
            Dim venduteImpFmt As String = objVB6.Format(VenduteImp, StringTable.GetString2(554766))
            Dim giacenzaMinFmt As String = objVB6.Format(pgiacenzaMin, StringTable.GetString2(554766))
            Dim utilePercFmt As String = objVB6.Format(UtilePerc, StringTable.GetString2(554766))
            Dim secondAmountFmt As String = objVB6.Format(SecondAmount, StringTable.GetString2(554766))
            Dim firstAmountFmt As String = objVB6.Format(FirstAmount, StringTable.GetString2(554766))

            ' The first grid row joins a fixed label with the client note held in session state.
            cellText = StringTable.GetString2(1197336) & SessionState.AppState.ClientNote
            AddHeadingRow(cellText, objUC)

            cellText = StringTable.GetString2(1197406)
            AddSubheadingRow(cellText, objUC)

            ' Each data row is one string of five cells: the same label in the first four cells,
            ' joined by a separator string from StringTable, and the value in the fifth. A new row
            ' must keep this shape to line up with the others.
            With objUC
                cellText = StringTable.GetString2(1197444)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & pTitolo, -1)
                cellText = StringTable.GetString2(1197580)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & pTitolo1, -1)
                cellText = StringTable.GetString2(1197638)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & pTitolo2, -1)
                cellText = StringTable.GetString2(1197682)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & euroAvereFmt, -1)
                cellText = StringTable.GetString2(1197756)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & giacenzaMinFmt, -1)
                cellText = StringTable.GetString2(1197890)
                ' This row, and the last row of the block after the next subheading, use a
                ' different StringTable separator before the value, so their value cell is joined
                ' differently from the rest.
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(386766) & secondAmountFmt, -1)
            End With

            ' Sits outside the With block but writes to the same grid, so it still belongs to the
            ' first block.
            cellText = StringTable.GetString2(1197958)
            objUC.AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & utilePercFmt, -1)

            cellText = StringTable.GetString2(1198010)
            AddSubheadingRow(cellText, objUC)

            With objUC
                cellText = StringTable.GetString2(1198050)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & MargineImp, -1)
                cellText = StringTable.GetString2(1198142)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & utileAppFmt, -1)
                cellText = StringTable.GetString2(1198218)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & venduteImpFmt, -1)
                cellText = StringTable.GetString2(1198272)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & venduteAppFmt, -1)
                cellText = StringTable.GetString2(1198310)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & utileImpFmt, -1)
                cellText = StringTable.GetString2(1198382)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(386766) & firstAmountFmt, -1)
            End With

            With objUC
                cellText = StringTable.GetString2(1198450)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & carichiAppFmt, -1)
            End With

            cellText = StringTable.GetString2(1198504)
            AddSubheadingRow(cellText, objUC)

            With objUC
                cellText = StringTable.GetString2(1198548)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & RifornimentoAttuale, -1)
                cellText = StringTable.GetString2(1198580)
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & stkfisImp, -1)
            End With

            With objUC
                ' The label of this stock row depends only on the first non-blank character of
                ' Stkfisapp, compared with a StringTable entry. The string itself is shown
                ' unchanged, while the summary below works from its parsed value.
                If Mid(Trim(Stkfisapp), 1, 1) = StringTable.GetString2(684) Then
                    cellText = StringTable.GetString2(1198610)
                Else
                    cellText = StringTable.GetString2(1198634)
                End If
                .AddItem(cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & cellText & StringTable.GetString2(11550) & Stkfisapp, -1)
            End With

            ' FirstAmount and SecondAmount are formatted again with the same pattern as in the
            ' earlier rows, for use in the summary list.
            Dim secondAmountTotal As String = objVB6.Format(SecondAmount, StringTable.GetString2(554766))
            Dim firstAmountTotal As String = objVB6.Format(FirstAmount, StringTable.GetString2(554766))

            ' The closing summary is a flat list of single-cell rows, each a StringTable label
            ' with its value appended directly, repeating figures shown in the blocks above.
            With objUC
                .AddItem(StringTable.GetString2(788330), -1)
                .AddItem(StringTable.GetString2(1198664) & utilePercFmt, -1)
                .AddItem(StringTable.GetString2(1198682) & pTitolo1, -1)
                .AddItem(StringTable.GetString2(1198706) & pTitolo2, -1)
                .AddItem(StringTable.GetString2(1198730) & euroAvereFmt, -1)
                .AddItem(StringTable.GetString2(1198754) & secondAmountTotal, -1)
                .AddItem(StringTable.GetString2(1198778) & carichiAppFmt, -1)
                .AddItem(StringTable.GetString2(1198796) & venduteImpFmt, -1)
                .AddItem(StringTable.GetString2(1198820) & venduteAppFmt, -1)
                .AddItem(StringTable.GetString2(1198844) & utileAppFmt, -1)
                .AddItem(StringTable.GetString2(1198868) & firstAmountTotal, -1)
                ' The giacenza and stock figures are read back from their Str text with Val before
                ' formatting, so the grid shows the same numbers that went into the table.
                .AddItem(StringTable.GetString2(1198892) & objVB6.Format(Val(giacenzaText), StringTable.GetString2(554766)), -1)
                .AddItem(StringTable.GetString2(1198910) & objVB6.Format(Val(stockImpText), StringTable.GetString2(554766)), -1)
                ' Both labels always appear; the sign of stockAppValue chooses which one carries a
                ' value. Example: a parsed −7 prints 7 after the first label and leaves the second
                ' bare, while 7 prints after the second label and leaves the first bare.
                If stockAppValue < 0 Then
                    .AddItem(StringTable.GetString2(1198928) & objVB6.Format(stockAppValue * -1, StringTable.GetString2(554766)), -1)
                    .AddItem(StringTable.GetString2(1198952), -1)
                Else
                    .AddItem(StringTable.GetString2(1198928), -1)
                    .AddItem(StringTable.GetString2(1198952) & objVB6.Format(stockAppValue, StringTable.GetString2(554766)), -1)
                End If
                ' The list ends with a label row that has no value.
                .AddItem(StringTable.GetString2(1198976), -1)
            End With

        End Sub

    End Module
End Namespace
