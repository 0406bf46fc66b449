' Fills the FlexRatei grid with one row per record of the Setting47 table whose date falls between
' the two dates typed on the form, then writes debit and credit totals to the form's labels.
' BuildCompetenceReport first formats the grid's fourteen columns, then seeks the table near the
' start date and walks it record by record, updating a percentage progress bar as it goes. Each
' in-range record is filtered by the cost, revenue, expiring and account options, given
' descriptions from two lookups, and added to the grid while its amounts accumulate into per-side
' totals. All tables are closed at the end, and the ByRef result tells the caller whether any
' record matched the date range.
Imports Apollo

Namespace AccrualReports
    Partial Friend Class AccrualsForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Esito is reset to 0 on entry and set to 3 only when no record passed the date check. The
        ''' form's mskConto, mskData1 and mskData2 fields must already hold the account filter and
        ''' two dates in dd/mm/yyyy layout, because the dates are cut apart by fixed character
        ''' positions.
        ''' </summary>
        Public Sub BuildCompetenceReport(ByRef Esito)
            Esito = 0
            Dim Indice As Integer
            Dim StrDataFine, StrDataInizio, StrImpResiduo, StrImpPrec, StrImpAnno As String
            Dim ImpResiduo, ImpPrec, ImpAnno As Decimal
            Dim StrAvere, StrDare, DescrCliFor, CodiceTrovato, CodiceCerca, StrDescr, DescrAgg, CodiceRicerca, DataFine, DataInizio, SegnoDA, StrResiduo, StrPrec, StrAnno, StrImporto, Conto As String
            Dim bel, A1, M1, D1, A2, M2, D2, A, M, D As Integer
            Dim Sigla, CodiceAttivita, DataK, CodiceReg As String
            Dim Includi, Progress, I1, Ic, RecCount As Integer
            Dim TotaleResiduoAvere, TotaleResiduoDare, totaleprecAvere, TotalePrecDare, TotaleAnnoAvere, TotaleAnnoDare As Decimal
            Dim SaldoCont As Integer
            Dim TotaleAvere1, TotaleDare1 As Decimal
            Dim Data2, Data1, Codice As String
            Dim TipoOrigine, NumRighe As Short
            ' ConvO formats every amount, date and count shown in the grid and labels, using
            ' format strings from the string table.
            Dim ConvO As New QuickMastro.DateFormatter
            Dim TotaleIniDare, TotaleIniAvere As Decimal

            'inizializzazioni
            With FlexRatei
                ' The grid is reconfigured on every call, so column layout, fonts and headers do
                ' not depend on any earlier state of the form.
                Dim FontSize As Integer = 9
                .IsOnHeaderClick_AvvisoRiordina = True
                .ColumnHeadersHeight = 34
                .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize - 1)
                .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize - 1)
                .GridColor = Color.LightGray
                .SetGridStyle = 3
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .ScrollBars = ScrollBars.Both
                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ExtendLastCol = False
                .RowHeadersVisible = False
                .ColumnHeadersVisible = True
                ' Fourteen columns match the fourteen separator-joined fields passed to AddItem
                ' later; adding or moving a column means changing both places together.
                .ColumnCount = 14
                .RowCount = 1
                .ClearMergeCells(-1)
                .ReadOnly = True
                .BorderStyle = BorderStyle.FixedSingle
                .ScrollBars = ScrollBars.Both
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AutoSize = False
                ' Setting RowCount to 0 after the earlier value of 1 discards all rows left from a
                ' previous run before the new rows are appended.
                .RowCount = 0
                .FixedRows = 1
                .FixedCols = 0
                .ColWidth(0) = 70
                .ColWidth(1) = 70
                .ColWidth(2) = 350
                .ColWidth(3) = 60
                .ColWidth(4) = 70
                .ColWidth(5) = 90
                .ColWidth(6) = 90
                .ColWidth(7) = 90
                .ColWidth(8) = 90
                .ColWidth(9) = 90
                .ColWidth(10) = 90
                .ColWidth(11) = 90
                .ColWidth(12) = 90
                .ColWidth(13) = 90
                .HeaderTextValue(0, Resources2.StringTable.GetString2(259062))
                .HeaderTextValue(1, Resources2.StringTable.GetString2(534394))
                .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
                .HeaderTextValue(3, Resources2.StringTable.GetString2(534422))
                .HeaderTextValue(4, Resources2.StringTable.GetString2(122734))
                .HeaderTextValue(5, Resources2.StringTable.GetString2(534456))
                .HeaderTextValue(6, Resources2.StringTable.GetString2(534498))
                .HeaderTextValue(7, Resources2.StringTable.GetString2(534542))
                ' Column 8's header carries the ClientNote text, the same value that decides below
                ' which rows are shown in dark red.
                .HeaderTextValue(8, Resources2.StringTable.GetString2(534588) & SessionState.AppState.ClientNote)
                .HeaderTextValue(9, Resources2.StringTable.GetString2(534618))
                .HeaderTextValue(10, Resources2.StringTable.GetString2(534660))
                .HeaderTextValue(11, Resources2.StringTable.GetString2(534698))
                .HeaderTextValue(12, Resources2.StringTable.GetString2(534726))
                .HeaderTextValue(13, Resources2.StringTable.GetString2(534772))
                ' Columns 11 (the two-character Sigla) and 3 (the full registration code) are
                ' filled for each row but hidden from view.
                .ColHidden(11) = True
                .ColHidden(3) = True
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
                ' Sorting is disabled on every column, so rows stay in the order the table is
                ' read.
                For Each Colonna As DataGridViewColumn In .Columns
                    Colonna.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            End With
            'fine inizializzazioni

            TipoOrigine = 0
            ' An empty account field means no account filter; otherwise only records whose account
            ' equals it exactly are kept.
            Codice = Trim(mskConto.Text)
            Data1 = mskData1.Text
            Data2 = mskData2.Text
            TotaleDare1 = 0
            TotaleAvere1 = 0
            NumRighe = 0
            SaldoCont = 0
            TotaleAnnoDare = 0
            TotaleAnnoAvere = 0
            TotalePrecDare = 0
            totaleprecAvere = 0
            TotaleIniDare = 0
            TotaleIniAvere = 0
            TotaleResiduoDare = 0
            TotaleResiduoAvere = 0

            'Reset a tutto della finestra
            FlexRatei.Visible = False
            ' The grid stays hidden while the progress labels and bar are visible, and the two are
            ' swapped back once all totals are written.
            labeltop.Visible = True
            labelfondo.Visible = True
            ProgressBar.Visible = True
            labeltop.Text = Resources2.StringTable.GetString2(515206) & SessionState.AppState.ClientNote
            ProgressBar.Value = 1

            ' Str puts a leading space before a non-negative number and Int truncates, so the
            ' label shows whole percentages.
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)

            ' The tag named by string 534804 is made the active order straight after the output
            ' text table is opened, and the tag named by 30080 straight after the extra column
            ' table.
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Data.BatchRunner.OpenReportOutputTextTable("", True)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(534804)))
            Data.BatchRunner.OpenReportExtraColumnUTable("", True)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))

            ' RecCount is the denominator of the progress percentage; it is read before Setting47
            ' is selected.
            RecCount = ApolloAPI.sx_RecCount()
            Progress = 0
            I1 = 0
            Ic = 0

            ApolloAPI.sx_Select(Data.BatchRunner.Setting47)
            ' Turbo read is switched on only for the scan and switched off again before the tables
            ' are closed.
            ApolloAPI.sx_SetTurboRead(True)

            ' Positions the scan as near the start date as the index allows: a start of dd/mm/yyyy
            ' is first sought as the full key yyyymmdd, then as yyyymm, then as yyyy alone, and
            ' only when all three fail does the scan begin from the top. Records before the start
            ' date that the scan still meets are rejected by the range check below.
            If ApolloAPI.sx_Seek(Mid(Data1, 7, 4) & Mid(Data1, 4, 2) & Mid(Data1, 1, 2)) = 0 Then
                If ApolloAPI.sx_Seek(Mid(Data1, 7, 4) & Mid(Data1, 4, 2)) = 0 Then
                    If ApolloAPI.sx_Seek(Mid(Data1, 7, 4)) = 0 Then
                        ApolloAPI.sx_GoTop()
                    End If
                End If
            End If

            ' The loop leaves only through one of the two end-of-file checks; the check at the top
            ' also covers a table that is empty or already at its end.
            Do While 1 = 1
                Progress = Progress + 1
                ' Skipped on the first pass, when Progress is 1 and both percentages are still 0.
                If Progress > 1 Or Ic <> I1 Then
                    ' Example: with RecCount 400, record 2 gives Int(0.5) = 0, raised to 1, and
                    ' record 200 gives 50; anything above 100 is capped at 100.
                    I1 = Int(Progress / RecCount * 100)
                    If I1 = 0 Then
                        I1 = 1
                    End If
                    If I1 > 100 Then I1 = 100
                    ' The bar and labels are redrawn only when the whole percentage changes, so at
                    ' most about a hundred times per run rather than once per record.
                    If Ic <> I1 Then
                        ProgressBar.Maximum = 100
                        ProgressBar.Value = I1
                        labeltop.Text = Resources2.StringTable.GetString2(515206) & Trim(SessionState.AppState.ClientNote)
                        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
                        Ic = I1
                        ProgressBar.Refresh()
                    End If
                End If

                ApolloAPI.sx_Select(Data.BatchRunner.Setting47)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Includi = 0
                CodiceReg = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(534814)).Trim()
                DataK = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(258972)).Trim()
                CodiceAttivita = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(122734)).Trim()
                ' Sigla is the first two characters of the registration code and drives both the
                ' hidden column 11 and the row colouring.
                Sigla = Mid(CodiceReg, 1, 2)

                ApolloAPI.sx_Select(Data.BatchRunner.Setting47)
                ' The selection dates carry separators, so day, month and year start at positions
                ' 1, 4 and 7.
                D = Val(Mid(Data1, 1, 2))
                M = Val(Mid(Data1, 4, 2))
                A = Val(Mid(Data1, 7, 4))

                D2 = Val(Mid(Data2, 1, 2))
                M2 = Val(Mid(Data2, 4, 2))
                A2 = Val(Mid(Data2, 7, 4))

                ' DataK is stored as ddmmyyyy without separators, so its month and year start at
                ' positions 3 and 5.
                D1 = Val(Mid(DataK, 1, 2))
                M1 = Val(Mid(DataK, 3, 2))
                A1 = Val(Mid(DataK, 5, 4))
                bel = 0
                ' bel starts at 0 and the record is processed only if IsDatePartsInRange sets it
                ' to 1 for the record's day, month and year against the start and end parts.
                Calculations.DateChecks.IsDatePartsInRange(bel, A1, M1, D1, A, M, D, A2, M2, D2)

                If bel = 1 Then
                    ApolloAPI.sx_Select(Data.BatchRunner.Setting47)
                    Conto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93328)).Trim()
                    StrImporto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(322758)).Trim()
                    StrAnno = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(322802)).Trim()
                    StrPrec = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(322780)).Trim()
                    StrResiduo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(322822)).Trim()
                    SegnoDA = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(534836)).Trim()
                    DataInizio = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(322452)).Trim()
                    DataFine = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(322466)).Trim()
                    CodiceRicerca = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(534814)).Trim()
                    DescrAgg = ""
                    ' The extra description is looked up in the LastIndexThird area by the same
                    ' registration code; when no key matches, DescrAgg stays empty and the last
                    ' grid column is blank.
                    ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                    If ApolloAPI.sx_Seek(CodiceRicerca) <> 0 Then
                        StrDescr = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                        DescrAgg = Formatting.AmountFormatter.NormalizeTextSafe(StrDescr)
                    End If
                    ApolloAPI.sx_Select(Data.BatchRunner.Setting47)
                    Includi = 0
                    ' Padding Conto with seven spaces means an empty account yields a space as its
                    ' first character, so neither the cost nor the revenue test matches it.
                    If chkCosti.CheckState = CheckState.Checked And Mid(Conto & Space(7), 1, 1) = Resources2.StringTable.GetString2(46092) Then Includi = 1
                    If chkRicavi.CheckState = CheckState.Checked And Mid(Conto & Space(7), 1, 1) = Resources2.StringTable.GetString2(44972) Then Includi = 1
                    ' These two checks run after the cost and revenue checks and can only clear
                    ' Includi, so with the expiring option on, a record with a non-zero residual
                    ' is dropped even when its account class was selected.
                    If chkInScadenza.CheckState = CheckState.Checked And Val(StrResiduo) <> 0 Then Includi = 0
                    If Codice <> "" And Codice <> Conto Then Includi = 0
                    ' Records without an account are never added, even when Includi is 1.
                    If Conto <> "" And Includi = 1 Then
                        CodiceCerca = Conto
                        CodiceTrovato = Conto
                        ' The lookup receives the account as both search and found code, and
                        ' DescrCliFor is what is written to the description column.
                        CodeUtils.RecordLookup.FindRecord(CodiceCerca, CodiceTrovato, DescrCliFor, True)
                        ' Setting47 is reselected after the lookup so the following reads act on
                        ' the main table, whichever area the lookup left current.
                        ApolloAPI.sx_Select(Data.BatchRunner.Setting47)
                        StrDare = ""
                        StrAvere = ""
                        ' Records whose sign equals string-table entry 46 go to the debit side
                        ' with amounts kept positive; every other sign is treated as credit.
                        If SegnoDA = Resources2.StringTable.GetString2(46) Then
                            StrDare = ConvO.Format(Val(StrImporto), Resources2.StringTable.GetString2(60400))
                            ImpAnno = CDec(Val(StrAnno))
                            ImpPrec = CDec(Val(StrPrec))
                            ImpResiduo = CDec(Val(StrResiduo))
                            TotaleIniDare = TotaleIniDare + Val(StrImporto)
                            TotaleResiduoDare = TotaleResiduoDare + ImpResiduo
                            TotalePrecDare = TotalePrecDare + ImpPrec
                            TotaleAnnoDare = TotaleAnnoDare + ImpAnno
                            ' TotaleDare1 and TotaleAvere1 count rows per side, not amounts.
                            TotaleDare1 = TotaleDare1 + 1
                        Else
                            StrAvere = ConvO.Format(Val(StrImporto), Resources2.StringTable.GetString2(60400))
                            ' On the credit side the three period amounts are negated for display
                            ' and the totals add them back multiplied by -1, so credit totals stay
                            ' positive: a year amount of 120.50 shows as -120.50 in the grid and
                            ' adds 120.50 to TotaleAnnoAvere. The initial amount is not negated
                            ' and appears in the credit column as read.
                            ImpAnno = CDec(Val(StrAnno) * -1)
                            ImpPrec = CDec(Val(StrPrec) * -1)
                            ImpResiduo = CDec(Val(StrResiduo) * -1)
                            TotaleIniAvere = TotaleIniAvere + Val(StrImporto)
                            TotaleResiduoAvere = TotaleResiduoAvere + ImpResiduo * -1
                            totaleprecAvere = totaleprecAvere + ImpPrec * -1
                            TotaleAnnoAvere = TotaleAnnoAvere + ImpAnno * -1
                            TotaleAvere1 = TotaleAvere1 + 1
                        End If
                        StrImpAnno = ConvO.Format(ImpAnno, Resources2.StringTable.GetString2(60400))
                        StrImpPrec = ConvO.Format(ImpPrec, Resources2.StringTable.GetString2(60400))
                        StrImpResiduo = ConvO.Format(ImpResiduo, Resources2.StringTable.GetString2(60400))
                        ' Start and end dates of the period go through the same date format as the
                        ' record date in column 0.
                        StrDataInizio = ConvO.Format(DataInizio, Resources2.StringTable.GetString2(463620))
                        StrDataFine = ConvO.Format(DataFine, Resources2.StringTable.GetString2(463620))
                        ' The fourteen fields are joined with the separator string in column order
                        ' 0 to 13; the colouring below treats the new row as the last one in the
                        ' grid.
                        FlexRatei.AddItem(ConvO.Format(DataK, Resources2.StringTable.GetString2(463620)) & Resources2.StringTable.GetString2(11550) &
                                          Conto & Resources2.StringTable.GetString2(11550) &
                                          DescrCliFor & Resources2.StringTable.GetString2(11550) &
                                          CodiceReg & Resources2.StringTable.GetString2(11550) &
                                          CodiceAttivita & Resources2.StringTable.GetString2(11550) &
                                          StrDare & Resources2.StringTable.GetString2(11550) &
                                          StrAvere & Resources2.StringTable.GetString2(11550) &
                                          StrImpPrec & Resources2.StringTable.GetString2(11550) &
                                          StrImpAnno & Resources2.StringTable.GetString2(11550) &
                                          StrDataInizio & Resources2.StringTable.GetString2(11550) &
                                          StrDataFine & Resources2.StringTable.GetString2(11550) &
                                          Sigla & Resources2.StringTable.GetString2(11550) &
                                          StrImpResiduo & Resources2.StringTable.GetString2(11550) &
                                          DescrAgg, -1)
                        ' Rows whose two-character prefix differs from ClientNote get every cell
                        ' coloured dark red (RGB 160, 18, 18), one cell at a time through the Row
                        ' and Col cursor; the RowCount check keeps the cursor off an empty grid.
                        If Sigla <> SessionState.AppState.ClientNote Then
                            With FlexRatei
                                For Indice = 0 To .Cols - 1
                                    If .RowCount - 1 >= 0 Then
                                        .Row = .RowCount - 1
                                        .Col = Indice
                                        .CellForeColor = ColorTranslator.FromOle(RGB(160, 18, 18))
                                    End If
                                Next
                            End With
                        End If
                    End If
                    ' NumRighe counts every record that passed the date check, whether or not the
                    ' filters let it into the grid, so Esito becomes 3 only when the date range
                    ' itself matched nothing.
                    NumRighe = NumRighe + 1
                End If

                ApolloAPI.sx_Select(Data.BatchRunner.Setting47)
                ' Setting47 is selected again before the Skip because the lookups inside the pass
                ' switch areas.
                ApolloAPI.sx_Skip(1)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
            Loop

            ApolloAPI.sx_Select(Data.BatchRunner.Setting47)
            ApolloAPI.sx_SetTurboRead(False)
            ' sx_CloseAll closes every open area, so each call of BuildCompetenceReport reopens
            ' the tables it needs.
            ApolloAPI.sx_CloseAll()

            lblCompPrecDare.Text = ConvO.Format(TotalePrecDare, Resources2.StringTable.GetString2(60400))
            lblCompPrecAvere.Text = ConvO.Format(totaleprecAvere, Resources2.StringTable.GetString2(60400))
            lblCompAnnoDare.Text = ConvO.Format(TotaleAnnoDare, Resources2.StringTable.GetString2(60400))
            lblCompAnnoAvere.Text = ConvO.Format(TotaleAnnoAvere, Resources2.StringTable.GetString2(60400))

            lblValIniDare.Text = ConvO.Format(TotaleIniDare, Resources2.StringTable.GetString2(60400))
            lblValIniAvere.Text = ConvO.Format(TotaleIniAvere, Resources2.StringTable.GetString2(60400))

            lblResiduoDare.Text = ConvO.Format(TotaleResiduoDare, Resources2.StringTable.GetString2(60400))
            lblResiduoAvere.Text = ConvO.Format(TotaleResiduoAvere, Resources2.StringTable.GetString2(60400))

            ' Total competence per side sums previous-period, current-year and residual totals,
            ' rounded to two decimals: 30.10 + 50.25 + 19.65 gives 100.00.
            lblTotCompetenzeDare.Text = ConvO.Format(Math.Round(TotalePrecDare + TotaleAnnoDare + TotaleResiduoDare, 2), Resources2.StringTable.GetString2(60400))
            lblTotCompetenzeAvere.Text = ConvO.Format(Math.Round(totaleprecAvere + TotaleAnnoAvere + TotaleResiduoAvere, 2), Resources2.StringTable.GetString2(60400))
            ' The row counts use a separate count format rather than the amount format used for
            ' the other labels.
            lblLetteDare.Text = ConvO.Format(TotaleDare1, Resources2.StringTable.GetString2(534858))

            lblLetteAvere.Text = ConvO.Format(TotaleAvere1, Resources2.StringTable.GetString2(534858))
            labeltop.Visible = False
            labelfondo.Visible = False
            ProgressBar.Visible = False
            FlexRatei.Visible = True
            If NumRighe = 0 Then Esito = 3
        End Sub
    End Class
End Namespace
