' Posts one imported electronic invoice into the accounting archives and returns True when it gets
' through to the end. The invoice rows in pers_DESC are first filtered and given a sign, and the
' same pass sums the taxable total, the tax total and the document total. The master archive then
' gets two entries in a row, numbered by counting on from its last stored number. Unless ApplyMode
' reports 3, the Setting144 archive gets a record that carries the first entry's number and the
' rows, and the detail archive gets a description row. In a read-only session both entry numbers
' are also queued in PendingRecords.
#Region "IMPORTS"

Imports Apollo
Imports ApolloFormatting
Imports Resources2

#End Region

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form


    ''' <summary>
    ''' pers_DESC, ivac and cauzioni are read at indexes 1 to 9, so each must have at least ten
    ''' elements. pers_DESC is changed in place, and the later loops depend on those changes. Early
    ''' exits return the Boolean default, False.
    ''' </summary>
    Private Function ExportFatturaRecords(ByVal numFTEorg As Long, ByVal numFTE As Long, ByVal dtDocMaster As String, ByVal dtDoc As String, ByVal datascad As String, ByVal pagamento As Integer, ByVal prot_int_pages As String, ByVal cb_sospeso As Boolean, ByVal c_c_cassa_acq As String, ByVal prot_int_lun As String, ByVal prot_int_vIVA As String, ByVal totIVA_seg As String, ByVal ecosacco As Double, ByVal sconto As Double, ByVal pers_DESC() As Accounting.RecordExporter.FixedCharLayoutOne, ByVal cauzioni() As String, ByVal ivac() As String, ByVal eu_or_azi As String) As Boolean

        Dim totIVA As Double
        totIVA = Math.Round(ecosacco - sconto, 2)

        Dim cliente_note As String = ""

        If listaFATTURE(numFTEorg).IsFatturaOrdinaria Then

        End If

        Dim r As Integer = 1

        ' Takes characters 7 to 10 of datascad, which are written later to the Setting144 record.
        Dim PAnno_prot_int As String = Mid(datascad, 7, 4)

        Dim nrProt_sub As String = StringTable.GetString2(132828)
        ' For example, pagamento 3 gives the base entry followed by "3". Values 0 and 1 keep the
        ' base entry unchanged.
        If pagamento > 1 Then nrProt_sub = StringTable.GetString2(132828) & pagamento.ToString

        Dim progr_prot_int As Integer = 0
        ' progr_prot_int starts at 0 and is passed here with nrProt_sub. The value it holds
        ' afterwards is stored, minus HeaderRowHeight, in the first master entry and is also
        ' passed to ApplyMode.
        ModeRouting.ModeRouter.ParseModeCode(nrProt_sub, progr_prot_int)

        Dim dt_doc_Master, dt_Prot_Iva As String
        ' Starting number used when the master archive has no records. It is incremented before
        ' use.
        Dim c_c_man_s As String = StringTable.GetString2(894)
        Dim fldCode, fldAmount, fldFlag, fldRef, fldStatus, fldSign, fldDoc As String
        Dim numDoc1 As String = ""
        Dim conto_cassa As String = _textTen
        Dim segno_cassa As String = StringTable.GetString2(46)
        Dim segno_tot As String = StringTable.GetString2(64)
        Dim des_pref As String = StringTable.GetString2(483188)

        ' A suspended document swaps the two sign values and takes a different description prefix.
        ' Every row flag derived from segno_tot or segno_cassa flips with it.
        If cb_sospeso = True Then

            segno_cassa = StringTable.GetString2(64)
            segno_tot = StringTable.GetString2(46)
            des_pref = StringTable.GetString2(251614)

        End If

        Dim des_mov As String = des_pref & c_c_cassa_acq & StringTable.GetString2(480) & _textTwentyOne

        Dim tot_doc As Double = 0
        Dim tot_iva As Double = 0
        Dim tot_imp As Double = 0

        ' A row takes part only when its Part1 is not blank and its ivac text passes all three
        ' tests. A matching row gets the _textTwentyTwo code and adds to the totals. Any other
        ' non-blank row has its Part1 blanked, which makes the writing loops further down skip it.
        For r = 1 To 9

            If Trim(New String(pers_DESC(r).Part1)) <> "" Then

                If Not ivac(r).Contains(StringTable.GetString2(318524)) And ivac(r).Contains(StringTable.GetString2(944362)) And ivac(r).StartsWith(StringTable.GetString2(502932)) Then

                    pers_DESC(r).Part1 = CType(_textTwentyTwo, Char())
                    ' Totals are rounded after each addition. For example, matching rows with
                    ' Part2 100 and 50 and Part4 22 and 11 give tot_imp 150 and tot_iva 33.
                    tot_imp = Math.Round(tot_imp + Val(New String(pers_DESC(r).Part2)), 2)
                    tot_iva = Math.Round(tot_iva + Val(New String(pers_DESC(r).Part4)), 2)

                Else

                    pers_DESC(r).Part1 = CType(Space(7), Char())

                End If

                ' Each non-blank row's Part6 gets the other of the two sign values, so rows always
                ' carry the sign opposite to segno_tot.
                If segno_tot = StringTable.GetString2(46) Then
                    pers_DESC(r).Part6 = CType(StringTable.GetString2(64), Char())
                Else
                    pers_DESC(r).Part6 = CType(StringTable.GetString2(46), Char())
                End If

            End If

        Next

        ' Continuing the example, tot_doc is 150 + 33 = 183.
        tot_doc = Math.Round(tot_imp + tot_iva, 2)

        Dim des_mov2 As String = StringTable.GetString2(504008) & des_mov
        Dim rif_doc As String = StringTable.GetString2(502932)
        If pagamento > 1 Then rif_doc = StringTable.GetString2(502932) & pagamento.ToString

        Dim reg_num2 As String = ""
        Dim reg_num1 As String = ""

        ' If the master archive cannot be opened, the method exits with False and nothing is
        ' written anywhere.
        If Data.BatchRunner.OpenMasterArchive(StringTable.GetString2(70), True) Then

            ApolloAPI.sx_GoBottom()

            Dim numDoc2, descr_reg, c_cassa As String

            ' sx_GoBottom has placed the cursor on the last record, so this reads the highest
            ' stored number. In an empty archive the default in c_c_man_s is kept.
            If ApolloAPI.sx_Eof() = 0 Then

                c_cassa = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                c_c_man_s = Formatting.AmountFormatter.NormalizeTextSafe(c_cassa)

            End If

            c_c_man_s = Formatting.AmountFormatter.IncrementWithLimits(c_c_man_s)

            ' Reaching this value, for this number or the one after it, means no further number is
            ' available. The archive is closed and nothing is appended.
            If c_c_man_s = StringTable.GetString2(30804) OrElse Formatting.AmountFormatter.IncrementWithLimits(c_c_man_s) = StringTable.GetString2(30804) Then
                ApolloAPI.sx_Close()
                Exit Function
            End If

            ' reg_num1 keeps the unformatted number for PendingRecords. numDoc1 is the formatted
            ' text, which is stored here and again in the Setting144 record.
            reg_num1 = c_c_man_s
            numDoc1 = Formatting.AmountFormatter.FormatNumberText(c_c_man_s)

            ApolloAPI.sx_AppendBlank()

            ' Joins characters 1–2, 4–5 and 7–10, dropping positions 3 and 6. A ten-character
            ' input therefore becomes eight characters.
            dt_doc_Master = Mid(dtDocMaster, 1, 2) & Mid(dtDocMaster, 4, 2) & Mid(dtDocMaster, 7, 4)
            dt_Prot_Iva = Mid(dtDoc, 1, 2) & Mid(dtDoc, 4, 2) & Mid(dtDoc, 7, 4)

            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(numDoc1))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dt_doc_Master))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dt_Prot_Iva))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(des_mov))
            ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(nrProt_sub))
            ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(396)))

            fldCode = Mid(_textTwenty, 1, 7)
            ' Pads or cuts the formatted amount to exactly nine characters. A six-character result
            ' gets three trailing spaces.
            fldAmount = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(tot_doc), 9)) & Space(9), 1, 9)
            fldFlag = Mid(segno_tot, 1, 1)
            ' Head line of the first entry: a 7-character code, a 9-character amount and a
            ' 1-character sign, with no reference or status.
            ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(fldCode & fldAmount & fldFlag))

            r = 1

            ' Row fields are numbered by r, which counts only rows that are actually written, so
            ' skipped rows leave no gaps. For example, if only rows 2 and 5 are non-blank, they
            ' are written to suffixes 1 and 2.
            For rowA As Integer = 1 To 9

                fldCode = Mid(New String(pers_DESC(rowA).Part1), 1, 7)

                If Trim(fldCode) <> "" Then

                    fldAmount = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(pers_DESC(rowA).Part2), 9)) & Space(9), 1, 9)
                    fldFlag = Mid(New String(pers_DESC(rowA).Part6), 1, 1)
                    fldRef = Mid(New String(pers_DESC(rowA).Part7), 1, 14)
                    fldStatus = Mid(New String(pers_DESC(rowA).Part5), 1, 1)

                    Dim campoRiga As String = StringTable.GetString2(134930) & Trim(Str(r))
                    ' Each row is 32 characters: code 7, amount 9, sign 1, reference 14 and status
                    ' 1.
                    ApolloAPI.sx_Replace(campoRiga, 1024, ByteConverter.ToDefaultBytes(fldCode & fldAmount & fldFlag & fldRef & fldStatus))

                    Dim campoRif As String = StringTable.GetString2(134940) & Trim(Str(r))
                    Dim pos As Integer = ivac(rowA).IndexOf(StringTable.GetString2(1474))
                    Dim suffisso As String = ""
                    ' The suffix runs from the separator to the end of ivac. When the separator is
                    ' missing, or sits at position 0, the suffix stays empty.
                    If pos > 0 Then suffisso = ivac(rowA).Substring(pos)

                    If fldCode <> "" Then

                        Dim rifRiga As String = StringTable.GetString2(1007530) & suffisso
                        ' From the second payment on, the reference is the payment's label
                        ' joined as text with suffisso, which may be empty.
                        If pagamento > 1 Then rifRiga = StringTable.GetString2(502932) & pagamento.ToString.Trim & StringTable.GetString2(944362) & StringTable.GetString2(480) & suffisso
                        ApolloAPI.sx_Replace(campoRif, 1024, ByteConverter.ToDefaultBytes(rifRiga))

                    End If

                    r = r + 1

                End If

            Next

            ' Tail line of the first entry: the tax total under the conto_cassa code, with
            ' segno_cassa as its sign and the first 14 characters of des_mov as its reference.
            fldCode = Mid(conto_cassa, 1, 7)
            fldAmount = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(tot_iva), 9)) & Space(9), 1, 9)
            fldFlag = Mid(segno_cassa, 1, 1)
            fldRef = Mid(des_mov, 1, 14)
            fldStatus = StringTable.GetString2(360)
            ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(fldCode & fldAmount & fldFlag & fldRef & fldStatus))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), progr_prot_int - SessionState.AppState.HeaderRowHeight)

            ' Selection is reset before the second append, so the new record goes to the master
            ' archive opened above.
            ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)

            ' The second entry takes the number after the first one. The earlier check has already
            ' made sure that this number is available.
            c_c_man_s = Formatting.AmountFormatter.IncrementWithLimits(c_c_man_s)

            If c_c_man_s = StringTable.GetString2(30804) Then
                ApolloAPI.sx_Close()
                Exit Function
            End If

            reg_num2 = c_c_man_s
            numDoc2 = Formatting.AmountFormatter.FormatNumberText(c_c_man_s)

            ApolloAPI.sx_AppendBlank()

            dt_doc_Master = Mid(dtDocMaster, 1, 2) & Mid(dtDocMaster, 4, 2) & Mid(dtDocMaster, 7, 4)
            dt_Prot_Iva = Mid(dtDoc, 1, 2) & Mid(dtDoc, 4, 2) & Mid(dtDoc, 7, 4)

            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(numDoc2))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dt_doc_Master))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dt_Prot_Iva))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(des_mov2))
            ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(rif_doc))
            ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
            ' Unlike the first entry, which stores the adjusted progr_prot_int here, the second
            ' entry stores 0.
            ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)

            fldCode = Mid(_textTwenty, 1, 7)
            fldAmount = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(tot_doc), 9)) & Space(9), 1, 9)
            ' The second entry's total carries the sign opposite to the first entry's total. Its
            ' taxable and tax lines then carry segno_tot.
            If segno_tot = StringTable.GetString2(64) Then
                fldFlag = StringTable.GetString2(46)
            Else
                fldFlag = StringTable.GetString2(64)
            End If
            fldRef = Space(14)
            fldStatus = StringTable.GetString2(360)
            ' From here on, the 14-space reference and the status are shared by the three lines of
            ' the second entry.
            ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(fldCode & fldAmount & fldFlag & fldRef & fldStatus))

            fldCode = Mid(_textTwentyTwo, 1, 7)
            fldAmount = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(tot_imp), 9)) & Space(9), 1, 9)
            fldFlag = segno_tot
            ApolloAPI.sx_Replace(StringTable.GetString2(135268), 1024, ByteConverter.ToDefaultBytes(fldCode & fldAmount & fldFlag & fldRef & fldStatus))

            fldCode = Mid(prot_int_vIVA, 1, 7)
            fldAmount = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(tot_iva), 9)) & Space(9), 1, 9)
            ApolloAPI.sx_Replace(StringTable.GetString2(589642), 1024, ByteConverter.ToDefaultBytes(fldCode & fldAmount & fldFlag & fldRef & fldStatus))

            ' Links the two entries by joining eu_or_azi, both formatted numbers and rif_doc with
            ' the same separator.
            descr_reg = eu_or_azi & StringTable.GetString2(1474) & numDoc1 & StringTable.GetString2(1474) & numDoc2 & StringTable.GetString2(1474) & rif_doc
            ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(descr_reg))

            ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            ApolloAPI.sx_Close()

        Else

            Exit Function

        End If

        Dim esito As Integer = 0
        ' esito starts at 0 and is checked after this call. A result of 3 closes every archive and
        ' skips all remaining writes, yet the method still returns True.
        ModeRouting.ModeRouter.ApplyMode(progr_prot_int, esito, StringTable.GetString2(70))

        If esito = 3 Then

            ApolloAPI.sx_CloseAll()

        Else

            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_GoBottom()

            Dim prog_str As String = ""
            If ApolloAPI.sx_Eof() = 0 Then prog_str = Formatting.AmountFormatter.NormalizeTextSafe(ApolloAPI.sx_GetString(StringTable.GetString2(135010)))
            ' Val of an empty string is 0, so an empty archive starts at 1. Otherwise the last
            ' stored value plus one is used.
            prog_str = CStr(Val(prog_str) + 1)

            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_AppendBlank()

            dt_doc_Master = Mid(dtDocMaster, 1, 2) & Mid(dtDocMaster, 4, 2) & Mid(dtDocMaster, 7, 4)
            ' Here the second date comes from datascad, whereas the master entries use dtDoc.
            dt_Prot_Iva = Mid(datascad, 1, 2) & Mid(datascad, 4, 2) & Mid(datascad, 7, 4)

            ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumber(prog_str)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(numDoc1))
            ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(c_c_cassa_acq))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dt_doc_Master))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dt_Prot_Iva))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(des_mov))
            ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(prot_int_lun))
            ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(PAnno_prot_int))

            ' Only the two recognised values are copied. Any other prot_int_pages value is stored
            ' as the table entry that is also used as the separator in des_mov.
            If prot_int_pages = StringTable.GetString2(64) Then
                ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
            ElseIf prot_int_pages = StringTable.GetString2(106) Then
                ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            End If

            ApolloAPI.sx_Replace(StringTable.GetString2(490652), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))

            fldCode = Mid(_textTwenty, 1, 7)
            fldAmount = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(tot_doc), 9)) & Space(9), 1, 9)
            fldFlag = Mid(segno_tot, 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(fldCode & fldAmount & fldFlag))

            r = 1

            ' Same compaction of row numbers as in the master entry. Here each row is 44
            ' characters: code 7, amount 9, a 3-character Part3 field, a 9-character Part4 field,
            ' status 1, sign 1 and reference 14.
            For rowB As Integer = 1 To 9

                fldCode = Mid(New String(pers_DESC(rowB).Part1), 1, 7)

                If Trim(fldCode) <> "" Then

                    fldAmount = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(pers_DESC(rowB).Part2), 9)) & Space(9), 1, 9)
                    fldFlag = Mid(Trim(New String(pers_DESC(rowB).Part3)) & Space(3), 1, 3)

                    ' When both the deposit and Part4 are zero, the raw Part4 text is padded
                    ' rather than formatted as an amount.
                    If Val(cauzioni(rowB)) = 0 And Val(New String(pers_DESC(rowB).Part4)) = 0 Then
                        fldRef = Mid(Trim(New String(pers_DESC(rowB).Part4)) & Space(9), 1, 9)
                    Else
                        fldRef = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(pers_DESC(rowB).Part4), 9)) & Space(9), 1, 9)
                    End If

                    fldStatus = Mid(New String(pers_DESC(rowB).Part5), 1, 1)
                    fldSign = Mid(New String(pers_DESC(rowB).Part6), 1, 1)
                    fldDoc = Mid(New String(pers_DESC(rowB).Part7), 1, 14)

                    Dim campoRiga As String = StringTable.GetString2(134930) & Trim(Str(r))
                    ApolloAPI.sx_Replace(campoRiga, 1024, ByteConverter.ToDefaultBytes(fldCode & fldAmount & fldFlag & fldRef & fldStatus & fldSign & fldDoc))

                    Dim campoCauz As String = StringTable.GetString2(135162) & Trim(Str(r))
                    ' The deposit is padded or cut to six characters and stored in a field
                    ' numbered like its row.
                    Dim cauz As String = Mid(Trim(cauzioni(rowB)) & Space(6), 1, 6)
                    ApolloAPI.sx_Replace(campoCauz, 1024, ByteConverter.ToDefaultBytes(cauz))

                    r = r + 1

                End If

            Next

            ' Commit comes after every field of the Setting144 record is set, and before the
            ' archive is closed.
            ApolloAPI.sx_Commit()

            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_Close()

            Dim P_IVA_documento As String = ""

            If listaFATTURE(numFTEorg).IsFatturaOrdinaria Then

                With listaFATTURE(numFTEorg).FTE_ORD.FatturaElettronicaHeader

                    P_IVA_documento = .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese.Trim & .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice

                End With

            Else
                With listaFATTURE(numFTEorg).FTE_ORD.FatturaElettronicaHeader

                    P_IVA_documento = .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese.Trim & .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice

                End With

            End If

            ' The prefix is added only when the trimmed id is longer than five characters. A
            ' 13-character id gets it; a 4-character one does not.
            If Trim(P_IVA_documento) <> "" And Len(Trim(P_IVA_documento)) > 5 Then P_IVA_documento = StringTable.GetString2(498102) & P_IVA_documento

            Dim y_D(4) As String
            Dim y_i(4) As Double

            ' Only element 0 is filled. Elements 1–3 are empty, and element 4 is Nothing, which VB
            ' compares equal to "". As a result the loop below appends a single detail row.
            y_D(0) = des_mov2 & StringTable.GetString2(480) & P_IVA_documento

            y_D(1) = ""
            y_D(2) = ""
            y_D(3) = ""

            y_i(0) = ecosacco
            y_i(1) = 0
            y_i(2) = 0
            y_i(3) = 0

            Dim N_FTE_x_doc As String = dtDoc
            ' Payments 2, 3 and 4 each have their own entry. Any other pagamento keeps the
            ' default.
            Dim N_FTE_x_doc_x As String = StringTable.GetString2(28506)
            If pagamento = 2 Then N_FTE_x_doc_x = StringTable.GetString2(498116)
            If pagamento = 3 Then N_FTE_x_doc_x = StringTable.GetString2(498124)
            If pagamento = 4 Then N_FTE_x_doc_x = StringTable.GetString2(498132)

            Dim n_rigaX As Integer = 1

            If Data.BatchRunner.OpenDetailArchive(StringTable.GetString2(70), True) Then

                ApolloAPI.sx_GoBottom()

                Dim ultimaRiga As String

                If (Not ApolloAPI.sx_Eof()) <> 0 Then

                    ultimaRiga = ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                    ' The new row continues numbering from the last stored row number. It
                    ' otherwise starts at 1.
                    n_rigaX = CInt(Val(ultimaRiga) + 1)

                End If

                For idxY As Integer = 0 To UBound(y_D)

                    Dim yD_RSL As String = y_D(idxY)

                    If yD_RSL <> "" Then

                        Dim yDSl_x As Double = y_i(idxY)

                        Dim imp_e As Double = 0
                        Dim imp_d As Double = 0
                        Dim imp_t As Double = 0

                        ApolloAPI.sx_AppendBlank()

                        ApolloAPI.sx_Replace(StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(N_FTE_x_doc))
                        ' The row number is formatted with a table pattern before it is stored as
                        ' text.
                        ApolloAPI.sx_Replace(StringTable.GetString2(258990), 1024, ByteConverter.ToDefaultBytes(n_rigaX.ToString(StringTable.GetString2(486))))
                        ApolloAPI.sx_Replace(StringTable.GetString2(29664), 1024, ByteConverter.ToDefaultBytes(N_FTE_x_doc_x))
                        ApolloAPI.sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(yD_RSL))
                        ApolloAPI.sx_Replace(StringTable.GetString2(489936), 1024, ByteConverter.ToDefaultBytes(eu_or_azi))
                        ApolloAPI.sx_Replace(StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(259258)))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259002), yDSl_x)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259020), imp_d)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259030), imp_e)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259046), imp_d)

                        n_rigaX = n_rigaX + 1

                    End If

                Next

                ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor4)
                ApolloAPI.sx_Close()

            End If

            ' Queues both master entry numbers with the same detail and note. reg_num1 and
            ' reg_num2 were both set, because each early exit would have left the method before
            ' this point.
            If SessionState.AppState.IsReadOnly Then

                Dim rec As New DataFileTools.FileHelper.RecordEntry()
                rec.Title = reg_num1
                rec.Detail = StringTable.GetString2(342)
                rec.Note = SessionState.AppState.ArchiveDocumentType
                PendingRecords.Add(rec)

                rec = New DataFileTools.FileHelper.RecordEntry()
                rec.Title = reg_num2
                rec.Detail = StringTable.GetString2(342)
                rec.Note = SessionState.AppState.ArchiveDocumentType
                PendingRecords.Add(rec)

            End If

        End If

        ' Reached both after a full run and after ApplyMode returned 3.
        Return True

    End Function


End Class
End Namespace
