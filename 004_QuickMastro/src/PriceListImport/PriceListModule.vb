' Two routines run over Apollo-style work areas that BatchRunner opens, and every sx_ call acts on
' whichever area was selected last, so the order of the sx_Select calls decides which table is
' read or written. ImportPriceList runs maintenance and purges second-folder records that no other
' table refers to. It then reports unmatched accounts, copies ThirdCursor2 records into the
' second-folder table (moving references in two other tables when a code changes), removes
' duplicate codes and writes five centred header strings. ProcessPriceFiles walks one archive per
' year across a date span and picks movement slots whose account prefixes match a range of aConti.
' It totals debit and credit and adds formatted rows to frmElenco's grid. The second routine
' switches AppState.ClientNote to each archive year and restores it at the end.
Imports Apollo.ApolloAPI
Imports App.Maintenance
Imports AmountTools
Imports ApolloFormatting
Imports Calculations
Imports Data
Imports FileServices
Imports FlexGridLookup2
Imports Formatting
Imports MessageLists
Imports ProgressDialogs
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace PriceListImport
    Module PriceListModule

        ''' <summary>
        ''' CreaAnagrafiche is only passed on to RunMaintenance, and ForzaAggAnag makes the copy
        ''' phase overwrite every matched record without asking. The routine runs in five phases in
        ''' a fixed order: purge, check report, copy, removal of duplicate codes, header write. Each
        ''' phase opens its own tables and closes them when it ends, so a phase can be moved or
        ''' removed without inheriting open areas from another.
        ''' </summary>
        Public Sub ImportPriceList(Optional ByVal CreaAnagrafiche As Boolean = True, Optional ByVal ForzaAggAnag As Boolean = False)

            ' Any runtime error from here on jumps to ErrorHandler, and the remaining phases are
            ' skipped. Records already committed by earlier phases stay written.
            On Error GoTo ErrorHandler

            Dim n_Centra As Integer
            Dim cDitta4, cDitta1, cDitta2, cDitta3, cRagSoc As String
            Dim IdArc, IdDsk, rDitta1, nDitta, rDizio1, rDizio2, rTipcon, rCodCon As String
            Dim rContro, rTipoCes, rCodpag, rDescri, rDescrB, rId_prgiva, rCodage, rIndiriz, rLocalit, rCap_, rProvin As String
            Dim rDescrCat1, rDescrCatS, rSotCon, rSotCon2, rDesCon, rCoDice, rPartIva As String
            Dim Riga As String
            Dim q, nRecRif As Integer
            Dim cCodRif As String
            Dim cRifCod, cRifCf As String
            Dim nGiorno As Integer
            Dim cSesso As String
            Dim fAggiorna As Boolean
            Dim VecchioCodCon As String
            Dim aVuoto, aCivico, aDescrCatS, aPartIva, aCodage, aContro, aTipcon, aCodFisc, aDescrB, aProvin, aCap, aLocalit, aIndiriz, aDescri As String
            Dim cCodStcon As String
            Dim nrecn, nrectot, nrecord As Integer
            Dim cArchivio As String
            Dim ctmpdesc As String
            Dim cTmp As String
            Dim cCodConto As String
            Dim nPresenze As Integer

            Dim FrmStatus As New ProgressForm

            ' The bottom label is computed while Value is still 1, so it reads Int(1 / 20 * 100) =
            ' 5 followed by the suffix string, and only then is the bar moved to 2 of 20.
            FrmStatus.labeltop.Text = StringTable.GetString2(230026)
            FrmStatus.Text = StringTable.GetString2(1316532)
            FrmStatus.ProgressBar.Value = 1
            FrmStatus.ProgressBar.Maximum = 20
            FrmStatus.labelfondo.Text = Str(Int((FrmStatus.ProgressBar.Value / FrmStatus.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
            FrmStatus.ProgressBar.Value = 2
            FrmStatus.Show()
            FrmStatus.Refresh()

            ' Maintenance runs before any table is opened here, so its effects are already in the
            ' tables that the purge and check phases read.
            MaintenanceTasks.RunMaintenance(CreaAnagrafiche, "")

            Dim cCodCli As String

            ' The purge phase runs only when the second-folder table opens. Otherwise the routine
            ' goes straight on to the check phase.
            If BatchRunner.OpenSecondFolderPathTable(StringTable.GetString2(70), True) Then

                'PRIMA CI "RIPULISCO" IL FILE DA EVENTUALI CLIENTI INESISTENTI PER MOTIVI
                'DISASTROSI.
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                ' Each of the three tables is packed once before the scan, under the tag set just
                ' before the pack, so records already marked deleted do not count as references in
                ' the presence checks below.
                sx_Pack()
                BatchRunner.OpenSecondaryTablePathTable(StringTable.GetString2(70), True)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
                sx_Pack()
                BatchRunner.OpenFifthFolderPathTable(StringTable.GetString2(70), True)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
                sx_Pack()

                ' Each customer code is padded or cut to 30 characters to match the key width of
                ' both lookup areas. For example, "C001" is searched as "C001" plus 26 spaces, and
                ' a 35-character code is searched by its first 30 characters only.
                sx_Select(BatchRunner.SecondFolderPathArea)
                sx_GoTop()
                Do While True
                    sx_Select(BatchRunner.SecondFolderPathArea)
                    If sx_Eof() <> 0 Then Exit Do
                    cCodCli = sx_GetString(StringTable.GetString2(31548))
                    nPresenze = 0

                    'IDENTIFICO E ELIMINO GLI ASTERISCATI...
                    sx_Select(BatchRunner.SecondaryCursor)
                    ' A nonzero result from sx_Seek is treated as found. nPresenze counts the
                    ' areas holding the code, from 0 to 2.
                    If sx_Seek(Mid(cCodCli & Space(30), 1, 30)) <> 0 Then
                        nPresenze += 1
                    End If
                    sx_Select(BatchRunner.FifthFolderPathArea)
                    If sx_Seek(Mid(cCodCli & Space(30), 1, 30)) <> 0 Then
                        nPresenze += 1
                    End If
                    ' A customer found in neither the secondary table nor FifthFolderPathArea is marked
                    ' deleted. sx_Delete only marks it, so the Skip below still moves on, and the
                    ' Pack after the loop removes it.
                    If nPresenze = 0 Then
                        'QuestoConto e' asteriscato
                        sx_Select(BatchRunner.SecondFolderPathArea)
                        sx_Delete()
                    End If
                    ' The two seeks above left another area selected, so the customer area has to
                    ' be selected again before Skip, or the wrong table would advance and the loop
                    ' could stop early or never end.
                    sx_Select(BatchRunner.SecondFolderPathArea)
                    sx_Skip(1)
                Loop

                'RIPULISCO GLI ASTERISCATI
                sx_Select(BatchRunner.SecondFolderPathArea)
                sx_Pack()
                sx_Select(BatchRunner.SecondaryCursor)
                sx_Pack()
                sx_Select(BatchRunner.FifthFolderPathArea)
                sx_Pack()

                ' All areas are closed so that the check phase can open them again with its own
                ' index orders.
                sx_CloseAll()

            End If

            ' TmpCodpag counts the rows added to the message list, and it alone decides whether
            ' the list dialog is shown.
            Dim TmpCodpag As Short = 0
            Dim fCodPag As Boolean
            Dim Frm5555 As New MessageLists.MessageListForm

            BatchRunner.OpenFifthFolderPathTable("", True)
            sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
            ' The second-folder table is ordered on the tag used for the customer code and placed
            ' on its first record, so the check loop visits every customer once in key order.
            BatchRunner.OpenSecondFolderPathTable("", True)
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
            sx_GoTop()
            BatchRunner.RunOrderedPageBatch("", True)
            sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))

            Dim cFiltro As String
            Dim nIdxTmpcon As Integer = 0
            ' For each customer, the loop first looks in ThirdCursor2 for a key built from a fixed
            ' prefix and the code padded to 45 characters. If that fails, it looks for cTmp padded
            ' to 21 characters under a second tag.
            Do While True
                sx_Select(BatchRunner.SecondFolderPathArea)
                If sx_Eof() <> 0 Then Exit Do

                cCodConto = sx_GetString(StringTable.GetString2(31548))

                ' The counter passes 20 on every 21st record and is then reset to 0, so the
                ' progress form is repainted about once per 21 customers and not on each one.
                nIdxTmpcon += 1
                If nIdxTmpcon > 20 Then
                    nIdxTmpcon = 0
                    FrmStatus.Show()
                    FrmStatus.Refresh()
                End If

                cTmp = sx_GetString(StringTable.GetString2(94182)).Trim

                ctmpdesc = sx_GetString(StringTable.GetString2(31592)).Trim

                fCodPag = False

                sx_Select(BatchRunner.ThirdCursor2)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))

                fCodPag = sx_Seek(StringTable.GetString2(16802) & Mid(cCodConto & Space(45), 1, 45)) <> 0

                ' When the code is not found, a second lookup by cTmp decides whether the account
                ' is reported.
                If Not fCodPag Then
                    sx_Select(BatchRunner.ThirdCursor2)
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
                    fCodPag = sx_Seek(StringTable.GetString2(16802) & Mid(cTmp & Space(21), 1, 21)) <> 0
                End If
                ' The first tag is restored whatever the outcome, so the next customer's first
                ' seek runs against the code index again and not against the cTmp index.
                sx_Select(BatchRunner.ThirdCursor2)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))

                If fCodPag = False Then
                    sx_Select(BatchRunner.FifthFolderPathArea)

                    ' Restricts FifthFolderPathArea to the current archive; nrecord counts the matching
                    ' rows.
                    cArchivio = StringTable.GetString2(59736) & AppState.ClientNote
                    ' The filter text is rebuilt on each unmatched customer, but
                    ' AppState.ClientNote does not change inside the loop, so it always gives the
                    ' same filter.
                    cFiltro = StringTable.GetString2(299526) & cArchivio & StringTable.GetString2(1978)
                    sx_SetFilter(cFiltro)
                    nrecord = sx_Query(cFiltro)

                    ' VB's And does not short-circuit, so the seek runs even when the filter
                    ' matched no rows. A customer is reported with the first message when it is
                    ' missing from a non-empty filtered set. Otherwise it is reported with the
                    ' second message only if its cTmp value is blank.
                    If sx_Seek(cCodConto) = 0 And nrecord > 0 Then
                        Frm5555.AddGridRow(Trim(cCodConto) & StringTable.GetString2(1316560), "", False)
                        TmpCodpag += 1
                    Else
                        'verifichiamo che non sia un errore nella definizione del sottoconto...
                        If cTmp = "" Then
                            Frm5555.AddGridRow(Mid(cCodConto, 1, 30) & StringTable.GetString2(1316770), "", False)
                            TmpCodpag += 1
                        End If
                    End If

                End If
                sx_Select(BatchRunner.SecondFolderPathArea)
                sx_Skip(1)
            Loop

            sx_CloseAll()

            ' The dialog appears only when at least one customer was reported, and the form is
            ' closed in either case so it is not left open when the copy phase begins.
            If TmpCodpag > 0 Then
                Frm5555.ShowDialog()
            End If
            Frm5555.Close()

            AppHelpers.RemoveDuplicateRecords()

            If BatchRunner.OpenSecondFolderPathTable(StringTable.GetString2(70), True) Then

                ' The copy phase needs both the second-folder table and the table opened by
                ' RunOrderedPageBatch. If either fails to open, the copy is skipped but the later
                ' phases still run.
                If BatchRunner.RunOrderedPageBatch("", True) Then
                    sx_GoTop()

                    nrectot = sx_RecCount()
                    nrecn = 1
                    ' Every ThirdCursor2 record is read into locals first. Whether it is copied
                    ' depends only on its aTipcon value and on the first character of cCodStcon.
                    Do While True
                        sx_Select(BatchRunner.ThirdCursor2)
                        If sx_Eof() <> 0 Then Exit Do
                        cCodStcon = sx_GetString(StringTable.GetString2(103644))
                        ' The code is padded to 30 characters here, once, so both the seek and the
                        ' value written back use the same fixed width.
                        cCodCli = Mid(sx_GetString(StringTable.GetString2(31548)) & Space(30), 1, 30)
                        aDescri = sx_GetString(StringTable.GetString2(31592))
                        aIndiriz = Trim(sx_GetString(StringTable.GetString2(31608)))
                        aLocalit = sx_GetString(StringTable.GetString2(31624))
                        aCap = sx_GetString(StringTable.GetString2(31632))
                        aProvin = sx_GetString(StringTable.GetString2(31616))
                        aDescrB = sx_GetString(StringTable.GetString2(94174))
                        aCodFisc = UCase(sx_GetString(StringTable.GetString2(31600))).Trim
                        aTipcon = sx_GetString(StringTable.GetString2(94182))
                        aContro = sx_GetString(StringTable.GetString2(132088))
                        aCodage = sx_GetString(StringTable.GetString2(132102))
                        aPartIva = sx_GetString(StringTable.GetString2(299542)).Trim
                        aDescrCatS = sx_GetString(StringTable.GetString2(299586)).Trim
                        aCivico = Trim(sx_GetString(StringTable.GetString2(151604)))
                        ' The house number is joined to the address with the separator string, and
                        ' the result is trimmed so that an empty house number leaves no trailing
                        ' separator at the edge.
                        aIndiriz = Trim(aIndiriz & StringTable.GetString2(480) & aCivico)
                        aVuoto = StringTable.GetString2(480)
                        ' The cPrec values are declared inside the loop and reset to empty on each
                        ' record, so nothing read from one matched record carries over to the
                        ' next.
                        Dim cPrec01 As String = ""
                        Dim cPrec02 As String = ""
                        Dim cPrec03 As String = ""
                        Dim cPrec04 As String = ""
                        Dim cPrec05 As String = ""
                        Dim cPrec06 As String = ""
                        Dim cPrec07 As String = ""
                        Dim cPrec08 As String = ""
                        Dim cPrec09 As String = ""
                        Dim cPrec10 As String = ""
                        ' The record is copied only when aTipcon equals this fixed string-table
                        ' value and cCodStcon starts with the same prefix the check phase used in
                        ' its seeks. All other records are passed over.
                        If aTipcon = StringTable.GetString2(106) And Mid(cCodStcon, 1, 1) = StringTable.GetString2(16802) Then
                            sx_Select(BatchRunner.SecondFolderPathArea)
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                            fCodPag = sx_Seek(Mid(cCodCli & Space(30), 1, 30)) <> 0
                            ' The second lookup is used only when aCodFisc is longer than 10
                            ' characters, and the value is padded or cut to 16 characters. For
                            ' example, an 11-character value is searched with 5 trailing spaces,
                            ' and a 20-character value by its first 16 characters.
                            If Not fCodPag And Len(aCodFisc) > 10 Then
                                sx_Select(BatchRunner.SecondFolderPathArea)
                                sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
                                fCodPag = sx_Seek(Mid(aCodFisc & Space(16), 1, 16)) <> 0
                            End If
                            ' VecchioCodCon starts as the incoming code. For a record found by the
                            ' second key it becomes the stored code, which can differ from the
                            ' incoming one, and that difference is what triggers moving the
                            ' references further on.
                            VecchioCodCon = cCodCli
                            fAggiorna = False
                            If Not fCodPag Then
                                ' A record that was not found is appended blank and always filled,
                                ' with no question asked.
                                sx_AppendBlank()
                                fAggiorna = True
                            Else
                                VecchioCodCon = sx_GetString(StringTable.GetString2(31548))
                                ctmpdesc = sx_GetString(StringTable.GetString2(31592)).Trim
                                ' cTmp is read from the same field that later receives aCodFisc,
                                ' so comparing it with aCodFisc compares like with like.
                                cTmp = UCase(sx_GetString(StringTable.GetString2(94182))).Trim
                                cPrec01 = sx_GetString(StringTable.GetString2(930766)).Trim
                                cPrec02 = sx_GetString(StringTable.GetString2(299552)).Trim
                                cPrec03 = sx_GetString(StringTable.GetString2(347210)).Trim
                                cPrec04 = sx_GetString(StringTable.GetString2(299566)).Trim
                                cPrec05 = sx_GetString(StringTable.GetString2(299586)).Trim
                                cPrec06 = sx_GetString(StringTable.GetString2(772318)).Trim
                                cPrec07 = sx_GetString(StringTable.GetString2(772326)).Trim
                                cPrec08 = sx_GetString(StringTable.GetString2(772334)).Trim
                                cPrec09 = sx_GetString(StringTable.GetString2(772342)).Trim
                                cPrec10 = sx_GetString(StringTable.GetString2(772350)).Trim
                                ' A matched record is overwritten only when its code or its stored
                                ' value differs from the incoming record and the user answers Yes.
                                ' A match with identical values is left as it is unless
                                ' ForzaAggAnag is set.
                                If Trim(VecchioCodCon) <> Trim(cCodCli) Or cTmp <> aCodFisc Then
                                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(1316926) & VecchioCodCon & StringTable.GetString2(1317032) & cTmp & StringTable.GetString2(1317050) & cCodCli & StringTable.GetString2(1317032) & aCodFisc & StringTable.GetString2(1317084), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                                        fAggiorna = True
                                    End If
                                End If
                            End If
                            If ForzaAggAnag Then
                                fAggiorna = True
                            End If
                            If fAggiorna Then
                                ' cSesso keeps its default unless aCodFisc has more than 10
                                ' characters and the number at positions 10–11 is above 40. For
                                ' example, "45" there gives 45, which selects the second value,
                                ' while "12", or non-digits read by Val as 0, keeps the default.
                                cSesso = StringTable.GetString2(88)
                                If Len(aCodFisc) > 10 Then
                                    nGiorno = CInt(Val(Mid(aCodFisc, 10, 2)))
                                    If nGiorno > 40 Then
                                        cSesso = StringTable.GetString2(330)
                                    End If
                                End If
                                ' The customer area is selected again so that the writes land on
                                ' the appended or sought record. Note that field 31600 receives
                                ' aVuoto, while aContro and aCodage go to fields other than the
                                ' ones they were read from in ThirdCursor2.
                                sx_Select(BatchRunner.SecondFolderPathArea)
                                sx_Replace(StringTable.GetString2(31548), 1024, ByteConverter.ToDefaultBytes(cCodCli))
                                sx_Replace(StringTable.GetString2(31592), 1024, ByteConverter.ToDefaultBytes(aDescri))
                                sx_Replace(StringTable.GetString2(31608), 1024, ByteConverter.ToDefaultBytes(aIndiriz))
                                sx_Replace(StringTable.GetString2(31624), 1024, ByteConverter.ToDefaultBytes(aLocalit))
                                sx_Replace(StringTable.GetString2(31632), 1024, ByteConverter.ToDefaultBytes(aCap))
                                sx_Replace(StringTable.GetString2(31616), 1024, ByteConverter.ToDefaultBytes(aProvin))
                                sx_Replace(StringTable.GetString2(94174), 1024, ByteConverter.ToDefaultBytes(aDescrB))
                                sx_Replace(StringTable.GetString2(31600), 1024, ByteConverter.ToDefaultBytes(aVuoto))
                                sx_Replace(StringTable.GetString2(94182), 1024, ByteConverter.ToDefaultBytes(aCodFisc))
                                sx_Replace(StringTable.GetString2(31582), 1024, ByteConverter.ToDefaultBytes(aContro))
                                sx_Replace(StringTable.GetString2(299542), 1024, ByteConverter.ToDefaultBytes(aCodage))
                                sx_Replace(StringTable.GetString2(299566), 1024, ByteConverter.ToDefaultBytes(aPartIva))
                                sx_Replace(StringTable.GetString2(299552), 1024, ByteConverter.ToDefaultBytes(cSesso))
                                sx_Replace(StringTable.GetString2(299586), 1024, ByteConverter.ToDefaultBytes(aDescrCatS))
                                ' The customer record is committed before the reference tables are
                                ' opened, so the new code is stored even if moving the references
                                ' then fails.
                                sx_Commit()
                                ' References are moved only when the code itself changed. Each
                                ' change scans the whole secondary table and the whole fifth
                                ' table, so the cost grows with the number of changed codes times
                                ' the size of those tables.
                                If Trim(VecchioCodCon) <> Trim(cCodCli) Then
                                    BatchRunner.OpenSecondaryTablePathTable(StringTable.GetString2(70), True)
                                    Do While True
                                        If sx_Eof() <> 0 Then Exit Do
                                        cRifCod = sx_GetString(StringTable.GetString2(463068)).Trim
                                        cRifCf = sx_GetString(StringTable.GetString2(1317140)).Trim
                                        ' A reference row is moved when its code equals the old
                                        ' code, or when its stored value equals aCodFisc and is
                                        ' not empty. A moved row with an empty value also receives
                                        ' aCodFisc, so later runs can match it by that value.
                                        If Trim(VecchioCodCon) = cRifCod Or (cRifCf = aCodFisc And cRifCf <> "") Then
                                            sx_Replace(StringTable.GetString2(463068), 1024, ByteConverter.ToDefaultBytes(cCodCli))
                                            If cRifCf = "" Then
                                                sx_Replace(StringTable.GetString2(1317140), 1024, ByteConverter.ToDefaultBytes(aCodFisc))
                                            End If
                                        End If
                                        sx_Skip(1)
                                    Loop
                                    sx_Commit()
                                    ' Only the secondary table is closed here. The customer area
                                    ' and ThirdCursor2 stay open for the rest of the copy loop.
                                    sx_Close()
                                    BatchRunner.OpenFifthFolderPathTable(StringTable.GetString2(70), True)
                                    Do While True
                                        If sx_Eof() <> 0 Then Exit Do
                                        cRifCod = sx_GetString(StringTable.GetString2(538064)).Trim
                                        cRifCf = sx_GetString(StringTable.GetString2(1317152)).Trim
                                        If Trim(VecchioCodCon) = cRifCod Or (cRifCf = aCodFisc And cRifCf <> "") Then
                                            sx_Replace(StringTable.GetString2(538064), 1024, ByteConverter.ToDefaultBytes(cCodCli))
                                            If cRifCf = "" Then
                                                sx_Replace(StringTable.GetString2(1317152), 1024, ByteConverter.ToDefaultBytes(aCodFisc))
                                            End If
                                        End If
                                        sx_Skip(1)
                                    Loop
                                    sx_Commit()
                                    sx_Close()
                                End If
                            End If
                        End If
                        ' ThirdCursor2 is selected again because the writes and reference scans
                        ' above left another area selected.
                        sx_Select(BatchRunner.ThirdCursor2)
                        sx_Skip(1)
                        If sx_Eof() <> 0 Then Exit Do
                        nrecn += 1
                    Loop
                    sx_Select(BatchRunner.ThirdCursor2)
                    sx_Close()
                End If

                sx_Select(BatchRunner.SecondFolderPathArea)
                sx_Close()
            End If

            ' The progress form is closed after the copy phase, so duplicate removal and the
            ' header write run without it.
            FrmStatus.Close()

            'ELIMINO I CODICI DOPPI
            If BatchRunner.OpenSecondFolderPathTable(StringTable.GetString2(70), True) Then

                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                sx_GoTop()

                Do While True
                    cCodRif = sx_GetString(StringTable.GetString2(31548))
                    nRecRif = sx_RecNo()
                    q = sx_QueryRecCount()
                    ' The forward scan runs only when sx_QueryRecCount reports more than one
                    ' record. It then goes to the end of the file and marks every later record
                    ' with the same code but another record number. The single Pack afterwards
                    ' removes all of them at once.
                    If q > 1 Then
                        Do While True
                            sx_Skip(1)
                            If sx_Eof() <> 0 Then Exit Do
                            Riga = sx_GetString(StringTable.GetString2(31548))
                            If Riga = cCodRif And Not (nRecRif = sx_RecNo()) Then
                                sx_Delete()
                            End If
                        Loop
                        sx_Pack()
                    End If
                    ' After the scan, the loop returns to the kept record and moves one step past
                    ' it, so each code is checked once as the kept record.
                    sx_Go(nRecRif)
                    sx_Skip(1)
                    If sx_Eof() <> 0 Then Exit Do
                Loop

                sx_Close()
            End If

            ' Record 1 of the table opened here provides the header values. The fields are read
            ' before the table is closed because they cannot be read once it is closed.
            BatchRunner.RunUnorderedBatch("", True)
            sx_Go(1)
            IdArc = sx_GetString(StringTable.GetString2(79034))
            IdDsk = sx_GetString(StringTable.GetString2(79042))
            rDitta1 = sx_GetString(StringTable.GetString2(79050))
            nDitta = sx_GetString(StringTable.GetString2(104080))
            rDizio1 = sx_GetString(StringTable.GetString2(104088))
            rDizio2 = sx_GetString(StringTable.GetString2(104096))
            rTipcon = sx_GetString(StringTable.GetString2(104104))
            rCodCon = sx_GetString(StringTable.GetString2(104112))
            rContro = sx_GetString(StringTable.GetString2(174328))
            rTipoCes = sx_GetString(StringTable.GetString2(174336))
            rCodpag = sx_GetString(StringTable.GetString2(174346))
            rDescri = sx_GetString(StringTable.GetString2(174356))
            rDescrB = sx_GetString(StringTable.GetString2(425342))
            rId_prgiva = sx_GetString(StringTable.GetString2(314540))
            rCodage = sx_GetString(StringTable.GetString2(251538))
            rIndiriz = sx_GetString(StringTable.GetString2(425978))
            rLocalit = sx_GetString(StringTable.GetString2(314550))
            rCap_ = sx_GetString(StringTable.GetString2(314560))
            rProvin = sx_GetString(StringTable.GetString2(352148))
            rDescrCat1 = sx_GetString(StringTable.GetString2(450984))
            rDescrCatS = sx_GetString(StringTable.GetString2(451040))
            rSotCon = sx_GetString(StringTable.GetString2(104120))
            rSotCon2 = sx_GetString(StringTable.GetString2(104130))
            rDesCon = sx_GetString(StringTable.GetString2(104140))
            rCoDice = sx_GetString(StringTable.GetString2(314570))
            rPartIva = sx_GetString(StringTable.GetString2(251364))

            sx_Close()

            cRagSoc = Trim(rDitta1)
            cDitta3 = Trim(rDizio2)
            ' cDitta2 joins two trimmed fields with the separator string before it is centred like
            ' the other four header strings.
            cDitta2 = Trim(rTipcon) & StringTable.GetString2(480) & Trim(rCodCon)
            cDitta1 = Trim(rDizio1)
            cDitta4 = Trim(nDitta)

            ' Each string is centred in a 30-character line: n = Math.Round((30 − length) / 2),
            ' with banker's rounding, then n spaces before the text and n + 1 after it. For
            ' example, length 20 gives 5 and a 31-character result, length 21 gives 4.5, which
            ' rounds to 4, and a 30-character result, and length 34 gives −2, which is clamped to
            ' 0, so the text keeps only one trailing space.
            n_Centra = CInt(Math.Round((30 - Len(cRagSoc)) / 2, 0))
            If n_Centra < 0 Then n_Centra = 0
            cRagSoc = Space(n_Centra) & cRagSoc & Space(n_Centra + 1)

            n_Centra = CInt(Math.Round((30 - Len(cDitta3)) / 2, 0))
            If n_Centra < 0 Then n_Centra = 0
            cDitta3 = Space(n_Centra) & cDitta3 & Space(n_Centra + 1)

            n_Centra = CInt(Math.Round((30 - Len(cDitta2)) / 2, 0))
            If n_Centra < 0 Then n_Centra = 0
            cDitta2 = Space(n_Centra) & cDitta2 & Space(n_Centra + 1)

            n_Centra = CInt(Math.Round((30 - Len(cDitta1)) / 2, 0))
            If n_Centra < 0 Then n_Centra = 0
            cDitta1 = Space(n_Centra) & cDitta1 & Space(n_Centra + 1)

            n_Centra = CInt(Math.Round((30 - Len(cDitta4)) / 2, 0))
            If n_Centra < 0 Then n_Centra = 0
            cDitta4 = Space(n_Centra) & cDitta4 & Space(n_Centra + 1)

            ' SISTEMA LA RAGIONE SOCIALE
            BatchRunner.WaitForTertiaryUse(StringTable.GetString2(70))
            ' The five centred strings are written into record 1 of the area that is selected
            ' after WaitForTertiaryUse, and sx_CloseAll then closes every area.
            sx_Go(1)
            sx_Replace(StringTable.GetString2(1317164), 1024, ByteConverter.ToDefaultBytes(cRagSoc))
            sx_Replace(StringTable.GetString2(1317174), 1024, ByteConverter.ToDefaultBytes(cDitta3))
            sx_Replace(StringTable.GetString2(1317184), 1024, ByteConverter.ToDefaultBytes(cDitta2))
            sx_Replace(StringTable.GetString2(1317194), 1024, ByteConverter.ToDefaultBytes(cDitta1))
            sx_Replace(StringTable.GetString2(1317204), 1024, ByteConverter.ToDefaultBytes(cDitta4))
            sx_CloseAll()

            ' The routine returns here on success so that it does not fall through into the error
            ' handler.
            Return

ErrorHandler:
            ' The handler closes every open area before showing the error text, so a failed run
            ' leaves no table open.
            sx_CloseAll()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(175618) & Err.Description, MsgBoxStyle.Critical, StringTable.GetString2(1720))
        End Sub

        ''' <summary>
        ''' The function returns 3 when nDa &gt; nA (after a warning) or when no grid row was added,
        ''' and 0 otherwise. aConti is read only at indexes nDa to nA, and only by its first 3
        ''' characters. An empty vCodice accepts any account whose prefix matches. Otherwise the
        ''' first 7 characters of the slot's account must equal vCodice. vDataIni and vDataFin are
        ''' read as text with the day at positions 1–2, the month at 4–5 and the year at 7–10.
        ''' </summary>
        Public Function ProcessPriceFiles(ByRef nRisultato As Object, ByRef aConti As Object, ByVal nDa As Integer, ByVal nA As Integer, ByRef vDataIni As Object, ByRef vDataFin As Object, ByRef vCodice As Object, ByRef frmElenco As GridLookupForm) As Short
            Dim cAnnoNum As String
            Dim cRifDoc As String
            Dim cSegnoB As String
            Dim nImpB As Decimal
            Dim cSegnoA As String
            Dim nImpA As Decimal
            Dim cContoA As String
            Dim nNumRiga As Integer
            Dim cDescDoc, cTotAvere, cTotDare, cImporto As String
            Dim nAaMov, nMmMov, nGgMov, nAaFin, nMmFin, nGgFin, nAaIni, nMmIni, nGgIni As Integer
            Dim cDataMovFmt, cDataRegFmt, cCausale As String
            Dim rAnag18, rAnag17, rAnag16, rAnag15, rAnag14, rAnag13, rAnag12, rAnag11, rAnag10, rTipcon, rAnag08, rAnag07, rAnag06, rAnag05, rAnag04, rAnag03, rDesCon, rCodCon As String
            Dim vInizio As Object
            Dim vIdx As Object
            Dim nTrovato As Integer
            Dim cRigaConto, cCampoConto, cDescRiga, cCampoDesc As String
            Dim nLenCod As Integer
            Dim nCol As Integer
            Dim cTipoMov, cDescAgg, cSpazio25, cCodConto, cDescMov, cNumDoc, cSegnoOrig, cSegno As String
            Dim nValido As Integer
            Dim cDataMovOrig, cDataMov, cDataReg As String
            Dim nPercPrec, nPerc, nRecLetti, nRecTot As Integer
            Dim cFileArch, cAnnoBreve, cSpazio30, cUltimoConto As String
            Dim nRighe As Integer
            Dim cAnnoCorrente, cAnnoElab, cAnnoFin, cAnnoIni, cSegnoSaldo2, cSegnoSaldo1 As String
            Dim nSaldo2, nSaldo1, nAvere2, nDare2, nAvere1, nDare1 As Decimal
            Dim cDataFin, cDataIni, cCodPad As String
            Dim cCodVuoto As String = ""
            Dim dTot_dare, dTot_avere As Decimal
            Dim nDopo As Short
            Dim vConta As Object
            Dim nMovimenti As Short
            Dim nImporto As Double
            Dim cSaldo As String
            Dim nInRange As Short
            Dim FrmStatus As ProgressForm
            Dim ClasseCo As DateFormatter

            If nDa > nA Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(1317214), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Return 3
            Else
                nRisultato = 0
                vInizio = nDa
                dTot_avere = 0
                dTot_dare = 0
                cCodPad = Mid(cCodVuoto & Space(7), 1, 7)
                cDataIni = CStr(vDataIni)
                cDataFin = CStr(vDataFin)
                sx_CloseAll()
                BatchRunner.RunOrderedPageBatch("", True)

                nDare1 = 0
                nAvere1 = 0
                nDare2 = 0
                nAvere2 = 0
                nSaldo1 = nDare1 - nAvere1
                nSaldo2 = nDare2 - nAvere2
                If nSaldo1 < 0 Then
                    nSaldo1 = nAvere1 - nDare1
                    cSegnoSaldo1 = StringTable.GetString2(46)
                Else
                    cSegnoSaldo1 = StringTable.GetString2(64)
                End If
                If nSaldo2 < 0 Then
                    nSaldo2 = nAvere2 - nDare2
                    cSegnoSaldo2 = StringTable.GetString2(46)
                Else
                    cSegnoSaldo2 = StringTable.GetString2(64)
                End If

                ' The year range comes from positions 7–10 of each date, so a start date with
                ' "2021" there and an end date with "2023" make the loop visit the archives for
                ' 2021, 2022 and 2023.
                cAnnoIni = Mid(cDataIni, 7, 4)
                cAnnoFin = Mid(cDataFin, 7, 4)
                cAnnoElab = cAnnoIni
                ' The current ClientNote is kept both to restore it after the year loop and to
                ' compare it with each movement's two-digit year when rows are added to the grid.
                cAnnoCorrente = AppState.ClientNote
                vConta = 0
                nMovimenti = 0
                nRighe = 0
                cUltimoConto = StringTable.GetString2(1107134)
                cSpazio30 = Space(30)

                FrmStatus = New ProgressForm
                FrmStatus.ProgressBar.Maximum = 100

                Do While True
                    ' The short year is the last two digits of the four-digit year, for example
                    ' "21" for "2021". The archive file name is built from AppState values, the
                    ' short year and a fixed suffix. Years whose file does not exist are skipped
                    ' entirely.
                    cAnnoBreve = Mid(cAnnoElab, 3, 2)
                    cFileArch = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & cAnnoBreve & StringTable.GetString2(90252)
                    If Dir(cFileArch, FileAttribute.Normal) <> "" Then
                        FrmStatus.labeltop.Text = StringTable.GetString2(1225438) & Trim(cAnnoElab)
                        FrmStatus.Text = StringTable.GetString2(1225380)
                        FrmStatus.ProgressBar.Value = 1
                        FrmStatus.labelfondo.Text = Str(Int((FrmStatus.ProgressBar.Value / FrmStatus.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                        FrmStatus.Show()
                        FrmStatus.Refresh()

                        ' ClientNote and ArchiveKey are switched to the short year before
                        ' rll_setfile, so the table opened next belongs to this year's archive and
                        ' not to the current one.
                        AppState.ClientNote = cAnnoBreve
                        AppState.ArchiveKey = AppState.ClientNote
                        FileSetup.rll_setfile()

                        BatchRunner.OpenReportQuantityColumnTable("", True)
                        nRecTot = sx_RecCount()
                        nRecLetti = 0
                        nPerc = 0
                        nPercPrec = 0
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                        sx_Select(BatchRunner.LastIndexThird)
                        ' Turbo read is switched on for the sequential scan and switched off again
                        ' before the area is closed.
                        sx_SetTurboRead(-1)

                        ' The scan starts at the start date in year-month-day key form, for
                        ' example "20210305" for 05 March 2021. If that key is not found, the
                        ' search tries year and month, "202103", then the year alone, "2021", and
                        ' finally the top of the file.
                        sx_Seek(Mid(cDataIni, 7, 4) & Mid(cDataIni, 4, 2) & Mid(cDataIni, 1, 2))
                        If Not sx_Found() Then
                            sx_Seek(Mid(cDataIni, 7, 4) & Mid(cDataIni, 4, 2))
                            If Not sx_Found() Then
                                sx_Seek(Mid(cDataIni, 7, 4))
                                If Not sx_Found() Then sx_GoTop()
                            End If
                        End If

                        ' Each pass of this loop produces at most one movement. A record with
                        ' several valid slots is handled over several passes, because the record
                        ' is skipped only once its last slot has been read.
                        Do While True
                            vConta = vConta + 1
                            nRecLetti += 1
                            ' Progress is Int(read / total × 100), clamped to 1–100, and the form
                            ' is repainted only when that value changes. For example, with 400
                            ' records, reads 4 to 7 all show 1% and read 8 moves it to 2%. The
                            ' very first pass does not repaint.
                            If nRecLetti > 1 Or Not (nPercPrec = nPerc) Then
                                nPerc = CInt(Int(nRecLetti / nRecTot * 100))
                                If nPerc = 0 Then nPerc = 1
                                If nPerc > 100 Then nPerc = 100
                                If Not (nPerc = nPercPrec) Then
                                    FrmStatus.ProgressBar.Maximum = 100
                                    FrmStatus.ProgressBar.Value = nPerc
                                    FrmStatus.labeltop.Text = StringTable.GetString2(1225570) & Trim(cAnnoElab)
                                    FrmStatus.labelfondo.Text = Str(Int((FrmStatus.ProgressBar.Value / FrmStatus.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                                    nPercPrec = nPerc
                                    FrmStatus.Show()
                                    FrmStatus.Refresh()
                                End If
                            End If

                            sx_Select(BatchRunner.LastIndexThird)
                            If sx_Eof() <> 0 Then Exit Do

                            ' Slots 0 to 9 of a record are read from paired description and
                            ' account fields named by a prefix plus the slot number. Slot 10 uses
                            ' a single account field and then sets nCol to 11, which marks the
                            ' record as finished. nCol starts at 0 and is reset to 0 when it is
                            ' above 10, so each new record starts again at slot 0.
                            Do While True
                                cDataReg = Space(6)
                                cDataMov = Space(6)
                                cDataMovOrig = Space(6)
                                nImporto = 0
                                nValido = 0
                                cSegno = StringTable.GetString2(480)
                                cSegnoOrig = StringTable.GetString2(480)
                                cNumDoc = Space(5)
                                cDescMov = Space(25)
                                cCodConto = Space(7)
                                cSpazio25 = Space(25)
                                cDescAgg = Space(25)
                                cTipoMov = StringTable.GetString2(360)
                                nValido = 0
                                If nCol > 10 Then nCol = 0
                                cSegno = StringTable.GetString2(480)
                                sx_Select(BatchRunner.LastIndexThird)
                                nLenCod = 3
                                If nCol < 10 Then
                                    cCampoDesc = StringTable.GetString2(134940) & Trim(Str(nCol))
                                    cDescRiga = sx_GetString(cCampoDesc)
                                    cCampoConto = StringTable.GetString2(134930) & Trim(Str(nCol))
                                    cRigaConto = sx_GetString(cCampoConto)
                                    nTrovato = 0
                                    ' A slot whose first three characters are blank is skipped.
                                    ' Otherwise its 3-character prefix is compared with each entry
                                    ' of aConti from nDa to nA, and the first match decides the
                                    ' result.
                                    If Mid(cRigaConto, 1, nLenCod) <> Space(nLenCod) Then
                                        For vIdx = vInizio To nA
                                            If Mid(cRigaConto, 1, nLenCod) = Mid(CStr(aConti(vIdx)), 1, nLenCod) Then
                                                If vCodice = "" Then
                                                    nTrovato = 1
                                                    Exit For
                                                End If
                                                If vCodice = Mid(cRigaConto, 1, 7) Then
                                                    nTrovato = 1
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                        If nTrovato = 1 Then
                                            nValido = 1
                                            ' Each slot's account text holds the account code in
                                            ' characters 1–7, a 9-character amount in characters
                                            ' 8–16 and a sign in character 17. The amount is
                                            ' normalised, converted with Val and rounded to 2
                                            ' decimals.
                                            cCodConto = Mid(cRigaConto, 1, 7)
                                            cSegno = Mid(cRigaConto, 17, 1)
                                            cSegnoOrig = cSegno
                                            nImporto = Math.Round(Val(AmountFormatter.NormalizeDecimalText(Mid(cRigaConto, 8, 9))), 2)
                                            If nCol = 0 Then
                                                cDescAgg = Space(25)
                                            Else
                                                cDescAgg = cDescRiga
                                            End If
                                            ' ThirdCursor2 is searched only when the account code
                                            ' differs from the previous one. Consecutive slots
                                            ' with the same code reuse the cached rCodCon, rTipcon
                                            ' and the other values.
                                            If cUltimoConto <> cCodConto Then
                                                cUltimoConto = cCodConto
                                                sx_Select(BatchRunner.ThirdCursor2)
                                                If sx_Seek(cCodConto) <> 0 Then
                                                    rCodCon = Trim(sx_GetString(StringTable.GetString2(31548)))
                                                    rDesCon = Trim(sx_GetString(StringTable.GetString2(31592)))
                                                    rAnag03 = Trim(sx_GetString(StringTable.GetString2(31608)))
                                                    rAnag04 = Trim(sx_GetString(StringTable.GetString2(31624)))
                                                    rAnag05 = Trim(sx_GetString(StringTable.GetString2(31632)))
                                                    rAnag06 = Trim(sx_GetString(StringTable.GetString2(31616)))
                                                    rAnag07 = sx_GetString(StringTable.GetString2(94174))
                                                    rAnag08 = Trim(sx_GetString(StringTable.GetString2(31600)))
                                                    rTipcon = sx_GetString(StringTable.GetString2(94182))
                                                    rAnag10 = sx_GetString(StringTable.GetString2(31566))
                                                    rAnag11 = sx_GetString(StringTable.GetString2(31582))
                                                    rAnag12 = sx_GetString(StringTable.GetString2(132088))
                                                    rAnag13 = sx_GetString(StringTable.GetString2(132102))
                                                    rAnag14 = sx_GetString(StringTable.GetString2(132118))
                                                    rAnag15 = sx_GetString(StringTable.GetString2(132132))
                                                    rAnag16 = sx_GetString(StringTable.GetString2(132142))
                                                    rAnag17 = sx_GetString(StringTable.GetString2(132162))
                                                    rAnag18 = sx_GetString(StringTable.GetString2(132184))
                                                Else
                                                    nValido = 0
                                                End If
                                                sx_Select(BatchRunner.LastIndexThird)
                                            End If
                                            ' Only accounts whose rTipcon equals the same
                                            ' string-table value used by the copy phase of
                                            ' ImportPriceList stay valid.
                                            If rTipcon <> StringTable.GetString2(106) Then nValido = 0
                                        End If
                                    End If
                                    nCol += 1
                                Else
                                    ' Slot 10 matches on the 3-character prefix only and ignores
                                    ' vCodice. It is valid only when its amount is not zero, and
                                    ' it is given a 14-space extra description.
                                    nValido = 0
                                    cRigaConto = sx_GetString(StringTable.GetString2(134958))
                                    For vIdx = vInizio To nA
                                        If Mid(cRigaConto, 1, nLenCod) = Mid(CStr(aConti(vIdx)), 1, nLenCod) Then
                                            cCodConto = Mid(cRigaConto, 1, 7)
                                            cSegno = Mid(cRigaConto, 17, 1)
                                            cSegnoOrig = cSegno
                                            nImporto = Math.Round(Val(AmountFormatter.NormalizeDecimalText(Mid(cRigaConto, 8, 9))), 2)
                                            cDescAgg = Space(14)
                                            If Math.Abs(nImporto) > 0 Then nValido = 1
                                            Exit For
                                        End If
                                    Next
                                    nCol = 11
                                End If

                                sx_Select(BatchRunner.LastIndexThird)
                                cNumDoc = sx_GetString(StringTable.GetString2(134854))
                                cNumDoc = AmountFormatter.NormalizeTextSafe(cNumDoc)
                                cDataReg = sx_GetString(StringTable.GetString2(134866))
                                cDataMov = sx_GetString(StringTable.GetString2(134882))
                                cDescMov = sx_GetString(StringTable.GetString2(132866))
                                cCausale = sx_GetString(StringTable.GetString2(134900))
                                ' The stored dates are 8 characters long and read as day, month,
                                ' year. For example, "05032021" becomes "05", the separator
                                ' string, "03", the separator string again, and "2021".
                                cDataRegFmt = Mid(cDataReg, 1, 2) & StringTable.GetString2(666) & Mid(cDataReg, 3, 2) & StringTable.GetString2(666) & Mid(cDataReg, 5, 4)
                                cDataMovFmt = Mid(cDataMov, 1, 2) & StringTable.GetString2(666) & Mid(cDataMov, 3, 2) & StringTable.GetString2(666) & Mid(cDataMov, 5, 4)
                                If Trim(cDescAgg) <> "" Then cDescMov = Trim(cDescMov) & StringTable.GetString2(480) & cDescAgg
                                ' Only slots whose sign, uppercased, equals this value remain
                                ' valid, so every valid slot starts with that sign before the flip
                                ' for negative amounts further on.
                                If UCase(cSegno) <> StringTable.GetString2(46) Then nValido = 0
                                ' The extra space keeps the 4- and 5-character Mid comparisons
                                ' defined for shorter values. Movements whose causale starts with
                                ' either excluded code are dropped before their dates are checked.
                                cCausale &= Space(1)
                                If Mid(cCausale, 1, 4) = StringTable.GetString2(265920) Or Mid(cCausale, 1, 5) = StringTable.GetString2(515286) Then
                                    nValido = 0
                                Else
                                    nGgIni = CInt(Val(Mid(cDataIni, 1, 2)))
                                    nMmIni = CInt(Val(Mid(cDataIni, 4, 2)))
                                    nAaIni = CInt(Val(Mid(cDataIni, 7, 4)))
                                    nGgFin = CInt(Val(Mid(cDataFin, 1, 2)))
                                    nMmFin = CInt(Val(Mid(cDataFin, 4, 2)))
                                    nAaFin = CInt(Val(Mid(cDataFin, 7, 4)))
                                    ' The movement date is read from positions 1, 3 and 5 because
                                    ' its stored form has no separators, whereas the start and end
                                    ' dates are read from positions 1, 4 and 7.
                                    nGgMov = CInt(Val(Mid(cDataMov, 1, 2)))
                                    nMmMov = CInt(Val(Mid(cDataMov, 3, 2)))
                                    nAaMov = CInt(Val(Mid(cDataMov, 5, 4)))
                                    nInRange = 0
                                    DateChecks.IsDatePartsInRange(nInRange, nAaMov, nMmMov, nGgMov, nAaIni, nMmIni, nGgIni, nAaFin, nMmFin, nGgFin)
                                    ' A date outside the range ends this record at once: nCol is
                                    ' set to 11 and nValido to 0, so the record is skipped without
                                    ' its remaining slots being read.
                                    If nInRange = 0 Then
                                        nValido = 0
                                        nCol = 11
                                        Exit Do
                                    End If
                                End If

                                ' A valid negative amount is made positive and its sign flipped.
                                ' The flipped movement still counts in the totals, but it fails
                                ' the sign test that decides whether a row goes into the grid.
                                If nValido = 1 And nImporto < 0 Then
                                    If cSegno = StringTable.GetString2(46) Then
                                        cSegno = StringTable.GetString2(64)
                                    Else
                                        cSegno = StringTable.GetString2(46)
                                    End If
                                    nImporto = Math.Abs(nImporto)
                                End If
                                nImporto = Math.Round(nImporto, 2)

                                cDataMovOrig = cDataMov
                                ' The dates are reduced to day, month and two-digit year, for
                                ' example "05032021" becomes "050321". cDataMovOrig keeps the full
                                ' form for the date check after the loop.
                                cDataMov = Mid(cDataMov, 1, 4) & Mid(cDataMov, 7, 2)
                                cDataReg = Mid(cDataReg, 1, 4) & Mid(cDataReg, 7, 2)
                                If Val(cNumDoc) < 0 Then nValido = 0
                                ' The slot loop stops at the first valid slot or once the record
                                ' is finished. Otherwise it goes on with the next slot of the same
                                ' record.
                                If nValido = 1 Then
                                    Exit Do
                                End If
                                If nCol = 11 Then
                                    Exit Do
                                End If
                            Loop

                            nDopo = 0
                            ' When IsSecondDateLater sets nDopo to 1, the scan of this year's
                            ' archive ends, and the remaining records of that archive are not
                            ' read.
                            DateChecks.IsSecondDateLater(nDopo, cDataFin, cDataMovOrig)
                            If nDopo = 1 Then
                                Exit Do
                            End If

                            ' A finished record with no valid slot is simply skipped. Every other
                            ' case is counted as a movement.
                            If nValido = 0 And nCol = 11 Then
                                sx_Select(BatchRunner.LastIndexThird)
                                sx_Skip(1)
                            Else
                                nMovimenti += 1
                                sx_Select(BatchRunner.LastIndexThird)
                                cTipoMov = sx_GetString(StringTable.GetString2(134916))
                                cTipoMov = Mid(cTipoMov, 1, 1)

                                ' The first movement sets the matching total and zeroes the other.
                                ' Later movements add to their side. For example, a debit of 100
                                ' followed by a credit of 30 gives dare 100, avere 30 and a
                                ' balance of dare − avere = 70.
                                If dTot_dare = 0 And dTot_avere = 0 Then
                                    If cSegno = StringTable.GetString2(64) Then
                                        dTot_dare = nImporto
                                        dTot_avere = 0
                                    Else
                                        dTot_avere = nImporto
                                        dTot_dare = 0
                                    End If
                                Else
                                    If cSegno = StringTable.GetString2(64) Then
                                        dTot_dare += nImporto
                                    Else
                                        dTot_avere += nImporto
                                    End If
                                End If

                                ClasseCo = New DateFormatter()
                                If cSegno = StringTable.GetString2(64) Then
                                    ' Movements with the debit sign are formatted as positive and
                                    ' all others as negative. The balance and the two totals are
                                    ' formatted with the same pattern.
                                    cImporto = ClasseCo.Format(nImporto, StringTable.GetString2(60400))
                                Else
                                    cImporto = ClasseCo.Format(nImporto * -1, StringTable.GetString2(60400))
                                End If
                                cSaldo = ClasseCo.Format(dTot_dare - dTot_avere, StringTable.GetString2(60400))
                                cTotDare = ClasseCo.Format(dTot_dare, StringTable.GetString2(60400))
                                cTotAvere = ClasseCo.Format(dTot_avere, StringTable.GetString2(60400))

                                cCausale = Mid(cCausale & Space(4), 1, 4)
                                ' For these four causale codes, amount A and its sign are read
                                ' from the main account field, amount B from another field, and
                                ' the document reference from characters 4–13 of the description.
                                ' For all other codes, A is a fixed string-table number and the
                                ' reference is empty.
                                If cCausale = StringTable.GetString2(318564) Or cCausale = StringTable.GetString2(318576) Or cCausale = StringTable.GetString2(318588) Or cCausale = StringTable.GetString2(318600) Then
                                    cDescDoc = sx_GetString(StringTable.GetString2(132866))
                                    cRigaConto = sx_GetString(StringTable.GetString2(134958))
                                    nNumRiga = CInt(sx_GetDouble(StringTable.GetString2(134974)))
                                    cTipoMov = Mid(cTipoMov, 1, 1)
                                    cContoA = Mid(cRigaConto, 1, 7)
                                    nImpA = Val(AmountFormatter.NormalizeDecimalText(Mid(cRigaConto, 8, 9)))
                                    cSegnoA = Mid(cRigaConto, 17, 1)
                                    cRigaConto = sx_GetString(StringTable.GetString2(135150))
                                    nImpB = Val(AmountFormatter.NormalizeDecimalText(Mid(cRigaConto, 8, 9)))
                                    cSegnoB = Mid(cRigaConto, 17, 1)
                                    cRifDoc = Mid(cDescDoc, 4, 10)
                                Else
                                    cDescDoc = sx_GetString(StringTable.GetString2(132866))
                                    nImpA = CDbl(StringTable.GetString2(31134))
                                    cRigaConto = sx_GetString(StringTable.GetString2(135150))
                                    nImpB = Val(AmountFormatter.NormalizeDecimalText(Mid(cRigaConto, 8, 9)))
                                    cSegnoB = Mid(cRigaConto, 17, 1)
                                    cRifDoc = ""
                                End If

                                ' A grid row is added only when the two-digit year of the movement
                                ' equals the year saved at the start and the sign is the one kept
                                ' valid. Each row holds both dates, the account code, the
                                ' description, B, A, B − A and the reference, joined by a
                                ' separator string.
                                If cAnnoCorrente = Mid(cDataMov, 5, 2) And cSegno = StringTable.GetString2(46) Then
                                    frmElenco.FlexConti.AddItem(cDataMovFmt & StringTable.GetString2(11550) & cDataRegFmt & StringTable.GetString2(11550) & rCodCon & StringTable.GetString2(11550) & cDescDoc & StringTable.GetString2(11550) & ClasseCo.Format(nImpB, StringTable.GetString2(60400)) & StringTable.GetString2(11550) & ClasseCo.Format(nImpA, StringTable.GetString2(60400)) & StringTable.GetString2(11550) & ClasseCo.Format(nImpB - nImpA, StringTable.GetString2(60400)) & StringTable.GetString2(11550) & cRifDoc, -1)
                                    ' When the saved year differs from characters 9–10 of
                                    ' AppState.CurrencyCode, the text of the whole new row is set
                                    ' to RGB(160, 18, 18) and the grid's current row is set to 0.
                                    If cAnnoCorrente <> Mid(AppState.CurrencyCode, 9, 2) Then
                                        frmElenco.FlexConti.CellFore(frmElenco.FlexConti.RowCount - 1, 0, frmElenco.FlexConti.RowCount - 1, frmElenco.FlexConti.ColumnCount - 1) = Color.FromArgb(160, 18, 18)
                                        frmElenco.FlexConti.Row = 0
                                    End If
                                    nRighe += 1
                                End If

                                sx_Select(BatchRunner.LastIndexThird)
                                ' The record is skipped only after its last slot. Otherwise the
                                ' next pass of the outer loop takes up the following slot of the
                                ' same record, because nCol keeps its value.
                                If nCol = 11 Then sx_Skip(1)
                                If sx_Eof() <> 0 Then
                                    Exit Do
                                End If
                            End If
                        Loop

                        sx_Select(BatchRunner.LastIndexThird)
                        sx_SetTurboRead(0)
                        sx_Close()
                    End If

                    ' The years are compared as four-character strings, which keeps numeric order.
                    ' The next year is built by Val + 1 and trimmed, because Str puts a leading
                    ' space before positive numbers, so "2021" becomes "2022".
                    If Not (cAnnoElab < cAnnoFin) Then
                        Exit Do
                    End If
                    cAnnoNum = CStr(Val(cAnnoElab) + 1)
                    cAnnoElab = Trim(Str(cAnnoNum))
                Loop

                sx_Select(BatchRunner.ThirdCursor2)
                sx_Close()

                ' ClientNote and ArchiveKey are restored and rll_setfile is called again, so later
                ' code works on the current archive and not on the last year scanned.
                AppState.ClientNote = cAnnoCorrente
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()

                FrmStatus.ProgressBar.Maximum = 20
                FrmStatus.Show()
                FrmStatus.Refresh()
                FrmStatus.Close()
                FrmStatus = Nothing

                ' An empty grid closes every area and returns 3, the same code as an invalid
                ' range, so a caller cannot tell those two cases apart from the return value
                ' alone.
                If nRighe = 0 Then
                    sx_CloseAll()
                    Return 3
                Else
                    Return 0
                End If
            End If
        End Function

    End Module
End Namespace
