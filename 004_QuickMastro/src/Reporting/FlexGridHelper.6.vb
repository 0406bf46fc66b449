' Builds a ledger report from order amounts and notes, sending the result to two places. First it
' formats the inputs and writes them into one record of an auxiliary report table, opened through
' `Data.BatchRunner` and filled through the `sx_` calls. Then it appends labelled, styled sections
' of rows to the caller's `UC_DataGridView`. It ends with a block of hidden rows that repeats the
' same values. A signed `delta`, parsed from the delivery text, picks which of two difference
' fields and which of two hidden rows carries a value.
Imports Apollo.ApolloAPI
Imports AmountTools.AppHelpers
Imports ApolloFormatting.ByteConverter
Imports Resources2

Namespace Reporting
Partial Module FlexGridHelper

    ''' <summary>
    ''' Fills two outputs from the same inputs, a single table record and a run of rows appended to
    ''' the end of `Grigliadati`. `FirstAmount` and `SecondAmount` are not parameters but are read
    ''' from the surrounding scope. Rows are only added, never cleared, so whatever the grid already
    ''' holds stays above the report.
    ''' </summary>
    Public Sub ExportLedgerReport(ByVal sNUmeroOrdine As String, ByVal sPedSottostante As String, ByVal sDDT As String,
                           ByVal nOfferta As Decimal, ByVal nSpeseIncasso As Decimal,
                           ByVal nTrasporto As Decimal, ByVal sTipoPag As String,
                           ByVal nSpeseImballo As Decimal, ByVal nSpeseTelefoniche As Decimal,
                           ByVal nCostiGener As Decimal, ByVal sRAP As String, ByVal sNoteAcc As String, ByVal sConsegna As String,
                           ByVal nAltriCosti As Decimal, ByRef Grigliadati As UC_FLEXGRID.UC_DataGridView, ByVal nTotImponibile As Decimal, ByVal nTotIVA As Decimal, ByVal nTotFatt As Decimal, ByVal nIvaFissata As Decimal)

        Dim sTesto As String
        ' The `mStip`/`mstip` texts all use format entry 1197314 through the shared `Format` call.
        ' They feed the table record and the difference arithmetic below, while the grid uses a
        ' separate format entry further down.
        Dim mStip1 As String = QuickMastro.DateFormatter.Format(nTrasporto, StringTable.GetString2(1197314))
        Dim mStip2 As String = QuickMastro.DateFormatter.Format(sPedSottostante, StringTable.GetString2(1197314))
        Dim mStip3 As String = QuickMastro.DateFormatter.Format(sDDT, StringTable.GetString2(1197314))
        Dim mStip4 As String = QuickMastro.DateFormatter.Format(nTotFatt, StringTable.GetString2(1197314))
        Dim mstip5 As String = QuickMastro.DateFormatter.Format(SecondAmount, StringTable.GetString2(1197314))
        Dim mStip6 As String = QuickMastro.DateFormatter.Format(nCostiGener, StringTable.GetString2(1197314))
        Dim mstip7 As String = QuickMastro.DateFormatter.Format(nSpeseImballo, StringTable.GetString2(1197314))
        Dim mstip8 As String = QuickMastro.DateFormatter.Format(nSpeseTelefoniche, StringTable.GetString2(1197314))
        Dim mstip9 As String = QuickMastro.DateFormatter.Format(nSpeseIncasso, StringTable.GetString2(1197314))
        Dim mstip10 As String = QuickMastro.DateFormatter.Format(FirstAmount, StringTable.GetString2(1197314))
        Dim mstip15 As String = QuickMastro.DateFormatter.Format(sRAP, StringTable.GetString2(1197314))
        Dim mstip16 As String = QuickMastro.DateFormatter.Format(sNoteAcc, StringTable.GetString2(1197314))

        Dim delta As Decimal
        ' `Val` reads only the leading numeric part of the formatted delivery text, so empty or
        ' non-numeric text gives 0. A `delta` of 0 then takes the `Else` branch, just like a
        ' positive one.
        delta = CDec(Val(QuickMastro.DateFormatter.Format(sConsegna, StringTable.GetString2(1197314))))
        Dim piuprivato As String
        Dim pmancosconto As String

        ' Exactly one of the two difference texts gets a value and the other is set empty. For
        ' example, with `mstip15` "10" and `mstip16` "4", a negative `delta` gives `pmancosconto`
        ' = format(6). With `delta` >= 0, `piuprivato` = format(4 - 10) = format(-6).
        If delta < 0 Then
            pmancosconto = QuickMastro.DateFormatter.Format(Val(mstip15) - Val(mstip16), StringTable.GetString2(1197314))
            piuprivato = ""
        Else
            pmancosconto = ""
            piuprivato = QuickMastro.DateFormatter.Format(Val(mstip16) - Val(mstip15), StringTable.GetString2(1197314))
        End If

        ' The table must be opened before the `sx_` calls, which work on it in this order:
        ' position, write fields, commit, close.
        Call Data.BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)

        Call sx_Go(1)
        ' When record 1 is past the end of the table, a blank record is appended so the field
        ' writes that follow have a row to land on.
        If sx_Eof() <> 0 Then
            Call sx_AppendBlank()
        End If

        ' Each field named by a string-table entry gets the matching text, converted to bytes,
        ' with the same 1024 argument throughout.
        Call sx_Replace(StringTable.GetString2(753214), 1024, ToDefaultBytes(mStip1))

        ' Numero Ordine sottostante
        Call sx_Replace(StringTable.GetString2(753228), 1024, ToDefaultBytes(mStip2))

        ' DDT (Bolla)
        Call sx_Replace(StringTable.GetString2(753242), 1024, ToDefaultBytes(mStip3))

        Call sx_Replace(StringTable.GetString2(753256), 1024, ToDefaultBytes(mStip4))

        Call sx_Replace(StringTable.GetString2(753270), 1024, ToDefaultBytes(mstip5))

        Call sx_Replace(StringTable.GetString2(753284), 1024, ToDefaultBytes(mStip6))

        Call sx_Replace(StringTable.GetString2(753298), 1024, ToDefaultBytes(mstip7))

        Call sx_Replace(StringTable.GetString2(753312), 1024, ToDefaultBytes(mstip8))

        Call sx_Replace(StringTable.GetString2(753326), 1024, ToDefaultBytes(mstip9))

        Call sx_Replace(StringTable.GetString2(753340), 1024, ToDefaultBytes(mstip10))

        ' Codice ISO rappresentante
        Call sx_Replace(StringTable.GetString2(753354), 1024, ToDefaultBytes(mstip15))

        ' Note accessorie
        Call sx_Replace(StringTable.GetString2(753368), 1024, ToDefaultBytes(mstip16))

        ' Both difference fields are always written, so the one left empty by the `delta` branch
        ' overwrites any value an earlier run left in that record.
        Call sx_Replace(StringTable.GetString2(753382), 1024, ToDefaultBytes(pmancosconto))

        Call sx_Replace(StringTable.GetString2(753396), 1024, ToDefaultBytes(piuprivato))

        ' The commit comes before the close so the written fields are saved before the table is
        ' released.
        Call sx_Commit()
        Call sx_Close()

        Dim oSuMa As New QuickMastro.DateFormatter
        Dim sTotFatt As String
        Dim sSpeseTelefoniche As String
        Dim sCostiGener As String
        Dim sOfferta As String
        Dim sSpeseIncasso As String
        Dim sSpeseImballo As String
        Dim sAltriCosti As String
        Dim sTrasporto As String
        Dim sSecondAmount As String
        Dim sFirstAmount As String
        Dim sTotaleScontato As String
        Dim sTotaleIvaInCifre As String
        Dim nPrimaRiga As Integer
        Dim nUltimaRiga As Integer
        Dim nRiga As Integer

        ' The grid texts use format entry 554766 through the `oSuMa` instance, separate from the
        ' 1197314 format used for the table record.
        sTotFatt = oSuMa.Format(nTotFatt, StringTable.GetString2(554766))
        sSpeseTelefoniche = oSuMa.Format(nSpeseTelefoniche, StringTable.GetString2(554766))
        sCostiGener = oSuMa.Format(nCostiGener, StringTable.GetString2(554766))
        sOfferta = oSuMa.Format(nOfferta, StringTable.GetString2(554766))
        sSpeseIncasso = oSuMa.Format(nSpeseIncasso, StringTable.GetString2(554766))
        sSpeseImballo = oSuMa.Format(nSpeseImballo, StringTable.GetString2(554766))
        sAltriCosti = oSuMa.Format(nAltriCosti, StringTable.GetString2(554766))
        sTrasporto = oSuMa.Format(nTrasporto, StringTable.GetString2(554766))
        sSecondAmount = oSuMa.Format(SecondAmount, StringTable.GetString2(554766))
        sFirstAmount = oSuMa.Format(FirstAmount, StringTable.GetString2(554766))

        ' The heading row joins a fixed string-table prefix with the session's client note.
        sTesto = StringTable.GetString2(1197336) & SessionState.AppState.ClientNote
        Call AddHeadingRow(sTesto, Grigliadati)
        sTesto = StringTable.GetString2(1197406)
        Call AddSubheadingRow(sTesto, Grigliadati)
        With Grigliadati

            ' The subheading just appended is the last row, so `RowCount - 1` addresses it, and
            ' its cells 0 through 5 are shaded.
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 5) = Color.LightGray
            sTesto = StringTable.GetString2(1197444)
            ' Each detail row repeats the same label four times, joined by the separator from
            ' entry 11550, and ends with the value. Only cells 0 through 3 are then styled.
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sNUmeroOrdine, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            sTesto = StringTable.GetString2(1197580)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sPedSottostante, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            sTesto = StringTable.GetString2(1197638)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sDDT, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            sTesto = StringTable.GetString2(1197682)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTotFatt, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            sTesto = StringTable.GetString2(1197756)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sAltriCosti, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            sTesto = StringTable.GetString2(1197890)
            ' This row and the `sFirstAmount` row use entry 386766 instead of 11550 before the
            ' value.
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(386766) & sSecondAmount, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

        End With

        ' The grid is passed on after each section here and after the later sections.
        Call PassGridReference(Grigliadati)
        sTesto = StringTable.GetString2(1197958)
        Call Grigliadati.AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTrasporto, -1)
        With Grigliadati
            ' The transport row is styled and shaded through column 4, one column further than the
            ' detail rows above it.
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 4, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 4) = Color.LightGray

        End With
        Call PassGridReference(Grigliadati)
        sTesto = StringTable.GetString2(1198010)
        ' A new shaded subheading opens the payment and expenses section.
        Call AddSubheadingRow(sTesto, Grigliadati)
        With Grigliadati
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 5) = Color.LightGray
        End With


        With Grigliadati
            sTesto = StringTable.GetString2(1198050)
            ' The payment type goes into the row as the raw text it was given; the monetary rows
            ' that follow use the 554766-formatted texts.
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTipoPag, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            sTesto = StringTable.GetString2(1198142)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sSpeseIncasso, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            sTesto = StringTable.GetString2(1198218)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sSpeseImballo, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            sTesto = StringTable.GetString2(1198272)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sSpeseTelefoniche, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            sTesto = StringTable.GetString2(1198310)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sOfferta, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            sTesto = StringTable.GetString2(1198382)
            ' The `FirstAmount` row closes this section and, like the `SecondAmount` row, ends
            ' with the 386766 separator.
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(386766) & sFirstAmount, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
        End With

        Call PassGridReference(Grigliadati)

        With Grigliadati
            sTesto = StringTable.GetString2(1198450)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sCostiGener, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            ' The general costs row stands alone between two grid hand-offs and is shaded through
            ' column 5, unlike the other detail rows.
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 5) = Color.LightGray
        End With
        Call PassGridReference(Grigliadati)

        sTesto = StringTable.GetString2(1198504)
        ' The representative and notes section shows `sRAP` and `sNoteAcc` unformatted, while the
        ' table record stored their formatted forms.
        Call AddSubheadingRow(sTesto, Grigliadati)
        With Grigliadati
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 4) = Color.LightGray
            sTesto = StringTable.GetString2(1198548)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sRAP, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            sTesto = StringTable.GetString2(1198580)
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sNoteAcc, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
        End With
        Call PassGridReference(Grigliadati)


        With Grigliadati
            ' The label depends only on the first character of the trimmed delivery text compared
            ' with entry 684. Empty text gives "" from `Mid`, which selects the `Else` label
            ' unless entry 684 is itself empty.
            If Mid(Trim(sConsegna), 1, 1) = StringTable.GetString2(684) Then
                sTesto = StringTable.GetString2(1198610)
            Else
                sTesto = StringTable.GetString2(1198634)
            End If
            Call .AddItem(sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sTesto & StringTable.GetString2(11550) & sConsegna, -1)
            Call StyleGridCells(Grigliadati, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            ' The delivery row is shaded through column 4 and ends the visible part of the report.
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 4) = Color.LightGray
        End With
        Call PassGridReference(Grigliadati)


        ' These two texts come from the same inputs and format as `sSecondAmount` and
        ' `sFirstAmount`, so they hold the same text.
        sTotaleIvaInCifre = oSuMa.Format(SecondAmount, StringTable.GetString2(554766))
        sTotaleScontato = oSuMa.Format(FirstAmount, StringTable.GetString2(554766))

        With Grigliadati
            ' `nPrimaRiga` is the index the next appended row will get, so the range from here to
            ' `nUltimaRiga` covers exactly the rows added in this block.
            nPrimaRiga = .RowCount
            Call .AddItem(StringTable.GetString2(788330), -1)
            Call .AddItem(StringTable.GetString2(1198664) & sTrasporto, -1)
            Call .AddItem(StringTable.GetString2(1198682) & sPedSottostante, -1)
            Call .AddItem(StringTable.GetString2(1198706) & sDDT, -1)
            Call .AddItem(StringTable.GetString2(1198730) & sTotFatt, -1)
            Call .AddItem(StringTable.GetString2(1198754) & sTotaleIvaInCifre, -1)
            Call .AddItem(StringTable.GetString2(1198778) & sCostiGener, -1)
            Call .AddItem(StringTable.GetString2(1198796) & sSpeseImballo, -1)
            Call .AddItem(StringTable.GetString2(1198820) & sSpeseTelefoniche, -1)
            Call .AddItem(StringTable.GetString2(1198844) & sSpeseIncasso, -1)
            Call .AddItem(StringTable.GetString2(1198868) & sTotaleScontato, -1)
            ' `mstip15` and `mstip16` are already formatted with the table format and are
            ' formatted again here with the grid format.
            Call .AddItem(StringTable.GetString2(1198892) & oSuMa.Format(mstip15, StringTable.GetString2(554766)), -1)
            Call .AddItem(StringTable.GetString2(1198910) & oSuMa.Format(mstip16, StringTable.GetString2(554766)), -1)
            ' The two rows after the notes form a pair and only one carries a number. A negative
            ' `delta` puts its absolute value on the first row; for example, `delta` -5 gives
            ' entry 1198928 followed by format(5). Otherwise the second row gets `delta` itself,
            ' and the other row keeps only its label.
            If delta < 0 Then
                Call .AddItem(StringTable.GetString2(1198928) & oSuMa.Format(delta * -1, StringTable.GetString2(554766)), -1)
                Call .AddItem(StringTable.GetString2(1198952), -1)
            Else
                Call .AddItem(StringTable.GetString2(1198928), -1)
                Call .AddItem(StringTable.GetString2(1198952) & oSuMa.Format(delta, StringTable.GetString2(554766)), -1)
            End If
            Call .AddItem(StringTable.GetString2(1198976), -1)
            ' The block always adds 16 rows: 13 fixed rows, the 2 delta rows and the closing row.
            nUltimaRiga = .RowCount - 1

            ' Every row of the block is hidden, so it stays in the grid without being shown, while
            ' the sections above remain visible.
            For nRiga = nPrimaRiga To nUltimaRiga
                .RowHidden(nRiga) = True
            Next nRiga
        End With


    End Sub


End Module
End Namespace
