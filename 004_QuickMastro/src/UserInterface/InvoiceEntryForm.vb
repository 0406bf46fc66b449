' Exports the rows of the FlexConti grid as ledger batches into Apollo tables, one barcode-keyed
' record per batch. The grid is sorted and then read in batches of at most nine rows with a
' nonzero amount, cut wherever column 0 or column 1 changes. Each batch is staged in the ablo,
' scontoriga and sdescriz_x_righe arrays and written twice: first to the LastIndexThird area, when
' OpenArchiveTables succeeds, and then to the Setting144 area, followed by a commit. The barcode
' in barc advances after each batch. Every account touched goes into one list that updates
' balances only after the loop ends normally.
Imports Accounting
Imports AmountTools
Imports ApolloFormatting
Imports Data
Imports DatabaseAccess
Imports DataFileTools
Imports Formatting
Imports ModeRouting
Imports QuickMastro
Imports SessionState

Namespace DailyReceiptsEntry
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        ''' <summary>
        ''' abort is cleared at entry and set to 1 only as the last step, so every jump to uscita
        ''' (user refusal, over-limit total, short account, import or mode failure) returns 0.
        ''' </summary>
        Private Sub ExportEntries(ByRef abort As Integer)
            Dim s_ErroreRitorno2 As String = ""
            ' Collects account, debit/credit flag and amount from every batch; it is handed to
            ' UpdateAccountBalances once, after all batches are written.
            Dim Conti As New List(Of classConti)

            Dim c_Account As String = ""
            Dim c_Causale As String = ""
            Dim c_tipo_x_fattura As String = ""
            Dim c_segno As String = ""
            Dim c_ali As String = ""
            Dim c_subali As String = ""
            Dim c_desc1 As String = ""
            Dim c_contropar As String = ""

            Dim TrovaFr As Integer
            ' Only slots 1 to 9 hold batch rows; slot 0 and slots above 9 are touched only when
            ' Part6 is rewritten.
            Dim ablo(100) As RecordExporter.FixedCharLayoutOne
            Dim contabpack As Integer
            Dim contarighe As Integer
            Dim contiforn As Integer
            Dim CausMCons As String
            Dim QASData As String
            Dim QASDataR As String
            Dim contorow As Integer
            Dim sveux As Decimal
            ' Per-slot raw text of grid column 4, kept beside Part3 so its numeric value can
            ' decide how column 6 is treated and later fill CONTROPARn.
            Dim scontoriga(100) As String
            Dim pija As Decimal
            Dim sdescriz_x_righe(100) As String
            Dim cod_brick As String
            Dim rej As String
            Dim Conta As Integer
            Dim barc As String = ""

            ' Reset here because the early jumps to uscita must leave the caller with 0.
            abort = 0
            With Me.FlexConti
                ' Sorting by column 1 and then by columns 0 and 1 puts equal keys next to each
                ' other, so the batch scan below can break a group when either key changes.
                .Sort(FlexConti.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
                ' prova raggruppamento per descrizione, non ci riesco per gli stessi conti....
                .Sort_Manuale({0, 1}, System.ComponentModel.ListSortDirection.Ascending, 0)

                Dim prec As String = ""
                Dim contaFatture As Integer = 1
                ' Counts how many distinct column 0 values carry a nonzero amount; e.g. keys A, A,
                ' B, C with amounts 5, 0, 3, 0 give prec=A, then B counts (total 2), then C is
                ' skipped because its amount is 0.
                For x = 0 To .RowCount - 1
                    If prec = "" Then prec = Trim(.TextMatrix(x, 0))
                    If prec <> "" And prec <> Trim(.TextMatrix(x, 0)) And Trim(.TextMatrix(x, 5)) <> "" And Val(.TextMatrix(x, 5)) <> 0 Then
                        contaFatture += 1
                        prec = Trim(.TextMatrix(x, 0))

                    End If
                Next

                ' In contaFatture ho il numero di fatture che ci sono
                If contaFatture > 1 Then
                    ' 32 + 4 shows a question icon with Yes/No buttons; answering No leaves
                    ' without writing anything.
                    If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(505792), 32 + 4, Resources2.StringTable.GetString2(1720)) = vbNo Then GoTo uscita
                End If

            End With

            contarighe = 0
            ' Both area handles start at -1 before any table is opened.
            BatchRunner.Setting144 = -1
            BatchRunner.LastIndexThird = -1
            ' Starting barcode; each finished batch moves it on with IncrementWithLimits.
            barc = mskProgress.Text

            ' One pass per batch; contarighe carries the grid row where the next batch starts.
            Do
                abort = 0
                ' Clears slots 1 to 9 so a batch with fewer rows than the previous one leaves
                ' blank accounts in the unused slots, which are then written as padding and kept
                ' out of Conti.
                For contiforn = 1 To 9
                    ablo(contiforn).Part1 = ("").ToCharArray()
                    ablo(contiforn).Part2 = ("").ToCharArray()
                    ablo(contiforn).Part3 = ("").ToCharArray()
                    scontoriga(contiforn) = ""
                    ablo(contiforn).Part4 = ("").ToCharArray()
                    ablo(contiforn).Part5 = (" ").ToCharArray()
                    ablo(contiforn).Part7 = ("").ToCharArray()
                    ' Part6 holds the opposite side: F when AccountFlag starts with A, A
                    ' otherwise.
                    If Mid(AccountFlag, 1, 1) = "A" Then
                        ablo(contiforn).Part6 = ("F").ToCharArray()
                    Else
                        ablo(contiforn).Part6 = ("A").ToCharArray()
                    End If
                    sdescriz_x_righe(contiforn) = ""
                Next

                contiforn = 0
                ' These totals are declared with initializers inside the Do, so they restart at
                ' zero for each batch.
                Dim totaleconti As Decimal = 0
                Dim totaleBarre As Decimal = 0
                Dim subali As String = ""
                Dim cBarra As String = ""
                Dim rigaIniziale As Integer
                contabpack = 0
                ' The scan resumes where the previous batch stopped.
                rigaIniziale = contarighe

                With Me.FlexConti
                    For contabpack = rigaIniziale To .RowCount - 1
                        ' A change of column 0 after the batch key is set ends the batch;
                        ' contabpack then points at the first row of the next batch, which is why
                        ' no increment happens here.
                        If cBarra <> "" And cBarra <> Trim(.TextMatrix(contabpack, 0)) Then

                            Exit For
                        End If
                        ' Same break rule for column 1, whose value becomes the batch date text in
                        ' QASData.
                        If subali <> "" And subali <> Trim(.TextMatrix(contabpack, 1)) Then
                            Exit For
                        End If
                        ' Rows whose decoded amount is zero are skipped and never fill a slot or
                        ' set the batch keys.
                        If Val(AmountFormatter.DecodeAmountText(.TextMatrix(contabpack, 5))) <> 0 Then
                            If cBarra = "" Then cBarra = Trim(.TextMatrix(contabpack, 0))
                            If subali = "" Then subali = Trim(.TextMatrix(contabpack, 1))
                            contiforn = contiforn + 1
                            ablo(contiforn).Part1 = (.TextMatrix(contabpack, 9)).ToCharArray()
                            ' conto
                            ablo(contiforn).Part2 = AmountFormatter.DecodeAmountText(.TextMatrix(contabpack, 5)).ToCharArray()
                            ' avere
                            ablo(contiforn).Part3 = (.TextMatrix(contabpack, 4)).ToCharArray()
                            ' aliquota
                            scontoriga(contiforn) = .TextMatrix(contabpack, 4)
                            ' Column 6 is passed as raw text when column 4 is numerically zero and
                            ' through DecodeAmountText otherwise.
                            If Val(.TextMatrix(contabpack, 4)) = 0 Then
                                ablo(contiforn).Part4 = (.TextMatrix(contabpack, 6)).ToCharArray()
                            Else
                                ablo(contiforn).Part4 = AmountFormatter.DecodeAmountText(.TextMatrix(contabpack, 6)).ToCharArray()
                            End If
                            ' movimento
                            If .TextMatrix(contabpack, 7) = Chr(40) + Chr(47) Or .TextMatrix(contabpack, 7) = Chr(40) + Chr(32) + Chr(47) Then
                                ' Part5 becomes R only when column 7 matches one of the two marker
                                ' texts; otherwise it stays blank.
                                ablo(contiforn).Part5 = "R".ToCharArray()
                            Else
                                ablo(contiforn).Part5 = (" ").ToCharArray()
                            End If

                            ablo(contiforn).Part7 = (.TextMatrix(contabpack, 8)).ToCharArray()
                            sdescriz_x_righe(contiforn) = .TextMatrix(contabpack, 8)
                            ' BARRA 09/09/2020
                            pija = Math.Round(Val(New String(ablo(contiforn).Part2)), 2)
                            ' Amounts are rounded to two decimals both when read and when summed,
                            ' so the batch total stays at cent precision.
                            totaleconti = Decimal.Round(totaleconti + pija, 2)
                            ' BARRA
                            If (Val(scontoriga(contiforn)) <> 0) Or Mid(Trim(scontoriga(contiforn)) + Chr(32), 1, 1) = "F" Then

                                ' Column 6 counts toward the totals only when column 4 is nonzero
                                ' or starts with F; e.g. amounts 100 and 22 with column 4 "22"
                                ' give totaleconti 122 and totaleBarre 22.
                                sveux = Math.Round(Val(New String(ablo(contiforn).Part4)), 2)
                                totaleconti = Decimal.Round(totaleconti + sveux, 2)
                                totaleBarre = Decimal.Round(totaleBarre + sveux, 2)
                            End If
                            ' FINE BARRA

                            If totaleconti > AppState.Increment Then
                                ' The running batch total is checked after each row against
                                ' AppState.Increment, and the whole export stops at the first
                                ' excess.
                                MsgBoxOverrides.MsgBox("Attenzione, il Totale delle righe Pn supera Euro " + CStr(AppState.Increment) + Resources2.StringTable.GetString2(506098), vbExclamation + vbOKOnly, Resources2.StringTable.GetString2(1720))
                                GoTo uscita
                            End If

                            ' Nine slots are the limit; Exit For skips the loop's own increment,
                            ' so it is added by hand to start the next batch on the following row.
                            If contiforn >= 9 Then
                                contabpack = contabpack + 1
                                Exit For
                            End If
                        End If
                    Next contabpack
                    ' No nonzero row left means no more batches.
                    If contiforn = 0 Then
                        Exit Do
                    End If
                    ' contabpack is either the breaking row, the row after the ninth slot, or
                    ' RowCount when the scan ran to the end.
                    contarighe = contabpack

                End With
                ' The batch's column 0 key; its characters feed QASDataR and the two characters of
                ' CODCONTO.
                CausMCons = cBarra

                ' due cicli primo per impostare lo stato i a F(attura)
                For contorow = 0 To UBound(ablo)
                    ' Rewrites Part6 over the whole array, comparing the full AccountFlag text
                    ' rather than just its first character.
                    If AccountFlag = "A" Then
                        ablo(contorow).Part6 = ("F").ToCharArray()
                    Else
                        ablo(contorow).Part6 = ("A").ToCharArray()
                    End If
                Next

                ' Checked for each batch, after slots are filled but before any table is opened; a
                ' blank or shorter-than-7 account aborts the export.
                If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
                    MsgBoxOverrides.MsgBox("Inserire un Conto valido per il Cliente/Fornitore", 48 + 0, Resources2.StringTable.GetString2(1720))
                    GoTo uscita
                End If
                ' Keeps characters 1-2, 4-5 and 7-10, dropping the separators at positions 3 and
                ' 6; e.g. "12/03/2024" becomes "12032024".
                QASData = Mid(subali, 1, 2) + Mid(subali, 4, 2) + Mid(subali, 7, 4)
                QASDataR = Mid(CausMCons, 1, 2) + Mid(CausMCons, 4, 2) + Mid(CausMCons, 7, 4)
                abort = 0
                cod_brick = mskConto.Text
                rej = mskDeskOp.Text
                ' AttachmentName is blank while RunImport runs and is restored only when RunImport
                ' returns True.
                Dim dFileBrick As String = AttachmentName
                AttachmentName = ""
                ' A failed import closes every open Apollo area before leaving.
                If RunImport(False) = False Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    GoTo uscita
                End If
                AttachmentName = dFileBrick

                ' A new progressive number is taken only when there is no attachment name and
                ' ArchivePath names an existing file; otherwise the attachment name itself is the
                ' reference.
                If Trim(AttachmentName) = "" AndAlso System.IO.File.Exists(ArchivePath) AndAlso Trim(ArchivePath) <> "" Then
                    s_ErroreRitorno2 = AppHelpers.NextProgressiveNumber()
                Else
                    s_ErroreRitorno2 = AttachmentName
                End If

                Dim stessotipo As Boolean
                ' The whole first write, to the LastIndexThird area, depends on this result; the
                ' second write to Setting144 runs regardless.
                stessotipo = BatchRunner.OpenArchiveTables("P", True)

                If stessotipo = True Then
                    ' Seek returns 0 when the barcode key is absent, and a blank record is
                    ' appended.
                    TrovaFr = Apollo.ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(barc))
                    If TrovaFr = 0 Then
                        Apollo.ApolloAPI.sx_AppendBlank()
                    End If
                    Dim TrovaNumDoc As Integer = 0

                    ' TrovaNumDoc is set by ApplyMode; a value of 3 stops the export after closing
                    ' all areas.
                    ModeRouter.ApplyMode(CurrentRow, TrovaNumDoc, "P")
                    If TrovaNumDoc = 3 Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        GoTo uscita
                    End If
                    ' Qui scrivi la prima
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ' Positions the Setting144 area on this barcode by the BARCODFA tag, appending
                    ' a blank record when missing, so the second write later lands on the right
                    ' record.
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("BARCODFA"))
                    TrovaFr = Apollo.ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(barc))
                    If TrovaFr = 0 Then
                        Apollo.ApolloAPI.sx_AppendBlank()
                    End If

                    ' The following Replace calls fill the record current in the LastIndexThird
                    ' area.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    Apollo.ApolloAPI.sx_Replace("BARCODE", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(barc)))
                    Apollo.ApolloAPI.sx_Replace("DATARILEV", 1024, ByteConverter.ToDefaultBytes(QASData))
                    Apollo.ApolloAPI.sx_Replace("DATARILR", 1024, ByteConverter.ToDefaultBytes(QASDataR))
                    ' 15/12/2020
                    Apollo.ApolloAPI.sx_Replace("NUMDOC", 1024, ByteConverter.ToDefaultBytes(rej))
                    Apollo.ApolloAPI.sx_Replace("DATDOC", 1024, ByteConverter.ToDefaultBytes(DocumentType))
                    ' Modifiche Custom 30/05/2019
                    Apollo.ApolloAPI.sx_Replace("NOME", 1024, ByteConverter.ToDefaultBytes(" " + Space(2)))


                    ' And binds tighter than Or here: RIFOUT is blank only when ArchivePath is
                    ' empty while editing.
                    If Trim(ArchivePath) = "" And IsEditing = True Then
                        ' qui vuoto perchè ho più Fatture....
                        Apollo.ApolloAPI.sx_Replace("RIFOUT", 1024, ByteConverter.ToDefaultBytes(""))

                    Else
                        Apollo.ApolloAPI.sx_Replace("RIFOUT", 1024, ByteConverter.ToDefaultBytes(s_ErroreRitorno2))
                    End If

                    ' Mid over text padded with seven spaces forces exactly 7 characters, padding
                    ' short codes and cutting long ones; SEGNO is 7 account + 9 amount + 1 flag =
                    ' 17 characters.
                    c_Account = Mid(cod_brick + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 7)
                    c_Causale = Mid((Trim(AmountFormatter.FormatCheckAmountDecimal(totaleconti, 9)) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32)), 1, 9)
                    c_tipo_x_fattura = Mid(AccountFlag + Chr(32), 1, 1)
                    Apollo.ApolloAPI.sx_Replace("SEGNO", 1024, ByteConverter.ToDefaultBytes(c_Account + c_Causale + c_tipo_x_fattura))

                    ' The counterpart account carries the batch total on the AccountFlag side.
                    Dim oConto As New classConti
                    With oConto
                        .sCodice = cod_brick
                        .sDareAvere = Mid(AccountFlag + Chr(32), 1, 1)
                        .dImporto = totaleconti
                        If .sCodice.Trim <> "" Then
                            Conti.Add(oConto)
                        End If
                    End With

                    ' CONTI
                    For Conta = 1 To 9
                        ' In this table each CONTOn is 7 account + 9 amount + 1 side + 14
                        ' description + 1 marker = 32 characters.
                        c_Account = Mid(New String(ablo(Conta).Part1) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 7)
                        c_Causale = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(ablo(Conta).Part2), 9)) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 9)
                        c_tipo_x_fattura = Mid(New String(ablo(Conta).Part6) + Chr(32), 1, 1)

                        c_ali = Mid((New String(ablo(Conta).Part5) + Chr(32)), 1, 1)

                        c_desc1 = Mid(New String(ablo(Conta).Part7) + Space(14), 1, 14)
                        Apollo.ApolloAPI.sx_Replace("CONTO" + Trim(Str(Conta)), 1024, ByteConverter.ToDefaultBytes(c_Account + c_Causale + c_tipo_x_fattura + c_desc1 + c_ali))

                        ' IMPCONTOn holds the unpadded column 8 text of the same slot.
                        Apollo.ApolloAPI.sx_Replace("IMPCONTO" + Trim(Str(Conta)), 1024, ByteConverter.ToDefaultBytes(sdescriz_x_righe(Conta)))

                        Dim oConti As New classConti
                        With oConti
                            .sCodice = c_Account
                            .sDareAvere = c_tipo_x_fattura
                            .dImporto = Val(New String(ablo(Conta).Part2))
                            ' Unused slots have a blank account and are not added to Conti.
                            If .sCodice.Trim <> "" Then
                                Conti.Add(oConti)
                            End If
                        End With

                    Next Conta

                    ' conto di Analitica Principale dove scrivi la distinta
                    c_Account = Mid(VatCode + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 7)
                    ' The extra line takes VatCode as its account, totaleBarre as its amount,
                    ' CategoryCode as its side and the document number as its description.
                    c_Causale = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totaleBarre, 9)) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 9)
                    c_tipo_x_fattura = Mid(CategoryCode + Chr(32), 1, 1)

                    c_ali = " "
                    c_desc1 = Mid(rej + Space(14), 1, 14)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(c_Account + c_Causale + c_tipo_x_fattura + c_desc1 + c_ali))
                    ' IMPBARC is written with CDbl, so RegisterNumber must be numeric text or this
                    ' throws.
                    Apollo.ApolloAPI.sx_PutDouble("IMPBARC", CDbl(RegisterNumber))

                    Dim oBarre As New classConti
                    With oBarre
                        .sCodice = c_Account
                        .sDareAvere = c_tipo_x_fattura
                        .dImporto = totaleBarre
                        If .sCodice.Trim <> "" Then
                            Conti.Add(oBarre)
                        End If
                    End With

                    ' The LastIndexThird area is closed before the Setting144 write starts.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    Apollo.ApolloAPI.sx_Close()
                End If ' end fatture ritenute etc etc...
                ' fine PN
                Dim suB_Anno As String
                ' Characters 4-5 of the batch key; e.g. "12/03/2024" gives "03".
                suB_Anno = Mid(CausMCons, 4, 2)
                ' Second write for the same batch, on the record positioned through BARCODFA.
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_Replace("BARCODE", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(barc)))
                Apollo.ApolloAPI.sx_Replace("DATRIL0", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(ReferenceDate)))
                Apollo.ApolloAPI.sx_Replace("CONTROPART", 1024, ByteConverter.ToDefaultBytes(""))
                Apollo.ApolloAPI.sx_Replace("DATARILEV", 1024, ByteConverter.ToDefaultBytes(QASData))
                Apollo.ApolloAPI.sx_Replace("DATARILR", 1024, ByteConverter.ToDefaultBytes(QASDataR))
                ' 15/12/2020
                Apollo.ApolloAPI.sx_Replace("NUMDOC", 1024, ByteConverter.ToDefaultBytes(rej))

                Apollo.ApolloAPI.sx_Replace("CODCONTO", 1024, ByteConverter.ToDefaultBytes(suB_Anno))

                c_Account = Mid(cod_brick + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 7)
                c_Causale = Mid((Trim(AmountFormatter.FormatCheckAmountDecimal(totaleconti, 9)) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32)), 1, 9)
                c_tipo_x_fattura = Mid(AccountFlag + Chr(32), 1, 1)
                Apollo.ApolloAPI.sx_Replace("SEGNO", 1024, ByteConverter.ToDefaultBytes(c_Account + c_Causale + c_tipo_x_fattura))

                ' CONTI
                For Conta = 1 To 9
                    c_Account = Mid(New String(ablo(Conta).Part1) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 7)
                    c_Causale = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(ablo(Conta).Part2), 9)) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 9)
                    ' In this table CONTOn is wider: 7 account + 9 amount + 3 column 4 text + 9
                    ' column 6 value + 1 marker + 1 side + 14 description = 44 characters.
                    c_tipo_x_fattura = Mid(Trim(New String(ablo(Conta).Part3)) + Chr(32) + Chr(32) + Chr(32), 1, 3)

                    ' In 30/05/2019
                    If (Val(scontoriga(Conta)) = 0) And (Val(New String(ablo(Conta).Part4)) = 0) Then
                        ' When both column 4 and column 6 are numerically zero, column 6 text is
                        ' kept as typed instead of passing through FormatCheckAmount.
                        c_ali = Mid(Trim(New String(ablo(Conta).Part4)) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 9)

                    Else
                        c_ali = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(ablo(Conta).Part4), 9)) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 9)
                    End If
                    c_subali = Mid(New String(ablo(Conta).Part5) + Chr(32), 1, 1)

                    c_segno = Mid(New String(ablo(Conta).Part6) + Chr(32), 1, 1)
                    ' in Custom 30/05/2019
                    c_desc1 = Mid(New String(ablo(Conta).Part7) + Space(14), 1, 14)
                    ' CONTROPARn follows with the column 4 text cut or padded to 6 characters.
                    Apollo.ApolloAPI.sx_Replace("CONTO" + Trim(Str(Conta)), 1024, ByteConverter.ToDefaultBytes(c_Account + c_Causale + c_tipo_x_fattura + c_ali + c_subali + c_segno + c_desc1))


                    ' in 15/12/2020
                    c_contropar = Mid(Trim(scontoriga(Conta)) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32) + Chr(32), 1, 6)
                    ' 26/01/2019
                    Apollo.ApolloAPI.sx_Replace("CONTROPAR" + Trim(Str(Conta)), 1024, ByteConverter.ToDefaultBytes(c_contropar))
                Next Conta

                ' Commit and close end each batch, so batches already written stay stored even if
                ' a later batch aborts.
                Apollo.ApolloAPI.sx_Commit()
                Apollo.ApolloAPI.sx_Close()

                ' Stops once the next start row has reached the last grid row index.
                If contarighe >= FlexConti.RowCount - 1 Then Exit Do


                ' Each batch gets its own barcode.
                barc = AmountFormatter.IncrementWithLimits(barc)

                ' When the incremented barcode equals the string table limit value, the form is
                ' hidden and asked to close, while the loop itself continues.
                If barc = Resources2.StringTable.GetString2(30804) Then
                    Me.Visible = False
                    CloseRequested = True
                    Close()
                End If
            Loop

            ' In read-only mode one record with the barcode value held at loop exit is exported to
            ' a file named from ArchiveKey.
            If AppState.IsReadOnly Then
                Dim result_end = FileHelper.BuildStampedName(AppState.ArchiveKey)
                Dim listScadenze As New List(Of FileHelper.RecordEntry)
                Dim scadenza As New FileHelper.RecordEntry
                scadenza.Title = barc
                scadenza.Detail = "a"
                scadenza.Note = AppState.ArchiveDocumentType
                listScadenze.Add(scadenza)
                FileHelper.ExportRecords(result_end, listScadenze)
            End If


            If Trim(s_ErroreRitorno2) <> "" Then
                ' Same precedence as RIFOUT: save when editing with no ArchivePath, or whenever
                ' ArchivePath is set.
                If Trim(ArchivePath) = "" And IsEditing = True Or Trim(ArchivePath) <> "" Then
                    AppHelpers.SaveDocument(ArchivePath, s_ErroreRitorno2)
                End If
            End If
            Apollo.ApolloAPI.sx_CloseAll()

            ' Balances for all batches are updated together here, so an early exit through uscita
            ' skips this update entirely.
            LedgerDatabase.UpdateAccountBalances(Conti, False)
            ' 1 tells the caller the export ran to completion.
            abort = 1
uscita:
        End Sub

    End Class
End Namespace
