' Loads another page of account-balance rows into the FlexConti grid, reading forward or backward
' through an indexed work area from the record behind the grid's last or first row. LoadRows takes
' an anchor key from the grid, opens the report tables through BatchRunner, applies the search
' text and the group selection, and then steps record by record with the sx_ cursor functions,
' building one '%'-separated text line for each record it keeps. The form's top and bottom
' boundary flags stop later calls once BOF or EOF has been reached. The collected lines go to
' FlexConti.AddItems in one batch, and the work areas are closed before returning.
Imports UC_FLEXGRID
Imports System.Math
Imports vb = Microsoft.VisualBasic
Imports GemBox.Spreadsheet 'Dll esterna
Imports System.IO.Compression
Imports Apollo.ApolloAPI
Imports Data
Imports Formatting

Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' nRighe sets direction and size. A value of 1 pages forward from the last grid row. A
    ''' negative value pages backward from row 0, and its absolute value caps how many rows the loop
    ''' may add. Any value other than 1 makes the cursor step backward.
    ''' </summary>
    Private Sub LoadRows(ByVal nRighe As Integer)
        Dim pPeriodo As String
        Dim pDescrizioneConto As String
        Dim pSaldoArea As Decimal
        Dim pSaldoAreaCassa As String
        Dim w_desc_riga As String
        Dim w_moltiplicazione As String
        Dim pSaldoSuConto As String
        Dim pSaldoSuAree As String
        Dim w_codice As String
        Dim vToal As Decimal
        Dim Area_Precedente As String
        Dim vProgressivo As Boolean
        Dim wOk As Boolean
        'DIM DI APPOGGIO
        Dim rImporto As String
        Dim rRettifica As String
        Dim rRettificaDesc As String
        Dim rDare1 As Decimal
        Dim rDare2 As Decimal
        Dim rDare3 As Decimal
        Dim rDare4 As Decimal
        Dim rAvere1 As Decimal
        Dim rAvere2 As Decimal
        Dim rAvere3 As Decimal
        Dim rAvere4 As Decimal
        Dim rDare5 As Decimal
        Dim rDare6 As Decimal
        Dim rDare7 As Decimal
        Dim rDare8 As Decimal
        Dim rAvere5 As Decimal
        Dim rAvere6 As Decimal
        Dim rAvere7 As Decimal
        Dim rAvere8 As Decimal
        Dim rImp1 As Decimal
        Dim rImp2 As Decimal
        Dim rImp3 As Decimal
        Dim rImp4 As Decimal
        Dim rImp5 As Decimal
        Dim rImp6 As Decimal
        Dim rImp7 As Decimal
        Dim wNetto1 As String
        Dim wNetto2 As String
        Dim wNetto3 As String
        Dim wNetto4 As String
        Dim wNetto5 As String
        Dim wNetto6 As String
        Dim wNetto7 As String
        Dim wNetto8 As String
        Dim wImp1 As String
        Dim wImp2 As String
        Dim wImp3 As String
        Dim wImp4 As String
        Dim wImp5 As String
        Dim rTotBlocco1 As Decimal
        Dim rTotBlocco2 As Decimal
        Dim rTotale As String
        Dim wflag As Boolean
        Dim wDescrizioneConto As String
        Dim nRowCount As Integer
        Dim w_appoggio As String
        Dim wCodConto As String
        Dim vPosArea As Integer
        Dim wRighe As Integer 'PER SBARRA SCROLLV
        Dim Current_Row, TopRow As Integer
        Dim NChiavi As Integer
        Dim vConto_Prec As String
        Dim vDesc_Prec As String
        Dim wFiltro As String
        Dim wFiltro1 As String
        Dim wFiltroArea As String
        Dim w_filtro_key As String
        Dim arrOut As List(Of String)
        Dim wOkStampaInteraRiga As Integer

        ' The flag starts at 0 for forward loads and 1 for backward loads. It then alternates
        ' between 1 and 2 each time a new key is met below.
        If nRighe >= 0 Then
            wOkStampaInteraRiga = 0
        Else
            wOkStampaInteraRiga = 1
        End If

        w_codice = Resources2.StringTable.GetString2(46278) 'DI APPOGGIO

        Current_Row = 0
        ' The anchor row is the last grid row for forward loads and row 0 for backward loads. It
        ' supplies the keys used to reposition the cursor.
        If Not nRighe < 0 Then
            Current_Row = (Me.FlexConti.RowCount - 1)
        End If

        With FlexConti

            If nRighe = 1 Then
                ' Once EOF has been hit, forward calls return here without opening any table. The
                ' backward branch does the same with TopBoundaryLocked after BOF.
                If Me.BottomBoundaryLocked = True Then
                    Exit Sub
                End If
                ' Mid over text padded with Space gives a fixed width even for short or empty
                ' cells. For example, "AB" becomes "AB" followed by 11 spaces, and a 20-character
                ' value is cut to 13.
                vConto_Prec = Mid(.TextMatrix(Current_Row, 0) & Space(13), 1, 13)
                vDesc_Prec = Mid(.TextMatrix(Current_Row, 5) & Space(16), 1, 16)
                ' In search mode 2 the anchor key comes from column 16, which full rows fill with
                ' rRettifica. It is padded to 15 characters instead of 13.
                If Me.SearchMode = 2 Then
                    vConto_Prec = Mid(.TextMatrix(Current_Row, 16) & Space(15), 1, 15)
                    vDesc_Prec = Mid(.TextMatrix(Current_Row, 5) & Space(16), 1, 16)
                End If
            Else
                If Me.TopBoundaryLocked = True Then
                    Exit Sub
                End If
                vConto_Prec = Mid(.TextMatrix(Current_Row, 0) & Space(13), 1, 13)
                vDesc_Prec = Mid(.TextMatrix(Current_Row, 5) & Space(16), 1, 16)
                If Me.SearchMode = 2 Then
                    vConto_Prec = Mid(.TextMatrix(Current_Row, 16) & Space(15), 1, 15)
                    vDesc_Prec = Mid(.TextMatrix(Current_Row, 5) & Space(16), 1, 16)
                End If
            End If

            ' Right plus Space(3) always yields exactly three characters, even when the cell is
            ' empty.
            Area_Precedente = QuickMastro.DateFormatter.Right(.TextMatrix(Current_Row, 5) & Space(3), 3)

            nRowCount = Current_Row
            .ScrollTrack = True 'Barra
            TopRow = .TopRow

        End With

        wRighe = 1 'PER BARRA
        NChiavi = 1

        ' All three report tables are opened before any sx_Select on their work areas below.
        BatchRunner.OpenReportTertiaryTable("", True)
        BatchRunner.OpenReportExtraColumnAOTable("", True)
        BatchRunner.OpenReportExtraColumnAFTable("", True)

        Dim wOk_project As String

        ' The group code is padded to 15 characters so that, joined with the 13-character key at
        ' the group check, it forms the composite seek key.
        wOk_project = Mid(Trim(cmbGruppo.Text) & Space(15), 1, 15)


        ' The search text is uppercased and trimmed. A blank box skips the filter block entirely.
        wFiltro = UCase(Trim(txtFiltro.Text))

        w_filtro_key = ""
        If wFiltro <> "" Then
            ' Both filter expressions wrap the search text between string-table fragments. One
            ' targets codes and the other targets descriptions, depending on the fragment that
            ' closes it.
            wFiltro1 = Resources2.StringTable.GetString2(46322) & wFiltro & Resources2.StringTable.GetString2(46338)
            wFiltroArea = Resources2.StringTable.GetString2(46322) & wFiltro & Resources2.StringTable.GetString2(46388)

            ' With both check boxes ticked, the two expressions are joined by a third fragment.
            ' With only one ticked, that one is used. With neither ticked, w_filtro_key stays
            ' empty.
            If chkRicercaInCod.Checked = True And chkRicercaInDesk.Checked = True Then
                w_filtro_key = wFiltro1 & Resources2.StringTable.GetString2(46438) & wFiltroArea
            ElseIf chkRicercaInCod.CheckState = CheckState.Checked Then
                w_filtro_key = wFiltro1
            ElseIf chkRicercaInDesk.CheckState = CheckState.Checked Then
                w_filtro_key = wFiltroArea
            End If

            'GESTIONE FILTRI
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            sx_SetFilter(w_filtro_key)

            vPosArea = sx_Query(w_filtro_key)
            Dim nRecFiltro As Integer = sx_QueryRecCount()
        End If

        ' Search mode 2 orders by its own tag and replaces any text filter set above with a fixed
        ' filter expression. Other modes keep the text filter and order by a different tag.
        If Me.SearchMode = 2 Then
            sx_Select(BatchRunner.ReportExtraColumnAFArea)

            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(46454)))

            vConto_Prec = Mid(vConto_Prec & Space(15), 1, 15)
            w_filtro_key = Resources2.StringTable.GetString2(46462)
            sx_SetFilter(w_filtro_key)

        Else
            sx_Select(BatchRunner.ReportExtraColumnAFArea)

            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))

            vConto_Prec = Mid(vConto_Prec & Space(13), 1, 13)
        End If
        'FINE GESTIONE DEI FILTRI

        'PREPARO LA QUERY SUL CONTO PRECEDENTE
        sx_Select(BatchRunner.ReportExtraColumnAFArea)
        arrOut = New List(Of String)

        ' Column 5 of a grid row holds pSaldoSuAree followed by pPeriodo, as built into testo
        ' below. This seek therefore repositions on the record behind the anchor row. If the seek
        ' fails, no rows are added, but the tables are still closed.
        If sx_Seek(vDesc_Prec) Then

            Dim wRecord = sx_RecNo()

            sx_Select(BatchRunner.ReportExtraColumnAFArea)

            Dim vNN As Boolean

            vNN = True

            ' Starting w_codice at the anchor key means the first record with a different key is
            ' treated as the start of a new key group.
            w_codice = vConto_Prec
            While True

                'MUOVO IL RECORD CONTO
                sx_Select(BatchRunner.ReportExtraColumnAFArea)

                ' The step is taken before reading, so the anchor record itself is never added
                ' again. Reaching EOF or BOF sets the matching lock flag, which makes later calls
                ' exit early.
                If nRighe = 1 Then
                    sx_Skip(1)
                    If sx_Eof Then
                        Me.BottomBoundaryLocked = True
                        Exit While
                    End If
                Else
                    sx_Skip(-1)

                    If sx_Bof Then
                        Me.TopBoundaryLocked = True
                        Exit While
                    End If

                End If

                '---------------------------------------
                w_moltiplicazione = Space(10)
                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                ' Every field is read by a name taken from the string table. Each Dare/Avere pair
                ' feeds the net columns below.
                pSaldoSuAree = sx_GetString(Resources2.StringTable.GetString2(31266))
                pSaldoSuConto = sx_GetString(Resources2.StringTable.GetString2(31282))
                pSaldoArea = sx_GetDouble(Resources2.StringTable.GetString2(28878))
                pDescrizioneConto = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                pPeriodo = sx_GetString(Resources2.StringTable.GetString2(31298))
                pSaldoAreaCassa = sx_GetString(Resources2.StringTable.GetString2(31342)).Trim
                w_desc_riga = sx_GetString(Resources2.StringTable.GetString2(31320))
                rRettificaDesc = sx_GetString(Resources2.StringTable.GetString2(44780))
                rRettifica = sx_GetString(Resources2.StringTable.GetString2(44800)).Trim
                wCodConto = sx_GetString(Resources2.StringTable.GetString2(31190))

                ' For codes with this prefix, only a 70-character slice starting at offset 15 is
                ' kept. The field must be at least 85 characters long, or Substring throws
                ' ArgumentOutOfRangeException.
                If wCodConto.StartsWith(Resources2.StringTable.GetString2(31202)) Then
                    pSaldoSuConto = pSaldoSuConto.Substring(15, 70)
                End If

                rDare1 = sx_GetDouble(Resources2.StringTable.GetString2(43632))
                rDare2 = sx_GetDouble(Resources2.StringTable.GetString2(43650))
                rDare3 = sx_GetDouble(Resources2.StringTable.GetString2(43668))
                rDare4 = sx_GetDouble(Resources2.StringTable.GetString2(43686))
                rAvere1 = sx_GetDouble(Resources2.StringTable.GetString2(43704))
                rAvere2 = sx_GetDouble(Resources2.StringTable.GetString2(43724))
                rAvere3 = sx_GetDouble(Resources2.StringTable.GetString2(43744))
                rAvere4 = sx_GetDouble(Resources2.StringTable.GetString2(43764))

                rDare5 = sx_GetDouble(Resources2.StringTable.GetString2(46510))
                rDare6 = sx_GetDouble(Resources2.StringTable.GetString2(46528))
                rDare7 = sx_GetDouble(Resources2.StringTable.GetString2(46546))
                rDare8 = sx_GetDouble(Resources2.StringTable.GetString2(46564))
                rAvere5 = sx_GetDouble(Resources2.StringTable.GetString2(46582))
                rAvere6 = sx_GetDouble(Resources2.StringTable.GetString2(46602))
                rAvere7 = sx_GetDouble(Resources2.StringTable.GetString2(46622))
                rAvere8 = sx_GetDouble(Resources2.StringTable.GetString2(46642))

                rImp1 = sx_GetDouble(Resources2.StringTable.GetString2(43936))
                rImp2 = sx_GetDouble(Resources2.StringTable.GetString2(43958))
                rImp3 = sx_GetDouble(Resources2.StringTable.GetString2(43980))
                rImp4 = sx_GetDouble(Resources2.StringTable.GetString2(44002))
                rImp5 = sx_GetDouble(Resources2.StringTable.GetString2(44760))
                rImp6 = sx_GetDouble(Resources2.StringTable.GetString2(44716))
                rImp7 = sx_GetDouble(Resources2.StringTable.GetString2(44738))

                If rRettifica <> "" Then
                    vProgressivo = True
                End If

                wImp1 = AmountFormatter.FormatDecimal(rImp1, SessionState.AppState.PaymentTermsDays)
                wImp2 = AmountFormatter.FormatDecimal(rImp2, SessionState.AppState.PaymentTermsDays)
                wImp3 = AmountFormatter.FormatDecimal(rImp3, SessionState.AppState.PaymentTermsDays)
                wImp4 = AmountFormatter.FormatDecimal(rImp4, SessionState.AppState.PaymentTermsDays)

                ' Each net value is debit minus credit for one column. For example, Dare1 = 100
                ' and Avere1 = 40 give 60.
                wNetto1 = AmountFormatter.FormatDecimal(rDare1 - rAvere1, SessionState.AppState.PaymentTermsDays)
                wNetto2 = AmountFormatter.FormatDecimal(rDare2 - rAvere2, SessionState.AppState.PaymentTermsDays)
                wNetto3 = AmountFormatter.FormatDecimal(rDare3 - rAvere3, SessionState.AppState.PaymentTermsDays)
                wNetto4 = AmountFormatter.FormatDecimal(rDare4 - rAvere4, SessionState.AppState.PaymentTermsDays)
                wNetto5 = AmountFormatter.FormatDecimal(rDare5 - rAvere5, SessionState.AppState.PaymentTermsDays)
                wNetto6 = AmountFormatter.FormatDecimal(rDare6 - rAvere6, SessionState.AppState.PaymentTermsDays)
                wNetto7 = AmountFormatter.FormatDecimal(rDare7 - rAvere7, SessionState.AppState.PaymentTermsDays)
                wNetto8 = AmountFormatter.FormatDecimal(rDare8 - rAvere8, SessionState.AppState.PaymentTermsDays)

                ' The first four pairs form block 1 and the last four form block 2. For example,
                ' Dare1 100 and Avere1 40 with Dare5 10 and Avere5 25 give block 1 = 60, block 2 =
                ' -15 and a total of 45.
                rTotBlocco2 = (rDare5 - rAvere5) + (rDare6 - rAvere6) + (rDare7 - rAvere7) + (rDare8 - rAvere8)
                rTotBlocco1 = (rDare1 - rAvere1) + (rDare2 - rAvere2) + (rDare3 - rAvere3) + (rDare4 - rAvere4)
                vToal = rTotBlocco1 + rTotBlocco2

                rTotale = AmountFormatter.FormatDecimal(vToal, SessionState.AppState.PaymentTermsDays)
                wImp5 = AmountFormatter.FormatDecimal(rImp5, 2)

                w_moltiplicazione = ""
                wflag = True
                ' A non-blank group restricts rows through PrimaryCursor. For an ordinary group
                ' code, the record is kept only when group plus key is found. For the special
                ' string-table group, the record is kept only when the key alone is not found.
                If Trim(wOk_project) <> "" Then
                    sx_Select(BatchRunner.PrimaryCursor)
                    w_appoggio = Mid(Trim(pSaldoSuAree) & Space(13), 1, 13)

                    If Trim(wOk_project) <> Resources2.StringTable.GetString2(46234) Then
                        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))

                        If sx_Seek(wOk_project & w_appoggio) = 0 Then
                            wflag = False
                        End If
                    Else
                        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))

                        If sx_Seek(w_appoggio) <> 0 Then
                            wflag = False
                        End If
                    End If
                End If


                sx_Select(BatchRunner.ReportExtraColumnAFArea)

                wDescrizioneConto = ""
                ' Records with a blank key, or that fail the group check, add nothing and do not
                ' advance NChiavi. The loop therefore keeps scanning past them.
                If Trim(pSaldoSuAree) <> "" And wflag Then
                    If Trim(pSaldoAreaCassa) <> "" Then

                        sx_Select(BatchRunner.ReportTertiaryTableArea)

                        ' The description from the tertiary table is used only when that table has
                        ' a record for the cash-area code. Otherwise the description column stays
                        ' empty.
                        If sx_Seek(pSaldoAreaCassa) <> 0 Then
                            wDescrizioneConto = sx_GetString(Resources2.StringTable.GetString2(46662)).Trim
                        End If
                    End If

                    rImporto = AmountFormatter.FormatDecimal(pSaldoArea, SessionState.AppState.PaymentTermsDays)
                    ' Net columns 1 to 4 are reformatted here with 0 as the second argument,
                    ' replacing the values formatted above. Columns 5 to 8 keep their earlier
                    ' format.
                    wNetto1 = AmountFormatter.FormatDecimal(rDare1 - rAvere1, 0)
                    wNetto2 = AmountFormatter.FormatDecimal(rDare2 - rAvere2, 0)
                    wNetto3 = AmountFormatter.FormatDecimal(rDare3 - rAvere3, 0)
                    wNetto4 = AmountFormatter.FormatDecimal(rDare4 - rAvere4, 0)

                    wOk = False

                    ' The default line is a placeholder that fills only column 1 (pSaldoSuConto)
                    ' and column 5 (key plus period). Column 5 is kept so the row can still serve
                    ' as a seek anchor on a later call.
                    Dim testo As String = "%" & pSaldoSuConto & "%" &
                                    "%" &
                                    "%" &
                                    "%" & pSaldoSuAree & pPeriodo & "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%"

                    ' In single-row mode, every record whose period differs from the special
                    ' period value is marked for skipping.
                    If Me.chkRigaSingola.Checked Then
                        If pPeriodo <> Resources2.StringTable.GetString2(31520) Then
                            wOk = True
                        End If
                    End If

                    Dim rImporto2 As String = AmountFormatter.FormatDecimal(pSaldoArea, 2)

                    ' Going forward, a full line is built only for the first record of a new key,
                    ' and only when its period equals the special value. Any other record keeps
                    ' the placeholder line.
                    If pSaldoSuAree <> w_codice And nRighe > 0 Then
                        w_codice = pSaldoSuAree

                        If pPeriodo = Resources2.StringTable.GetString2(31520) Then
                            testo = pSaldoSuAree & "%" & pSaldoSuConto & "%" & w_desc_riga & "%" & rImporto2 & "%" &
                                    pDescrizioneConto & "%" & pSaldoSuAree & pPeriodo & "%" & pSaldoAreaCassa & "%" &
                                    wDescrizioneConto & "%" & wNetto1 & "%" & wNetto2 & "%" & wNetto3 & "%" & wNetto4 & "%" &
                                    wNetto5 & "%" & wNetto6 & "%" & wNetto7 & "%" & wNetto8 & "%" & rRettifica & "%" &
                                    rTotale & "%" & wImp1 & "%" & wImp2 & "%" & wImp3 & "%" & wImp4 & "%" & wImp5
                        End If

                        If wOkStampaInteraRiga = 1 Then
                            wOkStampaInteraRiga = 2
                        Else
                            wOkStampaInteraRiga = 1
                        End If
                    End If

                    ' Going backward, a full line is built when the period is blank (three spaces)
                    ' or the special value. Other periods get the placeholder line, which
                    ' single-row mode then drops.
                    If nRighe < 0 Then
                        If w_codice <> pSaldoSuAree Then
                            w_codice = pSaldoSuAree
                            If wOkStampaInteraRiga = 1 Then
                                wOkStampaInteraRiga = 2
                            Else
                                wOkStampaInteraRiga = 1
                            End If
                        End If

                        If pPeriodo = Space(3) Or pPeriodo = Resources2.StringTable.GetString2(31520) Then
                            testo = pSaldoSuAree & "%" & pSaldoSuConto & "%" & w_desc_riga & "%" & rImporto2 & "%" &
                                    pDescrizioneConto & "%" & pSaldoSuAree & pPeriodo & "%" & pSaldoAreaCassa & "%" &
                                    wDescrizioneConto & "%" & wNetto1 & "%" & wNetto2 & "%" & wNetto3 & "%" & wNetto4 & "%" &
                                    wNetto5 & "%" & wNetto6 & "%" & wNetto7 & "%" & wNetto8 & "%" & rRettifica & "%" &
                                    rTotale & "%" & wImp1 & "%" & wImp2 & "%" & wImp3 & "%" & wImp4 & "%" & wImp5
                        Else

                            testo = "%" & pSaldoSuConto & "%" &
                                    "%" &
                                    "%" &
                                    "%" & pSaldoSuAree & pPeriodo & "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%" &
                                    "%"

                            If Me.chkRigaSingola.Checked Then
                                wOk = True
                            End If
                        End If
                    End If

                    ' A line is kept only when the current key is non-blank, the group check
                    ' passed and the single-row rule did not reject it. Each kept line advances
                    ' NChiavi, and NChiavi drives the stop tests below.
                    If Len(Trim(w_codice)) > 0 And wflag And Not wOk Then
                        If nRighe < 0 Then
                            arrOut.Add(testo)
                        Else
                            arrOut.Add(testo)
                        End If

                        wRighe = wRighe + 1
                        NChiavi = NChiavi + 1

                    End If
                End If


                If nRighe = 1 Then

                    ' NChiavi starts at 1. With RowsOffset at 0, the test is 1 >= 1 right after
                    ' the first record, so a forward call reads a single record unless RowsOffset
                    ' changes that.
                    If (NChiavi - Me.RowsOffset) >= Math.Abs(nRighe) Or Me.BottomBoundaryLocked Then   'PER SBARRA SCROLLV
                        Exit While                      'PER SBARRA SCROLLV
                    End If

                Else

                    ' For nRighe = -5, NChiavi climbs from 1 to 5 as lines are added, so the loop
                    ' ends after four kept lines. It also ends sooner if BOF locks the top.
                    If NChiavi >= Math.Abs(nRighe) Or Me.TopBoundaryLocked Then   'PER SBARRA SCROLLV
                        Exit While                      'PER SBARRA SCROLLV
                    End If

                End If

            End While

            If arrOut.Count > 0 Then
                ' Auto-sizing is switched off before the batch insert, so the grid does not resize
                ' columns or rows while the new items arrive.
                FlexConti.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                FlexConti.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                ' Backward loads into a non-empty grid pass position 0 to AddItems. Forward loads,
                ' and loads into an empty grid, pass -1.
                If nRighe < 0 And FlexConti.RowCount > 0 Then
                    FlexConti.AddItems(arrOut, 0)
                Else
                    FlexConti.AddItems(arrOut, -1)
                End If

            End If

        End If

        'RICHIUDO TABELLE AGGIUNTIVE SE APERTE
        sx_Select(BatchRunner.ReportTertiaryTableArea)
        ' The tertiary table, the primary cursor and the main work area are closed on every path
        ' that reaches here. The next call reopens the report tables.
        sx_Close()
        sx_Select(BatchRunner.PrimaryCursor)
        sx_Close()

        sx_Select(BatchRunner.ReportExtraColumnAFArea)

        sx_Close()


    End Sub

End Class
End Namespace
