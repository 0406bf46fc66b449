' Builds the opening fixed-asset listing for the annotations form in a grid, and handles two
' events on the form's grids. BuildDepreciationReport first runs a balance-sheet step and stops if
' that step answers 3. It then empties six work tables and walks the secondary table once, sending
' each record whose two amounts differ into one of those tables by code and type. It reads four of
' those tables back, record by record, to fill FlexIniCespiti with positive and negative sections
' and their totals. The table-opening calls must come before the loops, because the loops select
' the tables through BatchRunner's area handles and close them when done.
Imports Apollo
Imports AmountTools
Imports ApolloFormatting
Imports Data
Imports ProcessRunner
Imports QuickMastro
Imports Reports.Export
Imports Resources2
Imports SessionState

Namespace FixedAssetAnnotations

    Partial Friend Class AnnotationForm
        Inherits System.Windows.Forms.Form

        ' ----------------------------------------------------------------
        ' REDAZIONE INIZIALI CESPITI - ELENCO PER ANNOTE
        ' ----------------------------------------------------------------
        Private Function BuildDepreciationReport() As Boolean

            Dim IniziCeduti_Ammortam, IniziCeduti_Acquisiz, dValore As Decimal
            Dim iRigaTotale, iNumSkip, iPosCau, iI, ProgrAcq, ProgrCau As Integer
            Dim sValorDependent_Tot, sValore, sTipoAmmortam, sAmmIne, sTipoCespite As String
            Dim IniziCeduti_Minusval, IniziCeduti_Plusval, Ammortiz, Acquisiz As Decimal
            Dim iRecFinale, iRecIniziale As Integer
            Dim dImportoBene As Decimal
            Dim sDescrizione, sTypeAcq As String
            Dim BeneRiBassato, BeneAcquisizione As Decimal
            Dim sAss, sAcq, sCodiceContoAmmfg, sCodiceMastroAmmfg, sCodiceConto, sCodiceMastro As String

            Dim iRisposta As Integer
            Dim sCMCfront As String = AppState.CurrencySymbol

            ' iRisposta starts at zero; an answer of 3 after the balance-sheet step closes every
            ' open work area and ends with False, the only False return of this method.
            BalanceReports5.BuildBalanceSheet(iRisposta, sCMCfront, StringTable.GetString2(480), False, False, False, False)

            If iRisposta = 3 Then
                ApolloAPI.sx_CloseAll()
                Return False
            End If

            BatchRunner.RunOrderedCapture("", True)

            ' Records 1 to 4 of the table that RunOrderedCapture leaves selected are read in turn,
            ' each trimmed; the field name comes from the string table, and the table is closed
            ' before the grid work starts.
            ApolloAPI.sx_Go(1)
            sCodiceMastro = ApolloAPI.sx_GetString(StringTable.GetString2(254864))
            sCodiceMastro = sCodiceMastro.Trim
            ApolloAPI.sx_Go(2)
            sCodiceConto = ApolloAPI.sx_GetString(StringTable.GetString2(254864))
            sCodiceConto = sCodiceConto.Trim
            ApolloAPI.sx_Go(3)
            sCodiceMastroAmmfg = ApolloAPI.sx_GetString(StringTable.GetString2(254864))
            sCodiceMastroAmmfg = sCodiceMastroAmmfg.Trim
            ApolloAPI.sx_Go(4)
            sCodiceContoAmmfg = ApolloAPI.sx_GetString(StringTable.GetString2(254864))
            sCodiceContoAmmfg = sCodiceContoAmmfg.Trim
            ApolloAPI.sx_Close()

            ProgressBar.Visible = True
            ProgressBar.Value = 1

            ' The grid is emptied and set to two columns: the text of a line goes in column 0 and
            ' totals are written later into column 1 of heading rows.
            FlexIniCespiti.RowCount = 0
            FlexIniCespiti.Cols = 2

            FlexIniCespiti.AddItem(StringTable.GetString2(599872) & sCMCfront, -1)

            '-----------------------------
            BatchRunner.ScanDeltaTags(StringTable.GetString2(70), True)
            ' Each Zap empties the table opened just before it, so the appends in the loop below
            ' start from empty tables; RunOrderedCapture is opened without a Zap.
            ApolloAPI.sx_Zap()
            BatchRunner.ScanEpsilonTags(StringTable.GetString2(70), True)
            ApolloAPI.sx_Zap()
            BatchRunner.RunOrderedCapture("", True)
            BatchRunner.OpenReportExtraColumnCTable(StringTable.GetString2(70), True)
            ApolloAPI.sx_Zap()
            BatchRunner.OpenReportExtraColumnDTable(StringTable.GetString2(70), True)
            ApolloAPI.sx_Zap()
            BatchRunner.OpenReportExtraColumnBTable(StringTable.GetString2(70), True)
            ApolloAPI.sx_Zap()
            BatchRunner.RunPrimaryOrderPass(StringTable.GetString2(70), True)
            ApolloAPI.sx_Zap()

            ProgressBar.Value = 5

            'ORA CREO GLI ARCHIVI DI LAVORO PER ACQUISIZIONI E AMMORTAMENTI
            BatchRunner.RunSecondaryOrderPass("", True)
            ApolloAPI.sx_GoTop()

            ' The loop runs over the secondary table from its first record until end of file.
            Do While Not (ApolloAPI.sx_Eof())

                ' The secondary table must be reselected on every pass, because the branches below
                ' switch to other areas before the Skip at the end.
                ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                sAcq = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                sAss = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                BeneAcquisizione = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                BeneRiBassato = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))

                If BeneAcquisizione <> 0 Or BeneRiBassato <> 0 Then

                    ' Only records whose two amounts differ produce a row, and the stored amount
                    ' is always the positive difference: 1000 and 400 store 600 in the first table
                    ' of a pair, 400 and 1000 store 600 in the second.
                    If BeneAcquisizione - BeneRiBassato <> 0 Then
                        'ok trovata differenza allora leggiamo l'archivio appena creato per metterci dentro

                        ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                        ' The first character of the acquisition code, read as a number with Val,
                        ' is the record number in the primary table whose type field is read; a
                        ' code starting with 3 reads record 3.
                        ApolloAPI.sx_Go(CInt(Val(Mid(sAcq, 1, 1))))
                        sTypeAcq = ApolloAPI.sx_GetString(StringTable.GetString2(254872))

                        sDescrizione = Mid(sAcq, 1, 1)

                        ' A first character equal to either of these two string-table values sends
                        ' the record to the Delta or Epsilon table whatever its type; the other
                        ' records are routed by type below.
                        If sDescrizione = StringTable.GetString2(45954) Or sDescrizione = StringTable.GetString2(46104) Then

                            If BeneAcquisizione > BeneRiBassato Then

                                ApolloAPI.sx_Select(BatchRunner.DeltaCursor)
                                ApolloAPI.sx_AppendBlank()
                                dImportoBene = BeneAcquisizione - BeneRiBassato
                            Else
                                ApolloAPI.sx_Select(BatchRunner.EpsilonCursor)
                                ApolloAPI.sx_AppendBlank()
                                dImportoBene = BeneRiBassato - BeneAcquisizione
                            End If

                            ' Code and description are written as bytes through ToDefaultBytes,
                            ' and the difference is stored as a Double, into the table selected
                            ' and appended above.
                            ApolloAPI.sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(sAcq))
                            ApolloAPI.sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(sAss))
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(599944), CDbl(dImportoBene))

                        Else

                            ' A type matching neither this value nor the one tested further down
                            ' adds no row for the record.
                            If sTypeAcq = StringTable.GetString2(94) Then

                                If BeneAcquisizione > BeneRiBassato Then

                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnCArea)
                                    ApolloAPI.sx_AppendBlank()
                                    dImportoBene = BeneAcquisizione - BeneRiBassato
                                Else
                                    ApolloAPI.sx_Select(BatchRunner.FourthPassCursor)
                                    ApolloAPI.sx_AppendBlank()
                                    dImportoBene = BeneRiBassato - BeneAcquisizione
                                End If

                                ApolloAPI.sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(sAcq))
                                ApolloAPI.sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(sAss))
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(599944), CDbl(dImportoBene))

                            End If

                            If sTypeAcq = StringTable.GetString2(70) Then

                                If BeneAcquisizione > BeneRiBassato Then

                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBArea)
                                    ApolloAPI.sx_AppendBlank()
                                    dImportoBene = BeneAcquisizione - BeneRiBassato
                                Else
                                    ApolloAPI.sx_Select(BatchRunner.PrimaryPageCursor)
                                    ApolloAPI.sx_AppendBlank()
                                    dImportoBene = BeneRiBassato - BeneAcquisizione
                                End If

                                ApolloAPI.sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(sAcq))
                                ApolloAPI.sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(sAss))
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(599944), CDbl(dImportoBene))

                            End If

                        End If

                    End If

                End If

                ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_Skip(1)

            Loop

            'QUI CHIUDO IL FILE DI ACQUISIZIONE
            ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
            ' The secondary and primary tables are no longer needed once every difference has been
            ' written out.
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
            ApolloAPI.sx_Close()

            ProgressBar.Value = 9

            'RICOSTRUISCO LE STRUTTURE PER REDAZIONE INIZIALI
            ExportTasks.ExportSortedRecords()

            BatchRunner.OpenReportOutputTextTable("", True)
            iRisposta = 0
            iRecIniziale = 1
            iRecFinale = 1
            Acquisiz = 0
            Ammortiz = 0
            IniziCeduti_Plusval = 0
            IniziCeduti_Minusval = 0

            sTipoCespite = Space(7)
            sAmmIne = Space(7)
            sTipoAmmortam = Space(7)
            sValore = Space(15)
            sValorDependent_Tot = Space(15)
            ProgrCau = 0
            ProgrAcq = 0
            iI = 0
            iPosCau = 0
            iNumSkip = 0

            ' AddItem returns the index of the heading row, which is kept so the section total can
            ' be written into it after the loop.
            iRigaTotale = FlexIniCespiti.AddItem(StringTable.GetString2(599962), -1)

            Dim sStrImpAmm, sStrImpAcq, sStrRigaAcq, sStrRigaAmm As String

            Dim myClassVB_6Upz As New DateFormatter

            ' Records are reached by absolute number starting at 1 rather than by Skip, and the
            ' first number past the last record gives end of file and ends the loop; an empty
            ' table leaves only the heading with a zero total.
            Do While True

                ' The table is reselected on every pass because the grid and formatting calls in
                ' between may change the selected area.
                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnCArea)
                ApolloAPI.sx_Go(iRecIniziale)

                If ApolloAPI.sx_Eof() Then Exit Do

                sAcq = ApolloAPI.sx_GetString(StringTable.GetString2(599924))
                sAss = ApolloAPI.sx_GetString(StringTable.GetString2(599934))
                dValore = ApolloAPI.sx_GetDouble(StringTable.GetString2(599944))
                IniziCeduti_Plusval += dValore

                Acquisiz += dValore

                ' The description is padded with 50 spaces and cut to 50 characters, so every line
                ' has the same width: "Auto" becomes "Auto" followed by 46 spaces, after the code
                ' and five spaces.
                sStrRigaAcq = sAcq & Space(5) & Mid(sAss & Space(50), 1, 50)

                ' Each amount is formatted with the same string-table pattern that is used later
                ' for the section total.
                sStrImpAcq = myClassVB_6Upz.Format(Formatting.AmountFormatter.ParseAmount(dValore), StringTable.GetString2(554766))

                iRecIniziale = iRecIniziale + 1

                sTipoCespite = sAcq

                ' Label and amount are joined by a separator from the string table before being
                ' added as one grid line.
                FlexIniCespiti.AddItem(sStrRigaAcq & StringTable.GetString2(11550) & Trim(sStrImpAcq), -1)

            Loop

            ' The total goes into column 1 of the heading row saved before the loop, so it appears
            ' above the lines it sums.
            FlexIniCespiti.TextMatrix(iRigaTotale, 1) = myClassVB_6Upz.Format(IniziCeduti_Plusval, StringTable.GetString2(554766))

            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            'IMPORTI NEGATIVI
            iRigaTotale = FlexIniCespiti.AddItem(StringTable.GetString2(600062), -1)

            ' iRecFinale counts separately from iRecIniziale, so this table is also read from
            ' record 1.
            Do While True

                ApolloAPI.sx_Select(BatchRunner.FourthPassCursor)
                ApolloAPI.sx_Go(iRecFinale)

                If ApolloAPI.sx_Eof() Then Exit Do

                sAmmIne = ApolloAPI.sx_GetString(StringTable.GetString2(599924))
                sAss = ApolloAPI.sx_GetString(StringTable.GetString2(599934))
                dValore = ApolloAPI.sx_GetDouble(StringTable.GetString2(599944))

                ' Amounts are stored as positive differences, so the sign is flipped here: a
                ' stored 250 is listed and totalled as -250.
                dValore = dValore * -1

                IniziCeduti_Minusval += dValore

                Ammortiz += dValore

                sStrRigaAmm = sAmmIne & Space(5) & Mid(sAss & Space(50), 1, 50)

                sStrImpAmm = myClassVB_6Upz.Format(Formatting.AmountFormatter.ParseAmount(dValore), StringTable.GetString2(554766))

                iRecFinale = iRecFinale + 1

                sTipoAmmortam = sAmmIne

                FlexIniCespiti.AddItem(sStrRigaAmm & StringTable.GetString2(11550) & Trim(sStrImpAmm), -1)

            Loop

            FlexIniCespiti.TextMatrix(iRigaTotale, 1) = myClassVB_6Upz.Format(IniziCeduti_Minusval, StringTable.GetString2(554766))

            ' Both tables read by the two loops above are closed.
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnCArea)
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(BatchRunner.FourthPassCursor)
            ApolloAPI.sx_Close()

            ProgressBar.Value = 10

            'OPZIONE PER DEFINIRE IL SALDO INIZIALE CON BENI CEDUTI INCLUSI
            If chkIncludereCE.Checked Then

                FlexIniCespiti.AddItem(StringTable.GetString2(600162) & sCMCfront, -1)

                ' Counters and totals are reset, because the earlier loops left the record numbers
                ' pointing past the end of their own tables.
                iRecIniziale = 1
                iRecFinale = 1
                Acquisiz = 0
                Ammortiz = 0
                IniziCeduti_Acquisiz = 0
                IniziCeduti_Ammortam = 0

                sValore = Space(15)
                sValorDependent_Tot = Space(15)

                iRigaTotale = FlexIniCespiti.AddItem(StringTable.GetString2(600200), -1)

                ' Lines come from the ReportExtraColumnBArea table, filled in the routing loop
                ' when the type matched the second tested value and the acquisition amount was the
                ' larger.
                Do While True

                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBArea)
                    ApolloAPI.sx_Go(iRecIniziale)

                    If ApolloAPI.sx_Eof() Then

                        Exit Do

                    End If

                    sAcq = ApolloAPI.sx_GetString(StringTable.GetString2(599924))
                    sAss = ApolloAPI.sx_GetString(StringTable.GetString2(599934))
                    dValore = ApolloAPI.sx_GetDouble(StringTable.GetString2(599944))

                    IniziCeduti_Acquisiz += dValore

                    Acquisiz += dValore

                    sStrRigaAcq = sAcq & Space(5) & Mid(sAss & Space(50), 1, 50)

                    sStrImpAcq = myClassVB_6Upz.Format(Formatting.AmountFormatter.ParseAmount(dValore), StringTable.GetString2(554766))

                    iRecIniziale = iRecIniziale + 1

                    FlexIniCespiti.AddItem(sStrRigaAcq & StringTable.GetString2(11550) & Trim(sStrImpAcq), -1)

                Loop

                ' The sum of this part is written back into its own heading row, as in the first
                ' section.
                FlexIniCespiti.TextMatrix(iRigaTotale, 1) = myClassVB_6Upz.Format(IniziCeduti_Acquisiz, StringTable.GetString2(554766))

                '-----------------------------------------------------------------------------------------------------------------------------------------------------
                'IMPORTI NEGATIVI
                iRigaTotale = FlexIniCespiti.AddItem(StringTable.GetString2(600292), -1)

                Do While True

                    ' Lines come from the PrimaryPageCursor table, the counterpart filled when the
                    ' reduced amount was the larger, and each value is negated as in the earlier
                    ' negative section.
                    ApolloAPI.sx_Select(BatchRunner.PrimaryPageCursor)
                    ApolloAPI.sx_Go(iRecFinale)

                    If ApolloAPI.sx_Eof() Then

                        Exit Do

                    End If

                    sAmmIne = ApolloAPI.sx_GetString(StringTable.GetString2(599924))
                    sAss = ApolloAPI.sx_GetString(StringTable.GetString2(599934))
                    dValore = ApolloAPI.sx_GetDouble(StringTable.GetString2(599944))

                    dValore = dValore * -1

                    IniziCeduti_Ammortam += dValore

                    Ammortiz += dValore

                    sStrRigaAmm = sAmmIne & Space(5) & Mid(sAss & Space(50), 1, 50)

                    sStrImpAmm = myClassVB_6Upz.Format(Formatting.AmountFormatter.ParseAmount(dValore), StringTable.GetString2(554766))

                    iRecFinale = iRecFinale + 1

                    FlexIniCespiti.AddItem(sStrRigaAmm & StringTable.GetString2(11550) & Trim(sStrImpAmm), -1)

                Loop

                ' Ammortiz and Acquisiz also add up each part here, while only the IniziCeduti
                ' totals are written to the grid.
                FlexIniCespiti.TextMatrix(iRigaTotale, 1) = myClassVB_6Upz.Format(IniziCeduti_Ammortam, StringTable.GetString2(554766))

            End If

            'QUI CHIUDO I FILE DEI BENI CEDUTI
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBArea)
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(BatchRunner.PrimaryPageCursor)
            ApolloAPI.sx_Close()

            ProgressBar.Value = 18
            ' The progress bar is hidden again only on the successful path; the early return above
            ' leaves it as it was.
            ProgressBar.Visible = False

            Return True

        End Function

        ''' <summary>
        ''' KeyPress handler for the annotations grid that reads the current cell and sorts the key
        ''' by the annotation type chosen in the combo box.
        ''' </summary>
        Private Sub ValidateAnnotationKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlexAnnote.KeyPress

            Dim iColonna As Integer
            Dim iRiga As Integer

            With FlexAnnote

                iColonna = FlexAnnote.CurrentCell.ColumnIndex
                iRiga = FlexAnnote.CurrentCell.RowIndex

                ' Codes 32 to 125 run from space to the closing brace; control keys such as
                ' backspace fall outside this range and skip every check.
                If Convert.ToInt32(e.KeyChar) >= 32 And Convert.ToInt32(e.KeyChar) <= 125 Then

                    ' With the first annotation type only column 1 is examined; with any other
                    ' type columns 1, 2 and 3 are.
                    If cmbTipoAnnotazione.SelectedIndex = 0 Then

                        Select Case iColonna

                            Case 1

                                ' Codes 48 to 57 are the digits 0 to 9; three other characters
                                ' from the string table form a separate case.
                                If Convert.ToInt32(e.KeyChar) >= 48 And Convert.ToInt32(e.KeyChar) <= 57 Then

                                ElseIf e.KeyChar = StringTable.GetString2(584) Or e.KeyChar = StringTable.GetString2(17202) Or e.KeyChar = StringTable.GetString2(684) Then

                                Else

                                End If

                        End Select

                    Else

                        Select Case iColonna

                            Case 1, 2, 3

                                If Convert.ToInt32(e.KeyChar) >= 48 And Convert.ToInt32(e.KeyChar) <= 57 Then

                                ElseIf e.KeyChar = StringTable.GetString2(584) Or e.KeyChar = StringTable.GetString2(17202) Or e.KeyChar = StringTable.GetString2(684) Then

                                Else

                                End If

                        End Select

                    End If

                End If

            End With

        End Sub

        ''' <summary>
        ''' Double-clicking the annotations list closes the form unless CloseConfirmed is already
        ''' set.
        ''' </summary>
        Private Sub HandleCloseRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlexListAnnote.DoubleClick

            If Not Me.CloseConfirmed Then Close()

        End Sub

    End Class

End Namespace
