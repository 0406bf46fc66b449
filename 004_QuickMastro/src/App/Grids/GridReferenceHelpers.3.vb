' Builds a ledger-style report in the form's temporary grid from an xBase-style table, reached
' through the Apollo `sx_` work-area API, for the date range `datada`..`dataa`. One or more
' passes, selected by `estero`, seek into the source table by date and scan to end of file. Each
' in-range record becomes up to nine detail rows, one per filled line slot. The detail rows are
' then merged by account code plus the column-10 value, regrouped by that column-10 value with a
' subtotal row after each group, and topped with title and heading rows. A grand-total row is
' appended last. A `ProgressForm` shows the scan percentage, and `AppState` flags change both the
' title text and which passes run.
Imports Apollo.ApolloAPI
Imports AccountingUi
Imports Calculations
Imports CodeUtils
Imports Data
Imports DataImport2
Imports Formatting
Imports ModeRouting
Imports ProgressDialogs
Imports Resources2
Imports SessionState

Namespace App.Grids
Partial Module GridReferenceHelpers

    ''' <summary>
    ''' `f` supplies `FlexTmp`, the grid that is cleared and refilled. `datada` and `dataa` are read
    ''' positionally: day at 1–2, month at 4–5, year at 7–10. A nonzero `estero` runs only that one
    ''' pass number instead of the default run over 16 to 24.
    ''' </summary>
    Public Sub BuildReportGrid(ByRef f As AccountingMainForm, _
            ByVal datada As String, _
            ByVal dataa As String, _
            ByVal estero As Integer)


        ' Progress window for the record scan. It is shown only once the percentage first changes
        ' and is closed on every exit path.
        Dim fz As New ProgressForm

        Dim cw_cod, cw_num, cw_cou, cw_tip, cod1, appo, appo1, per, appoper, appo_sottoconto, cliente_contropartita As String
        Dim qta2, imp1, imp2, imp3, impv, tot_imp1, tot_imp2, tot_imp3, tot_impv, arrotonda, importo_neg, Importov As Decimal
        Dim codice_art, descrizione_art, codice_conto, descrizione, descr_conto, tipo_conto As String
        Dim collab_uno, collab_due, collab_tre, collab_otto, collab_nove, collab_dieci, collab_undici, collab_dodici, collab_tredici As String
        Dim collab_quattro, collab_cinque, collab_sei, collab_sette As Integer
        Dim conto, datareg1, segnocollegamento, scadenza, nome_campo, valore_campo, mese_appo As String
        Dim data_reg, data_doc, imp_riga, tipoc, Importover, contabb, contabb1, contabb2, appo1331 As String
        Dim importo_a, testo_a, importo_b, testo_b, nota_tipo, prefisso As String
        Dim numero_reg As Object
        Dim x, g, gg, k, creg, in_periodo, nriga As Integer
        Dim giorno_da, mese_da, anno_da, giorno_a, mese_a, anno_a, giorno_reg, mese_reg, anno_reg As Integer
        Dim gap, iter, cont, capod, capos, righe As Integer
        Dim body_null As Boolean
        Dim Topbar As String

        ' Formatter used for every amount written back to the grid, always with the same
        ' string-table format entry.
        Dim myClassVB_6 As New QuickMastro.DateFormatter

        ' The title starts from a base entry, and each enabled `AppState` flag appends its own
        ' piece to `Topbar_tipo`.
        Topbar = StringTable.GetString2(1184446)
        Dim Topbar_tipo As String = ""

        If AppState.IsLandscape = True Then
            Topbar_tipo = StringTable.GetString2(1184490)
        End If
        If AppState.ShowPageNumbers = True Then
            Topbar_tipo = Topbar_tipo & StringTable.GetString2(1184506)
        End If
        If AppState.ShowLogo = True Then
            Topbar_tipo = Topbar_tipo & StringTable.GetString2(1184522)
        End If
        If AppState.ShowDateStamp = True Then
            Topbar_tipo = Topbar_tipo & StringTable.GetString2(1184538)
        End If
        ' The collected flag pieces are joined to the base title only when at least one flag
        ' contributed non-blank text.
        If Topbar_tipo.Trim <> "" Then
            Topbar = Topbar & StringTable.GetString2(1184554) & Topbar_tipo
        End If

        ' With a specific pass requested, the title is replaced outright for passes 16–24, so the
        ' flag suffix built above is discarded. Other values keep the flag-based title.
        If estero > 0 Then
            Select Case estero
                Case 16
                    Topbar = StringTable.GetString2(1184602)
                Case 17
                    Topbar = StringTable.GetString2(1184678)
                Case 18
                    Topbar = StringTable.GetString2(1184768)
                Case 19
                    Topbar = StringTable.GetString2(1184858)
                Case 20
                    Topbar = StringTable.GetString2(1184948)
                Case 21
                    Topbar = StringTable.GetString2(1185038)
                Case 22
                    Topbar = StringTable.GetString2(1185126)
                Case 23
                    Topbar = StringTable.GetString2(1185214)
                Case 24
                    Topbar = StringTable.GetString2(1185302)
                    ' Pass 24 has an alternate title when archiving is enabled. The same flag
                    ' later changes how pass 24 handles the period field.
                    If AppState.IsArchiveEnabled = True Then
                        Topbar = StringTable.GetString2(1185390)
                    End If
            End Select

        End If

        ' The tertiary table is opened here because each detail line later selects it before
        ' loading account details through `RecordLookup`.
        BatchRunner.OpenReportTertiaryTable("", True)
        BatchRunner.OpenReportOutputTextTable("", True)

        DataImporter.UpdatePriceSequences()

        ' `flex_appo` is only a local alias of `f.FlexTmp`, so every change below lands on the
        ' form's grid.
        Dim flex_appo As UC_FLEXGRID.UC_DataGridView
        flex_appo = f.FlexTmp
        With flex_appo
            .Clear()
            .IsNewTable = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ReadOnly = False
            .Enabled = True
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(670918), 12)
            .RowHeadersDefaultCellStyle = .DefaultCellStyle
            .FixedCols = 0
            .FixedRows = 1
            ' Seventeen columns match the seventeen separator-delimited fields of each detail row
            ' added in the scan. Column 4 holds code plus description, columns 6/7/9/12 hold the
            ' amounts, and column 10 is the grouping value.
            .ColumnCount = 17
            .RowCount = 0
            .SetGridStyle = 0

            .ClearMergeCells(-1)
            .ColWidth(0) = 10
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(1) = 90
            .ColWidth(2) = 90
            .ColWidth(3) = 80
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(4) = 450
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(5) = 70
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(6) = 130
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(7) = 130
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(8) = 55
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight

            .ColWidth(9) = 130
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(10) = 70
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter

            .ColWidth(11) = 55
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(12) = 130
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight

            .ColWidth(13) = 130
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleLeft

            ' Column 14 gets no width here because it is hidden below along with columns 0–3, 5,
            ' 8, 10, 11 and 13.
            .ColWidth(15) = 70
            .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight
            .ColHidden(0) = True
            .ColHidden(1) = True
            .ColHidden(2) = True
            .ColHidden(3) = True
            .ColHidden(5) = True
            .ColHidden(8) = True
            .ColHidden(11) = True
            .ColHidden(13) = True
            .ColHidden(14) = True
            .ColHidden(10) = True
        End With

        appoper = Space(7)
        gap = 0
        ' Default run: passes 16 through 24 inclusive. Otherwise `iter` and `capos` are equal and
        ' the loop runs once, for example `estero` = 19 gives only g = 19.
        If estero = 0 Then
            iter = 16
            capos = 24
        Else
            iter = estero
            capos = estero
        End If

        ' VB array bounds are inclusive, so `(10)` and `(80)` give 11 and 81 slots. Only indexes
        ' 1–9 and 1–80 are used.
        Dim np1(10), np2(10), np3(10), np4(10), np5(10), np6(10), np7(10) As String    '  prime variabili di appoggio
        Dim npn1(80), npn3(80), npn6(80), npn7(80) As Decimal '  seconde variabili di appoggio
        Dim npn2(80), npn4(80), npn5(80) As String
        Dim pna1(10) As Decimal '   terze variabili di appoggio
        Dim pna2(80), pna3(80) As Decimal '  quarte variabili di appoggio
        Dim pna4(80) As String '  quarte variabili di appoggio
        Dim pna7(10) As String

        Dim dexi As Boolean
        Dim arroex As Boolean


        ' Each pass scans the whole source table again and appends its own detail rows to the same
        ' grid.
        For g = iter To capos
            dexi = False
            ' Maps the pass number onto a flag slot. Each display flag suppresses two passes, four
            ' apart. For example, with `HeaderRowHeight` = 14, g = 16 gives 1 and g = 20 gives 5,
            ' both skipped when landscape is on.
            righe = (g - AppState.HeaderRowHeight) - 1
            If AppState.IsLandscape = True And (righe = 1 Or righe = 5) Then
                dexi = True
            End If
            If AppState.ShowPageNumbers = True And (righe = 2 Or righe = 6) Then
                dexi = True
            End If
            If AppState.ShowLogo = True And (righe = 3 Or righe = 7) Then
                dexi = True
            End If
            If AppState.ShowDateStamp = True And (righe = 4 Or righe = 8) Then
                dexi = True
            End If



            If dexi = False Then
                gg = g

                gap = 0
                ' `ModeRouter` prepares the pass for mode `gg`.
                ModeRouter.ApplyMode(gg, gap, "")

                ' A `gap` of 3 aborts the whole build. Work areas and the progress form are
                ' closed, and rows already added stay in the grid.
                If gap = 3 Then
                    sx_CloseAll()
                    fz.Close()
                    Exit Sub
                End If

                ' Orders the source area by the index tag from the string table so the date seeks
                ' below are meaningful.
                sx_Select(BatchRunner.Setting144)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))

                sx_Select(BatchRunner.Setting144)
                ' The seek key is rebuilt as year+month+day from `datada`. A zero result is
                ' treated as no match, and the key falls back to year+month, then year alone, then
                ' the top of file. Records outside the range are still filtered by date later, so
                ' this only sets the starting point.
                If sx_Seek(Mid(datada, 7, 4) & Mid(datada, 4, 2) & Mid(datada, 1, 2)) = 0 Then
                    sx_Select(BatchRunner.Setting144)
                    If sx_Seek(Mid(datada, 7, 4) & Mid(datada, 4, 2)) = 0 Then
                        sx_Select(BatchRunner.Setting144)
                        If sx_Seek(Mid(datada, 7, 4)) = 0 Then
                            sx_Select(BatchRunner.Setting144)
                            sx_GoTop()
                        End If
                    End If
                End If


                capod = -1
                ' `capos` is reused here as a scratch value. A VB `For` evaluates its end bound
                ' once, so the outer pass count is unaffected.
                capos = 0
                righe = 0
                gap = 1
                ' Per-pass reset of the nine line slots. These arrays are not cleared per record,
                ' so any slot a record does not overwrite keeps the previous record's value.
                For x = 1 To 9      '  ciclo di azzeramento variabili di appoggio
                    np2(x) = Space(3)
                    np4(x) = Space(30)
                    np5(x) = Space(7)
                    np6(x) = StringTable.GetString2(64)
                    pna1(x) = 0
                    np3(x) = Space(9)
                    np1(x) = Space(9)
                    np7(x) = StringTable.GetString2(360)
                    pna7(x) = ""
                Next


                For x = 1 To 80
                    npn2(x) = Space(3)
                    npn6(x) = 0
                    npn7(x) = 0
                    npn5(x) = StringTable.GetString2(480)
                    npn3(x) = 0
                    npn1(x) = 0
                    npn4(x) = ""
                    pna2(x) = 0
                    pna3(x) = 0
                    pna4(x) = ""
                Next
                arroex = False
                body_null = False

                impv = 0
                imp3 = 0
                imp2 = 0
                imp1 = 0
                qta2 = 0
                cod1 = Space(5)
                appo = Space(25)
                cw_cod = Space(2)
                cw_tip = StringTable.GetString2(36966)
                cw_num = Space(3)
                cw_cou = Space(3)
                cod1 = Space(3)
                collab_otto = Space(3)
                collab_nove = Space(3)
                collab_tre = Space(3)
                codice_art = Space(7)
                descrizione_art = Space(30)
                codice_art = Space(7)
                collab_dieci = Space(30)
                collab_tredici = Space(5)
                collab_dodici = Space(8)
                collab_undici = Space(8)
                descrizione = Space(25)
                codice_conto = Space(7)
                arrotonda = 0

                ' Both date holders start from the current date text and are overwritten from each
                ' record's fields inside the scan.
                collab_dodici = AppState.CurrentDateTimeText
                collab_undici = AppState.CurrentDateTimeText

                per = Space(7)
                collab_tredici = Space(30)
                appoper = StringTable.GetString2(480)

                sx_Select(BatchRunner.Setting144)

                ' `collab_quattro` is the table's record count and the divisor for the percentage.
                ' `collab_cinque` counts records read in this pass from the seek position.
                collab_quattro = sx_RecCount()
                collab_cinque = 0                    '  contatore dei record per calcolo
                collab_sette = 0
                collab_sei = 0


                Do
                    righe = righe + 1
                    collab_cinque = collab_cinque + 1
                    ' Skips the very first record (count 1, both markers 0), so the window first
                    ' appears on the second record.
                    If collab_cinque > 1 Or collab_sei <> collab_sette Then

                        ' Percentage is clamped to 1..100 and pushed to the form only when it
                        ' changes. For example, 250 records gives `Int(3/250*100)` = 1 at record 3
                        ' and 2 at record 5.
                        collab_sette = Int(collab_cinque / collab_quattro * 100)
                        If collab_sette = 0 Then collab_sette = 1
                        If collab_sette > 100 Then collab_sette = 100
                        If collab_sette <> collab_sei Then
                            fz.ProgressBar.Maximum = 100
                            fz.ProgressBar.Value = collab_sette
                            fz.labeltop.Text = StringTable.GetString2(1185500) & cont + g
                            fz.labelfondo.Text = Str(Int(fz.ProgressBar.Value / fz.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                            collab_sei = collab_sette
                            fz.Show()
                            fz.Refresh()
                        End If
                    End If

                    appoper = StringTable.GetString2(480)
                    sx_Select(BatchRunner.Setting144)

                    ' Reads the header fields of the current registration. `datareg1` and the
                    ' other date fields are eight characters with no separators: day, month, then
                    ' a four-digit year.
                    numero_reg = sx_GetString(StringTable.GetString2(135010))
                    appo1 = AmountFormatter.NormalizeText(numero_reg)    '  numero
                    appo_sottoconto = sx_GetString(StringTable.GetString2(134854)) ' conto
                    conto = AmountFormatter.NormalizeTextSafe(appo_sottoconto)
                    collab_tredici = sx_GetString(StringTable.GetString2(135022)) ' sottoconto
                    collab_due = sx_GetString(StringTable.GetString2(134866))
                    datareg1 = sx_GetString(StringTable.GetString2(134882)) ' data registrazione
                    descrizione = sx_GetString(StringTable.GetString2(132866))   ' descrizione
                    segnocollegamento = sx_GetString(StringTable.GetString2(135036)) ' segnocollegamento
                    cliente_contropartita = sx_GetString(StringTable.GetString2(1181406))
                    scadenza = sx_GetString(StringTable.GetString2(135128)).Trim()


                    ' Looks up the sub-account in the third index area. A zero seek result leaves
                    ' `appoper` at its reset value and `np4` with whatever it already held.
                    sx_Select(BatchRunner.LastIndexThird)

                    If sx_Seek(appo_sottoconto) = 0 Then
                    Else
                        appoper = sx_GetString(StringTable.GetString2(134916))
                        appoper = Mid(appoper, 1, 1) & StringTable.GetString2(480)

                        ' `appoper` keeps the first character of the found field plus a suffix.
                        ' One particular result is swapped for another string-table entry.
                        If appoper = StringTable.GetString2(360) Then
                            appoper = StringTable.GetString2(45662)
                        End If
                        ' Fills the nine per-slot texts from fields named by a string-table prefix
                        ' plus the digit 1–9. These texts end up in column 14.
                        For k = 1 To 9
                            nome_campo = StringTable.GetString2(134940) & Trim(Str(k))
                            np4(k) = sx_GetString(nome_campo)
                        Next

                    End If
                    ' Reselects the source area before reading further fields, because the lookup
                    ' above changed the current work area.
                    sx_Select(BatchRunner.Setting144)

                    ' Rebuilds the three ddmmyyyy fields with a separator string between day,
                    ' month and year, so later `Mid` slicing works on separated dates.
                    cod1 = Mid(cliente_contropartita, 1, 2) & StringTable.GetString2(666) & Mid(cliente_contropartita, 3, 2) & StringTable.GetString2(666) & Mid(cliente_contropartita, 5, 4)
                    collab_undici = Mid(collab_due, 1, 2) & StringTable.GetString2(666) & Mid(collab_due, 3, 2) & StringTable.GetString2(666) & Mid(collab_due, 5, 4)
                    collab_dodici = Mid(datareg1, 1, 2) & StringTable.GetString2(666) & Mid(datareg1, 3, 2) & StringTable.GetString2(666) & Mid(datareg1, 5, 4)

                    ' The counterpart field is fixed-width: code at 1–7, an encoded amount at
                    ' 8–16, a one-character flag at 17, and a further code from 18.
                    collab_uno = sx_GetString(StringTable.GetString2(135150)) ' contropartita

                    codice_conto = Mid(collab_uno, 1, 7)
                    arrotonda = Val(AmountFormatter.DecodeAmountText(Mid(collab_uno, 8, 9)))
                    collab_tre = Mid(collab_uno, 17, 1)
                    cw_cod = Mid(collab_uno, 18, 14)

                    ' Prefixes the description with the counterpart code.
                    descrizione = codice_conto & StringTable.GetString2(480) & descrizione


                    ' Each of the nine line slots has its own fixed-width field: account code 1–7,
                    ' encoded amount 8–16, three characters at 17–19, a second value at 20–28, and
                    ' single flag characters at 29 and 30.
                    For k = 1 To 9
                        nome_campo = StringTable.GetString2(135162) & Trim(Str(k))
                        valore_campo = sx_GetString(nome_campo).Trim()
                        pna7(k) = valore_campo
                        nome_campo = StringTable.GetString2(134930) & Trim(Str(k))
                        collab_uno = sx_GetString(nome_campo)
                        np5(k) = Mid(collab_uno, 1, 7)
                        pna1(k) = Val(AmountFormatter.DecodeAmountText(Mid(collab_uno, 8, 9)))
                        np2(k) = Mid(collab_uno, 17, 3)

                        np1(k) = Mid(collab_uno, 20, 9)

                        ' The second value is decoded as an amount only when the slot's paired
                        ' value is positive. Otherwise the raw nine characters are kept.
                        If Val(pna7(k)) > 0 Then
                            np3(k) = AmountFormatter.DecodeAmountText(Mid(collab_uno, 20, 9))
                        Else
                            np3(k) = Mid(collab_uno, 20, 9)
                        End If
                        np7(k) = Mid(collab_uno, 29, 1)
                        np6(k) = Mid(collab_uno, 30, 1)

                        ' verifica del segno
                        If gg > 16 And gg < 21 Then
                            ' In passes 17–20 one sign character marks a negative line. In every
                            ' other pass a different character does. A match negates both amounts,
                            ' and a zero second value is left untouched.
                            If np6(k) = StringTable.GetString2(46) Then  ' segno
                                pna1(k) = pna1(k) * -1
                                If Val(np3(k)) = 0 Then
                                Else
                                    importo_neg = Val(np3(k)) * -1
                                    np3(k) = Trim(Str(importo_neg))
                                End If
                            End If
                        Else
                            If np6(k) = StringTable.GetString2(64) Then  ' segno
                                pna1(k) = pna1(k) * -1
                                If Val(np3(k)) = 0 Then
                                Else
                                    importo_neg = Val(np3(k)) * -1
                                    np3(k) = Trim(Str(importo_neg))
                                End If
                            End If

                        End If

                    Next


                    ' Range bounds come from the separated parameter dates. The record date is
                    ' read from its unseparated form at positions 1, 3 and 5.
                    giorno_da = Val(Mid(datada, 1, 2))
                    mese_da = Val(Mid(datada, 4, 2))
                    anno_da = Val(Mid(datada, 7, 4))
                    giorno_a = Val(Mid(dataa, 1, 2))
                    mese_a = Val(Mid(dataa, 4, 2))
                    anno_a = Val(Mid(dataa, 7, 4))

                    giorno_reg = Val(Mid(datareg1, 1, 2))
                    mese_reg = Val(Mid(datareg1, 3, 2))
                    anno_reg = Val(Mid(datareg1, 5, 4))

                    creg = 0
                    ' `creg` is reset before the check so that only a result of 1 from
                    ' `DateChecks` admits the record. Records outside the range are read but add
                    ' no rows.
                    DateChecks.IsDatePartsInRange(creg, anno_reg, mese_reg, giorno_reg, anno_da, mese_da, giorno_da, anno_a, mese_a, giorno_a)
                    If creg = 1 Then

                        ' Keeps positions 1–6 and 9–10 of each separated date. With a
                        ' one-character separator, DDxMMxYYYY becomes DDxMMxYY.
                        data_reg = Mid(collab_dodici, 1, 6) & Mid(collab_dodici, 9, 2)
                        data_doc = Mid(collab_undici, 1, 6) & Mid(collab_undici, 9, 2)

                        nriga = 0
                        For k = 1 To 9
                            ' A slot with a blank seven-character account code is treated as empty
                            ' and produces no row.
                            If np5(k) <> Space(7) Then
                                imp_riga = Space(13)
                                tipoc = Str(pna1(k))
                                ' `imp_riga` is captured before `np3` may be replaced just below,
                                ' so the grid shows the original second value padded or truncated
                                ' to 13 characters.
                                imp_riga = Mid(np3(k) & Space(13), 1, 13)

                                If Val(np3(k)) = 0 Then
                                    np3(k) = StringTable.GetString2(1580)
                                Else
                                End If
                                Importov = arrotonda
                                Importover = Str(arrotonda)


                                If collab_tre = StringTable.GetString2(64) Then
                                    contabb = Importover & StringTable.GetString2(480) & Space(10)
                                    contabb1 = Importover
                                    contabb2 = ""

                                Else
                                    contabb = Space(10) & Importover & StringTable.GetString2(480)
                                    contabb1 = ""
                                    contabb2 = Importover
                                End If

                                If k <> 1 Then
                                    contabb = Space(10 + 16)
                                    contabb1 = ""
                                    contabb2 = ""
                                End If
                                appo1331 = pna7(k)
                                in_periodo = 0
                                ' `in_periodo` is computed by `DateChecks` from the numeric period
                                ' field and the two range months.
                                DateChecks.IsValueInRange(in_periodo, CInt(Val(segnocollegamento)), mese_da, mese_a)
                                If in_periodo = 0 And gg = 24 And AppState.IsArchiveEnabled Then
                                    impv = impv + pna1(k)
                                    imp3 = imp3 + Val(np3(k))
                                End If
                                ' On pass 24 with archiving, period values above 12 are relabelled
                                ' by subtracting 12. For example, 15 gives 3, shown as a prefix
                                ' plus "3". Any result of 10 or more, such as 22 giving 10, shares
                                ' a single fixed label.
                                If Val(segnocollegamento) > 12 And gg = 24 And AppState.IsArchiveEnabled Then
                                    mese_appo = Trim(Str(Val(segnocollegamento) - 12))
                                    If Val(mese_appo) > 9 Then
                                        segnocollegamento = StringTable.GetString2(1181426)
                                    Else
                                        segnocollegamento = StringTable.GetString2(313896) & Mid(mese_appo, 1, 1)
                                    End If
                                End If


                                ' The tertiary table must be current when `RecordLookup` runs. The
                                ' account code is passed both as the key and as `per`, and the
                                ' call fills `descr_conto` and `tipo_conto`.
                                sx_Select(BatchRunner.ReportTertiaryTableArea)
                                codice_conto = np5(k)
                                per = np5(k)
                                tipo_conto = ""
                                RecordLookup.LoadRecordDetails(codice_conto, per, descr_conto, tipo_conto)

                                sx_Select(BatchRunner.LastIndexThird)
                                importo_a = ""
                                testo_a = ""
                                importo_b = ""
                                testo_b = ""
                                nota_tipo = ""
                                ' Two specific account types get a note in the last column. Any
                                ' other type leaves it blank.
                                If tipo_conto = StringTable.GetString2(58) Then
                                    nota_tipo = StringTable.GetString2(1185546)
                                End If
                                If tipo_conto = StringTable.GetString2(106) Then
                                    nota_tipo = StringTable.GetString2(1185576)
                                End If

                                ' Passes 16 and 21–24 put the amount pair in columns 6/7, while
                                ' passes 17–20 use columns 9/12. This keeps the two kinds of
                                ' figures in separate total columns.
                                If g = 16 Or (g > 20 And g < 25) Then
                                    importo_a = tipoc
                                    testo_a = imp_riga
                                Else
                                    importo_b = tipoc
                                    testo_b = imp_riga
                                End If


                                ' Column 4 starts with the seven-character account code. The merge
                                ' step below relies on this by reading its first seven characters
                                ' as the grouping key.
                                descrizione = np5(k) & StringTable.GetString2(45662) & descr_conto
                                contabb = Space(10 + 16)
                                prefisso = ""
                                ' The slot's paired value is right-aligned to six characters so
                                ' that the text sort on column 10 orders equal-width values
                                ' consistently.
                                appo1331 = appo1331.PadLeft(6)
                                ' Appends one detail row. Fields are split by the separator entry
                                ' into columns 0–16: two dates, the account, the description, the
                                ' period, the two amount pairs with an empty column 8 between
                                ' them, the grouping value (also repeated in column 15), the
                                ' `appoper` value, the due date, the slot text and the type note.
                                f.FlexTmp.AddItem(prefisso & _
                                                    StringTable.GetString2(11550) & Mid(data_reg, 1, 8) & _
                                                    StringTable.GetString2(11550) & Mid(data_doc, 1, 8) & _
                                                    StringTable.GetString2(11550) & conto & _
                                                    StringTable.GetString2(11550) & Mid(descrizione, 1, 50) & _
                                                    StringTable.GetString2(11550) & segnocollegamento & _
                                                    StringTable.GetString2(11550) & importo_a & StringTable.GetString2(11550) & testo_a & StringTable.GetString2(11550) & StringTable.GetString2(11550) & importo_b & StringTable.GetString2(11550) & appo1331 & StringTable.GetString2(11550) & appoper & StringTable.GetString2(11550) & testo_b & StringTable.GetString2(11550) & scadenza & StringTable.GetString2(11550) & Mid(np4(k) & Space(25), 1, 25) & StringTable.GetString2(11550) & appo1331 & StringTable.GetString2(11550) & nota_tipo, -1)

                            End If

                        Next


                    End If

                    sx_Select(BatchRunner.Setting144)

                    ' Advances one record. A nonzero `sx_Eof` ends this pass's scan.
                    sx_Skip(1)
                    If sx_Eof() <> 0 Then Exit Do


                Loop


                ' Each pass closes the source area, and the next pass's seeks reselect it.
                sx_Select(BatchRunner.Setting144)
                sx_Close()

            End If
        Next


        ' All work areas are closed here, so everything after this works only on grid contents.
        sx_CloseAll()

        Dim cod_escodi, cod_escodi1, iter2, esco, escodi As Integer
        Dim primosk, secondosk, SECONDdsk, terzosk As Decimal
        Dim tot1t, tot2t, tot3t, totvt As String


        Dim npna6(10) As Decimal

        iter = 0
        For x = 0 To UBound(npna6)
            npna6(x) = 0
        Next
        flex_appo = f.FlexTmp
        ' `esco` is the last row index. Zero or fewer means at most one detail row, which gets
        ' only the short trailer in the `Else` branch.
        esco = flex_appo.RowCount - 1

        If esco > 0 Then   '  se esco > 0 sono almeno due
            ' ordino il buffer col codice conto
            With flex_appo
                ' Sorts by column 4 so that rows sharing an account code are adjacent, which the
                ' early `Exit For` in the merge depends on.
                .ColSel = 4
                .Col = 4
                .RowSel = 0
                .Row = 0
                .Sort(.Columns(4), System.ComponentModel.ListSortDirection.Ascending)
            End With
            ' Merge step. For each row with a non-empty code, later rows with the same code and
            ' the same column-10 value are added into it. Scanning stops at the first different
            ' code.
            For cod_escodi = 0 To esco
                cod1 = Trim(Mid(flex_appo.TextMatrix(cod_escodi, 4) & Space(7), 1, 7))
                appoper = Trim(flex_appo.TextMatrix(cod_escodi, 10))
                tot_imp1 = Val(Trim(flex_appo.TextMatrix(cod_escodi, 6)))
                tot_imp2 = Val(Trim(flex_appo.TextMatrix(cod_escodi, 7)))
                tot_imp3 = Val(Trim(flex_appo.TextMatrix(cod_escodi, 9)))
                tot_impv = Val(Trim(flex_appo.TextMatrix(cod_escodi, 12)))
                iter2 = cod_escodi
                If cod1 <> Space(0) Then
                    If cod_escodi + 1 <= flex_appo.RowCount - 1 Then
                        For cod_escodi1 = cod_escodi + 1 To flex_appo.RowCount - 1
                            appo1 = Trim(Mid(flex_appo.TextMatrix(cod_escodi1, 4) & Space(7), 1, 7))
                            appo = Trim(flex_appo.TextMatrix(cod_escodi1, 10))
                            imp1 = Val(Trim(flex_appo.TextMatrix(cod_escodi1, 6)))
                            imp2 = Val(Trim(flex_appo.TextMatrix(cod_escodi1, 7)))
                            imp3 = Val(Trim(flex_appo.TextMatrix(cod_escodi1, 9)))
                            impv = Val(Trim(flex_appo.TextMatrix(cod_escodi1, 12)))

                            If appo1 <> Space(0) Then
                                ' A row with the same code but a different column-10 value is
                                ' neither merged nor a reason to stop. The scan continues past it.
                                If appo1 = cod1 Then
                                    If appo = appoper Then
                                        tot_imp1 = tot_imp1 + imp1
                                        tot_imp2 = tot_imp2 + imp2
                                        tot_imp3 = tot_imp3 + imp3
                                        tot_impv = tot_impv + impv
                                        ' Marks the absorbed row by overwriting its code column.
                                        ' The removal loop below deletes rows whose column 4 trims
                                        ' to empty. For example, two rows for one account with
                                        ' amounts 100 and 50 leave one row showing 150.
                                        flex_appo.TextMatrix(cod_escodi1, 4) = StringTable.GetString2(480)
                                    End If
                                Else
                                    Exit For
                                End If

                            End If

                        Next
                    End If

                    ' Totals are written back with `Str`, which uses a period decimal point, so
                    ' `Val` reads them back exactly.
                    flex_appo.TextMatrix(cod_escodi, 6) = Str(tot_imp1)
                    flex_appo.TextMatrix(cod_escodi, 7) = Str(tot_imp2)
                    flex_appo.TextMatrix(cod_escodi, 9) = Str(tot_imp3)
                    flex_appo.TextMatrix(cod_escodi, 12) = Str(tot_impv)

                    ' `iter` now counts rows kept as merge targets. Zero means nothing was
                    ' grouped, and the subtotal stage is skipped.
                    iter = iter + 1
                Else
                End If
            Next

            ' The index advances only when no row is removed, because `RemoveItem` shifts the next
            ' row into the current index.
            cod_escodi = 0
            Do While cod_escodi <= flex_appo.RowCount - 1
                If Trim(flex_appo.TextMatrix(cod_escodi, 4)) = "" Then
                    flex_appo.RemoveItem(cod_escodi)
                Else
                    cod_escodi = cod_escodi + 1
                End If
            Loop

            ' Re-sorts the merged rows by column 10 so that each grouping value forms one
            ' contiguous block for the subtotals.
            If iter <> 0 Then
                With flex_appo
                    .ColSel = 10
                    .Col = 10
                    .RowSel = 0
                    .Row = 0
                    .Sort(.Columns(10), System.ComponentModel.ListSortDirection.Ascending)
                End With

                ' `appoper` starts at a sentinel entry that means no group is open yet. The final
                ' subtotal is written only if it changed.
                appoper = StringTable.GetString2(8578)
                cod_escodi = 0

                primosk = 0
                secondosk = 0
                SECONDdsk = 0
                terzosk = 0
                esco = flex_appo.RowCount - 1


                ' First iteration: the row's values open the group without advancing the index.
                ' Later iterations then look one row ahead.
                Do While cod_escodi <= esco

                    appo = Trim(flex_appo.TextMatrix(cod_escodi, 4))
                    per = Trim(flex_appo.TextMatrix(cod_escodi + 1, 4))

                    If appoper = StringTable.GetString2(8578) Then
                        appoper = Trim(flex_appo.TextMatrix(cod_escodi, 10))
                        primosk = Val(flex_appo.TextMatrix(cod_escodi, 6))
                        secondosk = Val(flex_appo.TextMatrix(cod_escodi, 7))
                        SECONDdsk = Val(flex_appo.TextMatrix(cod_escodi, 9))
                        terzosk = Val(flex_appo.TextMatrix(cod_escodi, 12))
                    Else
                        If cod_escodi + 1 <= esco Then

                            appo1 = Trim(flex_appo.TextMatrix(cod_escodi + 1, 10))
                            ' When the next row starts a new group, a subtotal row and a blank row
                            ' are inserted after the current row. The index jumps 3, to the first
                            ' row of the next group, which opens new totals. For example, values
                            ' X, X, Y put the subtotal at row 2, a blank at row 3, and continue at
                            ' row 4.
                            If appo1 <> appoper Then
                                appoper = appo1

                                tot1t = myClassVB_6.Format(primosk, StringTable.GetString2(60400))
                                tot2t = myClassVB_6.Format(secondosk, StringTable.GetString2(60400))
                                tot3t = myClassVB_6.Format(SECONDdsk, StringTable.GetString2(60400))
                                totvt = myClassVB_6.Format(terzosk, StringTable.GetString2(60400))
                                ' Subtotal rows are built from dash runs, string-table separators
                                ' and the four formatted totals, in the same separator-delimited
                                ' layout as detail rows.
                                flex_appo.AddItem(New String("-"c, 10) & StringTable.GetString2(519852) & New String("-"c, 10) & StringTable.GetString2(1185594) & tot1t & StringTable.GetString2(11550) & tot2t & StringTable.GetString2(386766) & tot3t & StringTable.GetString2(519852) & totvt & StringTable.GetString2(11550) & New String("-"c, 10), cod_escodi + 1)

                                ' Gray shading covers columns 5 to the last column of the inserted
                                ' row. Column 4 of that row is right-aligned.
                                flex_appo.CellBack(cod_escodi + 1, 5, cod_escodi + 1, flex_appo.ColumnCount - 1) = Color.LightGray
                                flex_appo.CellAlign(cod_escodi + 1, 4, cod_escodi + 1, 4) = DataGridViewContentAlignment.MiddleRight

                                flex_appo.AddItem(StringTable.GetString2(480), cod_escodi + 2)
                                cod_escodi = cod_escodi + 3
                                appoper = Trim(flex_appo.TextMatrix(cod_escodi, 10))
                                primosk = Val(flex_appo.TextMatrix(cod_escodi, 6))
                                secondosk = Val(flex_appo.TextMatrix(cod_escodi, 7))
                                SECONDdsk = Val(flex_appo.TextMatrix(cod_escodi, 9))
                                terzosk = Val(flex_appo.TextMatrix(cod_escodi, 12))
                                ' `esco` is refreshed because two rows were inserted. The loop
                                ' ends when no next row remains.
                                esco = flex_appo.RowCount - 1
                            Else
                                ' Same group: the next row's four amounts are added to the running
                                ' totals, and the index moves to it.
                                primosk = primosk + Val(flex_appo.TextMatrix(cod_escodi + 1, 6))
                                secondosk = secondosk + Val(flex_appo.TextMatrix(cod_escodi + 1, 7))
                                appo = flex_appo.TextMatrix(cod_escodi + 1, 9)
                                SECONDdsk = SECONDdsk + Val(flex_appo.TextMatrix(cod_escodi + 1, 9))
                                terzosk = terzosk + Val(flex_appo.TextMatrix(cod_escodi + 1, 12))
                                cod_escodi = cod_escodi + 1
                            End If
                        Else
                            Exit Do
                        End If
                    End If


                Loop

                ' `escodi` is the row count before the closing subtotal is appended, so it is also
                ' that row's index.
                escodi = flex_appo.RowCount
                If appoper <> StringTable.GetString2(8578) Then

                    tot1t = myClassVB_6.Format(primosk, StringTable.GetString2(60400))
                    tot2t = myClassVB_6.Format(secondosk, StringTable.GetString2(60400))
                    tot3t = myClassVB_6.Format(SECONDdsk, StringTable.GetString2(60400))
                    totvt = myClassVB_6.Format(terzosk, StringTable.GetString2(60400))

                    flex_appo.AddItem(New String("-"c, 10) & StringTable.GetString2(519852) & New String("-"c, 10) & StringTable.GetString2(1185594) & tot1t & StringTable.GetString2(11550) & tot2t & StringTable.GetString2(386766) & tot3t & StringTable.GetString2(519852) & totvt & StringTable.GetString2(11550) & New String("-"c, 10), -1)

                    flex_appo.CellBack(escodi, 5, escodi, flex_appo.ColumnCount - 1) = Color.LightGray
                    flex_appo.CellAlign(escodi, 4, escodi, 4) = DataGridViewContentAlignment.MiddleRight

                End If
                ' Final formatting pass over every row before the closing subtotal. It skips rows
                ' with an empty column 6, such as the blank spacers, and rows whose column 4
                ' matches the string-table entry.
                For cod_escodi = 0 To escodi - 1
                    appo = flex_appo.TextMatrix(cod_escodi, 4).Trim
                    appo1 = Trim(flex_appo.TextMatrix(cod_escodi, 6))
                    If appo1 <> Space(0) And appo <> StringTable.GetString2(110704) Then
                        primosk = Val(flex_appo.TextMatrix(cod_escodi, 6))
                        secondosk = Val(flex_appo.TextMatrix(cod_escodi, 7))
                        SECONDdsk = Val(flex_appo.TextMatrix(cod_escodi, 9))
                        terzosk = Val(flex_appo.TextMatrix(cod_escodi, 12))

                        flex_appo.TextMatrix(cod_escodi, 6) = myClassVB_6.Format(primosk, StringTable.GetString2(60400))
                        flex_appo.TextMatrix(cod_escodi, 7) = myClassVB_6.Format(secondosk, StringTable.GetString2(60400))
                        flex_appo.TextMatrix(cod_escodi, 9) = myClassVB_6.Format(SECONDdsk, StringTable.GetString2(60400))
                        flex_appo.TextMatrix(cod_escodi, 12) = myClassVB_6.Format(terzosk, StringTable.GetString2(60400))

                        ' Running grand totals in slots 1–4 collect the amounts of every row that
                        ' passes the test above.
                        npna6(1) = npna6(1) + primosk
                        npna6(2) = npna6(2) + secondosk
                        npna6(3) = npna6(3) + SECONDdsk
                        npna6(4) = npna6(4) + terzosk
                    End If

                Next

                ' Five rows are inserted at the top: title, the `datada`–`dataa` range line, a
                ' blank row and two heading rows. Each insert shifts all existing rows down by
                ' one.
                flex_appo.AddItem(StringTable.GetString2(204810) & Topbar, 0)
                flex_appo.AddItem(StringTable.GetString2(1185616) & datada & StringTable.GetString2(533510) & dataa, 1)
                flex_appo.AddItem(StringTable.GetString2(480), 2)
                flex_appo.AddItem(StringTable.GetString2(1185652), 3)
                flex_appo.AddItem(StringTable.GetString2(1185858), 4)

                ' Shades the two heading rows, now rows 3 and 4, across all columns.
                flex_appo.CellBack(3, 0, 4, flex_appo.ColumnCount - 1) = Color.LightGray

                cod_escodi = 0
                Do While cod_escodi <= flex_appo.RowCount - 1
                    appo = Trim(flex_appo.TextMatrix(cod_escodi, 4))
                    If appo = StringTable.GetString2(110704) Then
                    End If
                    cod_escodi = cod_escodi + 1
                Loop
            End If

            ' The grand-total row is appended whenever there were at least two detail rows, even
            ' if the subtotal stage was skipped. In that case all four totals are zero.
            tot1t = myClassVB_6.Format(npna6(1), StringTable.GetString2(60400))
            tot2t = myClassVB_6.Format(npna6(2), StringTable.GetString2(60400))
            tot3t = myClassVB_6.Format(npna6(3), StringTable.GetString2(60400))
            totvt = myClassVB_6.Format(npna6(4), StringTable.GetString2(60400))

            flex_appo.AddItem(StringTable.GetString2(480), -1)
            flex_appo.AddItem(New String("-"c, 10) & StringTable.GetString2(519852) & New String("-"c, 10) & StringTable.GetString2(1186078) & tot1t & StringTable.GetString2(11550) & tot2t & StringTable.GetString2(386766) & tot3t & StringTable.GetString2(519852) & totvt & StringTable.GetString2(11550) & New String("-"c, 10), -1)

            ' After the append, `RowCount - 1` is the grand-total row, shaded from column 5 with
            ' column 4 right-aligned like the subtotal rows.
            flex_appo.CellBack(flex_appo.RowCount - 1, 5, flex_appo.RowCount - 1, flex_appo.ColumnCount - 1) = Color.LightGray
            flex_appo.CellAlign(flex_appo.RowCount - 1, 4, flex_appo.RowCount - 1, 4) = DataGridViewContentAlignment.MiddleRight
        Else
            ' With zero or one detail row, `-1` appends these lines at the end, so a lone detail
            ' row stays above the title.
            flex_appo.AddItem(StringTable.GetString2(204810) & Topbar, -1)
            flex_appo.AddItem(StringTable.GetString2(480), -1)
            flex_appo.AddItem(StringTable.GetString2(1186124), -1)
        End If

        ' Only the local alias is released, and the form's grid stays filled and visible.
        flex_appo.Visible = True
        flex_appo = Nothing
        ' The progress form is closed even if it was never shown.
        fz.Close()


    End Sub


End Module
End Namespace
