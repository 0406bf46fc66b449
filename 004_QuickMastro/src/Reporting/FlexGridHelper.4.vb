' Takes a set of document totals and writes them twice. First, formatted amounts go into a single
' record of a table that is opened through BatchRunner and driven by the Apollo sx_ calls. That
' record is committed and closed before any grid work starts. Second, the totals are appended to a
' FlexGrid as labelled sections, with PassGridReference called after each section and a trailing
' block of hidden rows. The sign of the number read from ct decides which of two table fields, and
' which of two hidden rows, carries the balance amount.
Imports AmountTools
Imports ApolloFormatting
Imports Resources2

Namespace Reporting
Partial Module FlexGridHelper


    ''' <summary>
    ''' Appends rows to xflx and never removes or reorders existing ones. Every "last row" reference
    ''' below is RowCount - 1, so each AddItem call with -1 must append exactly one row at the end.
    ''' </summary>
    Public Sub BuildSummaryReport(cfrDoc As ApolloGridReports.AllocationReport.ReportTotals, c_pa As String _
                                                                                        , c_pa2 As String, codlet As String _
                                                                                        , impDaListino As Decimal, TotDaListino As Decimal, ScIncVend As Decimal _
                                                                                        , desSM As String, imptot As Decimal, acconto As Decimal, imponibile As Decimal _
                                                                                        , assoggettamento As String, desiva As String, ct As String _
                                                                                        , imptotperc As Decimal _
                                                                                        , ByRef xflx As UC_FLEXGRID.UC_DataGridView _
                                                                                        , totValueModif As Decimal _
                                                                                        , impImposta As Decimal _
                                                                                        , timex As Decimal _
                                                                                        , totimposta As Decimal _
                                                                                        , totImponbile As Decimal _
                                                                                        )

        ' These are the four amounts from the report totals. The second, third and fourth are
        ' formatted for fields B1 to B3, and the fourth is reused for B11.
        Dim misDoc1 As Decimal = cfrDoc.FirstAmount
        Dim misDoc2 As Decimal = cfrDoc.SecondAmount
        Dim misDoc3 As Decimal = cfrDoc.ThirdAmount
        Dim misDoc4 As Decimal = cfrDoc.FourthAmount
        ' Every value written to the table uses the "#,##0.00##" pattern, which asks for group
        ' separators and two to four decimal places. The grid values below use the euro pattern
        ' instead.
        Dim imptotStr As String = QuickMastro.DateFormatter.Format(misDoc2, "#,##0.00##")
        Dim importStr As String = QuickMastro.DateFormatter.Format(misDoc3, "#,##0.00##")
        Dim impPerc As String = QuickMastro.DateFormatter.Format(misDoc4, "#,##0.00##")
        Dim timexStr As String = QuickMastro.DateFormatter.Format(timex, "#,##0.00##")
        Dim secondAmountStr As String = QuickMastro.DateFormatter.Format(SecondAmount, "#,##0.00##")
        Dim imponibileStr As String = QuickMastro.DateFormatter.Format(imponibile, "#,##0.00##")
        Dim imptotValueStr As String = QuickMastro.DateFormatter.Format(imptot, "#,##0.00##")
        Dim accontoStr As String = QuickMastro.DateFormatter.Format(acconto, "#,##0.00##")
        Dim TotDaListinoStr As String = QuickMastro.DateFormatter.Format(TotDaListino, "#,##0.00##")
        Dim firstAmountStr As String = QuickMastro.DateFormatter.Format(FirstAmount, "#,##0.00##")


        Dim totaleFinale As String = ""
        Dim totaleFinaleAcc As String = ""
        Dim totaleFinaleImp As String = ""
        Dim totaleFinaleImpS As String = ""

        ' Formats the same source value as impPerc, so fields B3 and B11 receive equal text.
        ' desiva arrives as a String and goes through the same pattern.
        Dim TotaleFinaleIvato As String = QuickMastro.DateFormatter.Format(misDoc4, "#,##0.00##")
        Dim desivaStr As String = QuickMastro.DateFormatter.Format(desiva, "#,##0.00##")

        Dim totDaListinoAc As String
        Dim totaleFinaleSaldo As String

        ' Val reads only the leading numeric part of the formatted text and returns 0 when none is
        ' found. Non-numeric ct therefore gives x = 0 and takes the Else branch.
        Dim x As Decimal = CDec(Val(QuickMastro.DateFormatter.Format(ct, "#,##0.00##")))
        ' Exactly one of C1 and C2 gets a value and the other is set to empty. For example,
        ' Val("100.00") = 100 and Val("120.00") = 120. A negative x puts 100 - 120 = -20 into C1.
        ' A zero or positive x puts 120 - 100 = 20 into C2.
        If x < 0 Then
            totDaListinoAc = QuickMastro.DateFormatter.Format(Val(TotaleFinaleIvato) - Val(desivaStr), "#,##0.00##")
            totaleFinaleSaldo = ""
        Else
            totDaListinoAc = ""
            totaleFinaleSaldo = QuickMastro.DateFormatter.Format(Val(desivaStr) - Val(TotaleFinaleIvato), "#,##0.00##")
        End If


        ' All the sx_ calls that follow, up to sx_Close, act on the table this call opens.
        Global.Data.BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)

        ' Positions on record 1. If that leaves the cursor at end of file, the table is empty, so
        ' a blank record is appended to give the replacements a row to write into.
        Apollo.ApolloAPI.sx_Go(1)
        If Apollo.ApolloAPI.sx_Eof <> 0 Then
            Apollo.ApolloAPI.sx_AppendBlank()
        End If

        ' Each field is written by name with the same type code 1024 and the text converted by
        ' ByteConverter.ToDefaultBytes. One field name comes from the string table rather than a
        ' literal.
        Apollo.ApolloAPI.sx_Replace("B1", 1024, ByteConverter.ToDefaultBytes(imptotStr))
        Apollo.ApolloAPI.sx_Replace("B2", 1024, ByteConverter.ToDefaultBytes(importStr))
        Apollo.ApolloAPI.sx_Replace("B3", 1024, ByteConverter.ToDefaultBytes(impPerc))
        Apollo.ApolloAPI.sx_Replace("B4", 1024, ByteConverter.ToDefaultBytes(timexStr))
        Apollo.ApolloAPI.sx_Replace("B5", 1024, ByteConverter.ToDefaultBytes(secondAmountStr))
        Apollo.ApolloAPI.sx_Replace("B6", 1024, ByteConverter.ToDefaultBytes(imponibileStr))
        Apollo.ApolloAPI.sx_Replace("B7", 1024, ByteConverter.ToDefaultBytes(imptotValueStr))
        Apollo.ApolloAPI.sx_Replace("B8", 1024, ByteConverter.ToDefaultBytes(accontoStr))
        Apollo.ApolloAPI.sx_Replace("B9", 1024, ByteConverter.ToDefaultBytes(TotDaListinoStr))
        Apollo.ApolloAPI.sx_Replace("B10", 1024, ByteConverter.ToDefaultBytes(firstAmountStr))
        Apollo.ApolloAPI.sx_Replace("B11", 1024, ByteConverter.ToDefaultBytes(TotaleFinaleIvato))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(753368), 1024, ByteConverter.ToDefaultBytes(desivaStr))
        Apollo.ApolloAPI.sx_Replace("C1", 1024, ByteConverter.ToDefaultBytes(totDaListinoAc))
        Apollo.ApolloAPI.sx_Replace("C2", 1024, ByteConverter.ToDefaultBytes(totaleFinaleSaldo))


        ' Commits the record and closes the table before the grid is built. The grid part reads
        ' only the local strings, never the table.
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_Close()

        ' This instance formats every display value with the "#,##0.00€" pattern.
        Dim myc As QuickMastro.DateFormatter = New QuickMastro.DateFormatter

        Dim totimpostaStrf As String = myc.Format(timex, "#,##0.00€")
        Dim accontoStrf As String = myc.Format(acconto, "#,##0.00€")
        Dim imponibileStrf As String = myc.Format(imponibile, "#,##0.00€")
        Dim impDaListinoStrf As String = myc.Format(impDaListino, "#,##0.00€")
        Dim TotDaListinoStrf As String = myc.Format(TotDaListino, "#,##0.00€")
        Dim imptotStrf As String = myc.Format(imptot, "#,##0.00€")
        Dim imptotpercStrf As String = myc.Format(imptotperc, "#,##0.00€")
        Dim scIncVendStrf As String = myc.Format(ScIncVend, "#,##0.00€")
        Dim ImptotpercCAPstrf As String = myc.Format(SecondAmount, "#,##0.00€")
        Dim ImptotpercCAPstrf_col1 As String = myc.Format(FirstAmount, "#,##0.00€")
        Dim ivaStr As String


        ' The heading row is a string-table label followed by the client note from the session
        ' state.
        ivaStr = StringTable.GetString2(1197336) & SessionState.AppState.ClientNote
        AddHeadingRow(ivaStr, xflx)

        ' Begins the first section. AddSubheadingRow appends a row, which is then the last row,
        ' and only that row's columns 0 to 5 get a light grey background.
        ivaStr = StringTable.GetString2(1197406)
        AddSubheadingRow(ivaStr, xflx)
        With xflx
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 5) = System.Drawing.Color.LightGray

            ' Each detail row follows one shape. The label is joined four times with separator
            ' string 11550 between copies, then the value is appended, and columns 0 to 3 of the
            ' new row are styled with no colours and NotSet alignment. The same label-string
            ' variable is reused for every row.
            ivaStr = StringTable.GetString2(1197444)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & c_pa, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ivaStr = StringTable.GetString2(1197580)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & c_pa2, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ivaStr = StringTable.GetString2(1197638)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & codlet, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ivaStr = StringTable.GetString2(1197682)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & totimpostaStrf, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ivaStr = StringTable.GetString2(1197756)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & imptotpercStrf, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ' Uses separator string 386766 before the value instead of 11550, as the matching row
            ' in the second section does.
            ivaStr = StringTable.GetString2(1197890)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(386766) & ImptotpercCAPstrf, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
        End With

        ' Called after each section before the next one starts, with the grid as it stands at that
        ' point.
        PassGridReference(xflx)

        ' This row is added outside the With block. It then gets the same column 0 to 3 styling
        ' plus a light grey background on columns 0 to 5, marking it as the end of the first
        ' section.
        ivaStr = StringTable.GetString2(1197958)
        xflx.AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & scIncVendStrf, -1)
        With xflx
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 5) = System.Drawing.Color.LightGray
        End With

        PassGridReference(xflx)

        ' The second section's subheading is shaded on columns 0 to 4, one column fewer than the
        ' first.
        ivaStr = StringTable.GetString2(1198010)
        AddSubheadingRow(ivaStr, xflx)
        With xflx
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 4) = System.Drawing.Color.LightGray
        End With

        With xflx
            ' Lists the desSM text, followed by the list-price total, the total, the down payment
            ' and the list-price amount, each as a euro string.
            ivaStr = StringTable.GetString2(1198050)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & desSM, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ivaStr = StringTable.GetString2(1198142)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & TotDaListinoStrf, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ivaStr = StringTable.GetString2(1198218)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & imptotStrf, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ivaStr = StringTable.GetString2(1198272)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & accontoStrf, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ivaStr = StringTable.GetString2(1198310)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & impDaListinoStrf, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ' Like the first section's last row, this one uses separator 386766. It shows the
            ' first report amount where the earlier row showed the second.
            ivaStr = StringTable.GetString2(1198382)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(386766) & ImptotpercCAPstrf_col1, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
        End With

        PassGridReference(xflx)

        With xflx
            ' A single row for the taxable amount, shaded on columns 0 to 4 to close the taxable
            ' block.
            ivaStr = StringTable.GetString2(1198450)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & imponibileStrf, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 4) = System.Drawing.Color.LightGray
        End With

        PassGridReference(xflx)

        ' The third section shows the assoggettamento and desiva texts exactly as passed, without
        ' euro formatting.
        ivaStr = StringTable.GetString2(1198504)
        AddSubheadingRow(ivaStr, xflx)
        With xflx
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 4) = System.Drawing.Color.LightGray

            ivaStr = StringTable.GetString2(1198548)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & assoggettamento, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ivaStr = StringTable.GetString2(1198580)
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & desiva, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
        End With

        PassGridReference(xflx)

        With xflx
            ' The label depends only on the first character of the trimmed ct. An empty ct gives
            ' an empty Mid result and so takes the Else label. The row then shows ct unformatted
            ' and is shaded on columns 0 to 4.
            If Mid(Trim(ct), 1, 1) = StringTable.GetString2(684) Then
                ivaStr = StringTable.GetString2(1198610)
            Else
                ivaStr = StringTable.GetString2(1198634)
            End If
            .AddItem(ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) _
                     & ivaStr & StringTable.GetString2(11550) & ct, -1)
            AppHelpers.StyleGridCells(xflx, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 4) = System.Drawing.Color.LightGray
        End With

        PassGridReference(xflx)

        ' These hold the same values as ImptotpercCAPstrf and ImptotpercCAPstrf_col1 and are
        ' formatted again for the hidden block.
        Dim totivabaseStrf As String = myc.Format(SecondAmount, "#,##0.00€")
        Dim totaleivaetotstrf As String = myc.Format(FirstAmount, "#,##0.00€")

        Dim l_rows As Integer
        Dim ultimariga1 As Integer

        With xflx
            ' Records the row count before the hidden block, so the loop at the end hides exactly
            ' the rows added here. For example, starting from 40 rows, 16 rows are appended: 13
            ' before the branch, 2 in it and 1 after. That gives ultimariga1 = 55, and rows 40 to
            ' 55 are hidden.
            l_rows = .RowCount
            ' The hidden rows are not split into columns. Each is a single string-table label with
            ' the value appended directly, with no separator.
            .AddItem(StringTable.GetString2(788330), -1)
            .AddItem(StringTable.GetString2(1198664) & scIncVendStrf, -1)
            .AddItem(StringTable.GetString2(1198682) & c_pa2, -1)
            .AddItem(StringTable.GetString2(1198706) & codlet, -1)
            .AddItem(StringTable.GetString2(1198730) & totimpostaStrf, -1)
            .AddItem(StringTable.GetString2(1198754) & totivabaseStrf, -1)
            .AddItem(StringTable.GetString2(1198778) & imponibileStrf, -1)
            .AddItem(StringTable.GetString2(1198796) & imptotStrf, -1)
            .AddItem(StringTable.GetString2(1198820) & accontoStrf, -1)
            .AddItem(StringTable.GetString2(1198844) & TotDaListinoStrf, -1)
            .AddItem(StringTable.GetString2(1198868) & totaleivaetotstrf, -1)
            ' These two rows take the strings already built for fields B11 and the
            ' string-table-named field and pass them through the euro pattern.
            .AddItem(StringTable.GetString2(1198892) & myc.Format(TotaleFinaleIvato, "#,##0.00€"), -1)
            .AddItem(StringTable.GetString2(1198910) & myc.Format(desivaStr, "#,##0.00€"), -1)
            ' Both labels are always added, and only one of them carries an amount. A negative x
            ' is flipped with x * -1, so x = -15 puts 15 after the first label and leaves the
            ' second label bare. A zero or positive x puts its value after the second label
            ' instead.
            If x < 0 Then
                .AddItem(StringTable.GetString2(1198928) & myc.Format(x * -1, "#,##0.00€"), -1)
                .AddItem(StringTable.GetString2(1198952), -1)
            Else
                .AddItem(StringTable.GetString2(1198928), -1)
                .AddItem(StringTable.GetString2(1198952) & myc.Format(x, "#,##0.00€"), -1)
            End If

            ' A closing row that carries no value. It is still counted in ultimariga1, so it is
            ' hidden too.
            .AddItem(StringTable.GetString2(1198976), -1)

            ultimariga1 = .RowCount - 1

            ' Hides every row from the recorded start to the current last row. The rows remain in
            ' the grid, so anything reading the grid's contents still sees them.
            For i = l_rows To ultimariga1
                .RowHidden(i) = True
            Next
        End With


    End Sub

End Module
End Namespace
