' Rebuilds the balance report grid from the batch tables. RebuildGrid formats the 29-column
' FlexConti grid, opens the report tables through Data.BatchRunner, and walks the records of the
' Setting74 work area that pass a query chosen by OperationType. For each record of the matching
' document type, it opens the company's own file, or reuses the LastIndexThird area for the
' session's company. It seeks the record key to read dates, description and nine line amounts,
' then looks up the customer or supplier description. Records that pass the period, client and
' checkbox filters become grid rows and feed running totals, which credit notes subtract from. The
' Apollo sx_ calls act on whichever work area is currently selected, so the loop reselects
' Setting74 before each skip; afterwards all areas close, rows are sorted and a totals row is
' appended last.
Imports System.IO

Namespace Accounting.BalanceReports
    Partial Friend Class ReportForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Takes no arguments. The period comes from PeriodStart and PeriodEnd, and the filters
        ''' come from ClientCode, OperationType and the form's checkboxes. All output goes into
        ''' FlexConti and lblTrovate, and every call clears the grid and restarts every total from
        ''' zero.
        ''' </summary>
        Public Sub RebuildGrid()
            Dim WTotDIFF As String
            Dim wNumTrovate As Integer
            Dim WkQuotaRitenutaTxt, WkQuotaNettoTxt, WkQuotaAccontoTxt As String
            Dim WkQuotaResiduo, WkQuotaAcconto, WkQuotaRitenuta, WkQuotaNetto, WkPerc, WkIncassatoNetto, WkResiduo As Decimal
            Dim WkEscludi As String
            Dim SwInPeriodo As Integer
            Dim WkRifRecord As String
            Dim WkCodLook As String = Resources2.StringTable.GetString2(480)
            Dim WkDescrClifo As String = Resources2.StringTable.GetString2(480)
            Dim WkNumRecord As Integer
            Dim WkImportoRiga As Decimal
            Dim WkCampo As String
            Dim wIdx As Integer
            Dim WkCodice7 As String = Resources2.StringTable.GetString2(480)
            Dim WkRiga As String
            Dim WkDataReg As String = Resources2.StringTable.GetString2(480)
            Dim WkDataDoc As String = Resources2.StringTable.GetString2(480)
            Dim WkDescr As String = Resources2.StringTable.GetString2(480)
            Dim WkCampo4 As String = Resources2.StringTable.GetString2(480)
            Dim WkCampo3 As String = Resources2.StringTable.GetString2(480)
            Dim WkDataRegRaw, WkDataDocRaw As String
            Dim WkNumeroRel, WkNumero As Integer
            Dim WkTipo, WkDataRegOrig, WkDataDocOrig, WkNomeFile, WkDittaFmt As String
            Dim WkTotRigheQuota, WkTotRighe, WkImpResiduo, WkDiffIva, WkImpNetto, WkImpIncassato, WkImpAbbuono, WkImpAcconto, WkImpTotale As Decimal
            Dim WkNote As String = Resources2.StringTable.GetString2(480)
            Dim WkSaldata As String = Resources2.StringTable.GetString2(480)
            LastKey = 0
            Dim WkTipoDoc, WkClifo, WkDitta, WkKey As String
            Dim SwNotaCredito As Boolean
            Dim TotQuotaResiduo, TotImpResiduo As Decimal
            Dim wCounter, WkRecCnt As Integer
            Dim TotRigheQuota, TotRighe, WkImpRitenuta, TotNetto, WkImpBollo, TotBollo, TotRitenuta, WkImpIva, WkImpLordo, TotTotale, TotLordo, TotAcconto, TotIncassato, TotAbbuono, TotResiduo As Decimal
            Dim WkAnnoFine, WkMeseFine, WkGiornoFine, WkAnnoInizio, WkMeseInizio, WkGiornoInizio As Integer
            Dim WkDataFine, WkDataInizio As String
            Dim TotIva, TotIvaIncassata, WkIvaIncassata As Decimal
            Dim WkNotaCredito As String
            Dim SwSalta As Boolean
            Dim ricCodPdc As New QuickMastro.DateFormatter()

            'progress
            labeltop.Visible = True
            labelfondo.Visible = True
            ProgressBar.Visible = True
            ' Shows the progress strip before the slow work starts. With the value at 1, the label
            ' is Int(1 / Maximum * 100); for a Maximum of 100 that is 1, and Str prefixes a space
            ' for positive numbers, giving " 1%".
            labeltop.Text = "Caricamento in corso"
            ProgressBar.Value = 1
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & "%"
            ' Forces a repaint now, because the rest of the method runs without yielding and the
            ' progress text would otherwise not appear.
            Refresh()

            Dim TotQuotaAcconto, TotQuotaNetto, TotQuotaRitenuta As Decimal
            Dim WkCondiz As String
            Dim WkEsitoQuery, WkRecCntQry, wRigaTot As Integer

            'Azzera Griglia e imposta colonne
            With FlexConti
                Dim FontSize As Integer = 8
                ' The grid stays hidden while it is reshaped and filled. It becomes visible again
                ' only after the sort at the end, or right away if the zone sequence fails.
                .Visible = False
                .IsOnHeaderClick_AvvisoRiordina = True

                .ColumnHeadersHeight = 34

                .DefaultCellStyle.Font = New Font("Courier New", FontSize, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", FontSize)
                .RowHeadersDefaultCellStyle.Font = New Font("Courier New", FontSize)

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
                .ColumnCount = 29
                .RowCount = 1
                .ClearMergeCells(-1)
                .ReadOnly = True
                .BorderStyle = BorderStyle.FixedSingle
                .ScrollBars = ScrollBars.Both
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AutoSize = False

                ' Rows are emptied after the column count is set, so Clear starts from a
                ' header-only grid with 29 columns and one fixed header row.
                .RowCount = 0
                .Cols = 29
                .FixedRows = 1
                .FixedCols = 0
                .Clear()
                ' The two date columns are typed as DateTime, and the remaining numeric columns
                ' below are typed as Decimal; rows still arrive as tab-separated text through
                ' AddItem.
                .ColDataType(0) = GetType(DateTime)
                .ColDataType(1) = GetType(DateTime)

                .HeaderTextValue(0, "Data|" & "Reg. |" & "T")
                .HeaderTextValue(1, "Data |" & "Doc.|")
                .HeaderTextValue(2, "N. |" & "Rg.")
                .HeaderTextValue(3, "N.|" & "Doc.")
                ' Only the first character of OperationType picks the caption of column 4. If it
                ' matches neither string, column 4 gets no caption from this code, while the query
                ' further down compares the whole OperationType.
                If Mid(OperationType, 1, 1) = Resources2.StringTable.GetString2(342) Then .HeaderTextValue(4, "Ragione sociale Clifo fatt.|")
                If Mid(OperationType, 1, 1) = Resources2.StringTable.GetString2(94) Then .HeaderTextValue(4, "Ragione sociale Clifo cometente|")
                .DecimalSeparator = ","
                .ColDataType(8) = GetType(Decimal)
                .ColDataType(9) = GetType(Decimal)
                .ColDataType(10) = GetType(Decimal)
                .ColDataType(11) = GetType(Decimal)
                .ColDataType(12) = GetType(Decimal)
                .ColDataType(13) = GetType(Decimal)
                .ColDataType(14) = GetType(Decimal)
                .ColDataType(15) = GetType(Decimal)
                .ColDataType(18) = GetType(Decimal)
                .ColDataType(19) = GetType(Decimal)
                .ColDataType(20) = GetType(Decimal)
                .ColDataType(22) = GetType(Decimal)
                .ColDataType(23) = GetType(Decimal)
                .ColDataType(24) = GetType(Decimal)
                .ColDataType(25) = GetType(Decimal)
                .ColDataType(26) = GetType(Decimal)
                .ColDataType(27) = GetType(Decimal)
                .ColDataType(28) = GetType(Decimal)

                .HeaderTextValue(5, "Tipo |" & "conto")
                .HeaderTextValue(6, "Conto ")
                .HeaderTextValue(7, "Dc ")
                .HeaderTextValue(8, "Perc. |" & "Iva")
                .HeaderTextValue(9, "Importo |" & "Imponibile")
                .HeaderTextValue(10, "Importo |" & "Imposta itva")
                .HeaderTextValue(11, "Netti Col")
                .HeaderTextValue(12, "Imp. Iva |" & ChrW(8364))
                ' Takes characters 7 to 10 of the currency code for the caption; a shorter code
                ' yields a shorter or empty suffix rather than an error.
                .HeaderTextValue(13, "Q.Iva a |" & "debito " & Mid(SessionState.AppState.CurrencyCode, 7, 4))
                .HeaderTextValue(14, "Netti |" & "imponibili")
                .HeaderTextValue(15, "Rip. |" & "c/red. ")
                .HeaderTextValue(16, Resources2.StringTable.GetString2(190912))
                .HeaderTextValue(17, "Tpag")
                ' Only the first of the two "Tpag" columns is hidden; column 21 with the same
                ' caption stays visible.
                .ColHidden(17) = True
                .HeaderTextValue(18, "Ch |" & "perc")
                .HeaderTextValue(19, "Imp. |" & "c/perc")
                .HeaderTextValue(20, "Imp. |" & "senza c/perc")
                .HeaderTextValue(21, "Tpag")
                .HeaderTextValue(22, "Commessa |" & "3")
                .HeaderTextValue(23, "Commessa |" & "4")
                .HeaderTextValue(24, "Commessa |" & "5")
                .HeaderTextValue(25, "Commessa |" & "6")
                .HeaderTextValue(26, "Pdc|" & "collegato")
                .HeaderTextValue(27, "Dare ")
                .HeaderTextValue(28, "Cod. |" & "Iva ")

                .ColWidth(0) = 62
                .ColWidth(1) = 62
                .ColWidth(2) = 40
                .ColWidth(3) = 40
                .ColWidth(4) = 300
                .ColWidth(5) = 40
                .ColWidth(6) = 550
                .ColWidth(7) = 40
                .ColWidth(8) = 90
                .ColWidth(9) = 90
                .ColWidth(10) = 90
                .ColWidth(11) = 90
                .ColWidth(12) = 90
                .ColWidth(13) = 90
                .ColWidth(14) = 90
                .ColWidth(15) = 90
                .ColWidth(16) = 70
                .ColWidth(17) = 60
                .ColWidth(18) = 90
                .ColWidth(19) = 90
                .ColWidth(20) = 90
                .ColWidth(21) = 70
                .ColWidth(22) = 90
                .ColWidth(23) = 90
                .ColWidth(24) = 90
                .ColWidth(25) = 90
                .ColWidth(26) = 90
                .ColWidth(27) = 90
                .ColWidth(28) = 90

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(14) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(16) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(18) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(19) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(20) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(21) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(22) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(23) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(24) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(25) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(26) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(27) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(28) = DataGridViewContentAlignment.MiddleRight

                ' Columns 11 and 14 are hidden in every layout.
                .ColHidden(11) = True
                .ColHidden(14) = True

                ' The summary layout further hides columns 7, 18, 19, 22 and 25; the detailed
                ' layout leaves them shown.
                If Not chkProspettoDettagliato.Checked Then
                    .ColHidden(7) = True
                    .ColHidden(18) = True
                    .ColHidden(19) = True
                    .ColHidden(22) = True
                    .ColHidden(25) = True
                End If 'Se prospetto non dettagliato, nasconde colonne

                .ColHidden(0) = False

                ' This second block runs after the first and overrides it. The grid ends editable
                ' on keystroke with a 32-pixel header, not read-only, edit-programmatically with
                ' 34 pixels as set earlier, so changes to those settings must be made here.
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 28
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With 'flexconti

            ' Runs after every hiding rule above, so whatever it changes takes effect on top of
            ' them; it runs again once the totals row exists.
            ApplyColumnVisibility(Nothing, Nothing)

            ' The label doubles as the found-row counter. Val of this wording is 0, so the first
            ' row that passes the filters turns it into 1.
            lblTrovate.Text = "Ordinamento per data reg."
            WkDataInizio = PeriodStart
            WkDataFine = PeriodEnd
            ' Both period strings are read as fixed-position text: day at characters 1-2, month at
            ' 4-5, year at 7-10, as in a dd/mm/yyyy layout.
            WkGiornoInizio = CInt(Val(Mid(WkDataInizio, 1, 2)))
            WkMeseInizio = CInt(Val(Mid(WkDataInizio, 4, 2)))
            WkAnnoInizio = CInt(Val(Mid(WkDataInizio, 7, 4)))
            WkGiornoFine = CInt(Val(Mid(WkDataFine, 1, 2)))
            WkMeseFine = CInt(Val(Mid(WkDataFine, 4, 2)))
            WkAnnoFine = CInt(Val(Mid(WkDataFine, 7, 4)))

            TotResiduo = 0
            TotAbbuono = 0
            TotIncassato = 0
            TotAcconto = 0
            TotLordo = 0
            TotIva = 0
            TotTotale = 0
            WkImpLordo = 0
            WkImpIva = 0
            TotIvaIncassata = 0
            WkIvaIncassata = 0
            TotRitenuta = 0
            TotBollo = 0
            WkImpBollo = 0
            TotNetto = 0
            WkImpRitenuta = 0
            TotRighe = 0
            TotRigheQuota = 0

            ' Both report tables are opened before the zone sequence runs. If the sequence fails,
            ' every Apollo area is closed and the grid is shown with headers only and no totals
            ' row.
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Data.BatchRunner.OpenReportOutputTextTable("", True)
            If Not Data.BatchRunner.RunZoneSequence(Resources2.StringTable.GetString2(70), True) Then
                Apollo.ApolloAPI.sx_CloseAll()
                FlexConti.Visible = True
            Else
                WkRecCnt = Apollo.ApolloAPI.sx_RecCount()
                ' Starts from the first record of the area the zone sequence left selected.
                Apollo.ApolloAPI.sx_GoTop()
                wCounter = 1
                TotQuotaAcconto = 0
                TotQuotaNetto = 0
                TotQuotaRitenuta = 0
                TotImpResiduo = 0
                TotQuotaResiduo = 0
                SwNotaCredito = False

                WkCondiz = ""
                ' Unlike the header caption above, this compares the whole OperationType, and any
                ' value other than the first string gets the second query.
                If OperationType = Resources2.StringTable.GetString2(94) Then
                    WkCondiz = Resources2.StringTable.GetString2(519258)
                Else
                    WkCondiz = Resources2.StringTable.GetString2(519316)
                End If
                ' The loop below runs only when the query reports at least one matching record.
                WkEsitoQuery = Apollo.ApolloAPI.sx_Query(WkCondiz)
                WkRecCntQry = Apollo.ApolloAPI.sx_QueryRecCount()

                Dim WkFlag30, WkTesto, WkTesto2, WkTesto3, WkTesto4, WkTesto5, WkTesto6, WkTesto7 As String
                Dim wRiga As Integer

                If WkRecCntQry > 0 Then
                    Do
                        ' Setting74 is reselected at the top of each pass, because the previous
                        ' pass may have left the company area or LastIndexThird selected.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting74)
                        WkKey = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(36998)).Trim()
                        WkDitta = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(519374)).Trim()
                        WkClifo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(519390)).Trim()
                        WkTipoDoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61138)).Trim()
                        WkSaldata = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(190912)).Trim()
                        WkNote = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(519414)).Trim()
                        ' Amounts arrive as Double and are converted to Decimal, so all later
                        ' arithmetic and rounding is decimal.
                        WkImpTotale = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30056)))
                        WkImpAcconto = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(519436)))
                        WkImpAbbuono = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(519460)))
                        WkImpIncassato = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(519484)))
                        WkNotaCredito = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(519506)).Trim()
                        WkImpIva = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(514992)))
                        WkImpBollo = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(519530)))
                        WkImpRitenuta = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(519554)))
                        WkImpNetto = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(490670)))
                        ' The derived values use the stored net. For example, a total of 1000, IVA
                        ' 220 and stamp 2 give a gross of 1222; a stored net of 1222 gives an IVA
                        ' difference of 1002, and with no advance a residue of 1222 - 1222 = 0.
                        WkDiffIva = WkImpNetto - WkImpIva
                        WkImpLordo = WkImpTotale + (WkImpIva + WkImpBollo)
                        WkIvaIncassata = 0
                        WkImpResiduo = WkImpLordo - (WkImpNetto + WkImpAcconto)
                        ' For credit notes the net is replaced by total minus advance only after
                        ' the IVA difference and the residue have already been taken from the
                        ' stored net.
                        If WkNotaCredito = Resources2.StringTable.GetString2(106) Then WkImpNetto = WkImpTotale - WkImpAcconto
                        SwSalta = False
                        WkTotRighe = 0
                        WkTotRigheQuota = 0

                        ' Padding with two spaces makes Mid always return two characters, even for
                        ' an empty document type. Records of any other type add no row and only
                        ' advance the loop.
                        If (OperationType = Resources2.StringTable.GetString2(342) And Mid(WkTipoDoc & Space(2), 1, 2) = Resources2.StringTable.GetString2(132828)) _
                            Or (OperationType = Resources2.StringTable.GetString2(94) And Mid(WkTipoDoc & Space(2), 1, 2) = Resources2.StringTable.GetString2(59224)) Then

                            ' A record from another company needs that company's own file, whose
                            ' name is built from session values plus the company number formatted
                            ' with GetString2(498).
                            If Not (Val(WkDitta) = Val(SessionState.AppState.ClientNote)) Then
                                WkDittaFmt = Val(WkDitta).ToString(Resources2.StringTable.GetString2(498))
                                WkNomeFile = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportNotesText & WkDittaFmt & Resources2.StringTable.GetString2(90252)
                                If Not File.Exists(WkNomeFile) Then
                                    ' Cancel ends the whole loop at once, so the sort and the
                                    ' totals row cover only the rows added so far. OK skips just
                                    ' this record.
                                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(519576) & WkDitta & Resources2.StringTable.GetString2(519694), MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        Exit Do
                                    End If
                                    SwSalta = True
                                Else
                                    ' An area number that is not positive means the file could not
                                    ' be opened, and the record is skipped after the message.
                                    Data.BatchRunner.AreaDitta = CShort(Data.BatchRunner.TryOpenUniqueFile(WkNomeFile, Resources2.StringTable.GetString2(70), Resources2.StringTable.GetString2(396)))
                                    If Not (Data.BatchRunner.AreaDitta > 0) Then
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.AreaDitta)
                                        Apollo.ApolloAPI.sx_Close()
                                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & WkNomeFile & Resources2.StringTable.GetString2(519748) & WkDitta, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                                        SwSalta = True
                                    End If
                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.AreaDitta)
                                End If
                            Else
                                ' The session's own company uses the already open LastIndexThird
                                ' area, which this loop never closes.
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                            End If

                            If Not SwSalta Then
                                ' When the key is not found, the invoice is skipped.
                                If Apollo.ApolloAPI.sx_Seek(WkKey) <> 0 Then
                                    ' The document and registration dates are stored as eight
                                    ' characters without separators. The day, month and year
                                    ' pieces are rejoined below with GetString2(666) between them.
                                    WkDataDocOrig = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134866))
                                    WkDataRegOrig = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882))
                                    WkTipo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134916))
                                    WkNumero = CInt(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(134974)))
                                    WkNumeroRel = WkNumero + SessionState.AppState.HeaderRowHeight
                                    WkTipo = Mid(WkTipo, 1, 1)
                                    WkDataDocRaw = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134866))
                                    WkDataRegRaw = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882))
                                    WkCampo3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900))
                                    WkCampo4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134916))
                                    WkDescr = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132866)).Trim()
                                    WkDataDoc = Mid(WkDataDocRaw, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(WkDataDocRaw, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(WkDataDocRaw, 5, 4)
                                    WkDataReg = Mid(WkDataRegRaw, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(WkDataRegRaw, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(WkDataRegRaw, 5, 4)
                                    WkRiga = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134958))
                                    WkTipo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134916))
                                    WkCodice7 = Mid(WkRiga, 1, 7)
                                    ' Reads nine numbered line fields. Trim(Str(i)) removes the
                                    ' leading space Str gives positive numbers, so the names end
                                    ' in 1 to 9.
                                    For wIdx = 1 To 9
                                        WkCampo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308) & Trim(Str(wIdx))).Trim()
                                        WkRiga = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113250) & Trim(Str(wIdx)))
                                        WkFlag30 = Mid(WkRiga, 30, 1)
                                        WkTesto = Mid(WkRiga, 8, 9)
                                        ' The amount is taken from characters 8 to 16 of the line.
                                        ' Val returns 0 for text it cannot read, so a blank or
                                        ' malformed line adds nothing.
                                        WkImportoRiga = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(WkTesto)))
                                        ' Only lines whose first character matches this code count
                                        ' toward the line total shown in column 27.
                                        If Mid(WkRiga, 1, 1) = Resources2.StringTable.GetString2(44972) Then WkTotRighe = WkTotRighe + WkImportoRiga
                                    Next
                                Else
                                    ' When the key is missing, a company area opened for this
                                    ' record is closed here, because the close after this block
                                    ' runs only for records that were found.
                                    If Not (Val(WkDitta) = Val(SessionState.AppState.ClientNote)) Then
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.AreaDitta)
                                        Apollo.ApolloAPI.sx_Close()
                                    End If
                                    SwSalta = True
                                End If
                            End If

                            ' For found records of another company, the company file is closed
                            ' once its fields have been copied; the current area is then whatever
                            ' sx_Close leaves.
                            If Not SwSalta And Not (Val(WkDitta) = Val(SessionState.AppState.ClientNote)) Then
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.AreaDitta)
                                Apollo.ApolloAPI.sx_Close()
                            End If

                            If Not SwSalta Then
                                WkNumRecord = 0
                                ' Both the lookup code and the description start as the customer
                                ' or supplier code, so a description the lookup does not replace
                                ' shows the code in its place.
                                WkDescrClifo = WkClifo
                                WkCodLook = WkClifo
                                WkRifRecord = ""
                                WkTesto = Resources2.StringTable.GetString2(36966)
                                WkTesto2 = Resources2.StringTable.GetString2(36966)
                                WkTesto3 = Resources2.StringTable.GetString2(36966)
                                WkTesto4 = Resources2.StringTable.GetString2(36966)
                                WkTesto5 = Resources2.StringTable.GetString2(36966)
                                WkTesto6 = Resources2.StringTable.GetString2(36966)
                                WkTesto7 = Resources2.StringTable.GetString2(36966)
                                CodeUtils.RecordLookup.LoadRecordBatch(WkCodLook, WkDescrClifo, WkTesto, WkTesto2, WkTesto3, WkTesto4, WkTesto5, WkTesto6, WkTesto7, WkNumRecord, WkRifRecord, True)

                                SwInPeriodo = 0
                                ' The period test uses the registration date and includes both
                                ' ends. Every other filter below can only add an exclusion, never
                                ' remove one.
                                If DateTime.Compare(AmountTools.AppHelpers.ParseDate(WkDataReg, False), AmountTools.AppHelpers.ParseDate(WkDataInizio, False)) >= 0 _
                                    And DateTime.Compare(AmountTools.AppHelpers.ParseDate(WkDataReg, False), AmountTools.AppHelpers.ParseDate(WkDataFine, False)) <= 0 Then SwInPeriodo = 1

                                WkEscludi = Resources2.StringTable.GetString2(480)
                                If SwInPeriodo = 0 Then WkEscludi = Resources2.StringTable.GetString2(16796)
                                ' A non-blank ClientCode restricts rows to that exact code; a
                                ' blank one keeps every customer or supplier.
                                If Trim(ClientCode) <> "" And WkClifo <> Trim(ClientCode) Then WkEscludi = Resources2.StringTable.GetString2(16796)
                                If chkEscludiSaldate.Checked And WkSaldata = Resources2.StringTable.GetString2(106) Then WkEscludi = Resources2.StringTable.GetString2(16796)
                                If chkEscludiNonIncPG.Checked And WkImpIncassato = 0 Then WkEscludi = Resources2.StringTable.GetString2(16796)

                                If WkEscludi <> Resources2.StringTable.GetString2(16796) Then
                                    ' For example, a total of 1000 with 600 collected and 0
                                    ' discount leaves a residue of 400; when more is collected
                                    ' than is due, the residue is negative.
                                    WkResiduo = WkImpTotale - (WkImpIncassato + WkImpAbbuono)
                                    ' The advance is removed from what was collected, with a floor
                                    ' of zero. For example, 600 collected, 0 discount and an
                                    ' advance of 100 give 500; an advance of 700 gives 0.
                                    If Not (WkImpAcconto > WkImpIncassato + WkImpAbbuono) Then
                                        WkIncassatoNetto = (WkImpIncassato + WkImpAbbuono) - WkImpAcconto
                                    Else
                                        WkIncassatoNetto = 0
                                    End If
                                    ' IVA is counted as collected in proportion. For example, IVA
                                    ' 220, an IVA difference of 1002 and a net collection of 501
                                    ' give 220 * 501 / 1002 = 110. The division can only happen
                                    ' when the difference exceeds a collection of at least zero,
                                    ' so it is never zero; otherwise the full IVA counts.
                                    If WkIncassatoNetto < WkDiffIva Then
                                        WkIvaIncassata = WkImpIva * (WkIncassatoNetto / WkDiffIva)
                                    Else
                                        WkIvaIncassata = WkImpIva
                                    End If

                                    WkPerc = 0
                                    WkTotRigheQuota = 0
                                    ' The collected share is rounded to five decimals and stays 0
                                    ' when gross minus withholding is 0. For example, 611
                                    ' collected on a gross of 1222 with no withholding gives 0.5,
                                    ' so a net of 1222 yields a net share of 611.
                                    If WkImpLordo - WkImpRitenuta <> 0 Then WkPerc = Math.Round(WkImpIncassato / (WkImpLordo - WkImpRitenuta), 5)
                                    WkQuotaNetto = Math.Round(WkImpNetto * WkPerc, 2)
                                    WkQuotaRitenuta = Math.Round(WkImpRitenuta * WkPerc, 2)
                                    WkQuotaAcconto = Math.Round(WkImpAcconto * WkPerc, 2)
                                    WkQuotaResiduo = Math.Round(WkImpResiduo * WkPerc, 2)
                                    WkTotRigheQuota = Math.Round(WkTotRighe * WkPerc, 2)

                                    ' Credit notes subtract their advance and net shares, and
                                    ' their withholding share is left out of the total.
                                    ' SwNotaCredito, once set, replaces the withholding-share
                                    ' total with "*" in the totals row.
                                    If WkNotaCredito = Resources2.StringTable.GetString2(106) Then
                                        SwNotaCredito = True
                                        TotQuotaAcconto = TotQuotaAcconto - WkQuotaAcconto
                                        TotQuotaNetto = TotQuotaNetto - WkQuotaNetto
                                    Else
                                        TotQuotaAcconto = TotQuotaAcconto + WkQuotaAcconto
                                        TotQuotaNetto = TotQuotaNetto + WkQuotaNetto
                                        TotQuotaRitenuta = TotQuotaRitenuta + WkQuotaRitenuta
                                    End If

                                    WkQuotaAccontoTxt = WkQuotaAcconto.ToString("##,##0.00")
                                    WkQuotaNettoTxt = WkQuotaNetto.ToString("##,##0.00")
                                    WkQuotaRitenutaTxt = WkQuotaRitenuta.ToString("##,##0.00")

                                    ' AddItem returns the new row's index. The 27 tab-separated
                                    ' fields fill columns 0 to 26 in order: the dates, company,
                                    ' key, customer text, type, description, note, then gross,
                                    ' advance, IVA, total, discount, collected, collected IVA,
                                    ' residue, settled flag, credit flag, withholding, stamp, net,
                                    ' credit flag again, the advance, net and withholding shares,
                                    ' residue and residue share.
                                    wRiga = FlexConti.AddItem(WkDataReg & vbTab & WkDataDoc & vbTab & WkDitta & vbTab & Formatting.AmountFormatter.NormalizeTextSafe(WkKey) & vbTab &
                                        WkClifo & Resources2.StringTable.GetString2(480) & WkDescrClifo & vbTab & WkTipoDoc & vbTab & WkDescr & vbTab & WkNote & vbTab &
                                        WkImpLordo.ToString("##,##0.00") & vbTab & WkImpAcconto.ToString("##,##0.00") & vbTab & WkImpIva.ToString("##,##0.00") & vbTab &
                                        WkImpTotale.ToString("##,##0.00") & vbTab & WkImpAbbuono.ToString("##,##0.00") & vbTab & WkImpIncassato.ToString("##,##0.00") & vbTab &
                                        WkIvaIncassata.ToString("##,##0.00") & vbTab & WkResiduo.ToString("##,##0.00") & vbTab & WkSaldata & vbTab & WkNotaCredito & vbTab &
                                        WkImpRitenuta.ToString("##,##0.00") & vbTab & WkImpBollo.ToString("##,##0.00") & vbTab & WkImpNetto.ToString("##,##0.00") & vbTab &
                                        WkNotaCredito & vbTab & WkQuotaAcconto.ToString("##,##0.00") & vbTab & WkQuotaNetto.ToString("##,##0.00") & vbTab &
                                        WkQuotaRitenuta.ToString("##,##0.00") & vbTab & WkImpResiduo.ToString("##,##0.00") & vbTab & WkQuotaResiduo.ToString("##,##0.00"), -1)
                                    ' Columns 27 and 28 are filled separately with the line total
                                    ' and its collected share.
                                    FlexConti.TextMatrix(wRiga, 27) = WkTotRighe.ToString("##,##0.00")
                                    FlexConti.TextMatrix(wRiga, 28) = WkTotRigheQuota.ToString("##,##0.00")

                                    ' RowCount - 1 is the row just appended, because sorting waits
                                    ' until after the loop. Settled rows whose collected IVA
                                    ' differs from the IVA at two decimals are tinted from column
                                    ' 10 to the last column.
                                    If WkSaldata = Resources2.StringTable.GetString2(106) And Math.Round(WkIvaIncassata, 2) <> Math.Round(WkImpIva, 2) Then
                                        With FlexConti
                                            .CellBack(.RowCount - 1, 10, .RowCount - 1, .Cols - 1) = Color.FromArgb(RGB(220, 180, 255))
                                        End With
                                    End If

                                    ' Credit-note rows are tinted from column 6 onward, and every
                                    ' per-row amount is subtracted from its total instead of
                                    ' added.
                                    If WkNotaCredito = Resources2.StringTable.GetString2(106) Then
                                        With FlexConti
                                            .CellBack(.RowCount - 1, 6, .RowCount - 1, .Cols - 1) = Color.LightGoldenrodYellow
                                        End With
                                        TotRigheQuota = TotRigheQuota - WkTotRigheQuota
                                        TotRighe = TotRighe - WkTotRighe
                                        TotLordo = TotLordo - WkImpLordo
                                        TotResiduo = TotResiduo - WkResiduo
                                        TotAcconto = TotAcconto - WkImpAcconto
                                        TotTotale = TotTotale - WkImpTotale
                                        TotAbbuono = TotAbbuono - WkImpAbbuono
                                        TotIncassato = TotIncassato - WkImpIncassato
                                        TotIva = TotIva - WkImpIva
                                        TotIvaIncassata = TotIvaIncassata - WkIvaIncassata
                                        TotRitenuta = TotRitenuta - WkImpRitenuta
                                        TotBollo = TotBollo - WkImpBollo
                                        TotNetto = TotNetto - WkImpNetto
                                    Else
                                        ' A negative residue, meaning more was collected than was
                                        ' due, recolours the whole row.
                                        If WkResiduo < 0 Then
                                            With FlexConti
                                                .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(RGB(150, 18, 32))
                                                .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.LightGray
                                            End With
                                        End If
                                        TotRigheQuota = TotRigheQuota + WkTotRigheQuota
                                        TotRighe = TotRighe + WkTotRighe
                                        TotLordo = TotLordo + WkImpLordo
                                        TotResiduo = TotResiduo + WkResiduo
                                        TotAcconto = TotAcconto + WkImpAcconto
                                        TotTotale = TotTotale + WkImpTotale
                                        TotAbbuono = TotAbbuono + WkImpAbbuono
                                        TotIncassato = TotIncassato + WkImpIncassato
                                        TotIva = TotIva + WkImpIva
                                        TotIvaIncassata = TotIvaIncassata + WkIvaIncassata
                                        TotRitenuta = TotRitenuta + WkImpRitenuta
                                        TotBollo = TotBollo + WkImpBollo
                                        TotNetto = TotNetto + WkImpNetto
                                        ' The two residue totals are accumulated only for
                                        ' non-credit rows; credit notes leave them unchanged.
                                        TotImpResiduo = TotImpResiduo + WkImpResiduo
                                        TotQuotaResiduo = TotQuotaResiduo + WkQuotaResiduo
                                    End If

                                    ' Reads the current count back from the label text and stores
                                    ' it incremented, formatted with GetString2(1586).
                                    wNumTrovate = CInt(Val(lblTrovate.Text) + 1)
                                    lblTrovate.Text = wNumTrovate.ToString(Resources2.StringTable.GetString2(1586))
                                End If
                            End If
                        End If

                        wCounter = wCounter + 1
                        ' The record pointer must move in Setting74, so it is reselected after
                        ' whichever area the body left active. Reaching end of file after the skip
                        ' ends the loop.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting74)
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                    Loop
                End If

                ' Closes every Apollo area, including LastIndexThird and the report tables opened
                ' before the loop.
                Apollo.ApolloAPI.sx_CloseAll()
                With FlexConti
                    .Visible = False
                    ' Sorts with the grid hidden, passing a one-element column array holding 0,
                    ' before the totals row is added, so the totals row always stays at the
                    ' bottom.
                    .Sort_Manuale(New Integer(0) {}, ComponentModel.ListSortDirection.Ascending, 0)
                    .Visible = True
                End With 'flexconti

                ' The withholding-share total is shown only when no credit note was included;
                ' otherwise an asterisk takes its place.
                WTotDIFF = TotQuotaRitenuta.ToString("##,##0.00")
                If SwNotaCredito Then WTotDIFF = "*"

                ' The totals row follows the data-row layout. GetString2(519820) precedes the
                ' gross total, GetString2(519852) sits where data rows carry columns 16 and 17,
                ' and the empty field between the net total and the advance-share total keeps the
                ' credit-flag column blank.
                wRigaTot = FlexConti.AddItem(Resources2.StringTable.GetString2(519820) & TotLordo.ToString("##,##0.00") & vbTab & TotAcconto.ToString("##,##0.00") & vbTab &
                    TotIva.ToString("##,##0.00") & vbTab & TotTotale.ToString("##,##0.00") & vbTab & TotAbbuono.ToString("##,##0.00") & vbTab &
                    TotIncassato.ToString("##,##0.00") & vbTab & TotIvaIncassata.ToString("##,##0.00") & vbTab & TotResiduo.ToString("##,##0.00") &
                    Resources2.StringTable.GetString2(519852) & TotRitenuta.ToString("##,##0.00") & vbTab & TotBollo.ToString("##,##0.00") & vbTab &
                    TotNetto.ToString("##,##0.00") & vbTab & vbTab & TotQuotaAcconto.ToString("##,##0.00") & vbTab & TotQuotaNetto.ToString("##,##0.00") & vbTab &
                    WTotDIFF & vbTab & TotImpResiduo.ToString("##,##0.00") & vbTab & TotQuotaResiduo.ToString("##,##0.00"), -1)
                ' The line-total columns are set separately, just as for data rows.
                FlexConti.TextMatrix(wRigaTot, 27) = TotRighe.ToString("##,##0.00")
                FlexConti.TextMatrix(wRigaTot, 28) = TotRigheQuota.ToString("##,##0.00")
                ' Reapplies column visibility now that the totals row is in place.
                ApplyColumnVisibility()
            End If
        End Sub
    End Class
End Namespace
