' Builds an on-screen balance report in a grid and stores the shown amounts back into the account
' tables. GenerateBalanceGrid reads headings and loads the detail and difference account lists
' into two fixed arrays. It then walks the postings table twice: once for the previous year into
' one amount column, when that year is available, and once for the current year into the other.
' From those amounts it derives balancing differences, group results, whole-unit rounding
' adjustments and prefix totals, writes everything to the grid under a progress form, and lists
' postings whose account code matched no row. It finishes by calling SaveGridValues, which reads
' each grid row's hidden code and first amount column and writes the amount into whichever of the
' two account tables holds that code. All table access goes through sx_ calls on cursors opened by
' Data.BatchRunner, so each step reselects its cursor before reading.
Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides
Imports UC_FLEXGRID
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

Namespace BalanceReport
''' <summary>
''' Holds no module-level fields. The two functions share data only through the grid passed by
''' reference and through the cursors that Data.BatchRunner opens, which is why GenerateBalanceGrid
''' closes every cursor before it calls SaveGridValues.
''' </summary>
Module BalanceReportBuilder

    ''' <summary>
    ''' Fills the grid with headings, detail accounts, difference accounts and the balance message,
    ''' then saves the amounts back. It returns the print date, or a failure text when the user
    ''' cancels or stops after an error.
    ''' </summary>
    Public Function GenerateBalanceGrid(ByRef a As UC_DataGridView, ByVal c As String) As String

        ' From here on, any runtime error jumps to err_Esegui, where the user can retry the same
        ' statement or give up. Such errors include an array index beyond the fixed bounds, a
        ' late-bound operation on an unexpected value or a failing cursor call.
        On Error GoTo err_Esegui

        ' b collects unmatched-posting messages from index 1, and j counts them.
        Dim b(1000) As String
        ' decir is handed to BuildBalanceSheet, which can change it. It is zeroed before that call
        ' so a leftover value cannot be mistaken for the cancel code, and zeroed again before the
        ' grid is filled.
        Dim decir As Short
        ' z is only ever compared with zero, so any posting that increments it in either pass is
        ' enough to add the second detail section.
        Dim z As Integer
        Dim j As Integer
        ' Most working values are declared As Object, so arithmetic and comparisons on them and on
        ' the array cells are late bound. They take the numeric type of whatever was assigned,
        ' Double from sx_GetDouble or Decimal from the Decimal locals.
        Dim i9 As Object
        Dim i As Object
        Dim i2 As Object
        Dim i3 As Object
        Dim k As Object
        Dim riga14 As Object
        Dim DittaCartella As Object
        Dim MsgQuadra1 As Object
        Dim MsgQuadra2 As Object
        Dim Intestazione1 As Object
        Dim Intestazione2 As Object
        Dim Intestazione3 As Object
        Dim Intestazione4 As Object
        Dim Intestazione5 As Object
        Dim Intestazione6 As Object
        Dim AnnoPrec As Object
        Dim savac As Object
        Dim gmat As Object
        Dim preleva As Object
        Dim nDett As Object
        Dim nDiff As Object
        ' SuperMastro is set only by the archive header check and is read once, when deciding
        ' whether previous-year data may be loaded.
        Dim SuperMastro As Boolean
        Dim NomeFile As Object
        Dim NomeDitta As Object
        Dim temAz As Object
        Dim Hhld As Object
        Dim NomeOrig As Object
        Dim NomeDest As Object
        Dim rif As Object
        Dim seg As Object
        Dim dare As Object
        Dim avere As Object
        Dim testo1 As Object
        Dim testo2 As Object
        Dim imp As Object
        Dim cmx As Boolean
        Dim Cmj As Boolean
        Dim txsa As Object
        Dim leggi11 As Object
        Dim leggi2 As Object
        Dim cmnu_fsalva As String
        Dim ParStampaSuppletivaCC As Object
        Dim DataStampa As Object
        ' DiffDare and DiffAvere keep the rounded balancing differences. DiffDare is also compared
        ' with the result at the end to decide which closing message the grid shows.
        Dim DiffDare As Decimal
        Dim DiffAvere As Decimal
        Dim RisDareRip As Decimal
        Dim RisAvereRip As Decimal
        Dim c_sc As Object
        Dim p_sc As Object
        Dim s As Object
        Dim si As Object
        Dim cdc As Object
        Dim cod_m1 As Object
        Dim cod_m2 As Object
        ' ArrotDare and ArrotAvere hold the whole-unit gap between truncating the full result and
        ' summing truncated group totals. Their sign decides which rounding account receives them.
        Dim ArrotDare As Decimal
        Dim ArrotAvere As Decimal
        Dim RisultatoDare As Decimal
        Dim RisultatoAvere As Decimal
        Dim Gr1Dare As Decimal
        Dim Gr1Avere As Decimal
        Dim Gr1DareTr As Decimal
        Dim Gr1AvereTr As Decimal
        Dim Gr2Dare As Decimal
        Dim Gr2Avere As Decimal
        Dim Gr2DareTr As Decimal
        Dim Gr2AvereTr As Decimal
        Dim Gr3Dare As Decimal
        Dim Gr3Avere As Decimal
        Dim Gr3DareTr As Object
        Dim Gr3AvereTr As Object
        Dim Gr4Dare As Decimal
        Dim Gr4Avere As Decimal
        Dim Gr4DareTr As Decimal
        Dim Gr4AvereTr As Decimal
        Dim Gr5Dare As Decimal
        Dim Gr5Avere As Decimal
        Dim Gr5DareTr As Decimal
        Dim Gr5AvereTr As Decimal
        Dim Gr6Dare As Decimal
        Dim Gr6Avere As Decimal
        Dim Gr6DareTr As Decimal
        Dim Gr6AvereTr As Decimal
        ' RisTroncDare and RisTroncAvere are the result rebuilt from truncated group totals,
        ' compared with Fix of the full result to give the rounding gap.
        Dim RisTroncDare As Object
        Dim RisTroncAvere As Object
        Dim ps12 As Object
        Dim pa12 As Object
        Dim opc As Object
        Dim nop2 As Decimal
        Dim ctoe As Object
        Dim per As Object
        Dim fraz As Object
        Dim if2 As Decimal
        Dim sad As Object
        Dim sadom As Decimal
        Dim saa As Object
        Dim saadom As Decimal
        Dim rDare As Object
        Dim rAvere As Object
        Dim rDareM As Object
        Dim rAvereM As Object
        Dim opt As Object
        Dim optom As Object
        Dim calcolato As Boolean
        Dim codM As Object
        Dim ivaVal As Integer
        Dim ParIvaCod As String
        Dim diff As Object
        Dim diff2 As Decimal
        Dim y21 As Object
        Dim izm As Object
        Dim fin As Object
        Dim posz As Object
        Dim rga As Object
        Dim riga As Object
        Dim rigaPag As Object
        Dim nop As Object
        Dim primaCifra As Object
        Dim stampa_c As Object
        Dim vg As Object
        Dim vb As Object
        Dim t1 As Object
        Dim t2 As String
        Dim conto As Object
        Dim codp As Object
        Dim gasg As Object
        Dim fr As Object

        riga14 = RGB(10, 55, 105)

        ' Every slot from 1 to 1000 starts empty. Slot 0 is never written because j is incremented
        ' before each message is stored.
        For i9 = 1 To 1000
            b(i9) = ""
        Next

        ' SaveGridValues reads the code back from hidden column 3 and the amount from column 1.
        ' Every row built here must keep that column order.
        a.Cols = 7

        ' Column 0 holds descriptions and headings, so it is left aligned. The amount columns and
        ' the hidden columns are right aligned, so numbers of different width line up at their
        ' right edge.
        With a
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight

            ' Each VB6 font helper returns a new Font built from the one passed in, so size, name
            ' and weight are applied one after another, each starting from the previous result.
            .Font = VB6.FontChangeSize(.Font, 10)
            .Font = VB6.FontChangeName(.Font, Resources2.StringTable.GetString2(26250))
            .Font = VB6.FontChangeBold(.Font, False)
            ' Hiding keeps the columns in the grid, so SaveGridValues can still read the code from
            ' column 3 while the user sees only the description and the two amount columns.
            .ColHidden(3) = True
            .ColHidden(4) = True
            .ColHidden(5) = True
            .ColHidden(6) = True
        End With

        ' The progress form is shown without blocking and refreshed after each stage because the
        ' work below runs straight through without returning to the message loop. Its bar moves
        ' through 1, 5, 8, 10, 13, 15, 17 and 19 before the form closes.
        Dim Fase As New ProgressDialogs.ProgressForm
        With Fase
            .labeltop.Text = Resources2.StringTable.GetString2(1176060)
            .Text = Resources2.StringTable.GetString2(461274)
            .ProgressBar.Value = 1
            ' The percent label is Int(Value / Maximum * 100), so with a Maximum of 100 a Value of
            ' 5 shows 5.
            .labelfondo.Text = Str(Int(.ProgressBar.Value / .ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            .Show()
            .Refresh()
        End With


        ' After this batch runs, SecondCursor2 is selected and only its first record is read, for
        ' the company folder, the two balance messages and six heading lines. The cursor is closed
        ' straight after.
        Call Data.BatchRunner.RunUnorderedBatch("", True)

        sx_Select(Data.BatchRunner.SecondCursor2)

        sx_Go(1)
        ' The folder comes from the same field key that the account tables use for the account
        ' code.
        DittaCartella = sx_GetString(Resources2.StringTable.GetString2(79034))
        MsgQuadra1 = sx_GetString(Resources2.StringTable.GetString2(308520))
        MsgQuadra2 = sx_GetString(Resources2.StringTable.GetString2(308532))
        Intestazione1 = sx_GetString(Resources2.StringTable.GetString2(308544))
        Intestazione2 = sx_GetString(Resources2.StringTable.GetString2(308554))
        Intestazione3 = sx_GetString(Resources2.StringTable.GetString2(308564))
        Intestazione4 = sx_GetString(Resources2.StringTable.GetString2(308574))
        Intestazione5 = sx_GetString(Resources2.StringTable.GetString2(308584))
        Intestazione6 = sx_GetString(Resources2.StringTable.GetString2(308594))

        Call sx_Close()

        ' The previous year is ClientNote minus one, as text, so 9 gives 8. A negative value is
        ' replaced, and one-character values get a prefix so the year part of the file names is at
        ' least two characters.
        AnnoPrec = Trim(Str(Val(SessionState.AppState.ClientNote) - 1))
        If Val(AnnoPrec) < 0 Then

            AnnoPrec = Resources2.StringTable.GetString2(598860)

        End If

        If Len(AnnoPrec) < 2 Then

            AnnoPrec = Resources2.StringTable.GetString2(1580) + AnnoPrec

        End If


        ' The suffix is added before the folder name is spliced into the previous-year source path
        ' further down.
        DittaCartella = Trim(DittaCartella) & Resources2.StringTable.GetString2(313882)

        ' Rows are 1-based and index 0 is unused. Column 1 is the code padded or cut to eight
        ' characters and column 2 the description. Column 3 is the current-year amount and column
        ' 4 the previous-year amount. Column 5 marks total rows and column 6 is extra text. More
        ' than 500 records raise an error into err_Esegui.
        Dim TotsaldiDett(500, 6) As Object
        Dim TotSaldiDiff(500, 6) As Object

        ' z is set once here and keeps growing through both posting passes.
        z = 0
        ' SaveGridValues opens this same detail table through the same batch and writes the final
        ' amounts back to it.
        Call Data.BatchRunner.RunOrderedSetBatch("", True)
        sx_Select(Data.BatchRunner.FifthCursor2)

        ' i9 doubles as record number and array row, so array row n always describes record n of
        ' the table.
        i9 = 1
        ' Loading stops at end of file or at the first code starting with either marker character.
        ' Nothing after that record is loaded.
        Do

            ' Reselecting on every pass keeps sx_Go and the reads on this cursor even if another
            ' cursor was selected in between.
            sx_Select(Data.BatchRunner.FifthCursor2)

            sx_Go(i9)
            If sx_Eof() Then Exit Do
            savac = sx_GetString(Resources2.StringTable.GetString2(79034))
            If Mid(savac, 1, 1) = Resources2.StringTable.GetString2(58) Or Mid(savac, 1, 1) = Resources2.StringTable.GetString2(64) Then Exit Do
            ' Padding and then cutting gives every stored code exactly eight characters, the width
            ' the posting texts are cut to before they are compared with it.
            TotsaldiDett(i9, 1) = Mid(sx_GetString(Resources2.StringTable.GetString2(79034)) + Space(8), 1, 8)
            TotsaldiDett(i9, 2) = sx_GetString(Resources2.StringTable.GetString2(254814))
            gmat = sx_GetString(Resources2.StringTable.GetString2(254822))
            preleva = sx_GetString(Resources2.StringTable.GetString2(254838))
            ' Both amount cells start at zero, so the late-bound additions in the posting passes
            ' begin from a number rather than Nothing.
            TotsaldiDett(i9, 3) = 0
            TotsaldiDett(i9, 4) = 0
            ' The fifth field is later read with Val as a prefix length. A total row with 2 there
            ' sums every non-total row whose code shares its first two characters, and an empty
            ' field marks an ordinary account.
            TotsaldiDett(i9, 5) = preleva
            ' The sixth field is shown in a hidden grid column. In whole-unit mode, a non-empty
            ' sixth field makes the row count in the fractional-part sums.
            TotsaldiDett(i9, 6) = sx_GetString(Resources2.StringTable.GetString2(256386))
            i9 = i9 + 1

            sx_Go(i9)

        Loop

        sx_Select(Data.BatchRunner.FifthCursor2)
        sx_Close()

        ' The loop leaves i9 on the first record not loaded, so nDett is the number of rows
        ' filled. It is 0 when the first record is already at end of file or starts with a marker,
        ' and every later loop over the array then does nothing.
        nDett = i9 - 1

        Fase.ProgressBar.Value = 5
        Fase.labelfondo.Text = Str(Int(Fase.ProgressBar.Value / Fase.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
        Fase.Show()
        Fase.Refresh()
        ' The difference accounts load into TotSaldiDiff by the same rules. This loop advances
        ' only through the sx_Go at its top.
        Call Data.BatchRunner.OpenReportTextColumnTable("", True)
        sx_Select(Data.BatchRunner.ReportTextColumnArea)

        i9 = 1
        Do

            sx_Select(Data.BatchRunner.ReportTextColumnArea)

            sx_Go(i9)
            If sx_Eof() Then Exit Do
            savac = sx_GetString(Resources2.StringTable.GetString2(79034))
            If Mid(savac, 1, 1) = Resources2.StringTable.GetString2(58) Or Mid(savac, 1, 1) = Resources2.StringTable.GetString2(64) Then Exit Do
            TotSaldiDiff(i9, 1) = Mid(sx_GetString(Resources2.StringTable.GetString2(79034)) + Space(8), 1, 8)
            TotSaldiDiff(i9, 2) = sx_GetString(Resources2.StringTable.GetString2(254814))
            gmat = sx_GetString(Resources2.StringTable.GetString2(254822))
            preleva = sx_GetString(Resources2.StringTable.GetString2(254838))
            TotSaldiDiff(i9, 3) = 0
            TotSaldiDiff(i9, 4) = 0
            TotSaldiDiff(i9, 5) = preleva
            TotSaldiDiff(i9, 6) = sx_GetString(Resources2.StringTable.GetString2(256386))
            i9 = i9 + 1
        Loop
        sx_Select(Data.BatchRunner.ReportTextColumnArea)
        sx_Close()
        ' nDiff counts the difference rows loaded, in the same way as nDett.
        nDiff = i9 - 1

        Fase.ProgressBar.Value = 8
        Fase.labelfondo.Text = Str(Int(Fase.ProgressBar.Value / Fase.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
        Fase.Show()
        Fase.Refresh()

        SuperMastro = False
        ' The archive header is checked only when the previous year is exactly 8. Its flag lets
        ' years up to 8 still load previous-year data.
        If Val(AnnoPrec) = 8 Then
            ' The header file name joins client code, region, a spacer, a report source text, the
            ' previous year of at least two characters and a fixed ending.
            NomeFile = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportSourceText & AnnoPrec & Resources2.StringTable.GetString2(177556)
            If Dir(NomeFile) = "" Then
                MsgBox(Resources2.StringTable.GetString2(331882) & NomeDitta & Resources2.StringTable.GetString2(331932) & Resources2.StringTable.GetString2(2238) & Resources2.StringTable.GetString2(2238) & Resources2.StringTable.GetString2(1176114), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                ' With the header file missing, every cursor is closed and SuperMastro stays
                ' False, so the check below turns off previous-year loading.
                Call sx_CloseAll()
            Else
                ' The header file is opened into the SecondCursor2 slot, free again since the
                ' headings cursor closed, and its third record carries the flag text.
                Data.BatchRunner.SecondCursor2 = Data.BatchRunner.TryOpenUniqueFile(NomeFile, "", Resources2.StringTable.GetString2(396))
                sx_Go(3)
                If Not sx_Eof() Then
                    temAz = sx_GetString(Resources2.StringTable.GetString2(425266)).Trim()
                    ' The comparison is on the trimmed field, so trailing spaces in the stored
                    ' flag do not matter.
                    If temAz = Resources2.StringTable.GetString2(1176146) Then SuperMastro = True
                End If
                Call sx_Close()
            End If
        End If

        ' A value of 1 means previous-year amounts are loaded into column 4. It is cleared for
        ' years up to 8 without the flag, or when the source file is missing.
        Hhld = 1
        If Val(AnnoPrec) <= 8 And Not SuperMastro Then

            Hhld = 0
            ' The message includes AnnoPrec twice and only informs; the build continues with Hhld
            ' at 0.
            If Trim(AnnoPrec) <> "" Then
                MsgBox(Resources2.StringTable.GetString2(1176158) & Resources2.StringTable.GetString2(1176326) + AnnoPrec + Resources2.StringTable.GetString2(2238) + Resources2.StringTable.GetString2(2238) + Resources2.StringTable.GetString2(1176432) + AnnoPrec, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            End If

        End If


        ' The previous-year file is copied over the current destination before it is read.
        ' Otherwise the secondary table is emptied so no old rows remain.
        If AnnoPrec <> Resources2.StringTable.GetString2(45662) And Len(DittaCartella) <> 0 Then
            NomeOrig = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(DittaCartella) & SessionState.AppState.ButtonSortText & AnnoPrec & Resources2.StringTable.GetString2(90252)
            ' The destination name uses ClientNote, the current year, with the same fixed ending
            ' as the source, so the replace targets the current-year file of that kind.
            NomeDest = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonCalculateText & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(90252)
            If Dir(NomeOrig) = "" Then
                MsgBox(Resources2.StringTable.GetString2(1155642), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                ' A missing source turns off the previous-year pass, but the build continues with
                ' current-year amounts only.
                Hhld = 0
            Else
                Call FileUtilities.FileReplacer.ReplaceFile(NomeOrig, NomeDest, Resources2.StringTable.GetString2(70))
            End If
        Else
            ' If Hhld is still 1 here, the previous-year pass then opens this emptied table and
            ' finds no postings, leaving every column-4 amount at zero.
            Call Data.BatchRunner.RunSecondaryOrderPass(Resources2.StringTable.GetString2(70), True)
            sx_Select(Data.BatchRunner.SecondaryPageCursor)
            sx_Zap()
            sx_Close()
        End If

        Fase.ProgressBar.Value = 10
        Fase.labelfondo.Text = Str(Int(Fase.ProgressBar.Value / Fase.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
        Fase.Show()
        Fase.Refresh()

        ' First pass: previous-year postings go into column 4. The second pass below writes
        ' current-year postings into column 3.
        If Hhld = 1 Then

            ' The loop uses two cursors, the postings table and PrimaryPosition, and both are
            ' closed once this pass ends, so the current-year pass opens them again.
            Call Data.BatchRunner.RunOrderedCapture("", True)
            ' j is reset only here. The current-year pass appends to the same list, so the message
            ' dialog shows unmatched postings from both years.
            j = 0

            Call Data.BatchRunner.RunSecondaryOrderPass(Resources2.StringTable.GetString2(70), True)
            sx_Select(Data.BatchRunner.SecondaryPageCursor)
            sx_GoTop()

            Do While Not sx_Eof()

                ' The inner lookup selects PrimaryPosition, so the postings cursor must be
                ' selected again before each read, or the fields would come from the wrong table.
                sx_Select(Data.BatchRunner.SecondaryPageCursor)
                rif = sx_GetString(Resources2.StringTable.GetString2(127532))
                seg = sx_GetString(Resources2.StringTable.GetString2(44606))
                dare = sx_GetDouble(Resources2.StringTable.GetString2(127574))
                avere = sx_GetDouble(Resources2.StringTable.GetString2(127584))
                ' Only the first eight characters of each account text take part, matching the
                ' eight-character codes in the arrays.
                testo1 = Mid(sx_GetString(Resources2.StringTable.GetString2(131136)), 1, 8)
                testo2 = Mid(sx_GetString(Resources2.StringTable.GetString2(131148)), 1, 8)
                ' imp is always the unsigned net. For example, debit 100 and credit 30 give 70,
                ' which is then negated when the posted account falls in the listed prefixes.
                imp = Math.Abs(dare - avere)
                cmx = False
                ' A posting with both amounts zero is ignored completely: it is not counted in z,
                ' not posted and not reported.
                If dare <> 0 Or avere <> 0 Then

                    ' Rows starting with this marker are counted in z, and z above zero adds the
                    ' second detail section to the grid. Such a row is skipped when its credit
                    ' exceeds its debit.
                    If Mid(rif, 1, 1) = Resources2.StringTable.GetString2(45954) Then
                        z = z + 1
                        If dare < avere Then
                            cmx = True
                        End If
                    End If

                    ' Postings whose reference starts with the other marker never reach either
                    ' list and are not reported as unmatched.
                    If Mid(rif, 1, 1) <> Resources2.StringTable.GetString2(46104) And cmx = False Then

                        ' Equal amounts net to zero, so such a posting adds nothing and is also
                        ' not reported.
                        If (dare - avere) <> 0 Then

                            ' The first character of rif, read as a number, is the record position
                            ' in PrimaryPosition. Its type field decides whether the amount goes
                            ' to the detail list or the difference list. A non-digit reads as 0.
                            sx_Select(Data.BatchRunner.PrimaryPosition)
                            sx_Go(Val(Mid(rif, 1, 1)))
                            ' The type field of that position record routes the amount. Two values
                            ' send it to the detail list and a third to the difference list; any
                            ' other value drops it without a message.
                            txsa = sx_GetString(Resources2.StringTable.GetString2(254872))
                            If txsa = Resources2.StringTable.GetString2(94) Or txsa = Resources2.StringTable.GetString2(366) Then

                                Cmj = False
                                ' The debit side posts to the first account text and the credit
                                ' side to the second. Each is cut to eight characters so it
                                ' compares with the padded codes in the arrays.
                                If dare > avere Then
                                    leggi11 = testo1
                                    If Mid(leggi11, 1, 1) = Resources2.StringTable.GetString2(94) Or Mid(leggi11, 1, 2) = Resources2.StringTable.GetString2(1176628) Then
                                        imp = -imp
                                    End If
                                Else
                                    leggi11 = testo2
                                    If Mid(leggi11, 1, 1) = Resources2.StringTable.GetString2(46) Or Mid(leggi11, 1, 2) = Resources2.StringTable.GetString2(1176636) Then
                                        imp = -imp
                                    End If
                                End If
                                ' Setting i9 to nDett ends the For after this pass, so only the
                                ' first row with a matching code is credited. Rows with a
                                ' non-empty fifth column are totals and never take direct
                                ' postings.
                                For i9 = 1 To nDett
                                    If leggi11 = TotsaldiDett(i9, 1) And leggi11 <> "" And Trim(TotsaldiDett(i9, 5)) = "" Then
                                        ' Each posting is rounded to two decimals before it is
                                        ' added, using Math.Round's default midpoint rule, which
                                        ' rounds halves to the even digit.
                                        TotsaldiDett(i9, 4) = TotsaldiDett(i9, 4) + Math.Round(imp, 2)
                                        i9 = nDett
                                        Cmj = True
                                    End If
                                Next
                                ' Unmatched postings are listed only when IsStateAllowed returns
                                ' true. b holds at most 1000 entries.
                                If Not Cmj And AmountTools.AppHelpers.IsStateAllowed() Then
                                    j = j + 1
                                    ' Each message names the year, the reference and seg, so the
                                    ' user can find the posting that matched no account row.
                                    b(j) = Resources2.StringTable.GetString2(1176644) & AnnoPrec & Resources2.StringTable.GetString2(1158858) & rif & Resources2.StringTable.GetString2(106850) & seg
                                End If

                            End If

                            If txsa = Resources2.StringTable.GetString2(70) Then

                                Cmj = False
                                If dare > avere Then
                                    leggi11 = testo1
                                    leggi2 = Mid(leggi11, 1, 2)
                                    ' On the dare side the amount is negated for two two-character
                                    ' groups and two six-character codes, except one six-character
                                    ' code that keeps its sign. The avere side has its own lists,
                                    ' and each side exempts a code that the other side negates.
                                    If leggi2 = Resources2.StringTable.GetString2(1176746) Or leggi2 = Resources2.StringTable.GetString2(1176754) Or Mid(leggi11, 1, 6) = Resources2.StringTable.GetString2(1176762) Or Mid(leggi11, 1, 6) = Resources2.StringTable.GetString2(1176778) Then
                                        If Mid(leggi11, 1, 6) <> Resources2.StringTable.GetString2(1176794) Then
                                            imp = -imp
                                        End If
                                    End If
                                Else
                                    leggi11 = testo2
                                    leggi2 = Mid(leggi11, 1, 2)
                                    If leggi2 = Resources2.StringTable.GetString2(1176810) Or leggi2 = Resources2.StringTable.GetString2(1176818) Or leggi2 = Resources2.StringTable.GetString2(1176826) Or Mid(leggi11, 1, 6) = Resources2.StringTable.GetString2(1176794) Or Mid(leggi11, 1, 6) = Resources2.StringTable.GetString2(1176834) Then
                                        If Mid(leggi11, 1, 6) <> Resources2.StringTable.GetString2(1176778) Then
                                            imp = -imp
                                        End If
                                    End If
                                End If
                                ' Matching uses the same first-match rule as the detail list: only
                                ' the first ordinary row with the code takes the amount, and total
                                ' rows are passed over.
                                For i9 = 1 To nDiff
                                    If leggi11 = TotSaldiDiff(i9, 1) And leggi11 <> "" And Trim(TotSaldiDiff(i9, 5)) = "" Then
                                        TotSaldiDiff(i9, 4) = TotSaldiDiff(i9, 4) + Math.Round(imp, 2)
                                        i9 = nDiff
                                        Cmj = True
                                    End If
                                Next
                                If Not Cmj And AmountTools.AppHelpers.IsStateAllowed() Then
                                    j = j + 1
                                    b(j) = Resources2.StringTable.GetString2(1176850) & AnnoPrec & Resources2.StringTable.GetString2(1155884) & rif & Resources2.StringTable.GetString2(106850) & seg
                                End If
                            End If

                        End If

                    End If

                End If

                ' The postings cursor is reselected before skipping because the lookup above left
                ' PrimaryPosition selected.
                sx_Select(Data.BatchRunner.SecondaryPageCursor)
                sx_Skip(1)

            Loop
            sx_Select(Data.BatchRunner.SecondaryPageCursor)
            sx_Close()
            sx_Select(Data.BatchRunner.PrimaryPosition)
            sx_Close()

        End If

        GenerateBalanceGrid = Resources2.StringTable.GetString2(1580)

        decir = 0

        ' c selects the BuildBalanceSheet mode; the other mode starts from a blank ten-character
        ' date. A decir of 3 afterwards abandons the build after closing all cursors and the
        ' progress form.
        If c = Resources2.StringTable.GetString2(1160272) Then
            ' In this mode the date starts as the current date-time text, and BuildBalanceSheet
            ' can replace it before it is used as the grid date.
            cmnu_fsalva = SessionState.AppState.CurrentDateTimeText
            ' The progress form is hidden for the call and shown again afterwards, whatever the
            ' outcome, before decir is checked.
            Fase.Hide()
            Call ProcessRunner.BalanceReports5.BuildBalanceSheet(decir, cmnu_fsalva, Resources2.StringTable.GetString2(480), False, False, True, False)
            Fase.Show()

            If decir = 3 Then
                ' On cancel, every cursor is closed and the progress form is closed before
                ' returning, so nothing from this build stays open.
                Call sx_CloseAll()
                Fase.Close()

                ' In this string function the return value becomes the text -1.
                Return -1
            End If
        Else
            cmnu_fsalva = Space(10)
            Fase.Hide()
            Call ProcessRunner.BalanceReports5.BuildBalanceSheet(decir, cmnu_fsalva, Resources2.StringTable.GetString2(52), False, False, True, False)
            Fase.Show()

            If decir = 3 Then
                Call sx_CloseAll()
                Fase.Close()

                ' This is the same text the error handler returns, so a caller sees a cancel here
                ' and an abandoned error alike.
                Return Resources2.StringTable.GetString2(8578)
            End If
        End If

        ' 99 truncates group and VAT totals to whole units, and 2 keeps decimals. The same value
        ' is passed to FormatFixedDouble for every amount cell.
        If SessionState.AppState.IsFirstRun Then
            ParStampaSuppletivaCC = 2
        Else
            ParStampaSuppletivaCC = 99
        End If

        ' The date returned by BuildBalanceSheet heads the grid and is also the return value.
        DataStampa = cmnu_fsalva
        GenerateBalanceGrid = DataStampa

        Fase.ProgressBar.Value = 13
        Fase.labelfondo.Text = Str(Int(Fase.ProgressBar.Value / Fase.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
        Fase.Show()
        Fase.Refresh()

        ' Both cursors were closed at the end of the previous-year pass, so they are opened again
        ' before this loop. The postings table is opened here with an empty argument, unlike in
        ' that pass.
        Call Data.BatchRunner.RunOrderedCapture("", True)
        Call Data.BatchRunner.RunSecondaryOrderPass("", True)

        sx_Select(Data.BatchRunner.SecondaryPageCursor)
        sx_GoTop()
        ' This loop applies the previous-year rules case by case, but it adds into column 3 and
        ' puts ClientNote in its messages.
        Do While Not sx_Eof()

            sx_Select(Data.BatchRunner.SecondaryPageCursor)
            rif = sx_GetString(Resources2.StringTable.GetString2(127532))
            seg = sx_GetString(Resources2.StringTable.GetString2(44606))
            dare = sx_GetDouble(Resources2.StringTable.GetString2(127574))
            avere = sx_GetDouble(Resources2.StringTable.GetString2(127584))
            testo1 = Mid(sx_GetString(Resources2.StringTable.GetString2(131136)), 1, 8)
            testo2 = Mid(sx_GetString(Resources2.StringTable.GetString2(131148)), 1, 8)

            imp = Math.Abs(dare - avere)
            cmx = False

            If dare <> 0 Or avere <> 0 Then
                If Mid(rif, 1, 1) = Resources2.StringTable.GetString2(45954) Then
                    z = z + 11
                    If dare < avere Then
                        cmx = True
                    End If
                End If

                If Mid(rif, 1, 1) <> Resources2.StringTable.GetString2(46104) And cmx = False Then

                    If (dare - avere) <> 0 Then

                        sx_Select(Data.BatchRunner.PrimaryPosition)
                        sx_Go(Val(Mid(rif, 1, 1)))
                        txsa = sx_GetString(Resources2.StringTable.GetString2(254872))
                        If txsa = Resources2.StringTable.GetString2(94) Or txsa = Resources2.StringTable.GetString2(366) Then

                            Cmj = False
                            If dare > avere Then

                                leggi11 = testo1
                                If Mid(leggi11, 1, 1) = Resources2.StringTable.GetString2(94) Or Mid(leggi11, 1, 2) = Resources2.StringTable.GetString2(1176628) Then
                                    imp = -1 * imp
                                End If
                            Else

                                leggi11 = testo2
                                If Mid(leggi11, 1, 1) = Resources2.StringTable.GetString2(46) Or Mid(leggi11, 1, 2) = Resources2.StringTable.GetString2(1176636) Then
                                    imp = -1 * imp
                                End If
                            End If

                            For i9 = 1 To nDett

                                If leggi11 = TotsaldiDett(i9, 1) And leggi11 <> "" And Trim(TotsaldiDett(i9, 5)) = "" Then
                                    TotsaldiDett(i9, 3) = TotsaldiDett(i9, 3) + Math.Round(imp, 2)
                                    i9 = nDett
                                    Cmj = True
                                End If

                            Next

                            If Not Cmj And AmountTools.AppHelpers.IsStateAllowed() Then
                                j = j + 1
                                b(j) = Resources2.StringTable.GetString2(1176850) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1155884) & rif & Resources2.StringTable.GetString2(106850) & seg
                            End If

                        End If

                        If txsa = Resources2.StringTable.GetString2(70) Then

                            Cmj = False

                            If dare > avere Then

                                leggi11 = testo1
                                leggi2 = Mid(leggi11, 1, 2)
                                If leggi2 = Resources2.StringTable.GetString2(1176746) Or leggi2 = Resources2.StringTable.GetString2(1176754) Or Mid(leggi11, 1, 6) = Resources2.StringTable.GetString2(1176762) Or Mid(leggi11, 1, 6) = Resources2.StringTable.GetString2(1176778) Then
                                    If Mid(leggi11, 1, 6) <> Resources2.StringTable.GetString2(1176794) Then
                                        imp = -imp
                                    End If
                                End If
                            Else

                                leggi11 = testo2
                                leggi2 = Mid(leggi11, 1, 2)
                                If leggi2 = Resources2.StringTable.GetString2(1176810) Or leggi2 = Resources2.StringTable.GetString2(1176818) Or leggi2 = Resources2.StringTable.GetString2(1176826) Or Mid(leggi11, 1, 6) = Resources2.StringTable.GetString2(1176794) Or Mid(leggi11, 1, 6) = Resources2.StringTable.GetString2(1176834) Then

                                    If Mid(leggi11, 1, 6) <> Resources2.StringTable.GetString2(1176778) Then
                                        imp = -imp
                                    End If
                                End If

                            End If

                            For i9 = 1 To nDiff

                                If leggi11 = TotSaldiDiff(i9, 1) And leggi11 <> "" And Trim(TotSaldiDiff(i9, 5)) = "" Then
                                    TotSaldiDiff(i9, 3) = TotSaldiDiff(i9, 3) + Math.Round(imp, 2)
                                    i9 = nDiff
                                    Cmj = True
                                End If

                            Next

                            If Not Cmj And AmountTools.AppHelpers.IsStateAllowed() Then
                                j = j + 1
                                b(j) = Resources2.StringTable.GetString2(1176850) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1155884) & rif & Resources2.StringTable.GetString2(106850) & seg
                            End If
                        End If

                    End If
                End If
            End If
            sx_Select(Data.BatchRunner.SecondaryPageCursor)
            sx_Skip(1)
        Loop
        sx_Select(Data.BatchRunner.SecondaryPageCursor)
        ' Closing both cursors here frees them before the totals, which work only on the arrays.
        sx_Close()
        sx_Select(Data.BatchRunner.PrimaryPosition)
        sx_Close()

        Fase.ProgressBar.Value = 15
        Fase.labelfondo.Text = Str(Int(Fase.ProgressBar.Value / Fase.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
        Fase.Show()
        Fase.Refresh()

        ' The totals below work purely on the two arrays; no table is read again until
        ' SaveGridValues.
        DiffDare = 0
        DiffAvere = 0
        RisDareRip = 0
        RisAvereRip = 0

        ' c_sc and s collect the current-year amounts of the two sides, and p_sc and si the
        ' previous-year amounts, each as a non-negative sum.
        c_sc = 0
        p_sc = 0
        s = 0
        si = 0
        cdc = Resources2.StringTable.GetString2(480)

        ' Detail rows feed two sides by their first code character. A negative amount counts on
        ' the opposite side as an absolute value, so the two differences below come out as
        ' balancing amounts.
        For i = 1 To nDett

            If Mid(TotsaldiDett(i, 1), 1, 1) = Resources2.StringTable.GetString2(46) Then
                If TotsaldiDett(i, 3) < 0 Then
                    s = s + Math.Abs(TotsaldiDett(i, 3))
                    cdc = Resources2.StringTable.GetString2(46)
                Else
                    c_sc = c_sc + TotsaldiDett(i, 3)
                End If

                If TotsaldiDett(i, 4) < 0 Then
                    si = si + Math.Abs(TotsaldiDett(i, 4))
                Else
                    p_sc = p_sc + TotsaldiDett(i, 4)
                End If
            End If

            If Mid(TotsaldiDett(i, 1), 1, 1) = Resources2.StringTable.GetString2(94) Then
                ' For example, a row of this kind with column 3 at -50 adds 50 to c_sc, while +50
                ' adds 50 to s. A row of the first kind does the opposite.
                If TotsaldiDett(i, 3) < 0 Then
                    c_sc = c_sc + Math.Abs(TotsaldiDett(i, 3))
                    cdc = Resources2.StringTable.GetString2(94)
                Else
                    s = s + TotsaldiDett(i, 3)
                End If

                If TotsaldiDett(i, 4) < 0 Then
                    p_sc = p_sc + Math.Abs(TotsaldiDett(i, 4))
                Else
                    si = si + TotsaldiDett(i, 4)
                End If
            End If
        Next

        ' CALCOLO DIFFERENZE SALDI DAVERE E A'AVERE

        DiffDare = Math.Round(c_sc - s, 2)
        ' DiffAvere is the same calculation on the previous-year sums; for example, p_sc 800 and
        ' si 950 give -150.
        DiffAvere = Math.Round(p_sc - si, 2)

        ' A non-negative difference is posted to one balancing account, a negative one to another.
        ' For example, c_sc 1200.50 and s 1000.25 give DiffDare 200.25.
        For i = 1 To nDett
            If DiffDare >= 0 Then
                If Mid(TotsaldiDett(i, 1), 1, 8) = Resources2.StringTable.GetString2(1170300) Then
                    TotsaldiDett(i, 3) = TotsaldiDett(i, 3) + DiffDare
                End If
            Else
                If Mid(TotsaldiDett(i, 1), 1, 8) = Resources2.StringTable.GetString2(1176956) Then
                    ' A negative difference is added as it is, so it lowers this account: a
                    ' DiffDare of -40 reduces column 3 by 40.
                    TotsaldiDett(i, 3) = TotsaldiDett(i, 3) + DiffDare
                End If
            End If

            If DiffAvere >= 0 Then
                If Mid(TotsaldiDett(i, 1), 1, 8) = Resources2.StringTable.GetString2(1170300) Then
                    TotsaldiDett(i, 4) = TotsaldiDett(i, 4) + DiffAvere
                End If
            Else
                If Mid(TotsaldiDett(i, 1), 1, 8) = Resources2.StringTable.GetString2(1176956) Then
                    TotsaldiDett(i, 4) = TotsaldiDett(i, 4) + DiffAvere
                End If
            End If
        Next

        cod_m1 = Math.Round(c_sc, 2)
        cod_m2 = Math.Round(s, 2)

        ' All group totals start at zero. Each group has a plain sum and a sum of truncated
        ' amounts.
        ArrotDare = 0
        ArrotAvere = 0
        RisultatoDare = 0
        RisultatoAvere = 0
        Gr1Dare = 0
        Gr1Avere = 0
        Gr2Dare = 0
        Gr2Avere = 0
        Gr3Dare = 0
        Gr3Avere = 0
        Gr4Dare = 0
        Gr4Avere = 0
        Gr5Dare = 0
        Gr5Avere = 0
        Gr6Dare = 0
        Gr6Avere = 0
        Gr1DareTr = 0
        Gr1AvereTr = 0
        Gr2DareTr = 0
        Gr2AvereTr = 0
        Gr3DareTr = 0
        Gr3AvereTr = 0
        Gr4DareTr = 0
        Gr4AvereTr = 0
        Gr5DareTr = 0
        Gr5AvereTr = 0
        Gr6DareTr = 0
        Gr6AvereTr = 0

        ' Only ordinary rows, those with an empty fifth field, enter a group, so total rows are
        ' never counted twice. A code starting with neither prefix adds nothing here.
        For i2 = 1 To nDiff

            ctoe = Mid(TotSaldiDiff(i2, 1), 1, 2)

            If Trim(TotSaldiDiff(i2, 5)) = "" Then
                If ctoe = Resources2.StringTable.GetString2(1176746) Then
                    Gr1Dare = Gr1Dare + TotSaldiDiff(i2, 3)
                    Gr1Avere = Gr1Avere + TotSaldiDiff(i2, 4)
                    ' The Tr totals add Fix of each amount, which truncates toward zero, so
                    ' Fix(-3.7) is -3. The plain totals keep the decimals. Both sets are kept so
                    ' the rounding gap can be measured afterwards.
                    Gr1DareTr = Gr1DareTr + Fix(TotSaldiDiff(i2, 3))
                    Gr1AvereTr = Gr1AvereTr + Fix(TotSaldiDiff(i2, 4))
                End If
                If ctoe = Resources2.StringTable.GetString2(1176818) Then
                    Gr2Dare = Gr2Dare + TotSaldiDiff(i2, 3)
                    Gr2Avere = Gr2Avere + TotSaldiDiff(i2, 4)
                    Gr2DareTr = Gr2DareTr + Fix(TotSaldiDiff(i2, 3))
                    Gr2AvereTr = Gr2AvereTr + Fix(TotSaldiDiff(i2, 4))
                End If
            End If

        Next

        ' A second loop over the same rows fills groups 3 to 6 with the same ordinary-row filter.
        For i3 = 1 To nDiff
            If Trim(TotSaldiDiff(i3, 5)) = "" Then
                If Mid(TotSaldiDiff(i3, 1), 1, 2) = Resources2.StringTable.GetString2(1176810) Then
                    Gr3Dare = Gr3Dare + TotSaldiDiff(i3, 3)
                    Gr3Avere = Gr3Avere + TotSaldiDiff(i3, 4)
                    Gr3DareTr = Gr3DareTr + Fix(TotSaldiDiff(i3, 3))
                    Gr3AvereTr = Gr3AvereTr + Fix(TotSaldiDiff(i3, 4))
                End If
                If Mid(TotSaldiDiff(i3, 1), 1, 2) = Resources2.StringTable.GetString2(1176754) Then
                    ' Inside group 4 one six-character sub-account is subtracted instead of added.
                    ' Group 5 does the same, and group 6 takes only two sub-accounts, one added
                    ' and one subtracted.
                    If Mid(TotSaldiDiff(i3, 1), 1, 6) <> Resources2.StringTable.GetString2(1176794) Then
                        Gr4Dare = Gr4Dare + TotSaldiDiff(i3, 3)
                        Gr4Avere = Gr4Avere + TotSaldiDiff(i3, 4)
                        Gr4DareTr = Gr4DareTr + Fix(TotSaldiDiff(i3, 3))
                        Gr4AvereTr = Gr4AvereTr + Fix(TotSaldiDiff(i3, 4))
                    Else
                        Gr4Dare = Gr4Dare - TotSaldiDiff(i3, 3)
                        Gr4Avere = Gr4Avere - TotSaldiDiff(i3, 4)
                        Gr4DareTr = Gr4DareTr - Fix(TotSaldiDiff(i3, 3))
                        Gr4AvereTr = Gr4AvereTr - Fix(TotSaldiDiff(i3, 4))
                    End If
                End If
                If Mid(TotSaldiDiff(i3, 1), 1, 2) = Resources2.StringTable.GetString2(1176976) Then
                    If Mid(TotSaldiDiff(i3, 1), 1, 6) <> Resources2.StringTable.GetString2(1176834) Then
                        Gr5Dare = Gr5Dare + TotSaldiDiff(i3, 3)
                        Gr5Avere = Gr5Avere + TotSaldiDiff(i3, 4)
                        Gr5DareTr = Gr5DareTr + Fix(TotSaldiDiff(i3, 3))
                        Gr5AvereTr = Gr5AvereTr + Fix(TotSaldiDiff(i3, 4))
                    Else
                        Gr5Dare = Gr5Dare - TotSaldiDiff(i3, 3)
                        Gr5Avere = Gr5Avere - TotSaldiDiff(i3, 4)
                        Gr5DareTr = Gr5DareTr - Fix(TotSaldiDiff(i3, 3))
                        Gr5AvereTr = Gr5AvereTr - Fix(TotSaldiDiff(i3, 4))
                    End If
                End If
                If Mid(TotSaldiDiff(i3, 1), 1, 2) = Resources2.StringTable.GetString2(1176826) Then
                    If Mid(TotSaldiDiff(i3, 1), 1, 6) = Resources2.StringTable.GetString2(1176778) Then
                        Gr6Dare = Gr6Dare + TotSaldiDiff(i3, 3)
                        Gr6Avere = Gr6Avere + TotSaldiDiff(i3, 4)
                        Gr6DareTr = Gr6DareTr + Fix(TotSaldiDiff(i3, 3))
                        Gr6AvereTr = Gr6AvereTr + Fix(TotSaldiDiff(i3, 4))
                    End If
                    If Mid(TotSaldiDiff(i3, 1), 1, 6) = Resources2.StringTable.GetString2(1176984) Then
                        Gr6Dare = Gr6Dare - TotSaldiDiff(i3, 3)
                        Gr6Avere = Gr6Avere - TotSaldiDiff(i3, 4)
                        Gr6DareTr = Gr6DareTr - Fix(TotSaldiDiff(i3, 3))
                        Gr6AvereTr = Gr6AvereTr - Fix(TotSaldiDiff(i3, 4))
                    End If
                End If
            End If
        Next

        ' The profit or loss result is groups 1, 4, 5 and 6 minus groups 2 and 3.
        RisultatoDare = Gr1Dare + Gr4Dare + Gr5Dare + Gr6Dare - Gr2Dare - Gr3Dare
        RisultatoAvere = Gr1Avere + Gr4Avere + Gr5Avere + Gr6Avere - Gr2Avere - Gr3Avere

        ' RisDareRip is the value the result row receives and the one the closing balance check
        ' compares with DiffDare.
        RisDareRip = RisultatoDare
        RisAvereRip = RisultatoAvere

        ' This uses the same groups and signs as the full result, but from truncated amounts.
        RisTroncDare = Gr1DareTr + Gr4DareTr + Gr5DareTr + Gr6DareTr - Gr2DareTr - Gr3DareTr
        RisTroncAvere = Gr1AvereTr + Gr4AvereTr + Gr5AvereTr + Gr6AvereTr - Gr2AvereTr - Gr3AvereTr

        ' ArrotDare is the whole-unit gap between truncating the result and summing truncated
        ' group totals. For example, group 1 amounts of 10.6 and 20.7 give a result of 31.3, so
        ' Fix gives 31, the truncated parts sum to 10 + 20 = 30, and ArrotDare is 1. It is added
        ' to group 6 so the whole-unit figures add up to Fix of the full result.
        ArrotDare = Fix(RisultatoDare) - RisTroncDare
        ' ArrotAvere applies the same rule to the previous-year column.
        ArrotAvere = Fix(RisultatoAvere) - RisTroncAvere

        Gr6DareTr = Gr6DareTr + ArrotDare
        Gr6AvereTr = Gr6AvereTr + ArrotAvere

        ' 99 selects whole-unit output. Groups 4 to 6 are replaced by their truncated totals so
        ' every later write uses whole units.
        If ParStampaSuppletivaCC = 0 Or ParStampaSuppletivaCC = 99 Then

            ' Here group 3 is not subtracted, unlike in the result above. opc and nop2 are groups
            ' 1, 4, 5 and 6 minus group 2 only.
            ps12 = Gr1DareTr - Gr2DareTr
            ' pa12 is the same difference for column 4. For example, Gr1DareTr 500 and Gr2DareTr
            ' 320 give ps12 180.
            pa12 = Gr1AvereTr - Gr2AvereTr
            opc = Gr1DareTr + Gr4DareTr + Gr5DareTr + Gr6DareTr - Gr2DareTr
            nop2 = Gr1AvereTr + Gr4AvereTr + Gr5AvereTr + Gr6AvereTr - Gr2AvereTr

            ' From here on, Gr4 to Gr6 hold whole units, so the result-row writes below use
            ' truncated figures in this mode.
            Gr4Dare = Gr4DareTr
            Gr4Avere = Gr4AvereTr
            Gr5Dare = Gr5DareTr
            Gr5Avere = Gr5AvereTr
            Gr6Dare = Gr6DareTr
            Gr6Avere = Gr6AvereTr

        Else

            ' In decimal mode the same formulas use the plain group totals. Group 6 does not
            ' include the rounding gap here, which is added only to the truncated total.
            ps12 = Gr1Dare - Gr2Dare
            pa12 = Gr1Avere - Gr2Avere
            opc = Gr1Dare + Gr4Dare + Gr5Dare + Gr6Dare - Gr2Dare
            nop2 = Gr1Avere + Gr4Avere + Gr5Avere + Gr6Avere - Gr2Avere
        End If

        ' Rows are matched on the full eight-character code. One row has the result added to its
        ' own amounts; the others are overwritten with the computed totals.
        For i2 = 1 To nDiff

            ctoe = Mid(TotSaldiDiff(i2, 1), 1, 8)
            If ctoe = Resources2.StringTable.GetString2(1177000) Then
                ' The result row adds the full, untruncated result to what it already holds, in
                ' both modes.
                TotSaldiDiff(i2, 3) = TotSaldiDiff(i2, 3) + RisDareRip
                TotSaldiDiff(i2, 4) = TotSaldiDiff(i2, 4) + RisAvereRip
            End If

            If ctoe = Resources2.StringTable.GetString2(1177020) Then
                ' These rows are overwritten, not added to, so any amounts accumulated in them
                ' during the passes are replaced.
                TotSaldiDiff(i2, 3) = ps12
                TotSaldiDiff(i2, 4) = pa12
            End If

            If ctoe = Resources2.StringTable.GetString2(1177040) Then
                TotSaldiDiff(i2, 3) = opc
                TotSaldiDiff(i2, 4) = nop2
            End If

            If ctoe = Resources2.StringTable.GetString2(1170256) Then
                TotSaldiDiff(i2, 3) = Gr4Dare
                TotSaldiDiff(i2, 4) = Gr4Avere
            End If

            If ctoe = Resources2.StringTable.GetString2(1177060) Then
                TotSaldiDiff(i2, 3) = Gr5Dare
                TotSaldiDiff(i2, 4) = Gr5Avere
            End If

            ' In whole-unit mode Gr6Dare was already set to Gr6DareTr above, so both branches give
            ' the same figure then.
            If ctoe = Resources2.StringTable.GetString2(1177080) Then
                If ParStampaSuppletivaCC = 0 Or ParStampaSuppletivaCC = 99 Then
                    TotSaldiDiff(i2, 3) = Gr6DareTr
                    TotSaldiDiff(i2, 4) = Gr6AvereTr
                Else
                    TotSaldiDiff(i2, 3) = Gr6Dare
                    TotSaldiDiff(i2, 4) = Gr6Avere
                End If
            End If

        Next

        ' This block runs only for whole-unit output. It adds up the fractional parts of detail
        ' rows that have a sixth field and no total marker. It keeps separate sums for the two
        ' leading code characters.
        If ParStampaSuppletivaCC = 0 Or ParStampaSuppletivaCC = 99 Then

            ' sad and sadom collect the fractions of the first code kind, and saa and saadom those
            ' of the second, for the current and previous year.
            sad = 0
            sadom = 0
            saa = 0
            saadom = 0
            rDare = 0
            rAvere = 0
            rDareM = 0
            rAvereM = 0

            For k = 1 To nDett
                ctoe = Trim(TotsaldiDett(k, 5))
                per = Trim(TotsaldiDett(k, 6))
                fraz = 0
                if2 = 0
                ' For example, column 3 at 12.40 gives fraz 0.40, and -12.40 gives -0.40 because
                ' Fix truncates toward zero. Rows with any other first character add nothing.
                If ctoe = "" And per <> "" Then
                    fraz = TotsaldiDett(k, 3) - Fix(TotsaldiDett(k, 3))
                    if2 = TotsaldiDett(k, 4) - Fix(TotsaldiDett(k, 4))
                    If Mid(TotsaldiDett(k, 1), 1, 1) = Resources2.StringTable.GetString2(46) Then
                        sad = sad + fraz
                        sadom = sadom + if2
                    End If

                    If Mid(TotsaldiDett(k, 1), 1, 1) = Resources2.StringTable.GetString2(94) Then
                        saa = saa + fraz
                        saadom = saadom + if2
                    End If
                End If

            Next

            ' Int rounds down, unlike Fix, so Int(-0.5) is -1. For example, saa 1.75 and sad 0.40
            ' give opt = 1 - 0 = 1. Whatever the whole-unit amounts drop is posted to one account;
            ' if that code is not in the list, only a message appears.
            opt = Int(CDbl(saa)) - Int(CDbl(sad))
            ' optom is the same calculation on the previous-year fractions in column 4.
            optom = Int(saadom) - Int(sadom)

            calcolato = True

            For i2 = 1 To nDett

                ' Exit For stops at the first matching row, so only one row receives the
                ' adjustment even if the code appears twice.
                If Mid(TotsaldiDett(i2, 1), 1, 8) = Resources2.StringTable.GetString2(1177100) Then
                    TotsaldiDett(i2, 3) = TotsaldiDett(i2, 3) + opt
                    TotsaldiDett(i2, 4) = TotsaldiDett(i2, 4) + optom
                    calcolato = False
                    Exit For

                End If
            Next
            If calcolato Then

                ' The missing-account message appears only when IsStateAllowed returns true;
                ' otherwise the adjustment is dropped without a message.
                If AmountTools.AppHelpers.IsStateAllowed() Then
                    MsgBox(Resources2.StringTable.GetString2(1177120), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                End If

            End If

            ' A positive rounding amount goes to one account; a negative one goes as an absolute
            ' value to another.
            For i2 = 1 To nDiff

                If Mid(TotSaldiDiff(i2, 1), 1, 8) = Resources2.StringTable.GetString2(1177266) Then
                    ' A zero gap posts nothing to either rounding account. A positive gap is added
                    ' as it is.
                    If ArrotDare > 0 Then
                        TotSaldiDiff(i2, 3) = TotSaldiDiff(i2, 3) + ArrotDare
                    End If
                    If ArrotAvere > 0 Then
                        TotSaldiDiff(i2, 4) = TotSaldiDiff(i2, 4) + ArrotAvere
                    End If
                End If
                If Mid(TotSaldiDiff(i2, 1), 1, 8) = Resources2.StringTable.GetString2(1177286) Then
                    If ArrotDare < 0 Then
                        TotSaldiDiff(i2, 3) = TotSaldiDiff(i2, 3) + Math.Abs(ArrotDare)
                    End If
                    If ArrotAvere < 0 Then
                        TotSaldiDiff(i2, 4) = TotSaldiDiff(i2, 4) + Math.Abs(ArrotAvere)
                    End If
                End If
            Next
        End If

        '  SOMMA TOTALE DELLE SOTTOVOCI CONTI DELL'IVA
        For k = nDett To 1 Step -1

            ' Totals are rebuilt walking from the last row back. Members are rows whose fifth
            ' field reads as 0, so a total never feeds another total and the result does not
            ' depend on the order of the total rows.
            codM = Trim(TotsaldiDett(k, 5))
            ' Val reads leading digits, so a fifth field of 3 gives a prefix length of three. An
            ' empty or non-numeric field gives 0, and the row keeps its posted amounts.
            ivaVal = CInt(Val(codM))
            If codM <> "" And ivaVal > 0 Then
                ' The prefix comes from the trimmed code, padded with spaces if it is shorter. For
                ' a four-character code and a length of 6, it is those four characters plus two
                ' spaces.
                ParIvaCod = Mid(Trim(TotsaldiDett(k, 1)) & Space(ivaVal), 1, ivaVal)

                diff2 = 0
                diff = 0

                For i = 1 To nDett
                    y21 = Val(Trim(TotsaldiDett(i, 5)))
                    ' Non-numeric text in the fifth column gives Val 0, so such a row is summed as
                    ' a member, not treated as a total.
                    If y21 = 0 And i <> k And Mid(TotsaldiDett(i, 1) + Space(ivaVal), 1, ivaVal) = ParIvaCod Then
                        ' Whole-unit mode sums truncated member amounts, so members of 10.6 and
                        ' 20.7 total 30, not 31.3.
                        If ParStampaSuppletivaCC = 0 Or ParStampaSuppletivaCC = 99 Then
                            diff = diff + Fix(TotsaldiDett(i, 3))
                            diff2 = diff2 + Fix(TotsaldiDett(i, 4))
                        Else
                            diff = diff + TotsaldiDett(i, 3)
                            diff2 = diff2 + TotsaldiDett(i, 4)
                        End If
                    End If
                Next
                ' The total row's own amounts are replaced by the member sums. The total becomes 0
                ' when no row shares the prefix.
                TotsaldiDett(k, 3) = diff
                TotsaldiDett(k, 4) = diff2
            End If
        Next

        ' Difference totals use the same prefix-length rule, with three codes handled separately.
        For k = nDiff To 1 Step -1

            codM = Trim(TotSaldiDiff(k, 5))
            ivaVal = CInt(Val(codM))
            If codM <> "" And ivaVal > 0 Then
                ParIvaCod = Mid(Trim(TotSaldiDiff(k, 1)) & Space(ivaVal), 1, ivaVal)

                diff2 = 0
                diff = 0

                ctoe = Mid(TotSaldiDiff(k, 1), 1, 8)
                ' These three codes take the group totals computed earlier instead of a prefix
                ' sum. Other total rows are summed only when their code starts with the listed
                ' character.
                If ctoe = Resources2.StringTable.GetString2(1177306) Or ctoe = Resources2.StringTable.GetString2(1177326) Or ctoe = Resources2.StringTable.GetString2(1177346) Then
                    If ctoe = Resources2.StringTable.GetString2(1177326) Then
                        If ParStampaSuppletivaCC = 0 Or ParStampaSuppletivaCC = 99 Then
                            TotSaldiDiff(k, 3) = Gr4DareTr
                            TotSaldiDiff(k, 4) = Gr4AvereTr
                        Else
                            TotSaldiDiff(k, 3) = Gr4Dare
                            TotSaldiDiff(k, 4) = Gr4Avere
                        End If
                    End If
                    If ctoe = Resources2.StringTable.GetString2(1177306) Then
                        If ParStampaSuppletivaCC = 0 Or ParStampaSuppletivaCC = 99 Then
                            TotSaldiDiff(k, 3) = Gr6DareTr
                            TotSaldiDiff(k, 4) = Gr6AvereTr
                        Else
                            TotSaldiDiff(k, 3) = Gr6Dare
                            TotSaldiDiff(k, 4) = Gr6Avere
                        End If
                    End If
                    If ctoe = Resources2.StringTable.GetString2(1177346) Then
                        If ParStampaSuppletivaCC = 0 Or ParStampaSuppletivaCC = 99 Then
                            TotSaldiDiff(k, 3) = Gr5DareTr
                            TotSaldiDiff(k, 4) = Gr5AvereTr
                        Else
                            TotSaldiDiff(k, 3) = Gr5Dare
                            TotSaldiDiff(k, 4) = Gr5Avere
                        End If
                    End If
                Else
                    If Mid(TotSaldiDiff(k, 1), 1, 1) = Resources2.StringTable.GetString2(1580) Then
                        For i = 1 To nDiff
                            y21 = Val(Trim(TotSaldiDiff(i, 5)))
                            If y21 = 0 And i <> k And Mid(TotSaldiDiff(i, 1) + Space(ivaVal), 1, ivaVal) = ParIvaCod Then
                                If ParStampaSuppletivaCC = 0 Or ParStampaSuppletivaCC = 99 Then
                                    diff = diff + Fix(TotSaldiDiff(i, 3))
                                    diff2 = diff2 + Fix(TotSaldiDiff(i, 4))
                                Else
                                    diff = diff + TotSaldiDiff(i, 3)
                                    diff2 = diff2 + TotSaldiDiff(i, 4)
                                End If
                            End If
                        Next
                        ' As in the detail list, the total replaces whatever the row held.
                        TotSaldiDiff(k, 3) = diff
                        TotSaldiDiff(k, 4) = diff2
                    End If
                End If
            End If
        Next

        ' fin steps through the detail array from row 1, and izm stays 0, so each label loop below
        ' ends only when fin passes nDett.
        decir = 0
        izm = 0
        fin = 1
        posz = 1
        rga = 1

        With a
            ' Headings and titles are added as single texts without separators. They fill column 0
            ' only and leave column 3 empty, which makes SaveGridValues skip them.
            riga = Intestazione1
            .AddItem(riga, -1)
            riga = Intestazione2
            .AddItem(riga, -1)
            riga = Intestazione3
            .AddItem(riga, -1)
            riga = Intestazione4
            .AddItem(riga, -1)
            riga = Intestazione5
            .AddItem(riga, -1)
            riga = Intestazione6
            .AddItem(riga, -1)
            riga = Space(132)
            .AddItem("", -1)
            ' The section title joins a fixed text, the currency code and the print date.
            riga = Resources2.StringTable.GetString2(1177366) & SessionState.AppState.CurrencyCode & Resources2.StringTable.GetString2(533510) & DataStampa
            .AddItem(riga, -1)
            .AddItem("", -1)
            riga = Resources2.StringTable.GetString2(1159722)
            .AddItem(riga, -1)

            a.AddItem("", -1)

            ' Starting with the separator leaves column 0 empty. The print date then heads the
            ' current-year column, and the currency symbol with the previous year heads the other.
            riga = Resources2.StringTable.GetString2(11550) & DataStampa & Resources2.StringTable.GetString2(11550) & Mid(SessionState.AppState.CurrencySymbol, 1, 8) & AnnoPrec
            .AddItem(riga, -1)
            .AddItem("", -1)
        End With

        rigaPag = 0
' Lee43 works as a loop: each pass formats row fin and jumps back, and the bound check below
' leaves through Esci43.
Lee43:
        t1 = ""
        t2 = ""
        primaCifra = Mid(TotsaldiDett(fin, 1), 1, 1)

        stampa_c = primaCifra

        If fin <= nDett Then

            vg = Space(15)
            vb = Space(15)

            primaCifra = Mid(TotsaldiDett(fin, 1), 1, 1)
            ' vg and vb start as fifteen spaces and are filled by the formatter with each amount
            ' in a fifteen-wide field, so the amount slices fall at fixed positions.
            Call DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(TotsaldiDett(fin, 3), vg, 15, ParStampaSuppletivaCC)
            Call DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(TotsaldiDett(fin, 4), vb, 15, ParStampaSuppletivaCC)

            t1 = TotsaldiDett(fin, 1)

            t2 = TotsaldiDett(fin, 6)
            ' riga is padded with 132 spaces so the Mid slices below never run short.
            riga = Mid(TotsaldiDett(fin, 2) + Space(77), 1, 77) & Space(0) + vg + Space(1) + vb + Space(132)
        Else
            GoTo Esci43
        End If

        ' Rows whose code starts with this marker are held back and shown only in the second
        ' section when z is above zero.
        If Mid(t1, 1, 1) <> Resources2.StringTable.GetString2(366) Then

            ' The fixed slices are joined with the separator so the grid splits them into the
            ' description, the two amount columns, the code in hidden column 3 and the sixth field
            ' in hidden column 4.
            a.AddItem(Mid(riga, 1, 78) & Resources2.StringTable.GetString2(11550) & Mid(riga, 79, 15) & Resources2.StringTable.GetString2(11550) & Mid(riga, 95, 15) & Resources2.StringTable.GetString2(11550) & t1 & Resources2.StringTable.GetString2(11550) & t2, -1)
        End If

        nop = nop + 1

        fin = fin + 1
        If izm = 1 Then GoTo Esci43

        GoTo Lee43

Esci43:
        ' The second section repeats the detail walk from row 1 but keeps only the rows the first
        ' section held back.
        If z > 0 Then

            izm = 0
            fin = 1

            rga = 1

            With a
                .AddItem("", -1)
                .AddItem("", -1)
                .AddItem("", -1)
                ' A separate title and column header mark this section.
                riga = Resources2.StringTable.GetString2(1177420) & SessionState.AppState.CurrencyCode & Resources2.StringTable.GetString2(1177490) & DataStampa
                .AddItem(riga, -1)
            End With
            riga = Resources2.StringTable.GetString2(11550) & DataStampa & Resources2.StringTable.GetString2(11550) & Mid(SessionState.AppState.CurrencySymbol, 1, 8) & AnnoPrec
            a.AddItem(riga, -1)
            a.AddItem("", -1)

            rigaPag = 0

Lee434:
            t1 = ""
            t2 = ""

            primaCifra = Mid(TotsaldiDett(fin, 1), 1, 1)

            stampa_c = primaCifra

            If fin <= nDett Then

                vg = Space(15)
                vb = Space(15)

                primaCifra = Mid(TotsaldiDett(fin, 1), 1, 1)
                Call DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(TotsaldiDett(fin, 3), vg, 15, ParStampaSuppletivaCC)
                Call DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(TotsaldiDett(fin, 4), vb, 15, ParStampaSuppletivaCC)

                t1 = TotsaldiDett(fin, 1)
                t2 = TotsaldiDett(fin, 6)
                riga = Mid(TotsaldiDett(fin, 2) + Space(77), 1, 77) & Space(0) + vg + Space(1) + vb + Space(132)

            Else : GoTo Esci434
            End If


            ' Only marker rows are shown here, so each detail row appears in at most one section.
            ' Marker rows do not appear at all when z is 0.
            If Mid(t1, 1, 1) = Resources2.StringTable.GetString2(366) Then

                a.AddItem(Mid(riga, 1, 78) & Resources2.StringTable.GetString2(11550) & Mid(riga, 79, 15) & Resources2.StringTable.GetString2(11550) & Mid(riga, 95, 15) & Resources2.StringTable.GetString2(11550) & t1 & Resources2.StringTable.GetString2(11550) & t2, -1)

            End If
            fin = fin + 1
            If izm = 1 Then GoTo Esci434
            GoTo Lee434

Esci434:
            a.AddItem("", -1)

        End If

        With a
            .AddItem("", -1)
            .AddItem("", -1)
        End With

        Fase.ProgressBar.Value = 17
        Fase.labelfondo.Text = Str(Int(Fase.ProgressBar.Value / Fase.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
        Fase.Show()
        Fase.Refresh()

        ' posz restarts at 1 and walks the difference array for the third section.
        posz = 1

        ' A CacheMinutes value of exactly 7 picks one title here and one imbalance message later.
        ' Any other value picks the alternatives.
        If SessionState.AppState.CacheMinutes = 7 Then
            riga = Resources2.StringTable.GetString2(1177508) & SessionState.AppState.CurrencyCode & Resources2.StringTable.GetString2(533510) & DataStampa
        Else
            riga = Resources2.StringTable.GetString2(1177604) & SessionState.AppState.CurrencyCode & Resources2.StringTable.GetString2(1177490) & DataStampa
        End If

        With a
            .AddItem(riga, -1)
        End With

        riga = Resources2.StringTable.GetString2(11550) & DataStampa & Resources2.StringTable.GetString2(11550) & Mid(SessionState.AppState.CurrencySymbol, 1, 8) & AnnoPrec

        a.AddItem(riga, -1)
        a.AddItem("", -1)
        nop = 3

        conto = 0
        codp = 0
        gasg = 0

        izm = 0

        ' Unlike the detail sections, every difference row is written, whatever its code starts
        ' with. The loop ends when posz passes nDiff.
        Do

            t1 = ""
            t2 = ""
            If posz <= nDiff Then
                vg = Space(15)
                vb = Space(15)

                Call DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(TotSaldiDiff(posz, 3), vg, 15, ParStampaSuppletivaCC)
                Call DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(TotSaldiDiff(posz, 4), vb, 15, ParStampaSuppletivaCC)

                t1 = TotSaldiDiff(posz, 1)
                t2 = TotSaldiDiff(posz, 6)
                riga = Mid(TotSaldiDiff(posz, 2) + Space(77), 1, 77) & Space(0) + vg + Space(1) + vb + Space(132)


            Else : Exit Do
            End If


            a.AddItem(Mid(riga, 1, 78) & Resources2.StringTable.GetString2(11550) & Mid(riga, 79, 15) & Resources2.StringTable.GetString2(11550) & Mid(riga, 95, 15) & Resources2.StringTable.GetString2(11550) & t1 & Resources2.StringTable.GetString2(11550) & t2, -1)
            nop = nop + 1

            ' A blank line follows this total row to separate it from the rest.
            If Mid(t1, 1, 8) = Resources2.StringTable.GetString2(1177040) Then
                a.AddItem("", -1)
            End If

            posz = posz + 1

        Loop

        a.AddItem("", -1)
        nop = nop + 1

        ' The books balance when the balancing difference equals the result to two decimals.
        ' Otherwise a message with the current year is shown instead.
        If Math.Round(DiffDare, 2) = Math.Round(RisDareRip, 2) Then
            ' For example, DiffDare 200.25 with RisDareRip 200.25 shows the two balance messages,
            ' while 200.25 against 200.24 shows the year message.
            riga = Space(10) & MsgQuadra1
            a.AddItem(riga, -1)
            riga = Space(10) & MsgQuadra2
            a.AddItem(riga, -1)
            nop = nop + 2

        Else
            ' fr is the current year from ClientNote, appended to the imbalance text.
            fr = SessionState.AppState.ClientNote

            If SessionState.AppState.CacheMinutes = 7 Then
                riga = Resources2.StringTable.GetString2(1177686) & fr
            Else

                riga = Resources2.StringTable.GetString2(1177796) & fr
            End If
            ' The imbalance row has no code column, so SaveGridValues skips it.
            a.AddItem(Mid(riga, 1, 78) & Resources2.StringTable.GetString2(11550) & Mid(riga, 79, 15) & Resources2.StringTable.GetString2(11550) & Mid(riga, 95, 15), -1)
            nop = nop + 1

        End If


        Fase.ProgressBar.Value = 19
        Fase.labelfondo.Text = Str(Int(Fase.ProgressBar.Value / Fase.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
        Fase.Show()
        Fase.Refresh()

        ' All cursors close before the dialog opens, and SaveGridValues reopens its own.
        Call sx_CloseAll()
        ' Closing the progress form here means it is not shown again during the dialog or the
        ' save.
        Fase.Close()

        ' The unmatched postings are shown framed by fixed explanatory rows.
        If j > 0 Then

            ' The list is built only when j is above zero. A run in which every posting matched
            ' goes straight to saving.
            Dim Campo As New MessageLists.MessageLogForm

            Call Campo.AddGridRow(Resources2.StringTable.GetString2(1160210), "", False)
            Call Campo.AddGridRow(Resources2.StringTable.GetString2(566496), "", False)
            ' Entries 1 to j are added in the order they were found, with the previous year first
            ' when that pass ran.
            For i9 = 1 To j
                Call Campo.AddGridRow(b(i9), "", False)
            Next
            Call Campo.AddGridRow(Resources2.StringTable.GetString2(566496), "", False)
            Call Campo.AddGridRow(Resources2.StringTable.GetString2(1157462), "", False)
            Call Campo.AddGridRow(Resources2.StringTable.GetString2(1177900), "", False)
            Call Campo.AddGridRow(Resources2.StringTable.GetString2(1157664), "", False)
            Call Campo.AddGridRow("", "", False)
            Call Campo.AddGridRow(Resources2.StringTable.GetString2(1177996), "", False)
            Call Campo.AddGridRow(Resources2.StringTable.GetString2(1157962), "", False)
            Call Campo.AddGridRow(Resources2.StringTable.GetString2(1158210), "", False)

            Call Campo.AddGridRow(Resources2.StringTable.GetString2(566496), "", False)
            Call Campo.AddGridRow("", "", False)
            Call Campo.AddGridRow(Resources2.StringTable.GetString2(1158438), "", False)
            Call Campo.AddGridRow("", "", False)
            ' ShowDialog is modal, so saving waits until the user closes the list.
            Call Campo.ShowDialog()

        End If

        ' The grid now holds the final amounts. SaveGridValues handles its own errors, and its
        ' Short result is not used.
        Call SaveGridValues(a)


        ' Exit Function keeps the normal path out of the error handler below.
        Exit Function

err_Esegui:
        ' Yes retries the failing statement, and a repeated failure asks again. No returns the
        ' failure text.
        If MsgBox(Resources2.StringTable.GetString2(1064936) & Err.Description & Resources2.StringTable.GetString2(480) & Err.Number & Resources2.StringTable.GetString2(489566), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then Resume
        GenerateBalanceGrid = Resources2.StringTable.GetString2(8578)

    End Function

    ''' <summary>
    ''' Writes column 1 of each row that has a code in column 3 back into the first table holding
    ''' that key, else the second. Rows with no matching key are skipped without a message. The
    ''' return value stays 0.
    ''' </summary>
    Public Function SaveGridValues(ByRef a As UC_DataGridView) As Short

        ' Errors here, such as text CDec cannot read or a failing cursor call, go to err_Esegui
        ' with the same retry prompt.
        On Error GoTo err_Esegui

        Dim x As String
        Dim Codice As String
        Dim i As Integer
        Dim y As Decimal

        ' Both tables are opened ordered so sx_Seek can find a code.
        Call Data.BatchRunner.RunOrderedSetBatch(Resources2.StringTable.GetString2(70), True)
        Call Data.BatchRunner.OpenReportTextColumnTable(Resources2.StringTable.GetString2(70), True)

        With a
            ' The scan starts at row 1, so row 0 is never written back. Heading, blank and message
            ' rows have no code in column 3 and are passed over.
            For i = 1 To .RowCount - 1

                ' Trim removes the padding, so the code passed to sx_Seek has no trailing spaces.
                Codice = Trim(.TextMatrix(i, 3))

                If Codice <> "" Then

                    ' An empty amount cell leaves the row untouched instead of writing zero.
                    x = Trim(.TextMatrix(i, 1))

                    y = 0

                    If x <> "" Then

                        ' CDec parses the grid text with the current culture. Text it cannot read
                        ' raises an error into err_Esegui.
                        y = CDec(x)

                        ' The detail cursor is selected again for each row because a failed seek
                        ' switches to the difference cursor.
                        sx_Select(Data.BatchRunner.FifthCursor2)

                        ' The detail table is tried first, so a code present in both tables is
                        ' written only there.
                        If sx_Seek(Codice) Then

                            ' Both tables receive the amount under the same field key.
                            sx_PutDouble(Resources2.StringTable.GetString2(1137904), y)

                            ' Each row is committed on its own, so a failure partway keeps the
                            ' rows already written.
                            sx_Commit()

                        Else

                            sx_Select(Data.BatchRunner.ReportTextColumnArea)

                            If sx_Seek(Codice) Then

                                sx_PutDouble(Resources2.StringTable.GetString2(1137904), y)

                                sx_Commit()

                            End If

                        End If

                    End If

                End If

            Next

        End With

        ' Both cursors opened at the start are closed before returning.
        sx_Select(Data.BatchRunner.FifthCursor2)
        sx_Close()
        sx_Select(Data.BatchRunner.ReportTextColumnArea)
        sx_Close()

        Exit Function

err_Esegui:
        ' Yes retries the failing statement. No leaves the function with its default result of 0.
        If MsgBox(Resources2.StringTable.GetString2(1064936) & Err.Description & Resources2.StringTable.GetString2(480) & Err.Number & Resources2.StringTable.GetString2(489566), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then Resume


    End Function

End Module
End Namespace
