' Rebuilds the asset grid flexCespiti from the rows of a source grid, and lets the user import
' records by a search key. RebuildAssetGrid walks the source rows flagged 1 or -1 in column 0. For
' each one it finds or creates a cmbCespiti entry keyed by the text from position 61, computes a
' scaled rate and quota, and writes them into the first blank detail row from row 4 or into a new
' row. It then recomputes columns 3, 4 and 10 to 13 for every detail row, each row building on the
' totals of the row above, raises message boxes when amounts go past the value or below zero, and
' calls cmdSalva. _hasChanges stays True for the whole rebuild, and LoadRecords runs just before
' the progress form closes.
Imports UC_FLEXGRID
Imports ProgressDialogs
Imports Formatting
Imports AmountTools
Imports SessionState
Imports CsvSupport
Imports QuickMastro

Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the same 75-character strings that RebuildAssetGrid appends to cmbCespiti, added in
    ''' the same order.
    ''' </summary>
    Private _cespitiItems As List(Of String)

    ''' <summary>
    ''' aUUU8 multiplies the rate of each row in cTrattaCO8 unless that rate is 0 or below, is
    ''' exactly 100, or the row's operation is the first of the two operation strings. Rows whose
    ''' column 0 is not 1 or -1 are skipped.
    ''' </summary>
    Private Sub RebuildAssetGrid(aUUU8 As Decimal, cTrattaCO8 As UC_DataGridView)
        _hasChanges = True
        Dim strConto11 As String
        Dim strGruppo As String
        Dim dQuota9 As Decimal
        ' The progress form is shown in marquee style for the whole rebuild and is closed only
        ' after LoadRecords returns.
        Dim ap1 As ProgressForm = New ProgressForm()

        ap1.ProgressBar.Maximum = 100
        ap1.ProgressBar.Minimum = 0
        ap1.labeltop.Text = Resources2.StringTable.GetString2(364388)
        ap1.Text = Resources2.StringTable.GetString2(364476)
        ap1.ProgressBar.Value = 20
        ap1.labelfondo.Text = Resources2.StringTable.GetString2(364170)
        ap1.ProgressBar.Style = ProgressBarStyle.Marquee
        ap1.Show()
        ap1.Refresh()

        With cTrattaCO8
            Dim gruppo As Integer
            Dim iRighe As Integer
            For iRighe = 0 To .RowCount - 1
                ' Val returns 0 for non-numeric text, so such rows drop out of the 1 / -1 test.
                gruppo = CInt(Val(.TextMatrix(iRighe, 0)))
                If gruppo = 1 Or gruppo = -1 Then
                    strConto11 = .TextMatrix(iRighe, 2)
                    strGruppo = .TextMatrix(iRighe, 1)
                    ' The group key is column 1, then a resource string, then the 4 characters of
                    ' AppState.CurrentDateTimeText that start at position 7. It later becomes both
                    ' the combo key and the text that is searched for.
                    strGruppo = strGruppo & Resources2.StringTable.GetString2(1308) & Mid(AppState.CurrentDateTimeText, 7, 4)
                    Dim strSottoGruppo As String
                    strSottoGruppo = strGruppo

                    Dim lAcquisizione As Boolean
                    Dim strVoce As String
                    lAcquisizione = False
                    For ii As Integer = 0 To cmbCespiti.Items.Count - 1
                        strVoce = Trim(Mid(cmbCespiti.Items.Item(ii).ToString, 61, 75))
                        If strVoce = strSottoGruppo Then
                            cmbCespiti.SelectedIndex = ii
                            lAcquisizione = True
                            Exit For
                        End If

                    Next ii

                    Dim dOperaz8 As String
                    If .TextMatrix(iRighe, 7) = Resources2.StringTable.GetString2(364526) Then
                        dOperaz8 = Resources2.StringTable.GetString2(364538)
                    Else
                        dOperaz8 = Resources2.StringTable.GetString2(364554)
                    End If

                    ' With no match, the grid is reset and header row 0 is filled: account, group,
                    ' column 6 as a 2-decimal amount, the operation, and column 8 after a resource
                    ' prefix.
                    If lAcquisizione = False Then
                        InitializeGrid()

                        flexCespiti.TextMatrix(0, 1) = strConto11.TrimEnd()

                        flexCespiti.TextMatrix(0, 2) = strGruppo
                        flexCespiti.TextMatrix(0, 3) = AmountFormatter.FormatDecimal(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRighe, 6)), 2)
                        flexCespiti.TextMatrix(0, 5) = dOperaz8
                        flexCespiti.TextMatrix(0, 6) = Resources2.StringTable.GetString2(364570) & AmountFormatter.FormatDecimal(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRighe, 8)), 2)
                        ' The combo entry is added only when the write call returns an empty
                        ' string. Otherwise the header exists in the grid but has no combo item.
                        If ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, strGruppo, flexCespiti, True, 0, True) = "" Then
                            Dim strNumero As String
                            Dim strPrefisso As String
                            Dim strVoceCombo As String
                            strNumero = DateFormatter.Right(strGruppo, 4)
                            strPrefisso = DateFormatter.Left(strGruppo, 7)
                            ' Builds a fixed-layout entry: account padded or cut to 50 characters,
                            ' then 3 spaces plus strNumero in 10 characters, then the group in 15
                            ' characters. That makes 75 characters in all, with the group starting
                            ' at position 61. For example, account "A" becomes "A" followed by 49
                            ' spaces.
                            strVoceCombo = Mid(strConto11 & Space(60), 1, 50) & Mid(Space(3) & strNumero & Space(10), 1, 10) & Mid(strGruppo & Space(20), 1, 15)
                            cmbCespiti.Items.Add(strVoceCombo)
                            _cespitiItems.Add(strVoceCombo)
                        End If
                    Else
                        ' An existing entry only triggers RefreshCombo with an empty argument; the
                        ' header row is left as it is.
                        RefreshCombo("")
                    End If

                    Dim dCodMov9 As String = .TextMatrix(iRighe, 3)
                    Dim strDesc8 As String
                    Dim strValore8, strPerc8, strRid8 As String
                    ' The description is padded or cut to exactly 50 characters, so the grid cell
                    ' has a fixed width.
                    strDesc8 = Mid(String.Concat(.TextMatrix(iRighe, 4), Space(50)), 1, 50)
                    strValore8 = AmountFormatter.FormatDecimal(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRighe, 5)), 2)
                    strPerc8 = AmountFormatter.FormatDecimal(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRighe, 6)), 2)
                    strRid8 = Trim(.TextMatrix(iRighe, 8))

                    Dim dValoreOrig, dPercAmm8, dPercRid8, dPercEff8 As Decimal
                    dPercRid8 = 0
                    ' A blank column 8 leaves the reduction rate at 0, which makes strQuotaRid
                    ' come out as 0.
                    If strRid8 <> "" Then
                        dPercRid8 = Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRighe, 8))
                    End If
                    dValoreOrig = Formatting.AmountFormatter.ParseAmount(strValore8)
                    dPercAmm8 = System.Math.Round(Formatting.AmountFormatter.ParseAmount(strPerc8), 2)
                    dPercRid8 = System.Math.Round(dPercRid8, 2)

                    ' Example: a rate of 20 with aUUU8 = 0.5 gives an effective rate of 10. A rate
                    ' of 100, a rate of 0 or below, or the excluded operation keeps the rate
                    ' unscaled, only rounded.
                    If dPercAmm8 > 0 And dPercAmm8 <> 100 And dOperaz8 <> Resources2.StringTable.GetString2(364538) Then
                        dPercEff8 = System.Math.Round(dPercAmm8 * aUUU8, 2)
                    Else
                        dPercEff8 = System.Math.Round(dPercAmm8, 2)
                    End If

                    ' Example: a value of 1000 at an effective rate of 10 gives a quota of 100. A
                    ' value or rate of 0 gives a quota of 0.
                    If dValoreOrig <> 0 And dPercEff8 <> 0 Then
                        dQuota9 = System.Math.Round(dValoreOrig * (dPercEff8 / 100), 2)
                    Else
                        dQuota9 = System.Math.Round(0D, 2)
                    End If

                    Dim strQuota, strQuotaRid As String
                    strQuota = AmountFormatter.FormatDecimal(System.Math.Round(dQuota9, 2), 2)
                    ' The reduced quota applies both rates to the value. For example, 1000 × 50% ×
                    ' 10% = 50.
                    strQuotaRid = AmountFormatter.FormatDecimal(System.Math.Round(dValoreOrig * (dPercRid8 / 100) * (dPercEff8 / 100), 2), 2)

                    Dim dRiga As String
                    ' The row text joins code, description, value, rate, quota and reduced quota,
                    ' with resource strings between them. It is used only when AddItem appends a
                    ' new row.
                    dRiga = dCodMov9 & Resources2.StringTable.GetString2(11550) & strDesc8 & Resources2.StringTable.GetString2(11550) & strValore8 & Resources2.StringTable.GetString2(11550) & strPerc8 & Resources2.StringTable.GetString2(204810) & strQuota & Resources2.StringTable.GetString2(11550) & strQuotaRid

                    Dim iRigaTrovata As Integer
                    iRigaTrovata = 0
                    ' Detail rows start at row 4. The first one whose column 0 is blank is reused;
                    ' rows 0 to 3 are never candidates, so 0 can stand for "none found".
                    For iR As Integer = 4 To flexCespiti.RowCount - 1
                        If Trim(flexCespiti.TextMatrix(iR, 0)) = "" Then
                            iRigaTrovata = iR
                            Exit For
                        End If
                    Next

                    If iRigaTrovata = 0 Then
                        iRigaTrovata = flexCespiti.AddItem(dRiga, -1)
                    Else
                        ' A reused row gets only columns 0 to 3, 7 and 8. Its other cells keep
                        ' whatever they held before.
                        flexCespiti.TextMatrix(iRigaTrovata, 0) = dCodMov9
                        flexCespiti.TextMatrix(iRigaTrovata, 1) = strDesc8
                        flexCespiti.TextMatrix(iRigaTrovata, 2) = strValore8
                        flexCespiti.TextMatrix(iRigaTrovata, 3) = strPerc8
                        flexCespiti.TextMatrix(iRigaTrovata, 7) = strQuota
                        flexCespiti.TextMatrix(iRigaTrovata, 8) = strQuotaRid
                    End If

                    With flexCespiti
                        Dim dValoreIniz, dQuotaRid, dRiduzione, dFondoPrec, dAmmAnt, dAmmPrec, dAltro As Decimal
                        Dim sFondoUltimo, dImm8, d1Molt8, dDaVendi As Decimal
                        Dim strPercQuota, strPercAnt As String
                        Dim strConto12, strConto8 As String
                        Dim dFondoPlus, dQuotaRett, dDiff8Cespi, cImporto, dImporto As Decimal

                        ' Each detail row with a description in column 1 is recomputed in grid
                        ' order. Column 11 adds this row's quota (7) and column 5 to the column 11
                        ' of the row above. Column 12 adds columns 10 and 6 to the column 12 of
                        ' the row above. Because of this chaining, the rows must be processed top
                        ' to bottom.
                        For iRiga As Integer = 4 To .RowCount - 1
                            If Trim(.TextMatrix(iRiga, 1)) <> "" Then

                                ' The loop re-reads the cells on every pass, so the quota and
                                ' column 10 values capped below also feed the recomputed totals
                                ' and percentages. It ends as soon as the value is not positive or
                                ' the amounts no longer exceed it.
                                Do
                                    dValoreOrig = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga, 2)), 2)
                                    dValoreIniz = dValoreOrig
                                    dQuota9 = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga, 7)), 2)
                                    dQuotaRid = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga, 8)), 2)
                                    dRiduzione = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga, 5)), 2)
                                    dFondoPrec = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga - 1, 11)), 2)

                                    strQuota = AmountFormatter.FormatDecimal(dFondoPrec + dQuota9 + dRiduzione, 2)
                                    .TextMatrix(iRiga, 11) = strQuota
                                    dAmmAnt = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga, 10)), 2)
                                    dAmmPrec = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga - 1, 12)), 2)
                                    dAltro = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga, 6)), 2)

                                    strQuota = AmountFormatter.FormatDecimal(dAmmPrec + dAmmAnt + dAltro, 2)
                                    .TextMatrix(iRiga, 12) = strQuota

                                    ' The percentages are the quota and column 10 as shares of the
                                    ' value. Both cells are blanked when the value is 0 or
                                    ' negative, which also avoids division by zero.
                                    If dValoreOrig > 0 Then
                                        strPercQuota = AmountFormatter.FormatDecimal(System.Math.Round(dQuota9 / dValoreOrig * 100, 2), 2)
                                        strPercAnt = AmountFormatter.FormatDecimal(System.Math.Round(dAmmAnt / dValoreOrig * 100, 2), 2)
                                    Else
                                        strPercQuota = ""
                                        strPercAnt = ""
                                    End If
                                    .TextMatrix(iRiga, 3) = strPercQuota
                                    .TextMatrix(iRiga, 4) = strPercAnt

                                    If iRiga > 3 Then
                                        sFondoUltimo = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga - 1, 13)), 2)
                                    Else
                                        sFondoUltimo = System.Math.Round(0D, 2)
                                    End If

                                    dImm8 = 0 : d1Molt8 = 0
                                    dValoreOrig = System.Math.Round(dValoreIniz, 2)
                                    ' dImm8 adds the column 13 of the row above to the value and
                                    ' subtracts all four reductions. d1Molt8 is the same result
                                    ' without the carried-over balance, and it is the one that
                                    ' triggers capping.
                                    dImm8 = System.Math.Round((dValoreOrig + sFondoUltimo) - (dQuota9 + dRiduzione + dAmmAnt + dAltro), 2)
                                    d1Molt8 = System.Math.Round(dValoreOrig - (dQuota9 + dRiduzione + dAmmAnt + dAltro), 2)

                                    ' Example: value 1000, quota 300, column 10 = 800. d1Molt8 is
                                    ' -100 and dDaVendi is 1000, so column 10 drops to 700. On the
                                    ' next pass d1Molt8 is 0 and the loop exits.
                                    If d1Molt8 < 0 And dValoreOrig > 0 Then

                                        dDaVendi = System.Math.Round(dAmmAnt + dQuota9 + d1Molt8, 2)
                                        ' Example: value 1000, quota 1200, column 10 = 0. dDaVendi
                                        ' is 1000, so column 10 is set to 0, the quota is capped
                                        ' at 1000, and column 4 gets a resource string.
                                        If dQuota9 >= dDaVendi Then
                                            dAmmAnt = 0
                                            dQuota9 = System.Math.Round(dDaVendi, 2)
                                            .TextMatrix(iRiga, 4) = Resources2.StringTable.GetString2(480)
                                            If dDaVendi = 0 Then
                                                .TextMatrix(iRiga, 3) = Resources2.StringTable.GetString2(480)
                                            End If
                                        Else
                                            dAmmAnt = System.Math.Round(dDaVendi - dQuota9, 2)
                                        End If
                                        strQuota = AmountFormatter.FormatDecimal(dAmmAnt, 2)
                                        .TextMatrix(iRiga, 10) = strQuota
                                        strQuota = AmountFormatter.FormatDecimal(dQuota9, 2)
                                        strQuotaRid = AmountFormatter.FormatDecimal(dQuotaRid, 2)
                                        .TextMatrix(iRiga, 7) = strQuota
                                        .TextMatrix(iRiga, 8) = strQuotaRid
                                    Else
                                        Exit Do
                                    End If

                                Loop

                                ' Column 13 is the balance that the next row picks up as
                                ' sFondoUltimo.
                                strQuota = AmountFormatter.FormatDecimal(dImm8, 2)
                                .TextMatrix(iRiga, 13) = strQuota
                                strConto12 = .TextMatrix(0, 1)
                                strConto8 = .TextMatrix(0, 2)

                                ' This notice appears for a non-negative value whose balance or
                                ' remainder is still below zero after capping. It reports the
                                ' balance and the quota plus the remaining shortfall.
                                If dImm8 < 0 Or d1Molt8 < 0 Then
                                    If Not dValoreOrig < 0 Then
                                        dFondoPlus = CDec(AmountFormatter.FormatDecimal(dRiduzione + d1Molt8, 2))
                                        dQuotaRett = CDec(AmountFormatter.FormatDecimal(dQuota9 + d1Molt8, 2))
                                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(364588) & strConto8 & Resources2.StringTable.GetString2(480) & strConto12 & Resources2.StringTable.GetString2(364738) & AmountFormatter.FormatDecimal(dImm8, 2) & Resources2.StringTable.GetString2(364786) & AmountFormatter.FormatDecimal(dQuotaRett, 2) & Resources2.StringTable.GetString2(1866) & .TextMatrix(iRiga, 1), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                                    End If
                                End If

                                dDiff8Cespi = dQuota9 + dRiduzione + dAmmAnt + dAltro
                                ' Separate notice for when the four reductions together exceed a
                                ' positive value.
                                If dValoreOrig > 0 And dDiff8Cespi > dValoreOrig Then
                                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(364588) & strConto8 & Resources2.StringTable.GetString2(480) & strConto12 & Resources2.StringTable.GetString2(1866) & .TextMatrix(iRiga, 1) & Resources2.StringTable.GetString2(364878) & AmountFormatter.FormatDecimal(dValoreOrig, 2) & Resources2.StringTable.GetString2(364916) & AmountFormatter.FormatDecimal(dDiff8Cespi, 2), MsgBoxStyle.OkOnly, "")
                                End If

                                cImporto = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga, 11)), 2)
                                dImporto = System.Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(iRiga, 12)), 2)
                                ' The last check flags a negative quota, column 10 above the
                                ' value, or a negative cumulative total. It only shows a message
                                ' when the value is positive.
                                If dQuota9 < 0 Or dAmmAnt > dValoreOrig Or cImporto < 0 Or dImporto < 0 Then
                                    If dValoreOrig > 0 Then
                                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(364938) & strConto8 & Resources2.StringTable.GetString2(480) & strConto12 & Resources2.StringTable.GetString2(1866) & .TextMatrix(iRiga, 1), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                                    End If
                                End If
                            End If
                        Next

                    End With
                    ' cmdSalva runs once for each processed source row, after that row's
                    ' recalculation.
                    cmdSalva()
                End If
            Next iRighe
        End With

        With flexCespiti
            .EditMode = DataGridViewEditMode.EditOnKeystroke
        End With

        Dim iPP8 As Integer = 0
        ' There is no Exit For, so the last combo entry whose group slot matches the final group
        ' key stays selected.
        For Each item As String In cmbCespiti.Items
            strConto11 = Trim(Mid(item, 61, 75))
            If strConto11 = strGruppo Then
                cmbCespiti.SelectedIndex = iPP8
            End If
            iPP8 = iPP8 + 1
        Next

        ' Any exception from moving the current cell is ignored, and the current cell is left as
        ' it was.
        Try

            flexCespiti.CurrentCell = FlexIniCespiti.Item(0, 4)
        Catch ex As Exception

        End Try

        LoadRecords("")

        ap1.Close()
        ' _hasChanges is cleared only after LoadRecords and closing the progress form, so it reads
        ' True for the whole rebuild.
        _hasChanges = False

        flexCespiti.Visible = True
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Asks for a search key and passes it to ImportRecordsIntoGrid. After the import the grid can
    ''' only be edited programmatically.
    ''' </summary>
    Private Sub cmdSeek_Click(sender As Object, e As EventArgs) Handles cmdSeek.Click
        ' The flag is set before the prompt, so it stays True even when the user enters nothing.
        _dataLoaded = True
        Dim strDefault8 As String
        Dim strPrompt8 As String = Resources2.StringTable.GetString2(365084)
        Dim strTitle8 As String = Resources2.StringTable.GetString2(365152)
        Dim strChiave As String

        strDefault8 = ""
        strChiave = InputBox(Prompt:=strPrompt8, Title:=strTitle8, DefaultResponse:=strDefault8)
        ' Empty or whitespace-only input leaves the grid and its edit mode unchanged.
        If Trim(strChiave) <> "" Then
            Call ImportRecordsIntoGrid(strChiave)
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
        End If
    End Sub

End Class
End Namespace
