' Builds and saves the centre pairings shown in the cost and revenue grids of the cost allocation
' form. The two calculate buttons read amounts from the shared CostEntries list, turn them into
' percentages and write them as "value@" text into the grid rows marked with "0442" in column 0.
' Each button hides the costs grid and runs its pass between BuildBalanceReport(True) and
' BuildBalanceReport(False); it then runs ImportCosts(True) and RecalculateTotals only if a row
' was marked. ExportRevenueRows clears the old pairings and writes the revenue grid into the
' ABB25CENTR fields through the Apollo cursor calls, and ImportRevenueRows reads those fields back
' into the grid.
Imports QuickMastro

Namespace CostAllocation
    Partial Friend Class CostAllocationForm
        Inherits System.Windows.Forms.Form


        ''' <summary>
        ''' Columns 0 and 3 of flexBilancioCentri are hidden or shown only while the form is
        ''' visible, so a change to the box made before the form is shown leaves the columns as they
        ''' are.
        ''' </summary>
        Private Sub ToggleCodeColumns(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCodContiOff.CheckedChanged
            If Me.Visible Then
                If chkCodContiOff.Checked Then
                    flexBilancioCentri.set_ColHidden(0, True)
                    flexBilancioCentri.set_ColHidden(3, True)
                Else
                    Me.flexBilancioCentri.set_ColHidden(0, False)
                    Me.flexBilancioCentri.set_ColHidden(3, False)
                End If
            End If
        End Sub


        ''' <summary>
        ''' Works in three passes over the costs grid. First it sums the Amount of the CostEntries
        ''' entry found for each centre column. Then every entry whose ProgContabile starts with
        ''' "442" gets Share = Amount / total * 100, rounded to 3 decimals. Last, it writes each
        ''' Share into the centre cells of every marked row. Example: centres with amounts 300 and
        ''' 700 give a total of 1000, so the first entry gets Share 30 and its cells read "30@".
        ''' </summary>
        Private Sub CalculateCostPercentages(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalcolaSuCosti.Click
            Dim vCtrl As Integer
            Dim contaConti As Integer
            Dim I As Integer
            Dim valInput As Double
            Dim aggiunto As Boolean
            Dim centro As String

            ' Without edit rights the handler leaves before the grid is hidden, so nothing is
            ' changed.
            If Not Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(779592), False) Then
                Exit Sub
            End If

            ' The grid stays hidden from here until the second BuildBalanceReport call below, so
            ' any new exit added after this point must show it again.
            flexAbbinamentiCosti.Visible = False
            Me.Refresh()

            contaConti = 0
            Dim TotaleCentro As Double

            aggiunto = True
            BuildBalanceReport(aggiunto)
            TotaleCentro = 0

            With flexAbbinamentiCosti
                Dim qualisono(.ColumnCount + 10) As String

                Dim vGruppoCentro As ColumnCodeLookup = Nothing
                ' Centre columns start one column past FixedColumnCount. The header is padded with
                ' five spaces so headers shorter than three characters don't make Substring throw.
                ' Val > 99 keeps only headers whose first three characters read as a number of 100
                ' or more, so "ABC" (0) or "7 X" (7) are skipped.
                For I = FixedColumnCount + 1 To .ColumnCount - 1
                    ' Each column gets a new lookup object built from the previous one; its
                    ' _filterValue4 must be set before MatchesValue4 is passed to FindIndex as the
                    ' predicate.
                    vGruppoCentro = New ColumnCodeLookup(vGruppoCentro)
                    vGruppoCentro._filterValue4 = (.Columns.Item(I).HeaderText & Space(5)).Substring(0, 3)
                    If Val(vGruppoCentro._filterValue4) > 99 Then
                        ' FindIndex gives the first matching entry or -1, so a centre with no
                        ' entry adds nothing to the total.
                        Dim init = CostEntries.FindIndex(New Predicate(Of AccountRow2)(AddressOf vGruppoCentro.MatchesValue4))
                        If init >= 0 Then

                            TotaleCentro += CostEntries(init).Amount
                        End If
                    End If
                Next I
                ' Only entries starting with "442" get a new Share; any other entry keeps the
                ' Share it already had.
                For I = 0 To CostEntries.Count - 1

                    If (CostEntries.Item(I).ProgContabile.StartsWith("442")) Then
                        'Se il costo è di gestione passo alla percentuale rispetto al totale
                        CostEntries.Item(I).Share = Math.Round(CostEntries.Item(I).Amount / TotaleCentro * 100, 3)
                    End If
                Next I

                Dim vCentroRiga As ColumnCodeSearch = Nothing
                ' A row counts as marked when column 0 trims to "0442", the value SelectAllCosts
                ' writes. contaConti counts these rows and decides whether the import runs at the
                ' end.
                For I = 0 To .RowCount - 1

                    Dim CCosto As String
                    Dim vCtrl1 As Double
                    CCosto = .TextMatrix(I, 0).Trim()

                    vCtrl1 = Val(.TextMatrix(I, FixedColumnCount - 2).Trim())

                    If CCosto = "0442" Then
                        contaConti = contaConti + 1
                        For vCtrl = FixedColumnCount + 1 To .ColumnCount - 1
                            vCentroRiga = New ColumnCodeSearch(vCentroRiga)
                            vCentroRiga._filterValue5 = (.Columns.Item(vCtrl).HeaderText & Space(5)).Substring(0, 3)

                            If Val(vCentroRiga._filterValue5) > 99 Then


                                ' Uses the column's own lookup object, so the Share is taken from
                                ' the first entry matching that header code.
                                Dim init = CostEntries.FindIndex(New Predicate(Of AccountRow2)(AddressOf vCentroRiga.MatchesValue5))


                                'Trova la percentuale del centro

                                centro = "1@"
                                If init >= 0 Then
                                    ' Str puts a leading space before positive numbers and always
                                    ' uses a point for decimals, so 33.333 becomes " 33.333" and
                                    ' then "33.333@" after Trim. A centre with no entry keeps the
                                    ' "1@" default.
                                    centro = Str(CostEntries(init).Share).Trim & "@"
                                End If

                                ' Cells under headers that fail the > 99 test are left untouched.
                                .TextMatrix(I, vCtrl) = centro
                            End If
                        Next vCtrl
                    End If

                Next I
            End With
            aggiunto = False
            BuildBalanceReport(aggiunto)

            flexAbbinamentiCosti.Visible = True

            Me.Refresh()

            ' The grid has already been shown again and BuildBalanceReport(False) has already run,
            ' whatever the branch. When no row was marked, only the warning is shown.
            If contaConti > 0 Then
                ImportCosts(True)
                RecalculateTotals()
            Else
                MsgBoxOverrides.MsgBox("Non ci sono conti di costo trovati in anagrafica folgorati", MsgBoxStyle.Exclamation, strTitle)
            End If

        End Sub

        ''' <summary>
        ''' Same shape as CalculateCostPercentages, but with two lookups. The header code finds one
        ''' entry, and that entry's AppCodice finds a second entry, whose Amount feeds the total.
        ''' Entries starting with "4498" then get Adjustment = Amount / total * 100. Example: header
        ''' 101 maps to AppCodice 205 with Amount 250; with a total of 1000, entry 205 gets
        ''' Adjustment 25, so the cells of marked rows under 101 read "25@".
        ''' </summary>
        Private Sub PropagateCostAmounts(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalcolaSuRicavi.Click
            Dim vCtrl As Integer
            Dim I As Integer
            Dim valInput As Double
            Dim aggiunto As Boolean
            Dim centro As String

            If Not Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(779592), False) Then
                Exit Sub
            End If

            flexAbbinamentiCosti.Visible = False
            Me.Refresh()

            aggiunto = True
            BuildBalanceReport(aggiunto)

            Dim TotaleCosti As Double
            Dim contaRicavi As Integer


            contaRicavi = 0


            '----------- Per ogni centro di ricavo conta i centri di costo aggregati a quello ricavo

            TotaleCosti = 0


            With flexAbbinamentiCosti
                Dim qualisono(.ColumnCount + 10) As String

                Dim vGruppoCentro As PeriodColumnLookup = Nothing
                Dim vRicavoTmp As PeriodCodeLookup = Nothing
                For I = FixedColumnCount + 1 To .ColumnCount - 1
                    vGruppoCentro = New PeriodColumnLookup(vGruppoCentro)
                    vGruppoCentro._filterValue6 = (.Columns.Item(I).HeaderText & Space(5)).Substring(0, 3)
                    If Val(vGruppoCentro._filterValue6) > 99 Then
                        'Cerca il totale del valore dei centri di ricavo
                        Dim init = CostEntries.FindIndex(New Predicate(Of AccountRow2)(AddressOf vGruppoCentro.MatchesValue6))
                        If init >= 0 Then
                            vRicavoTmp = New PeriodCodeLookup(vRicavoTmp)
                            ' The AppCodice of the header's entry becomes the second search key,
                            ' and it must also pass the > 99 test.
                            vRicavoTmp._filterValue7 = CostEntries(init).AppCodice 'Associo il centro di costo alla griglia ripensamento
                            If Val(vRicavoTmp._filterValue7) > 99 Then
                                Dim init2 = CostEntries.FindIndex(New Predicate(Of AccountRow2)(AddressOf vRicavoTmp.MatchesValue7))
                                If init2 >= 0 Then
                                    TotaleCosti += CostEntries(init2).Amount
                                    ' This writes into the shared CostEntries list: the header's
                                    ' entry takes the Amount of its AppCodice entry. Any later
                                    ' pass over the same list, including CalculateCostPercentages,
                                    ' sees the copied amounts.
                                    CostEntries(init).Amount = CostEntries(init2).Amount
                                End If
                            End If
                        End If
                    End If
                Next I

                ' Only entries starting with "4498" get a new Adjustment; the others keep their
                ' old value.
                For I = 0 To CostEntries.Count() - 1
                    '
                    '--- Scorre conti economici cercando conti di costo folgorati
                    '
                    If (CostEntries.Item(I).ProgContabile.StartsWith("4498")) Then
                        'Se rilevo un conto movimento di costo determino se vi abbio dei centri di costo abbinati
                        CostEntries.Item(I).Adjustment = Math.Round(CostEntries.Item(I).Amount / TotaleCosti * 100, 3)
                    End If
                Next I

                Dim vGruppoRiga As RevenueColumnLookup = Nothing
                Dim nnncentro As RevenueCodeLookup = Nothing
                For I = 0 To .RowCount - 1
                    Dim CCosto As String
                    Dim vCtrl1 As Double
                    CCosto = .TextMatrix(I, 0).Trim()
                    vCtrl1 = Val(.TextMatrix(I, FixedColumnCount - 2).Trim())
                    ' Rows are marked by the same "0442" test on the costs grid, so contaRicavi
                    ' counts marked cost rows and not revenue rows.
                    If CCosto = "0442" Then
                        contaRicavi = contaRicavi + 1
                        For vCtrl = FixedColumnCount + 1 To .ColumnCount - 1
                            vGruppoRiga = New RevenueColumnLookup(vGruppoRiga)
                            vGruppoRiga._filterValue8 = (.Columns.Item(vCtrl).HeaderText & Space(5)).Substring(0, 3)


                            If Val(vGruppoRiga._filterValue8) > 99 Then
                                Dim init = CostEntries.FindIndex(New Predicate(Of AccountRow2)(AddressOf vGruppoRiga.MatchesValue8))
                                ' If the header code has no entry, the cell is left unchanged;
                                ' CalculateCostPercentages writes "1@" in that case.
                                If init >= 0 Then
                                    nnncentro = New RevenueCodeLookup(nnncentro)
                                    nnncentro._filterValue9 = CostEntries(init).AppCodice
                                    Dim init2 = CostEntries.FindIndex(New Predicate(Of AccountRow2)(AddressOf nnncentro.MatchesValue9))
                                    ' "1@" stays in the cell when the AppCodice has no entry of
                                    ' its own.
                                    centro = "1@"
                                    If init2 >= 0 Then
                                        centro = Str(CostEntries(init2).Adjustment).Trim & "@"
                                    End If
                                    .TextMatrix(I, vCtrl) = centro
                                End If
                            End If
                        Next vCtrl
                    End If

                Next I
            End With
            aggiunto = False
            BuildBalanceReport(aggiunto)

            flexAbbinamentiCosti.Visible = True

            Me.Refresh()

            If contaRicavi > 0 Then
                ImportCosts(True)
                RecalculateTotals()
            Else
                MsgBoxOverrides.MsgBox("Non ci sono conti di costo trovati in anagrafica folgorati", MsgBoxStyle.Exclamation, strTitle)
            End If

        End Sub

        Private Sub NoOpHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAbbinaCCDeskAgg.CheckedChanged
        End Sub

        ''' <summary>
        ''' A click without edit rights unchecks the box again, but only while the form is visible.
        ''' </summary>
        Private Sub SyncAbbinaCheckbox(ByVal sender As Object, ByVal e As EventArgs) Handles chkAbbinaCCDeskAgg.Click
            If Me.Visible Then
                If Not Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(779592), False) Then
                    chkAbbinaCCDeskAgg.Checked = False
                End If
            End If
        End Sub

        Private Sub OpenHelpLink(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuida.Click
            Dim helpUrl As String = "http://www.guida.example"
            System.Diagnostics.Process.Start(helpUrl)
        End Sub

        ''' <summary>
        ''' Writes "0442" or "@" into column 0 of every cost row. Unchecking therefore clears every
        ''' mark, including marks set one row at a time. An empty grid is left alone.
        ''' </summary>
        Private Sub SelectAllCosts(sender As Object, e As EventArgs) Handles chkSelTuttoCosti.CheckedChanged
            Dim init As Integer, strValue As String

            If flexAbbinamentiCosti.RowCount <= 0 Then Exit Sub
            strValue = "@"

            If chkSelTuttoCosti.Checked Then strValue = "0442"

            For init = 0 To flexAbbinamentiCosti.RowCount - 1
                flexAbbinamentiCosti.TextMatrix(init, 0) = strValue
            Next

        End Sub

        ''' <summary>
        ''' Al cambio tab mette il flag a false
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub OnTabChangedClearSelection(sender As Object, e As EventArgs) Handles SSTab.SelectedIndexChanged

            ' Tabs are matched by Name. Setting the box to False fires its CheckedChanged handler
            ' only if the box was checked, and that handler then writes "@" over the marks in that
            ' tab's grid.
            If (SSTab.SelectedTab.Name = TabPage1Abbinamenti.Name) Then
                chkSelTuttoCosti.Checked = False
            End If
            If (SSTab.SelectedTab.Name = TabPageRicavi.Name) Then
                chkSelTuttoRicavi.Checked = False
            End If
        End Sub
        ''' <summary>
        ''' Same as SelectAllCosts but for the revenue grid, whose marks in column 0 are also "0442"
        ''' or "@".
        ''' </summary>
        Private Sub SelectAllRevenues(sender As Object, e As EventArgs) Handles chkSelTuttoRicavi.CheckedChanged
            Dim init As Integer, strValue As String

            If flexAbbinamentiRicavi.RowCount <= 0 Then Exit Sub
            strValue = "@"

            If chkSelTuttoRicavi.Checked Then strValue = "0442"

            For init = 0 To flexAbbinamentiRicavi.RowCount - 1
                flexAbbinamentiRicavi.TextMatrix(init, 0) = strValue
            Next

        End Sub

        ''' <summary>
        ''' Saves with messages and validation on, then calls the reset handler with no sender or
        ''' arguments.
        ''' </summary>
        Private Sub ImportAndRefresh(sender As Object, e As EventArgs) Handles cmdRegistraAbbinaRicavi.Click
            ExportRevenueRows(False)
            OnResetClick(Nothing, Nothing)
        End Sub
        ''' <summary>
        ''' Saves in two steps on the table opened by BatchRunner. First, every record whose
        ''' APPCODICE starts with "4498" has fields ABB25CENTR1 to ABB25CENTR&lt;DetailCount&gt;
        ''' blanked. Then, for each centre column, the cursor seeks the header code and the column's
        ''' non-empty cells fill those fields in row order. Example: row code "205" with cell "40@"
        ''' as the second non-empty cell gives ABB25CENTR2 = "20540@".
        ''' </summary>
        Private Sub ExportRevenueRows(Optional noMessage As Boolean = False)
            '--- Andiamo sul file degli a/mento
            If Data.BatchRunner.OpenReportOutputTextTable(Resources2.StringTable.GetString2(70), True) Then

                Call Apollo.ApolloAPI.sx_GoTop()
                Dim cCodice As String

                '--- Azzera gli abbinamenti precedenti sui conti di costo
                Do While Apollo.ApolloAPI.sx_Eof() = 0
                    cCodice = Apollo.ApolloAPI.sx_GetString("APPCODICE").Trim()
                    If cCodice.StartsWith("4498") Then
                        For iAbbin = 1 To DetailCount
                            Dim cdrPiano As String = "ABB25CENTR" & iAbbin.ToString("0")
                            Call Apollo.ApolloAPI.sx_Replace(cdrPiano, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                        Next
                    End If
                    Call Apollo.ApolloAPI.sx_Skip(1)
                Loop

                With flexAbbinamentiRicavi
                    '--- a/mento ricavi
                    For vCRicav = FixedColumnCount + 1 To .ColumnCount - 1
                        Dim vAppCodice As String
                        ' A blank header is skipped without a message. A code that is not exactly
                        ' three characters long, or that sx_Seek can't find, gets a critical
                        ' message and its column is not saved.
                        Dim cCentro As String = (.Columns.Item(vCRicav).HeaderText & Space(3)).Substring(0, 3).Trim()
                        Dim itaRid As Integer = 0

                        If cCentro <> "" Then '--- Se trovato centro di ricavo lo registriamo
                            If cCentro.Trim.Length = 3 AndAlso Apollo.ApolloAPI.sx_Seek(cCentro) <> 0 Then

                                ' The row code is cut to exactly three characters;
                                ' ImportRevenueRows splits the stored value on this fixed width.
                                For vCRigho = 0 To .RowCount - 1
                                    '--- AppCodice
                                    vAppCodice = (.TextMatrix(vCRigho, FixedColumnCount - 4) & Space(30)).Substring(0, 3)
                                    '
                                    '--- abbinamento
                                    Dim ABBINAMENTO As String = .TextMatrix(vCRigho, vCRicav).Trim()
                                    ' The "1@" and "1&" defaults count as no pairing, so they take
                                    ' no numbered field.
                                    If ABBINAMENTO = "1@" Then ABBINAMENTO = ""
                                    If ABBINAMENTO = "1&" Then ABBINAMENTO = ""
                                    If ABBINAMENTO <> "" Then
                                        itaRid += 1
                                        ' When more than DetailCount cells are filled, a warning
                                        ' is shown and the rest of this column's rows are dropped.
                                        ' Fields already written for the centre stay, and the next
                                        ' column is still saved.
                                        If itaRid > DetailCount Then
                                            '
                                            '--- Per risparmiare tempo blocca appena raggiunto il limite
                                            '
                                            MsgBoxOverrides.MsgBox("Attenzione ci sono troppe associazioni al centro " & cCentro, MsgBoxStyle.Exclamation, strTitle)
                                            Exit For
                                        End If

                                        Dim cdrPiano As String = "ABB25CENTR" & itaRid.ToString("0")
                                        Call Apollo.ApolloAPI.sx_Replace(cdrPiano, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vAppCodice & Trim(ABBINAMENTO)))

                                    End If
                                Next vCRigho

                            Else
                                '
                                '--- Problemi di controllo 
                                '
                                MsgBoxOverrides.MsgBox("Centro ignorato irregolare: " & cCentro, MsgBoxStyle.Critical, strTitle)
                            End If
                        End If
                    Next vCRicav
                    ' The commit comes after every column is written and before the close.
                    ' ValidateCostTotals then only shows its warning, and only when messages are
                    ' enabled.
                    Call Apollo.ApolloAPI.sx_Commit()

                    Call Apollo.ApolloAPI.sx_Close()
                    If Not noMessage Then ValidateCostTotals()
                End With
            End If
            ' The success message and RefreshGrids depend only on noMessage.
            If Not noMessage Then
                MsgBoxOverrides.MsgBox("Centri di ricavo aggiornati correttamente a ricavo.", MsgBoxStyle.Information, strTitle)
                RefreshGrids()
            End If

        End Sub

        ''' <summary>
        ''' Checks each cost row and stops at the first that fails, with a message, returning False.
        ''' When the last fixed column holds "@", its number must be 100, unless the column before
        ''' it reads 0. Otherwise both columns must hold the same number. Examples: "100@" passes;
        ''' "99.5@" with 120 fails; "50" beside "50" passes. Val of blank text is 0.
        ''' </summary>
        Private Function ValidateCostTotals() As Boolean
            Dim isok As Boolean = True
            With flexAbbinamentiCosti
                For I = 0 To .RowCount - 1
                    If .TextMatrix(I, FixedColumnCount - 1).Contains("@") Then

                        Dim PercentuCalcolata = Val(.TextMatrix(I, FixedColumnCount - 1).Replace("@", "").Trim())
                        If PercentuCalcolata = 100 Or Val(.TextMatrix(I, FixedColumnCount - 2).Trim()) = 0 Then
                        Else
                            isok = False
                            MsgBoxOverrides.MsgBox("Una riga di costo riporta un'incidenza non pari al 100% dei flussi di ricavo." & vbCrLf _
                                         & "Verificare e ricalcolare la griglia prima di procedere.", MsgBoxStyle.Exclamation, strTitle)
                            Exit For
                        End If
                    Else

                        Dim ValoreOriginale As Double = Val(.TextMatrix(I, FixedColumnCount - 2).Replace("@", "").Trim())
                        Dim PercentuCalcolata As String = .TextMatrix(I, FixedColumnCount - 1).Replace("@", "")
                        Dim ValoreCalcolata As Double = Val(PercentuCalcolata.Trim())
                        If ValoreOriginale = ValoreCalcolata Then
                        Else
                            isok = False
                            MsgBoxOverrides.MsgBox("La riga di costo riporta un'incidenza non pari al 100% dei flussi di ricavo." & vbCrLf _
                                  & "Verificare e ricalcolare la griglia prima di procedere.", MsgBoxStyle.Exclamation, strTitle)
                            Exit For
                        End If

                    End If

                Next I
            End With
            Return isok
        End Function

        ''' <summary>
        ''' Reads back what ExportRevenueRows stored. For records whose CDRID trims to "100", each
        ''' non-empty ABB25CENTR field is split into a three-character row code and the remaining
        ''' text. That text goes to the column whose header code equals the record's APPCODICE, in
        ''' the first row whose row-code column matches. Example: "20540@" puts "40@" in row "205".
        ''' </summary>
        Private Sub ImportRevenueRows()
            If Data.BatchRunner.OpenReportOutputTextTable("", True) Then

                Call Apollo.ApolloAPI.sx_GoTop()
                With flexAbbinamentiRicavi
                    Do While Apollo.ApolloAPI.sx_Eof() = 0
                        Dim craid As String = Apollo.ApolloAPI.sx_GetString("APPCODICE").TrimEnd
                        Dim CDRID As String = Apollo.ApolloAPI.sx_GetString("CDRID").TrimEnd
                        If CDRID = "100" Then


                            '--- Trova il centro Abbinato ai ricavi sul piano di costi
                            For iAbbin = 1 To Me.DetailCount

                                Dim cdrPiano As String = "ABB25CENTR" & iAbbin.ToString("0")
                                Dim cdrValue As String = Apollo.ApolloAPI.sx_GetString(cdrPiano).TrimEnd
                                If cdrValue <> "" Then
                                    Dim cdrcode As String = cdrValue.Substring(0, 3)
                                    Dim id As String = cdrValue.Substring(3)

                                    For I = FixedColumnCount + 1 To .ColumnCount - 1

                                        Dim idcc As String = (.Columns.Item(I).HeaderText & Space(3)).Substring(0, 3).Trim

                                        ' Only the first column with the matching header is
                                        ' filled; the Exit For below ends the column search.
                                        If idcc = craid Then
                                            For R = 0 To .RowCount - 1

                                                Dim vRHID As Object = .TextMatrix(R, FixedColumnCount - 4)
                                                ' Only the first row with the code receives the
                                                ' value.
                                                If (vRHID = cdrcode) Then
                                                    .TextMatrix(R, I) = id
                                                    Exit For
                                                End If
                                            Next

                                            Exit For
                                        End If
                                    Next


                                End If
                            Next

                        End If
                        '--- Skip al Prossimo
                        Call Apollo.ApolloAPI.sx_Skip(1)
                    Loop
                End With

                Call Apollo.ApolloAPI.sx_Close()
            End If

            ' impostaaggrchk runs whether or not the table could be opened.
            impostaaggrchk()
        End Sub

    End Class
End Namespace
