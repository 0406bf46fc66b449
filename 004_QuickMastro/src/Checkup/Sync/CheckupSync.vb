' Builds summary rows, one for each code, from movement records through the Apollo table API. Each
' public function walks the movement area Setting144 record by record. It splits each record's
' nine numbered lines into signed amount groups and adds those amounts onto a summary row in
' ReportExtraColumnAHArea. ImportResults and ImportDataset key that row by code plus the year text
' and add to ten numeric columns. ComulatoSaldo keys the row by code alone, adds to seven columns
' and also spreads amounts over twelve monthly field groups. The module-level arrays are scratch
' storage shared by all three functions and refilled for each record.
Namespace Checkup.Sync
    Module CheckupSync
        ''' <summary>
        ''' CampiQuantita, CampiCosto and CampiValore hold, in entries 1 to 12, the field names of
        ''' the summary row's twelve monthly column groups. ComulatoSaldo fills them on entry,
        ''' before its record loop needs them, and pairs them with XPerc, MeseCosto and MeseValore
        ''' when reading and writing a row.
        ''' </summary>
        Private CampiQuantita(12) As String
        Private CampiCosto(12) As String
        Private CampiValore(12) As String
        ''' <summary>
        ''' Holds the decoded amount of each line at entries 1 to 9, stored as text and read back
        ''' with Val. ComulatoSaldo also reuses entries 1 to 12 as its monthly quantity buffer once
        ''' a record's line loop has finished, so the line values are overwritten at that point.
        ''' </summary>
        Private XPerc(12) As String
        Private XVal(10) As String
        ''' <summary>
        ''' MeseCosto and MeseValore hold, for months 1 to 12, the values read from the current
        ''' summary row's monthly fields. ComulatoSaldo adds the current record to one month and
        ''' then writes all twelve back.
        ''' </summary>
        Private MeseCosto(12) As String
        Private MeseValore(12) As String
        ''' <summary>
        ''' Holds characters 20–28 of each line field. They are decoded as an amount only when the
        ''' line's marker reads as a non-zero number, and are otherwise kept as raw text that Val
        ''' later reads from its leading digits.
        ''' </summary>
        Private CodImp(12) As String
        Private RigaFlag(12) As String
        Private TipoDi(12) As String
        Private IvaPl(12) As String
        Private CodCadenzato(12) As String

        ''' <summary>
        ''' Walks Setting144 in eight passes, with ApplyMode codes 17 to 20 and then 21 to 24. For
        ''' each qualifying record it adds the signed line amounts to a summary row keyed by code
        ''' and year. The summary table is emptied first, so the rows reflect only this run. Returns
        ''' 0 on a normal end, when ApplyMode leaves mode 3, or when the user cancels at an
        ''' unrecognised marker. Returns -1 when a key is missing from LastIndexThird or a new code
        ''' cannot be named.
        ''' </summary>
        Public Function ImportResults() As Short
            ' These are working copies of the ten numeric columns of the current summary row. Each
            ' is read, increased by this record's totals and written back before the commit.
            Dim fendi_col1, fendi_col2, fendi_col3, fendi_col4, fendi_col5, fendi_col6, fendi_col7, fendi_col8, fendi_col9, fendi_col10 As Decimal
            Dim msg_coda As Object
            Dim fendi_iva, fendi_roma As String
            Dim fendi_coordinate As Object
            Dim fendi_ragsoc As String
            Dim NettoMerceX, t_SpeseIncasso As Decimal
            Dim iq As Integer
            Dim NettoMerce, SpeseIncasso As Decimal
            Dim ben_tot As Integer
            Dim portav As Boolean
            Dim ntotricomp As Integer
            Dim ctipo_det As String
            Dim NetoMerce2 As Decimal
            Dim scod_pag As Object
            Dim IVA_reg As Integer
            Dim ndata_liq As String
            Dim nnum_liq As Object
            Dim ctipo_regi, tipo_regi, clicodice, Lb1 As String
            Dim r As Integer
            Dim t2_cau_SP, t2_Sconto, t2_AL, t_ImponibileAL, t_ImponibileSPED, t_cau_SP, t_AL, t_Sconto, Su_ImponibileAL, ImponibileSPED As Decimal
            Dim ctipo_mov As String
            Dim NetoMerce1 As Decimal
            Dim scod_cadenzato, pagam_reg, nanno, data_formattata, ndata_mov, ndata_reg As String
            Dim PercentPrec0, PercentPrec, ggcorr, nnumero, modo, cal2, z As Integer
            Dim testo_label As String
            Dim increm As Integer
            ' The progress form exists only for this call, and each return path of this function
            ' closes it along with the Apollo areas.
            Dim frmStampeMastriCliente As New ProgressDialogs.ProgressForm()

            ' Order matters here. Each opener leaves an area selected, and the following SetOrder,
            ' Zap and Pack act on that selected area. The summary table is therefore opened and
            ' emptied before the tertiary table is opened and given its tag order.
            Data.BatchRunner.RunOrderedPageBatch("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            Data.BatchRunner.OpenReportExtraColumnAJTable("", True)
            Data.BatchRunner.OpenReportExtraColumnAHTable(Resources2.StringTable.GetString2(70), True)
            ' Zap and Pack empty whichever area OpenReportExtraColumnAHTable left selected, and this happens
            ' before any movement record is read.
            Apollo.ApolloAPI.sx_Zap()
            Apollo.ApolloAPI.sx_Pack()
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

            ' increm picks the block of four mode codes for a pass. A value of 17 gives cal2
            ' values of 17, 18, 19 and 20. At the loop foot increm becomes 21 for a second block
            ' of 21 to 24, and after that block the outer Do is left.
            increm = 17
            frmStampeMastriCliente.labeltop.Text = Resources2.StringTable.GetString2(1178190)
            frmStampeMastriCliente.Text = Resources2.StringTable.GetString2(1178256)
            frmStampeMastriCliente.ProgressBar.Value = 1
            ' The bar starts at 1 of its default Maximum, and the label shows that as a whole
            ' percentage. Str puts a leading space before positive numbers, so the label text
            ' begins with a blank.
            frmStampeMastriCliente.labelfondo.Text = Str(Int(frmStampeMastriCliente.ProgressBar.Value / frmStampeMastriCliente.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            frmStampeMastriCliente.Show()
            frmStampeMastriCliente.Refresh()
            Do
                ' The label text differs only between the first and second block of four passes.
                If increm = 17 Then testo_label = Resources2.StringTable.GetString2(1178330) Else testo_label = Resources2.StringTable.GetString2(1178398)
                For z = 0 To 3
                    cal2 = increm + z
                    modo = 0
                    ' modo is cleared before each call and tested afterwards, so the run relies on
                    ' ApplyMode to change it. A value of 3 stops the whole run at once with result
                    ' 0, and rows already committed stay in the summary.
                    ModeRouting.ModeRouter.ApplyMode(cal2, modo, "")
                    If modo = 3 Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        frmStampeMastriCliente.Close()
                        Return 0
                    End If
                    ' Each pass starts from the top of Setting144 under the tag order. The record
                    ' count taken here is the divisor for the progress percentage.
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                    Apollo.ApolloAPI.sx_GoTop()
                    nnumero = Apollo.ApolloAPI.sx_RecCount()
                    ggcorr = 0
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    Do
                        Dim cq As Boolean
                        Dim Tempo As String = ""
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        ' An empty area reaches Eof before ggcorr is raised, so the percentage
                        ' division never runs with a zero count.
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                        ggcorr = ggcorr + 1
                        ' The bar is refreshed for every record after the first of a pass. On the
                        ' first record it is refreshed only when the stored and last-shown
                        ' percentages differ, and after any earlier refresh they are equal.
                        If ggcorr > 1 Or PercentPrec0 <> PercentPrec Then
                            ' Worked example: with 400 records, record 3 gives Int(3 / 400 * 100)
                            ' = Int(0.75) = 0, which is raised to 1, and record 400 gives 100. The
                            ' two clamps keep the value within 1 to 100, the bar's range once
                            ' Maximum is set.
                            PercentPrec = Int(ggcorr / nnumero * 100)
                            If PercentPrec = 0 Then PercentPrec = 1
                            If PercentPrec > 100 Then PercentPrec = 100
                            frmStampeMastriCliente.ProgressBar.Maximum = 100
                            frmStampeMastriCliente.ProgressBar.Value = PercentPrec
                            frmStampeMastriCliente.labeltop.Text = testo_label
                            frmStampeMastriCliente.labelfondo.Text = Str(Int(frmStampeMastriCliente.ProgressBar.Value / frmStampeMastriCliente.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
                            PercentPrec0 = PercentPrec
                            frmStampeMastriCliente.Show()
                            frmStampeMastriCliente.Refresh()
                        End If
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        ' ndata_reg is cut by position. Characters 1–2, 3–4 and 5–8 are joined
                        ' with the separator string, and characters 5–8 alone become nanno, the
                        ' second half of the summary key. For '15032024' the pieces are '15', '03'
                        ' and '2024', and nanno is '2024'.
                        ndata_reg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134866))
                        ndata_mov = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882))
                        ' Tempo is trimmed, so a blank field becomes the empty string that the
                        ' test before columns 6 to 10 accepts.
                        Tempo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135108)).Trim()
                        data_formattata = Mid(ndata_reg, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(ndata_reg, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(ndata_reg, 5, 4)
                        nanno = Mid(ndata_reg, 5, 4)
                        pagam_reg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135150))
                        ' The header field is fixed-width. Characters 1–7 are the code used in the
                        ' summary key, characters 8–16 are an encoded amount decoded by
                        ' DecodeAmountText and read with Val, and character 17 is a single type
                        ' character.
                        scod_cadenzato = Mid(pagam_reg, 1, 7)
                        Dim bVal As Boolean
                        Dim Lb2 As String
                        NetoMerce1 = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 8, 9)))
                        ctipo_mov = Mid(pagam_reg, 17, 1)
                        ' All per-record totals are zeroed here because they accumulate across the
                        ' nine lines. Without this, a record would carry the previous record's
                        ' amounts into its summary row.
                        ImponibileSPED = 0
                        Su_ImponibileAL = 0
                        t_Sconto = 0
                        t_AL = 0
                        t_cau_SP = 0
                        t_ImponibileSPED = 0
                        t_ImponibileAL = 0
                        t2_Sconto = 0
                        t2_AL = 0
                        t2_cau_SP = 0
                        ' Each record carries nine numbered line slots. Trim(Str(r)) is needed
                        ' because Str prefixes positive numbers with a space, and without the trim
                        ' the field name would read prefix, space, digit.
                        For r = 1 To 9
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                            Lb2 = Resources2.StringTable.GetString2(135162) & Trim(Str(r))
                            XVal(r) = Apollo.ApolloAPI.sx_GetString(Lb2).Trim()
                            Lb1 = Resources2.StringTable.GetString2(134930) & Trim(Str(r))
                            ' The line field is fixed-width: characters 1–7 are a code, 8–16 an
                            ' encoded amount, and 17–19, 20–28, 29 and 30 are separate sub-fields.
                            pagam_reg = Apollo.ApolloAPI.sx_GetString(Lb1)
                            CodCadenzato(r) = Mid(pagam_reg, 1, 7)
                            XPerc(r) = Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 8, 9))
                            IvaPl(r) = Mid(pagam_reg, 17, 3)
                            TipoDi(r) = Mid(pagam_reg, 29, 1)
                            RigaFlag(r) = Mid(pagam_reg, 30, 1)
                            If Val(XVal(r)) = 0 Then
                                CodImp(r) = Mid(pagam_reg, 20, 9)
                            Else
                                CodImp(r) = Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 20, 9))
                            End If
                            ' The key and registry type belong to the record, not the line, so
                            ' each of the nine iterations reads the same values. cq becomes False
                            ' when the normalised key reads as a negative number, and that keeps
                            ' the record out of every total and out of the summary.
                            clicodice = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                            tipo_regi = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132866))
                            ctipo_regi = UCase(Mid(tipo_regi, 1, 2))
                            cq = True
                            If Val(Formatting.AmountFormatter.NormalizeTextSafe(clicodice)) < 0 Then cq = False
                            ' The key must exist in LastIndexThird. A miss aborts the whole run
                            ' with -1 after closing all areas, and any rows already committed stay
                            ' in the summary.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                            If Not Apollo.ApolloAPI.sx_Seek(clicodice) Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                frmStampeMastriCliente.Close()
                                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1178462) & clicodice & Resources2.StringTable.GetString2(1178582), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(53912))
                                Return -1
                            End If
                            ' These fields come from LastIndexThird's matched entry. CInt rounds
                            ' IVA_reg to even on a tie, so 2.5 becomes 2. Only the upper-cased
                            ' first character of ndata_liq is kept for the qualification test.
                            nnum_liq = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900))
                            pagam_reg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134958))
                            ndata_liq = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134916))
                            IVA_reg = CInt(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(134974)))
                            ndata_liq = UCase(Mid(ndata_liq, 1, 1))
                            scod_pag = Mid(pagam_reg, 1, 7)
                            NetoMerce2 = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 8, 9)))
                            ctipo_det = Mid(pagam_reg, 17, 1)
                            ntotricomp = SessionState.AppState.HeaderRowHeight
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                            ' portav chooses the sign. An IVA_reg of 2 to 5 sets bVal and makes
                            ' the sign positive only for one type character. An IVA_reg of 1 or 6
                            ' to 9 does the same with another character; And binds tighter than
                            ' Or, so that test reads 1 Or (6 to 9). Any other IVA_reg, such as 0
                            ' or 10, leaves portav True and bVal False.
                            portav = True
                            bVal = False
                            If IVA_reg >= 2 And IVA_reg <= 5 Then
                                bVal = True
                                If ctipo_det = Resources2.StringTable.GetString2(64) Then portav = True Else portav = False
                            End If
                            If IVA_reg = 1 Or IVA_reg >= 6 And IVA_reg <= 9 Then
                                If ctipo_det = Resources2.StringTable.GetString2(46) Then portav = True Else portav = False
                            End If
                            ' Because And binds tighter than Or, bVal restricts only the third
                            ' comparison. The first two ndata_liq values qualify for any IVA_reg,
                            ' the third only when IVA_reg is 2 to 5, and all three also need cq.
                            If (ndata_liq = Resources2.StringTable.GetString2(360) Or ndata_liq = Resources2.StringTable.GetString2(480) Or ndata_liq = Resources2.StringTable.GetString2(100) And bVal) And cq Then
                                ' ben_tot is +1 or -1, so a record of the opposite type subtracts
                                ' its amounts from the totals instead of adding them.
                                If portav Then ben_tot = 1 Else ben_tot = -1
                                SpeseIncasso = 0
                                NettoMerce = NettoMerce * ben_tot
                                ' Lines fall into two groups. The first group has a marker
                                ' starting with one particular character, a marker reading as a
                                ' positive number, or an empty marker; XVal is trimmed, so only an
                                ' empty marker pads to six spaces. Within it, a marker whose first
                                ' four characters match a given string puts its amount into
                                ' ImponibileSPED. Any other first-group marker adds its amount to
                                ' Su_ImponibileAL and its characters 20–28 value to
                                ' ImponibileSPED.
                                If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(342) Or Val(XVal(r)) > 0 Or Mid(XVal(r) & Space(6), 1, 6) = Space(6) Then
                                    If Mid(XVal(r) & Space(6), 1, 4) = Resources2.StringTable.GetString2(1178644) Then
                                        ImponibileSPED = ImponibileSPED + Val(XPerc(r)) * ben_tot
                                    Else
                                        Su_ImponibileAL = Su_ImponibileAL + Val(XPerc(r)) * ben_tot
                                        SpeseIncasso = Val(XPerc(r)) * ben_tot
                                        ImponibileSPED = ImponibileSPED + Val(CodImp(r)) * ben_tot
                                    End If
                                Else
                                    ' The second group sorts the signed amount by the marker's
                                    ' first character into t_AL, t_Sconto or t_cau_SP, and iq
                                    ' records whether any of them matched. Worked example: with
                                    ' ben_tot -1, XPerc 12.50 and a marker starting with the t_AL
                                    ' character, SpeseIncasso is -12.50 and t_AL falls by 12.50.
                                    SpeseIncasso = Val(XPerc(r)) * ben_tot
                                    iq = 0
                                    If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(360) Then
                                        t_AL = t_AL + SpeseIncasso
                                        iq = 1
                                    End If
                                    If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Then
                                        t_Sconto = t_Sconto + SpeseIncasso
                                        iq = 1
                                    End If
                                    If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(70) Then
                                        t_cau_SP = t_cau_SP + SpeseIncasso
                                        iq = 1
                                    End If
                                    ' An unrecognised marker is listed in the checkup grid and
                                    ' shown to the user. OK skips only this line and carries on.
                                    ' Cancel closes everything and returns 0, and rows already
                                    ' committed stay in the summary.
                                    If iq = 0 Then
                                        My.Forms.frmCheckup.FlexGrid.AddItem(Resources2.StringTable.GetString2(386254) & XVal(r) & Resources2.StringTable.GetString2(386988) & clicodice, -1)
                                        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(386254) & XVal(r) & Resources2.StringTable.GetString2(386988) & clicodice, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            frmStampeMastriCliente.Close()
                                            Return 0
                                        End If
                                    End If
                                End If
                                ' On a record with the negative sign, the same line is counted a
                                ' second time into the t_ and t2_ totals with ben_tot forced to
                                ' +1, so those totals hold the amount without the sign. A
                                ' first-group line with XPerc 10 thus adds -10 to Su_ImponibileAL
                                ' and +10 to t_ImponibileAL. ben_tot is recomputed at the top of
                                ' the next qualifying line, so forcing it here does not affect
                                ' later lines.
                                If Not portav Then
                                    ben_tot = 1
                                    t_SpeseIncasso = 0
                                    NettoMerceX = NettoMerceX * ben_tot
                                    If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(342) Or Val(XVal(r)) > 0 Or Mid(XVal(r) & Space(6), 1, 6) = Space(6) Then
                                        If Mid(XVal(r) & Space(6), 1, 4) = Resources2.StringTable.GetString2(1178644) Then
                                            t_ImponibileSPED = t_ImponibileSPED + Val(XPerc(r)) * ben_tot
                                        Else
                                            t_ImponibileAL = t_ImponibileAL + Val(XPerc(r)) * ben_tot
                                            t_SpeseIncasso = Val(XPerc(r)) * ben_tot
                                            t_ImponibileSPED = t_ImponibileSPED + Val(CodImp(r)) * ben_tot
                                        End If
                                    Else
                                        t_SpeseIncasso = Val(XPerc(r)) * ben_tot
                                        iq = 0
                                        If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(360) Then
                                            t2_AL = t2_AL + t_SpeseIncasso
                                            iq = 1
                                        End If
                                        If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Then
                                            t2_Sconto = t2_Sconto + t_SpeseIncasso
                                            iq = 1
                                        End If
                                        If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(70) Then
                                            t2_cau_SP = t2_cau_SP + t_SpeseIncasso
                                            iq = 1
                                        End If
                                        ' The same marker is reported here a second time, so on a
                                        ' negative-sign record an unrecognised marker produces two
                                        ' grid rows and two prompts.
                                        If iq = 0 Then
                                            My.Forms.frmCheckup.FlexGrid.AddItem(Resources2.StringTable.GetString2(386254) & XVal(r) & Resources2.StringTable.GetString2(386988) & clicodice, -1)
                                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(386254) & XVal(r) & Resources2.StringTable.GetString2(386988) & clicodice, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                                Apollo.ApolloAPI.sx_CloseAll()
                                                frmStampeMastriCliente.Close()
                                                Return 0
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next r
                        ' The qualification test is repeated after the line loop, using the values
                        ' from the ninth iteration. These equal every iteration's values because
                        ' they come from the record and its single looked-up entry.
                        If (ndata_liq = Resources2.StringTable.GetString2(360) Or ndata_liq = Resources2.StringTable.GetString2(480) Or ndata_liq = Resources2.StringTable.GetString2(100) And bVal) And cq Then
                            ' The summary row is sought under a separate tag by code followed by
                            ' year, so one code gets one row per year. A miss appends and names a
                            ' new row, and a hit reuses the row found.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(46454)))
                            If Not Apollo.ApolloAPI.sx_Seek(scod_cadenzato & nanno) Then
                                ' How a new row is named depends on cal2. Above 16, the code is
                                ' first sought in ReportExtraColumnAJArea for the name and fiscal
                                ' fields. Otherwise only ReportTertiaryTableArea is consulted.
                                If cal2 > 16 Then
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAJArea)
                                    If Apollo.ApolloAPI.sx_Seek(scod_cadenzato) = 0 Then
                                        ' Here it is a miss in SecondaryArea that brings up the
                                        ' prompt. OK takes the name and coordinate from
                                        ' ReportTertiaryTableArea with blank fiscal fields, and Cancel
                                        ' ends the run with -1.
                                        If QuickMastro.MsgBoxOverrides.MsgBox((Resources2.StringTable.GetString2(1178656) & scod_cadenzato & Resources2.StringTable.GetString2(1178820)) + msg_coda, MsgBoxStyle.OkCancel, "") = MsgBoxResult.Cancel Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            frmStampeMastriCliente.Close()
                                            Return -1
                                        End If
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Seek(scod_cadenzato)
                                        fendi_ragsoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                        fendi_coordinate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                                        ' The two fiscal fields are filled with blanks of their
                                        ' fixed widths, 11 and 16 characters, when the name comes
                                        ' from ReportTertiaryTableArea.
                                        fendi_roma = Space(11)
                                        fendi_iva = Space(16)
                                    Else
                                        ' With a hit, the name and both fiscal fields come from
                                        ' SecondaryArea's current record, and the coordinate comes
                                        ' from ReportTertiaryTableArea.
                                        fendi_ragsoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548))
                                        fendi_roma = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592))
                                        fendi_iva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600))
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Seek(scod_cadenzato)
                                        fendi_coordinate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                                    End If
                                Else
                                    ' In this branch ReportTertiaryTableArea alone supplies the
                                    ' name and coordinate, with blank fiscal fields. If the code
                                    ' is missing there, a warning is shown and the run ends with
                                    ' -1.
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                    If Apollo.ApolloAPI.sx_Seek(scod_cadenzato) <> 0 Then
                                        fendi_ragsoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                        fendi_coordinate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                                        fendi_roma = Space(11)
                                        fendi_iva = Space(16)
                                    Else
                                        QuickMastro.MsgBoxOverrides.MsgBox((Resources2.StringTable.GetString2(1178656) & scod_cadenzato & Resources2.StringTable.GetString2(1178820)) + msg_coda, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        frmStampeMastriCliente.Close()
                                        Return -1
                                    End If
                                End If
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                                ' sx_AppendBlank leaves the new row current. The Replace calls
                                ' fill its key and text fields, each value converted to bytes
                                ' first, and the column reads below start from its blank numeric
                                ' fields.
                                Apollo.ApolloAPI.sx_AppendBlank()
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94358), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(scod_cadenzato))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1178864), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_coordinate))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(700890), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_ragsoc))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1178886), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_iva))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(153898), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_roma))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1178910), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(nanno))
                            End If
                            ' Whether found or appended, the current summary row is now the one
                            ' for this code and year. Its ten columns are read, increased and
                            ' written back, so repeated records with the same key accumulate; for
                            ' example, t_AL values of 5 and 7 on two records leave column 1 at 12.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                            fendi_col1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1178934))
                            fendi_col2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1178956))
                            fendi_col3 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1178978))
                            fendi_col4 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179002))
                            fendi_col5 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179024))
                            fendi_col6 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179048))
                            fendi_col7 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179070))
                            fendi_col8 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179092))
                            fendi_col9 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179116))
                            fendi_col10 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179138))
                            ' Columns 1 to 4 take the signed totals from the first count, and
                            ' column 5 is written back with its value unchanged.
                            fendi_col1 = fendi_col1 + t_AL
                            fendi_col2 = fendi_col2 + Su_ImponibileAL
                            fendi_col3 = fendi_col3 + ImponibileSPED
                            fendi_col4 = fendi_col4 + t_cau_SP
                            fendi_col5 = fendi_col5 + 0
                            ' Columns 6 to 9 take the unsigned second-count totals only when Tempo
                            ' is empty or reads lower than the number formed by a fixed prefix
                            ' followed by ClientNote. Val reads only the leading digits of each
                            ' side. Column 10 is written back unchanged.
                            If Tempo = "" Or Val(Tempo) < Val(Resources2.StringTable.GetString2(59736) & SessionState.AppState.ClientNote) Then
                                fendi_col6 = fendi_col6 + t2_AL
                                fendi_col7 = fendi_col7 + t_ImponibileAL
                                fendi_col8 = fendi_col8 + t_ImponibileSPED
                                fendi_col9 = fendi_col9 + t2_cau_SP
                                fendi_col10 = fendi_col10 + 0
                            End If
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1178934), fendi_col1)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1178956), fendi_col2)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1178978), fendi_col3)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179002), fendi_col4)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179024), fendi_col5)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179048), fendi_col6)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179070), fendi_col7)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179092), fendi_col8)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179116), fendi_col9)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179138), fendi_col10)
                            ' The commit saves the updated row before the selection moves back to
                            ' Setting144 for the next record.
                            Apollo.ApolloAPI.sx_Commit()
                        End If
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        ' Skip moves to the next record, and the Eof test at the top of the loop
                        ' ends the pass.
                        Apollo.ApolloAPI.sx_Skip(1)
                    Loop
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    ' Setting144 is closed after each pass and is selected again at the start of
                    ' the next pass, after ApplyMode.
                    Apollo.ApolloAPI.sx_Close()
                Next z
                If increm = 17 Then increm = 21 Else Exit Do
            Loop
            ' On a normal end, the summary, ReportTertiaryTableArea and SecondaryArea are closed one by
            ' one before CloseAll and the progress form is closed.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAJArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_CloseAll()
            frmStampeMastriCliente.Close()
            Return 0
        End Function

        ''' <summary>
        ''' Builds a balance per code in ReportExtraColumnAHArea from every record of the passes
        ''' with ApplyMode codes 16 to 19 and then 21 to 24. It adds signed line amounts to seven
        ''' running columns and to the month slot taken from the record's date text. It applies no
        ''' qualification test: each record on each pass is counted, and column 7 grows by one per
        ''' record. Returns 0 on a normal end, on mode 3 or when the user cancels at an unknown
        ''' marker, and -1 when a new code cannot be named.
        ''' </summary>
        Public Function ComulatoSaldo() As Short
            ' The 36 monthly field names are loaded from the string table on each call into
            ' entries 1 to 12 of the three arrays. The record loop reads and writes the monthly
            ' fields by these names.
            CampiCosto(1) = Resources2.StringTable.GetString2(1179162)
            CampiCosto(2) = Resources2.StringTable.GetString2(1179178)
            CampiCosto(3) = Resources2.StringTable.GetString2(1179194)
            CampiCosto(4) = Resources2.StringTable.GetString2(1179210)
            CampiCosto(5) = Resources2.StringTable.GetString2(1179226)
            CampiCosto(6) = Resources2.StringTable.GetString2(1179242)
            CampiCosto(7) = Resources2.StringTable.GetString2(1179258)
            CampiCosto(8) = Resources2.StringTable.GetString2(1179274)
            CampiCosto(9) = Resources2.StringTable.GetString2(1179290)
            CampiCosto(10) = Resources2.StringTable.GetString2(1179306)
            CampiCosto(11) = Resources2.StringTable.GetString2(1179322)
            CampiCosto(12) = Resources2.StringTable.GetString2(1179338)
            CampiQuantita(1) = Resources2.StringTable.GetString2(700912)
            CampiQuantita(2) = Resources2.StringTable.GetString2(700928)
            CampiQuantita(3) = Resources2.StringTable.GetString2(700944)
            CampiQuantita(4) = Resources2.StringTable.GetString2(700960)
            CampiQuantita(5) = Resources2.StringTable.GetString2(700976)
            CampiQuantita(6) = Resources2.StringTable.GetString2(700992)
            CampiQuantita(7) = Resources2.StringTable.GetString2(701008)
            CampiQuantita(8) = Resources2.StringTable.GetString2(701024)
            CampiQuantita(9) = Resources2.StringTable.GetString2(701040)
            CampiQuantita(10) = Resources2.StringTable.GetString2(701056)
            CampiQuantita(11) = Resources2.StringTable.GetString2(701072)
            CampiQuantita(12) = Resources2.StringTable.GetString2(701088)
            CampiValore(1) = Resources2.StringTable.GetString2(1179354)
            CampiValore(2) = Resources2.StringTable.GetString2(1179370)
            CampiValore(3) = Resources2.StringTable.GetString2(1179386)
            CampiValore(4) = Resources2.StringTable.GetString2(1179402)
            CampiValore(5) = Resources2.StringTable.GetString2(1179418)
            CampiValore(6) = Resources2.StringTable.GetString2(1179434)
            CampiValore(7) = Resources2.StringTable.GetString2(1179450)
            CampiValore(8) = Resources2.StringTable.GetString2(1179466)
            CampiValore(9) = Resources2.StringTable.GetString2(1179482)
            CampiValore(10) = Resources2.StringTable.GetString2(1179498)
            CampiValore(11) = Resources2.StringTable.GetString2(1179514)
            CampiValore(12) = Resources2.StringTable.GetString2(1179530)
            Dim mymese, i As Integer
            Dim fendi_col1, fendi_col2, fendi_col3, fendi_col4, fendi_col5, fendi_col6, fendi_col7 As Decimal
            Dim fendi_iva, fendi_roma, fendi_ragsoc As String
            Dim clicodice As String = Nothing
            Dim iq As Integer
            Dim SpeseIncasso As Decimal
            Dim ben_tot As Integer
            Dim Lb1 As String
            Dim r As Integer
            Dim ctipo_det, pagam_testa As String
            Dim t_cau_SP, t_AL, t_Sconto, Su_ImponibileAL, ImponibileSPED As Decimal
            Dim ctipo_mov As String
            Dim NetoMerce1 As Decimal
            Dim scod_cadenzato, pagam_reg, data_formattata, ndata_mov, ndata_reg As String
            Dim PercentPrec0, PercentPrec, ggcorr, nnumero, modo, cal2, z As Integer
            Dim testo_label As String
            Dim increm As Integer
            Dim frmStampeMastriCliente As New ProgressDialogs.ProgressForm()

            ' Only the summary and tertiary tables are opened here, and the summary is emptied
            ' before any record is read, so each run starts from no rows.
            Data.BatchRunner.RunOrderedPageBatch("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            Data.BatchRunner.OpenReportExtraColumnAHTable(Resources2.StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_Zap()
            Apollo.ApolloAPI.sx_Pack()
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

            ' increm 16 gives a first block of mode codes 16 to 19. The second block is 21 to 24,
            ' so code 20 is not visited by this function.
            increm = 16
            frmStampeMastriCliente.labeltop.Text = Resources2.StringTable.GetString2(1178190)
            frmStampeMastriCliente.Text = Resources2.StringTable.GetString2(1179546)
            frmStampeMastriCliente.ProgressBar.Value = 1
            frmStampeMastriCliente.labelfondo.Text = Str(Int(frmStampeMastriCliente.ProgressBar.Value / frmStampeMastriCliente.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            frmStampeMastriCliente.Show()
            frmStampeMastriCliente.Refresh()
            Do
                If increm = 16 Then testo_label = Resources2.StringTable.GetString2(1179604) Else testo_label = Resources2.StringTable.GetString2(1179682)
                For z = 0 To 3
                    cal2 = increm + z
                    modo = 0
                    ModeRouting.ModeRouter.ApplyMode(cal2, modo, "")
                    If modo = 3 Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        frmStampeMastriCliente.Close()
                        Return 0
                    End If
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                    Apollo.ApolloAPI.sx_GoTop()
                    nnumero = Apollo.ApolloAPI.sx_RecCount()
                    ggcorr = 0
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    Do While Not Apollo.ApolloAPI.sx_Eof()
                        ' The progress percentage is computed as in ImportResults: the whole
                        ' percent of records done in the current pass, clamped to 1 through 100.
                        ggcorr = ggcorr + 1
                        If ggcorr > 1 Or PercentPrec0 <> PercentPrec Then
                            PercentPrec = Int(ggcorr / nnumero * 100)
                            If PercentPrec = 0 Then PercentPrec = 1
                            If PercentPrec > 100 Then PercentPrec = 100
                            frmStampeMastriCliente.ProgressBar.Maximum = 100
                            frmStampeMastriCliente.ProgressBar.Value = PercentPrec
                            frmStampeMastriCliente.labeltop.Text = testo_label
                            frmStampeMastriCliente.labelfondo.Text = Str(Int(frmStampeMastriCliente.ProgressBar.Value / frmStampeMastriCliente.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
                            PercentPrec0 = PercentPrec
                            frmStampeMastriCliente.Show()
                            frmStampeMastriCliente.Refresh()
                        End If
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        ndata_reg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134866))
                        ndata_mov = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882))
                        data_formattata = Mid(ndata_reg, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(ndata_reg, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(ndata_reg, 5, 4)
                        pagam_reg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135150))
                        scod_cadenzato = Mid(pagam_reg, 1, 7)
                        Dim Lb2 As String
                        NetoMerce1 = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 8, 9)))
                        ctipo_mov = Mid(pagam_reg, 17, 1)
                        ImponibileSPED = 0
                        Su_ImponibileAL = 0
                        t_Sconto = 0
                        t_AL = 0
                        t_cau_SP = 0
                        ' pagam_testa re-reads the header field. Padding it with 17 spaces makes
                        ' sure character 17 exists, so a short field yields a space rather than an
                        ' empty string for the sign test.
                        pagam_testa = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135150))
                        ctipo_det = Mid(pagam_testa & Space(17), 17, 1)
                        For r = 1 To 9
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                            Lb2 = Resources2.StringTable.GetString2(135162) & Trim(Str(r))
                            XVal(r) = Apollo.ApolloAPI.sx_GetString(Lb2).Trim()
                            Lb1 = Resources2.StringTable.GetString2(134930) & Trim(Str(r))
                            pagam_reg = Apollo.ApolloAPI.sx_GetString(Lb1)
                            CodCadenzato(r) = Mid(pagam_reg, 1, 7)
                            XPerc(r) = Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 8, 9))
                            IvaPl(r) = Mid(pagam_reg, 17, 3)
                            TipoDi(r) = Mid(pagam_reg, 29, 1)
                            RigaFlag(r) = Mid(pagam_reg, 30, 1)
                            If Val(XVal(r)) = 0 Then
                                CodImp(r) = Mid(pagam_reg, 20, 9)
                            Else
                                CodImp(r) = Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 20, 9))
                            End If
                            ' The sign rule depends on the pass. Codes 16 and 21 to 24 negate the
                            ' amounts when the type character equals one string, and codes 17 to
                            ' 19 when it equals another. ctipo_det comes from the header, so
                            ' ben_tot is the same for all nine lines of a record.
                            If cal2 >= 21 Or cal2 = 16 Then
                                If ctipo_det = Resources2.StringTable.GetString2(46) Then ben_tot = -1 Else ben_tot = 1
                            Else
                                If ctipo_det = Resources2.StringTable.GetString2(64) Then ben_tot = -1 Else ben_tot = 1
                            End If
                            ' Each line's amount goes into Su_ImponibileAL whatever its marker,
                            ' unlike ImportResults, where only first-group lines feed that total.
                            Su_ImponibileAL = Su_ImponibileAL + Val(XPerc(r)) * ben_tot
                            SpeseIncasso = Val(XPerc(r)) * ben_tot
                            ' NetoMerce1 is multiplied once per line, nine times per record. With
                            ' ben_tot +1 it stays as decoded; with -1 it ends negated, since nine
                            ' sign changes are an odd number. A header amount of 40 thus
                            ' contributes -40 on a negated record.
                            NetoMerce1 = NetoMerce1 * ben_tot
                            ' Here the first group adds only the characters 20–28 value to
                            ' ImponibileSPED, with no separate four-character case. Other markers
                            ' are sorted by first character into t_AL, t_Sconto or t_cau_SP as in
                            ' ImportResults.
                            If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(342) Or Val(XVal(r)) > 0 Or Mid(XVal(r) & Space(6), 1, 6) = Space(6) Then
                                ImponibileSPED = ImponibileSPED + Val(CodImp(r)) * ben_tot
                            Else
                                iq = 0
                                If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(360) Then
                                    t_AL = t_AL + SpeseIncasso
                                    iq = 1
                                End If
                                If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Then
                                    t_Sconto = t_Sconto + SpeseIncasso
                                    iq = 1
                                End If
                                If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(70) Then
                                    t_cau_SP = t_cau_SP + SpeseIncasso
                                    iq = 1
                                End If
                                ' For an unrecognised marker, OK carries on without adding the
                                ' line to any of the three letter totals, though its amount is
                                ' already in Su_ImponibileAL. Cancel closes everything and returns
                                ' 0.
                                If iq = 0 Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(386254) & XVal(r) & Resources2.StringTable.GetString2(386988) & clicodice, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        frmStampeMastriCliente.Close()
                                        Return 0
                                    End If
                                End If
                            End If
                        Next r
                        ' The summary row is sought by code alone, so all years of a code share
                        ' one row. sx_Found reports the outcome of the seek just made.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                        Apollo.ApolloAPI.sx_Seek(scod_cadenzato)
                        If Not Apollo.ApolloAPI.sx_Found() Then
                            ' On the first pass (increm 16), a code must exist in ReportTertiaryTableArea
                            ' or the run stops with -1. On the second pass, a code missing from
                            ' SecondaryArea is offered to the user, and OK falls back to the
                            ' ReportTertiaryTableArea name with blank fiscal fields.
                            If increm > 16 Then
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAJArea)
                                If Apollo.ApolloAPI.sx_Seek(scod_cadenzato) = 0 Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1178656) & scod_cadenzato & Resources2.StringTable.GetString2(1178820) & clicodice, MsgBoxStyle.OkCancel, "") = MsgBoxResult.Cancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        frmStampeMastriCliente.Close()
                                        Return -1
                                    End If
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                    Apollo.ApolloAPI.sx_Seek(scod_cadenzato)
                                    fendi_ragsoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                    fendi_roma = Space(11)
                                    fendi_iva = Space(16)
                                Else
                                    fendi_ragsoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548))
                                    fendi_roma = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592))
                                    fendi_iva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600))
                                End If
                            Else
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                If Apollo.ApolloAPI.sx_Seek(scod_cadenzato) <> 0 Then
                                    fendi_ragsoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                    fendi_roma = Space(11)
                                    fendi_iva = Space(16)
                                Else
                                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1178656) & scod_cadenzato & Resources2.StringTable.GetString2(1178820) & clicodice, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    frmStampeMastriCliente.Close()
                                    Return -1
                                End If
                            End If
                            ' A new row gets the code, the name and the two fiscal fields. No
                            ' coordinate or year is written here.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                            Apollo.ApolloAPI.sx_AppendBlank()
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94358), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(scod_cadenzato))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(700890), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_ragsoc))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1178886), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_iva))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(153898), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_roma))
                        End If
                        ' The seven columns and the 36 monthly fields of the current row are all
                        ' read before any of them is changed.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                        fendi_col1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179756))
                        fendi_col2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179778))
                        fendi_col3 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179800))
                        fendi_col4 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179820))
                        fendi_col5 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179844))
                        fendi_col6 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(700866))
                        fendi_col7 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179868))
                        ' XPerc entries 1 to 12 are overwritten here with the monthly quantities.
                        ' Its line values are no longer needed because the line loop for this
                        ' record has finished.
                        For i = 1 To 12
                            MeseValore(i) = Apollo.ApolloAPI.sx_GetDouble(CampiValore(i))  'valori
                            MeseCosto(i) = Apollo.ApolloAPI.sx_GetDouble(CampiCosto(i))  'costo
                            XPerc(i) = Apollo.ApolloAPI.sx_GetDouble(CampiQuantita(i))  'Q.ta'
                        Next
                        ' The month slot is the two characters at position 4 of data_formattata.
                        ' That is the middle pair of ndata_reg only when the separator is one
                        ' character long: with separator s and ndata_reg '15032024', the text is
                        ' '15s03s2024' and slot 3 is updated. The arrays run 0 to 12, so a value
                        ' above 12 raises an index error, and only slots 1 to 12 are written back.
                        mymese = CInt(Val(Mid(data_formattata, 4, 2)))
                        MeseValore(mymese) = MeseValore(mymese) + NetoMerce1
                        MeseCosto(mymese) = MeseCosto(mymese) + ImponibileSPED
                        XPerc(mymese) = XPerc(mymese) + Su_ImponibileAL
                        ' Column mapping: column 4 takes the header amount, 5 ImponibileSPED, 6
                        ' Su_ImponibileAL, 3 t_Sconto, 1 t_cau_SP and 2 t_AL. Column 7 counts the
                        ' records added to this row.
                        fendi_col4 = fendi_col4 + NetoMerce1
                        fendi_col5 = fendi_col5 + ImponibileSPED
                        fendi_col6 = fendi_col6 + Su_ImponibileAL
                        fendi_col3 = fendi_col3 + t_Sconto
                        fendi_col1 = fendi_col1 + t_cau_SP
                        fendi_col2 = fendi_col2 + t_AL
                        fendi_col7 = fendi_col7 + 1
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179756), fendi_col1)
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179778), fendi_col2)
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179800), fendi_col3)
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179820), fendi_col4)
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179844), fendi_col5)
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(700866), fendi_col6)
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179868), fendi_col7)
                        ' The seven columns are committed first. The monthly loop then writes and
                        ' commits each month's three fields in turn, so all twelve months are
                        ' rewritten even when only one changed.
                        Apollo.ApolloAPI.sx_Commit()
                        For i = 1 To 12
                            Apollo.ApolloAPI.sx_PutDouble(CampiValore(i), MeseValore(i))
                            Apollo.ApolloAPI.sx_PutDouble(CampiQuantita(i), XPerc(i))
                            Apollo.ApolloAPI.sx_PutDouble(CampiCosto(i), MeseCosto(i))
                            Apollo.ApolloAPI.sx_Commit()
                        Next
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_Skip(1)
                        ' The Eof test after Skip ends the loop once the last record has been
                        ' passed.
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    Loop
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_Close()
                Next z
                If increm = 16 Then increm = 21 Else Exit Do
            Loop
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAJArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_CloseAll()
            frmStampeMastriCliente.Close()
            Return 0
        End Function

        ''' <summary>
        ''' Adds the movements from the four files for codes 17 to 20 onto the summary rows in
        ''' ReportExtraColumnAHArea. A record counts only when its movement date lies in the range
        ''' ending at a and its year's last two digits are not above ClientNote. Instead of
        ''' ApplyMode, it opens each movement file into Setting144 itself, and it opens the lookup
        ''' file for the following year into LastIndexThird. The summary is not emptied. Returns 0
        ''' normally, when a file is missing or when the user cancels, and -1 when a key or code
        ''' cannot be found.
        ''' </summary>
        Public Function ImportDataset(a As String) As Short
            Dim msg_coda As String = Nothing
            Dim NettoMerceX As Decimal = 0
            Dim NettoMerce As Decimal = 0
            Dim ndata_liq As String = Nothing
            Dim PercentPrec0 As Integer = 0
            Dim PercentPrec As Integer = 0
            Dim prefisso_file As String = Nothing
            Data.BatchRunner.RunOrderedPageBatch("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            Dim fendi_col1, fendi_col2, fendi_col3, fendi_col4, fendi_col5, fendi_col6, fendi_col7, fendi_col8, fendi_col9, fendi_col10 As Decimal
            Dim fendi_iva, fendi_roma, fendi_coordinate, fendi_ragsoc As String
            Dim t_SpeseIncasso As Decimal
            Dim iq As Integer
            Dim SpeseIncasso, ben_tot As Decimal
            Dim portav As Boolean
            Dim ntotricomp As Integer
            Dim ctipo_det As String
            Dim NetoMerce2 As Decimal
            Dim scod_pag As String
            Dim IVA_reg As Integer
            Dim nnum_liq, ctipo_regi, tipo_regi, clicodice, Lb1 As String
            Dim r, esito_data As Integer
            Dim data_mov, data_fine, data_inizio As String
            Dim t2_cau_SP, t2_AL, t2_Sconto, t_ImponibileAL, t_ImponibileSPED, t_cau_SP, t_AL, t_Sconto, Su_ImponibileAL, ImponibileSPED As Decimal
            Dim ctipo_mov As String
            Dim NetoMerce1 As Decimal
            Dim scod_cadenzato, pagam_reg, nanno, data_formattata, ndata_mov, ndata_reg As String
            Dim ggcorr, nnumero, cal2, z As Integer
            Dim testo_label As String
            Dim increm As Integer
            Dim cq As Boolean
            ' anno_succ is ClientNote read as a number plus one, formatted with a string-table
            ' format; with ClientNote '24' the number is 25. It names both the lookup file and
            ' each movement file, and it ends data_inizio.
            Dim anno_succ As String = (Val(SessionState.AppState.ClientNote) + 1).ToString(Resources2.StringTable.GetString2(498))
            ' percorso_data joins the client code, the region, the trimmed spacer, the notes text,
            ' anno_succ and a fixed suffix. Dir with FileAttribute.Normal returns an empty string
            ' when no matching file exists.
            Dim percorso_data As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty) & SessionState.AppState.ReportNotesText & anno_succ & Resources2.StringTable.GetString2(90252)
            Dim Tempo As String
            Dim frmStampeMastriCliente As ProgressDialogs.ProgressForm
            Dim percorso_file, Lb2 As String
            Dim bVal As Boolean
            ' If the lookup file is absent, the user is told and the function returns 0 before any
            ' progress form is created.
            If Dir(percorso_data, FileAttribute.Normal) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1179892) & anno_succ & Resources2.StringTable.GetString2(1179990) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1180142) & anno_succ, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                ImportDataset = 0
                Apollo.ApolloAPI.sx_CloseAll()
            Else
                Do
                    ' sx_Use returns a non-zero area handle on success, and the handle is stored
                    ' in LastIndexThird for the key lookups. Or-ing OkCancel with YesNo gives the
                    ' RetryCancel value (1 + 4 = 5), so any answer but Cancel tries the open
                    ' again.
                    Data.BatchRunner.LastIndexThird = Apollo.ApolloAPI.sx_Use(percorso_data, Resources2.StringTable.GetString2(1180200), 2, 3)
                    If Data.BatchRunner.LastIndexThird <> 0 Then Exit Do
                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & percorso_data, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        ImportDataset = 0
                        Exit Function
                    End If
                Loop
                ' The tag order and top position are set on the newly opened lookup area while it
                ' is still selected, before the other tables are opened.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                Apollo.ApolloAPI.sx_GoTop()
                frmStampeMastriCliente = New ProgressDialogs.ProgressForm()
                ' No Zap follows this opener, so the summary keeps its existing rows and this
                ' run's amounts are added onto them.
                Data.BatchRunner.OpenReportExtraColumnAHTable(Resources2.StringTable.GetString2(70), True)
                Data.BatchRunner.OpenReportTertiaryTable("", True)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                increm = 17
                frmStampeMastriCliente.labeltop.Text = Resources2.StringTable.GetString2(1178190)
                frmStampeMastriCliente.Text = Resources2.StringTable.GetString2(1178256)
                frmStampeMastriCliente.ProgressBar.Value = 1
                frmStampeMastriCliente.labelfondo.Text = Str(Int(frmStampeMastriCliente.ProgressBar.Value / frmStampeMastriCliente.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
                frmStampeMastriCliente.Show()
                frmStampeMastriCliente.Refresh()
                testo_label = Resources2.StringTable.GetString2(1178330)
                ' Only one block of four codes runs here. Each code selects a file prefix from
                ' AppState; for example, cal2 18 uses ButtonBackText.
                For z = 0 To 3
                    cal2 = increm + z
                    If cal2 = 17 Then prefisso_file = SessionState.AppState.ButtonFinishText
                    If cal2 = 18 Then prefisso_file = SessionState.AppState.ButtonBackText
                    If cal2 = 19 Then prefisso_file = SessionState.AppState.ButtonCloseText
                    If cal2 = 20 Then prefisso_file = SessionState.AppState.ButtonPrintText
                    ' The movement file path is built like percorso_data but with the prefix in
                    ' place of the notes text. A missing file ends the run with 0.
                    percorso_file = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty) & prefisso_file & anno_succ & Resources2.StringTable.GetString2(90252)
                    If Not System.IO.File.Exists(percorso_file) Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1180210) & percorso_file & Resources2.StringTable.GetString2(1180260) & anno_succ & Resources2.StringTable.GetString2(1180304) & anno_succ & Resources2.StringTable.GetString2(1180342), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        frmStampeMastriCliente.Close()
                        ImportDataset = 0
                        Exit Function
                    End If
                    Do
                        ' The movement file is opened into Setting144 with different open
                        ' arguments from the lookup file. On Cancel, the areas are closed and
                        ' ExitApplication is called instead of returning.
                        Data.BatchRunner.Setting144 = Apollo.ApolloAPI.sx_Use(percorso_file, Resources2.StringTable.GetString2(1180378), 0, 3)
                        If Data.BatchRunner.Setting144 <> 0 Then Exit Do
                        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(265868) & percorso_file, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                            Apollo.ApolloAPI.sx_CloseAll()
                            AmountTools.AppHelpers.ExitApplication(False, "")
                        End If
                    Loop
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                    Apollo.ApolloAPI.sx_GoTop()
                    nnumero = Apollo.ApolloAPI.sx_RecCount()
                    ggcorr = 0
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    Do
                        Tempo = ""
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                        ggcorr = ggcorr + 1
                        If ggcorr > 1 Or PercentPrec0 <> PercentPrec Then
                            PercentPrec = Int(ggcorr / nnumero * 100)
                            If PercentPrec = 0 Then PercentPrec = 1
                            If PercentPrec > 100 Then PercentPrec = 100
                            frmStampeMastriCliente.ProgressBar.Maximum = 100
                            frmStampeMastriCliente.ProgressBar.Value = PercentPrec
                            frmStampeMastriCliente.labeltop.Text = testo_label
                            frmStampeMastriCliente.labelfondo.Text = Str(Int(frmStampeMastriCliente.ProgressBar.Value / frmStampeMastriCliente.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
                            PercentPrec0 = PercentPrec
                            frmStampeMastriCliente.Show()
                            frmStampeMastriCliente.Refresh()
                        End If
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        ndata_reg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134866))
                        ndata_mov = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882))
                        Tempo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135108)).Trim()
                        data_formattata = Mid(ndata_reg, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(ndata_reg, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(ndata_reg, 5, 4)
                        nanno = Mid(ndata_reg, 5, 4)
                        pagam_reg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135150))
                        scod_cadenzato = Mid(pagam_reg, 1, 7)
                        NetoMerce1 = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 8, 9)))
                        ctipo_mov = Mid(pagam_reg, 17, 1)
                        ImponibileSPED = 0
                        Su_ImponibileAL = 0
                        t_Sconto = 0
                        t_AL = 0
                        t_cau_SP = 0
                        t_ImponibileSPED = 0
                        t_ImponibileAL = 0
                        t2_Sconto = 0
                        t2_AL = 0
                        t2_cau_SP = 0
                        ' The range starts at a fixed prefix followed by anno_succ and ends at the
                        ' caller's a. esito_data is cleared before the call and tested for 0
                        ' afterwards, so an in-range date relies on IsDateInRange setting it to a
                        ' non-zero value.
                        data_inizio = Resources2.StringTable.GetString2(54502) & anno_succ
                        data_fine = a
                        data_mov = ndata_mov
                        esito_data = 0
                        Calculations.DateChecks.IsDateInRange(data_mov, data_inizio, data_fine, esito_data)
                        ' A record is skipped when its year's last two digits exceed ClientNote or
                        ' its date is out of range. For example, nanno '2025' pads to '2025    ',
                        ' characters 3–4 give 25, and with ClientNote '24' the record is skipped,
                        ' while '2024' gives 24 and passes this half of the test. A skipped record
                        ' does not run the line loop, so its totals stay at zero.
                        If Val(Mid(nanno & Space(4), 3, 2)) > Val(SessionState.AppState.ClientNote) Or esito_data = 0 Then
                            cq = False
                        Else
                            For r = 1 To 9
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                                Lb2 = Resources2.StringTable.GetString2(135162) & Trim(Str(r))
                                XVal(r) = Apollo.ApolloAPI.sx_GetString(Lb2).Trim()
                                Lb1 = Resources2.StringTable.GetString2(134930) & Trim(Str(r))
                                pagam_reg = Apollo.ApolloAPI.sx_GetString(Lb1)
                                CodCadenzato(r) = Mid(pagam_reg, 1, 7)
                                XPerc(r) = Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 8, 9))
                                IvaPl(r) = Mid(pagam_reg, 17, 3)
                                TipoDi(r) = Mid(pagam_reg, 29, 1)
                                RigaFlag(r) = Mid(pagam_reg, 30, 1)
                                If Val(XVal(r)) = 0 Then
                                    CodImp(r) = Mid(pagam_reg, 20, 9)
                                Else
                                    CodImp(r) = Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 20, 9))
                                End If
                                clicodice = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                                tipo_regi = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132866))
                                ctipo_regi = UCase(Mid(tipo_regi, 1, 2))
                                cq = True
                                If Val(Formatting.AmountFormatter.NormalizeTextSafe(clicodice)) < 0 Then cq = False
                                ' The key is sought in the lookup file opened into LastIndexThird
                                ' at the start of this function. A miss adds a grid row, shows the
                                ' message and returns -1.
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                                If Not Apollo.ApolloAPI.sx_Seek(clicodice) Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    frmStampeMastriCliente.Close()
                                    My.Forms.frmCheckup.FlexGrid.AddItem(Resources2.StringTable.GetString2(1178462) & clicodice & Resources2.StringTable.GetString2(1178582), -1)
                                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1178462) & clicodice & Resources2.StringTable.GetString2(1178582), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(53912))
                                    ImportDataset = -1
                                    Exit Function
                                End If
                                nnum_liq = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900))
                                pagam_reg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134958))
                                ndata_liq = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134916))
                                IVA_reg = CInt(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(134974)))
                                ndata_liq = UCase(Mid(ndata_liq, 1, 1))
                                scod_pag = Mid(pagam_reg, 1, 7)
                                NetoMerce2 = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(pagam_reg, 8, 9)))
                                ctipo_det = Mid(pagam_reg, 17, 1)
                                ntotricomp = SessionState.AppState.HeaderRowHeight
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                                ' The sign and the bVal flag follow the same IVA_reg ranges and
                                ' type characters as in ImportResults. ben_tot is Decimal here but
                                ' still holds only +1 or -1.
                                portav = True
                                bVal = False
                                If IVA_reg >= 2 And IVA_reg <= 5 Then
                                    bVal = True
                                    If ctipo_det = Resources2.StringTable.GetString2(64) Then portav = True Else portav = False
                                End If
                                If IVA_reg = 1 Or IVA_reg >= 6 And IVA_reg <= 9 Then
                                    If ctipo_det = Resources2.StringTable.GetString2(46) Then portav = True Else portav = False
                                End If
                                ' The qualification is the same as in ImportResults: And binds
                                ' tighter than Or, so bVal restricts only the third ndata_liq
                                ' value, and cq must hold for the record to count at all.
                                If (ndata_liq = Resources2.StringTable.GetString2(360) Or ndata_liq = Resources2.StringTable.GetString2(480) Or ndata_liq = Resources2.StringTable.GetString2(100) And bVal) And cq Then
                                    If portav Then ben_tot = 1 Else ben_tot = -1
                                    SpeseIncasso = 0
                                    NettoMerce = NettoMerce * ben_tot
                                    If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(342) Or Val(XVal(r)) > 0 Or Mid(XVal(r) & Space(6), 1, 6) = Space(6) Then
                                        If Mid(XVal(r) & Space(6), 1, 4) = Resources2.StringTable.GetString2(1178644) Then
                                            ImponibileSPED = ImponibileSPED + Val(XPerc(r)) * ben_tot
                                        Else
                                            Su_ImponibileAL = Su_ImponibileAL + Val(XPerc(r)) * ben_tot
                                            SpeseIncasso = Val(XPerc(r)) * ben_tot
                                            ImponibileSPED = ImponibileSPED + Val(CodImp(r)) * ben_tot
                                        End If
                                    Else
                                        SpeseIncasso = Val(XPerc(r)) * ben_tot
                                        iq = 0
                                        If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(360) Then
                                            t_AL = t_AL + SpeseIncasso
                                            iq = 1
                                        End If
                                        If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Then
                                            t_Sconto = t_Sconto + SpeseIncasso
                                            iq = 1
                                        End If
                                        If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(70) Then
                                            t_cau_SP = t_cau_SP + SpeseIncasso
                                            iq = 1
                                        End If
                                        If iq = 0 Then
                                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(386254) & XVal(r) & Resources2.StringTable.GetString2(386988) & clicodice, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                                Apollo.ApolloAPI.sx_CloseAll()
                                                frmStampeMastriCliente.Close()
                                                ImportDataset = 0
                                                Exit Function
                                            End If
                                        End If
                                    End If
                                    ' A negative-sign record is counted a second time into the t_
                                    ' and t2_ totals with ben_tot forced to +1, giving unsigned
                                    ' copies of the amounts for columns 6 to 9.
                                    If Not portav Then
                                        ben_tot = 1
                                        t_SpeseIncasso = 0
                                        NettoMerceX = NettoMerceX * ben_tot
                                        If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(342) Or Val(XVal(r)) > 0 Or Mid(XVal(r) & Space(6), 1, 6) = Space(6) Then
                                            If Mid(XVal(r) & Space(6), 1, 4) = Resources2.StringTable.GetString2(1178644) Then
                                                t_ImponibileSPED = t_ImponibileSPED + Val(XPerc(r)) * ben_tot
                                            Else
                                                t_ImponibileAL = t_ImponibileAL + Val(XPerc(r)) * ben_tot
                                                t_SpeseIncasso = Val(XPerc(r)) * ben_tot
                                                t_ImponibileSPED = t_ImponibileSPED + Val(CodImp(r)) * ben_tot
                                            End If
                                        Else
                                            t_SpeseIncasso = Val(XPerc(r)) * ben_tot
                                            iq = 0
                                            If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(360) Then
                                                t2_AL = t2_AL + t_SpeseIncasso
                                                iq = 1
                                            End If
                                            If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Then
                                                t2_Sconto = t2_Sconto + t_SpeseIncasso
                                                iq = 1
                                            End If
                                            If Mid(XVal(r) & Space(1), 1, 1) = Resources2.StringTable.GetString2(70) Then
                                                t2_cau_SP = t2_cau_SP + t_SpeseIncasso
                                                iq = 1
                                            End If
                                            If iq = 0 Then
                                                My.Forms.frmCheckup.FlexGrid.AddItem(Resources2.StringTable.GetString2(386254) & XVal(r) & Resources2.StringTable.GetString2(386988) & clicodice, -1)
                                                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(386254) & XVal(r) & Resources2.StringTable.GetString2(386988) & clicodice, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                                    Apollo.ApolloAPI.sx_CloseAll()
                                                    frmStampeMastriCliente.Close()
                                                    ImportDataset = 0
                                                    Exit Function
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next r
                        End If
                        ' This repeats the line test at 789, so a record is written here exactly
                        ' when its lines were counted. Records outside the date range reach this
                        ' point with cq False from 739, which keeps them out as well.
                        If (ndata_liq = Resources2.StringTable.GetString2(360) Or ndata_liq = Resources2.StringTable.GetString2(480) Or ndata_liq = Resources2.StringTable.GetString2(100) And bVal) And cq Then
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(46454)))
                            ' This is the same code-plus-year lookup as in ImportResults. Because
                            ' the summary was not emptied, rows left by earlier runs can be found
                            ' here and extended.
                            If Not Apollo.ApolloAPI.sx_Seek(scod_cadenzato & nanno) Then
                                If cal2 > 16 Then
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAJArea)
                                    ' A code missing from SecondaryArea is offered to the user. OK
                                    ' takes the name and coordinate from ReportTertiaryTableArea with
                                    ' blank fiscal fields, and Cancel ends the run with -1.
                                    If Apollo.ApolloAPI.sx_Seek(scod_cadenzato) = 0 Then
                                        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1178656) & scod_cadenzato & Resources2.StringTable.GetString2(1178820) & msg_coda, MsgBoxStyle.OkCancel, "") = MsgBoxResult.Cancel Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            frmStampeMastriCliente.Close()
                                            ImportDataset = -1
                                            Exit Function
                                        End If
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Seek(scod_cadenzato)
                                        fendi_ragsoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                        fendi_coordinate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                                        fendi_roma = Space(11)
                                        fendi_iva = Space(16)
                                    Else
                                        fendi_ragsoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548))
                                        fendi_roma = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592))
                                        fendi_iva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600))
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Seek(scod_cadenzato)
                                        fendi_coordinate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                                    End If
                                Else
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                    If Apollo.ApolloAPI.sx_Seek(scod_cadenzato) <> 0 Then
                                        fendi_ragsoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                        fendi_coordinate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                                        fendi_roma = Space(11)
                                        fendi_iva = Space(16)
                                    Else
                                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1178656) & scod_cadenzato & Resources2.StringTable.GetString2(1178820) & msg_coda, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        frmStampeMastriCliente.Close()
                                        ImportDataset = -1
                                        Exit Function
                                    End If
                                End If
                                ' The appended row becomes current and receives the code,
                                ' coordinate, name, both fiscal fields and the year, each
                                ' converted to bytes before it is written.
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                                Apollo.ApolloAPI.sx_AppendBlank()
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94358), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(scod_cadenzato))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1178864), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_coordinate))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(700890), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_ragsoc))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1178886), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_iva))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(153898), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fendi_roma))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1178910), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(nanno))
                            End If
                            ' The current row's ten columns are read, increased by this record's
                            ' totals and written back, so records with the same code and year
                            ' accumulate on one row.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                            fendi_col1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1178934))
                            fendi_col2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1178956))
                            fendi_col3 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1178978))
                            fendi_col4 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179002))
                            fendi_col5 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179024))
                            fendi_col6 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179048))
                            fendi_col7 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179070))
                            fendi_col8 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179092))
                            fendi_col9 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179116))
                            fendi_col10 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179138))
                            fendi_col1 = fendi_col1 + t_AL
                            fendi_col2 = fendi_col2 + Su_ImponibileAL
                            fendi_col3 = fendi_col3 + ImponibileSPED
                            fendi_col4 = fendi_col4 + t_cau_SP
                            fendi_col5 = fendi_col5 + 0
                            ' Columns 6 to 9 take the unsigned totals only when Tempo is empty or
                            ' reads lower than the number formed by a fixed prefix followed by
                            ' ClientNote. Columns 5 and 10 are written back unchanged.
                            If Tempo = "" Or Val(Tempo) < Val(Resources2.StringTable.GetString2(59736) & SessionState.AppState.ClientNote) Then
                                fendi_col6 = fendi_col6 + t2_AL
                                fendi_col7 = fendi_col7 + t_ImponibileAL
                                fendi_col8 = fendi_col8 + t_ImponibileSPED
                                fendi_col9 = fendi_col9 + t2_cau_SP
                                fendi_col10 = fendi_col10 + 0
                            End If
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1178934), fendi_col1)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1178956), fendi_col2)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1178978), fendi_col3)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179002), fendi_col4)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179024), fendi_col5)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179048), fendi_col6)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179070), fendi_col7)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179092), fendi_col8)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179116), fendi_col9)
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179138), fendi_col10)
                            ' The commit saves the row before the selection moves back to
                            ' Setting144 for the next record.
                            Apollo.ApolloAPI.sx_Commit()
                        End If
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_Skip(1)
                    Loop
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    ' Each movement file is closed after its pass, and the next iteration opens
                    ' the next code's file into Setting144.
                    Apollo.ApolloAPI.sx_Close()
                Next z
                ' After the four files, the summary, tertiary and ReportExtraColumnAJArea areas
                ' are closed one by one, and CloseAll then releases the rest, including the lookup
                ' file in LastIndexThird.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAJArea)
                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_CloseAll()
                frmStampeMastriCliente.Close()
                ImportDataset = 0
            End If
        End Function
    End Module
End Namespace
