' Builds a fixed-asset depreciation report in the flexCespiti grid from the worksheets of
' AppState.DefaultFile. BuildFixedAssetReport lists the sheet names, keeps and sorts those that
' pass a name filter, then loads each sheet into FlexTmp and turns selected rows into detail
' lines. One column is prorated by a coefficient worked out from the end date typed in
' mskFineData. Sheets are grouped by name without its last five characters, and group subtotals
' and a grand total are written when the group key changes and after the last sheet. Values carry
' between sheets in shared local variables, so the sorted order of the names decides both the
' grouping and the totals.
Imports System.Globalization
Imports AmountTools
Imports CsvSupport
Imports Formatting
Imports Reports.Export
Imports Resources2
Imports SessionState

Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds flexCespiti from scratch on each call: two title rows, two caption rows, the detail
    ''' lines, the subtotals and a grand total. Each data line is a single string whose fields are
    ''' joined by StringTable.GetString2(11550) and passed to AddItem, so the field order must match
    ''' the eight columns set up below.
    ''' </summary>
    Private Sub BuildFixedAssetReport()
        Dim NewMsg As String
        Dim Amm As Decimal, AmmTot As Decimal, AmmAmm As Decimal, AmmIva As Decimal, FondoImp As Decimal
        Dim SommaAmm As Decimal, SommaFondo As Decimal, SommaFondoEs As Decimal, SommaIva As Decimal, UltAmmAgg As Decimal, Valore As Decimal
        Dim TotImp As Decimal, TotRes As Decimal, TotAmm As Decimal, TotFondo As Decimal, TotIva As Decimal
        Dim GenImp As Decimal, GenRes As Decimal, GenAmm As Decimal, GenFondo As Decimal, GenIva As Decimal
        Dim Coeff As Decimal
        Dim tmpData As New System.DateTime
        Dim NR As Integer
        Dim aCNum As List(Of String)
        Dim NRout As Integer
        Dim UltEs As String
        Dim Ind As Integer, Riga As Integer
        Dim NUltRow As Integer, NUltCol As Integer

        Dim K As String
        Dim NDesc As String
        Dim Data As String
        Dim MovTot As Boolean
        Dim a(9000) As String
        Dim NV As Integer
        Dim Cerca As String
        Dim FineData As String
        Dim CodPrec As String
        Dim MovDato As Boolean
        Dim TotaleG As Decimal, TotaleImp As Decimal

        FineData = mskFineData.Text
        ' The end date is read by character position as dd/mm/yyyy: year from characters 7–10,
        ' month from 4–5 and day from 1–2. An empty or invalid entry falls back to
        ' AppState.CurrencySymbol, which is then parsed the same way, so it must follow the same
        ' layout.
        If FineData = "" Or IsDate(FineData) = False Then FineData = AppState.CurrencySymbol
        tmpData = New System.DateTime(Val(Mid(FineData, 7, 4)), Val(Mid(FineData, 4, 2)), Val(Mid(FineData, 1, 2)))

        ' From here on, a runtime error jumps to errExit and then resumes at the next statement,
        ' so the report keeps going. Errors in the date parsing above are not routed there.
        On Error GoTo errExit

        _reportTitle = StringTable.GetString2(367088)

        flexCespiti.RowCount = 0
        flexCespiti.FixedRows = 0
        flexCespiti.FixedCols = 0

        flexCespiti.Cols = 8

        FlexTmp.Text = flexCespiti.Text

        NV = 1
        ' ReadSheetNames returns an error text, empty on success, and fills NR with the sheet
        ' count and aCNum with the names through its by-reference arguments.
        NewMsg = ExcelExport.ReadSheetNames(AppState.DefaultFile, NR, aCNum)

        If NewMsg <> "" Then RalveTra.MsgBoxOverrides.MsgBox(NewMsg, MsgBoxStyle.Critical, StringTable.GetString2(1720)) : Exit Sub

        For Ind = 0 To NR - 1
            K = aCNum(Ind)
            ' A sheet is kept when its name differs from string 362392, ignoring case, and Val of
            ' characters 9–12 is above 1965. Shorter names give Val of an empty string, which is
            ' 0, so every kept name is longer than eight characters and the Len(...) - 5 group
            ' keys below are never negative.
            If StringTable.GetString2(362392).ToUpper <> K.ToUpper And Val(Mid(K, 9, 4)) > 1965 Then
                ' Kept names are stored from index 1, so after the loop NV is one more than their
                ' count and the main loop runs from 1 to NV - 1.
                a(NV) = K

                NV = NV + 1
            End If
        Next
        ' Grouping only compares each name with the one before it, so this sort is what places the
        ' sheets of one group next to each other and gives each group a single subtotal.
        ExportTasks.QuickSortRows(a, 0, NV - 1)

        flexCespiti.ColWidth(0) = 100
        flexCespiti.ColWidth(1) = 500
        flexCespiti.ColWidth(2) = 70
        flexCespiti.ColWidth(3) = 200
        flexCespiti.ColWidth(4) = 100
        flexCespiti.ColWidth(5) = 100
        flexCespiti.ColWidth(6) = 100
        flexCespiti.ColWidth(7) = 100

        flexCespiti.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
        flexCespiti.ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
        flexCespiti.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
        flexCespiti.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
        flexCespiti.ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
        flexCespiti.ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
        flexCespiti.ColAlignment(7) = DataGridViewContentAlignment.MiddleRight

        TotaleG = 0 : TotaleImp = 0

        NRout = 1

        flexCespiti.Font = New System.Drawing.Font(_statusMessage, _fontSize)

        ' The title starts with characters 7–10 of AppState.CurrentDateTimeText, the year position
        ' in the dd/mm/yyyy layout.
        flexCespiti.AddItem(Mid(AppState.CurrentDateTimeText, 7, 4) & StringTable.GetString2(367112) & AppState.SpacerThirty, -1)
        flexCespiti.AddItem(StringTable.GetString2(367146), -1)
        NRout = NRout + 2

        ' NUltRow is the last row, so the range from NUltRow - 1 to NUltRow covers the two title
        ' rows just added.
        NUltRow = flexCespiti.RowCount - 1 : NUltCol = flexCespiti.Cols - 1

        flexCespiti.CellFont(NUltRow - 1, 0, NUltRow, NUltCol, flexCespiti.DefaultCellStyle.Font.Size) = System.Drawing.FontStyle.Bold
        flexCespiti.CellBack(NUltRow - 1, 0, NUltRow, NUltCol) = Color.White

        flexCespiti.Font = New System.Drawing.Font(_statusMessage, _fontSize)

        With flexCespiti

            .ColDataType(2) = GetType(Double)
            .ColDataType(3) = GetType(Double)
            .ColDataType(4) = GetType(Double)
            .ColDataType(5) = GetType(Double)
            .ColDataType(6) = GetType(Double)
            .DecimalSeparator = StringTable.GetString2(584)
        End With

        flexCespiti.AddItem(StringTable.GetString2(367182), -1)
        flexCespiti.AddItem(StringTable.GetString2(367342) & Mid(AppState.CurrencyCode, 1, 5) & StringTable.GetString2(367420) & Mid(AppState.CurrencySymbol, 1, 5) & StringTable.GetString2(367462) & Mid(AppState.CurrencySymbol, 1, 5), -1)

        flexCespiti.Font = New System.Drawing.Font(_statusMessage, _fontSize)

        flexCespiti.AddItem(Space(10), -1)
        ' After the blank spacer row, RowCount - 2 is the second caption row, so the range covers
        ' both caption rows.
        NUltRow = flexCespiti.RowCount - 2
        flexCespiti.CellFont(NUltRow - 1, 0, NUltRow, flexCespiti.Cols - 1, flexCespiti.DefaultCellStyle.Font.Size) = System.Drawing.FontStyle.Bold
        flexCespiti.CellBack(NUltRow - 1, 0, NUltRow, flexCespiti.Cols - 1) = Color.LightGray

        NRout = NRout + 2

        ' Tot* hold the current group subtotal and Gen* the grand total. They are printed in the
        ' order Imp, Res, Amm, Fondo, Iva, which matches the detail fields Amm, FondoImp, AmmTot,
        ' AmmAmm, AmmIva.
        GenAmm = 0 : GenRes = 0 : GenImp = 0 : GenIva = 0 : GenFondo = 0 : TotIva = 0 : TotAmm = 0 : TotRes = 0 : TotImp = 0 : TotFondo = 0

        ' CodPrec is the previous sheet name. MovTot marks that the previous sheet had a 362598
        ' row with a zero total. MovDato marks that the current group has had a 362598 row with a
        ' nonzero total.
        CodPrec = "" : MovTot = False : MovDato = False

        For Ind = 1 To NV - 1
            K = Trim(a(Ind))

            ' Each sheet overwrites FlexTmp. A read error ends the report, keeping the rows
            ' already written.
            NewMsg = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, K, FlexTmp)

            If NewMsg <> "" Then RalveTra.MsgBoxOverrides.MsgBox(NewMsg, MsgBoxStyle.Critical, StringTable.GetString2(1720)) : Exit Sub


            Call FormatGrid(FlexTmp, False)

            ' NDesc (cell 0,5) and Cerca (cell 0,1) are taken from the sheet's first row and
            ' repeated on every detail line of that sheet.
            NDesc = FlexTmp.TextMatrix(0, 5)


            ' The first sheet, and a sheet that follows a zero-total sheet of the same group, only
            ' update CodPrec; nothing is added to the totals.
            If CodPrec = "" OrElse (MovTot = True AndAlso Mid(CodPrec, 1, Len(CodPrec) - 5) = Mid(K, 1, Len(K) - 5)) Then

                CodPrec = K
            Else

                ' Each matching row overwrites Amm, AmmTot, AmmAmm, AmmIva and FondoImp, so only
                ' the last such row of the previous sheet is added here. For example, if a sheet's
                ' two 362562 rows have Amm 100 and then 300, TotImp grows by 300 only.
                If MovTot = False Then
                    TotRes = TotRes + FondoImp
                    TotAmm = TotAmm + AmmTot
                    TotImp = TotImp + Amm
                    TotFondo = TotFondo + AmmAmm
                    TotIva = TotIva + AmmIva


                    GenAmm = GenAmm + AmmTot
                    GenRes = GenRes + FondoImp
                    GenImp = GenImp + Amm
                    GenIva = GenIva + AmmIva
                    GenFondo = GenFondo + AmmAmm
                End If
                ' The group key is the sheet name without its last 5 characters. When the key
                ' changes, the subtotal is written before the new sheet's rows. It already
                ' includes the previous sheet, added just above, unless that sheet's total was zero.
                If Mid(CodPrec, 1, Len(CodPrec) - 5) <> Mid(K, 1, Len(K) - 5) Then
                    CodPrec = K
                    flexCespiti.Font = New System.Drawing.Font(_statusMessage, _fontSize)

                    ' The subtotal label depends on MovDato: 367474 if the group had a nonzero
                    ' 362598 row, otherwise 367576. MovDato is reset only here.
                    If MovDato Then
                        flexCespiti.AddItem(StringTable.GetString2(367474) & AmountFormatter.FormatDecimal(TotImp, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotRes, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotAmm, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotFondo, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotIva, 2), -1)
                        MovDato = False
                    Else
                        flexCespiti.AddItem(StringTable.GetString2(367576) & AmountFormatter.FormatDecimal(TotImp, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotRes, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotAmm, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotFondo, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotIva, 2), -1)
                    End If
                    flexCespiti.AddItem(Space(10), -1)

                    ' RowCount - 2 is the subtotal row just above the spacer row, and it is shaded
                    ' from column 1.
                    NUltRow = flexCespiti.RowCount - 2
                    flexCespiti.CellBack(NUltRow, 1, NUltRow, flexCespiti.Cols - 1) = Color.LightGray

                    NRout = NRout + 2
                    TotAmm = 0 : TotImp = 0 : TotFondo = 0 : TotIva = 0 : TotRes = 0

                End If
            End If

            ' MovTot is cleared only after the grouping decision above has used the previous
            ' sheet's value.
            MovTot = False

            With FlexTmp
                Cerca = .TextMatrix(0, 1)

                For Riga = 0 To .RowCount - 1
                    ' For this row type the total is column 7 plus column 10, not prorated. When
                    ' it is zero, MovTot makes the next sheet skip adding this one.
                    If Trim(.TextMatrix(Riga, 1)) = StringTable.GetString2(362598) Then
                        AmmTot = Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 7)))
                        AmmTot = AmmTot + Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 10)))
                        Amm = 0
                        AmmAmm = 0
                        AmmIva = 0
                        FondoImp = 0
                        If AmmTot = 0 Then
                            MovTot = True
                        Else
                            MovDato = True
                            ' Every field except AmmTot shows zero, because they were all reset
                            ' just above.
                            UltEs = K & StringTable.GetString2(11550) & Cerca & StringTable.GetString2(11550) & NDesc & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(Amm, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(FondoImp, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AmmTot, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AmmAmm, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AmmIva, 2)
                            flexCespiti.Font = New System.Drawing.Font(_statusMessage, _fontSize)
                            flexCespiti.AddItem(UltEs, -1)
                            NRout = NRout + 1
                        End If
                    End If

                    Data = Trim(.TextMatrix(Riga, 0))
                    Coeff = 1
                    ' An empty date cell falls back to AppState.CurrencyCode. Coeff stays 1
                    ' whenever the result is not a valid date.
                    If Data = "" Then Data = AppState.CurrencyCode
                    If Data <> "" And IsDate(Data) Then
                        ' The year is string 59736 followed by characters 7–8 of the cell, so the
                        ' cell is read as dd/mm/yy. This date is used only in the comparison with
                        ' tmpData.
                        Dim tmpDataRiga As DateTime = New System.DateTime(Val(StringTable.GetString2(59736) & Mid(Data, 7, 2)), Val(Mid(Data, 4, 2)), Val(Mid(Data, 1, 2)))

                        ' A row dated after the end date gets Coeff 0, which removes its column 7
                        ' share from AmmTot.
                        If tmpDataRiga > tmpData Then
                            Coeff = 0
                        Else
                            ' Coeff depends only on tmpData, not on the row's date: it is the days
                            ' from the parsed start date to the end date, divided by the days from
                            ' that start date to 31 December, rounded to two places. For example,
                            ' 180 and 364 days give Round(180 / 364, 2) = 0.49. As a result, every
                            ' dated row on or before the end date gets the same Coeff.
                            Dim decimalFromDate2 As Date = DateTime.ParseExact(StringTable.GetString2(367618) & tmpData.Year.ToString(StringTable.GetString2(486)), StringTable.GetString2(367634), CultureInfo.InvariantCulture)
                            Dim tmpData2 As DateTime = New System.DateTime(tmpData.Year, 12, 31)
                            Dim Giorni As Integer = (tmpData2 - decimalFromDate2).TotalDays
                            Dim Giorni2 As Integer = (tmpData - decimalFromDate2).TotalDays

                            Coeff = Math.Round((Giorni2 / Giorni), 2)

                        End If
                    End If
                    If Trim(.TextMatrix(Riga, 1)) = StringTable.GetString2(362562) Then

                        Amm = Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 2)))

                        ' Worked example: column 7 = 1000, Coeff 0.49 and column 10 = 50 give
                        ' AmmTot 540. With column 11 = 2000 and column 12 = 540, AmmAmm is 2540
                        ' and FondoImp is 2000.
                        AmmTot = Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 7))) * Coeff
                        AmmTot = AmmTot + Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 10)))

                        AmmAmm = Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 11)))
                        AmmAmm = AmmAmm + Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 12)))
                        AmmIva = Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 13)))
                        FondoImp = AmmAmm - AmmTot

                        ' Valore is reused for each column in turn. The Somma* sums, TotaleG
                        ' (column 13) and TotaleImp (column 10) add up over all sheets and are
                        ' never reset per group.
                        Valore = Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 2))) * Coeff
                        SommaAmm = SommaAmm + Valore
                        Valore = Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 11)))
                        SommaFondo = SommaFondo + Valore
                        Valore = Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 12)))
                        SommaFondoEs = SommaFondoEs + Valore
                        Valore = Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 13)))
                        SommaIva = SommaIva + Valore
                        TotaleG = TotaleG + Valore
                        Valore = Formatting.AmountFormatter.ParseAmount((.TextMatrix(Riga, 10)))
                        TotaleImp = TotaleImp + Valore
                        UltAmmAgg = Valore

                        ' Detail fields, in order: sheet name, Cerca, NDesc, then Amm, FondoImp,
                        ' AmmTot, AmmAmm and AmmIva to two decimals.
                        UltEs = K & StringTable.GetString2(11550) & Cerca & StringTable.GetString2(11550) & NDesc & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(Amm, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(FondoImp, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AmmTot, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AmmAmm, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AmmIva, 2)


                        flexCespiti.Font = New System.Drawing.Font(_statusMessage, _fontSize)

                        flexCespiti.AddItem(UltEs, -1)

                        NRout = NRout + 1

                    End If

                Next
            End With
        Next

        ' Inside the loop a sheet is only added once the next sheet starts, so the last sheet is
        ' added here. Unlike the in-loop step, MovTot is not checked.
        TotIva = TotIva + AmmIva
        TotAmm = TotAmm + AmmTot
        TotRes = TotRes + FondoImp
        TotImp = TotImp + Amm
        TotFondo = TotFondo + AmmAmm

        GenAmm = GenAmm + AmmTot
        GenImp = GenImp + Amm
        GenRes = GenRes + FondoImp
        GenIva = GenIva + AmmIva
        GenFondo = GenFondo + AmmAmm


        flexCespiti.Font = New System.Drawing.Font(_statusMessage, _fontSize)

        ' The final subtotal always uses label 367658, whatever MovDato holds.
        flexCespiti.AddItem(StringTable.GetString2(367658) & AmountFormatter.FormatDecimal(TotImp, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotRes, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotAmm, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotFondo, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotIva, 2), -1)


        flexCespiti.AddItem(Space(10), -1)
        ' RowCount - 2 again points at the total row above the spacer, which is made bold and
        ' shaded from column 1.
        NUltRow = flexCespiti.RowCount - 2
        flexCespiti.CellFont(NUltRow, 1, NUltRow, flexCespiti.Cols - 1, flexCespiti.DefaultCellStyle.Font.Size) = System.Drawing.FontStyle.Bold
        flexCespiti.CellBack(NUltRow, 1, NUltRow, flexCespiti.Cols - 1) = Color.LightGray

        flexCespiti.Font = New System.Drawing.Font(_statusMessage, _fontSize)
        flexCespiti.AddItem(StringTable.GetString2(367680) & AmountFormatter.FormatDecimal(GenImp, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(GenRes, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(GenAmm, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(GenFondo, 2) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(GenIva, 2), -1)

        flexCespiti.AddItem(Space(10), -1)
        NUltRow = flexCespiti.RowCount - 2
        ' The grand total row is bold from column 0 and is not shaded.
        flexCespiti.CellFont(NUltRow, 0, NUltRow, flexCespiti.Cols - 1, flexCespiti.DefaultCellStyle.Font.Size) = System.Drawing.FontStyle.Bold

        NRout = NRout + 4

        Exit Sub


errExit:
        ' Shows the error description and number. Resume Next then carries on after the statement
        ' that failed, using whatever values the variables held at that point.
        RalveTra.MsgBoxOverrides.MsgBox(Err.Description & StringTable.GetString2(2238) & Err.Number, MsgBoxStyle.Exclamation, StringTable.GetString2(2244))

        Resume Next


    End Sub


End Class
End Namespace
