' Builds a revenue report from category rows already loaded in flexData. Rows whose code starts
' with "V" are filed by year into the flexWork grid, and current-year totals, each split into four
' parts, are added up separately for "V" and "A" rows. From flexWork it builds a per-row list for
' a quarterly spline-area chart in msChartRicavi and a per-year matrix for a column chart in
' msChartVendite. It then reads an optional semicolon-separated budget file into flexData and
' fills flexReportBudget with budget, actual and ratio figures. flexData must hold the category
' rows on entry, because the budget load replaces them.
Imports System.Windows.Forms.DataVisualization.Charting

Namespace Accounting.Statistics
    Partial Friend Class RevenueReportForm
        Inherits Form

        Private Sub BuildRevenueReport()
            ' myAnno and sAnno hold the same trimmed selected year. The bucketing below compares
            ' against myAnno and the totals compare against sAnno, so both must stay equal or the
            ' grid and the totals would disagree.
            Dim myAnno As String = Trim(cmdAnno.Text)
            Dim sAnno As String = Trim(cmdAnno.Text)

            ' Every runtime error jumps to L0, which shows the message and resumes at the next
            ' statement. A failing step therefore leaves its variables as they were, and the
            ' report carries on with them.
            On Error GoTo L0
            Dim iAnno As Integer
            Dim iCol As Integer
            Dim FlexRow As Integer

            ' Resets msChartRicavi and gives it one provisional series with fonts. The quarterly
            ' chart block further down clears all series again before drawing.
            With Me.msChartRicavi
                .Series.Clear()
                .ResetAutoValues()
                .Titles.Clear()
                Dim mySerie As New Series
                mySerie.Points.Clear()
                .Series.Add(mySerie)
                ' Adds one point with Y value 3, labelled with a string-table text followed by the
                ' selected year.
                .Series(0).Points.Add(3).AxisLabel = Resources2.StringTable.GetString2(311988) + sAnno
                .Series(0).BorderWidth = 4
                .Series(0).LabelBackColor = Color.White
                .Series(0).Font = New Drawing.Font("Arial Unicode MS", 8)
                .ChartAreas(0).AxisX.TitleFont = New Drawing.Font("Arial Unicode MS", 8)
                .ChartAreas(0).AxisY.TitleFont = New Drawing.Font("Arial Unicode MS", 8)
                .ChartAreas(0).AxisX.LabelStyle.Font = New Drawing.Font("Arial Unicode MS", 8)
                .ChartAreas(0).AxisY.LabelStyle.Font = New Drawing.Font("Arial Unicode MS", 8)
            End With

            ' myTotale and myTotaleST collect the full current-year sum of the four parts for "V"
            ' rows and "A" rows. Each is the exact sum of its own four breakdown totals declared
            ' below.
            Dim myTotale As Decimal
            Dim myTotaleST As Decimal
            Dim myTotaleVenditeTRFOR As Decimal
            Dim myTotaleVenditeTRFORST As Decimal

            ' Breakdown of myTotale into the four parts read from flexData columns 1-3, 4-6, 7-9
            ' and 10-12.
            Dim myTotaleVendite As Decimal
            Dim myTotaleVenditeST As Decimal
            Dim myTotaleVenditeTRFORSTA As Decimal
            Dim myTotaleVenditeTRFORSTB As Decimal

            ' Breakdown of myTotaleST into the same four parts, filled only from "A" rows.
            Dim myTotaleAcquistiSA As Decimal
            Dim myTotaleAcquistiSB As Decimal
            Dim myTotaleVenditeTRFORSA As Decimal
            Dim myTotaleVenditeTRFORSB As Decimal

            ' flexWork layout: column 0 holds the category code, 1 the description and 2 the year.
            ' Columns 3-6 hold the four parts for the selected year, 7-10 for one year earlier,
            ' 11-14 for two, 15-18 for three and 19-22 for four years earlier.
            Me.flexWork.Clear()
            Me.flexWork.RowCount = 0
            Me.flexWork.Cols = 25
            Me.flexWork.ColWidth(0) = 50
            Me.flexWork.ColWidth(1) = 150
            Me.flexWork.ColWidth(2) = 40
            ' Every column from index 3 onward holds an amount, so all of them get the same width
            ' and right alignment.
            For iCol = 3 To Me.flexWork.ColumCount - 1
                Me.flexWork.ColWidth(iCol) = 80
                Me.flexWork.ColAlignment(iCol) = DataGridViewContentAlignment.MiddleRight
            Next

            myTotale = 0
            myTotaleST = 0

            ' Gets one entry per flexData row, whatever its prefix. Its length is therefore the
            ' flexData row count, not the flexWork row count.
            Dim amountRows As New List(Of AmountRow)

            With Me.flexData
                ' With no data rows, flexWork stays empty and every total stays zero.
                If .RowCount - 1 >= 0 Then
                    Dim aCatName As String
                    Dim aAnno As String
                    Dim aCodice As String

                    For FlexRow = 0 To .RowCount - 1
                        ' Column 0 packs a 7-character category code and a 4-character year. For
                        ' example, "VABCDEF2023" gives aCatName "VABCDEF" and aAnno "2023" (Mid is
                        ' 1-based).
                        aCodice = .TextMatrix(FlexRow, 0)
                        aAnno = Mid(aCodice, 8, 4)
                        aCatName = Mid(aCodice, 1, 7)

                        Dim myTot As Decimal
                        Dim myTotST As Decimal

                        ' Each part is the sum of three numeric columns, floored by Int. For
                        ' example, 1234.56 + 10.50 + 0 gives 1245, and -0.5 gives -1. Text that
                        ' Val cannot read counts as 0.
                        myTot = Int(Val(.TextMatrix(FlexRow, 1)) + Val(.TextMatrix(FlexRow, 2)) + Val(.TextMatrix(FlexRow, 3)))
                        myTotST = Int(Val(.TextMatrix(FlexRow, 4)) + Val(.TextMatrix(FlexRow, 5)) + Val(.TextMatrix(FlexRow, 6)))

                        myTotaleVenditeTRFOR = Int(Val(.TextMatrix(FlexRow, 7)) + Val(.TextMatrix(FlexRow, 8)) + Val(.TextMatrix(FlexRow, 9)))
                        myTotaleVenditeTRFORST = Int(Val(.TextMatrix(FlexRow, 10)) + Val(.TextMatrix(FlexRow, 11)) + Val(.TextMatrix(FlexRow, 12)))

                        ' When _isBusy is False, the alert label is shown and only the first part
                        ' is kept; the other three parts are zeroed before any grid write or
                        ' total.
                        If _isBusy = False Then
                            Me.lblVERSIONEALERT.Visible = True
                            myTotST = 0
                            myTotaleVenditeTRFOR = 0
                            myTotaleVenditeTRFORST = 0
                        End If

                        ' Only "V" rows go into flexWork and into myTotale; "A" rows are handled
                        ' further down and never appear in flexWork.
                        If Mid(aCatName, 1, 1) = "V" Then

                            Dim iRow As Integer
                            ' Reuses the flexWork row already holding this category code. If the
                            ' search returns a negative index, a new row is appended, so each code
                            ' appears once however many years it has.
                            iRow = Me.flexWork.FindRow(aCatName, -1, 0, True, True)

                            If iRow < 0 Then
                                iRow = Me.flexWork.AddItem("0", -1)
                            End If
                            Me.flexWork.TextMatrix(iRow, 0) = aCatName
                            Me.flexWork.TextMatrix(iRow, 1) = Trim(.TextMatrix(FlexRow, 13))
                            ' Overwritten on every matching row, so the year column ends up with
                            ' the year of the last flexData row seen for that category.
                            Me.flexWork.TextMatrix(iRow, 2) = aAnno

                            ' An exact string match with the selected year goes to columns 3-6.
                            ' Otherwise Val gives a numeric offset: with myAnno "2023", a row for
                            ' "2021" is two years back and lands in columns 11-14. Years more than
                            ' four back write nothing but the code, description and year.
                            If aAnno <> myAnno Then
                                If Val(aAnno) = Val(myAnno) - 1 Then
                                    Me.flexWork.TextMatrix(iRow, 7) = Str(myTot)
                                    Me.flexWork.TextMatrix(iRow, 8) = Str(myTotST)

                                    Me.flexWork.TextMatrix(iRow, 9) = Str(myTotaleVenditeTRFOR)
                                    Me.flexWork.TextMatrix(iRow, 10) = Str(myTotaleVenditeTRFORST)
                                End If

                                If Val(aAnno) = Val(myAnno) - 2 Then
                                    Me.flexWork.TextMatrix(iRow, 11) = Str(myTot)
                                    Me.flexWork.TextMatrix(iRow, 12) = Str(myTotST)

                                    Me.flexWork.TextMatrix(iRow, 13) = Str(myTotaleVenditeTRFOR)
                                    Me.flexWork.TextMatrix(iRow, 14) = Str(myTotaleVenditeTRFORST)
                                End If

                                If Val(aAnno) = Val(myAnno) - 3 Then
                                    Me.flexWork.TextMatrix(iRow, 15) = Str(myTot)
                                    Me.flexWork.TextMatrix(iRow, 16) = Str(myTotST)

                                    Me.flexWork.TextMatrix(iRow, 17) = Str(myTotaleVenditeTRFOR)
                                    Me.flexWork.TextMatrix(iRow, 18) = Str(myTotaleVenditeTRFORST)
                                End If

                                If Val(aAnno) = Val(myAnno) - 4 Then
                                    Me.flexWork.TextMatrix(iRow, 19) = Str(myTot)
                                    Me.flexWork.TextMatrix(iRow, 20) = Str(myTotST)

                                    Me.flexWork.TextMatrix(iRow, 21) = Str(myTotaleVenditeTRFOR)
                                    Me.flexWork.TextMatrix(iRow, 22) = Str(myTotaleVenditeTRFORST)
                                End If
                            Else
                                Me.flexWork.TextMatrix(iRow, 3) = Str(myTot)
                                Me.flexWork.TextMatrix(iRow, 4) = Str(myTotST)

                                Me.flexWork.TextMatrix(iRow, 5) = Str(myTotaleVenditeTRFOR)
                                Me.flexWork.TextMatrix(iRow, 6) = Str(myTotaleVenditeTRFORST)
                            End If

                            ' Only rows of the selected year feed the totals. Each part goes to
                            ' its own breakdown total, and all four go to myTotale, keeping
                            ' myTotale equal to the sum of the four.
                            If sAnno = aAnno Then
                                myTotale += myTot + myTotST + myTotaleVenditeTRFOR + myTotaleVenditeTRFORST

                                myTotaleVendite += myTot
                                myTotaleVenditeST += myTotST

                                myTotaleVenditeTRFORSTA += myTotaleVenditeTRFOR
                                myTotaleVenditeTRFORSTB += myTotaleVenditeTRFORST
                            End If

                        End If

                        ' "A" rows of the selected year build myTotaleST and its four breakdown
                        ' totals the same way.
                        If Mid(aCatName, 1, 1) = "A" Then
                            If sAnno = aAnno Then
                                myTotaleST += myTot + myTotST + myTotaleVenditeTRFOR + myTotaleVenditeTRFORST

                                myTotaleAcquistiSA += myTot
                                myTotaleAcquistiSB += myTotST

                                myTotaleVenditeTRFORSA += myTotaleVenditeTRFOR
                                myTotaleVenditeTRFORSB += myTotaleVenditeTRFORST
                            End If
                        End If

                        ' Only the code is stored here. The amounts are filled in later from
                        ' flexWork by position.
                        Dim myCollectionItem As New AmountRow
                        With myCollectionItem
                            .Description = aCatName
                        End With
                        amountRows.Add(myCollectionItem)

                    Next

                End If

            End With

            ' NumRow is -1 when flexWork is empty. Both arrays then still get valid bounds,
            ' because VB array bounds are inclusive upper indexes.
            Dim NumRow As Integer
            NumRow = Me.flexWork.RowCount - 1

            ' arrMyStr row 0 holds the five year headers in columns 2-6. Row i (from 1) holds
            ' flexWork row i-1: a padded label in column 1 and the per-year totals in columns 2-6.
            Dim arrMyStr(NumRow + 2, 7) As Object

            ' Axis labels for the column chart, using the same 1-based row index as arrMyStr.
            Dim arrTitleTrd(NumRow + 10) As String

            Dim iMatrix As Integer
            Dim indexYz As Integer

            With Me.flexWork
                ' iMatrix starts at 1 because row 0 of arrMyStr is the header row. It ends one
                ' past the last filled row, which the column-chart loop relies on.
                iMatrix = 1
                indexYz = -1

                For FlexRow = 0 To .RowCount - 1
                    Dim myCatName As String

                    myCatName = Trim(.TextMatrix(FlexRow, 1))
                    Dim myCatNameShort As String = Trim(.TextMatrix(FlexRow, 1))
                    Dim myAnno0 As String
                    myAnno0 = Trim(.TextMatrix(FlexRow, 2))
                    arrTitleTrd(FlexRow + 1) = myCatNameShort

                    Dim obj As AmountRow
                    ' Pairs flexWork row i with amountRows entry i by position, not by category
                    ' code. Entries beyond flexWork's row count keep only the code set in the
                    ' first loop.
                    indexYz += 1
                    obj = amountRows.Item(indexYz)
                    obj.Description = myCatNameShort
                    ' Amount1-4 take the selected year's four parts (columns 3-6), and Amount5-8
                    ' take the previous year's (columns 7-10).
                    obj.Amount1 += Val(Me.flexWork.TextMatrix(FlexRow, 3))
                    obj.Amount2 += Val(Me.flexWork.TextMatrix(FlexRow, 4))
                    obj.Amount3 += Val(Me.flexWork.TextMatrix(FlexRow, 5))
                    obj.Amount4 += Val(Me.flexWork.TextMatrix(FlexRow, 6))

                    obj.Amount5 += Val(Me.flexWork.TextMatrix(FlexRow, 7))
                    obj.Amount6 += Val(Me.flexWork.TextMatrix(FlexRow, 8))
                    obj.Amount7 += Val(Me.flexWork.TextMatrix(FlexRow, 9))
                    obj.Amount8 += Val(Me.flexWork.TextMatrix(FlexRow, 10))

                    ' Negative amounts are clamped to zero, so a category can never pull a chart
                    ' point below the axis.
                    If obj.Amount1 < 0 Then obj.Amount1 = 0
                    If obj.Amount2 < 0 Then obj.Amount2 = 0
                    If obj.Amount3 < 0 Then obj.Amount3 = 0
                    If obj.Amount4 < 0 Then obj.Amount4 = 0

                    If obj.Amount5 < 0 Then obj.Amount5 = 0
                    If obj.Amount6 < 0 Then obj.Amount6 = 0
                    If obj.Amount7 < 0 Then obj.Amount7 = 0
                    If obj.Amount8 < 0 Then obj.Amount8 = 0
                    obj = Nothing

                    Dim tot As Decimal
                    Dim tot1 As Decimal
                    Dim tot2 As Decimal
                    Dim tot3 As Decimal

                    ' tot to tot4 are the sums of the four parts for the selected year and for
                    ' each of the four earlier years.
                    tot = Val(.TextMatrix(FlexRow, 3)) + Val(.TextMatrix(FlexRow, 4)) + Val(.TextMatrix(FlexRow, 5)) + Val(.TextMatrix(FlexRow, 6))
                    tot1 = Val(.TextMatrix(FlexRow, 7)) + Val(.TextMatrix(FlexRow, 8)) + Val(.TextMatrix(FlexRow, 9)) + Val(.TextMatrix(FlexRow, 10))

                    tot2 = Val(.TextMatrix(FlexRow, 11)) + Val(.TextMatrix(FlexRow, 12)) + Val(.TextMatrix(FlexRow, 13)) + Val(.TextMatrix(FlexRow, 14))
                    tot3 = Val(.TextMatrix(FlexRow, 15)) + Val(.TextMatrix(FlexRow, 16)) + Val(.TextMatrix(FlexRow, 17)) + Val(.TextMatrix(FlexRow, 18))
                    Dim tot4 As Decimal
                    tot4 = Val(.TextMatrix(FlexRow, 19)) + Val(.TextMatrix(FlexRow, 20)) + Val(.TextMatrix(FlexRow, 21)) + Val(.TextMatrix(FlexRow, 22))

                    ' With five or more work rows, labels are cut to 12 characters, otherwise to
                    ' 25. Appending ten spaces first pads short names before the cut.
                    If NumRow + 1 > 4 Then
                        arrMyStr(iMatrix, 1) = Mid(Trim(.TextMatrix(FlexRow, 1)) + Space(10), 1, 12)
                    Else
                        arrMyStr(iMatrix, 1) = Mid(Trim(.TextMatrix(FlexRow, 1)) + Space(10), 1, 25)
                    End If
                    ' Header years are rewritten on every pass but never change. With myAnno
                    ' "2023" they are "2023", "2022", "2021", "2020" and "2019".
                    arrMyStr(0, 2) = Format(Val(myAnno), "0000")
                    arrMyStr(iMatrix, 2) = tot
                    arrMyStr(0, 3) = Format(Val(myAnno) - 1, "0000")
                    arrMyStr(iMatrix, 3) = tot1
                    arrMyStr(0, 4) = Format(Val(myAnno) - 2, "0000")
                    arrMyStr(iMatrix, 4) = tot2
                    arrMyStr(0, 5) = Format(Val(myAnno) - 3, "0000")
                    arrMyStr(iMatrix, 5) = tot3
                    arrMyStr(0, 6) = Format(Val(myAnno) - 4, "0000")
                    arrMyStr(iMatrix, 6) = tot4

                    iMatrix += 1
                Next
            End With

            ' Sorts with the shared RowComparer instance. The quarterly chart below reads entries
            ' from the end of this sorted order.
            amountRows.Sort(New Comparison(Of AmountRow)(AddressOf RowComparer.Instance.Compare))

            frameRicavi.Text = "    R I C A V I 5"

            ' Rebuilds msChartRicavi as the quarterly chart: one spline-area series per chosen
            ' entry, with one point for each of Amount1-4.
            With Me.msChartRicavi
                .Series.Clear()
                .ResetAutoValues()
                .Titles.Clear()
                .Titles.Add("    Analisi trimestrale " + sAnno)

                .ChartAreas(0).AxisX.Title = "Trimestre"
                .ChartAreas(0).AxisY.Title = "Imponibile"

                .ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray
                .ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray

                Dim iSerie As Integer
                ' The array has amountRows.Count + 1 slots, because the bound is inclusive. Series
                ' index iTrd always matches amountRows index iTrd.
                Dim mySeries(amountRows.Count) As Series

                For iSerie = 0 To amountRows.Count
                    mySeries(iSerie) = New Series
                    mySeries(iSerie).Points.Clear()
                    ' Sets a string-table-named custom property on each series to a string-table
                    ' value.
                    mySeries(iSerie)(Resources2.StringTable.GetString2(312144)) = Resources2.StringTable.GetString2(312168)
                Next

                Dim maxValore As Double = 0

                Dim iQTR As Integer = 0

                Dim valoreANNO As Decimal
                Dim iTrd As Integer

                ' Walks from the last sorted entry backwards. iQTR is checked before it is
                ' incremented, so at most five entries are examined, and entries with a zero sum
                ' still use up one of those five.
                For iTrd = amountRows.Count - 1 To 0 Step -1

                    If iQTR > 4 Then
                        Exit For
                    End If

                    iQTR += 1

                    ' valoreANNO is the entry's selected-year total. Only positive totals produce
                    ' a series.
                    valoreANNO = amountRows.Item(iTrd).Amount1 + amountRows.Item(iTrd).Amount2 + amountRows.Item(iTrd).Amount3 + amountRows.Item(iTrd).Amount4

                    If valoreANNO > 0 Then

                        ' maxValore tracks the largest yearly total, not the largest single
                        ' quarter, so the axis interval below is scaled to the yearly figure.
                        If maxValore < valoreANNO Then
                            maxValore = valoreANNO
                        End If

                        mySeries(iTrd).BorderWidth = 4
                        mySeries(iTrd).Font = New Drawing.Font("Arial Unicode MS", 8)
                        mySeries(iTrd).LegendText = amountRows.Item(iTrd).Description
                        mySeries(iTrd).ChartType = SeriesChartType.SplineArea

                        Dim idx As Integer

                        ' Adds four points in quarter order, each labelled with its amount in "N"
                        ' format and with the quarter name plus the year.
                        idx = mySeries(iTrd).Points.AddY(amountRows.Item(iTrd).Amount1)
                        mySeries(iTrd).Points(idx).Label = amountRows.Item(iTrd).Amount1.ToString("N")
                        mySeries(iTrd).Points(idx).AxisLabel = "Prima trimestre " + myAnno

                        idx = mySeries(iTrd).Points.AddY(amountRows.Item(iTrd).Amount2)
                        mySeries(iTrd).Points(idx).Label = amountRows.Item(iTrd).Amount2.ToString("N")
                        mySeries(iTrd).Points(idx).AxisLabel = "Seconda trimestre " + myAnno

                        idx = mySeries(iTrd).Points.AddY(amountRows.Item(iTrd).Amount3)
                        mySeries(iTrd).Points(idx).Label = amountRows.Item(iTrd).Amount3.ToString("N")
                        mySeries(iTrd).Points(idx).AxisLabel = "Terza trimestre " + myAnno

                        idx = mySeries(iTrd).Points.AddY(amountRows.Item(iTrd).Amount4)
                        mySeries(iTrd).Points(idx).Label = amountRows.Item(iTrd).Amount4.ToString("N")
                        mySeries(iTrd).Points(idx).AxisLabel = "Quarta trimestre " + myAnno

                        .Series.Add(mySeries(iTrd))
                    End If
                Next

                ' Targets about 16 grid steps: for example, maxValore 50,000 gives 3,125, which
                ' Math.Round to thousands turns into 3,000. At 16,000 or below the quotient does
                ' not exceed 1,000 and AxisY.Interval is left unchanged.
                If maxValore > 0 Then

                    Dim interval As Integer
                    interval = maxValore / 16
                    If interval > 1000 Then
                        interval = Math.Round(interval / 1000, 0) * 1000
                        .ChartAreas(0).AxisY.Interval = interval
                    End If
                End If

            End With
            ' Largest non-negative value plotted in the column chart, used for its axis interval.
            Dim maxValoreQ4 As Double
            maxValoreQ4 = 0

            ' Rebuilds msChartVendite with one column series per year header.
            With msChartVendite
                .ResetAutoValues()
                .Titles.Clear()
                .Titles.Add("Distribuzione ricavi nel periodo ")
                .ChartAreas(0).AxisX.Title = "Periodo"
                .ChartAreas(0).AxisY.Title = "Imponibile"

                .ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray
                .ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
                .Series.Clear()

                ' Iterates arrMyStr columns 6 down to 2, adding series from four years back up to
                ' the selected year, so the selected year is drawn last.
                For iCol = 6 To 2 Step -1

                    Dim mySeries As New Series
                    mySeries.Points.Clear()

                    mySeries.ChartType = SeriesChartType.Column

                    mySeries.BorderWidth = 8
                    mySeries.Font = New Drawing.Font("Arial Unicode MS", 7)
                    ' The legend shows the year from header row 0. If flexWork was empty, that
                    ' header is Nothing, but the series is then never added because it gets no
                    ' points.
                    mySeries.LegendText = arrMyStr(0, iCol)
                    mySeries(Resources2.StringTable.GetString2(312144)) = Resources2.StringTable.GetString2(312324)

                    Dim idx As Integer
                    idx = -1

                    ' Each work row adds one point, labelled with its category description from
                    ' arrTitleTrd.
                    For iAnno = 1 To iMatrix - 1
                        If arrMyStr(iAnno, iCol) IsNot Nothing Then
                            ' The matrix holds Objects, so these comparisons are late-bound
                            ' numeric comparisons. Negative year totals are skipped, while zeros
                            ' are plotted.
                            If arrMyStr(iAnno, iCol) >= 0 Then
                                If maxValoreQ4 < arrMyStr(iAnno, iCol) Then
                                    maxValoreQ4 = arrMyStr(iAnno, iCol)
                                End If
                                idx = mySeries.Points.AddY(arrMyStr(iAnno, iCol))
                                ' The Decimal is turned into text by Str and back by Val so that
                                ' it can be formatted with "N".
                                mySeries.Points(idx).Label = Val(Str(arrMyStr(iAnno, iCol))).ToString("N")
                                mySeries.Points(idx).AxisLabel = arrTitleTrd(iAnno)
                            End If
                        End If
                    Next
                    ' A series is added only if it got at least one point. It is followed by a
                    ' hidden, legend-less single zero column that acts as a spacer between year
                    ' groups.
                    If idx >= 0 Then

                        .Series.Add(mySeries)
                        Dim mySeriesGap As New Series
                        mySeriesGap.IsVisibleInLegend = False
                        mySeriesGap.Points.Clear()
                        mySeriesGap.ChartType = SeriesChartType.Column
                        mySeriesGap.Points.AddY(0)
                        .Series.Add(mySeriesGap)
                    End If

                Next

                ' Same interval rule as the quarterly chart, based on the largest single plotted
                ' value.
                If maxValoreQ4 > 0 Then

                    Dim interval As Integer
                    interval = maxValoreQ4 / 16
                    If interval > 1000 Then
                        interval = Math.Round(interval / 1000, 0) * 1000
                        .ChartAreas(0).AxisY.Interval = interval
                    End If
                End If

                .ChartAreas(0).AxisX.IsMarginVisible = False
                .ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
                .ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray
                .ChartAreas(0).AxisX.MajorGrid.Enabled = False

                ' Guarded because no series is added when every year total is negative or flexWork
                ' is empty.
                If .Series.Count > 0 Then
                    .Series(0).LabelBackColor = Drawing.Color.White
                End If

                .ChartAreas(0).AxisX.TitleFont = New Drawing.Font("Arial Unicode MS", 8)
                .ChartAreas(0).AxisY.TitleFont = New Drawing.Font("Arial Unicode MS", 8)
                .ChartAreas(0).AxisX.LabelStyle.Font = New Drawing.Font("Arial Unicode MS", 8)
                .ChartAreas(0).AxisY.LabelStyle.Font = New Drawing.Font("Arial Unicode MS", 8)

            End With

            ' Both labels show the selected-year full totals: the "V" sum in lblRicavi and the "A"
            ' sum in lblCosti.
            lblRicavi.Text = myTotale.ToString("N")
            lblCosti.Text = myTotaleST.ToString("N")

            Dim numAnno As Integer
            Dim numAnnoLast As Integer
            ' These counts take their year from SessionState.AppState.ClientNote rather than the
            ' combo box. The previous year is formatted with a string-table pattern before it is
            ' passed in.
            numAnnoLast = CountRecordsForYear((Val(SessionState.AppState.ClientNote) - 1).ToString(Resources2.StringTable.GetString2(498)))
            numAnno = CountRecordsForYear(SessionState.AppState.ClientNote)
            lblNumFattureVendita.Text = numAnno.ToString("N")

            Dim Differenza As Integer
            ' Assigning the Decimal difference to an Integer rounds it. A difference outside the
            ' Integer range raises an error, which the handler reports, leaving Differenza at 0.
            Differenza = myTotale - myTotaleST
            lblDifferenza.Text = Differenza.ToString("N")

            Dim fontSize As Integer
            fontSize = 9

            Dim mytot21_, mytot22_, mytot23_, mytot24_, mytot25_ As Decimal
            Dim mytot31_, mytot32_, mytot33_, mytot34_, mytot35_ As Decimal

            ' Resets flexReportBudget to four columns with no headers, and fixes font, widths,
            ' right alignment, editing and selection behaviour before any rows are added.
            With flexReportBudget
                .DefaultCellStyle.Font = New Font("Arial Unicode MS", fontSize, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font("Arial Unicode MS", fontSize)
                .RowHeadersDefaultCellStyle.Font = New Font("Arial Unicode MS", fontSize)

                .AlternatingRowsDefaultCellStyle = .DefaultCellStyle
                .GridColor = Color.LightGray
                .SetGridStyle = 3

                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditProgrammatically

                .ExtendLastCol = False
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .ColumnCount = 4
                .RowCount = 0

                .BorderStyle = BorderStyle.FixedSingle
                .ScrollBars = ScrollBars.Both

                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AutoSize = False

                .RowCount = 0
                .Cols = 4
                .ColWidth(0) = 70
                .ColWidth(1) = 100
                .ColWidth(2) = 100
                .ColWidth(3) = 100

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight

                ' Clear and ClearMergeCells run after the layout is set, so the rows added below
                ' start from an empty, unmerged grid.
                .Clear()

                .ClearMergeCells(-1)
                .AllowUserToOrderColumns = False

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True

                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 24

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                For Each myColumn As DataGridViewColumn In .Columns
                    myColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                .OnEnterGoNextCol = True

                Dim cbFontSizeBEST As Integer
                cbFontSizeBEST = 8

                ' Builds 16 fixed rows. Row 0 is a heading; rows 1, 6 and 11 are bold section
                ' rows. Each section row is followed by four rows of the selected year plus the
                ' four string-table suffixes. Values are written later to rows 1-15 by index, so
                ' this order must not change.
                .AddItem(Resources2.StringTable.GetString2(312334), -1)
                .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, cbFontSizeBEST) = FontStyle.Bold

                .AddItem("Consuntivo 3 anni" + vbTab, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, cbFontSizeBEST) = FontStyle.Bold

                .AddItem(sAnno + Resources2.StringTable.GetString2(312404), -1)
                .AddItem(sAnno + Resources2.StringTable.GetString2(312414), -1)
                .AddItem(sAnno + Resources2.StringTable.GetString2(312424), -1)
                .AddItem(sAnno + Resources2.StringTable.GetString2(312434), -1)

                .AddItem(Resources2.StringTable.GetString2(309836), -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, cbFontSizeBEST) = FontStyle.Bold

                .AddItem(sAnno + Resources2.StringTable.GetString2(312404), -1)
                .AddItem(sAnno + Resources2.StringTable.GetString2(312414), -1)
                .AddItem(sAnno + Resources2.StringTable.GetString2(312424), -1)
                .AddItem(sAnno + Resources2.StringTable.GetString2(312434), -1)

                .AddItem("Da proiettare", -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, cbFontSizeBEST) = FontStyle.Bold

                .AddItem(sAnno + Resources2.StringTable.GetString2(312404), -1)
                .AddItem(sAnno + Resources2.StringTable.GetString2(312414), -1)
                .AddItem(sAnno + Resources2.StringTable.GetString2(312424), -1)
                .AddItem(sAnno + Resources2.StringTable.GetString2(312434), -1)

                ' When Dir finds no file at _budgetFilePath, all ten budget figures are zero.
                ' Every ratio below then falls back to 1.
                If Dir(_budgetFilePath) = "" Then
                    mytot21_ = 0
                    mytot31_ = 0
                    mytot22_ = 0
                    mytot23_ = 0
                    mytot24_ = 0
                    mytot25_ = 0
                    mytot32_ = 0
                    mytot33_ = 0
                    mytot34_ = 0
                    mytot35_ = 0
                Else

                    ' Reuses flexData for the budget file. The category rows read in the first
                    ' loop are gone after this, so a later rebuild needs flexData reloaded first.
                    flexData.Clear()
                    CsvSupport.ExcelExport.LoadFileIntoGrid(_budgetFilePath, flexData, True, ";"c)

                    Dim sValue As String
                    ' Budget file rows 0-4 (column 1) give the budget for myTotale and its four
                    ' breakdown totals, and rows 5-9 give the budget for myTotaleST and its four.
                    ' Each value passes through RemoveDecimalSeparator before Val parses it.
                    sValue = flexData.TextMatrix(0, 1)
                    mytot21_ = Val(Formatting.AmountFormatter.RemoveDecimalSeparator(sValue))
                    sValue = flexData.TextMatrix(1, 1)
                    mytot22_ = Val(Formatting.AmountFormatter.RemoveDecimalSeparator(sValue))
                    sValue = flexData.TextMatrix(2, 1)
                    mytot23_ = Val(Formatting.AmountFormatter.RemoveDecimalSeparator(sValue))
                    sValue = flexData.TextMatrix(3, 1)
                    mytot24_ = Val(Formatting.AmountFormatter.RemoveDecimalSeparator(sValue))
                    sValue = flexData.TextMatrix(4, 1)
                    mytot25_ = Val(Formatting.AmountFormatter.RemoveDecimalSeparator(sValue))
                    sValue = flexData.TextMatrix(5, 1)
                    mytot31_ = Val(Formatting.AmountFormatter.RemoveDecimalSeparator(sValue))
                    sValue = flexData.TextMatrix(6, 1)
                    mytot32_ = Val(Formatting.AmountFormatter.RemoveDecimalSeparator(sValue))
                    sValue = flexData.TextMatrix(7, 1)
                    mytot33_ = Val(Formatting.AmountFormatter.RemoveDecimalSeparator(sValue))
                    sValue = flexData.TextMatrix(8, 1)
                    mytot34_ = Val(Formatting.AmountFormatter.RemoveDecimalSeparator(sValue))
                    sValue = flexData.TextMatrix(9, 1)
                    mytot35_ = Val(Formatting.AmountFormatter.RemoveDecimalSeparator(sValue))
                End If

                Dim tot21, tot22, tot23, tot24, tot25 As Decimal
                Dim tot31, tot32, tot33, tot34, tot35 As Decimal
                ' Actual differences between "V" and "A" totals, in the same order as the section
                ' rows. tot21 equals the sum of tot22 to tot25.
                tot21 = myTotale - myTotaleST
                tot22 = myTotaleVendite - myTotaleAcquistiSA
                tot23 = myTotaleVenditeST - myTotaleAcquistiSB
                tot24 = myTotaleVenditeTRFORSTA - myTotaleVenditeTRFORSA
                tot25 = myTotaleVenditeTRFORSTB - myTotaleVenditeTRFORSB

                ' The same differences computed from the budget figures.
                tot31 = mytot21_ - mytot31_
                tot32 = mytot22_ - mytot32_
                tot33 = mytot23_ - mytot33_
                tot34 = mytot24_ - mytot34_
                tot35 = mytot25_ - mytot35_

                Dim tot21_, tot22_, tot23_, tot24_, tot25_ As Decimal
                Dim tot31_, tot32_, tot33_, tot34_, tot35_ As Decimal
                Dim tot41_, tot42_, tot43_, tot44_, tot45_ As Decimal

                ' Each ratio divides an actual total by its budget. A zero budget gives 1 instead
                ' of dividing by zero. For example, an actual myTotale of 120,000 against a budget
                ' of 100,000 gives 1.2.
                If mytot21_ = 0 Then
                    tot21_ = 1
                Else
                    tot21_ = myTotale / mytot21_
                End If

                If mytot31_ = 0 Then
                    tot31_ = 1
                Else
                    tot31_ = myTotaleST / mytot31_
                End If

                If mytot22_ = 0 Then
                    tot22_ = 1
                Else
                    tot22_ = myTotaleVendite / mytot22_
                End If

                If mytot23_ = 0 Then
                    tot23_ = 1
                Else
                    tot23_ = myTotaleVenditeST / mytot23_
                End If

                If mytot24_ = 0 Then
                    tot24_ = 1
                Else
                    tot24_ = myTotaleVenditeTRFORSTA / mytot24_
                End If

                If mytot25_ = 0 Then
                    tot25_ = 1
                Else
                    tot25_ = myTotaleVenditeTRFORSTB / mytot25_
                End If

                If mytot32_ = 0 Then
                    tot32_ = 1
                Else
                    tot32_ = myTotaleAcquistiSA / mytot32_
                End If

                If mytot33_ = 0 Then
                    tot33_ = 1
                Else
                    tot33_ = myTotaleAcquistiSB / mytot33_
                End If

                If mytot34_ = 0 Then
                    tot34_ = 1
                Else
                    tot34_ = myTotaleVenditeTRFORSA / mytot34_
                End If

                If mytot35_ = 0 Then
                    tot35_ = 1
                Else
                    tot35_ = myTotaleVenditeTRFORSB / mytot35_
                End If

                ' Ratio of the actual difference to the budget difference. It also falls back to 1
                ' when the budget difference is zero, including when both budget figures are
                ' equal.
                If tot31 = 0 Then
                    tot41_ = 1
                Else
                    tot41_ = tot21 / tot31
                End If

                If tot32 = 0 Then
                    tot42_ = 1
                Else
                    tot42_ = tot22 / tot32
                End If

                If tot33 = 0 Then
                    tot43_ = 1
                Else
                    tot43_ = tot23 / tot33
                End If

                If tot34 = 0 Then
                    tot44_ = 1
                Else
                    tot44_ = tot24 / tot34
                End If

                If tot35 = 0 Then
                    tot45_ = 1
                Else
                    tot45_ = tot25 / tot35
                End If

                ' Column 1 shows the budget figures. Section rows 1, 6 and 11 are re-bolded here
                ' at the grid's default font size, replacing the size-8 bold set when the rows
                ' were added.
                .TextMatrix(1, 1) = mytot21_.ToString("N")
                .CellFont(1, 0, 1, .Cols - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold

                .TextMatrix(2, 1) = mytot22_.ToString("N")
                .TextMatrix(3, 1) = mytot23_.ToString("N")
                .TextMatrix(4, 1) = mytot24_.ToString("N")
                .TextMatrix(5, 1) = mytot25_.ToString("N")
                .TextMatrix(6, 1) = mytot31_.ToString("N")

                .CellFont(6, 0, 6, .Cols - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold

                .TextMatrix(7, 1) = mytot32_.ToString("N")
                .TextMatrix(8, 1) = mytot33_.ToString("N")
                .TextMatrix(9, 1) = mytot34_.ToString("N")
                .TextMatrix(10, 1) = mytot35_.ToString("N")

                ' The budget differences are recomputed inline here, with the same values as tot31
                ' to tot35.
                .TextMatrix(11, 1) = (mytot21_ - mytot31_).ToString("N")
                .CellFont(11, 0, 11, .Cols - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold

                .TextMatrix(12, 1) = (mytot22_ - mytot32_).ToString("N")
                .TextMatrix(13, 1) = (mytot23_ - mytot33_).ToString("N")
                .TextMatrix(14, 1) = (mytot24_ - mytot34_).ToString("N")
                .TextMatrix(15, 1) = (mytot25_ - mytot35_).ToString("N")

                ' Column 2 shows actuals in the same row order as column 1, so each row compares
                ' budget and actual for the same total.
                .TextMatrix(1, 2) = myTotale.ToString("N")
                .TextMatrix(2, 2) = myTotaleVendite.ToString("N")
                .TextMatrix(3, 2) = myTotaleVenditeST.ToString("N")
                .TextMatrix(4, 2) = myTotaleVenditeTRFORSTA.ToString("N")
                .TextMatrix(5, 2) = myTotaleVenditeTRFORSTB.ToString("N")

                .TextMatrix(6, 2) = myTotaleST.ToString("N")
                .TextMatrix(7, 2) = myTotaleAcquistiSA.ToString("N")
                .TextMatrix(8, 2) = myTotaleAcquistiSB.ToString("N")
                .TextMatrix(9, 2) = myTotaleVenditeTRFORSA.ToString("N")
                .TextMatrix(10, 2) = myTotaleVenditeTRFORSB.ToString("N")

                .TextMatrix(11, 2) = tot21.ToString("N")
                .TextMatrix(12, 2) = tot22.ToString("N")
                .TextMatrix(13, 2) = tot23.ToString("N")
                .TextMatrix(14, 2) = tot24.ToString("N")
                .TextMatrix(15, 2) = tot25.ToString("N")

                ' The ratio column is rendered with DateFormatter.Format using the pattern
                ' "###.##".
                Dim oSimulatore As New QuickMastro.DateFormatter

                .TextMatrix(1, 3) = oSimulatore.Format(tot21_, "###.##")
                .TextMatrix(2, 3) = oSimulatore.Format(tot22_, "###.##")
                .TextMatrix(3, 3) = oSimulatore.Format(tot23_, "###.##")
                .TextMatrix(4, 3) = oSimulatore.Format(tot24_, "###.##")
                .TextMatrix(5, 3) = oSimulatore.Format(tot25_, "###.##")

                .TextMatrix(6, 3) = oSimulatore.Format(tot31_, "###.##")
                .TextMatrix(7, 3) = oSimulatore.Format(tot32_, "###.##")
                .TextMatrix(8, 3) = oSimulatore.Format(tot33_, "###.##")
                .TextMatrix(9, 3) = oSimulatore.Format(tot34_, "###.##")
                .TextMatrix(10, 3) = oSimulatore.Format(tot35_, "###.##")

                .TextMatrix(11, 3) = oSimulatore.Format(tot41_, "###.##")
                .TextMatrix(12, 3) = oSimulatore.Format(tot42_, "###.##")
                .TextMatrix(13, 3) = oSimulatore.Format(tot43_, "###.##")
                .TextMatrix(14, 3) = oSimulatore.Format(tot44_, "###.##")
                .TextMatrix(15, 3) = oSimulatore.Format(tot45_, "###.##")

            End With

            ' Leaves before the handler label so a successful run does not fall into the error
            ' message.
            Exit Sub
L0:
            ' Reports the error text with an exclamation icon and a string-table title.
            QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, vbExclamation, Resources2.StringTable.GetString2(1720))
            ' Continues with the statement after the one that failed, so one bad cell or
            ' conversion does not stop the rest of the report from being built.
            Resume Next
        End Sub

    End Class
End Namespace
