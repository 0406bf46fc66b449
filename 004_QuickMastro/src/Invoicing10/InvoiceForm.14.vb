' Two invoice-form routines that adjust stored balances and the grid from shared form state
' (ActionMode, the selected id and suffix arrays, and the account fields). ImportInvoices walks
' the selected ids and seeks each one in the area resolved from ActionMode. For each run of
' matching records, it subtracts amounts taken from fixed text positions from one of two
' ActionMode-suffixed columns in the report table it opens first, committing after each change.
' ApplyRounding removes any earlier rounding row from flexFatture and computes the gap between the
' net total and its nearest whole value. It writes that gap into the grid's first empty row, with
' an account taken from the largest eligible line.
Namespace Invoicing10
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form


    Private Sub ImportInvoices()
        Dim monthVal As Object
        Dim m As Object
        Dim i As Object
        Dim j As Object
        Dim guid_annoMese As Object
        Dim cod_articolo_rich As Object
        Dim record As Object
        Dim ansAlias As Decimal
        Dim dsc_classe As Object
        Dim key As Object
        Dim cod_cf_coll_part_lav As Object
        Dim impGiacRitoHIST364 As String
        Dim nKey_Periodica As Short
        Dim saltaArticolo As Boolean

        saltaArticolo = False
        ' The report table must be open before the loop, because matches are sought in
        ' Data.BatchRunner.ReportExtraColumnAFArea.
        Data.BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString2(70), True)
        '*** Get control keys
        nKey_Periodica = Lookup.ScheduleHelper.ResolveActionCode(Resources2.StringTable.GetString2(50548), ActionMode, Resources2.StringTable.GetString2(390))


        ' A result of -1 from ResolveActionCode means no area was resolved, so nothing is read.
        If nKey_Periodica = -1 Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(96376), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(2244))
        Else
            ' Slots 1 to 300 are scanned. A slot whose suffix differs from ClientNote is skipped,
            ' and saltaArticolo makes its notice show only once per call.
            For m = 1 To 300

                monthVal = Val(SelectedIds(m)).ToString(Resources2.StringTable.GetString2(894))

                If monthVal <> "" And SelectedSuffixes(m) <> SessionState.AppState.ClientNote And saltaArticolo = False Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(96464), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    saltaArticolo = True

                End If

                If monthVal <> "" And SelectedSuffixes(m) = SessionState.AppState.ClientNote Then
                    Apollo.ApolloAPI.sx_Select(nKey_Periodica)

                    ' A seek result of 0 means the id was not found. All areas are closed and the
                    ' whole import stops, so later slots are left unprocessed.
                    If Apollo.ApolloAPI.sx_Seek(monthVal) = 0 Then
                        Apollo.ApolloAPI.sx_CloseAll()

                        If _suppressWarnings = False Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(95302) + monthVal + Resources2.StringTable.GetString2(45662), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))


                        End If
                        Exit Sub
                    End If
                    guid_annoMese = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
                    ' j only bounds the run: it starts at 1 and grows by 15 per record, so j <
                    ' 1465 allows at most 98 records (j = 1456 is the last). record always runs
                    ' from 1 to 16.
                    j = 1
                    Do While True
                        cod_cf_coll_part_lav = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))

                        ' Records are read only while this field keeps the value of the first
                        ' record found.
                        If cod_cf_coll_part_lav = guid_annoMese And j < 1465 Then
                            impGiacRitoHIST364 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61138))

                            For i = j To j + 15

                                ' The periodic area is reselected on every pass because the seek
                                ' below switches to the report area.
                                Apollo.ApolloAPI.sx_Select(nKey_Periodica)

                                record = 1 + (i - j)
                                cod_articolo_rich = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29806) + Val(record).ToString(Resources2.StringTable.GetString2(498)))
                                ' Padding to 13 characters keeps the key length fixed, e.g. "AB"
                                ' becomes "AB" followed by 11 spaces.
                                dsc_classe = Mid(cod_articolo_rich + Space(13), 1, 13)

                                ' Blank codes and the two marker codes are skipped.
                                If Trim(dsc_classe) <> "" And Trim(dsc_classe) <> Trim(Resources2.StringTable.GetString2(31160)) And Trim(dsc_classe) <> Trim(Resources2.StringTable.GetString2(30530)) Then

                                    ' The amount is the 7 characters starting at position 161; Val
                                    ' yields 0 when they are not numeric.
                                    ansAlias = Val(Mid(cod_articolo_rich, 161, 7))
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                                    If Apollo.ApolloAPI.sx_Seek(dsc_classe) <> 0 Then

                                        ' The flag field decides which ActionMode-suffixed column
                                        ' is decreased.
                                        If impGiacRitoHIST364 = Resources2.StringTable.GetString2(50548) Then
                                            key = Resources2.StringTable.GetString2(96678) & Trim(Str(ActionMode))
                                            Dim saldoHistNC As Decimal


                                            saldoHistNC = Apollo.ApolloAPI.sx_GetDouble(key)
                                            Apollo.ApolloAPI.sx_PutDouble(key, saldoHistNC - ansAlias)

                                        Else

                                            key = Resources2.StringTable.GetString2(96696) & Trim(Str(ActionMode))
                                            Dim saldoHistC As Decimal


                                            saldoHistC = Apollo.ApolloAPI.sx_GetDouble(key)
                                            Apollo.ApolloAPI.sx_PutDouble(key, saldoHistC - ansAlias)


                                        End If
                                        Apollo.ApolloAPI.sx_Commit()

                                    End If
                                End If

                            Next i
                        Else
                            Exit Do
                        End If
                        ' The periodic area must be selected again before Skip, since the last
                        ' step may have left the report area current.
                        Apollo.ApolloAPI.sx_Select(nKey_Periodica)
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof Then
                            Exit Do


                        End If
                        j = j + 15


                    Loop

                End If

            Next m
            Apollo.ApolloAPI.sx_CloseAll()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the single rounding row so that the net total reaches a whole value.
    ''' </summary>
    Private Sub ApplyRounding()
        Dim i As Integer
        Dim totNetto As Decimal
        Dim sla As Decimal
        Dim data_ins As String
        Dim Arrot As Decimal
        Dim i_row As Short
        Dim num_art_max_ins As Decimal
        Dim flag_riga As Decimal
        Dim dsc_artic_max_ins As Decimal

        With flexFatture
            For i = 0 To .RowCount - 1
                ' An earlier rounding row carries the markers written below in columns 0 and 1, so
                ' rerunning replaces it rather than adding another. Exit For right after
                ' RemoveItem keeps the row indexes valid, and totals are recalculated before the
                ' net is read.
                If Trim(.TextMatrix(i, 0)) = Trim(Resources2.StringTable.GetString2(31160)) And Trim(.TextMatrix(i, 1)) = Trim(Resources2.StringTable.GetString2(96780)) Then .RemoveItem(i) : Call RecalculateTotals(False) : Exit For
            Next i

            totNetto = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text))

            ' Math.Round uses banker's rounding by default: a net of 123.46 gives 123 and Arrot
            ' -0.46, while 122.50 gives 122 and Arrot -0.50.
            sla = System.Math.Round(totNetto, 0)
            Arrot = System.Math.Round(sla - totNetto, 2)

            i_row = -1

            num_art_max_ins = 0
            ' Starting at -1 lets a zero-amount line be picked as the largest.
            dsc_artic_max_ins = -1

            data_ins = _initialAccount

            ' The first row with an empty column 0 becomes the target, and only rows above it
            ' compete.
            For i = 0 To .RowCount - 1
                If Trim(.TextMatrix(i, 0)) = "" Then

                    i_row = i
                    Exit For
                End If

                num_art_max_ins = Val(Formatting.AmountFormatter.FormatAmountText(.TextMatrix(i, 5), 2))
                flag_riga = Val(.TextMatrix(i, 9))

                ' Only rows with column 9 at 0 qualify, and ties keep the earlier row.
                If num_art_max_ins > dsc_artic_max_ins And flag_riga = 0 Then
                    dsc_artic_max_ins = num_art_max_ins
                    data_ins = .TextMatrix(i, 8)
                End If


            Next i

            ' When the chosen row, or _initialAccount if no row was chosen, has no account,
            ' _bankAccount is used.
            If Trim(data_ins) = "" Then data_ins = _bankAccount

            ' Without an empty row the rounding line is not written.
            If i_row < 0 Then Exit Sub

            ' Columns 0 and 1 hold the markers the removal step looks for, and columns 4 and 5
            ' both receive the rounding amount.
            .TextMatrix(i_row, 0) = Resources2.StringTable.GetString2(31160)
            .TextMatrix(i_row, 1) = Resources2.StringTable.GetString2(96780)
            .TextMatrix(i_row, 2) = Resources2.StringTable.GetString2(16796)
            .TextMatrix(i_row, 3) = ""
            .TextMatrix(i_row, 13) = Resources2.StringTable.GetString2(16796)
            .TextMatrix(i_row, 4) = Formatting.AmountFormatter.NormalizeDecimalText(Arrot)
            .TextMatrix(i_row, 5) = Formatting.AmountFormatter.NormalizeDecimalText(Arrot)
            .TextMatrix(i_row, 6) = Resources2.StringTable.GetString2(96822)
            .TextMatrix(i_row, 8) = data_ins

        End With

        ' Totals are recalculated so that they include the new row.
        Call RecalculateTotals(False)

    End Sub
End Class
End Namespace
