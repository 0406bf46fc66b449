' Builds and prints a VAT register listing. It first reads company details from the first record
' of a batch cursor. It then walks the marked rows of gridRegIVA, looks up each document and its
' detail record in two work areas, and fills flexTmp with a header row plus one row per stored
' article line before handing the grid to a DGVPrinter. Work areas are driven through the sx_
' calls, so each sx_Select must come before the sx_Seek and sx_Get calls that read from it.
' ActionMode picks the hidden columns and the title, while a per-record code decides whether
' amounts are negated and rows drawn in red.
Imports System.Windows.Forms
Imports System.Drawing
Imports UC_FLEXGRID
Imports System.Net.Mail
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports Lookup
Imports Accounting
Imports SessionState
Imports Resources2.StringTable

Namespace App.VatRegister
    Partial Friend Class InvoiceExportForm
        Inherits Form

        ''' <summary>
        ''' Shows a message and returns early only when the action code cannot be resolved; a failed
        ''' document lookup is reported per row but does not stop the run.
        ''' </summary>
        Private Sub BuildVatRegisterReport()

            ' These working variables live for the whole invoice loop, and several of them (Rf,
            ' CAP, CANDDEST, D8, Tempo, CalcFOR) carry values from one row or document into the
            ' next, so blanking one also affects later rows.
            Dim Forname As String
            Dim DocAcc As String
            Dim DtRGEm As String
            Dim TempoM As String
            Dim idIVA As String
            Dim LuTemp As String
            Dim VtRif As String
            Dim LastFatt As String
            Dim Agenti As Int16
            Dim TitleText As String
            Dim FooterText As String
            Dim y As Integer
            Dim I As Integer
            Dim Collo As String
            Dim NumDoc As String
            Dim CalcFOR As String
            Dim D9 As String
            Dim D10 As String
            Dim D8 As String
            Dim CodiceReg As String
            Dim Tempo As String
            Dim NomeDest As String
            Dim PerSif As Integer
            Dim FNOMEDESTINATARIO As String
            Dim CauMg As String
            Dim D1, D2, D3, D4, D5, D11 As String
            Dim corr, Cumula As Boolean
            Dim D6, D13, TempoR, DTrasp, OraTrasp2, D19, D17, D20, Pagamento As String
            Dim ValutaIdv, PTotIdv, ValoreIN, ImpIva, ImpNetto, ImpSc1, ImpSc2, ImpSc3 As Decimal
            Dim Sconto1, Sconto2, Sconto3, Sconto4 As String
            Dim Qnt, Qnt2 As String
            Dim ImpQnt As Decimal
            Dim Trasporto, TipoCli, D7, D25, CG, CAP, CANDDEST As String
            Dim SEGNO As Integer
            Dim EUTOT, EDETR, EIMP3, EFAST, EIMP4, ETIMP, EIMPP, Eqntl, EIMP5 As String
            Dim PzCf, EPROrg As String
            Dim J As Integer
            Dim w As String
            Dim K As Integer
            Dim Eind As Integer
            Dim RigaAr As String
            Dim ImportoNetto, IMPDett, ValSconto, ArComp As Decimal
            Dim IMPN, ValorePR, EApQ1, E3 As String
            Dim RImpP, RDetr, RImp5, RImp4, RQntl, RTimp, RFast, RImp3, RUtot As String
            Dim NotaRiga As String
            Dim Rf As String
            Dim CU As String
            Dim ROrd, ROAss As String
            Dim kk As Integer
            Dim NDec As Integer = 1

            ' Opens the unordered batch and moves to its first record; the values read from it
            ' feed the footer and part text, and the area is closed before the ordered work areas
            ' are used.
            BatchRunner.RunUnorderedBatch("", True)
            sx_Go(1)

            Forname = sx_GetString(GetString2(79050)).Trim
            DocAcc = sx_GetString(GetString2(104080)).Trim
            DtRGEm = sx_GetString(GetString2(104088)).Trim
            TempoM = sx_GetString(GetString2(104096)).Trim
            idIVA = sx_GetString(GetString2(104104)).Trim
            LuTemp = sx_GetString(GetString2(104112)).Trim
            sx_Close()

            Me.flexTmp.DefaultCellStyle.BackColor = Color.White

            ' Sorting fixes the order in which the loop visits rows; LastFatt only compares each
            ' row with the one before, so rows of one document form one group only when they are
            ' adjacent.
            gridRegIVA.Sort(gridRegIVA.Columns(3), System.ComponentModel.ListSortDirection.Ascending)

            ' The resolved code is the work-area handle later passed to sx_Select; -1 means it
            ' could not be resolved, and the method stops before any grid or printer setup.
            Agenti = ScheduleHelper.ResolveActionCode(ActionMode, ActionMode2, GetString2(390))

            If Agenti = -1 Then MsgBox(GetString2(920458), MsgBoxStyle.Critical, GetString2(2244)) : Exit Sub
            VtRif = ""
            ' LastFatt starts at the same marker string that qualifying rows carry in column 0, so
            ' the first qualifying row always counts as a new document.
            LastFatt = GetString2(8578)
            BatchRunner.RunOrderedPageBatch("", True)

            Dim StartRec As Int16
            ' WArr and WS are indexed by Eind, which only takes the values 1 to 16, so slot 0 and
            ' the slots above 16 are never touched here.
            Dim WArr(200) As RecordExporter.StringLayoutTwo
            Dim WS(200) As Double
            Dim SalesOrd As New DGVPrinterHelper.DGVPrinter

            ' RawKind 9 is A4 in the PaperKind numbering; the same value is set again just before
            ' printing.
            SalesOrd.PrintSettings.DefaultPageSettings.PaperSize.RawKind = 9

            With flexTmp
                .MultiSelect = False
                .SetGridStyle = 7
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' Clearing rows and content before setting 23 columns lets the method run again on
                ' the same grid without leftover rows.
                .RowCount = 0
                .Clear()

                .ColumnCount = 23
                .IsNewTable = True

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .ColumnHeadersHeight = 25

                .Font = New Font(GetString2(26250), 8, FontStyle.Regular)
                .DefaultCellStyle.Font = New Font(GetString2(26250), 8, FontStyle.Regular)

                .ColumnHeadersVisible = True

                ' Both AddItem calls below join 23 fields with GetString2(11550) in this same
                ' column order (0 recipient name, 2 code, 3 description and so on), so adding or
                ' moving a column means changing those calls too.
                .HeaderTextValue(0, GetString2(920550) & ActionMode)
                .HeaderTextValue(1, GetString2(275542) & ActionMode)
                .HeaderTextValue(2, GetString2(31266))
                .HeaderTextValue(3, GetString2(28800))
                .HeaderTextValue(4, GetString2(122692))
                .HeaderTextValue(5, GetString2(920564))
                .HeaderTextValue(6, GetString2(29026))
                .HeaderTextValue(7, GetString2(31378))
                .HeaderTextValue(8, GetString2(29994))
                .HeaderTextValue(9, GetString2(91574))
                .HeaderTextValue(10, GetString2(227050) & VtRif)
                .HeaderTextValue(11, GetString2(201274))
                .HeaderTextValue(12, GetString2(227076) & VtRif)
                .HeaderTextValue(13, GetString2(91556))
                .HeaderTextValue(14, GetString2(91532))
                .HeaderTextValue(15, GetString2(204198))
                .HeaderTextValue(16, GetString2(91512))
                .HeaderTextValue(17, GetString2(227096) & VtRif)
                .HeaderTextValue(18, GetString2(227114) & VtRif)
                .HeaderTextValue(19, GetString2(132118))
                .HeaderTextValue(20, GetString2(580502))
                .HeaderTextValue(21, GetString2(920584))
                .HeaderTextValue(22, GetString2(204276))

                ' Column 0 gets no width because it is always hidden; it holds the recipient name
                ' used for grouping.
                .ColWidth(1) = 50
                .ColWidth(2) = 50
                .ColWidth(3) = 200
                .ColWidth(4) = 50
                .ColWidth(5) = 50
                .ColWidth(6) = 50
                .ColWidth(7) = 60
                .ColWidth(8) = 60
                .ColWidth(9) = 60
                .ColWidth(10) = 60
                .ColWidth(11) = 60
                .ColWidth(12) = 60
                .ColWidth(13) = 60
                .ColWidth(14) = 60
                .ColWidth(15) = 60
                .ColWidth(16) = 60
                .ColWidth(17) = 60
                .ColWidth(18) = 60
                .ColWidth(19) = 70
                .ColWidth(20) = 70
                .ColWidth(21) = 60
                .ColWidth(22) = 60

                .ColHidden(0) = True

                ' For these three modes columns 10 to 19 are hidden, and for the mode below
                ' columns 19 to 22; column 15 is hidden in every mode.
                If ActionMode = GetString2(50548) Or ActionMode = GetString2(50566) Or ActionMode = GetString2(54286) Then
                    For y = 10 To 19
                        .ColHidden(y) = True
                    Next
                End If
                If ActionMode = GetString2(54278) Then
                    For y = 19 To 22
                        .ColHidden(y) = True
                    Next
                End If

                .ColHidden(15) = True

                .ExtendLastCol = False
                .ColHidden(0) = True
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(14) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(16) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(17) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(18) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(19) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(20) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(21) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(22) = DataGridViewContentAlignment.MiddleCenter

                .EditMode = DataGridViewEditMode.EditProgrammatically
            End With

            ' Only rows marked in column 0 and whose column 2 is exactly 7 characters long are
            ' processed; all others are skipped without notice.
            For I = 0 To gridRegIVA.RowCount - 1
                If (gridRegIVA.TextMatrix(I, 0) = GetString2(8578) And Len(gridRegIVA.TextMatrix(I, 2)) = 7) Then

                    Collo = gridRegIVA.TextMatrix(I, 4)
                    NumDoc = gridRegIVA.TextMatrix(I, 2)
                    ' Entered once per change of document number: for rows numbered A, A, B it
                    ' runs on the first A and on B only.
                    If LastFatt = GetString2(8578) Or LastFatt <> NumDoc Then

                        ' Skipped for the first document. At this point CalcFOR still holds the
                        ' value looked up for the previous document, while NumDoc is already the
                        ' new one. Each pass replaces PartText rather than extending it, and the
                        ' code after the loop rebuilds it before printing.
                        If LastFatt <> GetString2(8578) Then
                            SalesOrd.PartText = GetString2(2238)
                            SalesOrd.PartText += GetString2(920612) & Trim(Forname) & GetString2(2238)
                            SalesOrd.PartText += GetString2(920636) & Trim(CalcFOR) & GetString2(94130) & NumDoc & GetString2(920660)
                            SalesOrd.PartText += GetString2(2238)
                        End If

                        ' ThirdCursor2 is searched by the trimmed document number to fetch
                        ' document-level fields; D8 later fills column 19 of the header row.
                        sx_Select(BatchRunner.ThirdCursor2)

                        ' When the seek fails, a message is shown but the row is still processed,
                        ' with CalcFOR and D8 left blank (D9 and D10, unused, keep earlier values).
                        If sx_Seek(Trim(NumDoc)) Then
                            CalcFOR = sx_GetString(GetString2(31548))
                            D9 = sx_GetString(GetString2(31592))
                            D10 = sx_GetString(GetString2(31600))
                            D8 = sx_GetString(GetString2(127638)).Trim
                        Else
                            MsgBox(GetString2(202428) & NumDoc, MsgBoxStyle.Critical, GetString2(1720))
                            CalcFOR = ""
                            D8 = ""
                        End If

                        LastFatt = NumDoc

                    End If
                    ' Switches back to the area resolved from ActionMode and seeks the key taken
                    ' from column 4; when that seek fails the row adds nothing to the grid.
                    sx_Select(Agenti)

                    If sx_Seek(Collo) Then

                        CodiceReg = sx_GetString(GetString2(29592)).Trim
                        Tempo = sx_GetString(GetString2(29676))
                        NomeDest = Trim(sx_GetString(GetString2(29616)))
                        ' CInt rounds the stored double, and a zero result is replaced by 1 so
                        ' products with PerSif never collapse to zero.
                        PerSif = CInt(sx_GetDouble(GetString2(56436)))
                        If PerSif = 0 Then PerSif = 1
                        FNOMEDESTINATARIO = NomeDest
                        CauMg = sx_GetString(GetString2(29648))
                        D1 = sx_GetString(GetString2(29926)).Trim
                        D2 = sx_GetString(GetString2(91086)).Trim
                        D3 = sx_GetString(GetString2(91106)).Trim
                        D4 = sx_GetString(GetString2(91130)).Trim
                        D5 = sx_GetString(GetString2(91154)).Trim
                        D11 = sx_GetString(GetString2(61138))
                        ' Records whose D11 is one of these four codes keep positive amounts. Any
                        ' other code sets Cumula, which turns SEGNO into -1 and switches the
                        ' header label below.
                        If D11 = GetString2(54278) Or D11 = GetString2(50548) Or D11 = GetString2(54286) Or D11 = GetString2(50566) Then corr = True : Cumula = False Else corr = False : Cumula = True

                        D6 = sx_GetString(GetString2(91178)).Trim
                        D13 = sx_GetString(GetString2(91198)).Trim
                        TempoR = sx_GetString(GetString2(29676))
                        DTrasp = sx_GetString(GetString2(90406))
                        OraTrasp2 = sx_GetString(GetString2(29694))
                        D19 = sx_GetString(GetString2(91306))
                        D17 = sx_GetString(GetString2(91320))

                        D20 = sx_GetString(GetString2(29946))
                        Pagamento = sx_GetString(GetString2(29970))
                        ValutaIdv = sx_GetDouble(GetString2(30010))
                        PTotIdv = sx_GetDouble(GetString2(28908))
                        ValoreIN = sx_GetDouble(GetString2(30032))
                        ImpIva = sx_GetDouble(GetString2(30056))
                        ImpNetto = sx_GetDouble(GetString2(91512))
                        ImpSc1 = sx_GetDouble(GetString2(91532))
                        ImpSc2 = sx_GetDouble(GetString2(91556))
                        ImpSc3 = sx_GetDouble(GetString2(91574))

                        Sconto1 = sx_GetString(GetString2(91588)).Trim
                        Sconto2 = sx_GetString(GetString2(91606)).Trim
                        Sconto3 = sx_GetString(GetString2(91624)).Trim
                        Sconto4 = sx_GetString(GetString2(91646)).Trim

                        Qnt = sx_GetDouble(GetString2(91488))
                        Qnt2 = sx_GetDouble(GetString2(91664))
                        ImpQnt = sx_GetDouble(GetString2(91688))
                        Trasporto = sx_GetDouble(GetString2(95004))
                        TipoCli = sx_GetString(GetString2(59848))
                        D7 = sx_GetString(GetString2(91712))
                        D25 = sx_GetString(GetString2(91736))

                        CG = sx_GetString(GetString2(29592)).Trim
                        CAP = sx_GetString(GetString2(100064))
                        CANDDEST = sx_GetString(GetString2(100086))

                        SEGNO = 1
                        If Cumula Then SEGNO = -1

                        Dim Fmt As New DateFormatter
                        ' Each header total is multiplied by SEGNO before formatting; for example,
                        ' 120.50 on a Cumula record is formatted from -120.50. These strings are
                        ' copied into the R variables for every stored line.
                        EUTOT = Fmt.Format(ValoreIN * SEGNO, GetString2(60400))
                        EDETR = Fmt.Format(ValutaIdv * SEGNO, GetString2(60400))
                        EIMP3 = Fmt.Format(ImpIva * SEGNO, GetString2(60400))
                        EFAST = Fmt.Format(ImpSc3 * SEGNO, GetString2(60400))
                        EIMP4 = Fmt.Format(ImpSc2 * SEGNO, GetString2(60400))
                        ETIMP = Fmt.Format(ImpNetto * SEGNO, GetString2(60400))
                        EIMPP = Fmt.Format(PTotIdv * SEGNO, GetString2(60400))
                        Eqntl = Fmt.Format(ImpQnt * SEGNO, GetString2(60400))
                        EIMP5 = Fmt.Format(ImpSc1 * SEGNO, GetString2(60400))

                        ' With _isSorted set, EPROrg scales the VAT amount by PerSif, so 20 with a
                        ' PerSif of 3 gives 60; otherwise it reuses EIMP3 unchanged.
                        If _isSorted Then
                            PzCf = Str(PerSif)
                            EPROrg = Fmt.Format(ImpIva * SEGNO * PerSif, GetString2(60400))
                        Else
                            PzCf = GetString2(16796)
                            EPROrg = EIMP3
                        End If
                        FNOMEDESTINATARIO = NomeDest

                        ' From the sought record the loop walks the following records while their
                        ' recipient name matches, so it depends on those records lying next to
                        ' each other in the area's order.
                        StartRec = CShort(sx_RecNo())
                        J = 1

                        Do While sx_Eof() = 0

                            w = Trim(sx_GetString(GetString2(29616)))
                            If w <> FNOMEDESTINATARIO Then Exit Do

                            ' K takes 16 values and Eind = 1 + (K - J) maps them to 1 through 16
                            ' whatever J is, so each record's stored lines always fill WArr(1) to
                            ' WArr(16).
                            For K = J To J + 15

                                Eind = 1 + (K - J)
                                WS(Eind) = sx_GetDouble(GetString2(29994) & Eind)

                                ' Each stored line is fixed-width text. Positions 1-13 hold the
                                ' code and 14-83 the description; 84-99, 100-109, 115-119, 137-152
                                ' and 153-159 hold further fields; 120 and 160 are flags; 121-136
                                ' is the amount used as ImportoNetto and 161-167 the multiplier
                                ' Field12. Mid gives short or empty text past the end, and Val of
                                ' that is 0.
                                RigaAr = sx_GetString(GetString2(29806) & Eind.ToString(GetString2(498)))
                                NDec = 1
                                WArr(Eind).Field1 = Trim(Mid(RigaAr, 1, 13))
                                WArr(Eind).Field2 = Trim(Mid(RigaAr, 14, 70))
                                ' A blank code marks an empty slot: text fields are blanked, both
                                ' flags get the GetString2(1580) value, and no grid row comes from
                                ' it.
                                If Trim(WArr(Eind).Field1) = "" Then
                                    WArr(Eind).Field3 = ""
                                    WArr(Eind).Field4 = ""
                                    WArr(Eind).Field12 = ""
                                    WArr(Eind).Field6 = ""
                                    WArr(Eind).Field7 = GetString2(1580)
                                    WArr(Eind).Field8 = ""
                                    WArr(Eind).Field10 = ""
                                    WArr(Eind).Field9 = ""
                                    WArr(Eind).Field11 = GetString2(1580)

                                Else
                                    WArr(Eind).Field3 = Math.Round(Val(Mid(RigaAr, 84, 16)), 2)

                                    ' A nonzero value at position 100 is truncated with Int and
                                    ' the value at 137 rounded to two decimals; when it is zero or
                                    ' non-numeric, both are kept as raw text.
                                    If Val(Mid(RigaAr, 100, 10)) <> 0 Then
                                        WArr(Eind).Field4 = Int((Val(Mid(RigaAr, 100, 10))))
                                        WArr(Eind).Field10 = Math.Round(Val(Mid(RigaAr, 137, 16)), 2)
                                    Else
                                        WArr(Eind).Field4 = Trim(Mid(RigaAr, 100, 10))
                                        WArr(Eind).Field10 = Mid(RigaAr, 137, 16)
                                    End If

                                    ' NDec is reset to 1 for every line, so Field12 is the stored
                                    ' multiplier rounded to two decimals.
                                    WArr(Eind).Field12 = Math.Round(Val(Mid(RigaAr, 161, 7)) * NDec, 2)

                                    WArr(Eind).Field6 = Trim(Mid(RigaAr, 115, 5))

                                    If Mid(RigaAr, 120, 1) = GetString2(1580) Then WArr(Eind).Field7 = GetString2(1580) Else WArr(Eind).Field7 = GetString2(16796)
                                    ' Rounded to AppState.PaymentTermsDays decimals, so that
                                    ' setting controls the precision of the amount shown in column
                                    ' 7.
                                    WArr(Eind).Field8 = Math.Round(Val(Mid(RigaAr, 121, 16)), AppState.PaymentTermsDays)
                                    WArr(Eind).Field9 = Trim(Mid(RigaAr, 153, 7))
                                    If Mid(RigaAr, 160, 1) = GetString2(1580) Then WArr(Eind).Field11 = GetString2(1580) Else WArr(Eind).Field11 = GetString2(16796)

                                    ImportoNetto = Val(WArr(Eind).Field8)

                                    IMPN = Fmt.Format(ImportoNetto, GetString2(60400))
                                    IMPDett = WS(Eind)
                                    ' WS values above 500 have 500 taken off before being used as
                                    ' a percentage, so 510 becomes 10, while values up to 500 are
                                    ' used as they are.
                                    If IMPDett > 500 Then IMPDett = WS(Eind) - 500
                                    ValorePR = Fmt.Format(IMPDett, GetString2(60400))
                                    ' Worked example: Field8 200, percentage 10 and Field12 3 give
                                    ' ValSconto 20 and ImpSc3 (200 - 20) * 3 = 540. ImpSc3 is
                                    ' reused for the line amount, but its header value was already
                                    ' formatted into EFAST, so column 18 keeps the header figure.
                                    ValSconto = ImportoNetto * (IMPDett / 100)

                                    ImpSc3 = (ImportoNetto - ValSconto) * Val(WArr(Eind).Field12)
                                    EApQ1 = Fmt.Format(ImpSc3, GetString2(60400))

                                    ArComp = Val(WArr(Eind).Field12) * Val(WArr(Eind).Field8)
                                    E3 = Fmt.Format(ArComp, GetString2(60400))

                                    ' Each line starts with the R variables copied from the header
                                    ' totals; they are blanked again just before a detail row is
                                    ' added.
                                    RImpP = EIMPP
                                    RDetr = EDETR
                                    RImp5 = EIMP5
                                    RImp4 = EIMP4
                                    RQntl = Eqntl
                                    RTimp = ETIMP
                                    RFast = EFAST
                                    RImp3 = EIMP3
                                    RUtot = EUTOT

                                    NotaRiga = ""
                                    If Eind = 1 Then
                                        NotaRiga = D19
                                    End If
                                    If Eind = 2 Then
                                        NotaRiga = D17
                                    End If

                                    If Eind = 1 Then

                                        RigaAr = GetString2(920668) & NomeDest

                                        If Cumula Then
                                            RigaAr = GetString2(920692) & NomeDest
                                        End If

                                        ' Rf in column 4 still holds the value from the last
                                        ' detail row added, and is empty before any detail row
                                        ' exists.
                                        flexTmp.AddItem(NomeDest & GetString2(11550) & Tempo & GetString2(11550) & GetString2(11550) & RigaAr & GetString2(11550) & Rf & GetString2(11550) _
                                                        & GetString2(11550) & GetString2(11550) & GetString2(11550) & GetString2(11550) & GetString2(11550) _
                                                        & RUtot & GetString2(11550) & RDetr & GetString2(11550) & RImpP & GetString2(11550) & RImp4 & GetString2(11550) _
                                                        & RImp5 & GetString2(11550) & RQntl & GetString2(11550) & RTimp & GetString2(11550) & RImp3 & GetString2(11550) _
                                                        & RFast & GetString2(11550) & D8 & GetString2(11550) & OraTrasp2 & GetString2(11550) & CAP & GetString2(11550) & CANDDEST, -1)
                                        ' For either of these two D11 codes, every cell of the row
                                        ' just added is coloured red; RowCount - 1 is that new
                                        ' row.
                                        If D11 = GetString2(110500) Or D11 = GetString2(94856) Then
                                            For kk = 0 To flexTmp.Cols - 1
                                                flexTmp.CellFore(flexTmp.RowCount - 1, kk, flexTmp.RowCount - 1, kk) = System.Drawing.Color.Red
                                            Next
                                        End If

                                    End If
                                    ' Lines whose code is blank or equals the GetString2(30530)
                                    ' value add no detail row.
                                    If Trim(Mid(RigaAr, 1, 13)) <> Trim(GetString2(30530)) And Trim(Mid(RigaAr, 1, 13)) <> "" Then

                                        ' Rf becomes Field12 rounded to two decimals and formatted
                                        ' with a second pattern, and it is reused by the next
                                        ' header row.
                                        Rf = Fmt.Format(Math.Round(CDbl(Trim(WArr(Eind).Field12)), 2), GetString2(118088))

                                        ' Blanking these fields makes detail rows show only line
                                        ' values. CAP, CANDDEST and Tempo are read again at the
                                        ' next successful seek, but D8 stays empty until the next
                                        ' document lookup, so later header rows of the same
                                        ' document show no D8.
                                        RQntl = ""
                                        RTimp = ""
                                        RUtot = ""
                                        CAP = ""
                                        CANDDEST = ""
                                        D8 = ""
                                        ROrd = ""
                                        RImpP = ""
                                        RDetr = ""
                                        RImp5 = ""
                                        RImp4 = ""
                                        ROAss = ""
                                        RFast = ""
                                        RImp3 = ""
                                        CAP = ""
                                        CANDDEST = ""
                                        Tempo = ""

                                        flexTmp.AddItem(NomeDest & GetString2(11550) & Tempo & GetString2(11550) & WArr(Eind).Field1 & GetString2(11550) _
                                                        & WArr(Eind).Field2 & GetString2(11550) & Rf & GetString2(11550) & WArr(Eind).Field6 & GetString2(11550) _
                                                        & CU & GetString2(11550) & IMPN & GetString2(11550) & ValorePR & GetString2(11550) & EApQ1 & GetString2(11550) _
                                                        & RUtot & GetString2(11550) & RDetr & GetString2(11550) & RImpP & GetString2(11550) & RImp4 & GetString2(11550) _
                                                        & RImp5 & GetString2(11550) & RQntl & GetString2(11550) & RTimp & GetString2(11550) & RImp3 & GetString2(11550) _
                                                        & RFast & GetString2(11550) & D8 & GetString2(11550) & NotaRiga & GetString2(11550) & CAP & GetString2(11550) & CANDDEST, -1)
                                        If D11 = GetString2(110500) Or D11 = GetString2(94856) Then
                                            ' Also moves the grid's current row to the new line
                                            ' before colouring it.
                                            flexTmp.Row = flexTmp.RowCount - 1
                                            For kk = 0 To flexTmp.Cols - 1
                                                flexTmp.CellFore(flexTmp.RowCount - 1, kk, flexTmp.RowCount - 1, kk) = System.Drawing.Color.Red
                                            Next
                                        End If

                                    End If
                                End If
                            Next
                            ' Advances to the next record of the same area; J grows with it, but
                            ' Eind, computed relative to J, still restarts at 1.
                            sx_Skip(1)
                            J = J + 1
                        Loop

                    End If
                End If
            Next

            ' Closes the work areas before printing; nothing below reads from them.
            sx_CloseAll()

            With flexTmp
                ' An empty result still prints, because a single placeholder row is added so the
                ' printer has a row to render.
                If .RowCount = 0 Then
                    .AddItem(GetString2(480), -1)
                End If
            End With

            With SalesOrd

                .PrintSettings.DefaultPageSettings.PaperSize.RawKind = 9

                ' Margins are in hundredths of an inch, so the sides and top are narrow while the
                ' bottom leaves more room for the footer.
                .PageSettings.Margins.Left = 5
                .PageSettings.Margins.Right = 5
                .PageSettings.Margins.Top = 5
                .PageSettings.Margins.Bottom = 25

                .SubTitle = ""
                .SubTitleFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
                TitleText = ""
                ' The default title stays when ActionMode matches none of the four values, and the
                ' chosen text is followed by ActionMode2.
                TitleText = GetString2(920744)
                If ActionMode = GetString2(54278) Then TitleText = GetString2(920744)
                If ActionMode = GetString2(54286) Then TitleText = GetString2(920848)
                If ActionMode = GetString2(50548) Then TitleText = GetString2(920958)
                If ActionMode = GetString2(50566) Then TitleText = GetString2(921038)

                .Title = TitleText & CStr(ActionMode2)

                ' The footer joins values read from the batch's first record at the start of the
                ' method.
                FooterText = Trim(Forname) & GetString2(116032) & DocAcc & GetString2(104250) & DtRGEm & GetString2(59918) & Trim(TempoM) & GetString2(480) & idIVA

                ' The second assignment wins, so the width setting used is the one cast from 1.
                .ColumnWidth = CType(2, DGVPrinterHelper.DGVPrinter.ColumnWidthSetting)
                .ColumnWidth = CType(1, DGVPrinterHelper.DGVPrinter.ColumnWidthSetting)

                .HeaderCellAlignment = StringAlignment.Near
                .Footer = FooterText
                .FooterSpacing = 15
                .PageSettings.Landscape = True
                .TitleFont = New Font(GetString2(26250), 7)
                .FooterFont = New Font(GetString2(26250), 7)
                .PageNumbers = True
                .PageNumberInHeader = False
                .PageNumberAlignment = StringAlignment.Near

                ' PartText is rebuilt from Forname, CalcFOR and NumDoc as the last processed row
                ' left them, replacing whatever the loop set.
                .PartText = ""
                .PartText += GetString2(920612) & Trim(Forname)
                .PartText += GetString2(920636) & Trim(CalcFOR) & GetString2(94130) & NumDoc & GetString2(678)
                .PartText = .PartText & ""

                .PrintDataGridView(flexTmp)

            End With

        End Sub

    End Class
End Namespace
