' Builds a statement grid with six amount columns and a grid of derived indicators from account
' amounts. GenerateReport drives the run. It loads code-to-row mappings from two tables read
' through Apollo.ApolloAPI, sums the source grid into column 1 and up to five per-year table files
' into columns 2 to 6, and calls ComputeSubtotals to fill the total rows. It then writes the
' statement grid using the labels from FillAccountTemplate and finally calls FillIndicatorsGrid.
' The module-level yearAvailable flags and colour fields are shared state: GenerateReport sets the
' flags and resets two colours, and FillIndicatorsGrid reads the flags and overwrites all four
' colours.
Imports Activation
Imports AmountTools
Imports Data
Imports Resources2
Imports SessionState
Imports UC_FLEXGRID

Namespace FinancialReports
Module ReportBuilder
    ''' <summary>
    ''' Availability flag per amount column, indexed 1 to 6 to match the second index of the totals
    ''' array. GenerateReport writes these and FillIndicatorsGrid reads them to hide columns, so
    ''' they keep their values between calls.
    ''' </summary>
    Dim yearAvailable(6) As Boolean
    ''' <summary>
    ''' The colour fields are shared by both grid writers. GenerateReport resets only headerColor
    ''' and negativeColor at its start. positiveColor and neutralColor are read only in
    ''' FillIndicatorsGrid, after it has assigned them, so their initial values here are never
    ''' shown.
    ''' </summary>
    Dim neutralColor As System.Drawing.Color = Color.Yellow
    Dim positiveColor As System.Drawing.Color = Color.DarkGreen
    Dim negativeColor As System.Drawing.Color = Color.Maroon
    ''' <summary>
    ''' Overwritten with a different shade inside FillIndicatorsGrid; GenerateReport puts this value
    ''' back at the start of each run so the statement grid always uses it.
    ''' </summary>
    Dim headerColor As System.Drawing.Color = Color.FromArgb(10, 55, 105)

    ''' <summary>
    ''' Fills a rows-by-3 string array with the fixed row layout of the statement and returns the
    ''' last layout row, 115. Column 1 gets a marker text on selected rows, column 2 gets the row
    ''' label, and column 3 is only cleared. Row numbers here are the same row numbers
    ''' ComputeSubtotals and GenerateReport use for amounts, so moving a label means moving the
    ''' matching sums too.
    ''' </summary>
    Public Function FillAccountTemplate(ByRef rows As Object) As Integer
        Dim c As Integer

        ' Rows 1 to 300 are blanked first so rows with no label end up empty rather than Nothing.
        ' GenerateReport hides a statement row when its label is blank. The caller's array must
        ' have at least 300 rows and 3 columns; GenerateReport passes one sized 700 by 3.
        For c = 1 To 300
            rows(c, 1) = ""
            rows(c, 2) = ""
            rows(c, 3) = ""
        Next

        ' Marker texts in column 1 are written to the statement grid unchanged. Several rows share
        ' the same entry.
        rows(1, 1) = StringTable.GetString2(1135016)
        rows(11, 1) = StringTable.GetString2(1135024)
        rows(24, 1) = StringTable.GetString2(1135032)
        rows(36, 1) = StringTable.GetString2(1135024)
        rows(42, 1) = StringTable.GetString2(1135032)
        rows(59, 1) = StringTable.GetString2(1135016)
        rows(62, 1) = StringTable.GetString2(88796)
        rows(64, 1) = StringTable.GetString2(1135040)
        rows(67, 1) = StringTable.GetString2(1135054)
        rows(70, 1) = StringTable.GetString2(1135024)
        rows(71, 1) = StringTable.GetString2(1135064)
        rows(72, 1) = StringTable.GetString2(1135064)
        rows(73, 1) = StringTable.GetString2(1135064)
        rows(79, 1) = StringTable.GetString2(1135032)
        rows(80, 1) = StringTable.GetString2(1135064)
        rows(81, 1) = StringTable.GetString2(1135064)
        rows(86, 1) = StringTable.GetString2(1135064)
        rows(87, 1) = StringTable.GetString2(1135064)
        rows(93, 1) = StringTable.GetString2(1135074)
        rows(95, 1) = StringTable.GetString2(1135054)
        rows(96, 1) = StringTable.GetString2(1135064)
        rows(101, 1) = StringTable.GetString2(1135082)
        rows(103, 1) = StringTable.GetString2(1135054)
        rows(104, 1) = StringTable.GetString2(1135064)
        rows(105, 1) = StringTable.GetString2(1135054)
        rows(106, 1) = StringTable.GetString2(1135064)
        rows(111, 1) = StringTable.GetString2(1135090)

        ' Five leading spaces indent the detail rows under a heading. Headings and computed total
        ' rows, such as 11, 19 and 50, are written without the indent.
        Dim sp As String = Space(5)
        rows(1, 2) = StringTable.GetString2(1135098)
        rows(3, 2) = sp + StringTable.GetString2(1135148)
        rows(5, 2) = sp + StringTable.GetString2(1135208)
        rows(7, 2) = sp + StringTable.GetString2(1135264)
        rows(9, 2) = sp + StringTable.GetString2(1135324)
        rows(11, 2) = StringTable.GetString2(1135384)
        rows(13, 2) = sp + StringTable.GetString2(1135442)
        rows(15, 2) = sp + StringTable.GetString2(1135464)
        rows(17, 2) = sp + StringTable.GetString2(1135506)
        rows(19, 2) = StringTable.GetString2(1135548)
        ' Rows 20 and 55 get entry 296202. GenerateReport detects labels containing that entry and
        ' replaces the label and any zero amounts on those rows with entry 480.
        rows(20, 2) = StringTable.GetString2(296202)
        rows(21, 2) = StringTable.GetString2(1135584)
        rows(22, 2) = StringTable.GetString2(1135598)
        rows(24, 2) = StringTable.GetString2(1135598)
        rows(26, 2) = sp + StringTable.GetString2(1135630)
        rows(28, 2) = sp + StringTable.GetString2(1135650)
        rows(30, 2) = sp + StringTable.GetString2(1135708)
        rows(32, 2) = sp + StringTable.GetString2(1135748)
        rows(34, 2) = sp + StringTable.GetString2(702256)
        rows(36, 2) = StringTable.GetString2(1135778)
        rows(38, 2) = sp + StringTable.GetString2(1135826)
        rows(40, 2) = sp + StringTable.GetString2(1135856)
        rows(42, 2) = StringTable.GetString2(1135928)
        rows(44, 2) = sp + StringTable.GetString2(1135970)
        rows(46, 2) = sp + StringTable.GetString2(1136024)
        rows(48, 2) = sp + StringTable.GetString2(1136064)
        rows(50, 2) = StringTable.GetString2(1136096)
        rows(51, 2) = StringTable.GetString2(1136134)
        rows(55, 2) = StringTable.GetString2(296202)
        rows(56, 2) = StringTable.GetString2(736804)
        rows(57, 2) = StringTable.GetString2(1136190)
        rows(59, 2) = StringTable.GetString2(1136228)
        rows(62, 2) = sp + StringTable.GetString2(1136320)
        rows(64, 2) = sp + StringTable.GetString2(1136404)
        rows(65, 2) = sp + StringTable.GetString2(1136466)
        rows(66, 2) = sp + StringTable.GetString2(1136544)
        rows(67, 2) = sp + StringTable.GetString2(1136594)
        rows(70, 2) = StringTable.GetString2(1136670)
        rows(71, 2) = sp + StringTable.GetString2(1136724)
        rows(72, 2) = sp + StringTable.GetString2(1136766)
        rows(73, 2) = sp + StringTable.GetString2(1136808)
        rows(76, 2) = StringTable.GetString2(1136858)
        rows(79, 2) = StringTable.GetString2(1136892)
        rows(80, 2) = sp + StringTable.GetString2(1136948)
        rows(81, 2) = sp + StringTable.GetString2(1136996)
        rows(84, 2) = StringTable.GetString2(1137050)
        rows(86, 2) = sp + StringTable.GetString2(1137100)
        rows(87, 2) = sp + StringTable.GetString2(1137158)
        rows(91, 2) = StringTable.GetString2(1137218)
        rows(93, 2) = StringTable.GetString2(1137260)
        rows(95, 2) = sp + StringTable.GetString2(1137304)
        rows(96, 2) = sp + StringTable.GetString2(1137346)
        rows(99, 2) = StringTable.GetString2(1137382)
        rows(101, 2) = StringTable.GetString2(1137454)
        rows(103, 2) = sp + StringTable.GetString2(1137502)
        rows(104, 2) = sp + StringTable.GetString2(836824)
        rows(105, 2) = sp + StringTable.GetString2(1137532)
        rows(106, 2) = sp + StringTable.GetString2(1137578)
        rows(108, 2) = StringTable.GetString2(1137618)
        rows(111, 2) = StringTable.GetString2(1137680)
        rows(113, 2) = sp + StringTable.GetString2(1137730)
        rows(115, 2) = StringTable.GetString2(1137778)

        ' The count matches the 1 To 115 loop in GenerateReport that copies template rows into the
        ' grid.
        FillAccountTemplate = 115
    End Function

    ''' <summary>
    ''' Fills the total rows of a totals array, rows by columns 1 to 6, in place from its detail
    ''' rows, and returns an empty string. Each total row is added onto, or assigned from, rows that
    ''' must already be final, so the order below is required. For example, row 51 needs row 50, and
    ''' row 50 needs rows 36 and 42.
    ''' </summary>
    Public Function ComputeSubtotals(ByRef a(,) As Double) As String
        ' When LicenseChecks.IsFieldEditable returns False for this entry, every amount in rows 1
        ' to 125 is zeroed before summing, so every total below comes out zero as well.
        If Not LicenseChecks.IsFieldEditable(StringTable.GetString2(1137832), True) Then
            Dim i As Integer
            For i = 1 To 125
                a(i, 1) = 0
                a(i, 2) = 0
                a(i, 3) = 0
                a(i, 4) = 0
                a(i, 5) = 0
                a(i, 6) = 0
            Next
        End If
        Dim x As Integer
        Dim z, y, X1, s1, p, o6 As Double
        ' Rows 2 to 10 are added onto row 1 with +=, so any amount the mapping already placed
        ' directly on row 1 stays in the total. Calling this method twice on the same array would
        ' add the details a second time. The same holds for rows 11, 24, 36, 42, 59, 70, 79, 93
        ' and 101.
        For x = 2 To 10
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            a(1, 1) += z : a(1, 2) += y : a(1, 3) += X1 : a(1, 4) += s1 : a(1, 5) += p : a(1, 6) += o6
        Next
        For x = 12 To 18
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            a(11, 1) += z : a(11, 2) += y : a(11, 3) += X1 : a(11, 4) += s1 : a(11, 5) += p : a(11, 6) += o6
        Next
        ' Row 19 is assigned, not accumulated, so it always equals row 1 plus row 11 after both
        ' loops above.
        a(19, 1) = a(1, 1) + a(11, 1)
        a(19, 2) = a(1, 2) + a(11, 2)
        a(19, 3) = a(1, 3) + a(11, 3)
        a(19, 4) = a(1, 4) + a(11, 4)
        a(19, 5) = a(1, 5) + a(11, 5)
        a(19, 6) = a(1, 6) + a(11, 6)
        For x = 25 To 35
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            a(24, 1) += z : a(24, 2) += y : a(24, 3) += X1 : a(24, 4) += s1 : a(24, 5) += p : a(24, 6) += o6
        Next
        For x = 37 To 41
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            a(36, 1) += z : a(36, 2) += y : a(36, 3) += X1 : a(36, 4) += s1 : a(36, 5) += p : a(36, 6) += o6
        Next
        For x = 43 To 49
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            a(42, 1) += z : a(42, 2) += y : a(42, 3) += X1 : a(42, 4) += s1 : a(42, 5) += p : a(42, 6) += o6
        Next
        ' Row 50 combines rows 36 and 42, and row 51 adds row 24 to that. Both rows depend on the
        ' three loops above having finished.
        a(50, 1) = a(36, 1) + a(42, 1)
        a(50, 2) = a(36, 2) + a(42, 2)
        a(50, 3) = a(36, 3) + a(42, 3)
        a(50, 4) = a(36, 4) + a(42, 4)
        a(50, 5) = a(36, 5) + a(42, 5)
        a(50, 6) = a(36, 6) + a(42, 6)
        a(51, 1) = a(50, 1) + a(24, 1)
        a(51, 2) = a(50, 2) + a(24, 2)
        a(51, 3) = a(50, 3) + a(24, 3)
        a(51, 4) = a(50, 4) + a(24, 4)
        a(51, 5) = a(50, 5) + a(24, 5)
        a(51, 6) = a(50, 6) + a(24, 6)
        ' Row 60 is inside this range, so it counts toward row 59 while also being styled as a
        ' heading row in GenerateReport.
        For x = 60 To 69
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            a(59, 1) += z : a(59, 2) += y : a(59, 3) += X1 : a(59, 4) += s1 : a(59, 5) += p : a(59, 6) += o6
        Next
        For x = 71 To 75
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            a(70, 1) += z : a(70, 2) += y : a(70, 3) += X1 : a(70, 4) += s1 : a(70, 5) += p : a(70, 6) += o6
        Next
        ' Rows from here on form a chain where each result is the previous one minus a group. For
        ' example, with rows 60 to 69 summing to 1000 and rows 71 to 75 summing to 400 in a
        ' column, row 76 becomes 600. If rows 80 to 83 sum to 100, row 84 is 500.
        a(76, 1) = a(59, 1) - a(70, 1)
        a(76, 2) = a(59, 2) - a(70, 2)
        a(76, 3) = a(59, 3) - a(70, 3)
        a(76, 4) = a(59, 4) - a(70, 4)
        a(76, 5) = a(59, 5) - a(70, 5)
        a(76, 6) = a(59, 6) - a(70, 6)
        For x = 80 To 83
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            a(79, 1) += z : a(79, 2) += y : a(79, 3) += X1 : a(79, 4) += s1 : a(79, 5) += p : a(79, 6) += o6
        Next
        a(84, 1) = a(76, 1) - a(79, 1)
        a(84, 2) = a(76, 2) - a(79, 2)
        a(84, 3) = a(76, 3) - a(79, 3)
        a(84, 4) = a(76, 4) - a(79, 4)
        a(84, 5) = a(76, 5) - a(79, 5)
        a(84, 6) = a(76, 6) - a(79, 6)
        ' These locals collect the rows 85 to 90 sums without writing them into any row, so no
        ' grid row shows that group total. o7 holds the running sum for column 6 because o6 is
        ' reused as that column's per-row value.
        Dim o1, o2, o3, o4, o5, o7 As Double
        o1 = 0 : o2 = 0 : o3 = 0 : o4 = 0 : o5 = 0 : o7 = 0
        For x = 85 To 90
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            o1 += z : o2 += y : o3 += X1 : o4 += s1 : o5 += p : o7 += o6
        Next
        ' Continuing the example above, rows 85 to 90 summing to 50 give row 91 = 500 - 50 = 450.
        a(91, 1) = a(84, 1) - o1
        a(91, 2) = a(84, 2) - o2
        a(91, 3) = a(84, 3) - o3
        a(91, 4) = a(84, 4) - o4
        a(91, 5) = a(84, 5) - o5
        a(91, 6) = a(84, 6) - o7
        ' Row 93 is a signed sum. Row 95 is subtracted and rows 94, 96 and 97 are added. For
        ' example, 30, 10, 5 and 0 give 30 - 10 + 5 + 0 = 25, and row 99 is then 450 - 25 = 425.
        For x = 94 To 97
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            If x = 95 Then
                a(93, 1) -= z : a(93, 2) -= y : a(93, 3) -= X1 : a(93, 4) -= s1 : a(93, 5) -= p : a(93, 6) -= o6
            Else
                a(93, 1) += z : a(93, 2) += y : a(93, 3) += X1 : a(93, 4) += s1 : a(93, 5) += p : a(93, 6) += o6
            End If
        Next
        a(99, 1) = a(91, 1) - a(93, 1)
        a(99, 2) = a(91, 2) - a(93, 2)
        a(99, 3) = a(91, 3) - a(93, 3)
        a(99, 4) = a(91, 4) - a(93, 4)
        a(99, 5) = a(91, 5) - a(93, 5)
        a(99, 6) = a(91, 6) - a(93, 6)
        ' Rows 103 and 105 enter row 101 with a minus sign and rows 102, 104, 106 and 107 with a
        ' plus sign. Row 108 is row 99 minus this result.
        For x = 102 To 107
            z = a(x, 1) : y = a(x, 2) : X1 = a(x, 3) : s1 = a(x, 4) : p = a(x, 5) : o6 = a(x, 6)
            If x = 103 Or x = 105 Then
                a(101, 1) -= z : a(101, 2) -= y : a(101, 3) -= X1 : a(101, 4) -= s1 : a(101, 5) -= p : a(101, 6) -= o6
            Else
                a(101, 1) += z : a(101, 2) += y : a(101, 3) += X1 : a(101, 4) += s1 : a(101, 5) += p : a(101, 6) += o6
            End If
        Next
        a(108, 1) = a(99, 1) - a(101, 1)
        a(108, 2) = a(99, 2) - a(101, 2)
        a(108, 3) = a(99, 3) - a(101, 3)
        a(108, 4) = a(99, 4) - a(101, 4)
        a(108, 5) = a(99, 5) - a(101, 5)
        a(108, 6) = a(99, 6) - a(101, 6)

        ' The return value carries nothing; callers rely only on the array being updated in place.
        ComputeSubtotals = ""
    End Function

    ''' <summary>
    ''' Builds the statement grid and the indicators grid from the source grid, the two mapping
    ''' tables and the per-year table files, then returns 1. reportKind selects which leading
    ''' characters of an account code are taken from the first mapping table and from pass 1 of each
    ''' year. startDate is passed on to FillIndicatorsGrid, where it sets the period length used to
    ''' scale one indicator.
    ''' </summary>
    Public Function GenerateReport(ByRef sourceGrid As UC_DataGridView, ByRef statementGrid As UC_DataGridView, ByRef indicatorsGrid As UC_DataGridView, ByVal startDate As String, ByVal reportKind As String) As Short
        Dim o As String
        Dim p, s, x As Integer
        Dim result As String
        Dim i, x1, yr, c1, c2, c8, c9, d1, x7, y1, px, pass, fontSize As Integer
        Dim p2 As String
        Dim s3, s4, sa, X2, z4 As String
        Dim yearText, folderPath, tablePath, yearFlag As String
        Dim z3 As Double
        Dim cn As Boolean
        ' N holds the labels from FillAccountTemplate. vA holds the mapping pairs, with column 1
        ' as the mapping text and column 2 as the account code, at indices up to 700. o64 holds
        ' amounts by statement row and column 1 to 6.
        Dim N(700, 3) As String
        Dim vA(700, 2) As String
        Dim o64(700, 6) As Double
        Dim yearNote(6) As String

        ' On any runtime error a message box shows the error description, and execution resumes at
        ' the statement after the one that failed. The run therefore carries on and still reaches
        ' the return of 1.
        On Error GoTo err_
        ' FillIndicatorsGrid changed these two shared colours on the previous run; they are
        ' restored here before the statement grid is coloured.
        headerColor = Color.FromArgb(10, 55, 105)
        negativeColor = Color.Maroon
        GenerateReport = 0

        ' Only rows 1 to 550 are cleared. That covers every row index the mapping can produce
        ' below 551 and all the rows ComputeSubtotals reads.
        For i = 1 To 550
            o64(i, 1) = 0 : o64(i, 2) = 0 : o64(i, 3) = 0 : o64(i, 4) = 0 : o64(i, 5) = 0 : o64(i, 6) = 0
        Next

        ' N is passed as the Object parameter, so FillAccountTemplate's element writes land
        ' directly in this local array.
        px = FillAccountTemplate(N)

        ' Opens the first mapping table. The loop below reads it record by record through
        ' Apollo.ApolloAPI until sx_Eof returns nonzero, then closes it.
        BatchRunner.RunOrderedSetBatch("", True)

        y1 = 1
        ' sx_Go positions on record y1 before the end-of-file test, so y1 counts records from 1.
        ' After the loop, y1 is one more than the number of records read.
        Do While True
            Apollo.ApolloAPI.sx_Go(y1)
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

            sa = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)).Trim
            s3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256880)).Trim

            ' A space is appended before taking the first character, so an empty code yields a
            ' space rather than failing in Mid.
            X2 = Mid(sa + Space(1), 1, 1)

            ' A record is kept only when reportKind equals one of two entries and the code's first
            ' character is one of the two characters paired with that entry. Any other reportKind
            ' keeps nothing from this table.
            cn = False
            If reportKind = StringTable.GetString2(254296) Then
                If X2 = StringTable.GetString2(58) Or X2 = StringTable.GetString2(64) Then
                    cn = True
                End If
            End If
            If reportKind = StringTable.GetString2(50556) Then
                If X2 = StringTable.GetString2(46) Or X2 = StringTable.GetString2(94) Then
                    cn = True
                End If
            End If

            ' Rejected records still take a slot, with both fields blanked. This keeps vA index y1
            ' in step with the record number, and blank codes never match because the lookups skip
            ' empty codes.
            If cn Then
                vA(y1, 1) = s3
                vA(y1, 2) = sa
            Else
                vA(y1, 1) = ""
                vA(y1, 2) = ""
            End If

            y1 = y1 + 1
        Loop

        Apollo.ApolloAPI.sx_Close()
        ' d1 is the number of records read from the first table. The second table's entries are
        ' stored directly after them.
        d1 = y1 - 1

        BatchRunner.OpenReportTextColumnTable("", True)

        y1 = 1
        Do While True
            Apollo.ApolloAPI.sx_Go(y1)
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

            sa = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)).Trim
            s3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256880)).Trim

            ' Every record of the second table is added unfiltered, at positions d1 + 1 onward.
            vA(d1 + y1, 1) = s3
            vA(d1 + y1, 2) = sa

            y1 = y1 + 1
        Loop

        Apollo.ApolloAPI.sx_Close()
        ' c8 = d1 plus the second table's count plus 1, one past the last filled entry. The
        ' lookups search indices 1 to c8.
        c8 = y1 + d1

        ' Data rows start at 1, skipping header row 0. Column 3 holds the account code and column
        ' 1 holds the amount to add into column 1 of o64.
        With sourceGrid
            For x1 = 1 To .RowCount - 1
                sa = Trim(.TextMatrix(x1, 3))

                If sa <> "" Then
                    For c1 = 1 To c8
                        If sa = vA(c1, 2) Then
                            z4 = Trim(.TextMatrix(x1, 1))

                            z3 = 0
                            If z4 <> "" Then
                                ' An empty amount cell counts as 0. Non-numeric text makes CDbl
                                ' raise an error, which the err_ handler reports before
                                ' continuing.
                                z3 = CDbl(z4)
                            End If

                            s3 = vA(c1, 1)
                            ' The target statement row is read from characters 2 to 6 of the
                            ' mapping text. The text is padded with five spaces so that short
                            ' values still yield five characters. For example, "A025" becomes
                            ' "025" after Trim, Val gives 25, and the amount goes to row 25. A
                            ' result of 0 or less drops the amount.
                            c9 = CInt(Val(Trim(Mid(s3 + Space(5), 2, 5))))
                            If c9 > 0 Then
                                o64(c9, 1) = o64(c9, 1) + z3
                            End If
                            ' Only the first vA entry with a matching code is used. When a code
                            ' appears in both tables, the first table's mapping wins.
                            Exit For
                        End If
                    Next

                End If
            Next
        End With

        ' The years scanned run from ClientNote - 5, raised to at least 9, up to ClientNote - 1.
        ' For example, ClientNote 20 scans years 15 to 19, while ClientNote 12 scans only 9 to 11.
        ' A ClientNote of 9 or less gives an empty range, so no earlier-year file is read.
        p2 = CStr(Val(AppState.ClientNote) - 5)
        c2 = CInt(Val(AppState.ClientNote) - 1)
        If CDbl(p2) < 9 Then
            p2 = CStr(9)
        End If

        ' Column 1 is always marked available. Columns 2 to 6 start unavailable on every call
        ' and are set again only for the years this run visits.
        yearAvailable(1) = True

        ' Every earlier column starts with note entry 63552. Columns still holding it at grid time
        ' are hidden in the statement grid.
        For i = 2 To 6
            yearNote(i) = StringTable.GetString2(63552)
            yearAvailable(i) = False
        Next

        If CDbl(p2) >= 9 Then
            For yr = CInt(p2) To c2

                ' Maps a year to its amount column, with the most recent earlier year in column 2.
                ' With ClientNote 20, year 19 goes to column 2 and year 15 to column 6.
                x7 = CInt(Val(AppState.ClientNote) - yr + 1)

                yearText = yr.ToString(StringTable.GetString2(498))
                folderPath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportBodyText + yearText
                ' Dir returns an empty name when no file matches, so a year without this file
                ' keeps the hiding note and stays unavailable.
                If Dir(folderPath + StringTable.GetString2(90252), FileAttribute.Normal) = "" Then
                    yearNote(x7) = StringTable.GetString2(63552)
                    yearAvailable(x7) = False
                Else
                    yearNote(x7) = ""
                    ' TryOpenUniqueFile's result is stored in BatchRunner.Setting139. The Apollo
                    ' calls that follow read from the file it opened.
                    BatchRunner.Setting139 = CShort(BatchRunner.TryOpenUniqueFile(folderPath, "", StringTable.GetString2(396)))

                    Apollo.ApolloAPI.sx_Go(1)
                    ' Only record 1's flag field is checked. When it differs from entry 106, the
                    ' year's note becomes entry 1137882, which the grid later shows in red above
                    ' that column. The amounts are still read.
                    yearFlag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(265202))
                    Apollo.ApolloAPI.sx_Close()
                    If yearFlag <> StringTable.GetString2(106) Then
                        yearNote(x7) = StringTable.GetString2(1137882)
                    End If

                    ' Pass 1 reads the table built from FormFooterText and pass 2 the table built
                    ' from ReportTagText. Both add into the same column x7.
                    For pass = 1 To 2
                        If pass = 1 Then
                            tablePath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.FormFooterText + yearText
                        Else
                            tablePath = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportTagText + yearText
                        End If
                        ' A missing table file marks the year unavailable and ends both passes. If
                        ' pass 2's file is the missing one, amounts already added in pass 1 stay
                        ' in o64 even though the column is flagged unavailable.
                        If Dir(tablePath + StringTable.GetString2(90252), FileAttribute.Normal) = "" Then
                            yearAvailable(x7) = False
                            Exit For
                        End If
                        yearAvailable(x7) = True

                        BatchRunner.Setting139 = CShort(BatchRunner.TryOpenUniqueFile(tablePath, StringTable.GetString2(70), StringTable.GetString2(396)))

                        y1 = 1
                        Do While True
                            Apollo.ApolloAPI.sx_Go(y1)
                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                            sa = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256366)).Trim
                            s4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256374)).Trim
                            ' Each record supplies an account code, a second text field that must
                            ' not be empty, and the amount to add.
                            z3 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(1137904))

                            X2 = Mid(sa + Space(1), 1, 1)

                            ' Pass 1 applies the same reportKind and first-character filter as the
                            ' first mapping table. Pass 2 accepts every record.
                            If pass = 1 Then
                                cn = False
                                If reportKind = StringTable.GetString2(254296) Then
                                    If X2 = StringTable.GetString2(58) Or X2 = StringTable.GetString2(64) Then
                                        cn = True
                                    End If
                                End If
                                If reportKind = StringTable.GetString2(50556) Then
                                    If X2 = StringTable.GetString2(46) Or X2 = StringTable.GetString2(94) Then
                                        cn = True
                                    End If
                                End If
                            Else
                                cn = True
                            End If

                            If cn Then
                                ' Records with an empty code, an empty second field or a zero
                                ' amount are skipped before the vA lookup.
                                If sa <> "" And z3 <> 0 And s4 <> "" Then
                                    For c1 = 1 To c8
                                        If sa = vA(c1, 2) Then
                                            s3 = vA(c1, 1)
                                            c9 = CInt(Val(Trim(Mid(s3 + Space(5), 2, 5))))
                                            If c9 > 0 Then
                                                ' Same row lookup as for the source grid, but the
                                                ' amount goes to this year's column x7 instead of
                                                ' column 1.
                                                o64(c9, x7) = o64(c9, x7) + z3
                                            End If
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If

                            y1 = y1 + 1
                        Loop

                        ' Each pass closes its table, so the next pass or year can open another
                        ' one through the same Apollo calls.
                        Apollo.ApolloAPI.sx_Close()

                    Next
                End If
            Next
        End If

        ' Subtotals are computed only once every column has been filled, because ComputeSubtotals
        ' adds onto rows that already hold mapped amounts.
        result = ComputeSubtotals(o64)

        fontSize = 10
        With statementGrid
            .IsNewTable = False
            .FixedRows = 1
            ' 126 rows cover grid rows 0 to 125. The template's 115 rows are written at offset 6
            ' into rows 7 to 121. Column 0 is hidden, columns 1 and 2 hold marker and label, and
            ' columns 3 to 8 hold amount columns 1 to 6.
            .RowCount = 126
            .Cols = 9
            DirectCast(statementGrid, DataGridView).DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontSize, FontStyle.Regular)
            DirectCast(statementGrid, DataGridView).RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontSize, FontStyle.Regular)

            .HeaderTextValue(3, AppState.CurrencySymbol)
            ' The heading of each earlier column keeps the first 8 characters of
            ' AppState.CurrencySymbol and replaces characters 9 to 10 with that two-digit number
            ' minus 1 to 5, formatted with entry 498. With 20 there, columns 4 to 8 get 19 down to
            ' 15.
            .HeaderTextValue(4, Mid(AppState.CurrencySymbol, 1, 8) + (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 1).ToString(StringTable.GetString2(498)))
            .HeaderTextValue(5, Mid(AppState.CurrencySymbol, 1, 8) + (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 2).ToString(StringTable.GetString2(498)))
            .HeaderTextValue(6, Mid(AppState.CurrencySymbol, 1, 8) + (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 3).ToString(StringTable.GetString2(498)))
            .HeaderTextValue(7, Mid(AppState.CurrencySymbol, 1, 8) + (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 4).ToString(StringTable.GetString2(498)))
            .HeaderTextValue(8, Mid(AppState.CurrencySymbol, 1, 8) + (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 5).ToString(StringTable.GetString2(498)))

            .TextMatrix(1, 2) = StringTable.GetString2(1137926)
            .TextMatrix(2, 2) = StringTable.GetString2(480)
            .TextMatrix(3, 2) = StringTable.GetString2(1137996)
            .TextMatrix(4, 2) = StringTable.GetString2(1138016)

            .TextMatrix(6, 3) = AppState.CurrencySymbol
            .TextMatrix(6, 4) = Mid(AppState.CurrencySymbol, 1, 8) + (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 1).ToString(StringTable.GetString2(498))
            .TextMatrix(6, 5) = Mid(AppState.CurrencySymbol, 1, 8) + (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 2).ToString(StringTable.GetString2(498))
            .TextMatrix(6, 6) = Mid(AppState.CurrencySymbol, 1, 8) + (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 3).ToString(StringTable.GetString2(498))
            .TextMatrix(6, 7) = Mid(AppState.CurrencySymbol, 1, 8) + (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 4).ToString(StringTable.GetString2(498))
            .TextMatrix(6, 8) = Mid(AppState.CurrencySymbol, 1, 8) + (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 5).ToString(StringTable.GetString2(498))

            ' The four CellFore, CellFont and CellAlign arguments appear to be first row, first
            ' column, last row, last column, so this styles rows 0 to 6 across columns 1 to 8.
            .CellAlign(0, 1, 6, 8) = DataGridViewContentAlignment.MiddleCenter
            .CellFont(0, 1, 6, 8, fontSize) = FontStyle.Bold
            .CellFore(0, 1, 6, 8) = Color.Black
            .ColHidden(0) = True
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight

            ' Runs after the Black foreground set above, so the heading block ends up in
            ' headerColor.
            .CellFore(0, 1, 6, 8) = headerColor
            .CellFont(0, 1, 6, 8, fontSize) = FontStyle.Bold

            ' x is the row offset from template row to grid row. Template row 1 appears at grid
            ' row 7.
            x = 6
            For s = 2 To 6
                ' Row 5 shows each earlier column's note above its amounts in columns 4 to 8.
                ' Column 3 has no note.
                .TextMatrix(5, 2 + s) = yearNote(s)
                If Trim(yearNote(s)) <> "" Then .CellFore(5, 2 + s, 5, 2 + s) = Color.Red
                ' Columns still holding the initial note entry, whether never scanned or lacking
                ' the folder file, are hidden. A column whose note was changed to the flag entry
                ' stays visible.
                If Trim(yearNote(s)) = StringTable.GetString2(63552) Then
                    .ColHidden(2 + s) = True
                End If
            Next

            ' Each pass writes one template row. Styling runs in a fixed order: base format,
            ' total-row style, special-row override, heading style, negative colour, hiding, then
            ' label replacement. Later steps win on the same cells.
            For y1 = 1 To 115

                p = x + y1

                .TextMatrix(p, 1) = N(y1, 1)
                .TextMatrix(p, 2) = N(y1, 2)
                ' Every amount, including zero, is written with format entry 1586. Only rows 21,
                ' 22, 56 and 57 and the rows handled at the end of this loop get replacement text.
                .TextMatrix(p, 3) = o64(y1, 1).ToString(StringTable.GetString2(1586))
                .TextMatrix(p, 4) = o64(y1, 2).ToString(StringTable.GetString2(1586))
                .TextMatrix(p, 5) = o64(y1, 3).ToString(StringTable.GetString2(1586))
                .TextMatrix(p, 6) = o64(y1, 4).ToString(StringTable.GetString2(1586))
                .TextMatrix(p, 7) = o64(y1, 5).ToString(StringTable.GetString2(1586))
                .TextMatrix(p, 8) = o64(y1, 6).ToString(StringTable.GetString2(1586))
                .CellAlign(p, 2, p, 2) = DataGridViewContentAlignment.MiddleLeft
                .CellFont(p, 2, p, 2, fontSize) = FontStyle.Regular

                ' These rows get bold headerColor text on a light grey background. Rows 98, 109
                ' and 115 are styled here even though ComputeSubtotals does not fill them, so they
                ' show whatever the mapping put there.
                Select Case y1
                    Case 19, 50, 51, 76, 84, 91, 98, 99, 108, 109, 115
                        .CellAlign(p, 2, p, 2) = DataGridViewContentAlignment.MiddleLeft
                        .CellFore(p, 1, p, 8) = headerColor
                        .CellBack(p, 2, p, 8) = Color.FromArgb(240, 240, 240)
                        .CellFont(p, 1, p, 8, fontSize) = FontStyle.Bold
                End Select

                Select Case y1
                    ' These rows show no amounts: every amount cell is replaced with entry 480,
                    ' and the label is centred.
                    Case 21, 22, 56, 57
                        .CellAlign(p, 2, p, 2) = DataGridViewContentAlignment.MiddleCenter
                        .CellFont(p, 1, p, 8, fontSize) = FontStyle.Bold
                        .CellFore(p, 1, p, 8) = headerColor
                        .TextMatrix(p, 3) = StringTable.GetString2(480)
                        .TextMatrix(p, 4) = StringTable.GetString2(480)
                        .TextMatrix(p, 5) = StringTable.GetString2(480)
                        .TextMatrix(p, 6) = StringTable.GetString2(480)
                        .TextMatrix(p, 7) = StringTable.GetString2(480)
                        .TextMatrix(p, 8) = StringTable.GetString2(480)
                End Select

                Select Case y1
                    ' Heading rows use bold black text. Because this runs after the total-row
                    ' style, a row in both lists would end up black.
                    Case 1, 11, 24, 36, 42, 59, 60, 70, 79, 93, 101, 111
                        .CellFont(p, 1, p, 8, fontSize) = FontStyle.Bold
                        .CellFore(p, 1, p, 8) = Color.Black
                End Select

                ' Negative amounts are drawn in negativeColor, which was reset to Maroon at the
                ' top of this method.
                If o64(y1, 1) < 0 Then .CellFore(p, 3, p, 3) = negativeColor
                If o64(y1, 2) < 0 Then .CellFore(p, 4, p, 4) = negativeColor
                If o64(y1, 3) < 0 Then .CellFore(p, 5, p, 5) = negativeColor
                If o64(y1, 4) < 0 Then .CellFore(p, 6, p, 6) = negativeColor
                If o64(y1, 5) < 0 Then .CellFore(p, 7, p, 7) = negativeColor
                If o64(y1, 6) < 0 Then .CellFore(p, 8, p, 8) = negativeColor

                o = Trim(.TextMatrix(p, 2))
                ' Rows whose label is blank after Trim are hidden, which hides every template row
                ' FillAccountTemplate left unlabelled. Rows 20 and 55 stay visible because their
                ' label is only replaced on the next lines.
                If o = "" And Not o.Contains(StringTable.GetString2(296202)) Then .RowHidden(p) = True

                ' For rows 20 and 55, the label is swapped for entry 480 and only zero amounts are
                ' replaced. Non-zero amounts stay visible.
                If N(y1, 2).Contains(StringTable.GetString2(296202)) Then
                    .TextMatrix(p, 2) = StringTable.GetString2(480)

                    If o64(y1, 1) = 0 Then .TextMatrix(p, 3) = StringTable.GetString2(480)
                    If o64(y1, 2) = 0 Then .TextMatrix(p, 4) = StringTable.GetString2(480)
                    If o64(y1, 3) = 0 Then .TextMatrix(p, 5) = StringTable.GetString2(480)
                    If o64(y1, 4) = 0 Then .TextMatrix(p, 6) = StringTable.GetString2(480)
                    If o64(y1, 5) = 0 Then .TextMatrix(p, 7) = StringTable.GetString2(480)
                    If o64(y1, 6) = 0 Then .TextMatrix(p, 8) = StringTable.GetString2(480)

                End If
            Next
            ' Runs after the row loop so it overrides the per-row colours. Non-negative results on
            ' these computed rows get headerColor, or black for row 101, and negative results keep
            ' negativeColor.
            For s = 1 To 6
                If o64(76, s) >= 0 Then .CellFore(x + 76, 2 + s, x + 76, 2 + s) = headerColor
                If o64(84, s) >= 0 Then .CellFore(x + 84, 2 + s, x + 84, 2 + s) = headerColor
                If o64(91, s) >= 0 Then .CellFore(x + 91, 2 + s, x + 91, 2 + s) = headerColor
                If o64(99, s) >= 0 Then .CellFore(x + 99, 2 + s, x + 99, 2 + s) = headerColor
                If o64(101, s) >= 0 Then .CellFore(x + 101, 2 + s, x + 101, 2 + s) = Color.Black

                If o64(108, s) >= 0 Then .CellFore(x + 108, 2 + s, x + 108, 2 + s) = headerColor
                If o64(115, s) >= 0 Then .CellFore(x + 115, 2 + s, x + 115, 2 + s) = headerColor
            Next

        End With

        ' Must follow the statement grid: FillIndicatorsGrid overwrites headerColor and
        ' negativeColor, which are not reset until the next call.
        result = CStr(FillIndicatorsGrid(indicatorsGrid, N, o64, startDate))

        ' The return is 1 whenever execution reaches this line, including after errors the handler
        ' reported.
        GenerateReport = 1
        Exit Function

err_:
        ' After the message, Resume Next continues at the statement following the failing one. A
        ' failed step inside a loop skips that step only, not the loop.
        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1138038) + Err.Description, MsgBoxStyle.OkOnly, "")
        Resume Next

    End Function

    ''' <summary>
    ''' Writes the indicators grid from the totals array filled by GenerateReport. Four sections of
    ''' ratio rows come first, then descriptive text rows appended below them. Each column w, from 1
    ''' to 6, is computed from totals column w and, where an average is needed, from column w + 1,
    ''' one year older. yearAvailable must already be set by GenerateReport.
    ''' </summary>
    Private Function FillIndicatorsGrid(ByRef grid As UC_DataGridView, ByRef template(,) As String, ByRef totals(,) As Double, ByVal startDate As String) As Integer
        Dim p, w, c As Integer
        Dim i, days, S1 As Double
        Dim x1 As String
        ' One array per indicator, indexed by column 1 to 6. Entries for column w are zeroed at
        ' the start of that column's pass, so nothing carries over from an earlier call.
        Dim a1(6), a2(6), a3(6), a4(6), a5(6), a6(6), a7(6) As Double
        Dim a8(6), a9(6), aA(6), aB(6), aC(6), aD(6) As Double

        ' Changes the shared header colour for this grid only. GenerateReport puts its own value
        ' back at its next start.
        headerColor = Color.FromArgb(35, 35, 142)
        Dim baseHeight As Integer = 20
        Dim gnum As Integer

        With grid
            .IsNewTable = True
            ' Setting RowCount to 0 before 46 rebuilds the grid to exactly 46 rows on every call.
            .RowCount = 0 : .Cols = 9 : .RowCount = 46
            DirectCast(grid, DataGridView).DefaultCellStyle.Font = New Font(StringTable.GetString2(196698), 9, FontStyle.Regular)

            ' Rows 1, 12, 23 and 34 are section headings with the same year labels as the
            ' statement grid. Column 3 + c shows year minus c, matching totals column c + 1.
            For c = 0 To 5
                .TextMatrix(1, 3 + c) = Mid(AppState.CurrencySymbol, 1, 8) + Val(CDbl(Mid(AppState.CurrencySymbol, 9, 2)) - c).ToString(StringTable.GetString2(498))
            Next
            For c = 0 To 5
                .TextMatrix(12, 3 + c) = Mid(AppState.CurrencySymbol, 1, 8) + Val(CDbl(Mid(AppState.CurrencySymbol, 9, 2)) - c).ToString(StringTable.GetString2(498))
            Next
            For c = 0 To 5
                .TextMatrix(23, 3 + c) = Mid(AppState.CurrencySymbol, 1, 8) + Val(CDbl(Mid(AppState.CurrencySymbol, 9, 2)) - c).ToString(StringTable.GetString2(498))
            Next
            For c = 0 To 5
                .TextMatrix(34, 3 + c) = Mid(AppState.CurrencySymbol, 1, 8) + Val(CDbl(Mid(AppState.CurrencySymbol, 9, 2)) - c).ToString(StringTable.GetString2(498))
            Next

            .CellFore(1, 1, 1, 8) = headerColor
            .CellBack(1, 1, 1, 8) = Color.FromArgb(240, 240, 240)
            .CellAlign(1, 1, 1, 8) = DataGridViewContentAlignment.MiddleCenter

            ' Section layout: rows 1, 12, 23 and 34 are headings. The value rows are 2, 5 and 8;
            ' 13, 16 and 19; 24, 27 and 30; and 35, 38, 41 and 44. Each label sits in column 1 of
            ' its value row.
            x1 = StringTable.GetString2(1138056)
            .CellAlign(1, 1, 1, 2) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(1, 1, 1, 8) = Color.FromArgb(240, 240, 240)
            .CellFore(1, 1, 1, 8) = headerColor
            .CellFont(1, 1, 1, 1, 9) = FontStyle.Bold
            .TextMatrix(1, 1) = x1

            .TextMatrix(2, 1) = StringTable.GetString2(1138098)
            .CellFore(2, 1, 2, 8) = headerColor
            .CellFont(2, 1, 2, 2, 1) = FontStyle.Regular
            .CellFont(2, 1, 2, 2, 9) = FontStyle.Regular

            .TextMatrix(5, 1) = StringTable.GetString2(1138142)
            .TextMatrix(8, 1) = StringTable.GetString2(1138196)
            .CellFont(2, 1, 8, 1, 9) = FontStyle.Regular
            .CellFont(2, 2, 8, 2, 8) = FontStyle.Regular
            .CellFore(2, 1, 8, 1) = headerColor

            x1 = StringTable.GetString2(1138240)
            .TextMatrix(12, 1) = x1
            .CellAlign(12, 1, 12, 2) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(12, 1, 12, 8) = Color.FromArgb(240, 240, 240)
            .CellFore(12, 1, 12, 8) = headerColor
            .CellFont(12, 1, 12, 2, 9) = FontStyle.Bold
            .TextMatrix(13, 1) = StringTable.GetString2(1138282)
            .TextMatrix(16, 1) = StringTable.GetString2(1138370)
            .TextMatrix(19, 1) = StringTable.GetString2(1138476)
            .CellFore(13, 1, 19, 1) = headerColor
            .CellFont(13, 1, 19, 1, 9) = FontStyle.Regular
            .CellFont(13, 2, 19, 2, 8) = FontStyle.Regular

            x1 = StringTable.GetString2(1138556)
            .TextMatrix(23, 1) = x1
            .CellAlign(23, 1, 23, 2) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(23, 1, 23, 8) = Color.FromArgb(240, 240, 240)
            .CellFore(23, 1, 23, 8) = headerColor
            .CellFont(23, 1, 23, 2, 9) = FontStyle.Bold
            .TextMatrix(24, 1) = StringTable.GetString2(1138600)
            .TextMatrix(27, 1) = StringTable.GetString2(1138654)
            .TextMatrix(30, 1) = StringTable.GetString2(1138750)
            .CellFore(24, 1, 30, 1) = headerColor
            .CellFont(24, 1, 30, 1, 9) = FontStyle.Regular
            .CellFont(24, 2, 30, 2, 8) = FontStyle.Regular

            x1 = StringTable.GetString2(1138854)
            .TextMatrix(34, 1) = x1
            .CellAlign(34, 1, 34, 2) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(34, 1, 34, 8) = Color.FromArgb(240, 240, 240)
            .CellFore(34, 1, 34, 8) = headerColor
            .CellFont(34, 1, 34, 2, 9) = FontStyle.Bold
            .TextMatrix(35, 1) = StringTable.GetString2(1138902)
            .TextMatrix(38, 1) = StringTable.GetString2(1139072)
            .TextMatrix(41, 1) = StringTable.GetString2(1139140)
            .TextMatrix(44, 1) = StringTable.GetString2(1139266)
            .CellFore(35, 1, 44, 1) = headerColor
            .CellFont(35, 1, 44, 1, 9) = FontStyle.Regular
            .CellFont(35, 2, 44, 2, 8) = FontStyle.Regular

            S1 = 0
        End With

        ' From here on these colours act as cell backgrounds rather than text colours.
        ' negativeColor stays a light background until GenerateReport resets it.
        negativeColor = Color.FromArgb(255, 220, 220)
        positiveColor = Color.FromArgb(200, 255, 200)
        neutralColor = Color.White

        ' gnum is the number of days the scaled indicator in row 44 treats as the period. It stays
        ' 365 when startDate equals AppState.CurrencySymbol; otherwise it is 365 minus the days
        ' from startDate to that date. For example, 92 days gives 273, and aD is multiplied by
        ' 365/273, about 1.34.
        gnum = 365
        If startDate <> AppState.CurrencySymbol Then
            days = DateDiff(DateInterval.Day, AppHelpers.ParseDate(startDate, False), AppHelpers.ParseDate(AppState.CurrencySymbol, False), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            gnum = CInt(365 - days)
        End If

        ' Columns are processed from oldest to newest so that a5(w + 1) is already final when
        ' column w compares against it in row 38.
        For w = 6 To 1 Step -1

            With grid

                ' Columns not flagged available are hidden, and their width is added to column 1
                ' so the total width stays the same. Column 1 of totals is always flagged
                ' available.
                If Not yearAvailable(w) Then
                    .ColHidden(2 + w) = True
                    .ColWidth(1) += .ColWidth(2 + w)
                End If

                a5(w) = 0 : a1(w) = 0 : a2(w) = 0 : a3(w) = 0
                a4(w) = 0 : a6(w) = 0 : a7(w) = 0 : a8(w) = 0
                a9(w) = 0 : aA(w) = 0 : aB(w) = 0 : aC(w) = 0
                aD(w) = 0

                ' Differences between totals rows: row 24 minus row 1, row 11 minus row 42, and
                ' rows 15 plus 17 minus row 42.
                a1(w) = totals(24, w) - totals(1, w)
                a2(w) = totals(11, w) - totals(42, w)
                a3(w) = totals(15, w) + totals(17, w) - totals(42, w)

                ' Needs the older column, so column 6 keeps 0. The ratio is the average of row 51
                ' over the two years divided by the average of row 24. A zero average of row 24
                ' leaves it at 0.
                If w < 6 Then
                    i = (totals(24, w) + totals(24, w + 1)) / 2
                    If i <> 0 Then aA(w) = (totals(51, w) + totals(51, w + 1)) / 2 / i
                End If

                ' Ratios over row 42 are computed only when row 42 is non-zero; otherwise they
                ' stay 0. For example, rows 11 = 150 and 42 = 100 give aB = 1.5.
                If totals(42, w) <> 0 Then
                    aB(w) = totals(11, w) / totals(42, w)
                    aC(w) = (totals(15, w) + totals(17, w)) / totals(42, w)
                End If
                ' Row 91 over row 60, or 0 when row 60 is zero.
                If totals(60, w) <> 0 Then a6(w) = totals(91, w) / totals(60, w)
                ' The divisor is the two-year average of row 19, or this year's row 19 alone when
                ' the older year's is zero. For example, 200 and 0 give 200, while 200 and 100
                ' give 150. Column 6 never computes a4 or a5.
                If w < 6 Then
                    If totals(19, w + 1) = 0 Then
                        i = totals(19, w)
                    Else
                        i = (totals(19, w + 1) + totals(19, w)) / 2
                    End If
                    If i <> 0 Then
                        a4(w) = totals(91, w) / i
                        a5(w) = totals(60, w) / i
                    End If
                End If

                ' p is the indicators grid row for each value. Every value goes into column 2 + w,
                ' beside the matching year heading.
                p = 2
                .TextMatrix(p, 2 + w) = a1(w).ToString(StringTable.GetString2(1490))
                ' Colouring is skipped for column 6, so the oldest column is never coloured. The
                ' same guard appears on most rows below.
                If w < 6 Then
                    If a1(w) < 0 Then .CellBack(p, 2 + w, p, 2 + w) = negativeColor
                    If a1(w) > 0 Then .CellBack(p, 2 + w, p, 2 + w) = positiveColor
                End If

                p = 5
                .TextMatrix(p, 2 + w) = a2(w).ToString(StringTable.GetString2(1490))
                ' Row 6 gets height 20 because S1 is 0. Row 28 gets the same treatment further
                ' down.
                .RowHeight(p + 1) = CInt(baseHeight + S1)
                If w < 6 Then
                    If a2(w) < 0 Then .CellBack(p, 2 + w, p, 2 + w) = negativeColor
                    If a2(w) > 0 Then .CellBack(p, 2 + w, p, 2 + w) = positiveColor
                End If

                p = 8
                .TextMatrix(p, 2 + w) = a3(w).ToString(StringTable.GetString2(1490))

                ' Three ratios over row 1 that stay 0 when row 1 is zero. Rows 24 plus 30, row 24
                ' alone, and rows 24 plus 36 are the numerators.
                If totals(1, w) <> 0 Then
                    a7(w) = (totals(24, w) + totals(30, w)) / totals(1, w)
                    a8(w) = totals(24, w) / totals(1, w)
                    a9(w) = (totals(24, w) + totals(36, w)) / totals(1, w)
                End If

                p = 13
                ' a7 and a8 are formatted through QuickMastro.DateFormatter with entry 607444. The
                ' other values use ToString with entry 1490.
                Dim fmt As New QuickMastro.DateFormatter
                .TextMatrix(p, 2 + w) = fmt.Format(a7(w), StringTable.GetString2(607444))
                If w < 6 Then
                    If a7(w) < 1 Then
                        .CellBack(p, 2 + w, p, 2 + w) = negativeColor
                    End If
                    If a7(w) > 1 Then
                        .CellBack(p, 2 + w, p, 2 + w) = positiveColor
                    End If
                End If

                p = 16
                .TextMatrix(p, 2 + w) = fmt.Format(a8(w), StringTable.GetString2(607444))
                ' Row 16 first gets the neutral background in every column, including column 6. A
                ' value of exactly 1 keeps it because neither test below fires.
                .CellBack(p, 2 + w, p, 2 + w) = neutralColor
                If w < 6 Then
                    If a8(w) < 1 Then
                        .CellBack(p, 2 + w, p, 2 + w) = negativeColor
                    End If
                    If a8(w) > 1 Then
                        .CellBack(p, 2 + w, p, 2 + w) = positiveColor
                    End If
                End If

                p = 19
                .TextMatrix(p, 2 + w) = a9(w).ToString(StringTable.GetString2(1490))
                If w < 6 Then
                    If a9(w) < 1 Then
                        .CellBack(p, 2 + w, p, 2 + w) = negativeColor
                    End If
                    If a9(w) > 1 Then
                        .CellBack(p, 2 + w, p, 2 + w) = positiveColor
                    End If
                End If

                p = 24
                .TextMatrix(p, 2 + w) = aA(w).ToString(StringTable.GetString2(1490))

                p = 27
                .TextMatrix(p, 2 + w) = aB(w).ToString(StringTable.GetString2(1490))
                .RowHeight(p + 1) = CInt(baseHeight + S1)
                If w < 6 Then
                    If aB(w) < 1 Then
                        .CellBack(p, 2 + w, p, 2 + w) = negativeColor
                    End If
                    ' Below 1 is marked negative and above 1.25 positive. Values from 1 to 1.25
                    ' get no background.
                    If aB(w) > 1.25 Then
                        .CellBack(p, 2 + w, p, 2 + w) = positiveColor
                    End If
                End If

                p = 30
                .TextMatrix(p, 2 + w) = aC(w).ToString(StringTable.GetString2(1490))
                If w < 6 Then
                    If aC(w) < 1 Then
                        .CellBack(p, 2 + w, p, 2 + w) = negativeColor
                    End If
                    ' The two tests overlap. A value such as 0.9995 is first marked negative and
                    ' then positive, because the second test runs last. Only values below 0.999
                    ' stay negative.
                    If aC(w) >= 0.999 Then
                        .CellBack(p, 2 + w, p, 2 + w) = positiveColor
                    End If
                End If

                p = 35
                .TextMatrix(p, 2 + w) = a4(w).ToString(StringTable.GetString2(1490))

                p = 38
                .TextMatrix(p, 2 + w) = a5(w).ToString(StringTable.GetString2(1490))
                If w < 6 Then
                    ' Row 38 is coloured by trend against the older year rather than by sign.
                    ' Column 5 compares with column 6's a5, which is always 0.
                    If a5(w) < a5(w + 1) Then
                        .CellBack(p, 2 + w, p, 2 + w) = negativeColor
                    End If
                    If a5(w) > a5(w + 1) Then
                        .CellBack(p, 2 + w, p, 2 + w) = positiveColor
                    End If
                End If

                p = 41
                .TextMatrix(p, 2 + w) = a6(w).ToString(StringTable.GetString2(1490))
                If w < 6 Then
                    If a6(w) < 0 Then
                        .CellBack(p, 2 + w, p, 2 + w) = negativeColor
                    End If
                    If a6(w) > 0 Then
                        .CellBack(p, 2 + w, p, 2 + w) = positiveColor
                    End If
                End If

                ' Row 44 divides row 115 by the two-year average of row 24, or this year's row 24
                ' alone when the older one is zero. The result is scaled by 365/gnum. For example,
                ' row 115 = 30 with averages giving 300 and gnum 365 yields 0.1.
                If w < 6 Then
                    If gnum <> 0 Then
                        If totals(24, w + 1) = 0 Then
                            i = totals(24, w)
                        Else
                            i = (totals(24, w) + totals(24, w + 1)) / 2
                        End If
                        If i <> 0 Then aD(w) = totals(115, w) / i * (365 / gnum)
                    Else
                        ' When startDate is exactly 365 days before the reference date, gnum is 0.
                        ' aD then takes the negated AppState.Increment instead of dividing by
                        ' zero.
                        aD(w) = CDbl(-AppState.Increment)
                    End If
                End If

                p = 44
                .TextMatrix(p, 2 + w) = aD(w).ToString(StringTable.GetString2(1490))
                ' This test is true for every w from 1 to 6, so row 44 is coloured in column 6 as
                ' well, unlike most other rows.
                If Not (w > 6) Then
                    If aD(w) < 0 Then
                        .CellBack(p, 2 + w, p, 2 + w) = negativeColor
                    End If
                    If aD(w) > 0 Then
                        .CellBack(p, 2 + w, p, 2 + w) = positiveColor
                    End If
                End If

            End With
        Next

        Dim c2 As Integer
        With grid

            ' The computed rows end here. Everything below appends descriptive rows through
            ' AddItem after row 45.
            .IsNewTable = False
            DirectCast(grid, DataGridView).DefaultCellStyle.Font = New Font(StringTable.GetString2(196698), 9, FontStyle.Regular)

            ' Six filler rows separate the indicators from the appended text.
            For c = 1 To 6
                .AddItem(StringTable.GetString2(480), -1)
            Next

            ' c2 is the taller row height applied to selected appended rows, apparently those with
            ' longer text.
            c2 = 40
            ' Each heading row is styled right after AddItem through RowCount - 1, so it has to
            ' stay directly after the AddItem it belongs to. Inserting a row in between would move
            ' the styling onto the wrong row.
            .AddItem(StringTable.GetString2(1139394), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular

            .AddItem(StringTable.GetString2(1139440), -1)
            .AddItem(StringTable.GetString2(1139556), -1)
            .AddItem(StringTable.GetString2(1139686), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1139862), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1140124), -1)
            .AddItem(StringTable.GetString2(1140296), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1140564), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1140770), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem("", -1)
            .AddItem("", -1)
            .AddItem(StringTable.GetString2(1140976), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1141032), -1)
            .AddItem(StringTable.GetString2(1141240), -1)
            .AddItem(StringTable.GetString2(1141418), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1141780), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1142038), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem("", -1)
            .AddItem("", -1)
            .AddItem(StringTable.GetString2(1142404), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1142450), -1)
            .AddItem(StringTable.GetString2(1142560), -1)
            .AddItem(StringTable.GetString2(1142700), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1143056), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1143412), -1)
            .AddItem(StringTable.GetString2(1143600), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(1143896), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular

            .AddItem(StringTable.GetString2(1143986), -1)
            .AddItem(StringTable.GetString2(1144140), -1)
            .AddItem(StringTable.GetString2(1144268), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1144448), -1)
            .RowHeight(.RowCount - 1) = c2
            ' Entry 1140124 appears a second time here, so the same text shows in two sections.
            .AddItem(StringTable.GetString2(1140124), -1)
            .AddItem(StringTable.GetString2(1144712), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1145024), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1145274), -1)
            .RowHeight(.RowCount - 1) = c2

            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(1145524), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1145632), -1)
            .AddItem(StringTable.GetString2(1145768), -1)
            .AddItem(StringTable.GetString2(1145854), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1146132), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(1146342), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1146424), -1)
            .AddItem(StringTable.GetString2(1146508), -1)
            .AddItem(StringTable.GetString2(1146646), -1)
            .AddItem(StringTable.GetString2(1146824), -1)
            .AddItem(StringTable.GetString2(1146938), -1)
            .AddItem(StringTable.GetString2(1147068), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(1147392), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1147448), -1)
            .AddItem(StringTable.GetString2(1147564), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1147784), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1147958), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(1148190), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1148286), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1148448), -1)
            .AddItem(StringTable.GetString2(1148466), -1)
            .AddItem(StringTable.GetString2(1148612), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1148898), -1)
            .AddItem(StringTable.GetString2(1149032), -1)
            .AddItem(StringTable.GetString2(1149176), -1)
            .AddItem(StringTable.GetString2(1149344), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(1149478), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1149582), -1)
            .AddItem(StringTable.GetString2(1149666), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1149794), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1150120), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1150304), -1)
            .AddItem(StringTable.GetString2(1150440), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1150716), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(1150952), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1150970), -1)
            .AddItem(StringTable.GetString2(1151204), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1151566), -1)
            .AddItem(StringTable.GetString2(1151752), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(1152116), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1152222), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(1152406), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1152424), -1)
            .AddItem(StringTable.GetString2(1152568), -1)
            .AddItem(StringTable.GetString2(1152792), -1)
            .AddItem(StringTable.GetString2(1152912), -1)
            .AddItem(StringTable.GetString2(1152966), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1153270), -1)
            .AddItem(StringTable.GetString2(1153346), -1)
            .AddItem(StringTable.GetString2(1153606), -1)
            .AddItem(StringTable.GetString2(1153858), -1)
            .AddItem(StringTable.GetString2(1153992), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(1154116), -1)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
            .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = headerColor
            .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 8) = FontStyle.Regular
            .AddItem(StringTable.GetString2(1154134), -1)
            .AddItem(StringTable.GetString2(1154356), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1154718), -1)
            .RowHeight(.RowCount - 1) = c2
            .AddItem(StringTable.GetString2(1155082), -1)
            .AddItem(StringTable.GetString2(1155196), -1)
            .AddItem(StringTable.GetString2(1155310), -1)
            .AddItem(StringTable.GetString2(1155432), -1)

            ' After all rows are appended, Row and Col are both left at -1.
            .Row = -1 : .Col = -1
        End With

    End Function

End Module

End Namespace
