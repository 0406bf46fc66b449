' Imports a semicolon-separated file of journal movements into a grid. It drops blank rows, checks
' the layout, normalises the Dare/Avere amounts and checks that their totals balance. It then
' walks the rows in groups that share the same two dates and the same causal code. For each group
' it resolves every account code, copies the rows into FlexPrimaNota and calls ExportGrid. After
' the loop it closes the Apollo areas and writes _journalEntries when AppState.IsReadOnly is set.
' It then runs the follow-up processes and rebalancing, and reports what was imported or skipped.
Imports QuickMastro
Imports CsvSupport
Imports Data
Imports AmountTools
Imports SessionState
Imports DataFileTools
Imports Connections
Imports AccountBalancing

Namespace AccountImport3
Partial Friend Class ImportForm
    Inherits Form

    ''' <summary>
    ''' Works entirely through message boxes and form state and returns nothing. Most failures end
    ''' the run with Exit Sub, and the steps after the group loop then do not run.
    ''' </summary>
    Private Sub ImportMovements()
        Dim cRiuscite As Integer = 0
        Dim icp, iup, ipr, iev As Integer, ina As String
        Dim ipsp_c, iprec, ipos, irow, icol, iRighe, iSaltati As Integer
        Dim ENTRO_g As Integer, ENTRO_p As Integer, ENTRO_x As Integer
        Dim sData1 As String = ""
        Dim sData2 As String = ""
        Dim sCausale As String = ""
        Dim dx_codcau, dx_codConto As String
        Dim in_val As Integer
        Dim ix_valDa, ix_valA As Decimal
        ' The list starts empty on every run, and it is the list written to the stamped archive
        ' after the loop.
        _journalEntries = New List(Of FileHelper.RecordEntry)
        ' The grid is cleared first so that rows or fixed rows from a previous file cannot mix
        ' with the new file's contents.
        With flexTuttaLaPrimaNota
            .Clear()
            .RowCount = 0
            .FixedCols = 0 : .FixedRows = 0
            'Apro FLEX_PNOTA DA FILE
            ExcelExport.LoadFileIntoGrid(txtPercorsoMovimenti.Text, flexTuttaLaPrimaNota, False, ";"c)
            ' After each removal the scan restarts from row 0, so the loop ends only when a full
            ' pass finds no row with an empty first column.
            iev = 0
            Do While iev <= .RowCount - 1
                If Trim$(.TextMatrix(iev, 0)) = "" Then
                    .RemoveItem(iev) : iev = 0
                Else
                    iev = iev + 1
                End If
            Loop

            ' An empty result stops the import. Fewer than 7 columns also stops it, because
            ' columns 5 and 6 are read below as Dare and Avere.
            If .RowCount - 1 < 0 Then
                MsgBox("Attenzione: Il file" & txtPercorsoMovimenti.Text & " non contiene dati.", MsgBoxStyle.Information, "Avviso")
                Exit Sub
            ElseIf .Cols < 7 Then
                MsgBox("Attenzione: Il file" & txtPercorsoMovimenti.Text & " ha un formato diverso dalle prime note Esportate.", MsgBoxStyle.Critical, "Avviso")
                Exit Sub
            End If

            ENTRO_x = .RowCount - 1
            ENTRO_g = .Cols - 1
            iev = 0
            ix_valDa = 0
            ix_valA = 0
            Dim Qsto As New DateFormatter()

            For ENTRO_p = 0 To ENTRO_x
                ' Val reads only the leading numeric part of the text. A single row with positive
                ' values in both columns aborts the whole import before anything is written.
                If Val(.TextMatrix(ENTRO_p, 5)) > 0 And Val(.TextMatrix(ENTRO_p, 6)) > 0 Then
                    MsgBox("Attenzione: la riga " & Qsto.Format(Val(.TextMatrix(ENTRO_p, 5)), "###,###,##0.00") & "   e la riga " & Qsto.Format(Val(.TextMatrix(ENTRO_p, 6)), "###,###,##0.00") & "    risultano piene entrambe (sia colonna ""Dare"" che colonna ""Avere"") ." & vbCrLf & " --> " & .TextMatrix(ENTRO_p, 3) & " " & "    risultano piene entrambe (sia colonna ""Dare"" che colonna ""Avere"") ." & " (" & .TextMatrix(ENTRO_p, 2) & ")", MsgBoxStyle.Critical, "Avviso")
                    Exit Sub
                End If
                Dim iDare = .TextMatrix(ENTRO_p, 5)
                Dim iAvere = .TextMatrix(ENTRO_p, 6)
                ' With the comma option, "1.234,50" becomes "1234,50" and then "1234.50". Without
                ' it, "1,234.50" becomes "1234.50". Val only understands "." as the decimal point,
                ' so this step is what lets the sums below come out right.
                If chkSeparatoreDecimaliVirgola.Checked Then
                    'devo togliere il separatore delle migliaia "."
                    'e poi sostituire i "," con "."
                    iDare = iDare.Replace(".", "") 'cerca "." e lo sostituisce con ""
                    iAvere = iAvere.Replace(".", "") 'cerca "." e lo sostituisce con ""
                    iDare = iDare.Replace(",", ".") 'cerca "," e lo sostituisce con "."
                    iAvere = iAvere.Replace(",", ".") 'cerca "," e lo sostituisce con "."
                Else
                    'devo togliere il separatore delle migliaia ","
                    iDare = iDare.Replace(",", "") 'cerca "," e lo sostituisce con ""
                    iAvere = iAvere.Replace(",", "") 'cerca "," e lo sostituisce con ""
                End If
                ' The normalised text is stored back in the grid, so the rows later copied into
                ' FlexPrimaNota carry the cleaned amounts.
                .TextMatrix(ENTRO_p, 5) = iDare
                .TextMatrix(ENTRO_p, 6) = iAvere
                ' Each amount is rounded to two decimals before it is added. The totals are
                ' compared again at two decimals, so tiny floating leftovers do not count as an
                ' imbalance.
                Dim Dare As Decimal = CDec(Math.Round(Val(iDare), 2))
                Dim Avere As Decimal = CDec(Math.Round(Val(iAvere), 2))
                ix_valDa = ix_valDa + Dare
                ix_valA = ix_valA + Avere
            Next ENTRO_p
            If Math.Round(ix_valDa, 2) <> Math.Round(ix_valA, 2) Then
                ' On an imbalance the user chooses: No aborts, and Yes continues with the
                ' unbalanced file.
                If MsgBox("Attenzione: la somma degli importi DARE (" & Qsto.Format(ix_valDa, "###,###,##0.00") & ")  NON quadra con la somma degli importi AVERE (" & Qsto.Format(ix_valA, "###,###,##0.00") & "). Procedo comunque? ", vbQuestion + vbYesNo, "Avviso") = vbNo Then Exit Sub
            End If

            labeltop.Text = "Importazione Movimenti in corso..."
            Me.Text = "Attendi"
            ProgressBar.Value = 1
            labelfondo.Text = Str$(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & "% completato"
            ProgressBar.Refresh()
            frameBarradistato.Visible = True

            ' iev counts outer iterations and ipr is the last row index. With 10 rows, ipr = 9,
            ' and iev = 5 gives Int(5 / 10 * 100) = 50 percent. The value is clamped to 1..100,
            ' and the form is refreshed only when the percentage changes from iprec.
            iev = 1

            ipr = .RowCount - 1
            ipsp_c = 0 : iprec = -1 : iSaltati = 0
            ' All areas are closed before the table is opened. If opening fails, the group loop is
            ' skipped, but the closing, rebalancing and summary steps still run.
            Apollo.ApolloAPI.sx_CloseAll()
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                ' Sets the active order that the sx_Seek lookups on account codes use.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(""))
                ' The inner loop moves icp to the last row of the group it consumed, so the outer
                ' Next resumes at the first row of the next group.
                For icp = 0 To .RowCount - 1
                    If iev > 1 Or iprec <> ipsp_c Then
                        ipsp_c = CInt(Int((iev / (ipr + 1)) * 100))
                        If ipsp_c = 0 Then ipsp_c = 1
                        If ipsp_c > 100 Then ipsp_c = 100
                        If ipsp_c <> iprec Then
                            ProgressBar.Maximum = 100
                            ProgressBar.Value = ipsp_c
                            labeltop.Text = "Attendi"
                            labelfondo.Text = Str$(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & "% completato"
                            iprec = ipsp_c
                            Me.Refresh()
                        End If
                    End If
                    ' The group key (both dates and the causal code) and the row count are reset
                    ' for each group. The detail grid is also emptied and given the same column
                    ' count as the source.
                    sData1 = "" : sData2 = "" : sCausale = "" : iRighe = 0
                    FlexPrimaNota.RowCount = 0
                    FlexPrimaNota.Cols = .Cols
                    For iup = icp To .RowCount - 1
                        ' Only the first row of a group sets both dates, because the statements
                        ' after Then on this line all depend on sData1 being empty.
                        If sData1 = "" Then sData1 = Trim$(.TextMatrix(iup, 1)) : sData2 = Trim$(.TextMatrix(iup, 2))
                        'inserisco prima nota
                        If Not IsDate(sData1) Or Not IsDate(sData2) Then sData1 = "" : sData2 = "" : GoTo EntroCau
                        'scrivo dentro dx_codcau il codice causale (0a...)
                        dx_codcau = Trim$(.TextMatrix(iup, 0))
                        ' Counts the days from the date held in AppState.CurrencyCode to the row's
                        ' first date. A negative count marks the row as earlier than that date:
                        ' the row is counted in iSaltati and the group stops there.
                        in_val = CInt(DateDiff(DateInterval.Day, CDate(AppState.CurrencyCode), CDate(sData1)))
                        If in_val < 0 Then
                            'avendo raggiunto una data con anno precedente a quello lavorativo di prima nota ESCO dal ciclo
                            iSaltati += 1
                            icp = iup
                            Exit For
                        End If
                        If sCausale = "" Then sCausale = dx_codcau
                        ' Any change in either date or the causal code closes the group. Setting
                        ' icp to iup - 1 makes the outer Next start the next group at this row.
                        ' For example, rows dated D1, D1, D2 with the same code give a group of
                        ' rows 0–1, and row 2 starts the next group.
                        If sData1 <> Trim$(.TextMatrix(iup, 1)) Or sData2 <> Trim$(.TextMatrix(iup, 2)) Or sCausale <> dx_codcau Then
                            icp = iup - 1
                            Exit For
                        Else
                            irow = FlexPrimaNota.AddItem("", -1) 'aggiungo una riga a dettaglio da FLEX
                            For icol = 0 To .Cols - 1
                                'mi riporto le stesse colonne da FLEX GOLD a FLEX PNOTA A DETTAGLIO
                                FlexPrimaNota.TextMatrix(irow, icol) = .TextMatrix(iup, icol)
                            Next icol
                            dx_codConto = Trim$(FlexPrimaNota.TextMatrix(irow, 3))
                            ' Looks up the account code in column 6 of flexConti. On a match, the
                            ' matched text replaces column 3 and the upper-cased name from column
                            ' 1 becomes _currentDescription.
                            ipos = flexConti.FindRow(dx_codConto, -1, 6, False, True)
                            If ipos = -1 Then
                                'NON HO TROVATO CODICE NELL'ELENCO DEI CONTI FEG_LAVORO
                                If AppHelpers.IsFormattedCode(dx_codConto) AndAlso Val(dx_codConto) > 0 AndAlso dx_codConto.Length = 7 Then
                                    'Se alla prima chiamata mi trova il conto DEV'ESSERE PER FORZA qui dentro
                                    If Apollo.ApolloAPI.sx_Seek(dx_codConto) <> 0 Then
                                        ina = Apollo.ApolloAPI.sx_GetString("id")
                                        Dim cNso As String = Apollo.ApolloAPI.sx_GetString("nome").TrimEnd()
                                        FlexPrimaNota.TextMatrix(irow, 8) = ina
                                        _currentDescription = UCase(Trim$(cNso))
                                    Else
                                        MsgBox("Problemi con il conto " & dx_codConto & "...", MsgBoxStyle.Exclamation, "Avviso")
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        Exit Sub
                                    End If
                                Else
                                    ' Both answers stop the import and close the Apollo areas.
                                    ' Cancel also closes the form. Groups exported earlier in this run are
                                    ' not undone here.
                                    If MsgBox("Problemi con il conto " & dx_codConto & "...", vbInformation + vbOKCancel, "Avviso") = vbOK Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        Exit Sub
                                    Else
                                        Apollo.ApolloAPI.sx_CloseAll() : Me.Close() : Exit Sub
                                    End If
                                End If
                            Else
                                'ho trovato il conto nell'elenco dei conti feg_lavoro
                                'ipos ora contiene il numero dell'indice dei conti flex_conti
                                FlexPrimaNota.TextMatrix(irow, 3) = flexConti.TextMatrix(ipos, 6)
                                _currentDescription = UCase(Trim$(flexConti.TextMatrix(ipos, 1)))
                            End If
                            ' Counts only rows copied into FlexPrimaNota. Rows with unparsable
                            ' dates and rows stopped by the date check are not counted.
                            iRighe += 1
                        End If
EntroCau:
                    Next iup
                    ' A group with rows is exported. A zero result from ExportGrid is reported as
                    ' several dates inside one journal entry and ends the run. Any other result
                    ' counts as one success in cRiuscite.
                    If iRighe <> 0 Then
                        icp = iup - 1
                        If ExportGrid() = 0 Then
                            Apollo.ApolloAPI.sx_CloseAll() : MsgBox("Attenzione vi sono piu date all'interno della stessa primanota... Impossibile effettuare l'importazione.", MsgBoxStyle.Information, "Avviso") : Exit Sub
                        Else
                            cRiuscite = cRiuscite + 1
                        End If
                    End If
                    iev = iev + 1
                Next icp
            End If

            ' The areas are closed again after the loop, whether or not the table was opened.
            Apollo.ApolloAPI.sx_CloseAll()
            If AppState.IsReadOnly Then
                Dim sArchivio As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                FileHelper.ExportRecords(CStr(sArchivio), _journalEntries)
            End If
            ' The form stays hidden while the three external processes, the account rebalancing
            ' and the checkup form's data load run, and it reappears afterwards.
            Me.Visible = False
            LicenseVerifier.RunProcess(AppState.ReportTargetText, False, False, False)
            LicenseVerifier.RunProcess(AppState.WebsiteUrl, False, False, False)
            LicenseVerifier.RunProcess(AppState.ReportNotesText, False, False, False)
            BalanceProcessor.RebalanceAccounts()
            My.Forms.frmCheckup.LoadAndShowData()
            Me.Visible = True

            ' When rows were skipped by the date check, the message gives the number of successful
            ' groups, or the skipped count if none succeeded. Otherwise both path boxes are
            ' cleared, and the message depends on _currentFile compared with _existingCount.
            If iSaltati > 0 Then
                Dim m As String
                If cRiuscite <> 0 Then
                    m = cRiuscite.ToString & " movimenti importati con successo."
                Else
                    m = "Attenzione, i primi " & iSaltati.ToString & " movimenti non sono stati importati."
                End If
                MsgBox(m, MsgBoxStyle.Information, "Avviso")
            Else
                txtPercorsoConti.Text = ""
                txtPercorsoMovimenti.Text = ""
                Dim m As String
                If CDbl(_currentFile) <= _existingCount Then
                    m = "Attenzione inizio importazione dalla prima chiamata n°" & CStr(_existingCount)
                Else
                    ' For example, _currentFile "12" with _existingCount 10 reports a start from
                    ' call 2 followed by 12 skipped duplicates, because Val("12") - 10 = 2.
                    m = "Attenzione inizio importazione dalla chiamata n°" & (Val(_currentFile) - _existingCount).ToString(AppState.fmtZeroDecimali) & " seguita da n°" & Val(_currentFile).ToString(AppState.fmtZeroDecimali) & " chiamate 'DOPPIONI' (data maggiore della data di scrittura prima nota dell'anno lavorativo) che sono state invece SALTATE."
                End If
                MsgBox(m, MsgBoxStyle.Information, "Avviso")
            End If
        End With
    End Sub
End Class
End Namespace
